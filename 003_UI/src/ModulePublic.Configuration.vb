Imports System.IO

Partial Module ModulePublic

    ''' <summary>
    ''' The builds that ui.cfg's UIMODE allows (a list separated by ";", as FrmConfig offers it);
    ''' the first one is the build at startup. Empty allows every SESTAVENI of prg.cfg.
    ''' </summary>
    Private uimodeseznam As String = ""

    '
    'Načtení konfigurace (ui.cfg, prg.cfg), sestavení nabídek a obnovení seznamů
    '
    Public Sub konfiguraceNacist(ByVal obnovit As Boolean, ByVal nacistUiCfg As Boolean, ByVal kodsestaveni As String)
        Dim pole As Object, i As Object, j As Object
        On Error GoTo chyba

        'ui.cfg (KEY#hodnota)
        If nacistUiCfg And File.Exists(souboruicfg) Then
            For Each radek As String In File.ReadAllLines(souboruicfg, System.Text.Encoding.Default)
                pole = Split(radek, "#")
                If UBound(pole) < 1 Then Continue For
                Select Case UCase(pole(0))
                    ' UIMODE keeps its whole list for the build filter below, but only its first
                    ' entry becomes the startup build; for example, "A;B" leaves uimode as "A".
                    Case "UIMODE" : uimodeseznam = pole(1) : uimode = Split(pole(1), ";")(0)
                    Case "UIADMIN" : uiadmin = pole(1)
                    Case "UILOCKS" : uilocks = pole(1)
                    Case "UISTARTDLG" : uistartdlg = pole(1)
                    Case "UICOLORVUL" : uicolorvul = pole(1)
                    Case "VMPOCETSLOUPCU" : vmPOCETSLOUPCU = pole(1)
                End Select
            Next
        End If
        ' A build code passed in by the caller overrides the choice from ui.cfg, but it must still
        ' pass the offered-builds check further down or it is replaced.
        If kodsestaveni <> "" Then uimode = kodsestaveni

        'prg.cfg - pole číslovaná jako sloupce DG...Col1, Col2, ... ve FrmConfig
        Dim cfg() As String = File.ReadAllLines(souborprgcfg, System.Text.Encoding.Default)
        ' An upper bound of -1 on the second dimension leaves each table with zero columns, so
        ' every call rebuilds them from scratch; the first bound is the highest field index kept
        ' from each line.
        ReDim sestaveni(9, -1)
        ReDim ulohasoubory(11, -1)
        ReDim ulohy(4, -1)
        ReDim ulohacopycompare(6, -1)
        ReDim uilabels(3, -1)
        ReDim projektwebmap(5, -1)
        ReDim ulohamenu(5, -1)
        ReDim uloharun(11, -1)
        ReDim ulohaedit(10, -1)
        ReDim ulohahelp(6, -1)
        ' The first pass reads settings and tables that belong to no single build; the
        ' build-specific rows are read later, once uimode is final.
        For Each radek As String In cfg
            pole = Split(radek, "#")
            Select Case pole(0)
                Case "SEPARATOR" : odd = If(pole(1) = "TAB", vbTab, pole(1))
                Case "FILE"
                    Select Case pole(1)
                        Case "@LOG" : fsouborlog = pole(2)
                        Case "@ERR" : fsouborerr = pole(2)
                        Case "@MSG" : fsoubormsg = pole(2)
                        Case "@INFO" : fsouborinfo = pole(2)
                        Case "@INFOUPD" : fsouborinfoupd = pole(2)
                        ' FILE lines whose name is not one of the five above become rows of
                        ' ulohasoubory.
                        Case Else : konfiguraceRadek(ulohasoubory, pole)
                    End Select
                Case "SESTAVENI" : konfiguraceRadek(sestaveni, pole)
                Case "ULOHA" : konfiguraceRadek(ulohy, pole)
                Case "ULOHACOPYCOMPARE" : konfiguraceRadek(ulohacopycompare, pole)
                Case "UI" : konfiguraceRadek(uilabels, pole)
                Case "PROJEKTWEBMAP" : konfiguraceRadek(projektwebmap, pole)
            End Select
        Next

        'sestavení k výběru (povolená v UIMODE, jen pro správce dle sloupce Admin); aktuální musí být mezi nimi
        Dim nabidka As New List(Of Integer)
        ' A build is offered when UIMODE is empty or names it, and when it is not admin-only or
        ' the user is an administrator. The ";" around both values stops "A" from matching inside
        ' "AB".
        For i = 0 To UBound(sestaveni, 2)
            If (uimodeseznam = "" Or InStr(";" & uimodeseznam & ";", ";" & sestaveni(1, i) & ";") > 0) And (sestaveni(5, i) <> "Y" Or uiadmin = "Y") Then nabidka.Add(i)
        Next
        ' If the chosen build is not offered, the first offered one takes its place; if nothing is
        ' offered, uimode stays unchanged.
        If nabidka.Count > 0 And Not nabidka.Exists(Function(r) sestaveni(1, r) = uimode) Then uimode = sestaveni(1, nabidka(0))
        uimodev = ""
        splashinfo = ""
        ' If several SESTAVENI rows share the current code, the last one sets uimodev, splashinfo
        ' and the image.
        For i = 0 To UBound(sestaveni, 2)
            If sestaveni(1, i) = uimode Then
                uimodev = sestaveni(4, i)
                splashinfo = sestaveni(9, i)
                If sestaveni(3, i) <> "" And File.Exists(adresarexe & "\" & sestaveni(3, i)) Then frmsplashimg = Image.FromFile(adresarexe & "\" & sestaveni(3, i))
            End If
        Next

        'nabídky, spouštění a nápověda aktuálního sestavení
        For Each radek As String In cfg
            pole = Split(radek, "#")
            If UBound(pole) < 1 Then Continue For
            If pole(1) <> uimode Then Continue For
            Select Case pole(0)
                Case "ULOHAMENU" : pole(2) = UCase(pole(2)) : konfiguraceRadek(ulohamenu, pole)
                Case "ULOHARUN" : konfiguraceRadek(uloharun, pole)
                Case "ULOHAEDIT" : konfiguraceRadek(ulohaedit, pole)
                Case "ULOHAHELP" : konfiguraceRadek(ulohahelp, pole)
            End Select
        Next

        With FrmMain
            .MenuAdmin.Visible = (uiadmin = "Y")
            ' Old buttons are cleared because konfiguraceNabidka adds new ones for RUN and EDIT.
            ' HELP passes 0 as the button column, so it adds none.
            .PanelL2B.Controls.Clear()
            ' Tag fields as menuClick reads them: RUN#programy#výstupní stav#povolené stavy#start#konec,
            ' EDIT#editor#stavy#start#konec, HELP#soubor.
            konfiguraceNabidka(.MenuSim, uloharun, "RUN", {4, 5, 7, 9, 10}, 6, 11)
            konfiguraceNabidka(.MenuEdit, ulohaedit, "EDIT", {5, 4, 8, 9}, 6, 10)
            konfiguraceNabidka(.MenuNap, ulohahelp, "HELP", {4}, 5, 0)
            ' The panel is shown only if some row asked for a button.
            .PanelL2B.Visible = .PanelL2B.Controls.Count > 0

            .MenuSestaveni.DropDownItems.Clear()
            For Each r In nabidka
                Dim item As ToolStripMenuItem = .MenuSestaveni.DropDownItems.Add(sestaveni(2, r) & " (" & sestaveni(1, r) & ")", Nothing, AddressOf FrmMain.menuClick)
                item.Tag = "SESTAVENI#" & sestaveni(1, r)
                item.Checked = (sestaveni(1, r) = uimode)
            Next
            ' The build menu appears only when there are at least two builds to choose between.
            .MenuSestaveni.Visible = nabidka.Count > 1

            menuUlohaItemsSet(.MenuUloha)
            menuUlohaItemsSet(.PanelL1A)
            menuUlohaItemsSet(.PanelL2A)

            'popisky TEXT1..TEXT6 dle sestavení (UI#sestavení#TEXTn#popisek, prázdný popisek prvek skryje)
            Dim popisky() As Object = {.LblUlohaT1, .LblUlohaT2, .LblUlohaT3, .LblUlohaT4, .LblUlohaT5, .LblUlohaT6}
            Dim texty() As Object = {.TxtUlohaT1, .TxtUlohaT2, .TxtUlohaT3, .TxtUlohaT4, .TxtUlohaT5, .TxtUlohaT6}
            ' Each of the six label/text pairs starts from uilabelsdefault. A UI row for the
            ' current build with key TEXTn replaces that default, and the last matching row wins.
            For i = 0 To 5
                Dim popis As Object = uilabelsdefault(i)
                For j = 0 To UBound(uilabels, 2)
                    If uilabels(1, j) = uimode And uilabels(2, j) = "TEXT" & (i + 1) Then popis = uilabels(3, j)
                Next
                zobrazeniPrvku(popisky(i), texty(i), popis)
            Next

            FrmSplash.LblSpashApp.Text = textVerzeSestaveni(True)
            FrmSplash.LblSplash2.Text = splashinfo
            If frmsplashimg IsNot Nothing Then FrmSplash.BackgroundImage = frmsplashimg
            .Text = textVerzeSestaveni(False)

            ' At startup the lists are still empty and are filled in any case.
            If obnovit Or .LstUloziste.Items.Count = 0 Then resetForm()
        End With
        Exit Sub

' Any error in the steps above, such as a missing prg.cfg, lands here. The remaining steps are
' skipped and one critical message is shown.
chyba:
        DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, "Chyba při načítání konfigurace!", False, False, "CRITICAL")
    End Sub

    ''' <summary>Appends one configuration line as a column: field k of the line goes to row k.</summary>
    Private Sub konfiguraceRadek(ByRef cil As Object(,), ByVal pole As Object)
        ' The new column index equals the current column count. ReDim Preserve is allowed here
        ' because only the last dimension grows.
        Dim j As Integer = UBound(cil, 2) + 1
        ReDim Preserve cil(UBound(cil, 1), j)
        ' Field 0, the line type, is never stored. Fields beyond the table's rows are dropped, and
        ' rows the line does not reach stay Nothing.
        For k = 1 To Math.Min(UBound(pole), UBound(cil, 1))
            cil(k, j) = pole(k)
        Next
    End Sub

    ''' <summary>
    ''' Fills a dynamic menu in the order of column 2 (Pořadí): 0 gives the menu's own text, "-" a
    ''' separator. Admin-only rows show for the administrator, and a button column "Y" or "Y:text"
    ''' adds a button to PanelL2B with the same Tag.
    ''' </summary>
    Private Sub konfiguraceNabidka(ByVal menu As ToolStripMenuItem, ByVal pole As Object(,), ByVal akce As String, ByVal sloupce() As Integer, ByVal admin As Integer, ByVal tlacitko As Integer)
        menu.DropDownItems.Clear()
        ' Columns are sorted by the numeric value of column 2, so "10" comes after "2", and
        ' non-numeric text counts as 0. OrderBy is stable, so equal values keep their file order.
        For Each r In Enumerable.Range(0, UBound(pole, 2) + 1).OrderBy(Function(x) Val(pole(2, x)))
            ' Admin-only rows are skipped before anything else, including the row that would set
            ' the menu text.
            If pole(admin, r) = "Y" And uiadmin <> "Y" Then Continue For
            Dim tag As String = akce
            For Each s In sloupce
                tag = tag & "#" & pole(s, r)
            Next
            ' The order-0 row only renames the menu and adds no item, so a menu holding only that
            ' row ends up hidden.
            If Trim(pole(2, r)) = "0" Then
                menu.Text = pole(3, r)
            ElseIf pole(3, r) = "-" Then
                menu.DropDownItems.Add(New ToolStripSeparator)
            Else
                menu.DropDownItems.Add(CStr(pole(3, r)), Nothing, AddressOf FrmMain.menuClick).Tag = tag
                ' A button column of "Y" labels the button with the item text, while "Y:Run"
                ' labels it with the text after the colon ("Run").
                If tlacitko > 0 AndAlso Mid(pole(tlacitko, r), 1, 1) = "Y" Then
                    Dim btn As New Button
                    btn.Text = If(Mid(pole(tlacitko, r), 2, 1) = ":", Mid(pole(tlacitko, r), 3), pole(3, r))
                    btn.Tag = tag
                    btn.AutoSize = True
                    btn.Dock = DockStyle.Left
                    AddHandler btn.Click, AddressOf FrmMain.menuClick
                    FrmMain.PanelL2B.Controls.Add(btn)
                    ' With Dock set to Left, bringing each new button to the front places it to
                    ' the right of the buttons added before it.
                    btn.BringToFront()
                End If
            End If
        Next
        menu.Visible = menu.DropDownItems.Count > 0
    End Sub

    '
    'Zámek úlohy: "A" odemkne (otevře info soubor úlohy se sdílením jen pro čtení), "D" zamkne
    '
    Public Sub ulohaAktivace(ByVal akce As String, ByVal vse As Boolean)
        ' BtnUlohaAkt.Tag: title; unlocked; locked; locked (other build); locked (open elsewhere).
        ' The state index below picks the text after the title and the image of ImageListBtnAkt.
        Dim texty As Object = Split(FrmMain.BtnUlohaAkt.Tag & ";;;;", ";")
        Dim soubor As String = adresarvar & "\" & fsouborinfo
        Dim zamky As New List(Of IO.FileStream)
        ' Streams are closed to release their locks: all of them when vse is set, otherwise only
        ' the one open on this task's info file. Every other stream is kept.
        For Each fs In fslock
            If vse Or String.Compare(fs.Name, Path.GetFullPath(soubor), True) = 0 Then fs.Close() Else zamky.Add(fs)
        Next
        fslock = zamky.ToArray()

        Dim jinesestaveni As Boolean = False
        ' A selected variant with a non-empty Tag counts as another build's variant, which
        ' prevents unlocking and gives state 2.
        For Each item As ListViewItem In FrmMain.LstVarianta.SelectedItems
            If CStr(item.Tag) <> "" Then jinesestaveni = True
        Next
        Dim stav As Integer = If(jinesestaveni, 2, 1)
        ' Unlocking needs action "A", a single task (not vse), no variant from another build, at
        ' least one selected variant, and an existing info file.
        If akce = "A" And Not vse And Not jinesestaveni And FrmMain.LstVarianta.SelectedItems.Count > 0 And File.Exists(soubor) Then
            ' OrElse asks for confirmation only when UILOCKS is "Y"; otherwise it unlocks without
            ' asking.
            If uilocks <> "Y" OrElse DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, "Odemknout úlohu pro editaci a výpočty?", True, False, "QUESTION") = "YES" Then
                Try
                    ' The stream stays open in fslock and holds the lock until a later call closes
                    ' it. If the open fails with an IOException, state 3 is shown instead.
                    fslock = fslock.Concat({File.Open(soubor, FileMode.Open, FileAccess.Read, FileShare.Read)}).ToArray()
                    stav = 0
                Catch ex As IOException
                    stav = 3
                End Try
            End If
        End If

        ' State maps to aktivace as 0 → "A", 1 and 2 → "N", 3 → "L".
        aktivace = {"A", "N", "N", "L"}(stav)
        With FrmMain
            .BtnUlohaAkt.Image = .ImageListBtnAkt.Images(stav)
            ' The tooltip joins the title with the Tag part for the state; state 2, for example,
            ' shows the title and the fourth part.
            .ToolTip.SetToolTip(.BtnUlohaAkt, texty(0) & ": " & texty(stav + 1))
            ' Only state 0 enables simulation, editing, saving and deleting, and the activate item
            ' is always enabled exactly when these are not.
            Dim odemknuto As Boolean = (aktivace = "A")
            .MenuSim.Enabled = odemknuto
            .MenuEdit.Enabled = odemknuto
            .PanelL2B.Enabled = odemknuto
            .BtnUlohaSave.Enabled = odemknuto
            .MenuUlohaSave.Enabled = odemknuto
            .BtnUlohaDel.Enabled = odemknuto
            .MenuUlohaDel.Enabled = odemknuto
            .MenuUlohaAkt.Enabled = Not odemknuto
            .MenuUlohaDeakt.Enabled = odemknuto
        End With
    End Sub

End Module
