Imports System.IO
Imports Xunit

''' <summary>
''' Tests ZENRAFEN's task comparison on throwaway task folders that Tasks builds. Each test runs
''' ZENRAFEN.exe with the arguments: main task folder, "N", "N", compared task folder, build (STD or
''' RZ), action (COMPARE, DELETE) and table acronym. STD writes a text report, compare.tmp, under
''' the user's VSTOOLS folder, which RunAsUser points at a fresh folder. RZ keeps a register of
''' rz_*.txt files in the main task's folder, where later compares append rows. The last test fills
''' FrmMain's ulohasoubory from Cfg itself, because REMOVE waits on a dialog.
''' </summary>
Public Class ZenrafenTests
    ''' <summary>
    ''' One FILE line per task file: code, then file name. T_VUD also carries the header, column
    ''' types, table name, acronym, column titles and, last, a Y for each key column. Y;N;N makes ID
    ''' the key.
    ''' </summary>
    Public Const Cfg As String =
        "SEPARATOR#;" & vbLf &
        "FILE#@LOG#uloha.log" & vbLf & "FILE#@ERR#uloha.err" & vbLf & "FILE#@MSG#uloha.msg" & vbLf &
        "FILE#@INFO#uloha.inf" & vbLf & "FILE#@RZ_ULO#rz_ulo.txt" & vbLf & "FILE#@RZ_TAB#rz_tab.txt" & vbLf &
        "FILE#@RZ_INF#rz_inf.txt" & vbLf & "FILE#@RZ_DAT#rz_.txt" & vbLf &
        "FILE#T_VUD#vud.txt#ID;NAZEV;HODNOTA#C;C;N#Vodní díla#VUD#Identifikátor;Název;Hodnota#Y;N;N" & vbLf

    ''' <summary>
    ''' Against Vud2, row A matches, B differs only in HODNOTA, C exists only here and D only in
    ''' Vud2. Values use a decimal comma.
    ''' </summary>
    Private Const Vud1 As String = "A;alfa;1,5" & vbLf & "B;beta;2" & vbLf & "C;gama;3" & vbLf
    Private Const Vud2 As String = "A;alfa;1,5" & vbLf & "B;beta;2,5" & vbLf & "D;delta;4" & vbLf

    ''' <summary>Task folders T1, T2... of build STD, each with a vud table of the given rows. The cfg names the
    ''' table by code T_VUD and acronym VUD; the table list names it by acronym, as the dialog does.</summary>
    Public Shared Function Tasks(ByVal ParamArray vud() As String) As String
        ' Tasks are numbered from T1, so the first argument becomes T1, the main task in every
        ' test.
        Dim root = NewFolder()
        For i = 0 To vud.Length - 1
            Dim t = "T" & (i + 1)
            Directory.CreateDirectory(Path.Combine(root, t))
            ' These uloha.inf fields reappear in the register: T3's row in rz_inf.txt reads
            ' T3;T3;STD;01.01.2020;OK.
            File.WriteAllText(Path.Combine(root, t, "uloha.inf"), "ULOHA_ID#" & t & vbLf & "SESTAVENI#STD" & vbLf & "DATUM#01.01.2020" & vbLf & "STAV#OK" & vbLf)
            File.WriteAllText(Path.Combine(root, t, "vud.txt"), "ID;NAZEV;HODNOTA" & vbLf & vud(i))
        Next
        Return root
    End Function

    ''' <summary>Runs ZENRAFEN with its ApplicationData folder (XDG_CONFIG_HOME under Mono) at userHome.</summary>
    Private Shared Sub RunAsUser(ByVal cfg As String, ByVal userHome As String, ByVal ParamArray args() As String)
        ' The old value is restored in Finally, so a failing run does not leave later tests
        ' reading another user folder.
        Dim before = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", userHome)
        Try
            Run(AppFolder(cfg), "ZENRAFEN.exe", args)
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", before)
        End Try
    End Sub

    <Fact>
    Public Sub StdCompareWritesTheReport()
        Dim root = Tasks(Vud1, Vud2)
        Dim home = NewFolder()
        RunAsUser(Cfg, home, Path.Combine(root, "T1"), "N", "N", Path.Combine(root, "T2"), "STD", "COMPARE", "VUD")
        ' STD COMPARE puts the report in the user folder, not in either task folder.
        Dim report = File.ReadAllLines(Path.Combine(home, "VSTOOLS", "compare.tmp"))
        Assert.Equal("Úloha 2          : " & Path.Combine(root, "T2"), report(5))
        ' Rows are matched on ID. B differs and is listed for both tasks under its row number
        ' 0000002. C is missing from task 2 and D from task 1, and both sit in row 3 of their
        ' files.
        Assert.Equal({"Tabulka: VUD", "Soubor : vud.txt", "Úloha 1: OK", "Úloha 2: OK", "Úloha 1: celkem záznamů 3", "Úloha 2: celkem záznamů 3",
                      "Sloupce: úloha 1 ;ID;NAZEV;HODNOTA", "Sloupce: úloha 2 ;ID;NAZEV;HODNOTA",
                      "0000002: úloha 1 ;B;beta;2", "0000002: úloha 2 ;B;beta;2,5", "0000003: úloha 1 ;C;gama;3", "0000003: úloha 2 - záznam nenalezen",
                      "0000003: úloha 1 - záznam nenalezen", "0000003: úloha 2 ;D;delta;4",
                      "Rozdíly: počet záznamů 2 (z toho rozdílné existující záznamy: 2)", "", "Konec protokolu o porovnání úloh."}, report.Skip(7))
    End Sub

    ''' <summary>The key is NAZEV, the second column; task 1's last row lies past every row of task 2.</summary>
    <Fact>
    Public Sub StdCompareMatchesOnTheKeyColumnsToTheLastRow()
        Dim root = Tasks("1;A;1" & vbLf & "2;B;2" & vbLf & "3;C;3" & vbLf, "1;A;1" & vbLf & "9;B;5" & vbLf)
        Dim home = NewFolder()
        ' With the key on NAZEV, task 2's row 9;B;5 pairs with 2;B;2 despite its other ID. Task
        ' 1's third row C, beyond task 2's last row, is still reported as not found.
        RunAsUser(Cfg.Replace("#Y;N;N", "#N;Y;N"), home, Path.Combine(root, "T1"), "N", "N", Path.Combine(root, "T2"), "STD", "COMPARE", "VUD")
        Assert.Equal({"0000002: úloha 1 ;2;B;2", "0000002: úloha 2 ;9;B;5", "0000003: úloha 1 ;3;C;3", "0000003: úloha 2 - záznam nenalezen", "Rozdíly: počet záznamů 3 (z toho rozdílné existující záznamy: 2)"},
                     File.ReadAllLines(Path.Combine(home, "VSTOOLS", "compare.tmp")).Skip(15).Take(5))
    End Sub

    <Fact>
    Public Sub StdDeleteRemovesTheReport()
        Dim root = Tasks(Vud1, Vud2)
        Dim home = NewFolder()
        Directory.CreateDirectory(Path.Combine(home, "VSTOOLS"))
        ' DELETE must remove an existing report, and it must do so without writing uloha.err into
        ' the main task.
        File.WriteAllText(Path.Combine(home, "VSTOOLS", "compare.tmp"), "Výsledky porovnání úloh")
        RunAsUser(Cfg, home, Path.Combine(root, "T1"), "N", "N", Path.Combine(root, "T2"), "STD", "DELETE", "VUD")
        Assert.False(File.Exists(Path.Combine(home, "VSTOOLS", "compare.tmp")))
        Assert.False(File.Exists(Path.Combine(root, "T1", "uloha.err")))
    End Sub

    <Fact>
    Public Sub RzCompareWritesTheRegister()
        Dim app = AppFolder(Cfg)
        ' T3 differs from T1 only in row B's value, so its second compare finds no missing or
        ' extra rows.
        Dim root = Tasks(Vud1, Vud2, "A;alfa;1,5" & vbLf & "B;beta;3" & vbLf & "C;gama;3" & vbLf)
        Dim t1 = Path.Combine(root, "T1")
        Run(app, "ZENRAFEN.exe", t1, "N", "N", Path.Combine(root, "T2"), "RZ", "COMPARE", "VUD")
        Assert.False(File.Exists(Path.Combine(t1, "uloha.err")))
        ' The four counts follow the column names. For T2 every one is 1: row B differs, row C is
        ' missing and row D is extra.
        Assert.Equal({"ULOHA;TAB_ID;TAB_NM;ROZDIL_EX;ROZDILR;ROZDILXP;ROZDILXM", "T2;VUD;Vodní díla;1;1;1;1"}, File.ReadAllLines(Path.Combine(t1, "rz_tab.txt")))
        ' ROZDIL_TYP in these rows: 0 is the main task's row, 1 the compared task's differing row,
        ' 2 a row missing from it (only the key kept) and 3 a row only it has.
        Assert.Equal({"ULOHA;ROZDIL_TYP;ID;NAZEV;HODNOTA", "T1;0;B;beta;2", "T2;1;B;beta;2,5", "T1;0;C;gama;3", "T2;2;C;;", "T2;3;D;delta;4"}, File.ReadAllLines(Path.Combine(t1, "rz_vud.txt")))
        Dim ulo = File.ReadAllLines(Path.Combine(t1, "rz_ulo.txt"))
        Assert.StartsWith("T1;0;", ulo(1))
        Assert.StartsWith("T2;1;", ulo(2))
        ' One header and one row for each of T1 and T2.
        Assert.Equal(3, File.ReadAllLines(Path.Combine(t1, "rz_inf.txt")).Length)

        ' A second compared task appends; the main task's row B, already in the register, is not written again.
        Run(app, "ZENRAFEN.exe", t1, "N", "N", Path.Combine(root, "T3"), "RZ", "COMPARE", "VUD")
        Assert.False(File.Exists(Path.Combine(t1, "uloha.err")))
        Assert.Equal("T3;VUD;Vodní díla;1;1;0;0", File.ReadAllLines(Path.Combine(t1, "rz_tab.txt"))(2))
        ' T3's row follows T2's last one, with no second T1;0;B row.
        Assert.Equal({"T2;3;D;delta;4", "T3;1;B;beta;3"}, File.ReadAllLines(Path.Combine(t1, "rz_vud.txt")).Skip(5))
        ' The third field is a comparison timestamp of digits, dots, spaces and colons. The counts
        ' 1;1;0;0 match T3's rz_tab row.
        Assert.Matches("^T3;1;[0-9. :]+;1;1;0;0;", File.ReadAllLines(Path.Combine(t1, "rz_ulo.txt"))(3))
        Assert.Equal("T3;T3;STD;01.01.2020;OK;;;;;;", File.ReadAllLines(Path.Combine(t1, "rz_inf.txt"))(3))
    End Sub

    <Fact>
    Public Sub RzDeleteRemovesTheRegister()
        Dim root = Tasks(Vud1, Vud2)
        Dim t1 = Path.Combine(root, "T1")
        For Each f In {"rz_ulo.txt", "rz_tab.txt", "rz_inf.txt", "rz_vud.txt"}
            File.WriteAllText(Path.Combine(t1, f), "ULOHA" & vbLf)
        Next
        Run(AppFolder(Cfg), "ZENRAFEN.exe", t1, "N", "N", Path.Combine(root, "T2"), "RZ", "DELETE", "VUD")
        ' After DELETE only the task's own files and a uloha.log remain; all four register files
        ' and any uloha.err are absent.
        Assert.Equal({"uloha.inf", "uloha.log", "vud.txt"}, Directory.GetFiles(t1).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
    End Sub

    ''' <summary>REMOVE hands FrmSelect's choice (preselected: the first compared task) to ulohaRemove for each register
    ''' file. The dialog waits for a user, so this calls ulohaRemove on a FrmMain that holds the cfg's FILE lines as
    ''' Vypocet stores them.</summary>
    <Fact>
    Public Sub RzRemoveTakesTheTaskOutOfTheRegister()
        Dim t1 = Path.Combine(Tasks(Vud1), "T1")
        File.WriteAllText(Path.Combine(t1, "rz_ulo.txt"), "ULOHA;ULOHA_TYP;DTM_POROV;ROZDIL_EX;ROZDILR;ROZDILXP;ROZDILXM;CESTA" & vbLf &
                          "T1;0;01.01.2020;;;;;pc: T1" & vbLf & "T2;1;01.01.2020;1;1;1;1;pc: T2" & vbLf & "T3;1;02.01.2020;1;1;0;0;pc: T3" & vbLf)
        File.WriteAllText(Path.Combine(t1, "rz_vud.txt"), "ULOHA;ROZDIL_TYP;ID;NAZEV;HODNOTA" & vbLf & "T1;0;B;beta;2" & vbLf & "T2;1;B;beta;2,5" & vbLf &
                          "T1;0;C;gama;3" & vbLf & "T2;2;C;;" & vbLf & "T2;3;D;delta;4" & vbLf & "T3;1;B;beta;3" & vbLf)
        Dim lines = Cfg.Split(CChar(vbLf)).Where(Function(l) l.StartsWith("FILE#")).ToArray()
        ' Row i holds field i of a FILE line and column j holds line j. T_VUD's nine fields fill
        ' rows 0 to 8 exactly, and shorter lines leave their higher rows Nothing.
        Dim soubory(8, lines.Length - 1) As Object
        For j = 0 To lines.Length - 1
            Dim f = lines(j).Split("#"c)
            For i = 0 To Math.Min(8, f.Length - 1)
                soubory(i, j) = f(i)
            Next
        Next
        Using frm As New ZENRAFEN.FrmMain
            GetType(ZENRAFEN.FrmMain).GetField("ulohasoubory", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, soubory)
            ' Arguments are the register file, the task to remove (T2), the main task (T1) and the
            ' table acronym. Nothing is passed for rz_ulo.txt, which belongs to no table.
            Assert.Equal("OK", frm.ulohaRemove(Path.Combine(t1, "rz_ulo.txt"), "T2", "T1", Nothing))
            Assert.Equal("OK", frm.ulohaRemove(Path.Combine(t1, "rz_vud.txt"), "T2", "T1", "VUD"))
        End Using
        ' Only T2's row leaves rz_ulo.txt; T1's and T3's rows are kept in order.
        Assert.Equal({"ULOHA;ULOHA_TYP;DTM_POROV;ROZDIL_EX;ROZDILR;ROZDILXP;ROZDILXM;CESTA", "T1;0;01.01.2020;;;;;pc: T1", "T3;1;02.01.2020;1;1;0;0;pc: T3"},
                     File.ReadAllLines(Path.Combine(t1, "rz_ulo.txt")))
        ' The main task's row B stays, as T3 still has a row with key B; its row C leaves with T2.
        Assert.Equal({"ULOHA;ROZDIL_TYP;ID;NAZEV;HODNOTA", "T1;0;B;beta;2", "T3;1;B;beta;3"}, File.ReadAllLines(Path.Combine(t1, "rz_vud.txt")))
    End Sub
End Class
