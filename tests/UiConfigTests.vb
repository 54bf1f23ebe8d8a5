Imports System.IO
Imports System.Reflection
Imports Xunit

' The configuration, data model and help jobs of VSTOOLS.UI, run as their menus and buttons start
' them, on the main window that UiTests.StartUi shows.
Partial Public Class UiTests
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>The default instance of a form of the UI (My.Forms.name).</summary>
    Private Shared Function DefaultForm(ByVal name As String) As Form
        Dim forms = GetType(UI.FrmMain).Assembly.GetType("UI.My.MyProject").GetProperty("Forms", Flags).GetValue(Nothing)
        Return forms.GetType().GetProperty(name).GetValue(forms)
    End Function

    ''' <summary>Runs a form's event handler, as the event that the designer wires to it does.</summary>
    Private Shared Sub Raise(ByVal target As Object, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        target.GetType().GetMethod(handler, Flags).Invoke(target, {target, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>A menu item of the form's menu, at any depth.</summary>
    Friend Shared Function Item(ByVal f As Form, ByVal name As String) As ToolStripItem
        Dim items As IEnumerable(Of ToolStripItem) = f.Controls.OfType(Of MenuStrip).SelectMany(Function(m) m.Items.Cast(Of ToolStripItem)).ToList()
        Do Until items.Any(Function(i) i.Name = name)
            items = items.OfType(Of ToolStripMenuItem).SelectMany(Function(i) i.DropDownItems.Cast(Of ToolStripItem)).ToList()
        Loop
        Return items.First(Function(i) i.Name = name)
    End Function

    ''' <summary>The page that the data model view shows.</summary>
    Private Shared Function Page() As String
        Return Ctl(Of UI.HtmlBrowser)(DefaultForm("FrmViewHtml"), "WBrowser").DocumentText
    End Function

    ''' <summary>Calls answer for every visible form every 100 ms while the job runs.</summary>
    Private Shared Function Answering(ByVal answer As Action(Of Form)) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
                                       answer(f)
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    <Fact>
    Public Sub ConfigurationEditsARowSortsSavesAndReloads()
        Dim app = NewFolder()
        Dim main = StartUi(app)
        Dim config = DefaultForm("FrmConfig")
        Try
            SetField("vmPOCETSLOUPCU", 3)
            config.Show()
            Dim files = Ctl(Of DataGridView)(config, "DGFile")
            Dim codes = Function() files.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("DGFileCol1").Value)).ToArray()
            Dim shipped = File.ReadLines(Path.Combine(RepoBin, "prg.cfg")).Where(Function(l) l.StartsWith("FILE#")).Select(Function(l) l.Split("#"c)(1)).ToArray()
            Assert.Equal(shipped, codes())
            Assert.Equal("STD", Ctl(Of ComboBox)(config, "CmbUIMode").Text)

            ' A double-click on the Tabulky tab sorts its rows (acronym, then code).
            Dim tabs = Ctl(Of TabControl)(config, "TabsConfig")
            tabs.SelectedTab = tabs.TabPages("TabFile")
            files.CurrentCell = files.Rows(0).Cells(0)
            Raise(config, "TabsConfig_DoubleClick")
            Assert.Equal(Split("@ERR,@INFO,@INFOUPD,@LOG,@MSG,@RZ_DAT,@RZ_INF,@RZ_TAB,@RZ_ULO,GRAFJPRF,GRAFJTOK,GRAFPRF,GRAFTOK,JAK_VST,JAK_VSTDAT,NA_MTDJ,NACHAR,NADRZ,OPA_NAD,OPA_UTOK,PRF_CASJ,PRF_CASJV,PRF_JEV,PRFCASJ,PRFJEV,PRFJEVAG,PRFJEVHLG,PRFVSCAS,S_REDP,SNA_MTDJ,SNA_MTDJKF,SUTOK_MTDJ,SUTOK_MTDJKF,UK_JAK,UTOK,UTOK_CASJ,UTOK_MTDJ,UTOK_QV,VUD,VYMEZ_UZ", ","), codes())

            ' The user opens the VUD row, opens its column list, adds a fourth column and confirms
            ' both dialogs; the row dialog counts the list's values as it changes.
            Dim columns = files.Columns("DGFileCol3").Index
            Dim counted As Object = Nothing
            Dim escapes = 0
            Dim timer = Answering(Sub(f)
                                      If f.Name = "FrmConfigRowA" Then
                                          Ctl(Of DataGridView)(f, "DGRowA").Rows(2).Cells(1).Value = "HODNOTA;POZNAMKA"
                                          Raise(f, "LblCloseOk_Click")
                                      ElseIf f.Name = "FrmConfigRow" AndAlso f.Tag Is Nothing Then
                                          f.Tag = "EDITING"
                                          Dim row = Ctl(Of DataGridView)(f, "DGRow")
                                          f.BeginInvoke(Sub()
                                                            ' Escape with no current cell asks nothing.
                                                            row.CurrentCell = Nothing
                                                            Raise(f, "DGRow_KeyUp", New KeyEventArgs(Keys.Escape))
                                                            row.CurrentCell = row.Rows(columns).Cells(1)
                                                            Modul.GetMethod("editConfigRowA").Invoke(Nothing, {columns})
                                                            counted = row.Rows(columns).Cells(2).Value
                                                            Raise(f, "LblCloseOk_Click")
                                                        End Sub)
                                      ElseIf f.Name = "FrmMsgBox" Then
                                          Ctl(Of Button)(f, "BtnYes").PerformClick()
                                      ElseIf f.Text = "Zrušit změny" Then
                                          escapes += 1
                                          f.Close()
                                      End If
                                  End Sub)
            Modul.GetMethod("editConfigRow").Invoke(Nothing, {files, Array.IndexOf(codes(), "VUD")})
            Assert.Equal(4, counted)
            Assert.Equal(0, escapes)
            Ctl(Of Button)(config, "BtnSaveCfg").PerformClick()
            timer.Stop()

            Assert.Contains("FILE#VUD#vud.txt#ID;NAZEV;HODNOTA;POZNAMKA#C;C;N#Vodní díla#VUD#Identifikátor;Název;Hodnota#Y;N;N###", File.ReadAllLines(Path.Combine(app, "prg.cfg")))
            Assert.Equal({"UIMODE#STD", "UIADMIN#N", "UILOCKS#N", "UISTARTDLG#N", "UICOLORVUL#Y", "VMPOCETSLOUPCU#3"}, File.ReadAllLines(Path.Combine(app, "ui.cfg")))
            ' Its data-model buttons show the model of the saved configuration.
            Ctl(Of Button)(config, "BtnDMT").PerformClick()
            Assert.Contains("<TD WIDTH=""150"">POZNAMKA", Page())
            DefaultForm("FrmViewHtml").Close()
            ' Closing the saved configuration reloads it.
            config.Close()
            Dim tables As Object(,) = Modul.GetField("ulohasoubory").GetValue(Nothing)
            Dim vud = Enumerable.Range(0, tables.GetLength(1)).Single(Function(j) tables(1, j) = "VUD")
            Assert.Equal("ID;NAZEV;HODNOTA;POZNAMKA", tables(3, vud))
        Finally
            config.Dispose()
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DataModelShowsATableByPagesWithFilterAndColumnCount()
        Dim app = NewFolder()
        Dim main = StartUi(app)
        ' The table's acronym (FILE field 6) differs from its id (field 1).
        Dim cfg = Path.Combine(app, "prg.cfg")
        File.WriteAllText(cfg, File.ReadAllText(cfg).Replace("#Vodní díla#VUD#", "#Vodní díla#VODNI_DILA#"))
        File.WriteAllLines(Path.Combine(app, "data", "UKAZKA", "vud.txt"), {"ID;NAZEV;HODNOTA"}.Concat(Enumerable.Range(1, 2500).Select(Function(i) i & ";D" & i.ToString("0000") & ";" & i)))
        Try
            CType(Item(main, "MenuAdminDAT"), ToolStripMenuItem).PerformClick()
            Dim view = DefaultForm("FrmViewHtml")
            Assert.Contains("VODNI_DILA", Page())
            Dim list = Ctl(Of ListView)(view, "ListViewData")
            Assert.Equal("VUD", list.Items(0).Tag)

            ' A click on the table shows its first page of 1000 rows.
            list.Items(0).Selected = True
            Raise(view, "ListViewData_MouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Assert.Contains("<TD>D0001", Page())
            Assert.DoesNotContain("<TD>D1001", Page())
            Assert.Equal("2500 záznamů", Item(view, "WBMenuDInfo").Text)
            Assert.Equal("1/3", Item(view, "WBMenuDNum").Text)
            ' Paging keeps going while the user holds a selection in the page.
            Ctl(Of UI.HtmlBrowser)(view, "WBrowser").Focus()
            Ctl(Of UI.HtmlBrowser)(view, "WBrowser").SelectAll()
            CType(Item(view, "WBMenuDNext"), ToolStripMenuItem).PerformClick()
            Assert.Contains("<TD>D1001", Page())
            Assert.Equal("2/3", Item(view, "WBMenuDNum").Text)
            CType(Item(view, "WBMenuDLast"), ToolStripMenuItem).PerformClick()
            Assert.Contains("<TD>D2500", Page())
            Assert.Equal("3/3", Item(view, "WBMenuDNum").Text)

            ' The filter "column:text" keeps the matching rows.
            Item(view, "WBMenuDFiltr").Text = "1:D24"
            CType(Item(view, "WBMenuDDo"), ToolStripMenuItem).PerformClick()
            Assert.Contains("<TD>D2401", Page())
            Assert.DoesNotContain("<TD>D0001", Page())
            Assert.Equal("100 záznamů", Item(view, "WBMenuDInfo").Text)
            ' Exactly 1000 matching rows fill one page.
            Item(view, "WBMenuDFiltr").Text = "1:D1"
            CType(Item(view, "WBMenuDDo"), ToolStripMenuItem).PerformClick()
            Assert.Equal("1000 záznamů", Item(view, "WBMenuDInfo").Text)
            Assert.Equal("1/1", Item(view, "WBMenuDNum").Text)
            ' A filter typed into the prompt of WBMenuDInfo is used.
            Dim prompt = Answering(Sub(f)
                                       If f.Text <> "Filtr" Then Return
                                       f.Controls.OfType(Of TextBox).Single().Text = "1:D2500"
                                       f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                   End Sub)
            CType(Item(view, "WBMenuDInfo"), ToolStripMenuItem).PerformClick()
            prompt.Stop()
            Assert.Equal("1 záznamů", Item(view, "WBMenuDInfo").Text)

            ' The column count of the table overview is chosen from a list and kept in ui.cfg.
            Dim timer = Answering(Sub(f)
                                      If f.Name = "FrmMsgBox" Then
                                          Ctl(Of ComboBox)(f, "CmbMsg").SelectedItem = "2"
                                          Ctl(Of Button)(f, "BtnYes").PerformClick()
                                      End If
                                  End Sub)
            CType(Item(view, "WBMenuSC"), ToolStripMenuItem).PerformClick()
            timer.Stop()
            Assert.Equal(2, Modul.GetField("vmPOCETSLOUPCU").GetValue(Nothing))
            Assert.Contains("VMPOCETSLOUPCU#2", File.ReadAllLines(Path.Combine(app, "ui.cfg")))
            view.Close()
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub HelpMenuShowsAboutStartDialogAndPdf()
        Dim app = NewFolder()
        Dim main = StartUi(app)
        Dim help = CType(Item(main, "MenuNap"), ToolStripMenuItem).DropDownItems.OfType(Of ToolStripMenuItem)
        Try
            ' ABOUT: "A" on the splash turns the administration on for this session only.
            help.First(Function(i) i.Text = "O aplikaci").PerformClick()
            Dim splash = DefaultForm("FrmSplash")
            Assert.True(splash.Visible)
            Raise(splash, "FrmSplash_KeyPress", New KeyPressEventArgs("A"c))
            Assert.Equal("Y", Modul.GetField("uiadmin").GetValue(Nothing))
            Assert.True(Item(main, "MenuAdmin").Available)
            Assert.Contains("UIADMIN#N", File.ReadAllLines(Path.Combine(app, "ui.cfg")))

            ' STARTDLG: confirming the dialog with "do not show" unchecked writes UISTARTDLG#Y.
            help.First(Function(i) i.Text = "Úvodní dialog").PerformClick()
            Dim start = DefaultForm("FrmUvod")
            Assert.True(start.Visible)
            Ctl(Of CheckBox)(start, "ChkDisable").Checked = False
            Ctl(Of Button)(start, "BtnOK").PerformClick()
            Assert.Contains("UISTARTDLG#Y", File.ReadAllLines(Path.Combine(app, "ui.cfg")))

            ' A .pdf help file opens in FrmFileView.
            File.WriteAllText(Path.Combine(app, "navod.pdf"), "%PDF-1.4")
            Modul.GetMethod("napoveda").Invoke(Nothing, {"navod.pdf"})
            Dim viewer = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Name = "FrmFileView")
            Assert.EndsWith("navod.pdf", viewer.Controls.Find("PdfView", True)(0).Text)
            viewer.Close()
        Finally
            main.Close()
        End Try
    End Sub
End Class
