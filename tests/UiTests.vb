Imports System.IO
Imports System.Reflection
Imports Xunit

' Drives VSTOOLS.UI in this process: its main window (the default instance that ModulePublic uses)
' starts from the shipped ui.cfg and prg.cfg, and the module's jobs run as the menus start them.
' The module and My.Forms are Friend, so they are reached through reflection.
Public Class UiTests
    Friend Shared ReadOnly Modul As Type = GetType(UI.FrmMain).Assembly.GetType("UI.ModulePublic")

    Private Shared Sub SetField(ByVal name As String, ByVal value As Object)
        Modul.GetField(name).SetValue(Nothing, value)
    End Sub

    ''' <summary>Starts FrmMain on a copy of bin/'s ui.cfg, prg.cfg and data, with its own user folder.</summary>
    Friend Shared Function StartUi(ByVal app As String) As Form
        For Each f In {"ui.cfg", "prg.cfg"}
            File.Copy(Path.Combine(RepoBin, f), Path.Combine(app, f), True)
        Next
        My.Computer.FileSystem.CopyDirectory(Path.Combine(RepoBin, "data"), Path.Combine(app, "data"))
        SetField("adresarexe", app)
        SetField("adresardata", app & "\data")
        SetField("souboruicfg", app & "\ui.cfg")
        SetField("souborprgcfg", app & "\prg.cfg")
        SetField("adresarusr", app & "\usr")
        SetField("souborset", app & "\usr\ui.set")
        SetField("adresartmp", app & "\tmp")
        Dim forms = GetType(UI.FrmMain).Assembly.GetType("UI.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim main As Form = forms.GetType().GetProperty("FrmMain").GetValue(forms)
        main.Show()
        Return main
    End Function

    Friend Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub NewTaskAppearsInTheListWithItsInfoFile()
        Dim app = NewFolder()
        Dim main = StartUi(app)
        Try
            Dim tasks = Ctl(Of ListView)(main, "LstVarianta")
            Assert.Equal({"UKAZKA"}, tasks.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            Dim menu = Ctl(Of MenuStrip)(main, "MenuStrip")
            Assert.StartsWith("RUN#ZENRAFEN.exe * ", CStr(CType(menu.Items("MenuSim"), ToolStripMenuItem).DropDownItems(0).Tag))

            ' The user names the task in FrmKopieUlohy and confirms both dialogs.
            Dim messages As New List(Of String)
            Dim timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
                                           If f.Name = "FrmKopieUlohy" Then
                                               Ctl(Of TextBox)(f, "TextUloha").Text = "NOVA"
                                               Ctl(Of Button)(f, "BtnOk").PerformClick()
                                           ElseIf f.Name = "FrmMsgBox" Then
                                               messages.Add(Ctl(Of Label)(f, "LblMsg").Text)
                                               Ctl(Of Button)(f, "BtnYes").PerformClick()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            Modul.GetMethod("ulohaNova").Invoke(Nothing, Nothing)
            timer.Stop()

            Assert.Equal({"Úloha ""NOVA"" byla vytvořena."}, messages)
            Assert.Equal({"NOVA", "UKAZKA"}, tasks.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(s) s))
            Assert.Equal("NOVA", tasks.SelectedItems(0).Text)
            Dim info = File.ReadAllLines(Path.Combine(app, "data", "NOVA", "uloha.inf"))
            Assert.Equal({"ULOHA_ID#NOVA", "SESTAVENI#STD"}, info.Take(2))
            Assert.Contains("STAV#NOVAULOHA", info)
            Assert.Equal("Nová úloha", Ctl(Of TextBox)(main, "TxtUlohaStav").Text)
            Assert.Equal("ID;NAZEV;HODNOTA", File.ReadAllLines(Path.Combine(app, "data", "NOVA", "vud.txt"))(0))
            ' The edit lock (uilocks N) followed the selection from UKAZKA to the new task.
            Assert.Equal("A", Modul.GetField("aktivace").GetValue(Nothing))
            Dim locks As FileStream() = Modul.GetField("fslock").GetValue(Nothing)
            Assert.Equal({"NOVA"}, locks.Select(Function(l) Path.GetFileName(Path.GetDirectoryName(l.Name.Replace("\", "/")))))
        Finally
            main.Close()
        End Try
    End Sub
End Class
