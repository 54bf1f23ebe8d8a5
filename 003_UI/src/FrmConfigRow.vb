''' <summary>
''' A dialog for editing grid rows. The OK and Cancel labels store "OK" or "CANCEL" in the form's
''' Tag before closing, so the caller can read the choice. The header label drags the window and a
''' second label resizes it; both share the stored cursor offset. Double-clicking a row passes its
''' index to editConfigRowA. Editing a value recounts its semicolon-separated items into column 2,
''' and Escape offers to restore the value kept in the cell's Tag.
''' </summary>
Public Class FrmConfigRow

    Private Sub LblCloseCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblCloseCancel.Click
        Me.Tag = "CANCEL"
        Me.Close()
    End Sub

    Private Sub LblCloseOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblCloseOk.Click
        Me.Tag = "OK"
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each flag is true only from MouseDown to MouseUp on its own label, so MouseMove moves or
    ''' resizes the form only while a button is held there.
    ''' </summary>
    Private drag As Boolean
    Private rs As Boolean

    ''' <summary>
    ''' Shared by dragging and resizing: the cursor's offset from the form's position when dragging,
    ''' or from its size when resizing.
    ''' </summary>
    Private mousex As Integer
    Private mousey As Integer

    Private Sub LblHead_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' Stores where the cursor grips the form so the form keeps that point under the cursor.
        ' Example: cursor X 500, Left 450 gives mousex 50, and moving the cursor to 520 sets Left
        ' to 470.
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

    Private Sub LblResize_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseDown
        rs = True
        ' New size is the cursor position minus this offset. Example: cursor X 800, Width 300
        ' gives 500, and moving to 850 sets Width 350.
        mousex = Windows.Forms.Cursor.Position.X - Me.Width
        mousey = Windows.Forms.Cursor.Position.Y - Me.Height
    End Sub

    Private Sub LblResize_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseMove
        If rs Then
            Me.Height = Windows.Forms.Cursor.Position.Y - mousey
            Me.Width = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblResize_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseUp
        rs = False
    End Sub

    Private Sub FrmConfigRow_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        ' Keeps the header label showing the form's caption.
        LblHead.Text = Me.Text
    End Sub
    Private Sub DGRow_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGRow.CellDoubleClick
        ' The row index is passed unchecked, including -1 when the header row is double-clicked.
        editConfigRowA(e.RowIndex)
    End Sub
    Private Sub DGRow_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DGRow.CellValueChanged
        If DGRow.SelectedCells.Count > 0 Then
            ' The count comes from the current cell's value: "a;b;c" splits into three items,
            ' UBound is 2, so the count is 3.
            Dim pocet As Integer = UBound(Split(DGRow.CurrentCell.Value, ";")) + 1
            ' Mono raises this event again for an unchanged value, so only a new count is set.
            If DGRow.CurrentRow.Cells(2).Value <> pocet Then DGRow.CurrentRow.Cells(2).Value = pocet
        End If
    End Sub

    Private Sub DGRow_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DGRow.KeyUp
        On Error GoTo konec
        ' The cell's Tag holds the original value, and Escape acts only on editable cells. A
        ' failing step, such as no current cell or values that can't be compared, ends the
        ' handler without a message.
        If Not DGRow.CurrentCell.ReadOnly And e.KeyCode = Keys.Escape Then
            Dim nm As Object = DGRow.CurrentRow.Cells(0).Value
            If DGRow.CurrentCell.Value = DGRow.CurrentCell.Tag Then
                MsgBox("Aktuální hodnota položky " & Chr(34) & nm & Chr(34) & " odpovídá původní hodnotě.", MsgBoxStyle.OkOnly, "Zrušit změny")
            Else
                Dim rsm As Object = MsgBox("Nastavit hodnotu položky " & Chr(34) & nm & Chr(34) & " na původní hodnotu?" & vbCrLf & "Původní hodnota položky: " & Chr(34) & DGRow.CurrentCell.Tag & Chr(34), MsgBoxStyle.YesNo, "Zrušit změny")
                ' Only Yes restores the Tag value, and No keeps the edited one.
                If rsm = MsgBoxResult.Yes Then
                    DGRow.CurrentCell.Value = DGRow.CurrentCell.Tag
                End If
            End If
        End If
konec:
    End Sub
End Class
