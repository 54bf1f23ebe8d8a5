Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Dim anoneAno As Object

    Dim metutR1 As Object
    Dim metutZL As Object

    Dim metnaOE As Object
    Dim metnaVL As Object
    Dim metnaZL As Object

    Dim metutkfR1K1 As Object
    Dim metutkfR1K2 As Object
    Dim metutkfR1K3 As Object
    Dim metutkfZLMN As Object

    Dim metnakfZLMN As Object
    Dim metnakfOEK1 As Object
    Dim metnakfOEK2 As Object
    Dim metnakfVLK1 As Object

    '+++++++++++++++++++++++++++ODSTREDIT, O KTERY UTOK JDE+++++++++++++++++++++++++++
    Function rychlostVQ(ByVal utokid As Object, ByVal prutok As Object, ByVal utokqvidx As Object) As Object

        Dim stage1 As Object = utokqv(1, utokqvidx)
        Dim sdisch1 As Object = stage1
        Dim stage2 As Object = utokqv(2, utokqvidx)
        Dim sdisch2 As Object = stage2

        ' Walks forward from the start row while the rows keep the same id, stopping at the first
        ' row whose column 1 exceeds prutok. A prutok above the last row leaves both pairs equal,
        ' so the last column 2 value is returned without extrapolating.
        For n As Object = utokqvidx + 1 To UBound(utokqv, 2)
            If utokqv(0, n) <> utokid Then Exit For
            sdisch1 = utokqv(1, n)
            sdisch2 = utokqv(2, n)
            If sdisch1 > prutok Then Exit For
            stage1 = sdisch1
            stage2 = sdisch2

        Next

        ' The pairs are equal only when no bracketing row was found or both rows hold the same
        ' column 2 value. Otherwise the result is interpolated between the two rows around prutok.
        If stage2 <> sdisch2 Then
            Return DLLTOOLS.ClassMath.interpolovat(stage1, sdisch1, stage2, sdisch2, prutok, False, False)
        Else
            Return sdisch2
        End If


    End Function

    ' #####################################################################
    ' pokud probíhá odbourání tak je výstupem funkce sníženě množství látky
    ' #####################################################################

    Function odbouravaniTok(ByVal idx As Object, ByVal ukidx As Object, ByVal pritoklatky As Object) As Object

        Dim retlatky As Object
        Dim deltav, v, vr, vrr, deltaq, rychl, m As Object

        ' Any runtime error, including a failed late-bound conversion of an Object field, jumps to
        ' CHYBA and returns the string "ERR". Callers must test for it before doing arithmetic.
        On Error GoTo CHYBA

        '----------------------- Lze odbourani sledovat? -------------------------
        If (prfjev(67, idx)) = anoneAno Then
            ' The remainder equals the inflow, so the function returns 0 removed.
            odbouravaniTok = pritoklatky
        Else

            '--------------------- Jsou to je RegresniPR ? ----------------------
            '(pokud ano, potrebuje aktualizovat na nejaky prfcas a prfcasj - o to se
            'postarala metoda aktualizace soucasneho iter. kroku simulace)

            'VYPOCET RYCHLOSTI
            If prfjev(74, idx) = -1 Then
                'PRUK ZE VZORCE
                rychl = (prfjev(72, idx) * Math.Log(prfcasj(14, idx))) + prfjev(68, idx)
            Else
                'RYCHLOST Z KONS. T-Q
                rychl = rychlostVQ(prfjev(6, idx), prfcasj(14, idx), prfjev(74, idx))
            End If


            ' Velocity is floored at prfjev(73). Only a result still not above 0 takes the
            ' zero-remainder branch.
            If rychl < prfjev(73, idx) Then rychl = prfjev(73, idx)

            If rychl > 0 Then

                ' Reach value times 1000 over velocity, divided by 86400 seconds per day. For
                ' example, 43.2 with velocity 0.5 gives 86400 / 86400 = 1.
                v = ((prfjev(62, idx) * 1000) / rychl) / 86400

                '===> PROCES ODBOURANI
                ' to co se relativne MENI behem simulace se musi nacitat jiz ve funkci INIT do pripravenych promennych.
                ' pokud by se to diralo zde tak to pochopitelne vypocet ovlivni velice velice negativne!!!!!!

                Dim schemaODB = prfjev(75, idx)
                odbouravaniTok = pritoklatky
                Dim schut = prfjev(69, idx)
                Dim schvc = prfjev(62, idx)

                ' Element 0 names the method. Elements 1.. are key/value pairs, so m steps by 2
                ' and m + 1 is the value. An unknown key aborts with "ERR".
                If schemaODB(0) = metutR1 Then

                    ' -999999 marks a value not given. A value actually entered as -999999 is
                    ' treated as missing too.
                    vr = -999999
                    vrr = -999999
                    deltaq = -999999

                    ' -------------------------------- od casu ------------------------------------
                    ' poku taz nema zadany cas tj resi se az ted (mtx_cas 18.06.2010 ; 10:56:05)

                    For m = 1 To UBound(schemaODB, 1) Step 2
                        If schemaODB(m) = metutkfR1K1 Then
                            vr = (schemaODB(m + 1))
                        Else

                            If schemaODB(m) = metutkfR1K2 Then
                                vrr = (schemaODB(m + 1))
                            Else

                                If schemaODB(m) = metutkfR1K3 Then
                                    deltaq = (schemaODB(m + 1))
                                Else

                                    ' NENI DEFINOVANO!!!
                                    GoTo CHYBA

                                End If
                            End If
                        End If
                    Next

                    ' prohledani zajistilo definovani vech potrebnych hodnot pro vypocet, pokud je nejaka nedefinovana
                    ' tak se skoci na goto chyba, ktera urci navratovou hodnota funkce "ERR" a cela akce se provede bez odbourani
                    If (vr = -999999 Or vrr = -999999 Or deltaq = -999999) Then GoTo CHYBA


                    ' VYPOCET - NASOBIM TO, CO SE MA VLIVEM ODBOURANI ODEBRAT

                    deltav = vr * (Math.Exp(vrr * schut))
                    ' Remainder = K3 * inflow * exp(-K1 * exp(K2 * schut) * v). With K1 = 0.2, K2
                    ' = 0, K3 = 1 and v = 1 the remainder is 0.819 of the inflow, so 18.1 % is
                    ' returned as removed.
                    odbouravaniTok = (deltaq * pritoklatky) * (Math.Exp((-1 * deltav) * v))


                    ' ====================================================================================
                    ' ====================================================================================
                    ' ====================================================================================

                Else

                    If schemaODB(0) = metutZL Then
                        ' pro zahajeni konzistetni simulace z vychozich hodnot
                        ' posledni skupina (zahajeni konst. konc.) z mnozinz povolenych: "ZL" = {R1,ZL}
                        ' existuje jen krok "od casu"
                        retlatky = -999999

                        ' -------------------------------- od casu ------------------------------------
                        ' poku taz nema zadany cas tj resi se az ted
                        For m = 1 To UBound(schemaODB, 1) Step 2
                            If schemaODB(m) = metutkfZLMN Then
                                retlatky = (schemaODB(m + 1))
                            Else
                                GoTo CHYBA
                            End If
                        Next

                        If retlatky = -999999 Then GoTo CHYBA


                        'ZAJISTI TO CO JE PRITOKLATKY - UTOKLATKY = KONSTANTNI KONC.
                        odbouravaniTok = pritoklatky - (retlatky * schvc)

                        ' Floored at 0, so the removed amount never exceeds the inflow.
                        If odbouravaniTok < 0 Then odbouravaniTok = 0

                    Else

                        ' CHYBAAAAAA
                        GoTo CHYBA

                    End If
                End If
                '----------------------------------------------------------------
            Else
                ' With no positive velocity the remainder is 0, so the whole inflow is returned as
                ' removed.
                odbouravaniTok = 0
            End If
        End If

        ' pokud vse OK tak se vratim do nadrazeneho - tam kde je upravuji byt
        Return pritoklatky - odbouravaniTok

        ' jinak vracim chybu
