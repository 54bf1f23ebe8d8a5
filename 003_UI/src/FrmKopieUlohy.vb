''' <summary>
''' Shows a text box, TextUloha, that Storno empties before closing and OK leaves as typed, and lets
''' the user drag the form by its header label: MouseDown records the grab point, MouseMove follows
''' it, MouseUp stops.
''' </summary>
Public Class FrmKopieUlohy
    Private Sub BtnStorno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStorno.Click
        Me.TextUloha.Text = ""
        Me.Close()
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cursor offset from the form's top-left corner at press time, so the form moves without
    ''' jumping.
    ''' </summary>
    Private mousex, mousey As Integer
    Private drag As Boolean

    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' Example: cursor at screen X 500 with Left 420 stores 80, so later moves set Left to
        ' cursor X minus 80.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub LblHead_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        ' Tracks only between MouseDown and MouseUp.
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub
End Class
