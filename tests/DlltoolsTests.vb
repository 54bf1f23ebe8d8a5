Imports System.IO
Imports Xunit
Imports DLLTOOLS

' The DLLTOOLS rules that the programs' jobs rest on: task table I/O, array sort and filter, maths, progress.
Public Class DlltoolsTests
    ''' <summary>
    ''' Each call writes a fresh table into a new folder: a header and four rows mixing a decimal
    ''' comma, a decimal point, the non-number "abc" and empty values.
    ''' </summary>
    Private Shared Function TableFile() As String
        Dim f = Path.Combine(NewFolder(), "tab.txt")
        File.WriteAllText(f, "ID;POZN;HODNOTA;DATUM" & vbLf & "A;první;1,5;01.02.2020" & vbLf & "B;;2.25;03.04.2021" & vbLf &
                          "C;x;abc;05.06.2022" & vbLf & "D;y;;" & vbLf)
        Return f
    End Function

    <Fact>
    Public Sub TableReadAndWriteRoundTrip()
        Dim f = TableFile()
        ' Columns are matched by header name; a name not in the file stays empty; a row whose N value is not a number is left out.
        Dim t = ClassIO.nacistSoubor(f, "ID;DATUM;HODNOTA;CHYBI", "C;D;N;C", ";", -1, Nothing)
        ' The array is indexed column first, row second. Row C drops out for "abc", so rows A, B
        ' and D remain and the last row index is 2.
        Assert.Equal(2, UBound(t, 2))
        Assert.Equal(New Date(2020, 2, 1), t(1, 0))
        ' "1,5" and "2.25" both read as numbers.
        Assert.Equal(1.5, t(2, 0))
        Assert.Equal(2.25, t(2, 1))
        Assert.Equal("D", t(0, 2))
        Assert.Null(t(3, 0))

        Dim out = Path.Combine(Path.GetDirectoryName(f), "out.txt")
        ' The first call writes the header and every column. The appends give column lists, so
        ' "2;0" writes HODNOTA then ID. The test expects the append of column 3 alone, whose
        ' values are all empty, to add no lines.
        ClassIO.zapsatSoubor(t, out, False, ";", "ALL", "ID;DATUM;HODNOTA;CHYBI", Nothing)
        ClassIO.zapsatSoubor(t, out, True, ";", "2;0", "", Nothing)
        ClassIO.zapsatSoubor(t, out, True, ";", "3", "", Nothing)
        ' Dates come back as dd.MM.yyyy and 2.25 is written with a decimal comma as "2,25".
        Assert.Equal({"ID;DATUM;HODNOTA;CHYBI", "A;01.02.2020;1,5;", "B;03.04.2021;2,25;", "D;;;", "1,5;A", "2,25;B", ";D"}, File.ReadAllLines(out))
        ' The file has seven lines but counts as six records, so the header is not counted.
        Assert.Equal(6, ClassIO.pocetZaznamu(out))

        ' A MID file has no header: its one line is its one row.
        Dim mid = Path.Combine(Path.GetDirectoryName(f), "body.mid")
        File.WriteAllText(mid, "A" & vbTab & "x" & vbLf)
        t = ClassIO.nacistSoubor(mid, "", "C", ";", -1, Nothing)
        Assert.Equal(0, UBound(t, 2))
        Assert.Equal("A", t(0, 0))
    End Sub

    <Fact>
    Public Sub TableReadFilters()
        Dim f = TableFile()
        ' The two conditions join as all-must-hold. HODNOTA in 1,5 or 2,25 keeps A and B, and ID
        ' in B or D keeps B and D, so only B is left.
        Dim t = ClassIO.nacistSouborF(f, "ID;HODNOTA", "C;N", ";", -1, "1:1,5:2,25;0:B:D", "", Nothing)
        Assert.Equal(0, UBound(t, 2))
        Assert.Equal("B", t(0, 0))
        t = ClassIO.nacistSouborF(f, "ID;HODNOTA", "C;N", ";", -1, "R1", "1", Nothing)
        Assert.Equal(0, UBound(t, 2))
        Assert.Equal("A", t(0, 0))
        Assert.Null(t(1, 0))
        ' A missing file yields an empty array rather than an error.
        Assert.Equal(-1, UBound(ClassIO.nacistSoubor(f & ".chybi", "ID", "C", ";", -1, Nothing)))
    End Sub

    <Fact>
    Public Sub ArraysSortAndFilter()
        Dim p(,) As Object = {{"b", "a", "b", "a", "c"}, {"9", "10", "10", "2", "5"}}
        ' In the "a" rows, column 1 is sorted as numbers descending, so 10 comes before 2,
        ' although "2" sorts after "10" as text.
        Dim s = ClassArrays.raditPole2d(p, "0;1", "C;N", "A;D", Nothing)
        Assert.Equal({"a", "a", "b", "b", "c"}, Enumerable.Range(0, 5).Select(Function(i) s(0, i)))
        Assert.Equal({"10", "2", "10", "9", "5"}, Enumerable.Range(0, 5).Select(Function(i) s(1, i)))

        Dim f = ClassArrays.filtrovatPole2d(p, "0;1", "b;#NOTNULL#", Nothing)
        Assert.Equal(1, UBound(f, 2))
        Assert.Equal("10", f(1, 1))
        p(1, 4) = ""
        f = ClassArrays.filtrovatPole2d(p, "1", "#ISNULL#", Nothing)
        Assert.Equal(0, UBound(f, 2))
        Assert.Equal("c", f(0, 0))
    End Sub

    <Fact>
    Public Sub MathRules()
        ' Here 2 + 2.5/10 × 4 = 3. Below the range, False clamps to y1 = 2, while True
        ' extrapolates to 2 − 0.5 × 4 = 0.
        Assert.Equal(3.0, ClassMath.interpolovat(0, 10, 2, 6, 2.5, False, False))
        Assert.Equal(2.0, ClassMath.interpolovat(0, 10, 2, 6, -5, False, False))
        Assert.Equal(0.0, ClassMath.interpolovat(0, 10, 2, 6, -5, True, False))
        Assert.Equal(10.0, ClassMath.interpolovat(0, 10, 2, 6, 20, False, True))
        ' With equal x values the test expects 4, the mean of 2 and 6.
        Assert.Equal(4.0, ClassMath.interpolovat(5, 5, 2, 6, 7, True, True))
        Dim t(,) As Object = {{0.0, 10.0, 10.0, 20.0}, {0.0, 5.0, 1.0, 10.0}}
        ' At the repeated x = 10, x = 15 takes the segment from (10, 1) to (20, 10), giving 1 +
        ' 0.5 × 9 = 5.5. The value −10 extrapolates the first slope of 0.5.
        Assert.Equal(2.5, ClassMath.interpolovatt(t, 0, 1, 5, True, True))
        Assert.Equal(5.5, ClassMath.interpolovatt(t, 0, 1, 15, True, True))
        Assert.Equal(-5.0, ClassMath.interpolovatt(t, 0, 1, -10, True, True))
        Assert.Equal(10.0, ClassMath.interpolovatt(t, 0, 1, 30, True, False))
        Assert.Equal("ERR", ClassMath.interpolovatt(New Object(1, 0) {}, 0, 1, 1, True, True))

        ' 2.5 rounds up to 3, and a non-number comes back unchanged.
        Assert.Equal(3.0, ClassMath.zaokrouhlit(2.5, 0))
        Assert.Equal(0.005, ClassMath.zaokrouhlit(0.0046, 2))
        Assert.Equal("abc", ClassMath.zaokrouhlit("abc", 2))
        ' Numeric strings compare as numbers. An empty value yields the other one, and plain text
        ' compares as text.
        Assert.Equal(10.0, ClassMath.maxHodnota("10", "9"))
        Assert.Equal(9.0, ClassMath.minHodnota("10", "9"))
        Assert.Equal("x", ClassMath.minHodnota("", "x"))
        Assert.Equal("b", ClassMath.maxHodnota("a", "b"))

        ' 2678400 is 31 × 86400 seconds, and 86400 is one day.
        Assert.Equal(2678400.0, ClassMath.PrutokNaObjem(1, 1, 1, "M"))
        Assert.Equal(86400.0, ClassMath.PrutokNaObjem(1, 1, 0, "D"))
        Assert.Equal(1800.0, ClassMath.PrutokNaObjem(1, 2, 13, "M"))
        ' 2419200 is 28 × 86400 seconds.
        Assert.Equal(1.0, ClassMath.ObjemNaPrutok(2419200, 1, 2, "M"))
        Assert.Equal(31.0 / 30.0, ClassMath.PrutokNaPrutok(1, 1, 4, "M"))
    End Sub

    <Fact>
    Public Sub ProgressPhases()
        Dim bar As New ProgressBar, lbl As New Label, lblt As New Label
        Dim log = Path.Combine(NewFolder(), "x.log")
        Dim progress = Function(faze As String, proc As Double)
                           ClassProgress.zpracProgress(faze, proc, "krok", bar, lbl, lblt, log, Now, "PRG")
                           Return lblt.Text
                       End Function
        ' Phase 3 of 4 at 20 % gives (2 + 0.2) / 4 = 55 %. Phase 2 of 4 at 50 % gives 37.5, shown
        ' as 38.
        Assert.Contains("zpracováno: 55 %, probíhá fáze výpočtu: 3/4", progress("3/4", 20))
        Assert.Equal(55, bar.Value)
        Assert.Contains("zpracováno: 38 %", progress("2/4", 50))
        ' A phase above the count becomes the last phase. Unreadable phases become 1/1, showing
        ' the percentage as given.
        Assert.Contains("zpracováno: 75 %, probíhá fáze výpočtu: 4/4", progress("5/4", 0))
        Assert.Contains("zpracováno: 30 %, probíhá fáze výpočtu: 1/1", progress("x/4", 30))
        Assert.Contains("zpracováno: 40 %, probíhá fáze výpočtu: 1/1", progress("0", 40))
        ' Phases compare as numbers: 9 of 10 is not cut to 10 of 10.
        Assert.Contains("zpracováno: 80 %, probíhá fáze výpočtu: 9/10", progress("9/10", 0))
        ' Minutes are cut, not rounded: 7190 s is 1:59, not 1:60.
        ClassProgress.zpracProgress("1/1", 50, "krok", bar, lbl, lblt, log, Now.AddSeconds(-7190), "PRG")
        Assert.StartsWith("čas zpracování: 1:59 hod,", lblt.Text)
        Assert.Equal("PRG - probíhá: krok...", lbl.Text)
        ' Each of the seven calls logs one line.
        Assert.Equal(7, File.ReadAllLines(log).Count(Function(l) l.EndsWith(" PRG: krok")))
    End Sub
End Class
