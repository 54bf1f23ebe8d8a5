Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private odd As Object               'adresa vzorovych dat
    Private souborgrafprf As Object()   ' soubory s grafickou historii a clenene pole
    Private pocetkroku As Integer       ' pocet kroku v historii
    Private prfvscas, nadrz As Object(,)    'clenena (prirovnana ke spolecnym datum) klimatologie, nadrz - parametry nadrzi (pro vypocet pocatecniho stavu)
    Private grafHQDELTANA As String     'urcuje typ grafu

    Friend WithEvents LblUkN As System.Windows.Forms.Label

#End Region

#Region "Generovan histogramu prfvscas "
    Public Sub Histogramprfvscas(ByVal typgrafu As Object, ByVal typobdobi As Object, ByVal pocetintervalu As Object, ByVal indexsloupce As Object, ByVal medianyn As Object)
        'vyhleda v poli hodnoty histogramu a rozpetí prumerného pole v puvodním binu

        Dim Systoduz, synsl As Object       'data prfvscas o staniciach
        Dim typobdobimean, typobdobicount As Object     'typ obdobi a jeho pocet pro median
        Dim codz, intervalfin, indexgraf, prvnisyn, kon1, kon2, kontrola, splnpodm As Object
        Dim poc As Object	'promena, do ktere sa zapisuje pocet hodnot v danem intervalu
        Dim kon, soubor, medianst, medianh As Object	'konkretni soubor, ktery se bude zapisovat, promena, do ktere se ukladala hodnota prvni statni meziroce v kontr. souboru rady, do ktere se prirazuji pocty hodnot v intervalech
        Dim hranicemin, hranicemax, interval, minimum, maximum As Object   'pomocne promene, do kterych se neuklada nic konkretniho

        Dim rada(,) As Object = New Object(7, 0) {}       'pole, do kteryho se ukaldaji hlavni hodnoty

        Dim formatglob, prvek As Object
        'formatglob	- promenna urcujici zformatovanim vystupnich dat

        'vychozi hodnoty 
        kontrola = ""
        medianst = 0
        Dim indexradek As Object = -1

        If typgrafu = grafHQDELTANA Then
            ' Sorting by column 0 first keeps each reservoir's rows together, which the group
            ' count below depends on.
            prfvscas = DLLTOOLS.ClassArrays.raditPole2d(prfvscas, "0;32", "C;N", "A;A", LblUkN)
        Else
            prfvscas = DLLTOOLS.ClassArrays.raditPole2d(prfvscas, "0;24", "C;N", "A;A", LblUkN)
        End If

        For codz = 0 To UBound(prfvscas, 2)
            ' Only the first row of each reservoir starts a block; the column 28 and numeric
            ' checks look at that row alone.
            If kontrola <> prfvscas(0, codz) And prfvscas(28, codz) = "N" And IsNumeric(prfvscas(CInt(indexsloupce), codz)) Then

                synsl = 0                                                               'vynuluje hodnotu synsl
                ' The count covers every following row with the same key, and is at least 1, so
                ' the percentage below never divides by zero.
                For kon1 = codz To UBound(prfvscas, 2)
                    If prfvscas(0, kon1) <> prfvscas(0, codz) Then Exit For             'udela exit for pokud je objekt jiny, nez je kontrolovany
                    synsl = synsl + 1                                                   'ulozi pocet synoptich mereni
                Next

                kontrola = prfvscas(0, codz)                                            'kontrolni hodnota se nastavi na aktualni objekt

                'nastaveni kontrolnich hodnot pro generovani binu
                minimum = 0
                maximum = 0
                If typgrafu = grafHQDELTANA Then
                    minimum = -120
                    maximum = 120
                    formatglob = "0"
                Else
                    ' If no reservoir row matches, both limits stay 0 and every band has zero
                    ' width; if several match, the last one wins.
                    For kon1 = 0 To UBound(nadrz, 2)                                    'cyklus pro zjisteni hodnot maxima a minima
                        If nadrz(0, kon1) = prfvscas(0, codz) Then                      'pokud je nadr. stejna jako prf. prom.
                            'ulozeni hodnoty
                            minimum = OdecetKotyHladiny(1000, nadrz(0, kon1), 0, nadrz(3, kon1))                                       'ulozi hodnotu
                            maximum = OdecetKotyHladiny(1000, nadrz(0, kon1), nadrz(4, kon1), nadrz(3, kon1))
                        End If
                    Next
                    formatglob = "0.000"
                End If

                'ulozi vetsi a mensi hodnotu pro vypocet
                If maximum > minimum Then
                    hranicemax = maximum
                Else
                    hranicemax = minimum
                End If

                ' Example: limits -120 and 120 with 12 bands give a band width of 20, whichever
                ' limit is larger.
                interval = Math.Abs((minimum - maximum) / pocetintervalu)
                ' Example: with 10 steps, prvek is 4, so the rows at codz+4 and codz+5 are
                ' averaged as the median.
                prvek = pocetkroku / 2 - 1

                medianst = (0 + prfvscas(CInt(indexsloupce), CInt(codz + prvek)) + _
                    prfvscas(CInt(indexsloupce), CInt(codz + prvek + 1))) / 2


                'vysledky pro median

                If medianyn = "Y" Then
                    ' A median row for the reservoir is written before its band rows.
                    indexradek = indexradek + 1
                    ' The array grows 1000 columns at a time and is trimmed to the used size after
                    ' the loop.
                    If indexradek > UBound(rada, 2) Then
                        'rozsiri zahlavi pod
                        ReDim Preserve rada(7, indexradek + 1000)   ' kontrolni klicove zahlavi pro soubor
                    End If

                    rada(0, indexradek) = typgrafu                                      'typ diagramu
                    rada(1, indexradek) = prfvscas(0, codz)                             'nazev nadrze se klicem
                    rada(2, indexradek) = typobdobi                            'typ obdobi
                    rada(3, indexradek) = "MEDIAN"                                      'typ obdobi
                    rada(4, indexradek) = ""                                            'rozdil
                    rada(5, indexradek) = ""                                            'rozdil absolutni
                    rada(6, indexradek) = Format(CDbl(medianst), "0.000")
                    rada(7, indexradek) = "madián"

                End If


                'hlavni kod
                For intervalfin = 1 To pocetintervalu
                    poc = 0                                                             'pocet dat ve stanicich v danem obdobi, ktere splnuji podminku
                    ' Example: minimum -120, width 20, band 3 gives limits -80 to -60.
                    hranicemin = minimum + ((intervalfin - 1) * interval)               'promene, kterymi se ovlada podminka, jestli je data v hledanem intervalu
                    hranicemax = hranicemin + interval                                  'dtto

                    For kon = codz To codz + synsl - 1                                  'cyklus, ktery prochazi v ramci jedne radky
                        'pokud je hodnota v intervalu nebo je hodnota rovna prvnimu intervalu a je mensi jak nejmensi interval

                        splnpodm = (prfvscas(CObj(indexsloupce), CObj(kon)) < hranicemax And intervalfin = 1) Or _
                                    (prfvscas(CObj(indexsloupce), CObj(kon)) >= hranicemin And intervalfin = pocetintervalu) Or _
                                    (prfvscas(CObj(indexsloupce), CObj(kon)) >= hranicemin And prfvscas(CObj(indexsloupce), CObj(kon)) < hranicemax)

                        ' The first band also takes every value below its upper limit and the last
                        ' band every value from its lower limit up, so values outside the range
                        ' are still counted. A value exactly on an inner limit goes to the upper
                        ' band.
                        If splnpodm Then                      'pokud se nachazi v intervalu
                            poc = poc + 1
                        End If

                    Next

                    ' vysledky 
                    indexradek = indexradek + 1
                    If indexradek > UBound(rada, 2) Then
                        'rozsiri zahlavi pod
                        ReDim Preserve rada(7, indexradek + 1000)   ' kontrolni klicove zahlavi pro soubor
                    End If

                    rada(0, indexradek) = typgrafu                                      'typ diagramu
                    rada(1, indexradek) = prfvscas(0, codz)                             'nazev nadrze se klicem
                    rada(2, indexradek) = typobdobi                                     'typ obdobi
                    rada(3, indexradek) = ""                                            'typ obdobi
                    ' Share of the reservoir's rows, e.g. 3 of 12 gives 25.000.
                    rada(4, indexradek) = Format((poc / synsl * 100), "0.000")          'rozdil
                    rada(5, indexradek) = poc                                           'rozdil absolutni
                    rada(6, indexradek) = intervalfin

                    ' Only the difference chart labels the end bands as open; level bands show
                    ' plain limits, although out-of-range values are counted the same way.
                    If typgrafu = grafHQDELTANA And intervalfin = 1 Then
                        rada(7, indexradek) = "méně než " & _
                            Format(hranicemax, formatglob)        'uprava do export jen bud "CAS" nebo NADRZ nebo TYPOBDOBI
                    ElseIf typgrafu = grafHQDELTANA And intervalfin = pocetintervalu Then
                        rada(7, indexradek) = "více než " & _
                            Format(hranicemin, formatglob)        'uprava do export jen bud "CAS" nebo NADRZ nebo TYPOBDOBI
                    Else
                        rada(7, indexradek) = Format(hranicemin, formatglob) & " až " & _
                            Format(hranicemax, formatglob)
                    End If

                Next

            End If

            ' The progress label is refreshed every 10000 rows.
            If (codz / 10000) = Math.Round(codz / 10000) Then
                LblUkN.Text = CStr(codz)
            End If
        Next codz

        ' After the loop codz is one past the last index, so this shows the row count.
        LblUkN.Text = CStr(codz)

        'rozmer kontroly do max.
        ReDim Preserve rada(7, indexradek)

        'zapis dat do kontrolniho souboru 
        soubor = DLLTOOLS.ClassIO.zapsatSoubor(rada, CStr(souborgrafprf(0)), True, CStr(odd), "ALL", "", Nothing)

        ' Error 75 is the VB path or file access error.
        If soubor = -1 Then Err.Raise(75)

        ' Shrinks the array back to a single column once the file is written.
        ReDim rada(7, 0)

    End Sub
#End Region

End Class
