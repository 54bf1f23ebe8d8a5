Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Xunit

' The task and storage jobs of VSTOOLS.UI's main window, each started from its menu item or button
' on task folders the test writes, with a timer that answers the dialogs the job opens.
Public Class UiTasksTests
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Runs a job while a timer answers its dialogs: answer gets each visible form and returns True
    ''' when it has handled it; a message box it leaves is confirmed (Ano/OK). Returns the messages.
    ''' </summary>
    Private Shared Function Answering(ByVal job As Action, Optional ByVal answer As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim messages As New List(Of String)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
                                       If Not f.Visible OrElse (answer IsNot Nothing AndAlso answer(f)) Then Continue For
                                       If f.Name = "FrmMsgBox" Then
                                           messages.Add(UiTests.Ctl(Of Label)(f, "LblMsg").Text)
                                           UiTests.Ctl(Of Button)(f, "BtnYes").PerformClick()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            job()
        Finally
            timer.Stop()
        End Try
        Return messages
    End Function

    ''' <summary>Fills Mono's own form of a file or folder dialog with a path and confirms it.</summary>
    Private Shared Function PickPath(ByVal dialog As CommonDialog, ByVal f As Form, ByVal target As String) As Boolean
        If f IsNot GetType(CommonDialog).GetField("form", Hidden).GetValue(dialog) Then Return False
        If TypeOf dialog Is FolderBrowserDialog Then
            Dim tree = GetType(FolderBrowserDialog).GetField("folderBrowserTreeView", Hidden).GetValue(dialog)
            tree.GetType().GetProperty("SelectedPath", Hidden Or BindingFlags.Public).SetValue(tree, target)
            CType(GetType(FolderBrowserDialog).GetField("okButton", Hidden).GetValue(dialog), Button).PerformClick()
        Else
            CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = target
            CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog), Button).PerformClick()
        End If
        Return True
    End Function

    ''' <summary>A menu item of the main window: a designer item by name, or a prg.cfg item by text.</summary>
    Private Shared Function Item(ByVal main As Form, ByVal name As String, Optional ByVal text As String = Nothing) As ToolStripMenuItem
        Dim found = CType(UiTests.Ctl(Of MenuStrip)(main, "MenuStrip").Items.Find(name, True)(0), ToolStripMenuItem)
        If text Is Nothing Then Return found
        Return found.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = text)
    End Function

    ''' <summary>Writes a task folder of build STD (info file and VUD table) into the app's data folder.</summary>
    Private Shared Function NewTask(ByVal app As String, ByVal name As String, ByVal vud As String) As String
        Dim dir = Path.Combine(app, "data", name)
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "uloha.inf"), "ULOHA_ID#" & name & vbLf & "SESTAVENI#STD" & vbLf & "DATUM#01.01.2020 10:00:00" & vbLf & "STAV#OK" & vbLf & "TEXT1#Úloha " & name & vbLf)
        File.WriteAllText(Path.Combine(dir, "vud.txt"), "ID;NAZEV;HODNOTA" & vbLf & vud)
        Return dir
    End Function

    ''' <summary>Starts the main window on an app folder with the suite's programs and selects a task as the user does.</summary>
    Private Shared Function StartOn(ByVal app As String, ByVal task As String) As UI.FrmMain
        Dim main As UI.FrmMain = UiTests.StartUi(app)
        SelectTask(main, task)
        Return main
    End Function

    Private Shared Sub SelectTask(ByVal main As Form, ByVal task As String)
        Dim tasks = UiTests.Ctl(Of ListView)(main, "LstVarianta")
        tasks.SelectedItems.Clear()
        tasks.Items.Cast(Of ListViewItem).First(Function(i) i.Text = task).Selected = True
    End Sub

    Private Shared Function Info(ByVal task As String) As String()
        Return File.ReadAllLines(Path.Combine(task, "uloha.inf"))
    End Function

    <Fact>
    Public Sub RunLeavesTheProgramsEndStateInTheTaskInfo()
        Dim app = AppFolder(File.ReadAllText(Path.Combine(RepoBin, "prg.cfg")))
        Dim task = NewTask(app, "T1", "A;alfa;1" & vbLf)
        File.WriteAllText(Path.Combine(task, "rz_ulo.txt"), "ULOHA" & vbLf)
        Dim main = StartOn(app, "T1")
        Try
            Dim run = Item(main, "MenuSim", "Registr změn - smazat")
            Dim messages = Answering(Sub() main.menuClick(run, EventArgs.Empty))
            Assert.Equal({"Smazat soubory registru změn úlohy?"}, messages)
            Assert.False(File.Exists(Path.Combine(task, "rz_ulo.txt")))
            Assert.Contains("STAV#OK", Info(task))
            Assert.Equal("Zpracováno", UiTests.Ctl(Of TextBox)(main, "TxtUlohaStav").Text)

            ' Without a register ZENRAFEN cannot remove a task from it and leaves its @ERR file.
            run.Tag = Replace(run.Tag, " RZ DELETE ", " RZ REMOVE ")
            messages = Answering(Sub() main.menuClick(run, EventArgs.Empty))
            Assert.StartsWith("Následující úlohy nebylo možné zpracovat", messages(1))
            Assert.Contains("STAV#ERR", Info(task))
            Assert.Equal("Chyba při zpracování", UiTests.Ctl(Of TextBox)(main, "TxtUlohaStav").Text)
            Assert.Contains("ZENRAFEN: výpočet skončil chybou (Registr změn nebyl pro úlohu", File.ReadAllText(Path.Combine(task, "uloha.log")))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EditWaitsForTheEditorAndDatReachesTheDataView()
        Dim app = AppFolder(File.ReadAllText(Path.Combine(RepoBin, "prg.cfg")))
        Dim task = NewTask(app, "T1", "A;alfa;1" & vbLf)
        Dim main = StartOn(app, "T1")
        Try
            ' The user closes the editor; until then the UI waits.
            Dim editorArgs As String = Nothing
            Dim closer = New Thread(Sub()
                                        For n = 1 To 600
                                            For Each d In Directory.GetDirectories("/proc").Where(Function(x) IsNumeric(Path.GetFileName(x)))
                                                Dim cmd = ""
                                                Try
                                                    cmd = File.ReadAllText(d & "/cmdline").Replace(vbNullChar, " ")
                                                Catch ex As IOException
                                                End Try
                                                If cmd.Contains("vhbeditor.exe") Then
                                                    editorArgs = cmd
                                                    Thread.Sleep(500)
                                                    Process.GetProcessById(CInt(Path.GetFileName(d))).Kill()
                                                    Return
                                                End If
                                            Next
                                            Thread.Sleep(100)
                                        Next
                                    End Sub)
            closer.Start()
            Dim messages = Answering(Sub() main.menuClick(Item(main, "MenuEdit", "Editor úlohy"), EventArgs.Empty))
            Assert.Empty(messages)
            Assert.Contains(app & "\data\T1 ", editorArgs)
            Dim log = File.ReadAllText(Path.Combine(task, "uloha.log"))
            Assert.Contains("UI: Spuštění editoru: " & Path.Combine(app, "vhbeditor.exe") & " " & app & "\data\T1 ", log)
            Assert.Contains("UI: Ukončení editoru.", log)

            ' DAT VUD starts no program: it hands the table to the data view (whose own jobs are FrmViewHtml's).
            messages = Answering(Sub() main.menuClick(Item(main, "MenuEdit", "Vodní díla (VUD)"), EventArgs.Empty))
            Assert.DoesNotContain(messages, Function(m) m.StartsWith("Chyba při pokusu o spuštění editoru"))
            Assert.Equal("D", UiTests.Modul.GetField("vmTYP").GetValue(Nothing))
            Assert.Equal("VUD", UiTests.Modul.GetField("vmTABLE").GetValue(Nothing))
        Finally
            main.Close()
        End Try
    End Sub
End Class
