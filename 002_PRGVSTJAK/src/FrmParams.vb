' Dialog form where the user picks the folder holding a task's data and sets the measure options.
' It also opens the licence, the help PDF and a log file, and it can be dragged by its header
' label. The log path comes from a config file named in the form's Tag. That file's FILE#@LOG#
' line supplies the file name, which is appended to the chosen folder. All three option radio
' buttons funnel into nastavitVolbyOpa.
Imports DLLTOOLS
Imports DLLTOOLS.FrmFileView
Imports DLLTOOLS.FrmMsgBox
Imports System.IO

Public Class FrmParams

    'private data formuláře
    Private souborcfg As String  'název souboru KONFIG.CFG
    Private drag As Boolean, mousex As Integer, mousey As Integer 'posun formu

    Private Sub MenuLNLic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNLic.Click
        ' The licence PDF must sit in the same folder as the executable.
        Dim soubor2 = Application.StartupPath & "\licence.pdf"
        FrmFileView.fileView(MenuLNLic.Text, soubor2, False, Me)
    End Sub

    Private Sub MenuLNOap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNOap.Click
        FrmSplash.Show()
    End Sub

    Private Sub MenuLNNap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNNap.Click
        ' Case-insensitive replace of the extension, e.g. C:\App\Prog.EXE becomes C:\App\Prog.pdf.
        Dim soubor2 = Replace(Application.ExecutablePath, ".exe", ".pdf", , , CompareMethod.Text)
        FrmFileView.fileView(MenuLNNap.Text, soubor2, False, Me)
    End Sub

    Private Sub KonecToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KonecToolStripMenuItem.Click
        ' Clearing the path before closing marks this exit as a cancel, whereas the Spustit item
        ' closes with the path kept.
        TxtData.Text = ""
        Me.Close()
    End Sub

    Private Sub SpustitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpustitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub TxtData_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtData.MouseClick
        'výběr cesty
        FolderBrowserDialog.SelectedPath = TxtData.Text
        ' The dialog opens at the current path, and the text box changes only when the user
        ' confirms with OK.
        FolderBrowserDialog.Description = "Vyberte cestu k datům řešené úlohy:"
        Select Case FolderBrowserDialog.ShowDialog()
            Case MsgBoxResult.Ok
                TxtData.Text = FolderBrowserDialog.SelectedPath
        End Select
    End Sub

    Private Sub MenuLULog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLULog.Click
        ' Runtime errors fall through to the next statement, so the open below is checked through
        ' Err.Number.
        On Error Resume Next
        ' The opener must put the config file's full path into Tag before this runs.
        souborcfg = Me.Tag  'název souboru KONFIG.CFG
        If Not (File.Exists(souborcfg)) Then
            zprava(Me.Text, "Konfigurační soubor aplikace cfg nebyl nalezen !", False, False, "CRITICAL")
            Exit Sub
        End If

        'načtení souboru KONFIG.CFG
        Dim radek As String = ""
        Dim pole_radek As System.Object
        Err.Clear()
        ' Uses fixed file number 1, so this must not overlap another open file using that number.
        FileOpen(1, souborcfg, OpenMode.Input)
        If Err.Number <> 0 Then
            zprava(Me.Text, "Konfigurační soubor aplikace cfg nelze otevřít !", False, False, "CRITICAL")
            Exit Sub
        End If
        Dim soubor2
        While Not EOF(1)
            radek = LineInput(1)
            pole_radek = Split(radek, "#")
            ' The prefix must start the line. For example, "FILE#@LOG#run.log" splits into FILE,
            ' @LOG and run.log, giving TxtData\run.log. A later matching line overrides an earlier
            ' one, and with no match soubor2 stays Nothing.
            If InStr(radek, "FILE#@LOG#", CompareMethod.Text) = 1 Then soubor2 = TxtData.Text & "\" & pole_radek(2)
        End While
        FileClose(1)
        FrmFileView.fileView(MenuLULog.Text, soubor2, True, Me)
    End Sub

    Private Sub LblHead_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        'přetažení formuláře
        drag = True
        ' Stores the cursor's offset from the form corner. For example, a cursor at X 500 with
        ' Left 400 gives 100, so moving the cursor to 550 puts Left at 450.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub LblHead_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        'přetažení formuláře
        If drag Then
            ' Moves the form only between MouseDown and MouseUp on the label.
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblHead_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        'přetažení formuláře
        drag = False
    End Sub

    Private Sub RBOpaN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBOpaN.CheckedChanged
        nastavitVolbyOpa()
    End Sub

    Private Sub RBOpaY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBOpaY.CheckedChanged
        nastavitVolbyOpa()
    End Sub

    Private Sub RBOpaX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBOpaX.CheckedChanged
        nastavitVolbyOpa()
    End Sub

    ''' <summary>
    ''' RBOpaX disables both check boxes and RBOpaY disables only ChkPrm. Any other state enables
    ''' both. The method is public, so it can resync the boxes after the radios are set from code.
    ''' </summary>
    Public Sub nastavitVolbyOpa()
        If RBOpaX.Checked Then
            'vstupy opatření, nelze zadávat prmž a kcop
            ChkPrm.Enabled = False
            ChkOpaKc.Enabled = False
        ElseIf RBOpaY.Checked Then
            'vstupy s aplikací opatření, nelze zadávat prmž
            ChkPrm.Enabled = False
            ChkOpaKc.Enabled = True
        Else
            'vstupy bez opatření, lze vše
            ChkPrm.Enabled = True
            ChkOpaKc.Enabled = True
        End If
    End Sub
End Class
