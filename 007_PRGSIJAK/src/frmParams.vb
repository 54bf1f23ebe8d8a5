' A parameters dialog in which the user picks the folder holding a task's data and sets options.
' Menu items open the licence and help PDFs through DLLTOOLS and show the splash form. Another
' item opens a log file named in a cfg file, inside the chosen data folder. The form has two close
' paths, one of which clears the data path. The header label drags the form, with three mouse
' handlers sharing the drag flag and cursor offset fields.
Imports System.IO
Public Class FrmParams
    Dim souborcfg As String
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Private Sub MenuLNLic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNLic.Click
        Dim nazevlicsoub
        nazevlicsoub = Application.StartupPath + "\licence.pdf"
        DLLTOOLS.FrmFileView.fileView(MenuLNLic.Text, nazevlicsoub, False, Me)
    End Sub

    Private Sub MenuLNOap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNOap.Click
        FrmSplash.Show()
    End Sub

    Private Sub MenuLNNap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNNap.Click
        Dim nazevsoub
        nazevsoub = Application.StartupPath + "\prgsijak.pdf"
        DLLTOOLS.FrmFileView.fileView(MenuLNNap.Text, nazevsoub, False, Me)
    End Sub

    Private Sub KonecToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KonecToolStripMenuItem.Click
        ' The path is cleared before closing, so TxtData is left empty, unlike the Spustit item,
        ' which closes with the path intact.
        TxtData.Text = ""
        Me.Close()
    End Sub

    Private Sub SpustitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpustitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub TxtData_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtData.MouseClick
        ' Starting the browser at the current text makes a repeated pick begin in the previously
        ' chosen folder.
        FolderBrowserDialog.SelectedPath = TxtData.Text
        FolderBrowserDialog.Description = "Vyberte cestu k datům řešené úlohy:"
        Dim vysledek As Object = FolderBrowserDialog.ShowDialog
        Select Case vysledek
            ' DialogResult.OK and MsgBoxResult.Ok both have the value 1, so this case matches a
            ' confirmed selection.
            Case MsgBoxResult.Ok
                TxtData.Text = FolderBrowserDialog.SelectedPath()
        End Select
    End Sub

    Private Sub MenuLULog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLULog.Click
        ' The cfg path is read from the form's Tag, so the caller must set Tag before this item is
        ' used.
        souborcfg = Me.Tag
        If File.Exists(souborcfg) = False Then
            DLLTOOLS.FrmMsgBox.zprava(Me.Text, "Konfigurační soubor aplikace cfg nebyl nalezen !", False, False, "CRITICAL")
            Exit Sub
        End If
        Dim radky, cast, nazevlogsoub
        Try
            FileOpen(1, souborcfg, OpenMode.Input)
            While Not EOF(1)
                radky = LineInput(1)
                cast = Split(radky, "#")
                ' InStr returns 1 only when the line starts with the marker, ignoring case. For
                ' example, "FILE#@LOG#run.log" splits so that cast(2) is "run.log", which is
                ' appended to the data folder. If several lines match, the last one wins.
                If (InStr(radky, "FILE#@LOG#", CompareMethod.Text)) = 1 Then
                    nazevlogsoub = TxtData.Text + "\" + cast(2)
                End If
            End While
        Catch ex As Exception
            DLLTOOLS.FrmMsgBox.zprava(Me.Text, "Konfigurační soubor aplikace cfg nelze přečíst !", False, False, "CRITICAL")
            Exit Sub
        Finally
            ' Runs even after the Exit Sub in Catch, so file number 1 is always released.
            FileClose(1)
        End Try
        DLLTOOLS.FrmFileView.fileView(MenuLULog.Text, nazevlogsoub, True, Me)
    End Sub

    Private Sub ChkPrfcasjT_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPrfcasjT.CheckedChanged
        If ChkPrfcasjT.Checked = True Then
            ' This only disables ChkPrfcasjA and does not clear its checked state.
            ChkPrfcasjA.Enabled = False
        Else
            ChkPrfcasjA.Enabled = True
        End If
    End Sub
    '___________________________________________Pohyb formulare za hlavickou______________________________________________
    Private Sub LblHead_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' This is the cursor's offset from the form's corner in screen coordinates. For example, a
        ' cursor at X 500 over a form at Left 420 gives 80, so MouseMove keeps the form 80 px left
        ' of the cursor.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private Sub LblHead_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub LblHead_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub
    '____________________________________________Pohyb formulare za hlavickou-konec__________________________________
End Class
