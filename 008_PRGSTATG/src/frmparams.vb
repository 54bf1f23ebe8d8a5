' Holds a settings form: on load it puts default picks into dependent lists, help menu items open
' PDFs from the startup folder, clicking TxtData picks the data folder, and the log menu finds the
' log name in the cfg file named by Me.Tag. A log path is built from TxtData, so the folder should
' be chosen first. The drag, mousex and mousey fields carry a drag of the LblHead caption from
' MouseDown through MouseMove to MouseUp. Each main checkbox enables or disables its dependent
' list.
Option Explicit On
Imports System.IO
Imports DLLTOOLS

Public Class FrmParams
    Private souborcfg As String
    ''' <summary>
    ''' True only between MouseDown and MouseUp on LblHead; MouseMove repositions the form only
    ''' while it is set.
    ''' </summary>
    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer

    ''' <summary>
    ''' Defaults apply only to an enabled option whose list is still empty, so picks already made
    ''' survive a reload.
    ''' </summary>
    Private Sub FrmParams_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If ChkZBS.Checked = True And ChkZBSP.CheckedItems.Count = 0 Then
            ChkZBSP.SetItemChecked(0, True)
        End If

        If ChkPPHN.SelectedItems.Count = 0 Then
            ChkPPHN.SelectedIndex = 1
        End If

        If ChkCRAM.Checked = True And ChkCRAMA.CheckedItems.Count = 0 Then
            ' Turns on items 0, 2, 3, 4 and 8 as the default set.
            ChkCRAMA.SetItemChecked(0, True)
            ChkCRAMA.SetItemChecked(2, True)
            ChkCRAMA.SetItemChecked(3, True)
            ChkCRAMA.SetItemChecked(4, True)
            ChkCRAMA.SetItemChecked(8, True)
        End If
    End Sub
    'click na menu Nápoveda - licence 
    Private Sub MenuLNLic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNLic.Click
        Dim sFileName As Object

        sFileName = Application.StartupPath & "\licence.pdf"
        FrmFileView.fileView(MenuLNLic.Text, sFileName, False, Me)
    End Sub

    'click na menu Nápoveda - o aplikaci 
    Private Sub MenuLNOap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNOap.Click
        FrmSplash.Show()
    End Sub
    Private Sub MenuLNNap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNNap.Click
        Dim sFileName As Object

        sFileName = Application.StartupPath & "\prgstatg.pdf"
        FrmFileView.fileView(MenuLNNap.Text, sFileName, False, Me)
    End Sub
    Private Sub KonecToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KonecToolStripMenuItem.Click
        ' Empties TxtData before closing, which the Spustit handler does not, so the two ways of
        ' closing leave the form in different states.
        TxtData.Text = ""
        Me.Close()
    End Sub

    Private Sub SpustitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpustitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub TxtData_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtData.MouseClick
        Dim OpenFD As Object

        ' Starts the dialog at the folder already entered, and TxtData changes only when the user
        ' confirms with OK.
        FolderBrowserDialog.SelectedPath = TxtData.Text
        FolderBrowserDialog.Description = "Vyberte cestu k datům řešené úlohy:"
        OpenFD = FolderBrowserDialog.ShowDialog()
        If OpenFD = MsgBoxResult.Ok Then
            TxtData.Text = FolderBrowserDialog.SelectedPath
        End If
    End Sub

    Private Sub MenuLULog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLULog.Click
        Dim s1 As Object, s2 As Object, p As String, sFileName As Object

        On Error GoTo Chyba

        ' The cfg path comes from the form's Tag, and its file must exist before it can be opened.
        souborcfg = Me.Tag
        If File.Exists(souborcfg) = False Then
            FrmMsgBox.zprava(Me.Text, "Konfigurační soubor aplikace cfg nebyl nalezen !", False, False, "CRITICAL")
            Exit Sub
        End If

        FileOpen(1, souborcfg, OpenMode.Input)
        ' Every line is scanned with no early exit, so the last matching line sets the log name.
        While Not EOF(1)
            s1 = LineInput(1)
            s2 = Split(s1, "#")
            ' With the Text compare, the match ignores case, and position 1 means the line must
            ' start with the key. For example, "FILE#@LOG#run.log" splits into FILE, @LOG and
            ' run.log, so s2(2) is run.log.
            If InStr(s1, "FILE#@LOG#", CompareMethod.Text) = 1 Then
                p = TxtData.Text & "\"
                sFileName = p & s2(2)
            End If
        End While
        FileClose(1)

        ' If no line matched, sFileName is still unset at this call.
        FrmFileView.fileView(MenuLULog.Text, sFileName, True, Me)
        Exit Sub
Chyba:
        ' File number 1 is closed here too, so a read error does not leave it open.
        FileClose(1)
        FrmMsgBox.zprava(Me.Text, "Chyba při čtení konfiguračního souboru: " & Err.Description, False, False, "CRITICAL")
    End Sub

    Private Sub LblHead_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' Stores the cursor's offset from the form's corner. With the cursor at X 500 and Left
        ' 400, mousex is 100, so when the cursor moves to 600, Left becomes 500.
        mousex = Cursor.Position.X - Me.Left
        mousey = Cursor.Position.Y - Me.Top
    End Sub

    Private Sub LblHead_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Me.Top = Cursor.Position.Y - mousey
            Me.Left = Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblHead_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub

    ''' <summary>
    ''' This handler and the four like it keep each dependent list's Enabled in step with its
    ''' checkbox.
    ''' </summary>
    Private Sub ChkZBS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkZBS.CheckedChanged
        If ChkZBS.Checked = True Then
            ChkZBSP.Enabled = True
        Else
            ChkZBSP.Enabled = False
        End If
    End Sub

    Private Sub ChkCPQ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCPQ.CheckedChanged
        If ChkCPQ.Checked = True Then
            ChkCPQQ.Enabled = True
        Else
            ChkCPQQ.Enabled = False
        End If
    End Sub

    Private Sub ChkPPH_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPPH.CheckedChanged
        If ChkPPH.Checked = True Then
            ChkPPHN.Enabled = True
        Else
            ChkPPHN.Enabled = False
        End If
    End Sub

    Private Sub ChkCRAM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCRAM.CheckedChanged
        If ChkCRAM.Checked = True Then
            ChkCRAMA.Enabled = True
        Else
            ChkCRAMA.Enabled = False
        End If
    End Sub

    Private Sub ChkJakCRJ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkJakCRJ.CheckedChanged
        If ChkJakCRJ.Checked = True Then
            ChkJakCRJA.Enabled = True
        Else
            ChkJakCRJA.Enabled = False
        End If
    End Sub


End Class
