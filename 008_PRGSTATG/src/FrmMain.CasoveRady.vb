' Converts two in-memory tables, prfvscas and prfcasj, into flat chart records and appends them in
' batches to text files through DLLTOOLS.ClassIO.zapsatSoubor. Each table is indexed (field, row),
' so each entry in the second dimension is one row. Each method sorts its table, numbers rows
' within each run of equal key in field 0, and emits one record per selected value with a graph
' id, key, group label, sequence number, axis label and value to three decimals. The fields below
' supply those ids and labels and must be set before either method runs. Progress is shown in
' LblUkN.
Imports DLLTOOLS
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Element 0 is the output file that CasoveRadyJakost appends to.
    ''' </summary>
    Dim souborgrafjprf() As Object
    ''' <summary>
    ''' Read by CasoveRadyMnozstvi when paramcrdt is "Y": "M" gives a two-part label, "D" a
    ''' three-part one, and any other value also appends the hour as " hh:00".
    ''' </summary>
    Dim krok As String
    ''' <summary>
    ''' Field 0 is the series key, fields 1 and 2 build the label, and fields 7 to 12 hold the six
    ''' selectable values.
    ''' </summary>
    Dim prfcasj(,) As Object
    ''' <summary>
    ''' Graph ids written to column 0 of each record: grafCVS for typ "VS", grafCHN for typ "HN",
    ''' and grafJCRJ and grafJCRV for CasoveRadyJakost.
    ''' </summary>
    Dim grafCVS As String
    Dim grafCHN As String
    Dim grafJCRJ As String
    Dim grafJCRV As String
    ''' <summary>
    ''' Group labels for the optional HN values in fields 35, 36, 37 and 38 (HNAS, HNAZ, HNAO and
    ''' HNAN respectively).
    ''' </summary>
    Dim grukHNAS As Object
    Dim grukHNAZ As Object
    Dim grukHNAO As Object
    Dim grukHNAN As Object
    ''' <summary>
    ''' Group labels per selectable value: grukCVSarr is read at 0 to 16, grukCHNarr only at 0, and
    ''' grukJCRVarr at 7 to 11.
    ''' </summary>
    Dim grukCVSarr() As Object
    Dim grukCHNarr() As Object
    Dim grukJCRJ As Object
    Dim grukJCRVarr() As Object

    ''' <summary>
    ''' typ "VS" emits one record per "Y" among the first 17 characters of parametry, taking values
    ''' from fields 5 to 21. typ "HN" emits field 24 plus each of fields 38 down to 35 that is not
    ''' -1. Any other typ writes nothing but still walks the table.
    ''' </summary>
    Public Sub CasoveRadyMnozstvi(ByVal typ As Object, ByVal paramcrdt As Object, ByVal parametry As Object)

        ' Sorts by key as text, then by fields 1 to 4 numerically, all ascending, so equal keys
        ' are adjacent and the per-key counter restarts once per series.
        prfvscas = DLLTOOLS.ClassArrays.raditPole2d(prfvscas, "0;1;2;3;4", "C;N;N;N;N", "A;A;A;A;A", LblUkN)
        Dim iradky As Object, ipol As Object, radaprv As Object, ipocet As Object, iradek As Object
        Dim oblast As Object, stanice As Object
        Dim vysledek As Object
        radaprv = ""
        iradek = 0
        ipol = -1
        ' Buffer of 8-field records, starting with no records (upper bound -1).
        Dim grafarr(,) As Object = New Object(7, -1) {}
        For iradky = 0 To UBound(prfvscas, 2)
            ' A new key restarts numbering at 1, e.g. keys A,A,B give 1,2,1.
            If prfvscas(0, iradky) <> radaprv Then
                iradek = 0
                radaprv = prfvscas(0, iradky)
            End If
            iradek = iradek + 1
            ipocet = iradek
            If paramcrdt = "Y" Then
                If krok = "M" Then
                    ' Example: field 2 = 3 and field 1 = 2001 give "03.2001". The D form prepends
                    ' field 3, and the default form also appends field 4, e.g. " 07:00".
                    ipocet = Format(prfvscas(2, iradky), "00") & "." & prfvscas(1, iradky)
                Else
                    If krok = "D" Then
                        ipocet = Format(prfvscas(3, iradky), "00") & "." & Format(prfvscas(2, iradky), "00") & "." & prfvscas(1, iradky)
                    Else
                        ipocet = Format(prfvscas(3, iradky), "00") & "." & Format(prfvscas(2, iradky), "00") & "." & prfvscas(1, iradky) & " " & Format(prfvscas(4, iradky), "00") & ":00"
                    End If
                End If
            End If
            If typ = "VS" Then
                For stanice = 0 To 16
                    If Mid(parametry, stanice + 1, 1) = "Y" Then
                        ipol = ipol + 1
                        If ipol > UBound(grafarr, 2) Then
                            ' Grows with 1000 spare slots so that ReDim Preserve, which
                            ' reallocates the array, runs rarely.
                            ReDim Preserve grafarr(7, ipol + 1000)
                        End If
                        grafarr(0, ipol) = grafCVS
                        grafarr(1, ipol) = prfvscas(0, iradky)
                        grafarr(2, ipol) = typobdR
                        grafarr(3, ipol) = grukCVSarr(stanice)
                        grafarr(4, ipol) = iradek
                        grafarr(5, ipol) = ipocet
                        grafarr(6, ipol) = Format(CDbl(prfvscas(stanice + 5, iradky)), "0.000")
                        grafarr(7, ipol) = ""
                    End If
                Next stanice
            ElseIf typ = "HN" And IsNumeric(prfvscas(24, iradky)) Then
                ' Reserves room for all five possible records at once, so the writes below need no
                ' further bound checks.
                If ipol + 5 > UBound(grafarr, 2) Then
                    ReDim Preserve grafarr(7, ipol + 1000)
                End If
                ipol = ipol + 1
                grafarr(0, ipol) = grafCHN
                grafarr(1, ipol) = prfvscas(0, iradky)
                grafarr(2, ipol) = typobdR
                grafarr(3, ipol) = grukCHNarr(0)
                grafarr(4, ipol) = iradek
                grafarr(5, ipol) = ipocet
                grafarr(6, ipol) = Format(CDbl(prfvscas(24, iradky)), "0.000")
                grafarr(7, ipol) = ""
                ' A value of -1 marks a missing optional value.
                If prfvscas(38, iradky) <> -1 Then
                    ipol = ipol + 1
                    grafarr(0, ipol) = grafCHN
                    grafarr(1, ipol) = prfvscas(0, iradky)
                    grafarr(2, ipol) = typobdR
                    grafarr(3, ipol) = grukHNAN
                    grafarr(4, ipol) = iradek
                    grafarr(5, ipol) = ipocet
                    grafarr(6, ipol) = Format(CDbl(prfvscas(38, iradky)), "0.000")
                    grafarr(7, ipol) = ""
                End If

                If prfvscas(37, iradky) <> -1 Then
                    ipol = ipol + 1
                    grafarr(0, ipol) = grafCHN
                    grafarr(1, ipol) = prfvscas(0, iradky)
                    grafarr(2, ipol) = typobdR
                    grafarr(3, ipol) = grukHNAO
                    grafarr(4, ipol) = iradek
                    grafarr(5, ipol) = ipocet

                    grafarr(6, ipol) = Format(CDbl(prfvscas(37, iradky)), "0.000")
                    grafarr(7, ipol) = ""
                End If

                If prfvscas(36, iradky) <> -1 Then
                    ipol = ipol + 1
                    grafarr(0, ipol) = grafCHN
                    grafarr(1, ipol) = prfvscas(0, iradky)
                    grafarr(2, ipol) = typobdR
                    grafarr(3, ipol) = grukHNAZ
                    grafarr(4, ipol) = iradek
                    grafarr(5, ipol) = ipocet
                    grafarr(6, ipol) = Format(CDbl(prfvscas(36, iradky)), "0.000")
                    grafarr(7, ipol) = ""

                End If

                If prfvscas(35, iradky) <> -1 Then
                    ipol = ipol + 1
                    grafarr(0, ipol) = grafCHN
                    grafarr(1, ipol) = prfvscas(0, iradky)
                    grafarr(2, ipol) = typobdR
                    grafarr(3, ipol) = grukHNAS
                    grafarr(4, ipol) = iradek
                    grafarr(5, ipol) = ipocet
                    grafarr(6, ipol) = Format(CDbl(prfvscas(35, iradky)), "0.000")
                    grafarr(7, ipol) = ""
                End If

            End If

            ' Flushes once more than 10000 records are buffered, and after the last row, trimming
            ' spare slots first; the True argument appends to the file.
            If ipol >= 10000 Or iradky = UBound(prfvscas, 2) Then
                ReDim Preserve grafarr(7, ipol)
                vysledek = DLLTOOLS.ClassIO.zapsatSoubor(grafarr, souborgrafprf(0), True, odd, "ALL", "", Nothing)
                If vysledek = -1 Then
                    ' Error 75 is the runtime path/file access error, raised when the write
                    ' reports -1.
                    Err.Raise(75)
                End If
                ' Empties the buffer so the next batch starts at index 0.
                ReDim grafarr(7, -1)
                ipol = -1
            End If
            ' Updates progress at rows 0, 1000, 2000 and so on.
            If iradky / 1000 = Math.Round(iradky / 1000) Then LblUkN.Text = iradky
        Next iradky
        ' After the loop the counter is one past the last index, so this shows the row count.
        LblUkN.Text = iradky

    End Sub
    ''' <summary>
    ''' Emits one 9-field record per "Y" among the first six characters of paramjcrj, taking values
    ''' from fields 7 to 12. ukazatel fills column 2 and column 8 carries the unit text. Non-numeric
    ''' values become empty strings rather than being skipped.
    ''' </summary>
    Public Sub CasoveRadyJakost(ByVal paramcrdt As Object, ByVal paramjcrj As Object, ByVal ukazatel As Object)
        ' Same ordering as above: key as text, then fields 1 and 2 numerically.
        prfcasj = DLLTOOLS.ClassArrays.raditPole2d(prfcasj, "0;1;2", "C;N;N", "A;A;A", LblUkN)
        Dim iradky As Object, ilok As Object, radaprv As Object, ipol As Object, ipocet As Object, iradek As Object
        Dim oblast As Object, stanice As Object
        Dim vysledek As Object
        radaprv = ""
        iradek = 0
        ipol = -1
        Dim grafarr(,) As Object = New Object(8, -1) {}
        For iradky = 0 To UBound(prfcasj, 2)
            If prfcasj(0, iradky) <> radaprv Then
                iradek = 0
                radaprv = prfcasj(0, iradky)
            End If
            iradek = iradek + 1
            ipocet = iradek
            If paramcrdt = "Y" Then
                ' Only the two-part label is built here, and krok is not consulted.
                ipocet = Format(prfcasj(2, iradky), "00") & "." & prfcasj(1, iradky)
            End If
            For stanice = 0 To 5
                If Mid(paramjcrj, stanice + 1, 1) = "Y" Then
                    ipol = ipol + 1
                    If ipol > UBound(grafarr, 2) Then
                        ReDim Preserve grafarr(8, ipol + 1000)
                    End If

                    ' Position 5 (field 12) is labeled as concentration in mg/l. Positions 0 to 4
                    ' are labeled as amounts in tonnes and take grukJCRVarr(7) to (11).
                    If stanice = 5 Then
                        grafarr(0, ipol) = grafJCRJ
                        grafarr(4, ipol) = grukJCRJ
                        grafarr(8, ipol) = "koncentrace, mg/l"
                    Else
                        grafarr(0, ipol) = grafJCRV
                        grafarr(4, ipol) = grukJCRVarr(stanice + 7)
                        grafarr(8, ipol) = "množství, t"
                    End If

                    grafarr(1, ipol) = prfcasj(0, iradky)
                    grafarr(2, ipol) = ukazatel
                    grafarr(3, ipol) = typobdR
                    grafarr(5, ipol) = iradek
                    grafarr(6, ipol) = ipocet
                    If IsNumeric(prfcasj(stanice + 7, iradky)) Then
                        grafarr(7, ipol) = Format(CDbl(prfcasj(stanice + 7, iradky)), "0.000")
                    Else
                        grafarr(7, ipol) = ""
                    End If
                End If
            Next stanice
            ' Same batching as in CasoveRadyMnozstvi, appending to souborgrafjprf(0).
            If ipol >= 10000 Or iradky = UBound(prfcasj, 2) Then
                ReDim Preserve grafarr(8, ipol)
                vysledek = DLLTOOLS.ClassIO.zapsatSoubor(grafarr, souborgrafjprf(0), True, odd, "ALL", "", Nothing)
                If vysledek = -1 Then
                    Err.Raise(75)
                End If
                ReDim grafarr(8, -1)
                ipol = -1
            End If
            If iradky / 1000 = Math.Round(iradky / 1000) Then LblUkN.Text = iradky
        Next iradky
        LblUkN.Text = iradky
    End Sub
End Class
