' Writes a task's info file as ten KEY#value lines and keeps related UI state in step with it.
' popisRadek flattens each text value so it fits on one line. The streams in fslock are released
' around the write and then reopened for reading. The module also maps a state code to its display
' text from ulohy, writes timestamped log lines, saves the folder list and current selections to
' souborset, and edits one DataGridView row in a modal dialog.
Imports System.IO

Partial Module ModulePublic

    ''' <summary>
    ''' Nothing is written unless zmenyinfo is set and at most one LstVarianta item is selected. The
    ''' path falls back to zmenydat(10) for every caller. Only dialog saves fill other empty
    ''' arguments from zmenydat, and each of those except ulohaid passes through popisRadek.
    ''' </summary>
    Public Sub infoUlozit(ByVal zdialogu As Boolean, ByVal souborinfo As String, ByVal msgstart As Boolean, ByVal msgend As Boolean, ByVal ulohaid As String, ByVal datum As String, ByVal kodstavu As String, ByVal text1 As String, ByVal text2 As String, ByVal text3 As String, ByVal text4 As String, ByVal text5 As String, ByVal text6 As String)
        Dim i As Object
        Dim odpoved As Object
        On Error GoTo err1
        If zmenyinfo = False Then Exit Sub
        If FrmMain.LstVarianta.SelectedItems.Count > 1 Then DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, "Při výběru více úloh najednou nelze editovat a ukládat změny v informacích o úloze!", False, False, "CRITICAL") : Exit Sub
        If msgstart = True Then
            odpoved = DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, "Uložit změny provedené v informacích o úloze?", True, False, "QUESTION")
            ' Answering NO clears zmenyinfo, so the pending edits are dropped instead of being
            ' asked about again.
            If odpoved = "NO" Then zmenyinfo = False : Exit Sub
        End If
        If souborinfo = "" Then souborinfo = zmenydat(10)
        If zdialogu = True Then
            If ulohaid = "" Then ulohaid = zmenydat(1)
            If datum = "" Then datum = popisRadek(zmenydat(2))
            If kodstavu = "" Then kodstavu = popisRadek(zmenydat(11))
            If text1 = "" Then text1 = popisRadek(zmenydat(4))
            If text2 = "" Then text2 = popisRadek(zmenydat(5))
            If text3 = "" Then text3 = popisRadek(zmenydat(6))
            If text4 = "" Then text4 = popisRadek(zmenydat(7))
            If text5 = "" Then text5 = popisRadek(zmenydat(8))
            If text6 = "" Then text6 = popisRadek(zmenydat(9))
        End If
        ' Each fslock stream is closed first, because a stream opened with FileShare.Read stops
        ' any write to the same file.
        For i = 0 To UBound(fslock)
            fslock(i).Close()
        Next
        ' File number 1 is hard-coded. SESTAVENI takes uimode rather than an argument.
        FileOpen(1, souborinfo, OpenMode.Output)
        PrintLine(1, "ULOHA_ID#" & ulohaid)
        PrintLine(1, "SESTAVENI#" & uimode)
        PrintLine(1, "DATUM#" & datum)
        PrintLine(1, "STAV#" & kodstavu)
        PrintLine(1, "TEXT1#" & text1)
        PrintLine(1, "TEXT2#" & text2)
        PrintLine(1, "TEXT3#" & text3)
        PrintLine(1, "TEXT4#" & text4)
        PrintLine(1, "TEXT5#" & text5)
        PrintLine(1, "TEXT6#" & text6)
        FileClose(1)
        ' The locks are opened again by their Name, read-only and with read sharing, which
        ' restores what was held before the save.
        For i = 0 To UBound(fslock)
            fslock(i) = File.Open(fslock(i).Name, FileMode.Open, FileAccess.Read, FileShare.Read)
        Next
        ' Only dialog saves clear zmenyinfo; other callers leave the flag as it was.
        If zdialogu = True Then zmenyinfo = False
        If msgend = True Then DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, "Změny v informacích o úloze byly uloženy.", False, False, "OK")
        Exit Sub
' On any error, file 1 is closed and each lock is closed and reopened, then an error message is
' shown.
err1:
        FileClose(1)
        For i = 0 To UBound(fslock)
            fslock(i).Close()
            fslock(i) = File.Open(fslock(i).Name, FileMode.Open, FileAccess.Read, FileShare.Read)
        Next
        DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, "Chyba při pokusu o uložení informací o úloze!", False, False, "CRITICAL")
    End Sub

    ''' <summary>
    ''' CRLF is replaced before the single CR and LF, so a Windows line break becomes one "~". "#"
    ''' becomes a space because it separates key from value; for example, "a#b" + CRLF + "c" becomes
    ''' "a b~c".
    ''' </summary>
    Public Function popisRadek(ByVal text)
        text = Replace$(CStr(text), vbCrLf, "~")
        text = Replace$(CStr(text), vbCr, "~")
        text = Replace$(CStr(text), vbLf, "~")
        text = Replace$(CStr(text), "#", " ")
        Return text
    End Function

    ''' <summary>
    ''' Tag always receives the raw code, and Text shows that code until an entry in ulohy(1, i)
    ''' matches it; ulohy(2, i) is then shown instead. An empty code leaves the field unchanged.
    ''' </summary>
    Public Sub ulohaStav(ByVal kod)
        Dim i As Object
        If kod <> "" Then
            FrmMain.TxtUlohaStav.Tag = kod
            FrmMain.TxtUlohaStav.Text = kod
            For i = 0 To UBound(ulohy, 2)
                If ulohy(1, i) = kod Then
                    FrmMain.TxtUlohaStav.Text = ulohy(2, i)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' An empty path falls back to adresarvar\fsouborlog, and append False truncates the file.
    ''' FreeFile picks an unused file number. Errors are skipped without notice.
    ''' </summary>
    Public Sub log(ByVal souborlog As String, ByVal append As Boolean, ByVal uiinfo As Boolean, ByVal informace As String)
        Dim opened As Object
        On Error Resume Next
        If souborlog = "" Then souborlog = adresarvar & "\" & fsouborlog
        opened = FreeFile()
        If append = True Then
            FileOpen(opened, souborlog, OpenMode.Append)
        Else
            FileOpen(opened, souborlog, OpenMode.Output)
        End If
        ' This writes a "..." separator and then header lines with the program, build, and
        ' user/machine.
        If uiinfo = True Then
            PrintLine(opened, "...")
            PrintLine(opened, Format(Now, "dd.MM.yyyy HH:mm:ss") & " UI: " & prgfullname & " " & prgverze)
            PrintLine(opened, Format(Now, "dd.MM.yyyy HH:mm:ss") & " UI: Sestavení:        " & uimode & " " & uimodev)
            PrintLine(opened, Format(Now, "dd.MM.yyyy HH:mm:ss") & " UI: Uživatel/počítač: " & Environment.UserName & "/" & Environment.MachineName)
        End If
        If informace <> "" Then PrintLine(opened, Format(Now, "dd.MM.yyyy HH:mm:ss") & " UI: " & informace)
        FileClose(opened)
    End Sub

    ''' <summary>
    ''' souborset is overwritten with one FOLDER line per LstUloziste item, then the first selected
    ''' folder and item, if there are any. Errors are ignored.
    ''' </summary>
    Public Sub setUlozit()
        Dim i As Object
        On Error Resume Next
        FileOpen(1, souborset, OpenMode.Output)
        For i = 0 To FrmMain.LstUloziste.Items.Count - 1
            PrintLine(1, "FOLDER#" & FrmMain.LstUloziste.Items.Item(i).Text)
        Next
        If FrmMain.LstUloziste.SelectedItems.Count > 0 Then PrintLine(1, "SELECTEDFOLDER#" & FrmMain.LstUloziste.SelectedItems.Item(0).Text)
        If FrmMain.LstVarianta.SelectedItems.Count > 0 Then PrintLine(1, "SELECTEDITEM#" & FrmMain.LstVarianta.SelectedItems.Item(0).Text)
        FileClose(1)
    End Sub

    ''' <summary>
    ''' EndEdit commits any cell still being edited, so the copied values are current.
    ''' </summary>
    Public Sub editConfigRow(ByRef dgobject As System.Windows.Forms.DataGridView, ByRef rindex As Integer)
        Dim i As Object
        If rindex < 0 Then Exit Sub
        dgobject.EndEdit()
        FrmConfigRow.DGRow.Rows.Clear()
        ' Each source column becomes one dialog row. Column 1 holds the value and keeps the
        ' original in Tag for ESC. Column 2 counts values separated by ";", so "a;b;c" gives
        ' UBound 2 + 1 = 3.
        FrmConfigRow.DGRow.RowCount = dgobject.ColumnCount
        For i = 0 To (dgobject.ColumnCount - 1)
            FrmConfigRow.DGRow.Rows(i).Cells(0).Value = dgobject.Columns.Item(i).HeaderText
            FrmConfigRow.DGRow.Rows(i).Cells(0).ToolTipText = dgobject.Columns.Item(i).ToolTipText
            FrmConfigRow.DGRow.Rows(i).Cells(1).Value = dgobject.Rows(rindex).Cells.Item(i).Value
            FrmConfigRow.DGRow.Rows(i).Cells(1).ToolTipText = "Původní hodnota položky: """ & dgobject.Rows(rindex).Cells.Item(i).value & """" & vbNewLine & "Návrat k původní hodnotě lze provést klávesou ESC."
            FrmConfigRow.DGRow.Rows(i).Cells(1).Tag = dgobject.Rows(rindex).Cells.Item(i).value
            FrmConfigRow.DGRow.Rows(i).Cells(1).Style.BackColor = dgobject.Columns.Item(i).DefaultCellStyle.BackColor
            FrmConfigRow.DGRow.Rows(i).Cells(2).Value = UBound(Split(FrmConfigRow.DGRow.Rows(i).Cells(1).Value, ";")) + 1
            FrmConfigRow.DGRow.Rows(i).Cells(2).ToolTipText = "Aktuální délka pole v položce (počet hodnot)"
        Next
        FrmConfigRow.Width = FrmConfig.Width
        ' A dialog shorter than the source is sized to its rows plus the header plus 60; otherwise
        ' it takes the source grid's height. It is then centred vertically on FrmConfig.
        If FrmConfigRow.DGRow.Height < dgobject.Height Then
            FrmConfigRow.Height = FrmConfigRow.DGRow.Rows.Count * (FrmConfigRow.DGRow.Rows(0).Height + 1) + FrmConfigRow.DGRow.ColumnHeadersHeight + 60
        Else
            FrmConfigRow.Height = dgobject.Height
        End If
        FrmConfigRow.Top = FrmConfig.Top + (FrmConfig.Height - FrmConfigRow.Height) / 2
        FrmConfigRow.Left = FrmConfig.Left
        FrmConfigRow.ShowDialog()
        FrmConfigRow.DGRow.EndEdit()
        ' Values are copied back only when the dialog's Tag is "OK"; any other close leaves the
        ' row unchanged.
        If FrmConfigRow.Tag = "OK" Then
            For i = 0 To (dgobject.ColumnCount - 1)
                dgobject.Rows(rindex).Cells.Item(i).Value = FrmConfigRow.DGRow.Rows(i).Cells(1).Value
            Next
        End If
    End Sub

End Module
