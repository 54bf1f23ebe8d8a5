' Compares the data tables of the currently open task, whose folder is in adresarvar, with those
' of another task chosen from a storage folder, and writes a text report to souborcomp. Choosing a
' storage in CmbUloziste fills CmbUloha with the task folders found there. BtnOk then opens the
' report as file number 1 and walks the table list in ulohacopycompare. For each eligible table it
' calls porovnatSoubory, which appends its own section to that open file and returns a difference
' count or -1. BtnOk tallies these results, closes and shows the report; BtnLastResult reopens the
' last saved report, and dragging the header label moves the form.
Imports DLLTOOLS
Imports System.IO
Imports System.Math

Public Class FrmCompare

    ''' <summary>
    ''' Set only between MouseDown and MouseUp on LblHead, so mouse moves over the label reposition
    ''' the form only while the button is held.
    ''' </summary>
    Dim drag As Boolean
    ''' <summary>
    ''' Offset of the cursor from the form's top-left corner at MouseDown, kept so the form does not
    ''' jump to put its corner under the cursor.
    ''' </summary>
    Dim mousex, mousey As Integer

#Region "Form drag"

    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' Example: cursor at X 500 with the form's Left at 420 gives mousex 80, and a later cursor
        ' X of 600 moves Left to 520.
        mousex = Cursor.Position.X - Me.Left
        mousey = Cursor.Position.Y - Me.Top
    End Sub

    Private Sub LblHead_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Me.Top = Cursor.Position.Y - mousey
            Me.Left = Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub


