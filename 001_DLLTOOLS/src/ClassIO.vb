''' <summary>
''' Reads and writes delimited text files through the Visual Basic runtime's numbered file handles,
''' and every method opens and closes its own file number. Paths containing ".mid" are handled as
''' headerless data whose delimiter can come from a matching ".mif" file, while other files are
''' taken to start with a header line. nacistSouborF is the main loader: it maps requested header
''' names to file columns, converts the values by type, applies filters and fills a two-dimensional
''' Object array indexed (column, row), and nacistSoubor calls it without filters. zapsatSoubor
''' writes such an array back out, and zapsatHlavicku writes only a header line.
''' </summary>
Public Class ClassIO
    ''' <summary>
    ''' Counts data lines: for TXT the header line is read before the loop starts, so a header plus
    ''' 3 lines gives 3, while for MID every line counts; any error returns -1.
    ''' </summary>
    Public Shared Function pocetZaznamu(ByVal nazevsouboru As String)
        On Error GoTo chyba
        Dim typ, radek, pocet, soubor As Object
        ' The test is a case-insensitive substring match anywhere in the path, so "x.MID.txt" is
        ' also handled as MID.
        If InStr(nazevsouboru, ".mid", CompareMethod.Text) > 0 Then

            typ = "MID"

        Else

            typ = "TXT"

        End If
        pocet = 0
        soubor = FreeFile()
        FileOpen(soubor, nazevsouboru, OpenMode.Input)
        If typ = "TXT" Then
            radek = LineInput(soubor)
        End If
        While Not EOF(soubor)
            radek = LineInput(soubor)
            pocet = pocet + 1
        End While
        FileClose(soubor)
        pocetZaznamu = pocet
        Exit Function
chyba:
        On Error Resume Next
        FileClose(soubor)
        pocetZaznamu = -1

    End Function
    ''' <summary>
    ''' Returns the first line unchanged; an empty or missing file raises an error, and the handler
    ''' then returns "".
    ''' </summary>
    Public Shared Function nacistHlavicku(ByVal nazevsouboru As String)
        On Error GoTo chyba
        Dim soubor As Object

        soubor = FreeFile()
        FileOpen(soubor, nazevsouboru, OpenMode.Input)
        nacistHlavicku = LineInput(soubor)
        FileClose(soubor)


        Exit Function
chyba:
        On Error Resume Next
        FileClose(soubor)
        nacistHlavicku = ""
    End Function
    ''' <summary>
    ''' Same as nacistSouborF with no filter and no blanked columns, so the ukazatel progress
    ''' control is passed through unchanged.
    ''' </summary>
    Public Shared Function nacistSoubor(ByVal nazevsouboru As String, ByVal hlavicka As String, ByVal datovetypy As String, ByVal odd As String, ByVal sirkapole As Integer, ByRef ukazatel As Object)
        Dim y As Object = nacistSouborF(nazevsouboru, hlavicka, datovetypy, odd, sirkapole, "", "", ukazatel)
        Return y
    End Function
    ''' <summary>
    ''' Returns an Object array sized (pocet, rows), where pocet is the last requested column index;
    ''' on any error it returns an empty (-1, -1) array instead of raising.
    ''' </summary>
    Public Shared Function nacistSouborF(ByVal nazevsouboru As String, ByVal hlavicka As String, ByVal datovetypy As String, ByVal odd As String, ByVal sirkapole As Integer, ByVal filtr As String, ByVal vyprazdnitsloupce As String, ByRef ukazatel As Object)
        'nacita soubor zadaneho nazvu do pole sirkapole radek na zadanou hlavicku s radky oddelenymi odd, pretypuje je podle seznamu datovych typu datovetypy
        'filtr je ve tvaru "cislo_sloupce:hodnota:hodnota;cislo_sloupce:hodnota..." radek je vyhovujici, pokud je v kazdem zadanem sloupci jedna ze zadanych hodnot
        'filtr=R1 nacte se jen prvni radek
        'vyprazdnitsloupce 0;1;2..je seznam cisel sloupcu s oddelovacem strednik, hodnoty techto sloupcu se nevyplni
        'pokud jsou vyprazdneny vsechny sloupce, vraci se pole bez radku
        On Error GoTo chyba
        Dim soubor, j, radky, i, typ_sloupcu, POOLE, pocetposl, pom, typ, ff, rrx, pocet, polehlavicka, polohodnoty, pole, poleslo, vyhovuje, vys_vyplneno As Object
        Dim sl(), pole_zmen(), filtry(), pole_zrusit As Object
        If InStr(nazevsouboru, ".mid", CompareMethod.Text) > 0 Then

            typ = "MID"

        Else

            typ = "TXT"
            End If
        If typ = "MID" Then
            ' Tab is the MID default; a .mif line such as Delimiter "," yields "," because Mid
            ' takes character 12, the one after the opening quote. Scanning stops at the first
            ' DELIMITER line or at a line that starts with DATA.
            odd = Chr(9)
            ' Every ".mid" in the path is replaced, case-insensitively, to find the companion
            ' file.
            ff = Replace(nazevsouboru, ".mid", ".mif", 1, -1, CompareMethod.Text)
            If System.IO.File.Exists(ff) Then
                soubor = FreeFile()
                FileOpen(soubor, ff, OpenMode.Input)
                While Not EOF(soubor)
                    rrx = LineInput(soubor)
                    If InStr(rrx, "DELIMITER", CompareMethod.Text) > 0 Then
                        odd = Mid(rrx, 12, 1)
                        Exit While
                    End If
                    If InStr(rrx, "DATA", CompareMethod.Text) = 1 Then
                        Exit While
                    End If
                End While
                FileClose(soubor)
            End If
        End If
        pocet = 0
        sl = New Object() {}
        soubor = FreeFile()
        FileOpen(soubor, nazevsouboru, OpenMode.Input)

        If typ = "TXT" Then
            ' sl(i) becomes the file column index of requested name i, or -1; with the file header
            ' A;B;C and hlavicka "C;A", sl = {2, 0}, and with sirkapole 3 it becomes {2, 0, -1,
            ' -1}, because pocet is an upper bound rather than a count.
            polehlavicka = LineInput(soubor)
            polohodnoty = Split(polehlavicka, odd)
            pole = Split(hlavicka, ";")

            pocet = UBound(Pole)
            If sirkapole > -1 Then
                pocet = sirkapole

            End If

            ReDim sl(pocet)

            For i = 0 To pocet
                sl(i) = -1
                If i <= UBound(Pole) Then
                    For j = 0 To UBound(polohodnoty)
                        If polohodnoty(j) = Pole(i) Then
                            sl(i) = j
                            Exit For

                        End If
                    Next j
                End If
            Next i

        Else
            'u mid se bere neexistujici hlavicka
            pocet = 0
            ' MID files have no names to match, so only result column 0 is filled, from the first
            ' field, and every other column stays unmapped.
            If sirkapole > -1 Then
                pocet = sirkapole

            End If

            ReDim sl(pocet)
            sl(0) = 0
            For i = 1 To pocet
                sl(i) = -1
            Next i

        End If


        FileClose(soubor)
        'doplnem kvuli okynku
        typ_sloupcu = Split(datovetypy, ";")
        ' Padding lets typ_sloupcu(i) be indexed up to pocet; padded entries match neither "N" nor
        ' "D", so those columns are kept as text.
        If pocet > UBound(typ_sloupcu) Then
            ReDim Preserve typ_sloupcu(pocet)

        End If
        'sl - vraci cislo indexu sloupce
        'typ_sloupcu-je pole obsahujici tolik hodnot, kolik bylo nactenych sloupcu, obsahuje typ sloupcu v poradi v jakem byly nacteny
        ReDim pole_zmen(pocet)
        ' Split of "" gives one empty element, which CInt would reject, so an empty list is turned
        ' into a zero-length array.
        pole_zrusit = Split(vyprazdnitsloupce, ";")
        If vyprazdnitsloupce = "" Then
            ReDim pole_zrusit(-1)
        End If
        vys_vyplneno = True
        For i = 0 To pocet
            pole_zmen(i) = False
            For j = 0 To UBound(pole_zrusit)
                If i = CInt(pole_zrusit(j)) Then
                    pole_zmen(i) = True
                    Exit For
                End If
            Next j
            If pole_zmen(i) = False Then
                vys_vyplneno = False
            End If
        Next i

        'pokud jsou vsechny hodnoty zadany 
        If vys_vyplneno = True Then
            vyprazdnitsloupce = "ALL"
        End If

        filtry = New Object() {}
        ' Each filter becomes an array whose element 0 is the column index and whose remaining
        ' elements are values converted with that column's type, so "2:5:7" on an "N" column gives
        ' {2, 5.0, 7.0} and compares equal to converted cells.
        If filtr = "R1" Then
            'pokud je R1, nacita se jen prvni radek bez filtru
        Else
            If filtr <> "" Then
                pole = Split(filtr, ";")
                ReDim filtry(UBound(pole))
                For j = 0 To UBound(pole)
                    poleslo = Split(pole(j), ":")
                    ReDim filtry(j)(UBound(poleslo))
                    filtry(j)(0) = CInt(poleslo(0))
                    For i = 1 To UBound(poleslo)
                        If typ_sloupcu(filtry(j)(0)) = "N" Then
                            filtry(j)(i) = CDbl(poleslo(i))
                        Else
                            If typ_sloupcu(filtry(j)(0)) = "D" Then
                                filtry(j)(i) = CDate(poleslo(i))
                            Else
                                filtry(j)(i) = CStr(poleslo(i))
                            End If
                        End If
                    Next i
                Next j
            End If
        End If

        If vyprazdnitsloupce = "ALL" Then
            ' When every column is blanked, the file is not read at all and the result has no
            ' rows.
            POOLE = New Object(pocet, -1) {}  'predvypoctem velikost
        Else
            soubor = FreeFile()
            FileOpen(soubor, nazevsouboru, OpenMode.Input)
            ' This counting pass always drops the first line, so radky is the last data row index:
            ' a TXT file with a header and 3 data lines gives 2, and a MID file of one line -1.
            pom = LineInput(soubor)
            radky = -1

            While Not EOF(soubor)
                pom = LineInput(soubor)
                radky = radky + 1
            End While
            FileClose(soubor)

            'nactem radky
            If radky = -1 And typ <> "MID" Then
                POOLE = New Object(pocet, -1) {}
            Else
                If radky > -1 And filtr = "R1" Then
                    radky = 0
                End If
                ' The counting pass dropped the first line, but for MID it is data, so it is added
                ' back: 4 lines give radky 2, then 3, so the array holds rows 0 to 3.
                If typ = "MID" Then
                    radky = radky + 1
                End If
                ' Rows are sized for the worst case and trimmed to pocetposl at the end, which
                ' becomes zero rows if no line is accepted.
                ReDim POOLE(pocet, radky)
                pocetposl = -1
                soubor = FreeFile()
                FileOpen(soubor, nazevsouboru, OpenMode.Input)


                If typ = "TXT" Then
                    pom = LineInput(soubor)
                End If
                While Not EOF(soubor)

                    ' Double quotes are removed before splitting, so a delimiter inside quotes
                    ' still splits the field.
                    polohodnoty = Split(Replace(LineInput(soubor), Chr(34), ""), odd)
                    Pole = New Object(pocet) {}

                    For i = 0 To pocet
                        If sl(i) > -1 And sl(i) <= UBound(polohodnoty) Then
                            Pole(i) = polohodnoty(sl(i))
                        End If
                        ' Unmapped cells stay Nothing, which VB compares as equal to "", so they
                        ' skip conversion. An "N" value that is not numeric has "." changed to ","
                        ' and is retried, and an "N" or "D" value that still fails makes the whole
                        ' line be skipped.
                        If Pole(i) <> "" Then
                            If typ_sloupcu(i) = "N" And Not (IsNumeric(Pole(i))) Then
                                Pole(i) = Replace(Pole(i), ".", ",")
                            End If
                            If typ_sloupcu(i) = "N" And IsNumeric(Pole(i)) Then
                                Pole(i) = CDbl(Pole(i))
                            Else
                                If typ_sloupcu(i) = "D" And IsDate(Pole(i)) Then
                                    Pole(i) = CDate(Pole(i))
                                Else
                                    If (typ_sloupcu(i) = "N" And Pole(i) <> "") And Not IsNumeric(Pole(i)) Or (typ_sloupcu(i) = "D" And Pole(i) <> "") And Not IsDate(Pole(i)) Then
                                        GoTo eofradek
                                    End If
                                    Pole(i) = CStr(Pole(i))
                                End If
                            End If
                        End If

                    Next i
                    ' Filters combine with AND and their values with OR: "0:A:B;2:5" keeps a line
                    ' whose column 0 is A or B and whose column 2 is 5.
                    For j = 0 To UBound(filtry) ' j je filtr
                        vyhovuje = False
                        For i = 1 To UBound(filtry(j))
                            If Pole(filtry(j)(0)) = filtry(j)(i) Then
                                vyhovuje = True
                                Exit For
                            End If
                        Next i
                        If vyhovuje = False Then
                            GoTo eofradek

                        End If

                    Next j
                    ' The row index advances only for accepted lines, and blanked columns are left
                    ' Nothing.
                    pocetposl = pocetposl + 1

                    For i = 0 To pocet

                        If pole_zmen(i) = False Then
                            POOLE(i, pocetposl) = Pole(i)
                        End If
                    Next i


                    ' The late-bound text property is set on rows 0, 1000, 2000 and so on, and on
                    ' the last preallocated row.
                    If Not (ukazatel Is Nothing) And (pocetposl / 1000 = Math.Round(pocetposl / 1000) Or pocetposl = UBound(POOLE, 2)) Then
                        ukazatel.text = pocetposl
                    End If
                    ' For R1 the first line that passes conversion ends the read, since skipped
                    ' lines jump past this check.
                    If filtr = "R1" Then
                        Exit While
                    End If

eofradek:

                End While
                ReDim Preserve POOLE(UBound(POOLE), pocetposl)
                FileClose(soubor)
            End If

        End If

        Return POOLE
chyba:
        On Error Resume Next
        FileClose(soubor)

        Dim y(-1, -1) As Object
        Return y


    End Function

    ''' <summary>
    ''' Expects pole indexed (column, row). The header is written, with ";" replaced by odd, only
    ''' when the file is overwritten. Errors are not handled here because On Error GoTo 0 passes
    ''' them to the caller.
    ''' </summary>
    Public Shared Function zapsatSoubor(ByVal pole As Array, ByVal nazevsouboru As String, ByVal append As Boolean, ByVal odd As String, ByVal sloupce As String, ByVal hlavicka As String, ByRef uklabeln As Object)
        'zadany sloupec je ve formátu 0;1;5 nebo prazdne pole, pole retezcu od zapsaneho sloupce, pokud je ""-zapisou se vsechny sloupce
        On Error GoTo 0

        Dim soubor, j, pocet, radka, polesloupcu, j1, zapsato, radek, pocetrady, limit As Object
        soubor = FreeFile()
        If append = True Then

            FileOpen(soubor, nazevsouboru, OpenMode.Append)

        Else
            FileOpen(soubor, nazevsouboru, OpenMode.Output)
            PrintLine(soubor, Replace(hlavicka, ";", odd))

        End If

        ' UBound of the first dimension is the last column index, so the column count is pocet +
        ' 1.
        pocet = UBound(pole)
        ReDim Preserve polesloupcu(0)

        If sloupce = "" Or sloupce = "ALL" Then


            For j = 0 To UBound(pole)
                ReDim Preserve polesloupcu(j)
                polesloupcu(j) = j
            Next j
        Else
            polesloupcu = Split(sloupce, ";")
        End If
        'zadana pole budou ulozena v poli
        'pokud je sloupce prazdny string – pak pole je prazdne a budou se uklada vsechny sloupce v jejich originalni poradi
        pocetrady = 0
        ' Batches hold about 1000 cells, within the range 1 to 500 rows: 4 columns give 250, and a
        ' single column gives 1000, cut down to 500.
        limit = Math.Round(1000 / (pocet + 1))
        If limit < 1 Then
            limit = 1
        Else
            If limit > 500 Then
                limit = 500
            End If
        End If
        radka = ""

        For j = 0 To UBound(pole, 2)
            zapsato = False
            radek = pole(polesloupcu(0), j)
            ' A row is written only if at least one selected cell is non-empty, so fully blank
            ' rows are dropped.
            If CStr(pole(polesloupcu(0), j)) <> "" Then
                zapsato = True

            End If
            For j1 = 1 To UBound(polesloupcu)
                radek = radek & odd & pole(polesloupcu(j1), j)
                If CStr(pole(polesloupcu(j1), j)) <> "" Then
                    zapsato = True
                End If
            Next
            'pokud je mozne radek zapsat zapise se jinak ne, napr pri sloupci ve vlobodnem radku u mastera
            If zapsato = True Then
                radka = radka & radek & vbCrLf
                pocetrady = pocetrady + 1
            End If
            ' The buffer is flushed when it passes limit rows and always on the last row; an array
            ' with no rows writes nothing after the header.
            If pocetrady > limit Or j = UBound(pole, 2) Then
                Print(soubor, radka)

                radka = ""
                pocetrady = 0
            End If
            If Not (uklabeln Is Nothing) And (j / 1000 = Math.Round(j / 1000) Or j = UBound(pole, 2)) Then
                uklabeln.text = j
            End If
        Next
        FileClose(soubor)
        ' Returns the row count of the array, which includes any blank rows that were not written.
        Return UBound(pole, 2) + 1
chyba:
        On Error Resume Next
        FileClose(soubor)
        Return -1
    End Function
    ''' <summary>
    ''' Replaces the file with a single header line; returns 0 on success and -1 on any error.
    ''' </summary>
    Public Shared Function zapsatHlavicku(ByVal nazevsouboru As String, ByVal odd As String, ByVal hlavicka As String)
        On Error GoTo chyba

        Dim soubor As Object

        soubor = FreeFile()

        FileOpen(soubor, nazevsouboru, OpenMode.Output)
        PrintLine(soubor, Replace(hlavicka, ";", odd))

        FileClose(soubor)
        Return 0
chyba:

        On Error Resume Next
        FileClose(soubor)
        Return -1
    End Function
End Class
