' Builds averaged monthly and period profiles for selected profiles and writes them as rows of a
' chart data file. Profile rows in prfjev are matched to series rows in prfcasj by the key in
' column 0. For each profile whose column 13 equals pvsS, a run of pocetmesicu consecutive series
' rows is summed per month, over the whole run and over the month window typobdLod to typobdLdo.
' Each non-empty slot yields up to three averaged rows in a nine-column array, which zapsatSoubor
' writes to the file named by souborgrafjtok(0).
Imports DLLTOOLS.ClassIO, DLLTOOLS.ClassArrays

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only element 0 is used here, as the output file path.
    ''' </summary>
    Dim souborgrafjtok() As Object
    Dim prfjev(,) As Object

    Dim pvsS As String
    Dim typobdL As Object
    Dim typobdM() As Object
    ''' <summary>
    ''' Inclusive month bounds, compared against series column 2, that select rows for the window
    ''' slot 13.
    ''' </summary>
    Dim typobdLod As Object
    Dim typobdLdo As Object
    Dim grafJPPJ, grafJVZO As String
    Dim grukLODTK, grukLZTRX, grukLVSTX As Object

    Overloads Sub PodelneProfilyJakost(ByVal paramjppj As Object, ByVal paramjvzo As Object, ByVal ukazatel As Object, ByVal pocetmesicu As Object)

        'paramjppj, paramjvzo - Y pokud jsou povolene
        'ukazatel - z frx
        'pocetmesicu - počet měsíců, nad nímž se bude provádět sčítání

        Dim i, j, k, l As Object
        Dim matka, graf, jine As Object
        Dim pocet, druh, hodnota, obdobi, vysl, soubor As Object
        Dim pomjvzo(), pomjpopj(), pomtok() As Double
        Dim pomtokt() As Integer

        ' The series scan below resumes at k, the row after the last one consumed. It finds a
        ' profile's rows only if they lie after those of the previous matched profile.
        prfcasj = raditPole2d(prfcasj, "0", "C", "A", LblUkN)
        prfjev = raditPole2d(prfjev, "14", "C", "A", LblUkN)

        k = 0
        pocet = -1
        ReDim soubor(8, -1)
        For i = 0 To UBound(prfjev, 2)

            If prfjev(13, i) = pvsS Then

                ' Slots 0 to 11 are months, 12 is the whole run and 13 is the window. pomtokt
                ' counts the rows per slot and is the divisor for the averages.
                ReDim pomjpopj(13)
                ReDim pomtok(13)
                ReDim pomjvzo(13)
                ReDim pomtokt(13)

                For l = k To UBound(prfcasj, 2)
                    If prfjev(0, i) = prfcasj(0, l) Then
                        ' Month column 2 must be 1 to 12. Example: a row with month 3 and column
                        ' 12 value 4 adds 4 to pomtok(2) and pomtok(12), and to pomtok(13) if 3
                        ' lies in the window.
                        For j = l To l + pocetmesicu - 1

                            pomtok(prfcasj(2, j) - 1) += prfcasj(12, j)
                            pomtok(12) += prfcasj(12, j)
                            If prfcasj(2, j) >= typobdLod And prfcasj(2, j) <= typobdLdo Then
                                pomtok(13) += prfcasj(12, j)
                            End If

                            pomjpopj(prfcasj(2, j) - 1) += prfcasj(8, j)
                            pomjpopj(12) += prfcasj(8, j)
                            If prfcasj(2, j) >= typobdLod And prfcasj(2, j) <= typobdLdo Then
                                pomjpopj(13) += prfcasj(8, j)
                            End If

                            pomjvzo(prfcasj(2, j) - 1) += prfcasj(10, j)
                            pomjvzo(12) += prfcasj(10, j)
                            If prfcasj(2, j) >= typobdLod And prfcasj(2, j) <= typobdLdo Then
                                pomjvzo(13) += prfcasj(10, j)
                            End If

                            pomtokt(prfcasj(2, j) - 1) = pomtokt(prfcasj(2, j) - 1) + 1
                            pomtokt(12) = pomtokt(12) + 1
                            If prfcasj(2, j) >= typobdLod And prfcasj(2, j) <= typobdLdo Then
                                pomtokt(13) = pomtokt(13) + 1
                            End If

                            ' Moves the resume point past the rows just summed.
                            k = j + 1
                        Next
                        Exit For
                    End If
                Next

                For l = 0 To 13
                    ' Empty slots are skipped, which also avoids dividing by a zero count.
                    If pomtokt(l) > 0 Then

                        For druh = 0 To 2

                            ' And binds tighter than Or, so kind 0 needs paramjppj and kinds 1 and
                            ' 2 need paramjvzo.
                            If druh = 0 And paramjppj = "Y" Or druh > 0 And paramjvzo = "Y" Then

                                pocet += 1
                                ' Grows the array in blocks of 1000 columns; the spare columns are
                                ' trimmed after the loop.
                                If pocet > UBound(soubor, 2) Then ReDim Preserve soubor(8, pocet + 1000)

                                If druh = 0 Then
                                    ' Average per row, e.g. three rows summing 6 give 2.
                                    hodnota = pomtok(l) / pomtokt(l)
                                    graf = grafJPPJ
                                    matka = grukLODTK
                                    jine = "průměrná koncentrace, mg/l"
                                ElseIf druh = 1 Then
                                    hodnota = pomjpopj(l) / pomtokt(l)
                                    graf = grafJVZO
                                    matka = grukLVSTX
                                    jine = "průměrný vstup látky, t/měs"
                                ElseIf druh = 2 Then
                                    hodnota = pomjvzo(l) / pomtokt(l)
                                    graf = grafJVZO
                                    matka = grukLZTRX
                                    jine = "průměrné odbourání látky, t/měs"
                                End If

                                If l <= 11 Then
                                    obdobi = typobdM(l)
                                ElseIf l = 12 Then
                                    obdobi = typobdR
                                ElseIf l = 13 Then
                                    obdobi = typobdL
                                End If

                                soubor(0, pocet) = graf
                                soubor(1, pocet) = prfjev(3, i)
                                soubor(2, pocet) = ukazatel
                                soubor(3, pocet) = obdobi
                                soubor(4, pocet) = matka
                                soubor(5, pocet) = prfjev(8, i)
                                soubor(6, pocet) = prfjev(2, i)
                                soubor(7, pocet) = Math.Round(hodnota, 3, MidpointRounding.AwayFromZero)
                                soubor(8, pocet) = jine

                            End If

                        Next

                    End If
                Next

            End If

            ' True when i is a multiple of 1000, including 0, so the label updates as a progress
            ' counter.
            If i / 1000 = Math.Round(i / 1000) Then LblUkN.Text = CStr(i)

        Next

        LblUkN.Text = CStr(i)

        ' If no row was produced, pocet is still -1 and the array becomes empty.
        ReDim Preserve soubor(8, pocet)

        vysl = zapsatSoubor(soubor, CStr(souborgrafjtok(0)), True, _
                         CStr(odd), "ALL", "", Nothing)

        ' A result of -1 from zapsatSoubor is turned into run-time error 75.
        If vysl = -1 Then Err.Raise(75)

        ReDim soubor(8, -1)


    End Sub

End Class
