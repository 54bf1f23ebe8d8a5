Imports System.IO
Imports Xunit

' NSTLOADR through its exe, as the UI starts it. Its prefix prompt is answered, and its dialogs
' driven, with xdotool on the test's X display.
Public Class NstloadrTests
    Const Cfg As String =
        "SEPARATOR#;" & vbLf & "FILE#@LOG#uloha.log" & vbLf & "FILE#@ERR#uloha.err" & vbLf & "FILE#@INFO#uloha.inf" & vbLf &
        "FILE#VUD#vud.txt#ID;NAZEV;HODNOTA;DATUM#C;C;N;D#Vodní díla#VUD#a;b;c;d#Y;N;N;N" & vbLf & "SESTAVENI#STD" & vbLf
    Const Vud As String = "ID;NAZEV;HODNOTA;DATUM" & vbLf & "A;alfa;1,5;01.02.2020 13:45:00" & vbLf & "B;beta;2;" & vbLf
    ' The database storage that .ci/run makes with stubs/oracle-dsn-setup VSTOOLS_TEST vstools vstools.
    Const Db As String = "vstools/vstools@VSTOOLS_TEST"

    ''' <summary>An app folder with NSTLOADR.ldf, and task folders T1 holding vud.txt and an empty T2.</summary>
    Private Shared Function Setup(ByVal ldf As String, ByRef root As String) As String
        Dim app = AppFolder(Cfg)
        File.WriteAllText(Path.Combine(app, "NSTLOADR.ldf"), ldf)
        root = NewFolder()
        For Each t In {"T1", "T2"}
            Directory.CreateDirectory(Path.Combine(root, t))
            File.WriteAllText(Path.Combine(root, t, "uloha.inf"), "ULOHA_ID#" & t & vbLf & "SESTAVENI#STD" & vbLf)
        Next
        File.WriteAllText(Path.Combine(root, "T1", "vud.txt"), Vud)
        Return app
    End Function

    Private Shared Function Xdo(ByVal args As String) As String
        Dim psi As New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Dim o = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return o.Trim()
        End Using
    End Function

    ''' <summary>The id of the visible window whose name matches, waited for up to 30 s.</summary>
    Private Shared Function WaitFor(ByVal name As String) As String
        For i = 1 To 60
            Dim w = Xdo("search --onlyvisible --name """ & name & """")
            If w <> "" Then Return w.Split(CChar(vbLf))(0)
            Threading.Thread.Sleep(500)
        Next
        Throw New TimeoutException(name)
    End Function

    ''' <summary>Runs a transfer in N mode and accepts the prefix that its prompt offers.</summary>
    Private Shared Sub Transfer(ByVal app As String, ByVal task As String, ByVal code As String, ByVal direction As String)
        Using p = Start(app, "NSTLOADR.exe", task, "N", "N", "DEFAULT", code, direction, "Y")
            Dim answered = False
            For i = 1 To 240
                If p.WaitForExit(500) Then Exit For
                If Xdo("search --onlyvisible --name ""^U.*prefix""") <> "" Then Xdo("mousemove --window " & WaitFor("^OK$") & " 5 5 click 1") : answered = True
            Next
            If Not p.HasExited Then p.Kill()
            Assert.True(answered And p.HasExited, "the prefix prompt was not answered")
        End Using
        Assert.False(File.Exists(Path.Combine(task, "uloha.err")), File.ReadAllText(Path.Combine(task, "uloha.log")))
    End Sub

    <Fact>
    Public Sub FolderStorageUploadThenDownload()
        Dim root = ""
        Dim app = Setup("CODE#F1#U#STD#Složka##P_#" & vbLf & "DATA#F1#U#STD#VUD#.\store#vud.txt" & vbLf &
                        "CODE#F1#D#STD#Složka##P_#" & vbLf & "DATA#F1#D#STD#VUD#.\store#vud.txt" & vbLf, root)
        Transfer(app, Path.Combine(root, "T1"), "F1", "U")
        Assert.Equal(Vud, File.ReadAllText(Path.Combine(app, "store", "P_vud.txt")))
        Transfer(app, Path.Combine(root, "T2"), "F1", "D")
        Assert.Equal(Vud, File.ReadAllText(Path.Combine(root, "T2", "vud.txt")))
    End Sub

    ''' <summary>N mode with the build check Y: a storage of another build than the task's (uloha.inf) is refused.</summary>
    <Fact>
    Public Sub BuildCheckRefusesStorageOfAnotherBuild()
        Dim root = ""
        Dim app = Setup("CODE#J1#U#JINE#Složka##P_#" & vbLf & "DATA#J1#U#JINE#VUD#.\store#vud.txt" & vbLf, root)
        Dim task = Path.Combine(root, "T1")
        Using p = Start(app, "NSTLOADR.exe", task, "N", "N", "DEFAULT", "J1", "U", "Y")
            If Not p.WaitForExit(60000) Then p.Kill()
        End Using
        Assert.True(File.Exists(Path.Combine(task, "uloha.err")))
        Assert.Contains("Sestavení konfigurace se neshoduje se sestavením úlohy nebo nejde o platnou úlohu (STD/JINE) !", File.ReadAllText(Path.Combine(task, "uloha.log")))
        Assert.False(Directory.Exists(Path.Combine(app, "store")))
    End Sub

    ''' <summary>Upload drops and makes the table and inserts the rows, an afternoon time among them;
    ''' download selects them into a task file with its header. A second upload takes two of the columns.</summary>
    <Fact>
    Public Sub DatabaseStorageUploadThenDownload()
        Dim root = ""
        Dim app = Setup("CODE#D1#U#STD#Databáze##T_#" & vbLf & "DATA#D1#U#STD#VUD#" & Db & "#replace table into VUD (ID,NAZEV,HODNOTA,DATUM) (ID,NAZEV,HODNOTA,DATUM)" & vbLf &
                        "DATA#D1#U#STD#VUD#" & Db & "#replace table into VUDD (ID,DATUM) (ID,DATUM)" & vbLf &
                        "CODE#D1#D#STD#Databáze##T_#" & vbLf & "DATA#D1#D#STD#VUD#" & Db & "#select * from VUD" & vbLf &
                        "CODE#D2#D#STD#Databáze##T_#" & vbLf & "DATA#D2#D#STD#VUD#" & Db & "#select ID,DATUM from VUDD" & vbLf, root)
        Transfer(app, Path.Combine(root, "T1"), "D1", "U")
        Transfer(app, Path.Combine(root, "T2"), "D1", "D")
        Assert.Equal(Vud, File.ReadAllText(Path.Combine(root, "T2", "vud.txt")).Replace(vbCrLf, vbLf))
        ' DATUM stands fourth in the file's header, beyond the two listed columns.
        Transfer(app, Path.Combine(root, "T2"), "D2", "D")
        Assert.Equal("ID;DATUM" & vbLf & "A;01.02.2020 13:45:00" & vbLf & "B;" & vbLf, File.ReadAllText(Path.Combine(root, "T2", "vud.txt")).Replace(vbCrLf, vbLf))
    End Sub

    ''' <summary>FrmParams: add, duplicate, delete and edit (FrmEdit) a storage, each rewriting the .ldf.</summary>
    <Fact>
    Public Sub StorageAddDuplicateDeleteEdit()
        Dim root = ""
        ' F1 of the build JINE shares code and type with the F1 that is edited.
        Dim app = Setup("CODE#F1#U#STD#Slozka#01.01.2020#P_#x~y" & vbLf & "DATA#F1#U#STD#VUD#.\store#vud.txt" & vbLf &
                        "CODE#F1#U#JINE#Jina#01.01.2020#P_#" & vbLf & "DATA#F1#U#JINE#VUDX#.\jina#vudx.txt" & vbLf, root)
        Dim ldf = Path.Combine(app, "NSTLOADR.ldf")
        Dim after = Function(keys As String) As String
                        Dim before = File.ReadAllText(ldf)
                        Xdo(keys)
                        For i = 1 To 20
                            If File.ReadAllText(ldf) <> before Then Exit For
                            Threading.Thread.Sleep(250)
                        Next
                        Return File.ReadAllText(ldf)
                    End Function
        Using p = Start(app, "NSTLOADR.exe", Path.Combine(root, "T1"), "P")
            Try
                WaitFor("Volba parametr")
                Threading.Thread.Sleep(1000)
                ' From the list, Shift+Tab reaches Add and Delete, Tab reaches Edit and Duplicate.
                Assert.Contains("CODE#NEW-01###", after("key shift+Tab space"))
                Assert.Contains("CODE#NEW-02###", after("key Tab Tab space"))
                Assert.DoesNotContain("NEW-02", after("key shift+Tab shift+Tab space"))
                ' The list is selected on F1 again: edit its name and add a definition row.
                Xdo("key Tab space")
                WaitFor("^OK$")
                Xdo("key Tab Tab Tab ctrl+a type Nova")
                Xdo("key Tab Tab Tab Tab space type VUD2")
                Xdo("key Tab type .\\store2")
                Xdo("key Tab type vud2.txt")
                Dim lines = after("mousemove --window " & WaitFor("^OK$") & " 5 5 click 1").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Assert.Equal(6, lines.Length)
                Assert.Equal({"CODE#F1#U#JINE#Jina#01.01.2020#P_#", "DATA#F1#U#JINE#VUDX#.\jina#vudx.txt"}, lines.Take(2))
                Assert.StartsWith("CODE#NEW-01###Nové úložiště#", lines(2))
                Assert.Matches("^CODE#F1#U#STD#Nova#[^#]+#P_#x~y$", lines(3))
                Assert.Equal({"DATA#F1#U#STD#VUD#.\store#vud.txt", "DATA#F1#U#STD#VUD2#.\store2#vud2.txt"}, lines.Skip(4))
            Finally
                p.Kill()
            End Try
        End Using
    End Sub
End Class