#End Region

    Private Sub BtnStorno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStorno.Click
        Me.Close()
    End Sub

    Private Sub CmbUloziste_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbUloziste.SelectedIndexChanged
        Dim i, radky As Object


        'naplnit combobox seznamem slozek se settingy
        CmbUloha.Items.Clear()

        ' Each subfolder of the chosen storage is a candidate task, sorted by full path so the
        ' list appears in name order.
        radky = Directory.GetDirectories(CmbUloziste.Text)
        Array.Sort(radky)
        For i = 0 To UBound(radky)
            ' Only folders holding the fsouborinfo file are offered as tasks; Dir with the
            ' Directory attribute yields the folder's own name, not its full path.
            If IO.File.Exists(radky(i) & "\" & fsouborinfo) = True Then
                CmbUloha.Items.Add(Dir(radky(i), FileAttribute.Directory))
            End If
        Next
        ' Selecting the first entry leaves a task chosen whenever the storage has one; an empty
        ' storage leaves CmbUloha empty.
        If CmbUloha.Items.Count > 0 Then
            CmbUloha.SelectedIndex = 0
        End If

    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Dim clkey As Object
        Dim pocetradku, radek, Radkar, sloupek, uloha, result, dir As Object

        dir = CmbUloziste.Text & "\" & CmbUloha.Text
        ' Comparing a task with itself is refused before the report file is opened, so the
        ' previous report stays intact.
        If dir = adresarvar Then
            FrmMsgBox.zprava(Me.Text, "Pro porovnání nelze zadat dvakrát stejnou úlohu!", 0, 0, "CRITICAL")
            Exit Sub
        End If

        ClassProgress.zpracProgress(clkey, 0, "", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, "Porovnání úloh")
        FrmMain.LblUkN.Text = "" 'cislo pozice LB

        Me.Cursor = Cursors.WaitCursor
        starttime = Now
        pocetradku = 0
        radek = 0

        Radkar = 0
        sloupek = 0
        uloha = 0 ' cislo (cyklu) ulohy
        ' Output mode overwrites the previous report; file number 1 must stay open through the
        ' loop because porovnatSoubory writes to it directly.
        FileOpen(1, souborcomp, OpenMode.Output)
        PrintLine(1, "Porovnání úloh:")
        PrintLine(1, "Režim  : " & uimode)
        PrintLine(1, "Datum  : " & Now())
        PrintLine(1, "Úloha 1: " & adresarvar)
        PrintLine(1, "Úloha 2: " & dir)
        ' Tables are the second dimension of ulohacopycompare; field 1 holds the mode, 2 the table
        ' name and 3 a type code.
        For uloha = 0 To UBound(ulohacopycompare, 2)
            ' Percent uses the 1-based position, e.g. with 4 tables the first call shows 25 and
            ' the last 100.
            ClassProgress.zpracProgress(clkey, (uloha + 1) / (UBound(ulohacopycompare, 2) + 1) * 100, ulohacopycompare(2, uloha), FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, "Porovnání")
            ' Only tables of the current mode with a non-empty type code that contains no G in
            ' either case are compared.
            If ulohacopycompare(1, uloha) = uimode And InStr(ulohacopycompare(3, uloha), "G", CompareMethod.Text) = 0 And ulohacopycompare(3, uloha) <> "" Then 'vyjma tabulek užij. seznamu
                result = porovnatSoubory(adresarvar, dir, ulohacopycompare(2, uloha))
                ' A positive result counts the table as differing and adds its record count to
                ' Radkar, zero counts it as equal, and -1 (table not configured or runtime error)
                ' counts as an error.
                If result > 0 Then
                    radek += 1
                    Radkar = Radkar + result
                ElseIf result = 0 Then
                    sloupek = sloupek + 1
                Else
                    pocetradku = pocetradku + 1
                End If
            End If
        Next
        'konec cyklu uloha
        result = sloupek + radek
        ClassProgress.zpracProgress(clkey, 100, "", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, "")
        PrintLine(1, "")
        PrintLine(1, "Konec protokolu o porovnání úloh.")
        FileClose(1)
        Me.Cursor = Cursors.Default

        FrmMsgBox.zprava(Me.Text, "Porovnání úloh bylo dokončeno." & vbCrLf & vbCrLf & "Porovnáno celkem " & result & " tabulek, nalezeno " & Radkar & " rozdílných záznamů v " & radek & " tabulkách (" & pocetradku & " chyb).", 0, 0, "INFORMATION")

        ' The progress call passes FrmMain.Text as its last argument, while the start-of-run call
        ' passed the run title there.
        ClassProgress.zpracProgress(clkey, 0, "", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, FrmMain.Text)

        FrmMain.LblUkN.Text = ""

        ' The report is shown only if the file exists after being closed; otherwise a warning is
        ' shown instead.
        If IO.File.Exists(souborcomp) = True Then
            FrmFileView.fileView("Výsledky porovnávání úloh", souborcomp, True, FrmMain)
        Else
            FrmMsgBox.zprava(Me.Text, "Nebyly nalezeny žádné uložené výsledky porovnávání úloh.", 0, 0, "EXCLAMATION")
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Compares one table's file in two task folders and writes its section to open file 1. A fast
    ''' positional pass comes first; only if it finds differences and the table has key columns does
    ''' a sorted, key-based merge replace its count. Returns the difference count, or -1 when the
    ''' table is not in ulohasoubory or a runtime error occurs.
    ''' </summary>
    Private Function porovnatSoubory(ByVal cesta1 As Object, ByVal cesta2 As Object, ByVal tabulka As Object) As Integer
        Dim ipom, jpom, kpom, ElText1(), pomtext, tabtext, pomline, pomline2, tablines, tabakt, Odl, Odl1, OdlNo, Odl2, SoubNaz1, SoubNaz2, MaxOdlisnych, maxradku, chyba, pomref As Object
        Dim r, r2, r3, r4, r5, r6(), radkyplain, sloupceplain(), subeg, i, k, ipom2 As Object
        On Error GoTo Err
        'deklarace

        'opakovane pouzite misto pro text
        pomtext = ""
        tabtext = ""
        pomline = ""

        tablines = -1 'cislo zaneseneho radku

        ' Looks up the table's settings row in ulohasoubory by name in field 1; field 8 holds the
        ' Y flags for key columns and field 4 the column names.
        For r = 0 To UBound(ulohasoubory, 2)
            If ulohasoubory(1, r) = tabulka Then
                tablines = r
                ElText1 = {}
                'zjisteni zaskrtnutych sloupcu v nastaveni ulohy
                r5 = Split(ulohasoubory(8, r), ";")
                ' Example: flags "Y;N;Y" give key indexes 0 and 2, so pomtext is "0;2", tabtext
                ' joins names 0 and 2, and pomline is "A;A".
                For kpom = 0 To UBound(r5)
                    If r5(kpom) = "Y" Then
                        ReDim Preserve ElText1(UBound(ElText1) + 1)
                        ElText1(UBound(ElText1)) = kpom
                    End If
                Next
                pomtext = Join(ElText1, ";")

                r4 = Split(ulohasoubory(4, r), ";")

                'plane nazvy sloupcu
                ReDim r6(UBound(ElText1))
                ReDim sloupceplain(UBound(ElText1))
                For ipom = 0 To UBound(ElText1)
                    r6(ipom) = r4(ElText1(ipom))
                    sloupceplain(ipom) = "A"
                Next
                tabtext = Join(r6, ";")
                pomline = Join(sloupceplain, ";")
                Exit For
            End If
        Next
        ' -1 here means the table has no settings row, so no files are opened.
        If tablines = -1 Then
            Return (-1)
        End If

        'cesty k souborum uloh
        SoubNaz1 = cesta1 & "\" & ulohasoubory(2, tablines)
        SoubNaz2 = cesta2 & "\" & ulohasoubory(2, tablines)

        PrintLine(1, "")
        PrintLine(1, "Tabulka: " & tabulka)
        PrintLine(1, "Soubor : " & ulohasoubory(2, tablines))

        chyba = True
        'kontrola existence obou souboru uloh
        If IO.File.Exists(SoubNaz1) = True Then
            PrintLine(1, "Úloha 1: OK")
        Else
            PrintLine(1, "Úloha 1: soubor neexistuje")
            chyba = False
        End If
        If IO.File.Exists(SoubNaz2) = True Then
            PrintLine(1, "Úloha 2: OK")
        Else
            PrintLine(1, "Úloha 2: soubor neexistuje")
            chyba = False
        End If

        ' If either file is missing, only the status lines are written and neither file is opened.
        If chyba = False Then
            Exit Function
        End If

        OdlNo = 0
        MaxOdlisnych = 0
        maxradku = TxtLinesR.Text
        ' A non-numeric limit becomes -1, which later conditions read as no limit on the number of
        ' listed records.
        If Not IsNumeric(maxradku) Then
            maxradku = -1
        End If

        'do zacatku souboru, zjistit pocty radku a sloupcu, pote vymazat text pole 
        FileOpen(11, SoubNaz1, OpenMode.Input)
        FileOpen(12, SoubNaz2, OpenMode.Input)
        tabakt = LineInput(11)

        Odl = LineInput(12)

        OdlNo = 0
        Odl1 = 0
        Odl2 = 0
        jpom = 0
        Do
            jpom = jpom + 1
            r2 = ""
            r3 = ""
            If Not EOF(11) Then
                r2 = LineInput(11)
                Odl1 = Odl1 + 1
            End If
            If Not EOF(12) Then
                r3 = LineInput(12)
                Odl2 = Odl2 + 1
            End If

            ' Quick pass by line position. Empty lines are never counted as differing, but while
            ' one file has lines left after the other has ended, each counts.
            If r2 <> "" And r3 <> "" And r2 <> r3 Then
                OdlNo = OdlNo + 1
            End If
            If EOF(11) And EOF(12) Then
                Exit Do
            End If
            If EOF(11) <> EOF(12) Then OdlNo = OdlNo + 1
            ' The division equals its rounded value only for multiples of 5000, so the label
            ' updates every 5000 lines.
            If jpom / 5000 = Round(jpom / 5000) Then 'kazdych 5000 radku progress
                FrmMain.LblUkN.Text = "[1/2] " & jpom
            End If

        Loop

        PrintLine(1, "Úloha 1: celkem záznamů " & Odl1)
        PrintLine(1, "Úloha 2: celkem záznamů " & Odl2)
        PrintLine(1, "Sloupce: úloha 1 " & odd & tabakt)
        PrintLine(1, "Sloupce: úloha 2 " & odd & Odl)

        FileClose(11)
        FileClose(12)

        ' The merge runs only when the fast pass found differences and key columns exist;
        ' otherwise the fast-pass count is returned as it stands.
        If OdlNo > 0 And pomtext <> "" Then
            MaxOdlisnych = 0
            ' The fast-pass count is discarded here, so the returned total comes from the merge
            ' alone.
            OdlNo = 0
            r = ClassIO.nacistSoubor(SoubNaz1, ulohasoubory(3, tablines), ulohasoubory(4, tablines), odd, -1, pomref)
            r2 = ClassIO.nacistSoubor(SoubNaz2, ulohasoubory(3, tablines), ulohasoubory(4, tablines), odd, -1, pomref)

            'u ulohy 1 sloupce dle zaskrtnutych slupcu v nastaveni ulohy
            'u ulohy 2 pote sloupce pojmenovane jako sloupce-v-uloze-1 pojmenovane pomoci r1 tj prvnich (1; radku s nazvy popisu sloupcu)
            r = ClassArrays.raditPole2d(CType(r, Array), CStr(pomtext), CStr(tabtext), CStr(pomline), FrmMain.LblUkN)
            r2 = ClassArrays.raditPole2d(CType(r2, Array), CStr(pomtext), CStr(tabtext), CStr(pomline), FrmMain.LblUkN)

            radkyplain = 0
            Dim r7 = Split(pomtext, ";")
            ' Both arrays are (column, row) and sorted by raditPole2d before this merge. Rows of
            ' r2 before radkyplain are already matched or listed and are not searched again; once
            ' all are, a task 1 row is compared with the last one and so listed as missing.
            For jpom = 0 To UBound(r, 2)
                For ipom = Math.Min(radkyplain, UBound(r2, 2)) To UBound(r2, 2)
                    chyba = True

                    ' Only the first UBound(r7)+1 columns are compared here, one per key column.
                    For kpom = 0 To UBound(r7)
                        'zde kontrola pouze u sloupcu nastavenych jako podstatne
                        If r(kpom, jpom) <> r2(kpom, ipom) Then
                            chyba = False

                            'hledat dalsi otevrenim cyklu pro neshodny radek
                            If r2(kpom, ipom) < r(kpom, jpom) And ipom < UBound(r2, 2) Then
                                GoTo pokracovani1
                            ElseIf r2(kpom, ipom) > r(kpom, jpom) Or (ipom = UBound(r2, 2)) Then
                                'dalsi vyskyt v alt nez v act poskytuje informaci o chybejicim radku v alt jinak je mozne zacit hledani v nasledujicich radcich natoz souboru
                                OdlNo = OdlNo + 1

                                If (ChkLinesR.Checked = True) And (maxradku = -1 Or OdlNo <= maxradku) Then
                                    pomline = ""
                                    For ipom2 = 0 To UBound(r, 1)
                                        pomline = pomline & odd & r(ipom2, jpom)
                                    Next
                                    PrintLine(1, Format(OdlNo, "0000000") & ": úloha 1 " & pomline)
                                    PrintLine(1, Format(OdlNo, "0000000") & ": úloha 2 ;záznam v úloze 2 nenalezen")
                                End If

                                Exit For
                            End If
                        End If
                    Next

                    ' Example: task 1 keys A,C and task 2 keys B,C. A is reported missing in task
                    ' 2; then C matches task 2 row 1, and because it is the last task 1 row, B is
                    ' reported missing in task 1 and row 1 is skipped.
                    If chyba = True Or jpom = UBound(r, 2) Then
                        'vypis radku pozic v poli mimo aktualni radek
                        If jpom = UBound(r, 2) Then 'chce chybejici radky na konci aktualniho souboru nebo na neukoncenem vyhledavani-pohyb uvnitr souboru alt-act
                            ' On the last task 1 row, every task 2 row not yet matched or listed is
                            ' reported as missing in task 1.
                            subeg = UBound(r2, 2)
                        Else : subeg = ipom - 1
                        End If

                        'vypsat radky v ALT neobsazene v ACT
                        For i = radkyplain To subeg
                            ' The matched row itself is skipped; it is checked column by column
                            ' below.
                            If chyba = True And i = ipom Then Continue For
                            OdlNo = OdlNo + 1

                            If (ChkLinesR.Checked = True) And (maxradku = -1 Or OdlNo <= maxradku) Then
                                pomline = ""
                                For ipom2 = 0 To UBound(r2, 1)
                                    pomline = pomline & odd & r2(ipom2, i)
                                Next
                                PrintLine(1, Format(OdlNo, "0000000") & ": úloha 1 ;záznam v úloze 1 nenalezen")
                                PrintLine(1, Format(OdlNo, "0000000") & ": úloha 2 " & pomline)
                            End If

                        Next
                    End If
                    If chyba = True Then
                        ' Rows up to the match are now matched or listed, so the next task 1 row
                        ' starts its search after it.
                        radkyplain = ipom + 1

                        'vypisovani vsech nezhodnych radku
                        For k = 0 To UBound(r, 1)
                            ' Compares every column, not only keys. A matched pair counts at most
                            ' once, at its first differing column, and GoTo then leaves both the
                            ' column and search loops.
                            If CStr(r(k, jpom)) <> CStr(r2(k, ipom)) Then
                                OdlNo = OdlNo + 1
                                MaxOdlisnych = MaxOdlisnych + 1
                                If (ChkLinesR.Checked = True) And (maxradku = -1 Or OdlNo <= maxradku) Then
                                    pomline = ""
                                    For ipom2 = 0 To UBound(r, 1)
                                        pomline = pomline & odd & r(ipom2, jpom)
                                    Next
                                    pomline2 = ""
                                    For ipom2 = 0 To UBound(r2, 1)
                                        pomline2 = pomline2 & odd & r2(ipom2, ipom)
                                    Next
                                    PrintLine(1, Format(OdlNo, "0000000") & ": úloha 1 " & pomline)
                                    PrintLine(1, Format(OdlNo, "0000000") & ": úloha 2 " & pomline2)
                                End If

                                GoTo pokracovani0
                            End If
                        Next
                    End If
                    ' Reached on a match or a missing task 1 row; without a match, radkyplain
                    ' stays unchanged so the same task 2 row is offered to the next task 1 row.
                    Exit For
pokracovani1:
                Next
pokracovani0:
                ' Also true for row 0, so the label updates at the first row and then every 1000
                ' rows.
                If jpom / 1000 = Round(jpom / 1000) Then
                    FrmMain.LblUkN.Text = "[2/2] " & jpom
                End If
            Next jpom
        End If
        FrmMain.LblUkN.Text = ""
        FrmMain.LblUkT.Text = ""
        ' MaxOdlisnych counts only key-matched pairs with differing values, and OdlNo also
        ' includes rows missing from either side.
        PrintLine(1, "Rozdíly: počet záznamů " & OdlNo & " (z toho rozdílné existující záznamy: " & MaxOdlisnych & ")")

        Return OdlNo
' Any runtime error after On Error, such as a bad column index or a failed read, writes a failure
' line to the report and returns -1, which BtnOk counts as an error.
Err:
        FrmMain.LblUkN.Text = ""
        FrmMain.LblUkT.Text = ""
        PrintLine(1, "Rozdíly: nebylo možné vyhledat (chyba během výpočtu)")
        Return (-1)
    End Function

    Private Sub BtnLastResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLastResult.Click
        ' Shows the report left by the last comparison run, since each run overwrites souborcomp.
        If IO.File.Exists(souborcomp) = True Then
            FrmFileView.fileView("Výsledky porovnávání úloh", souborcomp, True, FrmMain)
        Else
            FrmMsgBox.zprava(Text, "Nebyly nalezeny žádné uložené výsledky porovnávání úloh.", 0, 0, "INFORMATION")
        End If
    End Sub
End Class
