' Computes the values at a fixed set of rank percentages for each group of records in prfvscas and
' appends them as rows to the shared array grafypq, and can also write them to a file.
' CaryPrekroceni first sorts prfvscas so that each group's values run from largest to smallest. It
' then walks the groups, counts their records and interpolates between adjacent ranks at each
' percentage bv. Shared arrays and settings such as grafypq, typobd*, grafPQ and souborgrafprf
' must be set before the call.
Imports DLLTOOLS.ClassIO
Imports DLLTOOLS.ClassArrays

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    'uloží nalezená překročení PQ 
    Public Sub CaryPrekroceni(ByVal ovlivneni, ByVal obdobi, ByVal paramcpq)

        Dim typovlv, ovl, iq

        ' New rows are appended after whatever grafypq already holds.
        Dim icpq As Object = UBound(grafypq, 2)
        Dim pocetzaz As Object = -1

        ' Holds the file rows of the current group only; an upper bound of -1 means empty.
        Dim cpqtmp(7, -1)


        Dim i, j, k, p, tmod, pocper, Qo, Qj, bv, plprol, predrj
        Dim Q2vod0, dQ2, t2v1
        Dim fin

        ' Each ovlivneni/obdobi pair picks the value column ovl and the label typovlv. The sort
        ' keys are column 0, then column 2 for M or column 28/29 for L, and last the value column
        ' in descending order.
        If ovlivneni = "O" And obdobi = "R" Then
            prfvscas = raditPole2d(prfvscas, "0;8", "C;N", "A;D", LblUkN)
            typovlv = grukMQO
            ovl = 8
        ElseIf ovlivneni = "O" And obdobi = "M" Then
            prfvscas = raditPole2d(prfvscas, "0;2;8", "C;N;N", "A;A;D", LblUkN)
            typovlv = grukMQO
            ovl = 8
        ElseIf ovlivneni = "O" And obdobi = "L" Then
            prfvscas = raditPole2d(prfvscas, "0;28;8", "C;C;N", "A;A;D", LblUkN)
            typovlv = grukMQO
            ovl = 8
        ElseIf ovlivneni = "P" And obdobi = "R" Then
            prfvscas = raditPole2d(prfvscas, "0;7", "C;N", "A;D", LblUkN)
            typovlv = grukMQOP
            ovl = 7
        ElseIf ovlivneni = "P" And obdobi = "M" Then
            prfvscas = raditPole2d(prfvscas, "0;2;7", "C;N;N", "A;A;D", LblUkN)
            typovlv = grukMQOP
            ovl = 7
        ElseIf ovlivneni = "P" And obdobi = "L" Then
            prfvscas = raditPole2d(prfvscas, "0;28;7", "C;C;N", "A;A;D", LblUkN)
            typovlv = grukMQOP
            ovl = 7
        ElseIf ovlivneni = "N" And obdobi = "R" Then
            prfvscas = raditPole2d(prfvscas, "0;5", "C;N", "A;D", LblUkN)
            typovlv = grukMQP
            ovl = 5
        ElseIf ovlivneni = "N" And obdobi = "M" Then
            prfvscas = raditPole2d(prfvscas, "0;2;5", "C;N;N", "A;A;D", LblUkN)
            typovlv = grukMQP
            ovl = 5
        ElseIf ovlivneni = "N" And obdobi = "L" Then
            prfvscas = raditPole2d(prfvscas, "0;29;5", "C;C;N", "A;A;D", LblUkN)
            typovlv = grukMQP
            ovl = 5
        End If

        ' i is the first record of the current group; each pass handles one group.
        i = 0
        Do

            pocper = 0
            p = 0
            k = i
            ' The scan stops at the first change of column 0, or for M of column 2, so pocper is
            ' the group size. p counts only the records that take part, which for L are those with
            ' column 2 in typobdLod..typobdLdo.
            For j = i To UBound(prfvscas, 2) Step 1
                If prfvscas(0, j) <> prfvscas(0, i) Or (obdobi = "M" And prfvscas(2, j) <> prfvscas(2, i)) Then
                    Exit For
                End If
                If obdobi = "M" Or obdobi = "R" Or (obdobi = "L" And prfvscas(2, j) >= typobdLod And prfvscas(2, j) <= typobdLdo) Then
                    p = p + 1
                End If
                pocper = pocper + 1
            Next
            If obdobi = "R" Then
                tmod = typobdR
            ElseIf obdobi = "M" Then
                tmod = typobdM(prfvscas(2, i) - 1)
            ElseIf obdobi = "L" Then
                tmod = typobdL
            End If

            ' bv only rises within a group, so each rank is tested against the next pending
            ' percentage.
            bv = 5 'indikátor bilanční vody
            For j = 0 To pocper - 1 Step 1
                If obdobi <> "L" Or (obdobi = "L" And prfvscas(2, i + j) >= typobdLod And prfvscas(2, i + j) <= typobdLdo) Then
                    ' Qo is the 1-based rank of the record in the group's descending order.
                    Qo = j + 1
                    Do
                        ' Qj inverts the rank percentage (rank - 0.3) / (p + 0.4) * 100. Example
                        ' with p = 20: bv = 5 gives Qj = 1.32, so rank 2 takes it. bv = 10 gives
                        ' Qj = 2.34, which rank 2 fails, so rank 3 takes it.
                        Qj = (bv * (p + 0.4)) / 100 + 0.3
                        ' Qo > 1 is required because the interpolation reads the previous record,
                        ' i + j - 1. A step whose Qj is below 1 (a group of fewer than about
                        ' fourteen records) is taken from ranks 1 and 2.
                        If Qo >= Qj And (Qo < Qj + 1 Or Qo = 2) And Qo > 1 Then
                            ' For p = 20 and Qo = 2 these are about 3.43 and 8.33.
                            plprol = (((Qo - 1) - 0.3) / (p + 0.4)) * 100
                            predrj = ((Qo - 0.3) / (p + 0.4)) * 100
                            Q2vod0 = prfvscas(ovl, i + j - 1)
                            dQ2 = prfvscas(ovl, i + j)
                            ' Linear interpolation at bv; with bv = 5 and the numbers above, the
                            ' result lies 0.32 of the way from the previous value to the current
                            ' one.
                            t2v1 = Q2vod0 + (((dQ2 - Q2vod0) / (predrj - plprol)) * (bv - plprol))
                            icpq += 1
                            ' The array grows in blocks of 1000 columns and is trimmed at the end.
                            If icpq > UBound(grafypq, 2) Then
                                ReDim Preserve grafypq(7, icpq + 1000)
                            End If
                            grafypq(0, icpq) = grafPQ
                            grafypq(1, icpq) = prfvscas(0, i)
                            grafypq(2, icpq) = tmod
                            grafypq(3, icpq) = typovlv
                            grafypq(4, icpq) = bv
                            ' A label such as "97.5%"; column 7 then becomes "Q97.5%".
                            grafypq(5, icpq) = Math.Round(bv, 3) & "%"
                            grafypq(6, icpq) = t2v1

                            grafypq(7, icpq) = "Q" & grafypq(5, icpq)

                            If paramcpq = "Y" Then

                                pocetzaz += 1

                                If pocetzaz > UBound(cpqtmp, 2) Then
                                    ReDim Preserve cpqtmp(7, pocetzaz + 1000)
                                End If

                                cpqtmp(0, pocetzaz) = grafypq(0, icpq)
                                cpqtmp(1, pocetzaz) = grafypq(1, icpq)
                                cpqtmp(2, pocetzaz) = grafypq(2, icpq)
                                cpqtmp(3, pocetzaz) = grafypq(3, icpq)
                                cpqtmp(4, pocetzaz) = Format(CDbl(grafypq(4, icpq)), "0.000")
                                cpqtmp(5, pocetzaz) = grafypq(5, icpq)
                                cpqtmp(6, pocetzaz) = Format(CDbl(grafypq(6, icpq)), "0.000")
                                cpqtmp(7, pocetzaz) = grafypq(7, icpq)

                                'nejnižší Q 
                                If ovlivneni = "N" And prfvscas(30, i) > -1 Then

                                    ' Each grafPQQarr entry whose prfjevhlg lookup is numeric adds
                                    ' a row at the same bv, but to the file only, not to grafypq.
                                    For iq = 0 To UBound(grafPQQarr)

                                        If IsNumeric(prfjevhlg(grafPQQarr(iq), prfvscas(30, i))) = True Then

                                            pocetzaz += 1

                                            If pocetzaz > UBound(cpqtmp, 2) Then
                                                ReDim Preserve cpqtmp(7, pocetzaz + 1000)

                                            End If
                                            cpqtmp(0, pocetzaz) = grafPQ
                                            cpqtmp(1, pocetzaz) = prfvscas(0, i)
                                            cpqtmp(2, pocetzaz) = tmod
                                            cpqtmp(3, pocetzaz) = grukMQQarr(grafPQQarr(iq))
                                            cpqtmp(4, pocetzaz) = Format(CDbl(bv), "0.000")
                                            cpqtmp(5, pocetzaz) = Math.Round(bv, 3) & "%"
                                            cpqtmp(6, pocetzaz) = Format(CDbl(prfjevhlg(grafPQQarr(iq), prfvscas(30, i))), "0.000")
                                            cpqtmp(7, pocetzaz) = grukMQQarr(grafPQQarr(iq))

                                        End If
                                    Next

                                End If


                            End If

                            ' After 95 come 97.5, 98.5, 99.5 and then the percentage of rank p,
                            ' whose Qj equals p. 999 then pushes Qj beyond every rank and ends the
                            ' group.
                            If bv < 95 Then
                                bv += 5
                            ElseIf bv = 95 Then
                                bv = 97.5
                            ElseIf bv = 97.5 Then
                                bv = 98.5
                            ElseIf bv = 98.5 Then
                                bv = 99.5
                            ElseIf bv = 99.5 Then
                                bv = ((p - 0.3) / (p + 0.4)) * 100
                            Else
                                bv = 999
                            End If
                        Else
                            ' The current rank is still below the pending bv, so the next record
                            ' is tried with the same bv.
                            Exit Do
                        End If
                    Loop
                End If
            Next

            'ulozeni cpq do souboru
            If paramcpq = "Y" Then
                ReDim Preserve cpqtmp(7, pocetzaz)
                fin = zapsatSoubor(cpqtmp, souborgrafprf(0), True, odd, "ALL", "", Nothing)

                ' A return of -1 from zapsatSoubor becomes run-time error 75.
                If fin = -1 Then
                    Err.Raise(75)
                End If

                ReDim cpqtmp(7, -1)
                pocetzaz = -1  'aby tato pomocna promenna byla synchronizovana s ID nalezen carcpq
            End If

            ' Refreshed only when a group starts at a multiple of 1000.
            If (i / 1000) = Math.Round(i / 1000) Then
                LblUkN.Text = i
            End If
            ' Moves to the first record of the next group.
            i = i + pocper
            If i > UBound(prfvscas, 2) Then Exit Do
        Loop

        LblUkN.Text = i
        ReDim cpqtmp(7, -1)

        ' Drops the spare columns, so grafypq ends at its last filled row.
        ReDim Preserve grafypq(7, icpq)

    End Sub

End Class
