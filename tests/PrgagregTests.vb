Imports System.IO
Imports Xunit

Public Class PrgagregTests
    Public Const Cfg As String =
        "SEPARATOR#;" & vbLf &
        "FILE#@LOG#uloha.log" & vbLf & "FILE#@ERR#uloha.err" & vbLf & "FILE#@MSG#uloha.msg" & vbLf &
        "FILE#UTOK#utok.txt#NAZEV;PRUMUTOK#C;N#Uložené toky" & vbLf

    ''' <summary>Task folder, UI flag N, lock N, then the 15 options of FrmParams.</summary>
    Private Shared Function Args(ByVal task As String, ByVal agregace As String) As String()
        Return {task, "N", "N", agregace}.Concat(Enumerable.Repeat("N", 14)).ToArray()
    End Function

    <Fact>
    Public Sub NModeWithNoComputationEndsWithoutErr()
        Dim app = AppFolder(Cfg)
        Dim task = NewFolder()
        Run(app, "PRGAGREG.exe", Args(task, "N"))
        Assert.False(File.Exists(Path.Combine(task, "uloha.err")))
        Assert.EndsWith("PRGAGREG: konec zpracování", File.ReadAllLines(Path.Combine(task, "uloha.log")).Last())
    End Sub

    <Fact>
    Public Sub AnAbsentComputationEndsWithErr()
        Dim app = AppFolder(Cfg)
        Dim task = NewFolder()
        Run(app, "PRGAGREG.exe", Args(task, "AI"))
        Assert.Equal("VSTOOLS.PRGAGREG", File.ReadAllText(Path.Combine(task, "uloha.err")))
        Assert.Contains("(parametr 4 = AI) není součástí", File.ReadAllText(Path.Combine(task, "uloha.log")))
    End Sub

    ''' <summary>
    ''' VB file numbers belong to the assembly that calls FileOpen, so file 1 is opened for output
    ''' (soubor given) or every file closed (soubor Nothing) on PRGAGREG's behalf, through the
    ''' runtime's own calls behind FileOpen and FileClose, as its driver would do it.
    ''' </summary>
    Private Shared Sub AsPrgagreg(ByVal soubor As String)
        Dim prg = GetType(PRGAGREG.FrmMain).Assembly
        Dim vnitrni = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        If soubor Is Nothing Then
            GetType(FileSystem).GetMethod("CloseAllFiles", vnitrni, Nothing, {GetType(Reflection.Assembly)}, Nothing).Invoke(Nothing, {prg})
        Else
            GetType(FileSystem).GetMethod("vbIOOpenFile", vnitrni).Invoke(Nothing, {prg, 1, soubor, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1})
        End If
    End Sub

    <Fact>
    Public Sub ZapisagdatWritesFlowsThenVolumes()
        Dim frm As New PRGAGREG.FrmMain()
        ' P1: 2 m3/s in January, 1 m3/s in every other month.
        Dim pole(14, 0) As Object
        pole(0, 0) = "P1" : pole(1, 0) = "X" : pole(14, 0) = "Q"
        For l = 2 To 13
            pole(l, 0) = If(l = 2, 2.0, 1.0)
        Next
        Dim soubor = Path.Combine(NewFolder(), "ag.txt")
        AsPrgagreg(soubor)
        Dim n = frm.zapisagdat(pole, "A")
        AsPrgagreg(Nothing)
        Assert.Equal(2, n)
        ' Volumes in thousands of m3: q * days * 86400 / 1000; the mean is 34214,4 / 12.
        Assert.Equal({
            "P1;X;2,000;1,000;1,000;1,000;1,000;1,000;1,000;1,000;1,000;1,000;1,000;1,000;1,083;1,000;2,000;Q;",
            "P1;XTISM3;5356,800;2419,200;2678,400;2592,000;2678,400;2592,000;2678,400;2678,400;2592,000;2678,400;2592,000;2678,400;2851,200;2419,200;5356,800;Q;"},
            File.ReadAllLines(soubor))
    End Sub

    <Fact>
    Public Sub VzdalenostIs999999ForNonNumericInput()
        Dim frm As New PRGAGREG.FrmMain()
        Assert.Equal(999999, frm.vzdalenost(0, 0, "x", 4))
        Assert.Equal(5.0, frm.vzdalenost(1, 1, 4, 5))
    End Sub

    <Fact>
    Public Sub AlfaFollowsTheLawOfCosines()
        Dim frm As New PRGAGREG.FrmMain()
        ' Sides 3, 4, 5: the angle opposite 5 is the right angle.
        Assert.Equal(90.0, CDbl(frm.alfa(5, 3, 4)), 9)
    End Sub
End Class
