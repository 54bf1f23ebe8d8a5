Imports System.IO
Imports Xunit

Public Class ZenrafenTests
    Public Const Cfg As String =
        "SEPARATOR#;" & vbLf &
        "FILE#@LOG#uloha.log" & vbLf & "FILE#@ERR#uloha.err" & vbLf & "FILE#@MSG#uloha.msg" & vbLf &
        "FILE#@INFO#uloha.inf" & vbLf & "FILE#@RZ_ULO#rz_ulo.txt" & vbLf & "FILE#@RZ_TAB#rz_tab.txt" & vbLf &
        "FILE#@RZ_INF#rz_inf.txt" & vbLf & "FILE#@RZ_DAT#rz_.txt" & vbLf &
        "FILE#VUD#vud.txt#ID;NAZEV;HODNOTA#C;C;N#Vodní díla#VUD#Identifikátor;Název;Hodnota#Y;N;N" & vbLf

    ''' <summary>Two task folders T1 and T2 of build STD, each with a vud table.</summary>
    Public Shared Function Tasks(ByVal vud1 As String, ByVal vud2 As String) As String
        Dim root = NewFolder()
        For Each t In {"T1", "T2"}
            Directory.CreateDirectory(Path.Combine(root, t))
            File.WriteAllText(Path.Combine(root, t, "uloha.inf"), "ULOHA_ID#" & t & vbLf & "SESTAVENI#STD" & vbLf & "DATUM#01.01.2020" & vbLf & "STAV#OK" & vbLf)
        Next
        File.WriteAllText(Path.Combine(root, "T1", "vud.txt"), "ID;NAZEV;HODNOTA" & vbLf & vud1)
        File.WriteAllText(Path.Combine(root, "T2", "vud.txt"), "ID;NAZEV;HODNOTA" & vbLf & vud2)
        Return root
    End Function

    <Fact>
    Public Sub RzCompareWritesTheRegister()
        Dim app = AppFolder(Cfg)
        Dim root = Tasks("A;alfa;1,5" & vbLf & "B;beta;2" & vbLf & "C;gama;3" & vbLf, "A;alfa;1,5" & vbLf & "B;beta;2,5" & vbLf & "D;delta;4" & vbLf)
        Dim t1 = Path.Combine(root, "T1")
        Run(app, "ZENRAFEN.exe", t1, "N", "N", Path.Combine(root, "T2"), "RZ", "COMPARE", "VUD")
        Assert.False(File.Exists(Path.Combine(t1, "uloha.err")))
        Assert.Equal({"ULOHA;TAB_ID;TAB_NM;ROZDIL_EX;ROZDILR;ROZDILXP;ROZDILXM", "T2;VUD;Vodní díla;1;1;1;1"}, File.ReadAllLines(Path.Combine(t1, "rz_tab.txt")))
        Assert.Equal({"ULOHA;ROZDIL_TYP;ID;NAZEV;HODNOTA", "T1;0;B;beta;2", "T2;1;B;beta;2,5", "T1;0;C;gama;3", "T2;2;C;;", "T2;3;D;delta;4"}, File.ReadAllLines(Path.Combine(t1, "rz_vud.txt")))
        Dim ulo = File.ReadAllLines(Path.Combine(t1, "rz_ulo.txt"))
        Assert.StartsWith("T1;0;", ulo(1))
        Assert.StartsWith("T2;1;", ulo(2))
        Assert.Equal(3, File.ReadAllLines(Path.Combine(t1, "rz_inf.txt")).Length)
    End Sub
End Class
