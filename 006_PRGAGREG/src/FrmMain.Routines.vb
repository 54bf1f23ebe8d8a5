' Writes aggregated point rows to file number 1, computes point distances and cosine-rule angles,
' and drives the form's custom title bar. zapisagdat makes two passes over the array, printing
' stored values and then converted ones, and reports progress through LblUkN, whose TextChanged
' handler pumps messages so the label repaints mid-loop. The three LblHead mouse handlers share
' drag, mousex and mousey, which MouseDown sets first. PrintLine needs file 1 opened by the
' caller.
Imports System.Math
Imports DLLTOOLS.ClassMath

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    'funkce pro ulozeni bodu do souboru v pozadovanem formatu mereni O/P nebo zastupci I
    Function zapisagdat(ByRef pole As Object, ByVal typ As Object) As Object

        On Error GoTo err_
        Dim s As Object = 0
        Dim j, k, l, a, b, c, d, e As Object
        ' Pass 0 prints the values as stored. Pass 1 converts columns 2–13 in place with
        ' PrutokNaObjem and tags the key with TISM3. Because pole is ByRef, the caller keeps the
        ' converted values.
        For j = 0 To 1
            For k = 0 To UBound(pole, 2)
                a = pole(0, k) & odd & pole(1, k)
                If j = 1 Then a = a & "TISM3"
                For l = 2 To 13
                    If l >= 2 And l <= 13 Then
                        If j = 1 Then pole(l, k) = PrutokNaObjem(pole(l, k), 1000, l - 1, "M")
                        ' Column 2 seeds the sum (b), the minimum (c) and the maximum (d).
                        If l = 2 Then
                            b = pole(l, k)
                            c = pole(l, k)
                            d = pole(l, k)
                        Else
                            b = b + pole(l, k)
                            If pole(l, k) < c Then c = pole(l, k)
                            If pole(l, k) > d Then d = pole(l, k)
                        End If
                        a = a & odd & Format(CDbl(pole(l, k)), "0.000")
                    End If
                Next
                ' This is the mean of the twelve columns, e.g. a sum of 24 gives 2.000.
                e = b / 12
                a = a & odd & Format(CDbl(e), "0.000") & odd & Format(CDbl(c), "0.000") & odd & Format(CDbl(d), "0.000") & odd & pole(14, k)
                If typ = "I" Then
                    a = a & odd
                    ' For type I, the field takes column 3 of the first prfjevhlg row matching the
                    ' key, and only on pass 0, so pass 1 leaves the field empty.
                    For l = 0 To UBound(prfjevhlg, 2)
                        If prfjevhlg(0, l) = pole(0, k) Then
                            If j = 0 Then
                                a = a & prfjevhlg(3, l)
                            End If
                            Exit For
                        End If
                    Next
                End If
                a = a & odd
                PrintLine(1, a)
                s = s + 1
                ' s counts across both passes. With 150 rows the label updates at 100, 150, 200
                ' and 300.
                If s / 100 = CInt(s / 100) Or s = UBound(pole, 2) + 1 Then LblUkN.Text = s
            Next
        Next
        zapisagdat = s
        Exit Function
' Any error returns -1, and rows already printed stay in the file.
err_:   zapisagdat = -1
    End Function

    'funkce vypocte vzdalenost dvou bodu 
    Function vzdalenost(ByVal x1, ByVal y1, ByVal x2, ByVal y2)
        ' Non-numeric input returns 999999 instead of raising. For example, (0,0) and (3,4) give
        ' 5.
        If IsNumeric(x1) And IsNumeric(y1) And IsNumeric(x2) And IsNumeric(y2) Then
            vzdalenost = Round(Sqrt(CDbl(x1 - x2) ^ 2 + CDbl(y1 - y2) ^ 2), 3, MidpointRounding.AwayFromZero)
        Else
            vzdalenost = 999999
        End If
    End Function

    'funkce vypocte uhel alfa ze zadanych vzdalenosti podle kosinove vety
    Function alfa(ByVal a, ByVal b, ByVal c)
        ' This is the angle opposite side a, in degrees. Equal sides give 60.
        alfa = Acos((CDbl(b) ^ 2 + CDbl(c) ^ 2 - CDbl(a) ^ 2) / (2 * b * c)) * 180 / PI
    End Function

    Private Sub LblUk_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblUk.TextChanged
        ' Lets the label repaint while the write loop holds the UI thread.
        Application.DoEvents()
        Refresh()
    End Sub

    Private Sub LblUkN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblUkN.TextChanged
        Application.DoEvents()
        Refresh()
    End Sub

    Private Sub LblMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblMin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub LblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblClose.Click
        Me.Close()
    End Sub

    Private Sub LblHead_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' Keeps the cursor's offset from the form corner so MouseMove preserves it.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub LblHead_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub

    Private Sub FrmMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        LblHead.Text = Me.Text
    End Sub

End Class