CHYBA:
        Return "ERR"

    End Function


    ' #####################################################################
    ' pokud probíhá odbourání tak je výstupem funkce sníženě množství látky
    ' #####################################################################

    Function odbouravaniNadrz(ByVal idx As Object, ByVal ukidx As Object, ByVal pritoklatky As Object) As Object

        Dim retlatky As Object
        Dim deltav, vr, vrr, zakljir, molaj, ptotazj, mtok, konl, kod, m_t, m As Object

        On Error GoTo CHYBA

        ' Outside these flag combinations retlatky equals the inflow and 0 is returned as removed.
        If (prfjev(70, idx) = "Y" And prfjev(81, idx) = "N") Or prfjev(70, idx) = "R" Then

            Dim schemaODB = prfjev(76, idx)
            mtok = pritoklatky
            deltav = prfjev(71, idx) / 365
            m_t = prfcasj(2, idx)
            konl = prfcasj(4, idx)
            molaj = ukjak(4, ukidx)

            ' POKUD PROBIHA ODBOURANI PRI ZACATKU KONSTANTIN KONCENTRACI
            ' POKUD JE UVOLNOVANÁ NADRŽ ODBOUVÁVÁNA KONSTATNÍ RYCHLOSTÍ
            ' MNOZINA OPERACI = { metna.OE (ODBOUVANA HODNOTA V ZAKALENI - O KONCENTRACI), 
            ' metna.VL (ODBOUVANA HODNOTA V NADRZI - KONSTANTNI RYCHLOST), METNA.ZL (ZAKL. KONST. KONC.)
            ' POUZE metutT, protoze pri odbourani se = NEPOUZIVA
            If schemaODB(0) = metnaOE Then 'proces uvolneni v operaci O=E
                ' m_t is used 1-based, so m_t = 1 reads element 0 of dnyvmesici.
                zakljir = dnyvmesici(m_t - 1) * 86400
                ' Only these two unit strings are accepted. Any other unit returns "ERR".
                If molaj = "mg/l" Then
                    ptotazj = 1000
                ElseIf molaj = "µg/l" Then
                    ptotazj = 1
                Else
                    GoTo CHYBA
                End If
                If IsNumeric(konl) = False Then GoTo CHYBA

                vr = -999999
                vrr = -999999

                ' -------------------------------- od casu ------------------------------------
                ' poku taz nema zadany cas tj resi se az ted (mtx_cas 18.06.2010 ; 10:56:05)
                For m = 1 To UBound(schemaODB, 1) Step 2
                    If schemaODB(m) = metnakfOEK1 Then
                        vr = (schemaODB(m + 1))
                    Else
                        If schemaODB(m) = metnakfOEK2 Then
                            vrr = (schemaODB(m + 1))
                        Else
                            GoTo CHYBA
                        End If
                    End If
                Next

                If (vr = -999999 Or vrr = -999999) Then GoTo CHYBA

                ' NEZOHLEDNI TOK ALE CELKOVY PRITOK DO NADRZE, takze byt at tok neni
                retlatky = vr * ((mtok / (1 + Math.Sqrt(deltav))) ^ vrr) * (((konl * zakljir * 10 ^ -6) / ptotazj) ^ (1 - vrr))

                ' The cap keeps the returned removal from going negative.
                If retlatky > mtok Then retlatky = mtok

            Else

                If schemaODB(0) = metnaVL Then 'proces uvolneni v operaci V=L
                    ' -------------------------------- od casu ------------------------------------
                    ' poku taz nema zadany cas tj resi se az ted
                    kod = -999999
                    For m = 1 To UBound(schemaODB, 1) Step 2
                        If schemaODB(m) = metnakfVLK1 Then
                            kod = (schemaODB(m + 1))
                        Else
                            GoTo CHYBA
                        End If
                    Next

                    If (kod = -999999) Then GoTo CHYBA

                    ' This equals mtok / (1 + kod * sqrt(deltav)). For example, kod = 1.84 and deltav = 0.25
                    ' give 1.84 * 0.5 = 0.92, leaving about 0.52 of mtok.
                    retlatky = mtok * (1 - (kod * deltav ^ 0.5) / (1 + (kod * deltav ^ 0.5)))

                    If retlatky > mtok Then retlatky = mtok

                Else

                    If schemaODB(0) = metnaZL Then 'proces uvolneni v operaci Z=L

                        ' -------------------------------- od casu ------------------------------------
                        ' poku taz nema zadany cas tj resi se az ted
                        kod = -999999
                        For m = 1 To UBound(schemaODB, 1) Step 2
                            If schemaODB(m) = metnakfZLMN Then
                                kod = (schemaODB(m + 1))
                            Else
                                GoTo CHYBA
                            End If
                        Next

                        If (kod = -999999) Then GoTo CHYBA

                        ' The remainder is the inflow less the given amount, floored at 0.
                        retlatky = mtok - kod
                        If retlatky < 0 Then retlatky = 0

                    Else
                        ' CHYBAAAAAA
                        GoTo CHYBA

                    End If
                End If
            End If
        Else
            retlatky = pritoklatky
        End If

        ' pokud vse OK tak se vratim do nadrazeneho - tam kde je upravuji byt
        Return pritoklatky - retlatky

        ' jinak vracim chybu
