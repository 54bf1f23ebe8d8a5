' A parameter form for a run: menu items open PDF manuals, a splash screen, or a log file. The
' log's name comes from the config file at the path in Me.Tag, and the log is looked up under the
' data folder typed in TxtData. Every radio button in the XY group calls nastavitVolbyRBXY, which
' enables or disables the dependent options. Dragging the LblHead label moves the borderless form
' through the shared fields drag, mousex and mousey.
Imports System.IO
Imports DLLTOOLS

Public Class FrmParams

    Dim souborcfg As String
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    
    Private Sub MenuLNLic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNLic.Click
        Dim soubor As Object
        ' The PDF is expected in the application's startup folder.
        soubor = Application.StartupPath & "\licence.pdf"
        FrmFileView.fileView(MenuLNLic.Text, soubor, True, Me)
    End Sub

    Private Sub MenuLNOap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNOap.Click
        FrmSplash.Show()
    End Sub

    Private Sub MenuLNNap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNNap.Click
        Dim soubor As Object
        soubor = Application.StartupPath & "\prgagreg.pdf"
        FrmFileView.fileView(MenuLNNap.Text, soubor, True, Me)
    End Sub

    Private Sub KonecToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KonecToolStripMenuItem.Click
        ' Emptying TxtData before closing is what sets Konec apart from Spustit, which closes with
        ' the chosen data folder left in place.
        TxtData.Text = ""
        Me.Close()
    End Sub

    Private Sub SpustitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpustitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub TxtData_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtData.MouseClick
        Dim zprava As Object
        ' The folder dialog opens at the folder already entered.
        FolderBrowserDialog.SelectedPath = TxtData.Text
        FolderBrowserDialog.Description = "Vyberte cestu k datům řešené úlohy:"
        zprava = FolderBrowserDialog.ShowDialog
        ' ShowDialog returns a DialogResult. Comparing it with MsgBoxResult.Ok works because both
        ' OK values are 1.
        If zprava = Microsoft.VisualBasic.MsgBoxResult.Ok Then
            TxtData.Text = FolderBrowserDialog.SelectedPath
        End If
    End Sub

    Private Sub MenuLULog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLULog.Click
        ' Any runtime error skips to the next statement, so a failure inside the loop leaves
        ' soubor_sem unchanged instead of stopping the method.
        On Error Resume Next
        ' Me.Tag must already hold the config file path before this menu item is used.
        souborcfg = Me.Tag
        If Not File.Exists(souborcfg) Then
            FrmMsgBox.zprava(Me.Text, "Konfigurační soubor aplikace cfg nebyl nalezen !", False, False, "CRITICAL")
        Else
            Dim soubor As Object
            Dim popis As Object
            Dim soubor_sem As Object
            Err.Clear()
            ' File number 1 is fixed, so it must not be in use elsewhere while this runs.
            FileOpen(1, souborcfg, OpenMode.Input, OpenAccess.Default, OpenShare.Default)
            If Err.Number <> 0 Then Exit Sub
            Do Until EOF(1) = True
                soubor = LineInput(1)
                popis = Split(soubor, "#")
                ' InStr returning 1 means the line starts with the marker, ignoring case. For
                ' example, "FILE#@LOG#run.log" splits into FILE, @LOG and run.log, so the log path
                ' becomes TxtData.Text followed by \run.log. The loop keeps reading, so the last
                ' matching line wins.
                If InStr(soubor, "FILE#@LOG#", CompareMethod.Text) = 1 Then
                    soubor_sem = TxtData.Text & "\" & popis(2)
                End If
            Loop
            FileClose(1)
            ' If no line matched, soubor_sem is still Nothing when it is passed to the viewer.
            FrmFileView.fileView(MenuLULog.Text, soubor_sem, True, Me)
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being cleared and for the one being set, so one click
    ''' can call nastavitVolbyRBXY twice. Both calls give the same result because it reads the
    ''' current states.
    ''' </summary>
    Private Sub RBXYY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBXYY.CheckedChanged
        nastavitVolbyRBXY()
    End Sub

    Private Sub RBXYF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBXYF.CheckedChanged
        nastavitVolbyRBXY()
    End Sub

    Private Sub RBXYP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBXYP.CheckedChanged
        nastavitVolbyRBXY()
    End Sub

    Private Sub RBXYR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBXYR.CheckedChanged
        nastavitVolbyRBXY()
    End Sub

    Private Sub RBXYH_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBXYH.CheckedChanged
        nastavitVolbyRBXY()
    End Sub

    Private Sub RBXYI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBXYI.CheckedChanged
        nastavitVolbyRBXY()
    End Sub

    Private Sub RBXYJ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBXYJ.CheckedChanged
        nastavitVolbyRBXY()
    End Sub

    Private Sub RBXYK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBXYK.CheckedChanged
        nastavitVolbyRBXY()
    End Sub

    Private Sub RBXYN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBXYN.CheckedChanged
        nastavitVolbyRBXY()
    End Sub

    ''' <summary>
    ''' Y or F enables the option group and the buffer. H, I, J or K enables PR and UT. N disables
    ''' everything. Any other case, including P, R or nothing checked, enables only PR.
    ''' </summary>
    Public Sub nastavitVolbyRBXY()
        If RBXYY.Checked Or RBXYF.Checked Then
            GroupXYOpt.Enabled = True
            ChkXYOptPR.Enabled = False
            ChkXYOptUT.Enabled = False
            LblXYBuffer.Enabled = True
            TxtXYBuffer.Enabled = True
        ElseIf RBXYH.Checked Or RBXYI.Checked Or RBXYJ.Checked Or RBXYK.Checked Then
                GroupXYOpt.Enabled = False
                ChkXYOptPR.Enabled = True
                ChkXYOptUT.Enabled = True
                LblXYBuffer.Enabled = False
                TxtXYBuffer.Enabled = False
        ElseIf RBXYN.Checked Then
                    GroupXYOpt.Enabled = False
                    ChkXYOptPR.Enabled = False
                    ChkXYOptUT.Enabled = False
                    LblXYBuffer.Enabled = False
                    TxtXYBuffer.Enabled = False
        Else
            GroupXYOpt.Enabled = False
            ChkXYOptPR.Enabled = True
            ChkXYOptUT.Enabled = False
            LblXYBuffer.Enabled = False
            TxtXYBuffer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the cursor's offset from the form's top-left corner. With the cursor at X 500 and
    ''' Left at 420, mousex is 80, and moving the cursor to 600 later sets Left to 520.
    ''' </summary>
    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub LblHead_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag = True Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    ''' <summary>
    ''' Releasing the button ends the drag, so later mouse moves leave the form in place.
    ''' </summary>
    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub
End Class
