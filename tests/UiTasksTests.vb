Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Xunit

' The task and storage jobs of VSTOOLS.UI's main window, each started from its menu item or button
' on task folders the test writes, with a timer that answers the dialogs the job opens.
Public Class UiTasksTests
    ''' <summary>
    ''' Non-public instance members, used to reach the private fields of Mono's dialog classes and
    ''' the non-public dialog properties of FrmMain.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Runs a job while a timer answers its dialogs: answer gets each visible form and returns True
    ''' when it has handled it; a message box it leaves is confirmed (Ano/OK). Returns the messages.
    ''' </summary>
    Private Shared Function Answering(ByVal job As Action, Optional ByVal answer As Func(Of Form, Boolean) = Nothing) As List(Of String)
        ' Holds the text of each message box that Answering confirms itself, in the order the
        ' boxes were answered. Callers read single entries, an index, or Last().
        Dim messages As New List(Of String)
        ' HashSet.Add returns False for a form it already holds, so each form goes to the answer
        ' only once per call. This includes the main window, which is visible too: the answer
        ' returns False for it and it is not FrmMsgBox, so nothing happens to it.
        Dim seen As New HashSet(Of Form)
        ' A Windows Forms timer raises Tick on the UI thread from the message loop. It can
        ' therefore only fire while the job pumps messages, such as inside a modal dialog's
        ' ShowDialog.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        ' Each form is answered once, from the message loop (a dialog opened by the answer is then
        ' answered while the timer runs on).
        AddHandler timer.Tick, Sub()
                                   ' ToList runs the Where, with its seen.Add side effect, before
                                   ' any answer is posted. OpenForms is therefore not enumerated
                                   ' while the answers open or close forms.
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso seen.Add(x)).ToList()
                                       f.BeginInvoke(New Action(Sub()
                                                                    ' The caller's answer gets the first try. If it
                                                                    ' returns True, the form counts as handled and is
                                                                    ' neither recorded nor clicked, even when it is
                                                                    ' FrmMsgBox.
                                                                    If answer IsNot Nothing AndAlso answer(f) Then Return
                                                                    If f.Name = "FrmMsgBox" Then
                                                                        ' The text is read before BtnYes is clicked, because
                                                                        ' the click closes the box.
                                                                        messages.Add(UiTests.Ctl(Of Label)(f, "LblMsg").Text)
                                                                        UiTests.Ctl(Of Button)(f, "BtnYes").PerformClick()
                                                                    End If
                                                                End Sub))
                                   Next
                               End Sub
        ' The timer starts before the job, so a dialog opened on the job's first step is already
        ' covered.
        timer.Start()
        Try
            job()
        Finally
            ' Stopping in Finally keeps the timer from answering forms after a job that throws,
            ' where later code or tests could open them.
            timer.Stop()
        End Try
        Return messages
    End Function

    ''' <summary>Fills Mono's own form of a file or folder dialog with a path and confirms it.</summary>
    Private Shared Function PickPath(ByVal dialog As CommonDialog, ByVal f As Form, ByVal target As String) As Boolean
        ' CommonDialog's private field "form" holds the window Mono shows for the dialog. Any
        ' other form returns False, so answers chained with OrElse fall through to the next
        ' handler.
        If f IsNot GetType(CommonDialog).GetField("form", Hidden).GetValue(dialog) Then Return False
        If TypeOf dialog Is FolderBrowserDialog Then
            ' For a folder dialog the path is set through SelectedPath, and its private OK button
            ' is clicked as the user would.
            CType(dialog, FolderBrowserDialog).SelectedPath = target
            CType(GetType(FolderBrowserDialog).GetField("okButton", Hidden).GetValue(dialog), Button).PerformClick()
        Else
            ' File dialogs take the path typed into their file-name combo box. Clicking the
            ' open/save button then confirms it.
            CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = target
            CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog), Button).PerformClick()
        End If
        ' True tells Answering the form is handled, so it is not treated as a message box.
        Return True
    End Function

    ''' <summary>A menu item of the main window: a designer item by name, or a prg.cfg item by text.</summary>
    Private Shared Function Item(ByVal main As Form, ByVal name As String, Optional ByVal text As String = Nothing) As ToolStripMenuItem
        ' With no text, the designer item itself is returned, e.g. MenuSestaveni. Otherwise First
        ' picks a drop-down entry whose caption equals text and throws if none matches, which
        ' fails the test.
        Dim found As ToolStripMenuItem = UiTests.Item(main, name)
        If text Is Nothing Then Return found
        Return found.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = text)
    End Function

    ''' <summary>Writes a task folder of build STD (info file and VUD table) into the app's data folder.</summary>
    Private Shared Function NewTask(ByVal app As String, ByVal name As String, ByVal vud As String) As String
        Dim dir = Path.Combine(app, "data", name)
        Directory.CreateDirectory(dir)
        ' The info file has LF-ended KEY#value lines. STAV#OK is the starting state the tests
        ' watch change, and TEXT1 is "Úloha " plus the name, which the update test later expects
        ' merged as "Úloha T2 + Úloha T1".
        File.WriteAllText(Path.Combine(dir, "uloha.inf"), "ULOHA_ID#" & name & vbLf & "SESTAVENI#STD" & vbLf & "DATUM#01.01.2020 10:00:00" & vbLf & "STAV#OK" & vbLf & "TEXT1#Úloha " & name & vbLf)
        ' The table always gets the ID;NAZEV;HODNOTA header. With vud = "", the file is just the
        ' header and an LF.
        File.WriteAllText(Path.Combine(dir, "vud.txt"), "ID;NAZEV;HODNOTA" & vbLf & vud)
        Return dir
    End Function

    ''' <summary>Starts the main window on an app folder with the suite's programs and selects a task as the user does.</summary>
    Private Shared Function StartOn(ByVal app As String, ByVal task As String) As UI.FrmMain
        ' The whole main window is returned, so tests can read its controls, its Text and its
        ' module state after each job.
        Dim main As UI.FrmMain = UiTests.StartUi(app)
        SelectTask(main, task)
        Return main
    End Function

    Private Shared Sub SelectTask(ByVal main As Form, ByVal task As String)
        Dim tasks = UiTests.Ctl(Of ListView)(main, "LstVarianta")
        tasks.SelectedItems.Clear()
        ' First throws if the list has no item with that text, so a task missing from the list
        ' fails the test here.
        tasks.Items.Cast(Of ListViewItem).First(Function(i) i.Text = task).Selected = True
    End Sub

    Private Shared Function Info(ByVal task As String) As String()
        ' Whole lines are returned, so asserts such as Contains("STAV#OK") match a full KEY#value
        ' line and not a substring.
        Return File.ReadAllLines(Path.Combine(task, "uloha.inf"))
    End Function

    ''' <summary>A dialog component of the main window (FolderBrowserDialog, SaveFileDialog, OpenFileDialog).</summary>
    Private Shared Function Dialog(ByVal main As Form, ByVal name As String) As CommonDialog
        ' GetProperty is called with non-public instance flags. The Object it returns is converted
        ' to CommonDialog on return.
        Return GetType(UI.FrmMain).GetProperty(name, Hidden).GetValue(main)
    End Function

    ''' <summary>Answers an input or list message box whose text holds prompt with value.</summary>
    Private Shared Function Reply(ByVal f As Form, ByVal prompt As String, ByVal value As String) As Boolean
        ' The prompt is matched as a substring of LblMsg. This lets one job's questions be told
        ' apart, e.g. "do:" or "z:" for the kind of target and "jako:" for the new task name.
        If f.Name <> "FrmMsgBox" OrElse Not UiTests.Ctl(Of Label)(f, "LblMsg").Text.Contains(prompt) Then Return False
        ' An input box shows TxtMsg and gets the value typed. Otherwise the box is a list and the
        ' value is chosen as the combo's SelectedItem, so it must equal one of its entries, like
        ' "Soubor zip".
        If UiTests.Ctl(Of TextBox)(f, "TxtMsg").Visible Then UiTests.Ctl(Of TextBox)(f, "TxtMsg").Text = value Else UiTests.Ctl(Of ComboBox)(f, "CmbMsg").SelectedItem = value
        UiTests.Ctl(Of Button)(f, "BtnYes").PerformClick()
        Return True
    End Function

    ''' <summary>Optionally types a value into a box, then clicks the button; True.</summary>
    Private Shared Function Confirm(ByVal button As Button, Optional ByVal box As TextBox = Nothing, Optional ByVal value As String = Nothing) As Boolean
        ' The value is typed before the click, so the dialog reads it when the button's handler
        ' runs.
        If box IsNot Nothing Then box.Text = value
        button.PerformClick()
        ' Always True, so it can end an answer written as "name check AndAlso Confirm(...)".
        Return True
    End Function

    ''' <summary>Checks the named files in FrmFiles and confirms it with its OK label.</summary>
    Private Shared Function PickFiles(ByVal f As Form, ByVal ParamArray names() As String) As Boolean
        If f.Name <> "FrmFiles" Then Return False
        Dim files = UiTests.Ctl(Of CheckedListBox)(f, "ChkLstBoxFiles")
        For i = 0 To files.Items.Count - 1
            ' Every entry is set, not only the named ones: names are checked and all others
            ' unchecked, comparing each item by its CStr text. A name not in the list is ignored.
            files.SetItemChecked(i, names.Contains(CStr(files.Items(i))))
        Next
        ' LblCloseOk is a Label, which has no PerformClick. Its protected OnClick is invoked
        ' through reflection to raise the Click the form handles.
        GetType(Control).GetMethod("OnClick", Hidden).Invoke(UiTests.Ctl(Of Label)(f, "LblCloseOk"), {EventArgs.Empty})
        Return True
    End Function

    <Fact>
    Public Sub RunLeavesTheProgramsEndStateInTheTaskInfo()
        ' The menu entries looked up by caption below are built from the repository's prg.cfg,
        ' which is passed to AppFolder.
        Dim app = AppFolder(File.ReadAllText(Path.Combine(RepoBin, "prg.cfg")))
        Dim task = NewTask(app, "T1", "A;alfa;1" & vbLf)
        ' A one-line register file that the delete command should remove.
        File.WriteAllText(Path.Combine(task, "rz_ulo.txt"), "ULOHA" & vbLf)
        Dim main = StartOn(app, "T1")
        Try
            Dim run = Item(main, "MenuSim", "Registr změn - smazat")
            ' menuClick is called directly with the item as sender, so the handler works from that
            ' item, including the Tag edited below.
            Dim messages = Answering(Sub() main.menuClick(run, EventArgs.Empty))
            ' The only box is the question, which Answering confirms with Yes. The job itself
            ' reports nothing further.
            Assert.Equal({"Smazat soubory registru změn úlohy?"}, messages)
            Assert.False(File.Exists(Path.Combine(task, "rz_ulo.txt")))
            Assert.Contains("STAV#OK", Info(task))
            Assert.Equal("Zpracováno", UiTests.Ctl(Of TextBox)(main, "TxtUlohaStav").Text)

            ' Without a register ZENRAFEN cannot remove a task from it and leaves its @ERR file.
            run.Tag = Replace(run.Tag, " RZ DELETE ", " RZ REMOVE ")
            messages = Answering(Sub() main.menuClick(run, EventArgs.Empty))
            ' Index 1 checks the second box the run produced.
            Assert.StartsWith("Následující úlohy nebylo možné zpracovat", messages(1))
            Assert.Contains("STAV#ERR", Info(task))
            Assert.Equal("Chyba při zpracování", UiTests.Ctl(Of TextBox)(main, "TxtUlohaStav").Text)
            ' The error text ZENRAFEN reported reaches the task's log, and the failed run also
            ' turns STAV to ERR and the status box to the error text.
            Assert.Contains("ZENRAFEN: výpočet skončil chybou (Registr změn nebyl pro úlohu", File.ReadAllText(Path.Combine(task, "uloha.log")))
        Finally
            main.Close()
        End Try
    End Sub

    ''' <summary>ZENRAFEN's compares are editor entries: they leave both tasks' state as it was.</summary>
    <Fact>
    Public Sub CompareEntriesWriteTheResultAndLeaveBothTasksOk()
        Dim app = AppFolder(File.ReadAllText(Path.Combine(RepoBin, "prg.cfg")))
        Dim t1 = NewTask(app, "T1", "A;alfa;1" & vbLf & "B;beta;2" & vbLf)
        Dim t2 = NewTask(app, "T2", "A;alfa;1" & vbLf & "B;beta;3" & vbLf)
        ' The previous value of XDG_CONFIG_HOME is kept so that Finally can restore it. The
        ' environment is shared by the whole process.
        Dim home = NewFolder(), before = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Dim main = StartOn(app, "T1")
        Try
            ' The Porovnat button and the register entry, unattended (flag N) with T2 for the folder dialog's "?".
            For Each entry In New Object() {UiTests.Ctl(Of Control)(main, "PanelL2B").Controls.OfType(Of Button).Single(Function(b) b.Text = "Porovnat"), Item(main, "MenuEdit", "Registr změn - porovnat s jinou úlohou")}
                ' In each entry's Tag, " P N ? " becomes " N N " plus T2's folder. Per the comment
                ' above, this makes the run unattended and puts T2 where the folder dialog's "?"
                ' stood.
                entry.Tag = Replace(entry.Tag, " P N ? ", " N N " & t2 & " ")
                ' Assert.Empty checks that no message box at all was confirmed during the run.
                Assert.Empty(Answering(Sub() main.menuClick(entry, EventArgs.Empty)))
            Next
            ' B;beta;3 is T2's row that differs from T1's B;beta;2, so it is the row listed for
            ' task 2.
            Assert.Contains("0000002: úloha 2 ;B;beta;3", File.ReadAllLines(Path.Combine(home, "VSTOOLS", "compare.tmp")))
            ' Line index 1 of T1's rz_tab.txt is the record written for the compare with T2, on
            ' table VUD.
            Assert.Equal("T2;VUD;Vodní díla;1;1;0;0", File.ReadAllLines(Path.Combine(t1, "rz_tab.txt"))(1))
            Assert.Contains("STAV#OK", Info(t1))
            Assert.Contains("STAV#OK", Info(t2))
            Assert.Equal("Zpracováno", UiTests.Ctl(Of TextBox)(main, "TxtUlohaStav").Text)
        Finally
            ' Restored even when an assert fails, because later tests run in the same process
            ' environment.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", before)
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
            ' A background thread watches /proc for the editor's process while the UI thread is
            ' held by the menu click. It polls 600 times at 100 ms, so it gives up after about a
            ' minute of no match.
            Dim closer = New Thread(Sub()
                                        For n = 1 To 600
                                            ' Only numeric directory names in /proc are process
                                            ' ids.
                                            For Each d In Directory.GetDirectories("/proc").Where(Function(x) IsNumeric(Path.GetFileName(x)))
                                                Dim cmd = ""
                                                Try
                                                    ' cmdline separates arguments with NUL, which become
                                                    ' spaces here. A process that exits between the
                                                    ' listing and the read throws IOException, which
                                                    ' leaves cmd empty so it is skipped.
                                                    cmd = File.ReadAllText(d & "/cmdline").Replace(vbNullChar, " ")
                                                Catch ex As IOException
                                                End Try
                                                If cmd.Contains("vhbeditor.exe") Then
                                                    editorArgs = cmd
                                                    Thread.Sleep(500)
                                                    ' Killing the editor's process ends it as the user
                                                    ' closing it would. The UI's wait then returns and
                                                    ' the thread stops looking.
                                                    Process.GetProcessById(CInt(Path.GetFileName(d))).Kill()
                                                    Return
                                                End If
                                            Next
                                            Thread.Sleep(100)
                                        Next
                                    End Sub)
            closer.Start()
            ' The menu click returns only after the editor has ended, so editorArgs is already set
            ' when the asserts below run.
            Dim messages = Answering(Sub() main.menuClick(Item(main, "MenuEdit", "Editor úlohy"), EventArgs.Empty))
            Assert.Empty(messages)
            ' The task path is passed with backslashes and a trailing space, and the assert
            ' requires exactly that form.
            Assert.Contains(app & "\data\T1 ", editorArgs)
            Dim log = File.ReadAllText(Path.Combine(task, "uloha.log"))
            ' The UI logs both the start, with the editor's full path and the same arguments, and
            ' the end of the editor.
            Assert.Contains("UI: Spuštění editoru: " & Path.Combine(app, "vhbeditor.exe") & " " & app & "\data\T1 ", log)
            Assert.Contains("UI: Ukončení editoru.", log)

            ' DAT VUD starts no program: it hands the table to the data view (whose own jobs are FrmViewHtml's).
            messages = Answering(Sub() main.menuClick(Item(main, "MenuEdit", "Vodní díla (VUD)"), EventArgs.Empty))
            ' Only the absence of a start failure is checked here. Other boxes may still appear
            ' and be confirmed.
            Assert.DoesNotContain(messages, Function(m) m.StartsWith("Chyba při pokusu o spuštění editoru"))
            ' vmTYP and vmTABLE are module fields, read through reflection after the data view has
            ' been handed the VUD table.
            Assert.Equal("D", UiTests.Modul.GetField("vmTYP").GetValue(Nothing))
            Assert.Equal("VUD", UiTests.Modul.GetField("vmTABLE").GetValue(Nothing))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CopyRenameAndDeleteATask()
        Dim app = NewFolder()
        NewTask(app, "T1", "A;alfa;1" & vbLf)
        Dim main = StartOn(app, "T1")
        Try
            Dim tasks = UiTests.Ctl(Of ListView)(main, "LstVarianta")
            ' Kopie: FrmKopieUlohy offers the next free name T1_01.
            Dim messages = Answering(Sub() UiTests.Ctl(Of Button)(main, "BtnUlohaCopy").PerformClick(),
                                     Function(f) f.Name = "FrmKopieUlohy" AndAlso Confirm(UiTests.Ctl(Of Button)(f, "BtnOk")))
            Assert.Equal({"Úloha T1_01 byla vytvořena."}, messages)
            Dim copy = Path.Combine(app, "data", "T1_01")
            ' The copy carries the table unchanged but starts as STAV#NOVAULOHA, with a log line
            ' naming T1 as its source.
            Assert.Equal(File.ReadAllText(Path.Combine(app, "data", "T1", "vud.txt")), File.ReadAllText(Path.Combine(copy, "vud.txt")))
            Assert.Contains("STAV#NOVAULOHA", Info(copy))
            Assert.Contains("UI: Založeno na úloze: T1", File.ReadAllText(Path.Combine(copy, "uloha.log")))
            ' After the copy, the new task becomes the selected one.
            Assert.Equal("T1_01", tasks.SelectedItems(0).Text)

            ' Přejmenovat/Přesunout: the same dialog takes the new name.
            messages = Answering(Sub() UiTests.Ctl(Of Button)(main, "BtnUlohaMove").PerformClick(),
                                 Function(f) f.Name = "FrmKopieUlohy" AndAlso Confirm(UiTests.Ctl(Of Button)(f, "BtnOk"), UiTests.Ctl(Of TextBox)(f, "TextUloha"), "T2"))
            Assert.Equal({"Úloha ""T1_01"" byla přejmenována." & vbNewLine & "Nový název úlohy je ""T2""."}, messages)
            ' The rename moves the folder: T1_01 is gone and T2 holds the copy's info.
            Assert.False(Directory.Exists(copy))
            Assert.Contains("STAV#NOVAULOHA", Info(Path.Combine(app, "data", "T2")))
            Assert.Equal("T2", tasks.SelectedItems(0).Text)

            ' Smazat, confirmed.
            messages = Answering(Sub() UiTests.Ctl(Of Button)(main, "BtnUlohaDel").PerformClick())
            ' Index 1 skips the first box, which Answering confirmed as the delete question.
            Assert.Equal("Úloha ""T2"" byla odstraněna.", messages(1))
            Assert.False(Directory.Exists(Path.Combine(app, "data", "T2")))
            ' OrderBy keeps the assert independent of the list order. Besides T1, the list holds
            ' UKAZKA, which this test never writes.
            Assert.Equal({"T1", "UKAZKA"}, tasks.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SaveRefreshAndLockTheSelectedTask()
        Dim app = NewFolder()
        Dim task = NewTask(app, "T1", "A;alfa;1" & vbLf)
        Dim main = StartOn(app, "T1")
        Try
            ' Uložit writes the edited fields into the task's info file.
            UiTests.Ctl(Of TextBox)(main, "TxtUlohaT2").Text = "Labe"
            Dim messages = Answering(Sub() UiTests.Ctl(Of Button)(main, "BtnUlohaSave").PerformClick())
            Assert.Equal({"Změny v informacích o úloze byly uloženy."}, messages)
            Assert.Contains("TEXT2#Labe", Info(task))

            ' Obnovit lists a task folder made meanwhile and keeps the selection.
            NewTask(app, "T3", "")
            UiTests.Ctl(Of Button)(main, "BtnUlohaRefresh").PerformClick()
            Dim tasks = UiTests.Ctl(Of ListView)(main, "LstVarianta")
            Assert.Contains("T3", tasks.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            Assert.Equal("T1", tasks.SelectedItems(0).Text)

            ' With UILOCKS Y a selected task starts locked; the lock button unlocks it after the
            ' question (holding its info file open) and locks it again.
            UiTests.Modul.GetField("uilocks").SetValue(Nothing, "Y")
            ' Reselecting T1 makes the window apply the lock setting to it. aktivace N means
            ' locked.
            SelectTask(main, "T1")
            Assert.Equal("N", UiTests.Modul.GetField("aktivace").GetValue(Nothing))
            messages = Answering(Sub() UiTests.Ctl(Of Button)(main, "BtnUlohaAkt").PerformClick())
            Assert.Equal({"Odemknout úlohu pro editaci a výpočty?"}, messages)
            Assert.Equal("A", UiTests.Modul.GetField("aktivace").GetValue(Nothing))
            Assert.True(Item(main, "MenuSim").Enabled)
            ' Unlocking holds exactly one FileStream in fslock, the open info file.
            Assert.Single(CType(UiTests.Modul.GetField("fslock").GetValue(Nothing), FileStream()))
            ' Locking again is clicked without Answering. It asks no question; an unanswered modal
            ' dialog here would never close.
            UiTests.Ctl(Of Button)(main, "BtnUlohaAkt").PerformClick()
            Assert.Equal("N", UiTests.Modul.GetField("aktivace").GetValue(Nothing))
            Assert.False(Item(main, "MenuSim").Enabled)
            Assert.Empty(CType(UiTests.Modul.GetField("fslock").GetValue(Nothing), FileStream()))
            ' Odemknout in the menu does the same.
            Answering(Sub() Item(main, "MenuUlohaAkt").PerformClick())
            Assert.Equal("A", UiTests.Modul.GetField("aktivace").GetValue(Nothing))
        Finally
            ' Restored in Finally because the module field outlives this window and affects later
            ' tests.
            UiTests.Modul.GetField("uilocks").SetValue(Nothing, "N")
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LogShowsInTheViewerAndExportsToTheChosenFile()
        Dim app = NewFolder()
        Dim task = NewTask(app, "T1", "")
        ' The log is written with LF line ends.
        File.WriteAllText(Path.Combine(task, "uloha.log"), "Nová úloha" & vbLf & "Výpočet skončil." & vbLf)
        Dim main = StartOn(app, "T1")
        Try
            Dim shown As String = Nothing
            Answering(Sub() UiTests.Ctl(Of Button)(main, "BtnUlohaLog").PerformClick(),
                      Function(f)
                          ' Only the file viewer is handled here. Its caption and contents are
                          ' captured, and it is closed so the click can return.
                          If f.Name <> "FrmFileView" Then Return False
                          shown = f.Text & ": " & UiTests.Ctl(Of TextBox)(f, "TextView").Text
                          f.Close()
                          Return True
                      End Function)
            ' The viewer shows the LF-ended log with CRLF line ends, after the "Protokol o řešení"
            ' caption.
            Assert.Equal("Protokol o řešení: Nová úloha" & vbCrLf & "Výpočet skončil." & vbCrLf, shown)

            ' Export protokolu copies it to the file picked in the save dialog.
            Dim target = Path.Combine(NewFolder(), "T1.log")
            ' The save dialog is found through FrmMain's SaveFileDialog property and filled with a
            ' path in a fresh folder.
            Dim messages = Answering(Sub() Item(main, "MenuUlohaExpimpLog").PerformClick(), Function(f) PickPath(Dialog(main, "SaveFileDialog"), f, target))
            Assert.Equal({"Soubor s protokolem o řešení úlohy byl exportován."}, messages)
            ' The exported file matches the log byte for byte.
            Assert.Equal(File.ReadAllText(Path.Combine(task, "uloha.log")), File.ReadAllText(target))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExportAndImportThroughAFolderAndAZip()
        Dim app = NewFolder()
        ' An empty file without an extension comes back from the zip as a file.
        File.WriteAllText(Path.Combine(NewTask(app, "T1", "A;alfa;1" & vbLf), "POZNAMKY"), "")
        Dim main = StartOn(app, "T1")
        Try
            Dim out = NewFolder()
            ' Folder export: the folder dialog gets out, and the task lands in out\T1.
            Dim messages = Answering(Sub() Item(main, "MenuUlohaExpimpExp").PerformClick(), Function(f) PickPath(Dialog(main, "FolderBrowserDialog"), f, out))
            Assert.Equal("Úloha ""T1"" byla exportována" & vbCrLf & "jako ""T1"".", messages.Last())
            Assert.Equal("ID;NAZEV;HODNOTA" & vbLf & "A;alfa;1" & vbLf, File.ReadAllText(Path.Combine(out, "T1", "vud.txt")))

            messages = Answering(Sub() Item(main, "MenuUlohaExpimpImp").PerformClick(),
                                 Function(f) PickPath(Dialog(main, "FolderBrowserDialog"), f, Path.Combine(out, "T1")) OrElse Reply(f, "jako:", "T1DIR"))
            Assert.Equal("Úloha ""T1"" byla importována" & vbCrLf & "jako ""T1DIR"".", messages.Last())
            Assert.Contains("TEXT1#Úloha T1", Info(Path.Combine(app, "data", "T1DIR")))

            Dim zip = Path.Combine(out, "T1.zip")
            ' T1 is selected again so the zip export works on T1.
            SelectTask(main, "T1")
            messages = Answering(Sub() Item(main, "MenuUlohaExpimpExp").PerformClick(),
                                 Function(f) Reply(f, "do:", "Soubor zip") OrElse PickPath(Dialog(main, "SaveFileDialog"), f, zip))
            Assert.Equal("Úloha ""T1"" byla exportována" & vbCrLf & "jako ""T1"".", messages.Last())
            Assert.True(File.Exists(zip))

            messages = Answering(Sub() Item(main, "MenuUlohaExpimpImp").PerformClick(),
                                 Function(f) Reply(f, "z:", "Soubor zip") OrElse PickPath(Dialog(main, "OpenFileDialog"), f, zip) OrElse Reply(f, "jako:", "T1ZIP"))
            Assert.Equal("Úloha ""T1"" byla importována" & vbCrLf & "jako ""T1ZIP"".", messages.Last())
            Assert.Equal("ID;NAZEV;HODNOTA" & vbLf & "A;alfa;1" & vbLf, File.ReadAllText(Path.Combine(app, "data", "T1ZIP", "vud.txt")))
            Assert.True(File.Exists(Path.Combine(app, "data", "T1ZIP", "POZNAMKY")))
            ' Both imports add a task next to T1 and UKAZKA. The sort makes the check independent
            ' of list order.
            Assert.Equal({"T1", "T1DIR", "T1ZIP", "UKAZKA"}, UiTests.Ctl(Of ListView)(main, "LstVarianta").Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateSetCarriesChosenFilesAndTextsIntoAnotherTask()
        Dim app = NewFolder()
        NewTask(app, "T1", "A;alfa;1" & vbLf)
        Dim target = NewTask(app, "T2", "B;beta;2" & vbLf)
        Dim main = StartOn(app, "T1")
        Try
            Dim out = NewFolder()
            Dim messages = Answering(Sub() Item(main, "MenuUlohaExpimpUpdExp").PerformClick(),
                                     Function(f) Reply(f, "jako:", "SADA") OrElse PickPath(Dialog(main, "FolderBrowserDialog"), f, out) OrElse PickFiles(f, "vud.txt"))
            Assert.Equal("Aktualizační sada dat ""SADA"" byla vytvořena.", messages.Last())
            Dim upd = File.ReadAllLines(Path.Combine(out, "SADA", "uloha.upd"))
            ' The set's uloha.upd starts with its own id and the task's build. Its TEXT1 carries
            ' T1's text prefixed with "+".
            Assert.Equal({"ULOHA_ID#SADA", "SESTAVENI#STD"}, upd.Take(2))
            Assert.Contains("UPDATE#REWRITEFILES", upd)
            Assert.Contains("TEXT1#+Úloha T1", upd)
            ' The set holds uloha.upd in place of uloha.inf.
            Assert.False(File.Exists(Path.Combine(out, "SADA", "uloha.inf")))

            SelectTask(main, "T2")
            messages = Answering(Sub() Item(main, "MenuUlohaExpimpUpdImp").PerformClick(), Function(f) PickPath(Dialog(main, "FolderBrowserDialog"), f, Path.Combine(out, "SADA")))
            Assert.Equal("Data úlohy ""T2"" byla aktualizována/doplněna daty.", messages.Last())
            ' T2's table is replaced by T1's, since the set says REWRITEFILES.
            Assert.Equal("ID;NAZEV;HODNOTA" & vbLf & "A;alfa;1" & vbLf, File.ReadAllText(Path.Combine(target, "vud.txt")))
            ' The texts are merged: "+Úloha T1" from the set is appended to T2's "Úloha T2".
            Assert.Contains("TEXT1#Úloha T2 + Úloha T1", Info(target))
            ' uloha.upd itself is not copied into the task.
            Assert.False(File.Exists(Path.Combine(target, "uloha.upd")))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateSetOfAnotherBuildIsRefused()
        Dim app = NewFolder()
        Dim target = NewTask(app, "T1", "A;alfa;1" & vbLf)
        Dim sada = NewFolder()
        ' The set declares build ALT while T1 is STD, so the import must refuse it.
        File.WriteAllText(Path.Combine(sada, "uloha.upd"), "ULOHA_ID#SADA" & vbLf & "SESTAVENI#ALT" & vbLf & "UPDATE#REWRITEFILES" & vbLf)
        File.WriteAllText(Path.Combine(sada, "vud.txt"), "ID;NAZEV;HODNOTA" & vbLf & "B;beta;2" & vbLf)
        Dim main = StartOn(app, "T1")
        Try
            Dim messages = Answering(Sub() Item(main, "MenuUlohaExpimpUpdImp").PerformClick(), Function(f) PickPath(Dialog(main, "FolderBrowserDialog"), f, sada))
            Assert.Equal("Aktualizaci/doplnění dat nelze provést, protože aktualizační data nejsou určena pro aktuální sestavení aplikace." & vbCrLf &
                         "Aktuální sestavení aplikace: STD" & vbCrLf & "Aktualizační data: ALT", messages.Last())
            ' The refusal leaves T1's table as it was.
            Assert.Equal("ID;NAZEV;HODNOTA" & vbLf & "A;alfa;1" & vbLf, File.ReadAllText(Path.Combine(target, "vud.txt")))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MailHandsTheChosenFilesToTheMailStandIn()
        Dim app = NewFolder()
        NewTask(app, "T1", "A;alfa;1" & vbLf)
        Dim mail = NewFolder()
        ' VSTOOLS_MAILDIR points the mail job at this folder, where the message is read back as an
        ' .eml file. It is cleared in Finally.
        Environment.SetEnvironmentVariable("VSTOOLS_MAILDIR", mail)
        Dim main = StartOn(app, "T1")
        Try
            ' Of the task's files, only vud.txt and uloha.inf are checked for sending.
            Dim messages = Answering(Sub() Item(main, "MenuUlohaMail").PerformClick(), Function(f) PickFiles(f, "vud.txt", "uloha.inf"))
            Assert.Empty(messages)
            Dim eml = File.ReadAllText(Directory.GetFiles(mail, "*.eml").Single())
            ' Attachment names use the RFC 2231 form filename*=utf-8''name.
            Assert.Contains("filename*=utf-8''vud.txt", eml)
            Assert.Contains("filename*=utf-8''uloha.inf", eml)
            ' uloha.log was not checked, so the message does not name it.
            Assert.DoesNotContain("uloha.log", eml)
            ' The subject is an RFC 2047 encoded word: the UTF-8 bytes of "STD - úloha: T1" in
            ' base64.
            Assert.Contains("Subject: =?utf-8?B?" & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("STD - úloha: T1")) & "?=", eml)
        Finally
            Environment.SetEnvironmentVariable("VSTOOLS_MAILDIR", Nothing)
            main.Close()
        End Try
    End Sub

    ''' <summary>Úloha → Porovnat: compares the selected task with another in FrmCompare (rows listed when
    ''' listing is given) and returns the report that it shows; messages gets the message boxes.</summary>
    Private Shared Function Compare(ByVal main As Form, ByVal other As String, ByRef messages As List(Of String), Optional ByVal listing As Boolean = False) As String
        ' report stays Nothing if no viewer appears.
        Dim report As String = Nothing
        ' messages is ByRef so the caller gets both the viewer's report and the message boxes,
        ' which Answering confirms.
        messages = Answering(Sub() Item(main, "MenuUlohaComp").PerformClick(),
                             Function(f)
                                 If f.Name = "FrmCompare" Then
                                     UiTests.Ctl(Of ComboBox)(f, "CmbUloha").SelectedItem = other
                                     ' ChkLinesR decides whether the report lists the individual
                                     ' rows. Compare's listing argument sets it.
                                     UiTests.Ctl(Of CheckBox)(f, "ChkLinesR").Checked = listing
                                     UiTests.Ctl(Of Button)(f, "BtnOk").PerformClick()
                                 ElseIf f.Name = "FrmFileView" Then
                                     report = UiTests.Ctl(Of TextBox)(f, "TextView").Text
                                     ' The viewer is closed after reading, so the job can return.
                                     f.Close()
                                 Else
                                     Return False
                                 End If
                                 Return True
                             End Function)
        Return report
    End Function

    <Fact>
    Public Sub NetSettingsRunCaspolOnTheChosenFolder()
        Dim app = NewFolder()
        Dim policy = Path.Combine(NewFolder(), "machine.policy")
        Environment.SetEnvironmentVariable("CASPOL_POLICY", policy)
        ' The stubs\caspol path lies in the folder that contains RepoBin. The file dialog is
        ' pointed at it.
        Dim caspol = Path.Combine(Path.GetDirectoryName(RepoBin), "stubs", "caspol")
        ' No task is selected; the settings job works on the app folder.
        Dim main = UiTests.StartUi(app)
        Try
            ' Krok 1 picks the caspol stand-in, Krok 2 the folder, Krok 3 keeps the group "1".
            Dim messages = Answering(Sub() Item(main, "MenuAdminSettingsNet").PerformClick(),
                                     Function(f)
                                         ' Forms captioned "UI" are confirmed through their
                                         ' AcceptButton, and Confirm returns True.
                                         If f.Text = "UI" Then Return Confirm(f.AcceptButton)
                                         If f.GetType().Name <> "DialogForm" Then Return False
                                         ' In Mono a dialog's window is of type DialogForm. Its
                                         ' private owner field gives the CommonDialog it belongs
                                         ' to.
                                         Dim d As CommonDialog = f.GetType().GetField("owner", Hidden).GetValue(f)
                                         ' The folder dialog gets the app folder and any other
                                         ' dialog gets the caspol path. PickPath checks that the
                                         ' form belongs to that dialog.
                                         Return PickPath(d, f, If(TypeOf d Is FolderBrowserDialog, app, caspol))
                                     End Function)
            Assert.Equal("Nastavení bylo dokončeno.", messages.Last())
            ' The policy file holds a single line granting the app folder's file URL.
            Assert.Equal({"1 -url file://" & app & "\* FullTrust"}, File.ReadAllLines(policy))
        Finally
            Environment.SetEnvironmentVariable("CASPOL_POLICY", Nothing)
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CompareCountsTheDifferingRecords()
        Dim app = NewFolder()
        NewTask(app, "T1", "A;alfa;1" & vbLf & "B;beta;2" & vbLf)
        NewTask(app, "T2", "A;alfa;1" & vbLf & "B;beta;3" & vbLf & "C;gama;4" & vbLf)
        Dim main = StartOn(app, "T1")
        Try
            ' souborcomp is a module field; it points the compare's output file into the app's usr
            ' folder.
            UiTests.Modul.GetField("souborcomp").SetValue(Nothing, app & "\usr\compare.tmp")
            Dim messages As List(Of String) = Nothing
            Dim report = Compare(main, "T2", messages)
            ' T1 {A1, B2} against T2 {A1, B3, C4} gives 2 differing records: B, whose value
            ' changed, and C, found only in T2. One table was compared, and it had differences.
            Assert.Equal({"Porovnání úloh bylo dokončeno." & vbCrLf & vbCrLf & "Porovnáno celkem 1 tabulek, nalezeno 2 rozdílných záznamů v 1 tabulkách (0 chyb)."}, messages)
            ' The report names task 2 by its folder path, joined with backslashes.
            Assert.Contains("Úloha 2: " & app & "\data\T2", report)
            Assert.Contains("Tabulka: VUD", report)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CompareListsEveryRowOnlyInOneTaskAndEveryChangedRow()
        Dim app = NewFolder()
        NewTask(app, "T1", "VD01;a;1" & vbLf & "VD02;b;7" & vbLf & "VD03;c;3" & vbLf)
        NewTask(app, "T2", "VD01;a;1" & vbLf & "VD02;b;8" & vbLf & "VD04;d;4" & vbLf)
        NewTask(app, "T3", "VD01;a;1" & vbLf & "VD05;e;5" & vbLf)
        NewTask(app, "T4", "VD01;a;1" & vbLf & "VD02;b;8" & vbLf)
        NewTask(app, "T5", "VD01;a;1" & vbLf & "VD02;b;7" & vbLf & "VD03;c;3" & vbLf & "VD06;f;6" & vbLf)
        Dim main = StartOn(app, "T1")
        Try
            UiTests.Modul.GetField("souborcomp").SetValue(Nothing, app & "\usr\compare.tmp")
            Dim messages As List(Of String) = Nothing
            ' rows keeps only the numbered record lines and the summary from the report. It splits
            ' on LF and trims any trailing CR and spaces.
            Dim rows = Function(report As String) report.Split(CChar(vbLf)).Select(Function(l) l.TrimEnd()).Where(Function(l) l.StartsWith("000") Or l.StartsWith("Rozdíly"))
            ' T1 {VD01,VD02=7,VD03} against T2 {VD01,VD02=8,VD04} gives 3 records, each as a pair
            ' of lines: VD02 changed (the 1 differing existing record), VD03 only in T1, and VD04
            ' only in T2.
            Assert.Equal({"0000001: úloha 1 ;VD02;b;7", "0000001: úloha 2 ;VD02;b;8", "0000002: úloha 1 ;VD03;c;3", "0000002: úloha 2 ;záznam v úloze 2 nenalezen",
                          "0000003: úloha 1 ;záznam v úloze 1 nenalezen", "0000003: úloha 2 ;VD04;d;4", "Rozdíly: počet záznamů 3 (z toho rozdílné existující záznamy: 1)"},
                         rows(Compare(main, "T2", messages, True)))
            Assert.Contains("nalezeno 3 rozdílných záznamů", messages.Single())
            ' VD03 lies past every row of T4, whose rows are all matched.
            Assert.Contains("0000002: úloha 1 ;VD03;c;3", rows(Compare(main, "T4", messages, True)))
            ' T5 is T1 with one more line at the end.
            Assert.Equal({"0000001: úloha 1 ;záznam v úloze 1 nenalezen", "0000001: úloha 2 ;VD06;f;6", "Rozdíly: počet záznamů 1 (z toho rozdílné existující záznamy: 0)"},
                         rows(Compare(main, "T5", messages, True)))
            ' With T3 selected, T3 is task 1. {VD01,VD05} against T1's {VD01,VD02,VD03} gives VD05
            ' only in task 1 and VD02, VD03 only in task 2: 3 records.
            SelectTask(main, "T3")
            Assert.Equal({"0000001: úloha 1 ;VD05;e;5", "0000001: úloha 2 ;záznam v úloze 2 nenalezen", "0000002: úloha 1 ;záznam v úloze 1 nenalezen", "0000002: úloha 2 ;VD02;b;7",
                          "0000003: úloha 1 ;záznam v úloze 1 nenalezen", "0000003: úloha 2 ;VD03;c;3", "Rozdíly: počet záznamů 3 (z toho rozdílné existující záznamy: 0)"},
                         rows(Compare(main, "T1", messages, True)))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CheckReportsAndStandardizeRepairsTheTableStructure()
        Dim app = NewFolder()
        Dim task = NewTask(app, "T1", "")
        ' The header has X where the model has HODNOTA, so one column is missing and one is extra.
        File.WriteAllText(Path.Combine(task, "vud.txt"), "ID;NAZEV;X" & vbLf & "A;alfa;x" & vbLf)
        Dim main = StartOn(app, "T1")
        Try
            ' A single box is expected: the check reports and asks nothing.
            Dim messages = Answering(Sub() Item(main, "MenuUlohaCheck").PerformClick())
            Assert.StartsWith("Kontrola struktury tabulek byla dokončena.", messages.Single())
            Dim log = File.ReadAllText(Path.Combine(task, "uloha.log"))
            Assert.Contains("chybějící sloupec k doplnění: HODNOTA", log)
            Assert.Contains("nedefinovaný sloupec k odstranění: X", log)
            Assert.Contains("(celkem nalezeno 2 chyb v 1 tabulkách)", log)
            ' The check writes its findings only to the log and leaves the table unchanged.
            Assert.Equal("ID;NAZEV;X" & vbLf & "A;alfa;x" & vbLf, File.ReadAllText(Path.Combine(task, "vud.txt")))

            ' Standardizovat asks twice, then rewrites the table by the data model.
            messages = Answering(Sub() Item(main, "MenuUlohaStd").PerformClick())
            Assert.StartsWith("Standardizace struktury tabulek byla dokončena.", messages.Last())
            ' HODNOTA is added empty and X is dropped with its value x, which gives "A;alfa;".
            Assert.Equal({"ID;NAZEV;HODNOTA", "A;alfa;"}, File.ReadAllLines(Path.Combine(task, "vud.txt")))
            Assert.Contains("STAV#OK", Info(task))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SwitchingTheBuildAndConvertingATaskToIt()
        Dim app = NewFolder()
        Dim task = NewTask(app, "T1", "A;alfa;1" & vbLf)
        Dim main = StartOn(app, "T1")
        Try
            ' A second build that uses the same table, allowed in ui.cfg.
            File.WriteAllText(Path.Combine(app, "ui.cfg"), File.ReadAllText(Path.Combine(app, "ui.cfg")).Replace("UIMODE#STD", "UIMODE#STD;ALT"))
            ' Two lines are appended to prg.cfg: the ALT build and its ULOHACOPYCOMPARE entry for
            ' the same VUD table.
            File.AppendAllText(Path.Combine(app, "prg.cfg"), "SESTAVENI#ALT#Jiné sestavení##20160101#N#N#N#N#" & vbLf & "ULOHACOPYCOMPARE#ALT#VUD#I;I;I#Vodní díla#Y;Y;N#" & vbLf)
            ' The module's konfiguraceNacist is invoked through reflection so the running window
            ' rereads the changed configuration.
            UiTests.Modul.GetMethod("konfiguraceNacist").Invoke(Nothing, {True, True, ""})
            Dim builds = Item(main, "MenuSestaveni")
            Assert.Equal({"Standardní sestavení (STD)", "Jiné sestavení (ALT)"}, builds.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))

            ' Index 1 is the ALT entry, in the order asserted above.
            Answering(Sub() builds.DropDownItems(1).PerformClick())
            Assert.Equal("ALT", UiTests.Modul.GetField("uimode").GetValue(Nothing))
            Assert.True(CType(Item(main, "MenuSestaveni").DropDownItems(1), ToolStripMenuItem).Checked)
            Assert.StartsWith("VSTOOLS.UI (sestavení ALT)", main.Text)
            ' Switching the build does not change the task: T1's list item still carries STD in
            ' its Tag.
            Assert.Equal("STD", UiTests.Ctl(Of ListView)(main, "LstVarianta").Items.Cast(Of ListViewItem).First(Function(i) i.Text = "T1").Tag)

            ' Převést sestavení turns the STD task into an ALT one, after two confirmations.
            SelectTask(main, "T1")
            ' The two confirmations are answered Yes by Answering. The last box reports the
            ' change.
            Dim messages = Answering(Sub() Item(main, "MenuUlohaSestaveni").PerformClick())
            Assert.Equal("Sestavení úlohy bylo změněno z ""STD"" na ""ALT"".", messages.Last())
            Assert.Contains("SESTAVENI#ALT", Info(task))
            ' The converted task is reset to STAV#NOVAULOHA.
            Assert.Contains("STAV#NOVAULOHA", Info(task))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StorageIsAddedAndRemovedWithItsEmptyFolder()
        Dim app = NewFolder()
        Dim main = UiTests.StartUi(app)
        Try
            Dim storage = NewFolder()
            ' The storage folder is chosen through the folder dialog and becomes the selected row
            ' of LstUloziste.
            Answering(Sub() UiTests.Ctl(Of Button)(main, "BtnUlozisteAdd").PerformClick(), Function(f) PickPath(Dialog(main, "FolderBrowserDialog"), f, storage))
            Dim storages = UiTests.Ctl(Of ListView)(main, "LstUloziste")
            Assert.Equal(storage, storages.SelectedItems(0).Text)
            Assert.Contains("FOLDER#" & storage, File.ReadAllLines(Path.Combine(app, "usr", "ui.set")))

            ' The delete question is confirmed. The folder is empty, and it is removed from disk
            ' as well as from the list.
            Dim messages = Answering(Sub() UiTests.Ctl(Of Button)(main, "BtnUlozisteDel").PerformClick())
            Assert.Equal("Složka """ & storage & """" & vbCrLf & "byla z disku odstaněna.", messages.Last())
            Assert.False(Directory.Exists(storage))
            ' The FOLDER# line is gone from ui.set after the delete.
            Assert.DoesNotContain("FOLDER#" & storage, File.ReadAllLines(Path.Combine(app, "usr", "ui.set")))
        Finally
            main.Close()
        End Try
    End Sub
End Class
