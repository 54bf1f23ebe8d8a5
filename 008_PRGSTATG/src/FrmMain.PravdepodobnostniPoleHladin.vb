' Builds a per-stream, per-month table of water levels at fixed exceedance percentages from the
' rows of prfvscas and writes it to the file named by souborgrafprf(0).
' PravdepodobnostniPoleHladin first sorts prfvscas so that each stream-and-month block is
' contiguous, with its levels in descending order. It then walks each block, computing a running
' percentage and interpolating a level each time the next target of 10, 20, 40, 60, 80, 90 or 100
' is reached. After the 100 target it may add AS and AZ level rows, whose source depends on the
' parameter. The fields grafPKOTANA, typobdR, the gruk labels, charkotaAS, charkotaAZ and nachar
' must be filled before the call, because output rows copy them or match against them.
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form


    '//---------------- GRAF.PRF
    Dim nachar(,) As Object 'pole zjistenych napoctenych charakteristik vodniho toku
    ''' <summary>
    ''' Copied into column 2 of every output row.
    ''' </summary>
    Dim typobdR As Object
    ''' <summary>
    ''' Copied into column 0 of every output row.
    ''' </summary>
    Dim grafPKOTANA As String
    ''' <summary>
    ''' Labels written into column 3 of the output: one for each percentage target, plus grukAS and
    ''' grukAZ for the extra level rows.
    ''' </summary>
    Dim grukAS, grukAZ, grukP10, grukP20, grukP40, grukP60, grukP80, grukP90, grukP100 As Object 'grafiky
    ''' <summary>
    ''' Matched against column 4 of nachar in "YC" mode to pick the AS and AZ levels from column 1.
    ''' </summary>
    Dim charkotaAS, charkotaAZ As Object




    ''' <summary>
    ''' parampph selects the AS/AZ source: "YC" looks them up in nachar, and "YP" and "YM" call
    ''' OdecetKotyHladiny with columns 34/33 or 26/25. Any other value, "YN" included, adds no AS/AZ
    ''' rows.
    ''' </summary>
    Public Sub PravdepodobnostniPoleHladin(ByVal parampph As Object)

        ' Sorts by stream (text), then month number, both ascending, then the level in column 24
        ' descending; the block grouping and the interpolation below both rely on this order.
        prfvscas = DLLTOOLS.ClassArrays.raditPole2d(prfvscas, "0;2;24", "C;N;N", "A;A;D", LblUkN)

        Dim lastvtok As Object = ""
        Dim lastdatum As Object = Nothing
        Dim pocitadloradku As Object = 0
        Dim pocetklicuvrade As Object = 1
        Dim lastkreknaVZ As Object = 0
        Dim hledanaprst As Object = 10 : Dim hledanaprstxt As Object = ""
        Dim pocitadloVK As Object = -1
        Dim hladinaProPrst, hladinaAS, hladinaAZ, kreknaVZ As Object

        ' Output rows of 8 columns each, grown in chunks and trimmed to the filled size before
        ' writing.
        Dim pole(7, 0)
        Dim i, j
        For i = 0 To UBound(prfvscas, 2)
            ' Only rows flagged "N" in column 28 are ranked, but the block size counted below
            ' includes every row with the same stream and month.
            If prfvscas(28, i) = "N" Then
                ' On the first row of a new block, targets restart at 10 percent and the block's
                ' rows are counted; the count stops at the first key change, which the sort makes
                ' the block's end.
                If prfvscas(0, i) <> lastvtok Or prfvscas(2, i) <> lastdatum Then
                    hledanaprst = 10
                    lastvtok = prfvscas(0, i) : lastdatum = prfvscas(2, i)
                    lastkreknaVZ = 0 : pocetklicuvrade = 1 : pocitadloradku = 0
                    For j = i To UBound(prfvscas, 2)
                        If prfvscas(0, j) <> prfvscas(0, i) Or prfvscas(2, j) <> prfvscas(2, i) Then Exit For
                        pocitadloradku = pocitadloradku + 1
                    Next
                End If
                ' Running exceedance percentage, the rank within the block over the block size;
                ' with 8 rows the first row gives 12.5 and the second 25.
                kreknaVZ = (pocetklicuvrade / pocitadloradku) * 100
                ' A row emits at most one target, so when the percentage jumps past two targets,
                ' the next one is met on the following row.
                If kreknaVZ >= hledanaprst Then
                    ' The first row of a block has no previous level to interpolate from, so -1 is
                    ' stored.
                    If pocetklicuvrade = 1 Then
                        hladinaProPrst = -1
                    Else
                        ' Linear interpolation toward the previous, higher level: with 8 rows,
                        ' target 20 and levels 5.0 then 4.0, k=25 and lastk=12.5, giving 4.0 +
                        ' 5*1.0/12.5 = 4.4.
                        hladinaProPrst = (prfvscas(24, i) + (((kreknaVZ - hledanaprst) * (prfvscas(24, i - 1) - prfvscas(24, i))) / (kreknaVZ - lastkreknaVZ)))
                    End If

                    If hledanaprst = 10 Then
                        hledanaprstxt = grukP10
                    ElseIf hledanaprst = 20 Then
                        hledanaprstxt = grukP20
                    ElseIf hledanaprst = 40 Then
                        hledanaprstxt = grukP40
                    ElseIf hledanaprst = 60 Then
                        hledanaprstxt = grukP60
                    ElseIf hledanaprst = 80 Then
                        hledanaprstxt = grukP80
                    ElseIf hledanaprst = 90 Then
                        hledanaprstxt = grukP90
                    ElseIf hledanaprst = 100 Then
                        hledanaprstxt = grukP100
                    End If

                    ' When the index passes the upper bound, the array grows by 1001 columns at
                    ' once, so ReDim Preserve runs rarely.
                    pocitadloVK = pocitadloVK + 1
                    If pocitadloVK > UBound(pole, 2) Then ReDim Preserve pole(7, pocitadloVK + 1000)
                    pole(0, pocitadloVK) = grafPKOTANA
                    pole(1, pocitadloVK) = prfvscas(0, i)
                    pole(2, pocitadloVK) = typobdR
                    pole(3, pocitadloVK) = hledanaprstxt
                    pole(4, pocitadloVK) = prfvscas(2, i)
                    ' Column 5 holds the month name for the 1-based month number in column 4.
                    pole(5, pocitadloVK) = DLLTOOLS.ClassMath.nazvymesicu(prfvscas(2, i) - 1)
                    pole(6, pocitadloVK) = Format(hladinaProPrst, "0.000")
                    pole(7, pocitadloVK) = ""

                    ' After 100 the target becomes 999, which the percentage never reaches, so the
                    ' rest of the block emits nothing more.
                    If hledanaprst = 10 Then
                        hledanaprst = 20
                    ElseIf hledanaprst = 20 Then
                        hledanaprst = 40
                    ElseIf hledanaprst = 40 Then
                        hledanaprst = 60
                    ElseIf hledanaprst = 60 Then
                        hledanaprst = 80
                    ElseIf hledanaprst = 80 Then
                        hledanaprst = 90
                    ElseIf hledanaprst = 90 Then
                        hledanaprst = 100
                    ElseIf hledanaprst = 100 Then
                        hledanaprst = 999
                        ' -1 marks "no level"; rows are appended below only for values above -1.
                        hladinaAS = -1
                        hladinaAZ = -1
                        If parampph = "YC" Then
                            ' The scan over nachar ends at the first AZ match for this stream.
                            For j = 0 To UBound(nachar, 2)
                                If prfvscas(0, i) = nachar(0, j) And nachar(4, j) = charkotaAS Then
                                    hladinaAS = nachar(1, j)
                                ElseIf prfvscas(0, i) = nachar(0, j) And nachar(4, j) = charkotaAZ Then
                                    hladinaAZ = nachar(1, j)
                                    Exit For
                                End If
                            Next
                        ElseIf parampph = "YP" Then
                            hladinaAS = OdecetKotyHladiny(prfvscas(2, i), prfvscas(0, i), 0, prfvscas(33, i))
                            hladinaAZ = OdecetKotyHladiny(prfvscas(2, i), prfvscas(0, i), prfvscas(34, i), prfvscas(33, i))
                        ElseIf parampph = "YM" Then
                            hladinaAS = OdecetKotyHladiny(prfvscas(2, i), prfvscas(0, i), 0, prfvscas(25, i))
                            hladinaAZ = OdecetKotyHladiny(prfvscas(2, i), prfvscas(0, i), prfvscas(26, i), prfvscas(25, i))
                        ElseIf parampph = "YN" Then
                            hladinaAS = -1
                            hladinaAZ = -1
                        End If

                        ' Extra AS row; column 5 here is filled by rkodymesicu instead of the
                        ' month name.
                        If hladinaAS > -1 Then
                            pocitadloVK = pocitadloVK + 1
                            If pocitadloVK > UBound(pole, 2) Then ReDim Preserve pole(7, pocitadloVK + 1000)
                            pole(0, pocitadloVK) = grafPKOTANA
                            pole(1, pocitadloVK) = prfvscas(0, i)
                            pole(2, pocitadloVK) = typobdR
                            pole(3, pocitadloVK) = grukAS
                            pole(4, pocitadloVK) = prfvscas(2, i)
                            pole(5, pocitadloVK) = DLLTOOLS.ClassMath.rkodymesicu(prfvscas(2, i) - 1)
                            pole(6, pocitadloVK) = Format(hladinaAS, "0.000")
                            pole(7, pocitadloVK) = ""
                        End If
                        If hladinaAZ > -1 Then
                            pocitadloVK = pocitadloVK + 1
                            If pocitadloVK > UBound(pole, 2) Then ReDim Preserve pole(7, pocitadloVK + 1000)
                            pole(0, pocitadloVK) = grafPKOTANA
                            pole(1, pocitadloVK) = prfvscas(0, i)
                            pole(2, pocitadloVK) = typobdR
                            pole(3, pocitadloVK) = grukAZ
                            pole(4, pocitadloVK) = prfvscas(2, i)
                            pole(5, pocitadloVK) = DLLTOOLS.ClassMath.rkodymesicu(prfvscas(2, i) - 1)
                            pole(6, pocitadloVK) = Format(hladinaAZ, "0.000")
                            pole(7, pocitadloVK) = ""
                        End If
                    End If
                End If
                ' Kept as the interpolation denominator's base for the next row.
                lastkreknaVZ = kreknaVZ
                pocetklicuvrade = pocetklicuvrade + 1
                lastvtok = prfvscas(0, i) : lastdatum = prfvscas(2, i)
            End If
            ' Updates the progress label every 1000 rows.
            If i / 1000 = Math.Round(i / 1000) Then LblUkN.Text = i
        Next
        ' After the loop i is one past the last index, so this shows the total row count.
        LblUkN.Text = i

        ' Trims unused capacity so only filled rows are written.
        ReDim Preserve pole(7, pocitadloVK)
        Dim chybovehlavi As Object = DLLTOOLS.ClassIO.zapsatSoubor(pole, souborgrafprf(0), True, odd, "ALL", "", Nothing)
        ' A -1 result from the writer is turned into a raised error for the caller.
        If chybovehlavi = -1 Then Err.Raise(75)

        ReDim pole(7, 0) 'nastavime jako default

    End Sub

End Class
