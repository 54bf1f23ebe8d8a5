' Shows a modal message or input dialog and returns the user's answer as the form's Tag. The four
' public shared functions differ only in the mode string they pass to zpravaDialog. zpravaDialog
' builds a new form, shows a text box, a masked text box, a combo box or none of these, picks the
' buttons and the icon, and then blocks on ShowDialog. Each button handler writes Tag and closes
' the form; zpravaDialog then reads Tag, disposes the image and the form, and returns the value.
' Dragging the header label moves the window.
Imports System.Windows.Forms
Imports System.Drawing
Public Class FrmMsgBox
    ''' <summary>
    ''' zpravaDialog sets Text, so this keeps the header label showing the same caption.
    ''' </summary>
    Private Sub FrmMsgbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        LblHead.Text = Me.Text
    End Sub
    Private Sub BtnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnYes.Click
        ' The text box is checked before the combo box, and any entry is appended straight after
        ' "YES". For example, typing "abc" gives "YESabc", so callers must strip the three-letter
        ' prefix to get the value.
        If TxtMsg.Visible = True Then
            Me.Tag = "YES" & TxtMsg.Text
        ElseIf CmbMsg.Visible = True Then
            Me.Tag = "YES" & CmbMsg.Text
        Else
            Me.Tag = "YES"
        End If
        Me.Close()
    End Sub
    Private Sub BtnNe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnNe.Click
        Me.Tag = "NO"
        Me.Close()
    End Sub
    Private Sub BtnStorno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnStorno.Click
        Me.Tag = "CANCEL"
        Me.Close()
    End Sub
    'Pohyb okna
    Dim drag As Boolean, mousex, mousey As Integer
    ''' <summary>
    ''' The cursor's offset from the form's top-left corner is kept so the window moves without
    ''' jumping. For example, with the cursor at X 500 and Left 420, mousex is 80; moving the cursor
    ''' to 600 then sets Left to 520.
    ''' </summary>
    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        mousex = System.Windows.Forms.Cursor.Position.X - Me.Left
        mousey = System.Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private Sub LblHead_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Me.Top = System.Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = System.Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub
    ''' <summary>
    ''' A plain message passes an empty default value, so no input control is shown.
    ''' </summary>
    Public Shared Function zprava(ByVal nadpis As String, ByVal textzpravy As String, ByVal btnno As Boolean, ByVal btncancel As Boolean, ByVal icon As String) As Object
        Return zpravaDialog("MSG", nadpis, textzpravy, "", btnno, btncancel, icon)
    End Function
    Public Shared Function zpravaInputPassword(ByVal nadpis As String, ByVal textzpravy As String, ByVal vychozihodnota As String, ByVal btnno As Boolean, ByVal btncancel As Boolean, ByVal icon As String) As Object
        Return zpravaDialog("PASSWORD", nadpis, textzpravy, vychozihodnota, btnno, btncancel, icon)
    End Function
    Public Shared Function zpravaInput(ByVal nadpis As String, ByVal textzpravy As String, ByVal vychozihodnota As String, ByVal btnno As Boolean, ByVal btncancel As Boolean, ByVal icon As String) As Object
        Return zpravaDialog("INPUT", nadpis, textzpravy, vychozihodnota, btnno, btncancel, icon)
    End Function
    Public Shared Function zpravaInputList(ByVal nadpis As String, ByVal textzpravy As String, ByVal seznamhodnot As String, ByVal btnno As Boolean, ByVal btncancel As Boolean, ByVal icon As String) As Object
        Return zpravaDialog("LIST", nadpis, textzpravy, seznamhodnot, btnno, btncancel, icon)
    End Function
    Private Shared Function zpravaDialog(ByVal typ As String, ByVal nadpis As String, ByVal textzpravy As String, ByVal vychozihodnota As String, _
                                         ByVal btnno As Boolean, ByVal btncancel As Boolean, ByVal icon As String) As Object
        Dim dFrm As New FrmMsgBox
        ' An empty title falls back to the fixed caption.
        If nadpis = "" Then nadpis = "VSTOOLS"
        dFrm.Text = nadpis
        If typ = "INPUT" Then
            dFrm.TxtMsg.Visible = True
            dFrm.TxtMsg.PasswordChar = ""
            dFrm.TxtMsg.Text = vychozihodnota
            dFrm.CmbMsg.Visible = False
            ' When an input control sits under the message, the bottom padding is 4 instead of 24.
            dFrm.LblMsg.Padding = New System.Windows.Forms.Padding(0, 14, 0, 4)
        ElseIf typ = "PASSWORD" Then
            dFrm.TxtMsg.Visible = True
            dFrm.TxtMsg.PasswordChar = "*"
            dFrm.TxtMsg.Text = vychozihodnota
            dFrm.CmbMsg.Visible = False
            dFrm.LblMsg.Padding = New System.Windows.Forms.Padding(0, 14, 0, 4)
        ElseIf typ = "LIST" Then
            dFrm.CmbMsg.Visible = True
            dFrm.CmbMsg.Items.Clear()
            ' The list arrives as one semicolon-separated string, so "a;b;c" becomes three items,
            ' and the first one is preselected.
            Dim polozky As Object = Split(vychozihodnota, ";")
            dFrm.CmbMsg.Items.AddRange(polozky)
            dFrm.CmbMsg.SelectedIndex = 0
            dFrm.TxtMsg.Visible = False
            dFrm.LblMsg.Padding = New System.Windows.Forms.Padding(0, 14, 0, 4)
        Else
            dFrm.TxtMsg.Visible = False
            dFrm.CmbMsg.Visible = False
            dFrm.LblMsg.Padding = New System.Windows.Forms.Padding(0, 14, 0, 24)
        End If
        dFrm.LblMsg.Text = textzpravy
        ' The No and Cancel buttons appear only when requested.
        If btnno = True Then dFrm.BtnNe.Visible = True Else dFrm.BtnNe.Visible = False
        If btncancel = True Then dFrm.BtnStorno.Visible = True Else dFrm.BtnStorno.Visible = False

        ' The Yes button reads "Ano" beside a No button and "OK" otherwise.
        If btnno = True Then dFrm.BtnYes.Text = "Ano" Else dFrm.BtnYes.Text = "OK"
        If icon = "OK" Then
            dFrm.PanelIcon.BackgroundImage = My.Resources.icook
        ElseIf icon = "CRITICAL" Then
            dFrm.PanelIcon.BackgroundImage = My.Resources.icoerr
        ElseIf icon = "INFORMATION" Then
            dFrm.PanelIcon.BackgroundImage = My.Resources.icoinfo
        ElseIf icon = "QUESTION" Then
            dFrm.PanelIcon.BackgroundImage = My.Resources.icoquestion
        ElseIf icon = "INPUT" Then
            dFrm.PanelIcon.BackgroundImage = My.Resources.icoinput
        Else
            ' Any unrecognised icon name gets the alert image.
            dFrm.PanelIcon.BackgroundImage = My.Resources.icoalert
        End If
        dFrm.StartPosition = FormStartPosition.CenterScreen
        ' This blocks until a button handler sets Tag and closes the form.
        dFrm.ShowDialog()
        ' Tag is read before disposal so that the result outlives the form.
        Dim vysledek As Object = dFrm.Tag
        dFrm.PanelIcon.BackgroundImage.Dispose()
        dFrm.Dispose()
        Return vysledek
    End Function
End Class
