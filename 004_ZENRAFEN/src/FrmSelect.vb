''' <summary>
''' List selection dialog: Cancel resets LBoxUlo's SelectedIndex to -1 before closing, so callers
''' see no choice; OK closes keeping it.
''' </summary>
Public Class FrmSelect

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        LBoxUlo.SelectedIndex = -1
        Me.Close()
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Me.Close()
    End Sub
End Class
