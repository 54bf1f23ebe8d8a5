' Shared, late-bound helpers for comparing mixed numeric or text values, for rounding that keeps
' tiny values from becoming zero, for linear interpolation over one segment or over a
' two-dimensional table, and for converting between volumes and average flows per time step.
' interpolovatt chooses a pair of table rows and passes them to interpolovat, which does the
' arithmetic and handles the ends. The month conversions read the shared dnyvmesici array, whose
' February always has 28 days.
Option Explicit On
Imports System.Math

Public Class ClassMath
    ''' <summary>
    ''' The array is indexed from 0 for January, so callers pass the month minus one. The string
    ''' entries become numbers through late binding when they are multiplied.
    ''' </summary>
    Public Shared dnyvmesici = Split("31;28;31;30;31;30;31;31;30;31;30;31", ";")
    Public Shared nazvymesicu = Split("leden;únor;březen;duben;květen;červen;červenec;srpen;září;říjen;listopad;prosinec", ";")
    Public Shared rkodymesicu = Split("I;II;III;IV;V;VI;VII;VIII;IX;X;XI;XII", ";")


    ''' <summary>
    ''' When both inputs are numeric, the Val results are compared and returned, so "5" against "12"
    ''' gives 12. On a tie the second argument is returned.
    ''' </summary>
    Public Shared Function maxHodnota(ByVal hodnota1, ByVal hodnota2)
        If IsNumeric(hodnota1) And IsNumeric(hodnota2) Then
            hodnota1 = Val(hodnota1)
            hodnota2 = Val(hodnota2)
            If hodnota1 > hodnota2 Then
                Return hodnota1
            Else
                Return hodnota2
            End If
        Else
            ' Mixed or text input falls back to string comparison, where an empty string never
            ' wins over a non-empty one.
            hodnota1 = CStr(hodnota1)
            hodnota2 = CStr(hodnota2)
            '>>PDL může být 0 nebo ""!!!
            If hodnota1 = "" Then Return hodnota2
            If hodnota2 = "" Then Return hodnota1
            If hodnota1 > hodnota2 Then
                Return hodnota1
            Else
                Return hodnota2
            End If
        End If
    End Function

    '****************************************************************************
    '                   Minimální hodnota
    '****************************************************************************
    Public Shared Function minHodnota(ByVal hodnota1, ByVal hodnota2)
        ' Same as maxHodnota but chooses the smaller value, with the same tie and empty-string
        ' behaviour.
        If IsNumeric(hodnota1) And IsNumeric(hodnota2) Then
            hodnota1 = Val(hodnota1)
            hodnota2 = Val(hodnota2)
            If hodnota1 < hodnota2 Then
                Return hodnota1
            Else
                Return hodnota2
            End If
        Else
            hodnota1 = CStr(hodnota1)
            hodnota2 = CStr(hodnota2)
            '>>PDL může být 0 nebo ""!!!
            If hodnota1 = "" Then Return hodnota2
            If hodnota2 = "" Then Return hodnota1
            If hodnota1 < hodnota2 Then
                Return hodnota1
            Else
                Return hodnota2
            End If
        End If
    End Function

    '****************************************************************************
    '                        Zaokr-hodnota
    '****************************************************************************
    'hodnota - čislo ke zaokrouhlení na počet desetinných míst desmista
    'vrací zaokrouhlenou hodnotu
    Public Shared Function zaokrouhlit(ByVal hodnota, ByVal desmista)
        ' Non-numeric input is returned unchanged.
        If IsNumeric(hodnota) Then
            'pokud zadáme do hodnota např.x=0.009
            If hodnota <> 0 And Round(hodnota, desmista, MidpointRounding.AwayFromZero) = 0 Then
                desmista = CInt(Abs(Int(Log10(Abs(hodnota)))))
                ' Math.Round accepts at most 15 decimal places for a Double, so the count derived
                ' from very small values is capped.
                If desmista > 15 Then desmista = 15
            End If

            Return Round(hodnota, desmista, MidpointRounding.AwayFromZero)
        Else
            Return hodnota
        End If
    End Function

    '*******************************************************************************
    '                Lineární interpolace
    '*******************************************************************************
    'vrací interpolované y_ pro zadané x_ v mezích X1 až X2, kde následuje => X1<x<X2
    Public Shared Function interpolovat(ByVal x1 As Double, ByVal x2 As Double, ByVal y1 As Double, ByVal y2 As Double, ByVal x As Double, ByVal extrapolovatpodx1 As Boolean, ByVal extrapolovatnadx2 As Boolean)
        Dim hodnotaV
        hodnotaV = 0
        ' The x1 test runs first, so when x1 equals x2 and x matches them, y1 is returned. With
        ' extrapolation off, an x outside the segment is clamped to the nearer end's y.
        If (x = x1) Or (extrapolovatpodx1 = False And x < x1) Then hodnotaV = y1 : Return hodnotaV
        If (x = x2) Or (extrapolovatnadx2 = False And x > x2) Then hodnotaV = y2 : Return hodnotaV

        ' This point is reached only when x lies off the segment and extrapolation is allowed on
        ' that side. A zero-width segment then gives the mean of y1 and y2 instead of dividing by
        ' zero.
        If (x2 = x1) Then
            hodnotaV = (y1 + y2) / 2
        Else
            ' Example: x1=0, x2=10, y1=2, y2=6 and x=5 give 2+5*4/10=4. With x=15 and
            ' extrapolation above allowed, the result is 8.
            hodnotaV = y1 + (x - x1) * (y2 - y1) / (x2 - x1)
        End If
        Return hodnotaV
    End Function
    '*******************************************************************************
    'provést hledání čísla v prvním sloupci. Nalezne jeho index, spojí s y druhyho.
    'u PDL je v tabulce vzestupně, v TV sestupně - závisí na funkci
    'vrací interpolované y pro zadané x v mezích X1 až X2,  => X1<x<X2
    'idxcolx -> index columny kde máme hodnoty x - CASOVYKROK,   idxcoly -> index columny kde máme vracené hodnoty
    Public Shared Function interpolovatt(ByVal tabulka As Array, ByVal idxcolx As Integer, ByVal idxcoly As Integer, ByVal x As Double, ByVal extrapolovatpodx1 As Boolean, ByVal extrapolovatnadx2 As Boolean)
        ' The first index of tabulka is the column and the second is the row. With fewer than two
        ' rows the loop is skipped and the string "ERR" is returned.
        Dim hodnota As Object = "ERR"
        If UBound(tabulka, 2) >= 1 Then
            For i As Object = 0 To UBound(tabulka, 2) - 1
                Dim RadX1 = tabulka(idxcolx, i)
                Dim RadY1 = tabulka(idxcoly, i)
                Dim RadX2 = tabulka(idxcolx, i + 1)
                Dim RadY2 = tabulka(idxcoly, i + 1)

                ' The first segment serves an x below the first row. Otherwise the first segment
                ' whose x range contains x is taken, and the last segment catches anything left
                ' over, so an x past the end is extrapolated or clamped on the last pair.
                If (i = 0 And x < RadX1) Or (x >= RadX1 And x <= RadX2) Or i = UBound(tabulka, 2) - 1 Then
                    ' For repeated x values, the scan widens RadY1 to the smallest and RadY2 to
                    ' the largest y among the following rows with the same x, and stops at the
                    ' first different x. Example: rows (1,3),(1,5),(1,7) with x=1 give RadY1=3 and
                    ' RadY2=7, and the call returns 3.
                    If RadX1 = RadX2 Then
                        For j As Object = i + 2 To UBound(tabulka, 2)
                            If tabulka(idxcolx, j) = RadX1 And tabulka(idxcoly, j) < RadY1 Then
                                RadY1 = tabulka(idxcoly, j)
                            ElseIf tabulka(idxcolx, j) = RadX1 And tabulka(idxcoly, j) > RadY2 Then
                                RadY2 = tabulka(idxcoly, j)
                            ElseIf tabulka(idxcolx, j) <> RadX1 Then
                                Exit For
                            End If
                        Next
                    End If

                    ' The loop stops after the first chosen segment; interpolovat applies the
                    ' extrapolation flags.
                    hodnota = interpolovat(RadX1, RadX2, RadY1, RadY2, x, extrapolovatpodx1, extrapolovatnadx2)
                    Exit For
                End If
            Next
        End If
        Return hodnota

    End Function

    '******************************************************************************************************************************************************
    '                                                        Přepočty
    '******************************************************************************************************************************************************

    '--------------------------------------------------------------------------------------------------------------------	
    '       Přepočet
    '--------------------------------------------------------------------------------------------------------------------
    'převést objem m3na konkrétní prutok/pro stanovený konstantní časový krok
    Public Shared Function ObjemNaPrutok(ByVal objem As Double, ByVal nasobek As Double, ByVal mesic As Integer, ByVal krok As String)
        Dim prutok As Object
        ' Seconds per step: a month's day count times 86400, or 86400 for "D". Any other code,
        ' including "M" with a month outside 1-12, falls through to one hour. Example: 2678400 in
        ' January with nasobek 1 gives 1.
        If krok = "M" And (mesic >= 1 And mesic <= 12) Then
            prutok = objem * nasobek / (dnyvmesici(mesic - 1) * 24 * 3600)
        ElseIf krok = "D" Then
            prutok = objem * nasobek / (24 * 3600)
        Else
            prutok = objem * nasobek / (3600)
        End If
        Return prutok
    End Function
    '-----------------------------------------------------------------------------------------------------------------------------	
    'převést konkrétní prutok pro stanovený konstantní časový krok na objem m3 
    Public Shared Function PrutokNaObjem(ByVal prutok As Double, ByVal nasobek As Double, ByVal mesic As Integer, ByVal krok As String)
        Dim objem As Object
        If krok = "M" And (mesic >= 1 And mesic <= 12) Then
            ' Inverse of ObjemNaPrutok with the same step rules, so feeding its result back with
            ' the same arguments returns the original volume.
            objem = prutok * (dnyvmesici(mesic - 1) * 24 * 3600) / nasobek
        ElseIf krok = "D" Then
            objem = prutok * (24 * 3600) / nasobek
        Else
            objem = prutok * (3600) / nasobek
        End If
        Return objem
    End Function
    '-----------------------------------------------------------------------------------------------------------------------------	
    'převést průměrný prutok v daném měsíci na průměrný prutok v dalším měsíci
    Public Shared Function PrutokNaPrutok(ByVal prutok As Double, ByVal mesic As Integer, ByVal nasledujicimesic As Integer, ByVal krok As String)
        Dim objem As Object

        ' A monthly average flow is rescaled so that the same volume is spread over the next
        ' month's days: 1.0 from January to February gives 31/28 ≈ 1.107. Both months must be in
        ' 1-12, or the array index fails.
        If krok = "M" Then
            'prutok je MĚSÍČNÍ PRŮMĚR
            objem = prutok * dnyvmesici(mesic - 1) / dnyvmesici(nasledujicimesic - 1)
        Else
            ' Steps other than "M" return the flow unchanged.
            objem = prutok
        End If
        Return objem
    End Function


End Class