CHYBA:
        Return "ERR"

    End Function

    ' #####################################################################
    ' pokud probíhá odbourání tak je výstupem funkce sníženě množství látky
    ' #####################################################################
    Function odbouravaniREDP(ByVal vstup As Object, ByVal koefredp As Object, ByVal dlk As Object) As Object
        On Error GoTo CHYBA
        ' Returns the removed part of vstup. With koefredp = 0.1 and dlk = 10 this is 1 - e^-1,
        ' about 0.632 of vstup.
        Return vstup * (1 - Math.Exp(-1 * koefredp * dlk))
CHYBA:
        Return "ERR"
    End Function

#Region "STORE"
    '==========================================================================================================================================================================================================
    '==========================================================================================================================================================================================================
    '==========================================================================================================================================================================================================
    '==========================================================================================================================================================================================================
    '==========================================================================================================================================================================================================
    ' METODA PRO PREKRESLENI VSEHO CO SE MA PRE , V RUNTIME SIMULACE PREKRESLIT 
    ' PRO VLOZENI POUZE JEDNOHO ATRIBUTU JE POTREBNE NOVOU RUTINU OBOHATIT O CODE V NÁSLEDUJÍCÍCH ATRIBUTECH
    ' atr.kresli = True
    ' atr.DoubleBuffered = True - pokud se atribut dynamicky meni a kresli tak se tato rutina hodi nastavit to i u pripadneho rodice
    Private Sub LblUk_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblUk.TextChanged
        ' DoEvents lets pending window messages run before the repaint. Other handlers may run
        ' inside this call.
        System.Windows.Forms.Application.DoEvents()

        ' KRESLI PURE SAMO TO CO SE MA PREKRESLIT (CYKLUS LBL_TEXTCHANGED - POKUD JE POCET ZMEN 0 NEVYKRESLI TO POKUD JE HONDOTA JINA NEZ V CONTROLU TAK PREKRESLI
        ' PRI TEXTOVE ZMEN. F SI TAK VYPSE DANY CONTROL - AUTOMATICKY == F COTROL KRESLI!!!!!!

        ' STEJNĚ SE TEDY PREKRESLI PRI DOTYKU MYSÍ NAD CONTROLEM
        ' ON EVENT MOUSE MOVE SE NEZAPISUJI DO PROMENNEJ MYSX A Y - TAKZE NAHODOU SI PRESNE NASTAVIM POSLEDNI POZICIGO MYSI IDENTICKOU - VZNIKNE IMPULS
        ' PREKRESLIT TUDIZ META FORMU!
        Me.Refresh()

    End Sub

    Private Sub LblUkN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblUkN.TextChanged
        System.Windows.Forms.Application.DoEvents()

        ' KRESLI PURE SAMO TO CO SE MA PREKRESLIT (CYKLUS LBL_TEXTCHANGED - POKUD JE POCET ZMEN 0 NEVYKRESLI TO POKUD JE HONDOTA JINA NEZ V CONTROLU TAK PREKRESLI
        ' PRI TEXTOVE ZMEN. F SI TAK VYPSE DANY CONTROL - AUTOMATICKY == F COTROL KRESLI!!!!!!

        ' STEJNĚ SE TEDY PREKRESLI PRI DOTYKU MYSÍ NAD CONTROLEM
        ' ON EVENT MOUSE MOVE SE NEZAPISUJI DO PROMENNEJ MYSX A Y - TAKZE NAHODOU SI PRESNE NASTAVIM POSLEDNI POZICIGO MYSI IDENTICKOU - VZNIKNE IMPULS
        ' PREKRESLIT TUDIZ META FORMU!
        Me.Refresh()

    End Sub


    Private Sub LblMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblMin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
    Private Sub LblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblClose.Click
        Me.Close()
    End Sub


    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' Stores the cursor offset from the form corner in screen coordinates. Cursor.Position is
        ' used instead of e.X/e.Y because the label moves with the form during the drag.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private Sub LblHead_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            ' Applying the stored offset keeps the same grab point under the cursor while
            ' dragging.
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub


    Private Sub FrmMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        ' The form draws its own title bar, so the caption is mirrored into the header label
        ' whenever Text changes.
        LblHead.Text = Me.Text
    End Sub

#End Region

End Class
