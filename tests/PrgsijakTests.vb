Imports System.IO
Imports Xunit

Public Class PrgsijakTests
    ''' <summary>Inputs that the tests leave empty (a header only).</summary>
    Private Shared ReadOnly Prazdne As String() = {"VYMEZ_UZ", "PRF_CASJV", "UTOK_CASJ", "JAK_VST", "JAK_VSTDAT", "UTOK", "SNA_MTDJ", "SNA_MTDJKF", "SUTOK_MTDJ", "SUTOK_MTDJKF", "S_REDP"}
    ''' <summary>The shipped prg.cfg, whose FILE lines name PRGSIJAK's inputs: prf_jev has 82 columns C0..C81, prf_casj 15.</summary>
    Private Shared ReadOnly Cfg As String = Path.Combine(RepoBin, "prg.cfg")

    Private Shared Function Sloupce(ByVal n As Integer) As String
        Return String.Join(";", Enumerable.Range(0, n).Select(Function(i) "C" & i))
    End Function

    ''' <summary>A prf_jev row: pairs of column index and value.</summary>
    Private Shared Function Prf(ByVal ParamArray sloupec() As Object) As String
        Dim r(81) As String
        For k = 0 To UBound(sloupec) Step 2
            r(sloupec(k)) = sloupec(k + 1)
        Next
        Return String.Join(";", r)
    End Function

    ''' <summary>
    ''' Profiles 0 and 1 are reaches (R1 with Q-V velocity, ZL with the formula), 2 to 4 reservoirs
    ''' (OE, VL, ZL). Each reach is 43,2 km long at 0,5 m/s, so the travel time is one day.
    ''' </summary>
    Public Shared Function Uloha() As String
        Dim dir = NewFolder()
        File.WriteAllLines(Path.Combine(dir, "prf_jev.txt"), {Sloupce(82),
            Prf(0, "P1", 6, "U1", 62, "43,2", 67, "N", 69, "10", 73, "0", 75, "R1 K1 0,2 K2 0 K3 1"),
            Prf(0, "P2", 6, "U9", 62, "43,2", 67, "N", 68, "0,5", 72, "0", 73, "0", 75, "ZL MN 0,5"),
            Prf(0, "N1", 70, "Y", 81, "N", 71, "91,25", 76, "OE K1 1 K2 0,5"),
            Prf(0, "N2", 70, "Y", 81, "N", 71, "91,25", 76, "VL K1 1"),
            Prf(0, "N3", 70, "R", 76, "ZL MN 30")})
        Dim casj = ";;1;;10;;;;;;;;;;5"
        File.WriteAllLines(Path.Combine(dir, "prf_casj.txt"), {Sloupce(15), casj, casj, casj, casj, casj})
        File.WriteAllLines(Path.Combine(dir, "uk_jak.txt"), {Sloupce(5), "NL;;;;mg/l"})
        File.WriteAllLines(Path.Combine(dir, "utok_qv.txt"), {"ID;Q;V", "U1;0;0,5", "U1;100;0,5", "U2;0;0,1", "U2;10;0,5", "U2;20;0,7"})
        For Each k In Prazdne
            File.WriteAllText(Path.Combine(dir, k.ToLower() & ".txt"), "ID" & vbLf)
        Next
        Return dir
    End Function

    ''' <summary>The task loaded by the driver's own loading code, with Q-V velocities on.</summary>
    Private Shared Function Nactena() As PRGSIJAK.FrmMain
        Dim f As New PRGSIJAK.FrmMain()
        f.nacistUlohu(Cfg, New Object() {"", Uloha(), "N", "N", "N", "N", "Y", "N", "N", "N", "N", "N"})
        Return f
    End Function

    <Fact>
    Public Sub StartInNModeLoadsTheTaskAndEndsInErrWithoutTheSimulation()
        Dim app = AppFolder(File.ReadAllText(Cfg))
        Dim task = Uloha()
        Run(app, "PRGSIJAK.exe", task, "N", "N", "N", "N", "Y", "N", "A", "N", "N", "N")
        Assert.True(File.Exists(Path.Combine(task, "uloha.err")))
        Dim log = File.ReadAllText(Path.Combine(task, "uloha.log"))
        Assert.Contains("načítání UTOK_QV", log)
        Assert.Contains("Požadovaný výpočet (simulace jakosti vody) není součástí této verze programu !", log)
    End Sub

    <Fact>
    Public Sub MissingInputOfAnOptionWritesErr()
        Dim app = AppFolder(File.ReadAllText(Cfg))
        Dim task = Uloha()
        Run(app, "PRGSIJAK.exe", task, "N", "N", "N", "N", "N", "N", "N", "N", "N", "Y")
        Assert.True(File.Exists(Path.Combine(task, "uloha.err")))
        Assert.Contains("OPA_UTOK", File.ReadAllText(Path.Combine(task, "uloha.log")))
    End Sub

    <Fact>
    Public Sub RychlostVQInterpolatesTheReachRows()
        Assert.Equal(0.6, CDbl(Nactena().rychlostVQ("U2", 15, 2)), 6)
    End Sub

    <Fact>
    Public Sub OdbouravaniTokR1AndZL()
        Dim f = Nactena()
        ' R1: 100 * (1 - e^(-0,2 * e^0 * 1 day)) = 18,1269; ZL: 0,5 * 43,2 km = 21,6
        Assert.Equal(18.1269, CDbl(f.odbouravaniTok(0, 0, 100)), 4)
        Assert.Equal(21.6, CDbl(f.odbouravaniTok(1, 0, 100)), 6)
    End Sub

    <Fact>
    Public Sub OdbouravaniNadrzOEVLZL()
        Dim f = Nactena()
        ' OE: 150 - 1 * (150 / 1,5)^0,5 * (10 * 31 * 86400 * 1e-6 / 1000)^0,5 = 150 - 10 * 0,163658
        Assert.Equal(148.3634, CDbl(f.odbouravaniNadrz(2, 0, 150)), 4)
        ' VL: 100 - 100 / (1 + K1 * 0,25^0,5) with K1 = 1 gives 33,3333; ZL: 30
        Assert.Equal(33.3333, CDbl(f.odbouravaniNadrz(3, 0, 100)), 4)
        Assert.Equal(30.0, CDbl(f.odbouravaniNadrz(4, 0, 100)), 6)
    End Sub

    <Fact>
    Public Sub OdbouravaniREDP()
        ' 100 * (1 - e^(-0,1 * 10)) = 63,2121
        Assert.Equal(63.2121, CDbl(Nactena().odbouravaniREDP(100, 0.1, 10)), 4)
    End Sub
End Class
