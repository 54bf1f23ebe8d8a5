' Builds the argument part of an external command line by filling in placeholders, and prepares
' the modal dialog for copying, creating or renaming a task. paramString keeps what follows the
' first space after the first period, substitutes pointer, time, position and screen working-area
' values, then puts adresarvar where "*" stands. ulohaKopieDialog fills FrmKopieUlohy from
' FrmMain's storage and variant lists and projektwebmap, proposes a name for the chosen mode and
' shows the dialog.
Partial Module ModulePublic

    ''' <summary>
    ''' Returns "" for strings starting with "DAT" and "ERR" when any step raises an error. Example:
    ''' "tool.exe ~X ~Y" with polohax 10 and polohay 20 yields "10 20".
    ''' </summary>
    Public Function paramString(ByVal runstringcfg, ByVal ukazatel, ByVal uplynulycas, ByVal polohax, ByVal polohay, ByVal screen)
        On Error GoTo ERR
        If Mid(runstringcfg, 1, 3) = "DAT" Then Return ""
        ' With no period the inner InStr gives 0, an invalid start position, so the handler
        ' returns "ERR"; with a period but no later space the result is "".
        If InStr(InStr(runstringcfg, ".", vbBinaryCompare), runstringcfg, " ", vbBinaryCompare) Then
            runstringcfg = Mid(runstringcfg, InStr(InStr(runstringcfg, ".", vbBinaryCompare), runstringcfg, " ", vbBinaryCompare) + 1)
        Else
            runstringcfg = ""
        End If

        ' ~X and ~Y never match inside ~MX1 or ~MY2, because there the tilde is followed by M.
        If InStr(runstringcfg, "~U", vbBinaryCompare) > 0 Then runstringcfg = Replace(runstringcfg, "~U", ukazatel)
        If InStr(runstringcfg, "~T", vbBinaryCompare) > 0 Then runstringcfg = Replace(runstringcfg, "~T", uplynulycas)
        If InStr(runstringcfg, "~X", vbBinaryCompare) > 0 Then runstringcfg = Replace(runstringcfg, "~X", polohax)
        If InStr(runstringcfg, "~Y", vbBinaryCompare) > 0 Then runstringcfg = Replace(runstringcfg, "~Y", polohay)
        If InStr(runstringcfg, "~MX1", vbBinaryCompare) > 0 Then runstringcfg = Replace(runstringcfg, "~MX1", screen.WorkingArea.Left)
        If InStr(runstringcfg, "~MY1", vbBinaryCompare) > 0 Then runstringcfg = Replace(runstringcfg, "~MY1", screen.WorkingArea.Top)
        ' The second corner is the right or bottom edge: Left 0 and Width 1920 give ~MX2 = 1920.
        If InStr(runstringcfg, "~MX2", vbBinaryCompare) > 0 Then runstringcfg = Replace(runstringcfg, "~MX2", screen.WorkingArea.Left + screen.WorkingArea.Width)
        If InStr(runstringcfg, "~MY2", vbBinaryCompare) > 0 Then runstringcfg = Replace(runstringcfg, "~MY2", screen.WorkingArea.Top + screen.WorkingArea.Height)


        ' Quotes are added only when adresarvar has a space and the template has no double quote
        ' of its own; every "*" is replaced.
        If InStr(adresarvar, " ", vbBinaryCompare) > 0 And InStr(runstringcfg, Chr(34), vbBinaryCompare) = 0 Then
            runstringcfg = Replace(runstringcfg, "*", Chr(34) & adresarvar & Chr(34))
        Else
            runstringcfg = Replace(runstringcfg, "*", adresarvar)
        End If
        Return runstringcfg
