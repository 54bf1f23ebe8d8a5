' Turns filtered profile rows into a long table written to a file, interpolates a value from the
' nachar table for a given id, and runs the form's own title bar. PodelneProfilyOvlivneni matches
' filtered prfjevag rows against prfjev, expands each match into 14 records and hands them to
' ClassIO.zapsatSoubor. Progress goes to LblUkN, whose TextChanged handler pumps messages so the
' label repaints during the loop. LblHead acts as a drag handle through three mouse handlers that
' share drag, mousex and mousey.
Imports DLLTOOLS

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblHead As System.Windows.Forms.Label

    ''' <summary>
    ''' Element 0 is the output file passed to ClassIO.zapsatSoubor.
    ''' </summary>
    Private souborgraftok() As Object

    Private prfjevag(,)
    Dim agrOVL As String

    Dim grafFAG As String

    Dim grukOV ' GrOblast
    Public Sub PodelneProfilyOvlivneni()
        Dim sloupceOVP
        sloupceOVP = ClassArrays.filtrovatPole2d(prfjevag, "1", agrOVL, LblUkN)

        sloupceOVP = ClassArrays.raditPole2d(sloupceOVP, "0", "C", "A", LblUkN)

        Dim i, j, q, n, mx1, n1, rowJevo
        mx1 = 0
        ' srovnat prut kUzIvOtI do pole 
        Dim kuzivot
        n = -1
        ' Rows are columns here: index 0 to 7 is the field, and the second index is the record
        ' number.
        ReDim kuzivot(7, 0)
        For n1 = 0 To UBound(sloupceOVP, 2)
            ' The search starts at the last matched row, so a prfjev row before mx1 is never
            ' matched again.
            For i = mx1 To UBound(prfjev, 2)
                If prfjev(0, i) = sloupceOVP(0, n1) Then
                    rowJevo = 0

                    For j = 0 To 13
                        n = n + 1
                        If n > UBound(kuzivot, 2) Then
                            ' Grows in steps of 1000 slack records so Preserve copies run rarely;
                            ' the slack is trimmed after the loop.
                            ReDim Preserve kuzivot(7, n + 1000)
                        End If
                        kuzivot(0, n) = grafFAG
                        kuzivot(1, n) = prfjev(3, i)

                        Select Case j
                            Case Is <= 11
                                kuzivot(2, n) = typobdM(j)
                            Case 12
                                kuzivot(2, n) = typobdR
                            Case 13
                                kuzivot(2, n) = typobdL
                        End Select
                        kuzivot(3, n) = grukOV   ' Grafika zadani
                        kuzivot(4, n) = prfjev(8, i) ' Veličina v povod oblasti
                        kuzivot(5, n) = prfjev(2, i) ' ID výstup
                        ' Sums the source values whose 1-based position j+1 lies in
                        ' typobdLod..typobdLdo. With bounds 4 and 6, columns 5, 6 and 7 of
                        ' sloupceOVP are added.
                        If (j + 1) >= typobdLod And (j + 1) <= typobdLdo Then rowJevo = rowJevo + sloupceOVP(j + 2, n1)

                        Select Case j
                            Case Is <= 12
                                kuzivot(6, n) = sloupceOVP(j + 2, n1)
                            Case 13
                                ' The fourteenth record holds the mean over that range. Bounds 4
                                ' and 6 divide the sum by 3.
                                kuzivot(6, n) = Format(rowJevo / ((typobdLdo - typobdLod) + 1), "0.000") ' průměrný plocha
                        End Select

                        kuzivot(7, n) = ""
                        mx1 = i
                    Next
                    ' Only the first matching prfjev row is expanded for each filtered row.
                    Exit For
                End If
            Next

            ' True when n1 is a multiple of 1000, including 0, so the label updates every thousand
            ' rows.
            If (n1 / 1000) = Math.Round(n1 / 1000) Then LblUkN.Text = n1
        Next
        LblUkN.Text = n1
        ' Frees the filtered table before the write.
        ReDim sloupceOVP(19, 0)
        ' Cuts the unused slack so only the n+1 filled records are written.
        ReDim Preserve kuzivot(7, n)
        q = ClassIO.zapsatSoubor(kuzivot, souborgraftok(0), True, odd, "ALL", "", Nothing)
        ' A return of -1 from the write becomes runtime error 75.
        If q = -1 Then
            Err.Raise(75)
        End If
        ReDim kuzivot(7, 0)
    End Sub

    Public Function OdecetKotyHladiny(mesic, nadrzid, objem, stalenadrzeni)
        Dim n
        Dim rowLast As Object = 0
        Dim rowLastY As Object = 0
        Dim ActY As Object = 0
        Dim ActRow As Object = 0
        Dim flX, prutokX

        flX = 0

        ' Months above 12 multiply the sum directly; otherwise ClassMath.PrutokNaObjem converts it
        ' using 1000, mesic and krok.
        If mesic > 12 Then
            prutokX = (stalenadrzeni + objem) * mesic
        Else
            prutokX = DLLTOOLS.ClassMath.PrutokNaObjem((stalenadrzeni + objem), 1000, mesic, krok)
        End If

        For n = 0 To UBound(nachar, 2)
            If nachar(0, n) = nadrzid Then
                ' hledame 1.kotu s vyssim prutokem nez je nas
                flX = CDbl(Replace(nachar(1, n), ".", ",")) 'flx ted obsahuje post.kotu
                If CDbl(nachar(2, n)) >= prutokX Then
                    ActRow = CDbl(nachar(2, n)) ' vyssi prutok
                    ActY = CDbl(Replace(nachar(1, n), ".", ","))

                    ' Interpolates between the previous row and this one unless either pair of
                    ' values is equal. The first matching row pairs with 0,0.
                    If rowLast <> ActY And rowLastY <> ActRow Then
                        flX = DLLTOOLS.ClassMath.interpolovat(rowLastY, ActRow, rowLast, ActY, prutokX, False, False)
                    Else
                        flX = ActY
                    End If

                    Exit For
                Else
                    ' Column 2 values 50, 100 and 200 with prutokX 150: 50 and 100 are stored here
                    ' as previous, and the loop stops at 200.
                    rowLastY = CDbl(nachar(2, n))
                    rowLast = CDbl(Replace(nachar(1, n), ".", ","))
                    ActRow = rowLastY
                    ActY = rowLast
                End If
            End If
        Next

        ' Returns 0 when no row in nachar has this id.
        OdecetKotyHladiny = flX
    End Function

    Private Sub LblUk_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblUk.TextChanged
        ' Lets the label repaint while a long loop sets its text.
        Application.DoEvents()
        Me.Refresh()
    End Sub

    Private Sub LblUkN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblUkN.TextChanged
        Application.DoEvents()
        Me.Refresh()
    End Sub

    Private Sub LblMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblMin.Click
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
    End Sub

    Private Sub LblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblClose.Click
        Me.Close()
    End Sub

    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True  'Sets drag variable
        ' Stores the cursor's offset from the form's corner, so the form moves without jumping to
        ' the cursor.
        mousex = System.Windows.Forms.Cursor.Position.X - Me.Left 'Sets variable to mouse pos
        mousey = System.Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub LblHead_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Me.Top = System.Windows.Forms.Cursor.Position.Y - mousey 'Sets y of the mouse and form
            Me.Left = System.Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False 'Stops the drag sequence when dragged
    End Sub

    ''' <summary>
    ''' Keeps the LblHead caption equal to the form title.
    ''' </summary>
    Private Sub FrmMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        LblHead.Text = Me.Text
    End Sub
End Class
