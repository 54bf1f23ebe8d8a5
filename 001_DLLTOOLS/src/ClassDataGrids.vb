Public Class ClassDataGrids
    Public Shared Function raditDataGrid(ByRef dg As DataGridView, ByVal sloupce As String, ByVal typy As String, ByVal smer As String, Optional ByRef ukazatel As Object = Nothing)
        On Error GoTo ErrorHandler
        Dim sloupec, i, j
        sloupec = dg.CurrentCell.ColumnIndex
        ' Upper bounds are inclusive, so index ColumnCount is an extra column used only as a row
        ' marker, and the last grid row is never copied.
        Dim pole(dg.ColumnCount, dg.Rows.Count - 2)
        For i = 0 To dg.ColumnCount - 1
            For j = 0 To dg.Rows.Count - 2
                pole(i, j) = dg.Rows(j).Cells.Item(i).Value
            Next
        Next
        ' The marker travels with its row through raditPole2d; nothing is marked when the current
        ' cell sits on the last row.
        If dg.CurrentCell.RowIndex <= dg.Rows.Count - 2 Then pole(dg.ColumnCount, dg.CurrentCell.RowIndex) = "CURRENT"

        pole = ClassArrays.raditPole2d(pole, sloupce, typy, smer, ukazatel)

        For i = 0 To dg.ColumnCount - 1
            For j = 0 To dg.Rows.Count - 2
                dg.Rows(j).Cells.Item(i).Value = pole(i, j)
                ' Reselects the marked row, keeping the column saved at the start.
                If i = 0 And pole(dg.ColumnCount, j) = "CURRENT" Then
                    dg.CurrentCell = dg.Item(sloupec, j)
                End If
            Next
        Next
        Return 1
ErrorHandler:
        ' Any runtime error anywhere above ends here with -1.
        Return -1
    End Function
End Class
