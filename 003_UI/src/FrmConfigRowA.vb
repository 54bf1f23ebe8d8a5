''' <summary>
''' A dialog for editing a two-column grid of index and value cells, which closes by setting Tag to
''' "OK" or "CANCEL" for the caller to read. The form is moved by dragging the header label and
''' resized by dragging the resize label. Both gestures store the cursor's offset in the shared
''' mousex and mousey fields on mouse-down and reapply it on each move. Double-clicking a cell
''' resizes the grid and prefills its empty values. Adding or removing rows rewrites the index
''' column.
''' </summary>
Public Class FrmConfigRowA

    Private drag, rs As Boolean
    Private mousex, mousey As Integer

    Private Sub LblCloseCancel_Click( ByVal sender As Object,  ByVal e As System.EventArgs) Handles LblCloseCancel.Click
        Me.Tag = "CANCEL"
        Me.Close()
    End Sub

    Private Sub LblCloseOk_Click( ByVal sender As Object,  ByVal e As System.EventArgs) Handles LblCloseOk.Click
        Me.Tag = "OK"
        Me.Close()
    End Sub

    Private Sub LblHead_MouseDown( _
                ByVal sender As Object,  _
                ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' Stores the cursor's offset from the form's corner so the form keeps that offset while it
        ' moves. For example, cursor X 500 and Left 300 give mousex 200, so a cursor at 520 sets
        ' Left to 320.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    
    Private Sub LblHead_MouseMove( _
                ByVal sender As Object,  _
                ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblHead_MouseUp( _
                ByVal sender As Object, _
                ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub

    Private Sub LblResize_MouseDown( ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseDown
        rs = True
        ' Here the offset is taken from the width and height, so moving the cursor grows or
        ' shrinks the form by the same amount.
        mousex = Windows.Forms.Cursor.Position.X - Me.Width
        mousey = Windows.Forms.Cursor.Position.Y - Me.Height
    End Sub

    Private Sub LblResize_MouseMove( ByVal sender As Object,  ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseMove
        If rs Then
            Me.Height = Windows.Forms.Cursor.Position.Y - mousey
            Me.Width = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblResize_MouseUp( ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseUp
        rs = False
    End Sub

    Private Sub FrmConfigRowA_TextChanged( ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        Me.LblHead.Text = Me.Text
    End Sub

    Private Sub DGRowA_CellDoubleClick( ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGRowA.CellDoubleClick
        Dim idx, cnt As Object
        ' The count shown to the user is RowCount minus one.
        cnt = DGRowA.RowCount - 1
        idx = InputBox("Nový počet hodnot pole:" & vbCrLf & _
                       "(stávající počet hodnot je " & cnt & ")", _
                       "Změna rozměru pole", _
                       cnt)
        ' Any number of zero or more is accepted, and the grid gets one more row than entered, so
        ' entering 5 yields 6 rows.
        If IsNumeric(idx) AndAlso CInt(idx + 1) >= 1 Then
            Dim vb, iy
            vb = InputBox("Předvyplnit prázdné hodnoty:", "Předvyplnění hodnot pole")
            DGRowA.RowCount = CInt(idx + 1)
            
            For iy = 0 To DGRowA.RowCount - 1
                ' Pads indexes to two digits, so 3 becomes "03".
                DGRowA.Rows(iy).Cells(0).Value = Format(iy, "00")
                ' Only empty value cells get the fill text, and the final row is left untouched.
                If DGRowA.Rows(iy).Cells(1).Value = "" And iy < DGRowA.RowCount - 1 Then
                    DGRowA.Rows(iy).Cells(1).Value = vb
                End If
                DGRowA.Rows(iy).Cells(1).Selected = False
            Next
        End If
    End Sub

    Private Sub DGRowA_RowsAdded( ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DGRowA.RowsAdded
        ' Any error while numbering the new row is ignored.
        On Error Resume Next
        Dim idx As Object
        ' Numbers the grid's last row, whichever rows were added.
        idx = DGRowA.Rows.Count - 1
        DGRowA.Rows(idx).Cells("DGRowAIdx").Value = Format(idx, "00")
        DGRowA.Rows(idx).Cells("DGRowAVal").Selected = True
    End Sub

    Private Sub DGRowA_RowsRemoved( ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DGRowA.RowsRemoved
        Dim idx, cnt As Object
        ' Renumbers every remaining row so the indexes stay contiguous. With rows 00 to 04,
        ' removing 02 turns the old 03 into 02.
        cnt = DGRowA.Rows.Count - 1
        For idx = 0 To cnt
            DGRowA.Rows(idx).Cells("DGRowAIdx").Value = Format(idx, "00")
        Next

    End Sub

  
End Class
