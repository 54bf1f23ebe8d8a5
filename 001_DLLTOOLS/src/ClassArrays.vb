' Sorts and filters two-dimensional tables where the first index is the column and the second is
' the row. Sorting never moves data until the end. It permutes a list of row indices, one key at a
' time, and each key sorts only within runs of rows that agree on all earlier keys. Filtering
' packs matching rows into a same-sized array and then trims it. Both functions report progress
' through the optional late-bound ukazatel by setting its Text.
Option Explicit On
Imports System
Imports System.Math
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Public Class ClassArrays

    ''' <summary>
    ''' sloupce, typy and smer are parallel semicolon lists with one entry per key: type N sorts as
    ''' numbers, D as dates, anything else by raw value, and direction D means descending.
    ''' </summary>
    Public Shared Function raditPole2d(ByVal pole As System.Array, ByVal sloupce As String, ByVal typy As String, ByVal smer As String, ByRef ukazatel As Object)

        '########################################################################################################
        '##################### prerovna jednorozmerne pole multidimensional array ###############################
        '########################################################################################################

        '########################### prerova pole jedno nebo vice rozmerne ######################################
        '####### na vstupu puvodni pole set s rozmery 1d-2d, string se jmeny sloupcu k prerovnani, typy #########
        '####### sloupcu oddeleny stredinky, smer prerovnani oddeleny stredniky, asc/desc, ukazatel na text ######
        '####### na vystupu prerovnane pole #################

        If sloupce = "" Or UBound(pole, 2) = 0 Then Return pole

        Dim sloupceRazeni() As String
        Dim typyRazeni() As String
        Dim smerRazeni() As String
        sloupceRazeni = Split(sloupce, ";")
        typyRazeni = Split(UCase(typy), ";")
        smerRazeni = Split(UCase(smer), ";")

        ' Pomocne starts as 0..n and becomes the final row order, permuted in place by each key.
        Dim Pomocne() As Object
        ReDim Pomocne(UBound(pole, 2))
        For i As Object = 0 To UBound(pole, 2) Step 1
            Pomocne(i) = i
        Next i

        For i As Object = 0 To UBound(sloupceRazeni) Step 1

            If Not ukazatel Is Nothing Then
                ukazatel.Text = "[s:" & i & "/" & UBound(sloupceRazeni) & "]"
            End If

            ' tridene holds keys in the current Pomocne order, so position w pairs with Pomocne(w)
            ' for the parallel Array.Sort.
            Dim tridene(UBound(Pomocne)) As Object

            For w As Object = 0 To UBound(pole, 2) Step 1
                If typyRazeni(i) = "N" Then
                    ' Dots become commas before CDbl, so "3.5" parses where the comma is the
                    ' decimal separator.
                    tridene(w) = CDbl(Replace(pole(sloupceRazeni(i), Pomocne(w)), ".", ","))
                ElseIf typyRazeni(i) = "D" Then
                    tridene(w) = CDate(pole(sloupceRazeni(i), Pomocne(w)))
                Else
                    tridene(w) = pole(sloupceRazeni(i), Pomocne(w))
                End If
            Next w

            Dim pocatek As Object = 0
opak:
            Dim pocet As Object = 0

            ' Counts the run from pocatek whose rows equal its first row on every earlier key,
            ' compared as raw values. For the first key no comparison runs, so the run is the
            ' whole table. GoTo kon ends the run at the first mismatch, which relies on earlier
            ' passes having made equal rows adjacent.
            For w As Object = pocatek To UBound(Pomocne) Step 1
                For ww As Object = 0 To i - 1 Step 1
                    If pole(sloupceRazeni(ww), Pomocne(w)) <> pole(sloupceRazeni(ww), Pomocne(pocatek)) Then
                        GoTo kon
                    End If
                Next ww
                pocet = pocet + 1
            Next w

