' Sorts the rows of prfvscas by column 0 and then column 2, then walks them once. For each run of
' rows sharing both keys, it turns the numeric column 22 values into three output rows: average,
' minimum and maximum. grafMVEL and the three grukMVEL labels tag those rows, so they are read at
' the time of the call. The result is written to souborgrafprf(0), and LblUkN shows progress.
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form


    Private grafMVEL As String
    Private grukMVELPRUM, grukMVELMIN, grukMVELMAX


    Public Sub MesicniVyrobaEnergie()
        Dim uk, vysl, a, dfa
        Dim d, z
        Dim pocet, suma
        Dim max
        Dim nejvetsi
        Dim vystup(,) As Object

        ' The sort is required because the loop finds the end of a group only by comparing each
        ' row with the next one.
        prfvscas = DLLTOOLS.ClassArrays.raditPole2d(prfvscas, "0;2", "C;N", "A;A", LblUkN)

        d = ""
        z = ""
        pocet = 0
        max = 999999999
        nejvetsi = -1
        a = -1
        ReDim vystup(7, -1)
        For uk = 0 To UBound(prfvscas, 2)
            d = prfvscas(0, uk) : z = prfvscas(2, uk)
            If prfvscas(0, uk) = d And prfvscas(2, uk) = z Then
                ' Rows whose column 22 is not numeric are skipped, so a group with no numeric
                ' value writes nothing.
                If IsNumeric(prfvscas(22, uk)) Then
                    pocet = pocet + 1
                    suma = suma + prfvscas(22, uk)
                    If prfvscas(22, uk) < max Then max = prfvscas(22, uk)
                    If prfvscas(22, uk) > nejvetsi Then nejvetsi = prfvscas(22, uk)
                End If
            End If

            ' OrElse keeps the last row from reading past the array. Example: values 2, 5 and 8
            ' give 5.000, 2.000 and 8.000.
            If uk = UBound(prfvscas, 2) OrElse (prfvscas(0, uk + 1) <> d Or prfvscas(2, uk + 1) <> z) Then
                If pocet > 0 Then
                    dfa = suma / pocet
                    ' Grows in steps of 1000 columns whenever fewer than three free slots remain
                    ' after a.
                    If a + 3 > UBound(vystup, 2) Then ReDim Preserve vystup(7, a + 1000)
                    a = a + 1
                    vystup(0, a) = grafMVEL
                    vystup(1, a) = d
                    vystup(2, a) = typobdR
                    vystup(3, a) = grukMVELPRUM
                    vystup(4, a) = z
                    vystup(5, a) = DLLTOOLS.ClassMath.rkodymesicu(z - 1)
                    vystup(6, a) = Format(dfa, "0.000")
                    vystup(7, a) = ""
                    a = a + 1
                    vystup(0, a) = grafMVEL
                    vystup(1, a) = d
                    vystup(2, a) = typobdR
                    vystup(3, a) = grukMVELMIN
                    vystup(4, a) = z
                    vystup(5, a) = DLLTOOLS.ClassMath.rkodymesicu(z - 1)
                    vystup(6, a) = Format(max, "0.000")
                    vystup(7, a) = ""
                    a = a + 1
                    vystup(0, a) = grafMVEL
                    vystup(1, a) = d
                    vystup(2, a) = typobdR
                    vystup(3, a) = grukMVELMAX
                    vystup(4, a) = z
                    vystup(5, a) = DLLTOOLS.ClassMath.rkodymesicu(z - 1)
                    vystup(6, a) = Format(nejvetsi, "0.000")
                    vystup(7, a) = ""
                End If
                suma = 0
                pocet = 0
                max = 999999999
                nejvetsi = -1
                d = prfvscas(0, uk)
                z = prfvscas(2, uk)
            End If
            ' Updates the label only on every thousandth row.
            If uk / 1000 = Math.Round(uk / 1000) Then LblUkN.Text = uk
        Next uk

        LblUkN.Text = uk

        ' Trims the unused grown columns before writing.
        ReDim Preserve vystup(7, a)

        vysl = DLLTOOLS.ClassIO.zapsatSoubor(vystup, souborgrafprf(0), True, odd, "ALL", "", Nothing)
        If vysl = -1 Then
            ' A -1 result from the write is raised as run-time error 75.
            Err.Raise(75)
        End If
        ReDim vystup(7, -1) '' tim o uvolni pamet
    End Sub

End Class