ERR:    Return "ERR"
    End Function

    ''' <summary>
    ''' typ picks the mode; a value other than "COPY", "NEW" or "RENAME" shows the dialog with
    ''' cleared fields and the enabled states from the previous call.
    ''' </summary>
    Public Sub ulohaKopieDialog(ByVal typ As String)
        Dim i, a As Object
        Dim varianta, cislo As Object
        Dim k As String

        FrmKopieUlohy.CmbUloziste.Items.Clear()
        FrmKopieUlohy.TextUloha.Text = ""

        FrmKopieUlohy.CmbWebmap.Items.Clear()
        ' Index 0 keeps the project's settings, so column i of projektwebmap sits at combo index i
        ' + 1.
        FrmKopieUlohy.CmbWebmap.Items.Add("[Ponechat nastavení definovaná v projektu]")
        For i = 0 To UBound(projektwebmap, 2)
            FrmKopieUlohy.CmbWebmap.Items.Add(projektwebmap(1, i) & "  [X: " & projektwebmap(2, i) & "/" & projektwebmap(4, i) & ", Y: " & projektwebmap(3, i) & "/" & projektwebmap(5, i) & "]")
        Next
        FrmKopieUlohy.CmbWebmap.SelectedIndex = 0

        Select Case typ
            Case "COPY"
                FrmKopieUlohy.LblUloziste.Enabled = True
                FrmKopieUlohy.CmbUloziste.Enabled = True
                FrmKopieUlohy.LblUloha.Enabled = True
                FrmKopieUlohy.TextUloha.Enabled = True
                FrmKopieUlohy.LblWebmap.Enabled = True
                FrmKopieUlohy.CmbWebmap.Enabled = True
                For i = 0 To FrmMain.LstUloziste.Items.Count - 1
                    FrmKopieUlohy.CmbUloziste.Items.Add(FrmMain.LstUloziste.Items(i).Text)
                Next
                ' SelectedItems(0) needs a selection in LstUloziste; the combo mirrors its items,
                ' so the same index picks the same storage.
                FrmKopieUlohy.CmbUloziste.SelectedIndex = FrmMain.LstUloziste.SelectedItems(0).Index

                varianta = FrmMain.LstVarianta.SelectedItems(0).Text
                cislo = Mid(varianta, InStrRev(varianta, "_", -1, vbBinaryCompare) + 1)
                a = Len(varianta) - InStrRev(varianta, "_", -1, vbBinaryCompare)
                ' "A_1234" gets a = 2, fails the position test below and becomes "A_1234_01".
                If (Not (IsNumeric(cislo))) Or a > 3 Then a = 2

                k = ""
                ' k is a mask of a zeros, so Format keeps leading zeros: 6 with "00" gives "06".
                k = k.PadRight(a, "0")
                Do
                    ' A suffix counts as the number only if it sits right after the last
                    ' underscore and has the padded width, or the width of the last count;
                    ' otherwise "_01" is appended once and later passes find "_01" and count on
                    ' from it.
                    If IsNumeric(cislo) And InStrRev(varianta, "_", -1, vbBinaryCompare) = Len(varianta) - a Then
                        varianta = Mid(varianta, 1, InStrRev(varianta, "_", -1, vbBinaryCompare)) & Format(cislo + 1, k)
                        ' a is recomputed because the count can outgrow the mask: with k "0",
                        ' "T_9" becomes "T_10" and a goes from 1 to 2.
                        a = Len(varianta) - InStrRev(varianta, "_", -1, vbBinaryCompare)
                    Else
                        cislo = 0
                        varianta = varianta & "_" & Format(cislo + 1, k)
                    End If
                    ' "MAPA_05" tries "MAPA_06", then "MAPA_07", until no such folder exists under
                    ' the chosen storage.
                    If Not System.IO.Directory.Exists((FrmKopieUlohy.CmbUloziste.Text & "\") & varianta) Then Exit Do
                    ' After an appended "_01" cislo becomes 1, so the next try is "_02".
                    cislo = cislo + 1
                Loop
                FrmKopieUlohy.TextUloha.Text = varianta
                FrmKopieUlohy.TextUloha.SelectAll()
                FrmKopieUlohy.TextUloha.Focus()
            Case "NEW"
                FrmKopieUlohy.LblUloziste.Enabled = False
                ' The storage combo is still filled and selected but disabled, fixing it to
                ' FrmMain's storage.
                FrmKopieUlohy.CmbUloziste.Enabled = False
                FrmKopieUlohy.LblUloha.Enabled = True
                FrmKopieUlohy.TextUloha.Enabled = True
                If UBound(projektwebmap, 2) > -1 Then
                    FrmKopieUlohy.LblWebmap.Enabled = True
                    FrmKopieUlohy.CmbWebmap.Enabled = True
                Else
                    FrmKopieUlohy.LblWebmap.Enabled = False
                    FrmKopieUlohy.CmbWebmap.Enabled = False
                End If
                For i = 0 To FrmMain.LstUloziste.Items.Count - 1
                    FrmKopieUlohy.CmbUloziste.Items.Add(FrmMain.LstUloziste.Items(i).Text)
                Next
                FrmKopieUlohy.CmbUloziste.SelectedIndex = FrmMain.LstUloziste.SelectedItems(0).Index
                ' The stamp is to the second, so two calls within one second propose the same
                ' name.
                FrmKopieUlohy.TextUloha.Text = "ULOHA-" & Format(Now, "yyyyMMdd-HHmmss")
            Case "RENAME"
                FrmKopieUlohy.LblUloziste.Enabled = True
                FrmKopieUlohy.CmbUloziste.Enabled = True
                FrmKopieUlohy.LblUloha.Enabled = True
                FrmKopieUlohy.TextUloha.Enabled = True
                FrmKopieUlohy.LblWebmap.Enabled = False
                FrmKopieUlohy.CmbWebmap.Enabled = False
                For i = 0 To FrmMain.LstUloziste.Items.Count - 1
                    FrmKopieUlohy.CmbUloziste.Items.Add(FrmMain.LstUloziste.Items(i).Text)
                Next
                FrmKopieUlohy.CmbUloziste.SelectedIndex = FrmMain.LstUloziste.SelectedItems(0).Index
                FrmKopieUlohy.TextUloha.Text = FrmMain.LstVarianta.SelectedItems(0).Text
        End Select
        ' ShowDialog is modal and its result is not read here.
        FrmKopieUlohy.ShowDialog()
    End Sub


End Module