kon:

            Array.Sort(tridene, Pomocne, pocatek, pocet)

            ' Descending reverses the ascending run, which also reverses the order of tied rows.
            If smerRazeni(i) = "D" Then Array.Reverse(Pomocne, pocatek, pocet)

            pocatek = pocatek + pocet
            ' A final run of one row needs no sort: with 5 rows and runs of 2, 2 and 1, pocatek
            ' goes 0, 2, 4 and stops.
            If pocatek < UBound(Pomocne) Then GoTo opak
        Next i

        '################ prerovna pole dle ruznych smeru ####################

        Dim vysledek(UBound(pole, 1), UBound(pole, 2))

        For i As Object = 0 To UBound(pole, 2) Step 1
            For ii As Object = 0 To UBound(pole, 1) Step 1
                ' Result row i is source row Pomocne(i), with all columns copied.
                vysledek(ii, i) = pole(ii, Pomocne(i))
            Next ii
        Next i

        Return vysledek


    End Function

    ''' <summary>
    ''' hodnoty gives one value per column in sloupce, and a row is kept only if every column
    ''' passes.
    ''' </summary>
    Public Shared Function filtrovatPole2d(ByVal pole As System.Array, ByVal sloupce As String, ByVal hodnoty As String, ByRef ukazatel As Object)


        '########################################################################################################
        '##################### vyfiltruje jednorozmerne pole multidimensional array #############################
        '########################################################################################################

        '########################### vyfiltruje pole jedno nebo vice rozmerne ###################################
        '####### na vstupu puvodni pole set s rozmery 1d-2d, string se jmeny sloupcu k filtrovani, hodnoty #######
        '####### bez viceho textu #################
        '####### na vystupu vyfiltrovane pole #################

        If sloupce = "" Then Return pole

        Dim vysledek(UBound(pole, 1), UBound(pole, 2))
        Dim radekVysledek As Integer
        radekVysledek = -1
        Dim sloupceArray As String()
        sloupceArray = Split(sloupce, ";")
        Dim hodnotyArray = Split(hodnoty, ";")

        Dim i As Object
        For i = 0 To UBound(pole, 2) Step 1
            For ii As Object = 0 To UBound(sloupceArray) Step 1
                ' And binds tighter than Or, so this rejects empty cells under #NOTNULL# and
                ' non-empty cells under #ISNULL#.
                If hodnotyArray(ii) = "#NOTNULL#" And CStr(pole(sloupceArray(ii), i)) = "" _
                        Or hodnotyArray(ii) = "#ISNULL#" And CStr(pole(sloupceArray(ii), i)) <> "" Then
                    GoTo neprijmout
                End If
                ' Any other value must match the cell's string form exactly.
                If hodnotyArray(ii) <> "#NOTNULL#" And hodnotyArray(ii) <> "#ISNULL#" _
                    And CStr(pole(sloupceArray(ii), i)) <> CStr(hodnotyArray(ii)) Then
                    GoTo neprijmout ' nesoulad radek neni spravny
                End If
            Next ii

            ' Kept rows are packed from index 0 in source order.
            radekVysledek = radekVysledek + 1
            For ii As Object = 0 To UBound(pole, 1) Step 1
                vysledek(ii, radekVysledek) = pole(ii, i)
            Next ii

neprijmout: ' konec kontroly radku

            If Not ukazatel Is Nothing Then
                ' Updates only on rows 0, 10000, 20000 and so on.
                If i / 10000 = Math.Round(i / 10000) Then ukazatel.Text = "[f:" & i & "]"
            End If

        Next i

        ' After the loop i is one past the last row, so this shows the number of rows scanned.
        If Not ukazatel Is Nothing Then ukazatel.Text = "[f:" & i & "]"

        ' Trims the row dimension to the kept rows, leaving an upper bound of -1 when none
        ' matched.
        ReDim Preserve vysledek(UBound(vysledek, 1), radekVysledek)

        Return vysledek
    End Function


End Class
