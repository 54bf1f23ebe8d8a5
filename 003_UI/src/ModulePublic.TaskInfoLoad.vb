' Edits a semicolon-separated configuration value through a dialog grid, and loads the metadata of
' the selected task variant from its "#"-delimited info file into the FrmMain text boxes.
' infoNacist drives loading: it calls infoUlozit, disables the task controls, clears the fields
' with infoVycistit, parses the file line by line, then re-enables or keeps the controls disabled
' depending on uilocks. Shared state ties the methods together: infoNacist sets zmenyrec once the
' file is open and stores the file path in zmenydat(10), and infoUloha later copies the text boxes
' into zmenydat only while zmenyrec is True. textVerzeSestaveni builds the window title used after
' loading.
Imports System.IO

Partial Module ModulePublic
    '-------------------------------------------------------------------
    'Nastaveni softwaru

    '-------------------------------------------------------------------
    'Nastaveni aktualni ulohy
    '-------------------------------------------------------------------
    ' Prenos

    Public Sub editConfigRowA(ByVal rindex As Integer)
        Dim pole As Object
        Dim i As Object
        '-------------------------------------------------------------------
        If rindex < 0 Then Exit Sub
        FrmConfigRow.DGRow.EndEdit()
        ' Each ";"-separated part becomes one grid row, so "a;b;c" gives pole(0..2) and UBound 2.
        pole = Split(FrmConfigRow.DGRow.Rows(rindex).Cells("DGRowVal").Value, ";")
        FrmConfigRowA.Text = "Ediatce: " & FrmConfigRow.DGRow.Rows(rindex).Cells("DGRowNm").Value
        FrmConfigRowA.DGRowA.Rows.Clear()
        ' One row more than there are parts, so "a;b;c" gives 4 rows and the last row stays empty.
        FrmConfigRowA.DGRowA.RowCount = UBound(pole) + 2
        FrmConfigRowA.Height = FrmConfig.Height
        FrmConfigRowA.Top = FrmConfig.Top
        FrmConfigRowA.Left = CInt(FrmConfig.Left + (FrmConfig.Width - FrmConfigRowA.Width) / 2)
        For i = 0 To UBound(pole)
            ' The index column shows two digits, such as 00 and 01.
            FrmConfigRowA.DGRowA.Rows(i).Cells("DGRowAIdx").Value = Format(i, "00")
            FrmConfigRowA.DGRowA.Rows(i).Cells("DGRowAVal").Value = pole(i)
        Next i
        FrmConfigRowA.ShowDialog()
        FrmConfigRowA.DGRowA.EndEdit()
        ' The row is written back only when the dialog leaves "OK" in its Tag; otherwise the
        ' original cell value is kept.
        If FrmConfigRowA.Tag = "OK" Then
            ' The last grid row is left out, so 4 rows give upper bound 2 and three joined parts.
            ReDim pole(FrmConfigRowA.DGRowA.Rows.Count - 2)
            For i = 0 To FrmConfigRowA.DGRowA.Rows.Count - 2
                pole(i) = FrmConfigRowA.DGRowA.Rows(i).Cells("DGRowAVal").Value
            Next i
            FrmConfigRow.DGRow.Rows(rindex).Cells("DGRowVal").Value = ""
            FrmConfigRow.DGRow.Rows(rindex).Cells("DGRowVal").Value = Join(pole, ";")
        End If
    End Sub

    '--------------------------------------
    'cteni informaci o ulozene uloze
    Public Sub infoUloha()
        With FrmMain
            ' zmenyrec is True only after infoNacist has opened an info file. Slots 0–9 and 11
            ' take the field values here, while slot 10 keeps the file path that infoNacist
            ' stored.
            If zmenyrec = True Then
                zmenydat(0) = .TxtUlohaTyp.Text
                zmenydat(1) = .TxtUlohaID.Text
                zmenydat(2) = .TxtUlohaDatum.Text
                zmenydat(3) = .TxtUlohaStav.Text
                zmenydat(4) = .TxtUlohaT1.Text
                zmenydat(5) = .TxtUlohaT2.Text
                zmenydat(6) = .TxtUlohaT3.Text
                zmenydat(7) = .TxtUlohaT4.Text
                zmenydat(8) = .TxtUlohaT5.Text
                zmenydat(9) = .TxtUlohaT6.Text
                zmenydat(11) = .TxtUlohaStav.Tag
                zmenyinfo = True
            End If
        End With
    End Sub

    '--------------------------------------
    'vycisteni funkcnich textboxu
    Public Sub infoVycistit()
        With FrmMain
            ' Every field is emptied, so a missing selection or missing file shows no values from
            ' the previously loaded task.
            .TxtUlohaTyp.Text = "" 'typ uloh (HYDROL,KON,NAVRH,POZ,PARM,POPIS)
            .TxtUlohaDatum.Text = "" 'datum pro presunuti uloh po zasifrovani
            .TxtUlohaStav.Text = "" 'stav ulohy
            .TxtUlohaID.Text = "" 'cislo ulohy
            .TxtUlohaT1.Text = "" 'nazev 1.ulohy
            .TxtUlohaT2.Text = "" 'nazev 2.ulohy
            .TxtUlohaT3.Text = "" 'nazev 3.ulohy
            .TxtUlohaT4.Text = "" 'nazev 4.ulohy
            .TxtUlohaT5.Text = "" 'nazev 5.ulohy
            .TxtUlohaT6.Text = "" 'nazev 6.ulohy

        End With


    End Sub

    '--------------------------------------
    'cteni informaci o ukladane uloze
    Public Sub infoNacist(ByVal msg As Boolean)
        Dim a, pole As Object
        Dim soubor As Object
        With FrmMain
            ' This runs before the fields are cleared, while they still hold the previous task's
            ' values.
            infoUlozit(True, "", True, False, "", "", "", "", "", "", "", "", "")
            ' Controls stay disabled while loading and are switched again according to uilocks at
            ' the end.
            ulohaAktivace("D", False)
            ' Keeps infoUloha from copying fields until a valid info file has been opened.
            zmenyrec = False
            Dim varzamek As Object
            Dim varzaraz As Object
            Dim varauto As Object
            varzamek = False
            varzaraz = False
            varauto = False
            infoVycistit()
            ' A task is loaded only when exactly one variant is selected; otherwise the fields
            ' just stay empty.
            If .LstVarianta.SelectedItems.Count = 1 Then
                '        plneni prazdnych generovaci hodnot
                .TxtUlohaID.Text = .LstVarianta.SelectedItems(0).Text
                ' The variant folder is the selected storage path plus the variant name, and the
                ' info, error and message file paths are all built inside it.
                adresarvar = .LstUloziste.SelectedItems(0).Text & "\" & .LstVarianta.SelectedItems(0).Text
                soubor = adresarvar & "\" & fsouborinfo
                souborerr = adresarvar & "\" & fsouborerr
                soubormsg = adresarvar & "\" & fsoubormsg
                '  definicni soubor neexistuje - chybna uloha
                If File.Exists(soubor) = False Then
                    ' The message appears only when msg is True. The early exit skips the final
                    ' ulohaAktivace call, so the controls stay disabled.
                    If msg And adresarvar <> "" Then DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, "Nebyl nalezen definiční soubor úlohy " & soubor & " !", False, False, "CRITICAL")
                    Exit Sub
                End If
                ' File number 1 is opened for shared reading and closed after the loop.
                FileOpen(1, soubor, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                a = 0
                zmenyrec = True
                Do While Not EOF(1)
                    'precteni radku a vytvoreni pole
                    pole = Split((LineInput(1)), "#")
                    pole(1) = Replace(pole(1), "~", vbNewLine)
                    'rozdeleni textu podle nazvu hlavicky navazne na pozici
                    If pole(0) = "ULOHA_ID" Then
                        'nezpracovani
                    ElseIf pole(0) = "TEXT1" Or pole(0) = "NAZ_ULOHA" Then
                        .TxtUlohaT1.Text = pole(1) 'nazev 1.ulohy
                    ElseIf pole(0) = "TEXT2" Or pole(0) = "OBLAST" Then
                        .TxtUlohaT2.Text = pole(1) 'nazev 2.ulohy
                    ElseIf pole(0) = "TEXT3" Or pole(0) = "HYDROL" Then
                        .TxtUlohaT3.Text = pole(1) 'nazev 3.ulohy
                    ElseIf pole(0) = "TEXT4" Or pole(0) = "POZ" Then
                        .TxtUlohaT4.Text = pole(1) 'nazev 4.ulohy
                    ElseIf pole(0) = "TEXT5" Or pole(0) = "PARM" Then
                        .TxtUlohaT5.Text = pole(1) 'nazev 5.ulohy
                    ElseIf pole(0) = "TEXT6" Or pole(0) = "POPIS" Then
                        .TxtUlohaT6.Text = pole(1) 'nazev 6.ulohy
                    ElseIf pole(0) = "DATUM" Then
                        .TxtUlohaDatum.Text = pole(1) 'datum ulohy
                    ElseIf pole(0) = "STAV" Then
                        'zpracovani stav ulohy
                        If File.Exists(souborerr) Then
                            ulohaStav("ERR") 'chyba v ulozene uloze
                        Else
                            ulohaStav(pole(1))
                        End If
                    ElseIf pole(0) = "SESTAVENI" Then
                        'zpracovani typ a verze sestaveni
                        .TxtUlohaTyp.Text = pole(1) 'typ uloh (HYDROL,KON,NAVRH,POZ,PARM,POPIS)
                        ' A build type different from the running uimode greys out the variant in
                        ' the list.
                        If pole(1) <> uimode Then
                            varzaraz = True
                            .LstVarianta.SelectedItems(0).ForeColor = Color.Gray
                        Else
                            .LstVarianta.SelectedItems(0).ForeColor = Color.Black
                        End If
                    End If
                    a = a + 1
                Loop
                FileClose(1)
                ' The title becomes, for example, "App (sestavení KON) [id]".
                .Text = textVerzeSestaveni(False) & " [" & .TxtUlohaID.Text & "]"
                .LblUk.Text = .Text
                ' zmenyinfo False marks the fields as freshly loaded from the file, not yet
                ' snapshotted.
                zmenydat(10) = soubor
                zmenyinfo = False
            End If

            ' Only the value "N" re-enables the task controls.
            If uilocks = "N" Then
                ulohaAktivace("A", False)
            Else
                ulohaAktivace("D", False)
            End If

        End With
    End Sub

    'text verze programu
    Public Function textVerzeSestaveni(ByVal verze As Boolean)

        ' With prgfullname "App", prgverze "2.1", uimode "KON" and uimodev "3", True gives "App
        ' 2.1 (sestavení KON 3)" and False gives "App (sestavení KON)". An empty uimode drops the
        ' bracket.
        If verze Then
            textVerzeSestaveni = prgfullname & " " & prgverze
            If uimode <> "" Then textVerzeSestaveni = textVerzeSestaveni & " (sestavení " & uimode & " " & uimodev & ")"
        Else
            'Nevypisuje verzi
            textVerzeSestaveni = prgfullname
            If uimode <> "" Then textVerzeSestaveni = textVerzeSestaveni & " (sestavení " & uimode & ")"
        End If
    End Function

End Module
