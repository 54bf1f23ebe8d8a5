Imports System.IO
Imports Xunit

''' <summary>
''' Runs PRGSTATG.exe in N mode on small generated tasks and checks the rows it writes to its graph
''' files. Statg writes each given table under the header that Cfg's FILE line gives it, builds the
''' argument list, runs the exe and fails if uloha.err appears. Statg then returns the chosen output
''' file without its header row. Radek builds prfvscas rows for the tests that need them. Each test
''' names the option positions it turns on and asserts the resulting rows.
''' </summary>
Public Class PrgstatgTests
    ''' <summary>
    ''' Each FILE line reads code#file name#header#types#description; Statg takes the file name and
    ''' the header from it.
    ''' </summary>
    Public Const Cfg As String =
        "SEPARATOR#;" & vbLf & "FILE#@LOG#uloha.log" & vbLf & "FILE#@ERR#uloha.err" & vbLf & "FILE#@MSG#uloha.msg" & vbLf &
        "FILE#PRFVSCAS#prfvscas.txt#ID;ROK;MESIC;DEN;HODINA;QMNE;PPPO;PRIT;ODTO;MZAS;VYPA;ODPR;VYPR;LODB;LVYP;ACEL;AODP;AODZ;AVYP;AVPR;JEPR;JEOD;VEL;C23;HLADINA;SNM;ZOM;C27;PRZ;PRZN;HLG;C31;DHQ;SN;ZO;HNAS;HNAZ;HNAO;HNAN#C;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;N;C;C;N;N;N;N;N;N;N;N;N#Časové řady profilů" & vbLf &
        "FILE#NADRZ#nadrz.txt#ID;NAZEV;KOD;SN;ZO#C;C;C;N;N#Nádrže" & vbLf &
        "FILE#NACHAR#nachar.txt#ID;KOTA;OBJEM;C3;OZN#C;N;N;N;C#Charakteristiky nádrží" & vbLf &
        "FILE#PRFJEV#prfjev.txt#ID;NAZEV;IDV;TOK;C4;C5;C6;C7;KM;C9;C10;C11;C12;PVS;PORADI#C;C;C;C;C;C;C;C;N;C;C;C;C;C;C#Profily jevů" & vbLf &
        "FILE#PRFCASJ#prfcasj.txt#ID;ROK;MESIC;DEN;HODINA;C5;C6;LVSTL;LVSTX;LZTRL;LZTRX;LODTM;LODTK#C;N;N;N;N;N;N;N;N;N;N;N;N#Časové řady jakosti profilů" & vbLf &
        "FILE#PRFJEVAG#prfjevag.txt#ID;AGR;M01;M02;M03;M04;M05;M06;M07;M08;M09;M10;M11;M12;ROK#C;C;N;N;N;N;N;N;N;N;N;N;N;N;N#Agregace profilů jevů" & vbLf &
        "FILE#PRFJEVHLG#prfjevhlg.txt#ID;QA;Q364D;Q355D;Q330D;Q300D;Q270D;Q240D;Q210D;Q180D;Q150D;Q120D;Q90D;Q60D;Q30D#C;N;N;N;N;N;N;N;N;N;N;N;N;N;N#Charakteristiky Q profilů" & vbLf &
        "FILE#GRAFPRF#grafprf.txt#GRAF;ID;OBDOBI;RADA;X;XTEXT;HODNOTA;POPIS#C;C;C;C;C;C;N;C#Grafy profilů" & vbLf &
        "FILE#GRAFJPRF#grafjprf.txt#GRAF;ID;UKAZATEL;OBDOBI;RADA;X;XTEXT;HODNOTA;POPIS#C;C;C;C;C;C;C;N;C#Grafy jakosti v profilech" & vbLf &
        "FILE#GRAFJTOK#grafjtok.txt#GRAF;TOK;UKAZATEL;OBDOBI;RADA;KM;ID;HODNOTA;POPIS#C;C;C;C;C;N;C;N;C#Grafy podélných profilů jakosti" & vbLf &
        "FILE#GRAFTOK#graftok.txt#GRAF;TOK;OBDOBI;RADA;KM;ID;HODNOTA;POPIS#C;C;C;C;N;C;N;C#Grafy podélných profilů ovlivnění" & vbLf

    ''' <summary>Runs PRGSTATG in N mode on a task holding the given tables (name, rows, ...). opts sets
    ''' arguments by position ("5=YY..."), the others are N. Returns the rows of the output file.</summary>
    Private Shared Function Statg(ByVal opts As String, ByVal vystup As String, ByVal ParamArray tabulky() As String) As String()
        Dim task = NewFolder()
        For t = 0 To tabulky.Length - 1 Step 2
            Dim kod = "FILE#" & tabulky(t).ToUpper() & "#"
            ' Splitting on # gives the file name at index 2 and the header at index 3. The
            ' trailing # in kod stops FILE#PRFJEV# from matching the PRFJEVAG line. First throws
            ' if no line matches.
            Dim popis = Cfg.Split(CChar(vbLf)).First(Function(l) l.StartsWith(kod)).Split("#"c)
            File.WriteAllText(Path.Combine(task, popis(2)), popis(3) & vbLf & tabulky(t + 1))
        Next
        ' Twenty arguments: the task folder, two N flags, then seventeen N options.
        Dim args = {task, "N", "N"}.Concat(Enumerable.Repeat("N", 17)).ToArray()
        ' Positions are 1-based, so "8=YC" puts YC into args(7). A value may hold several letters.
        For Each o In opts.Split(" "c)
            args(CInt(o.Split("="c)(0)) - 1) = o.Split("="c)(1)
        Next
        Run(AppFolder(Cfg), "PRGSTATG.exe", args)
        Assert.False(File.Exists(Path.Combine(task, "uloha.err")))
        ' Skip(1) drops the header row, so rows(0) is the first data row.
        Return File.ReadAllLines(Path.Combine(task, vystup & ".txt")).Skip(1).ToArray()
    End Function

    ''' <summary>A prfvscas row of profile id in month m; "column=value" pairs set the other columns.</summary>
    Private Shared Function Radek(ByVal id As String, ByVal m As Integer, ByVal ParamArray sl() As String) As String
        ' Thirty-nine cells match the prfvscas header: 5 is QMNE, 22 VEL, 24 HLADINA, 30 HLG, 32
        ' DHQ and 35 to 38 HNAS to HNAN.
        Dim r = Enumerable.Repeat("", 39).ToArray()
        r(0) = id : r(1) = "2020" : r(2) = m.ToString() : r(28) = "N" : r(29) = "N"
        ' HLG and the four HNA columns default to -1 unless a pair overrides them.
        For Each c In {30, 35, 36, 37, 38} : r(c) = "-1" : Next
        For Each s In sl : r(CInt(s.Split("="c)(0))) = s.Split("="c)(1) : Next
        Return String.Join(";", r) & vbLf
    End Function

    <Fact>
    Public Sub CaryPrekroceniTakesTheSeasonOfEachProfile()
        ' A lies outside April to September, B within it; B's curve reads the Qa of prfjevhlg record 0.
        ' C has ten records, so 5 % lies above its first rank and is taken from ranks 1 and 2.
        Dim vs = ""
        For k = 1 To 14
            Dim q = (150 - 10 * k).ToString()
            ' For k from 1 to 14, k Mod 6 takes A through January to March and October to
            ' December, and B through months 4 to 9. B's flow falls from 140 to 10, and its HLG
            ' column is 0.
            vs &= Radek("A", {1, 2, 3, 10, 11, 12}(k Mod 6), "5=" & k, "7=" & k, "8=" & k) & Radek("B", 4 + k Mod 6, "5=" & q, "7=" & q, "8=" & q, "30=0")
            Dim c = (100 - 10 * k).ToString()
            ' C gets only ten rows, flows 90 down to 0.
            If k <= 10 Then vs &= Radek("C", 4 + k Mod 6, "5=" & c, "7=" & c, "8=" & c)
        Next
        ' Option 5 carries a fifteen-letter value. prfjevhlg gives B a QA of 55.
        Dim rows = Statg("5=YY" & New String("N"c, 13), "grafprf", "prfvscas", vs, "prfjevhlg", "B;55" & vbLf)
        Assert.Contains("PQ;B;L;MQP;5,000;5%;139,800;Q5%", rows)
        Assert.Contains("PQ;C;L;MQP;5,000;5%;91,800;Q5%", rows)
        Assert.Contains("PQ;B;L;Qa;5,000;5%;55,000;Qa", rows)
        Assert.DoesNotContain(rows, Function(r) r.StartsWith("PQ;A;L;"))
    End Sub

    <Fact>
    Public Sub HistogramsWriteTheMedianAndTheBands()
        ' Four months of A: levels 99, 100,5, 105,5 and 113 and DHQ values -130, -10, 10 and 130.
        ' The medians are the means of the middle pairs, (100,5 + 105,5) / 2 = 103 and (-10 + 10)
        ' / 2 = 0.
        Dim vs = Radek("A", 1, "24=99", "32=-130") & Radek("A", 2, "24=100,5", "32=-10") & Radek("A", 3, "24=105,5", "32=10") & Radek("A", 4, "24=113", "32=130")
        ' nachar gives A its AS level 100 and its AZ level 112.
        Dim rows = Statg("6=Y 7=Y", "grafprf", "prfvscas", vs, "nadrz", "A;Nádrž;K;1;2" & vbLf, "nachar", "A;100;1000;;AS" & vbLf & "A;112;3000;;AZ" & vbLf)
        Assert.Equal("HQDELTANA;A;R;MEDIAN;;;0,000;madián", rows(0))
        Assert.Equal("HQDELTANA;A;R;;25,000;1;1;méně než -100", rows(1))
        Assert.Equal("HQDELTANA;A;R;;25,000;1;12;více než 100", rows(12))
        Assert.Equal("HKOTANA;A;R;MEDIAN;;;103,000;madián", rows(13))
        Assert.Equal("HKOTANA;A;R;;50,000;2;1;100,000 až 101,000", rows(14))
        ' Twenty-six rows are two histograms of thirteen each: a median row and twelve band rows.
        Assert.Equal(26, rows.Length)
    End Sub

    <Fact>
    Public Sub PravdepodobnostniPoleHladinWritesLevelsAndLimits()
        Dim vs = ""
        ' Ten January records with levels 1 to 10.
        For k = 1 To 10 : vs &= Radek("A", 1, "24=" & k) : Next
        ' The last two expected rows carry the AS and AZ levels of nachar.
        Dim rows = Statg("8=YC", "grafprf", "prfvscas", vs, "nachar", "A;100;1000;;AS" & vbLf & "A;105;2000;;AZ" & vbLf)
        Assert.Equal({"PKOTANA;A;R;P10;1;leden;-1,000;", "PKOTANA;A;R;P20;1;leden;9,000;", "PKOTANA;A;R;P40;1;leden;7,000;",
                      "PKOTANA;A;R;P60;1;leden;5,000;", "PKOTANA;A;R;P80;1;leden;3,000;", "PKOTANA;A;R;P90;1;leden;2,000;",
                      "PKOTANA;A;R;P100;1;leden;1,000;", "PKOTANA;A;R;AS;1;I;100,000;", "PKOTANA;A;R;AZ;1;I;105,000;"}, rows)
    End Sub

    <Fact>
    Public Sub PravdepodobnostniPoleHladinInterpolatesFromThePreviousRow()
        ' 14 levels, 100/14 % apart: P10 falls between rows 1 and 2 (14,29 %, level 13), so it is
        ' 13 + (14,29 - 10) * (14 - 13) / (14,29 - 7,14) = 13,6.
        Dim vs = ""
        For k = 1 To 14 : vs &= Radek("A", 1, "24=" & k) : Next
        ' Without nachar, only the seven P rows are written, and the assert reads their value
        ' field.
        Dim rows = Statg("8=YN", "grafprf", "prfvscas", vs)
        Assert.Equal({"13,600", "12,200", "9,400", "6,600", "3,800", "2,400", "1,000"}, rows.Select(Function(r) r.Split(";"c)(6)))
    End Sub

    <Fact>
    Public Sub CasoveRadyMnozstviWriteTheChosenSeriesAndLevels()
        ' Two months of A, with QMNE 10 and 20, HLADINA 100 and 101 and HNAS 90 and 91.
        Dim vs = Radek("A", 1, "5=10", "24=100", "35=90") & Radek("A", 2, "5=20", "24=101", "35=91")
        ' Position 9 carries a multi-letter value; 17 and 19 are set apart from it.
        Dim rows = Statg("9=YY" & New String("N"c, 16) & " 17=Y 19=Y", "grafprf", "prfvscas", vs)
        Assert.Equal({"CVS;A;R;QMNE;1;01.2020;10,000;", "CVS;A;R;QMNE;2;02.2020;20,000;",
                      "CHN;A;R;HNA;1;01.2020;100,000;", "CHN;A;R;HNAS;1;01.2020;90,000;",
                      "CHN;A;R;HNA;2;02.2020;101,000;", "CHN;A;R;HNAS;2;02.2020;91,000;"}, rows)
    End Sub

    <Fact>
    Public Sub MesicniVyrobaEnergieKeepsEveryRecordOfEachGroup()
        ' The empty VEL cell of the third record of A's January is left out of the mean.
        Dim vs = Radek("A", 1, "22=10") & Radek("A", 1, "22=20") & Radek("A", 1) & Radek("A", 2, "22=30") & Radek("A", 2, "22=40") & Radek("B", 1, "22=50")
        ' Option 18 alone. Each month's group yields a mean, minimum and maximum row.
        Dim rows = Statg("18=Y", "grafprf", "prfvscas", vs)
        Assert.Equal({"MVEL;A;R;MVELPRUM;1;I;15,000;", "MVEL;A;R;MVELMIN;1;I;10,000;", "MVEL;A;R;MVELMAX;1;I;20,000;",
                      "MVEL;A;R;MVELPRUM;2;II;35,000;", "MVEL;A;R;MVELMIN;2;II;30,000;", "MVEL;A;R;MVELMAX;2;II;40,000;",
                      "MVEL;B;R;MVELPRUM;1;I;50,000;", "MVEL;B;R;MVELMIN;1;I;50,000;", "MVEL;B;R;MVELMAX;1;I;50,000;"}, rows)
    End Sub

    <Fact>
    Public Sub PodelneProfilyOvlivneniWritesMonthsYearAndSeason()
        ' Only the OVL row reaches the output: twelve months, R as the row's own 78, and L as the
        ' mean of April to September, (4+5+6+7+8+9) / 6 = 6,5. That makes fourteen rows.
        Dim rows = Statg("10=Y", "graftok", "prfjevag", "P1;CEL;9;9;9;9;9;9;9;9;9;9;9;9;99" & vbLf & "P1;OVL;1;2;3;4;5;6;7;8;9;10;11;12;78" & vbLf,
                         "prfjev", "P1;Profil;V1;Tok;;;;;12,5;;;;;S;1" & vbLf)
        Assert.Equal(14, rows.Length)
        Assert.Equal("FAG;Tok;M01;OV;12,5;V1;1;", rows(0))
        Assert.Equal("FAG;Tok;R;OV;12,5;V1;78;", rows(12))
        Assert.Equal("FAG;Tok;L;OV;12,5;V1;6,500;", rows(13))
    End Sub

    <Fact>
    Public Sub CasoveRadyJakostWritesQuantitiesAndConcentration()
        ' LVSTL is column 7 and LODTK column 12, so January gives 1 and 6 and February 7 and 12.
        Dim rows = Statg("14=YYNNNNY 19=Y", "grafjprf", "prfcasj", "P1;2020;1;;;;;1;2;3;4;5;6" & vbLf & "P1;2020;2;;;;;7;8;9;10;11;12" & vbLf)
        Assert.Equal({"JCRV;P1;;R;LVSTL;1;01.2020;1,000;množství, t", "JCRJ;P1;;R;LODTK;1;01.2020;6,000;koncentrace, mg/l",
                      "JCRV;P1;;R;LVSTL;2;02.2020;7,000;množství, t", "JCRJ;P1;;R;LODTK;2;02.2020;12,000;koncentrace, mg/l"}, rows)
    End Sub

    <Fact>
    Public Sub PodelneProfilyJakostAveragesMonthsYearAndSeason()
        ' April and May rows: LVSTX 2 and 4, LZTRX 1 and 3, LODTK 10 and 20. The season mean of
        ' LODTK is 15, and the year's mean of LVSTX is 3.
        Dim rows = Statg("15=Y 16=Y", "grafjtok", "prfcasj", "P1;2020;4;;;;;;2;;1;;10" & vbLf & "P1;2020;5;;;;;;4;;3;;20" & vbLf,
                         "prfjev", "P1;Profil;V1;Tok;;;;;12,5;;;;;S;1" & vbLf)
        Assert.Equal(12, rows.Length)
        Assert.Equal("JPPJ;Tok;;M04;LODTK;12,5;V1;10;průměrná koncentrace, mg/l", rows(0))
        Assert.Equal("JVZO;Tok;;M05;LZTRX;12,5;V1;3;průměrné odbourání látky, t/měs", rows(5))
        Assert.Equal("JVZO;Tok;;R;LVSTX;12,5;V1;3;průměrný vstup látky, t/měs", rows(7))
        Assert.Equal("JPPJ;Tok;;L;LODTK;12,5;V1;15;průměrná koncentrace, mg/l", rows(9))
    End Sub
End Class
