' Lets the user pick a data folder and manage the stores kept in a '#'-delimited definitions file
' whose path is held in FrmMain.soubordef. Each store is one CODE line (code, type, build, name,
' timestamp, prefix, note) plus any number of DATA lines keyed by the same code, type and build.
' Add, edit, duplicate and delete rewrite the file and then call srcSeznam to rebuild the list.
' Choosing a folder reads prg.cfg to find an info file whose SESTAVENI value becomes the required
' build in ChkSestaveni.Tag, which drives colouring and which buttons are enabled. Every file
' routine uses file number 1, so none may run while another holds it open.
Imports System.IO
Imports System.Text
Imports DLLTOOLS
Imports System.Windows.Forms

Public Class FrmParams
    ''' <summary>
    ''' drag, mousex and mousey are shared by the three LblHead mouse handlers: the flag marks a
    ''' drag in progress and the pair holds the cursor's offset from the form's top-left corner
    ''' taken at press time.
    ''' </summary>
    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer

    Private Sub MenuLNLic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNLic.Click
        ' The licence PDF is looked up in the application's startup folder and shown in the shared
        ' viewer with the menu text as caption.
        Dim soubor As Object = System.Windows.Forms.Application.StartupPath & "\licence.pdf"
        FrmFileView.fileView(MenuLNLic.Text, soubor, False, Me)
    End Sub
    Private Sub MenuLNOap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNOap.Click
        FrmSplash.Show()
    End Sub

    Private Sub MenuLNNap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNNap.Click
        ' The help PDF is the executable path with ".exe" replaced case-insensitively at every
        ' occurrence, e.g. C:\Prg\Loader.EXE becomes C:\Prg\Loader.pdf.
        Dim soubor As Object = Replace(Application.ExecutablePath, ".exe", ".pdf", 1, -1, CompareMethod.Text)
        FrmFileView.fileView(MenuLNNap.Text, soubor, True, Me)
    End Sub

    Private Sub KonecToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KonecToolStripMenuItem.Click
        ' Clearing the data path is the only thing that sets this exit apart from the run item
        ' below, which closes with the chosen path kept.
        TxtData.Text = ""
        Me.Close()
    End Sub
    Private Sub SpustitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpustitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub MenuLULog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLULog.Click
        ' With Resume Next, a failing later statement is skipped rather than raised, so the Err
        ' check after FileOpen is the only failure that is reported; a short config line simply
        ' leaves the path unset.
        On Error Resume Next

        ' The config file path is read from the form's Tag, which must already hold it when this
        ' menu is used.
        Dim soubor As Object = Me.Tag, temp, itemtemp, ulogdir
        If Not File.Exists(soubor) Then
            FrmMsgBox.zprava(Me.Text, "Konfigurační soubor aplikace cfg nebyl nalezen !", False, False, "CRITICAL")
            Exit Sub
        End If

        Err.Clear()
        FileOpen(1, soubor, OpenMode.Input)
        If Err.Number <> 0 Then
            FrmMsgBox.zprava(Me.Text, "Konfigurační soubor aplikace cfg nelze otevřít !", False, False, "CRITICAL")
            Exit Sub
        End If
        ' Every line starting with FILE#@LOG# (case-insensitive) overwrites the path, so the last
        ' match wins; e.g. "FILE#@LOG#run.log" with data folder C:\D yields C:\D\run.log. With no
        ' match the viewer receives an unset path.
        Do While Not EOF(1)
            temp = LineInput(1)
            itemtemp = Split(temp, "#")
            '------
            If (InStr(temp, "FILE#@LOG#", CompareMethod.Text) = 1) Then
                ulogdir = TxtData.Text & "\" & itemtemp(2)
            End If
            '------
        Loop
        FileClose(1)

        FrmFileView.fileView(MenuLULog.Text, ulogdir, True, Me)

    End Sub

    Private Sub TxtData_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtData.MouseClick
        ' The dialog opens at the current path; MsgBoxResult.Ok and DialogResult.OK share the
        ' value 1, so the late-bound comparison detects confirmation. Assigning the text raises
        ' TextChanged, which rescans the configuration.
        FolderBrowserDialog.SelectedPath = TxtData.Text
        FolderBrowserDialog.Description = "Vyberte cestu k datům řešené úlohy:"
        Dim s As Object = FolderBrowserDialog.ShowDialog()
        If s = MsgBoxResult.Ok Then
            TxtData.Text = FolderBrowserDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change of the data path, including each typed character, and re-reads prg.cfg
    ''' and the info file each time.
    ''' </summary>
    Private Sub TxtData_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtData.TextChanged
        Dim soubor As Object, temp, itemtemp, sestsoubor, sestsady

        ' The tag is reset first so a missing config, a missing info file or an info file without
        ' SESTAVENI all end with the build check disabled.
        ChkSestaveni.Tag = ""

        soubor = System.Windows.Forms.Application.StartupPath & "\prg.cfg"

        If File.Exists(soubor) Then

            FileOpen(1, soubor, OpenMode.Input)
            Do While Not EOF(1)
                temp = LineInput(1)
                itemtemp = Split(temp, "#")
                '------
                If (InStr(temp, "FILE#@INFO#", CompareMethod.Text) = 1) Then
                    sestsoubor = TxtData.Text & "\" & itemtemp(2)
                    Exit Do
                End If
                '------
            Loop
            FileClose(1)

            ' The info file is skipped only when the box is disabled yet checked; the tag then
            ' stays empty, the block below unchecks the box, and the next path change reads the
            ' file again.
            If (ChkSestaveni.Enabled = True Or ChkSestaveni.Checked = False) Then

                ' If no INFO line was found the path is unset and File.Exists returns False,
                ' leaving the tag empty.
                If File.Exists(sestsoubor) Then
                    Try

                        FileOpen(1, sestsoubor, OpenMode.Input)
                        sestsady = ""
                        Do Until EOF(1)
                            ' The first line whose first field is exactly SESTAVENI gives the
                            ' required build, e.g. "SESTAVENI#2.1" sets the tag to "2.1".
                            itemtemp = Split(LineInput(1), "#")
                            If itemtemp(0) = "SESTAVENI" Then
                                ChkSestaveni.Tag = itemtemp(1)
                                Exit Do
                            End If
                        Loop
                        FileClose(1)

                    Catch Ex As Exception
                        ' Closing here releases file number 1 after a read error so the next
                        ' routine can reuse it.
                        FileClose(1)
                    End Try
                Else
                End If
            End If

            ' A non-empty required build turns the check on and shows the build in its caption;
            ' otherwise the check is switched off and greyed.
            If ChkSestaveni.Tag <> "" Then
                ChkSestaveni.Checked = True
                ChkSestaveni.Enabled = True
                ChkSestaveni.Text = "Kontrola shody sestavení [" & ChkSestaveni.Tag & "]"
            Else
                ChkSestaveni.Checked = False
                ChkSestaveni.Enabled = False
                ChkSestaveni.Text = "Kontrola shody sestavení"
            End If

        End If

        ' The required build may have changed, so items are recoloured and the buttons and run
        ' item re-evaluated.
        srcSeznamColors()
        ListViewSrc_SelectedIndexChanged(ListViewSrc, EventArgs.Empty)

    End Sub

    Private Sub FrmParams_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The list is loaded with no explicit target, so srcSeznam falls back to selecting the
        ' first item.
        srcSeznam("", "", "")

    End Sub

    Private Sub BtnSrcEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSrcEdit.Click

        Dim itemtemp As System.Windows.Forms.ListViewItem
        Dim i
        Dim temp

        ' Editing needs exactly one selected store and an existing definitions file; both operands
        ' of And are always evaluated.
        If Me.ListViewSrc.SelectedItems.Count = 1 And File.Exists(CType(FrmMain.soubordef, String)) Then

            '--- otevredefini soubor
            FileOpen(1, FrmMain.soubordef, OpenMode.Input)

            ' The editor form's fields are cleared before loading so values from a previously
            ' edited store do not remain when a line is missing.
            FrmEdit.TxtUloKod.Text = ""
            FrmEdit.CmbUloTyp.Text = ""
            FrmEdit.CmbUloSest.Text = ""
            FrmEdit.TxtUloNaz.Text = ""
            FrmEdit.TxtUloDt.Text = ""
            FrmEdit.TxtUloPref.Text = ""
            FrmEdit.TxtUloPozn.Text = ""
            FrmEdit.ListViewDef.Items.Clear()
            FrmEdit.CmbDefTab.Text = ""
            FrmEdit.TxtDefLoc.Text = ""
            FrmEdit.TxtDefDef.Text = ""

            Do Until EOF(1)
                temp = Split(LineInput(1), "#")
                ' Padding to eight fields lets indexes 4 to 7 be read on short lines; a blank line
                ' gives an empty first field and matches neither branch.
                ReDim Preserve temp(7)
                ' Lines are matched on code, type and build, as in the rewrite below.
                If ((temp(1) = ListViewSrc.SelectedItems(0).Text) And (temp(2) = ListViewSrc.SelectedItems(0).SubItems(1).Text) And (temp(3) = ListViewSrc.SelectedItems(0).SubItems(2).Text) And (temp(0) = "CODE")) Then
                    FrmEdit.TxtUloKod.Text = temp(1)
                    FrmEdit.CmbUloTyp.Text = temp(2)
                    FrmEdit.CmbUloSest.Text = temp(3)
                    FrmEdit.TxtUloNaz.Text = temp(4)
                    FrmEdit.TxtUloDt.Text = temp(5)
                    FrmEdit.TxtUloPref.Text = temp(6)
                    ' Line breaks in the note are stored as "~" so the note stays on one line of
                    ' the file.
                    FrmEdit.TxtUloPozn.Text = Replace(temp(7), "~", vbCrLf)
                ElseIf ((temp(1) = ListViewSrc.SelectedItems(0).Text) And (temp(2) = ListViewSrc.SelectedItems(0).SubItems(1).Text) And (temp(3) = ListViewSrc.SelectedItems(0).SubItems(2).Text) And (temp(0) = "DATA")) Then
                    itemtemp = New ListViewItem
                    itemtemp.Text = temp(4)
                    itemtemp.SubItems.Add(temp(5))
                    itemtemp.SubItems.Add(temp(6))

                    ' A location without a backslash gets image 0, one with a backslash gets image
                    ' 1.
                    If InStr(temp(5), "\") = 0 Then
                        itemtemp.ImageIndex = 0
                    Else
                        itemtemp.ImageIndex = 1
                    End If

                    FrmEdit.ListViewDef.Items.Add(itemtemp)
                End If
            Loop

            ' With no DATA rows the definition editors are disabled since there is no row to edit.
            If FrmEdit.ListViewDef.Items.Count = 0 Then
                FrmEdit.CmbDefTab.Enabled = False
                FrmEdit.TxtDefDef.Enabled = False
                FrmEdit.TxtDefLoc.Enabled = False
            Else
                FrmEdit.CmbDefTab.Enabled = True
                FrmEdit.TxtDefDef.Enabled = True
                FrmEdit.TxtDefLoc.Enabled = True
            End If

            If FrmEdit.ListViewDef.Items.Count > 0 Then FrmEdit.ListViewDef.Items(0).Selected = True

            ' File number 1 is released before the modal editor opens, because the save step below
            ' reopens it.
            FileClose(1)

            FrmEdit.ShowDialog()

            ' The file is rewritten only when the editor leaves "SAVE" in its OK button's tag; any
            ' other value discards the edits.
            If FrmEdit.BtnOk.Tag = "SAVE" Then

                ' The whole file is read into memory first because opening it for Output truncates
                ' it.
                temp = File.ReadAllLines(CType(FrmMain.soubordef, String), System.Text.Encoding.Default)

                FileOpen(1, FrmMain.soubordef, OpenMode.Output)
                For i = 0 To UBound(temp, 1)
                    ' Lines are dropped when they start with the old key including the trailing
                    ' '#', so code NEW-01 does not also remove NEW-010.
                    If (InStr(temp(i), "CODE#" & ListViewSrc.SelectedItems(0).Text & "#" & ListViewSrc.SelectedItems(0).SubItems(1).Text & "#" & ListViewSrc.SelectedItems(0).SubItems(2).Text & "#") <> 1) And (InStr(temp(i), "DATA#" & ListViewSrc.SelectedItems(0).Text & "#" & ListViewSrc.SelectedItems(0).SubItems(1).Text & "#" & ListViewSrc.SelectedItems(0).SubItems(2).Text & "#") <> 1) Then
                        PrintLine(1, temp(i))
                    End If
                Next
                ' The store is written back at the end of the file with the current time as its
                ' timestamp; since the key comes from the edited fields, changing code, type or
                ' build moves all its lines to the new key.
                PrintLine(1, "CODE#" & FrmEdit.TxtUloKod.Text & "#" & FrmEdit.CmbUloTyp.Text & "#" & FrmEdit.CmbUloSest.Text & "#" & FrmEdit.TxtUloNaz.Text & "#" & CStr(Now) & "#" & FrmEdit.TxtUloPref.Text & "#" & Replace(FrmEdit.TxtUloPozn.Text, vbCrLf, "~"))
                For i = 0 To FrmEdit.ListViewDef.Items.Count - 1
                    ' Each DATA row carries the store key followed by the three columns of the
                    ' definition list.
                    PrintLine(1, "DATA#" & FrmEdit.TxtUloKod.Text & "#" & FrmEdit.CmbUloTyp.Text & "#" & FrmEdit.CmbUloSest.Text & "#" & FrmEdit.ListViewDef.Items(i).Text & "#" & FrmEdit.ListViewDef.Items(i).SubItems(1).Text & "#" & FrmEdit.ListViewDef.Items(i).SubItems(2).Text)
                Next
                FileClose(1)

                ' The edited store is reselected by the values just written.
                srcSeznam(FrmEdit.TxtUloKod.Text, FrmEdit.CmbUloTyp.Text, FrmEdit.CmbUloSest.Text)
            End If

        End If

    End Sub

    Private Sub BtnSrcAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSrcAdd.Click

        Dim i
        ' The first free name is found by restarting the scan after each clash; e.g. with NEW-01
        ' and NEW-02 listed the result is NEW-03, and past 99 the number grows to three digits.
        Dim nameprefix As Object = "NEW-"
        Dim nameverze = 1
nova:

        For i = 0 To Me.ListViewSrc.Items.Count - 1
            If ListViewSrc.Items(i).text = (nameprefix & Format(nameverze, "00")) Then
                nameverze = nameverze + 1
                GoTo nova
            End If
        Next

        ' Append mode creates the definitions file if it does not exist yet.
        FileOpen(1, FrmMain.soubordef, OpenMode.Append)
        ' The new store has empty type, build, prefix and note, a default name and the current
        ' time, giving eight fields like an edited CODE line.
        PrintLine(1, "CODE#" & nameprefix & Format(nameverze, "00") & "###Nové úložiště#" & Now & "##")
        FileClose(1)

        ' Empty type and build match the line just appended, so the new store is selected.
        srcSeznam(nameprefix & Format(nameverze, "00"), "", "")

    End Sub

    Private Sub BtnSrcDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSrcDel.Click

        Dim i, temp

        If Me.ListViewSrc.SelectedItems.Count = 1 And File.Exists(CType(FrmMain.soubordef, String)) Then
            temp = File.ReadAllLines(CType(FrmMain.soubordef, String), System.Text.Encoding.Default)

            FileOpen(1, FrmMain.soubordef, OpenMode.Output)
            For i = 0 To UBound(temp, 1)
                ' Both the CODE line and every DATA line of the selected key are left out,
                ' removing the store entirely.
                If (InStr(CStr(temp(i)), "CODE#" & ListViewSrc.SelectedItems(0).Text & "#" & ListViewSrc.SelectedItems(0).SubItems(1).Text & "#" & ListViewSrc.SelectedItems(0).SubItems(2).Text & "#") <> 1) And (InStr(CStr(temp(i)), "DATA#" & ListViewSrc.SelectedItems(0).Text & "#" & ListViewSrc.SelectedItems(0).SubItems(1).Text & "#" & ListViewSrc.SelectedItems(0).SubItems(2).Text & "#") <> 1) Then
                    PrintLine(1, temp(i))
                End If
            Next
            FileClose(1)

        End If

        ' Reloading without a target selects the first remaining item.
        srcSeznam("", "", "")

    End Sub

    ''' <summary>
    ''' Rebuilds the list from CODE lines only, with columns code, type, build, name and timestamp.
    ''' Padding to seven fields keeps short lines readable. An item whose code;type name equals
    ''' FrmMain.listsrcitem is selected on load; afterwards the first item matching all three
    ''' arguments is selected, or the first item when no code is given.
    ''' </summary>
    Private Sub srcSeznam(ByVal vybratkod, ByVal vybrattyp, ByVal vybratsest)

        Dim item As System.Windows.Forms.ListViewItem
        Dim i, temp

        ListViewSrc.Items.Clear()

        If File.Exists(CType(FrmMain.soubordef, String)) Then

            FileOpen(1, FrmMain.soubordef, OpenMode.Input)
            Do Until EOF(1)
                temp = Split(LineInput(1), "#")
                If temp(0) = "CODE" Then
                    ReDim Preserve temp(6)
                    item = New System.Windows.Forms.ListViewItem
                    item.Text = temp(1)
                    item.SubItems.Add(temp(2))
                    item.SubItems.Add(temp(3))
                    item.SubItems.Add(temp(4))
                    item.SubItems.Add(temp(5))

                    ' Type D gets image 0, type U image 1, and any other type image 2.
                    If temp(2) = "D" Then
                        item.ImageIndex = 0
                    ElseIf temp(2) = "U" Then
                        item.ImageIndex = 1
                    Else
                        item.ImageIndex = 2
                    End If

                    item.Name = temp(1) & ";" & temp(2)

                    If item.Name = FrmMain.listsrcitem Then
                        item.Selected = True
                    End If

                    ListViewSrc.Items.Add(item)
                End If
            Loop
            FileClose(1)

        End If

        If Me.ListViewSrc.Items.Count >= 1 Then
            If vybratkod <> "" Then
                For i = 0 To ListViewSrc.Items.Count - 1
                    If (vybratkod = ListViewSrc.Items(i).Text) And (vybrattyp = ListViewSrc.Items(i).SubItems(1).Text) And (vybratsest = ListViewSrc.Items(i).SubItems(2).Text) Then
                        ListViewSrc.Items(i).Selected = True
                        Exit For
                    End If
                Next
            Else
                ListViewSrc.Items(0).Selected = True
            End If
        End If

        ListViewSrc.Refresh()
        ListViewSrc.Focus()
        srcSeznamColors()

    End Sub

    Public Sub srcSeznamColors()

        Dim i

        For i = 0 To ListViewSrc.Items.Count - 1

            ' An item is grey when the check is on with a required build and the item has a
            ' different non-empty build, or when its type is neither D nor U; e.g. with build
            ' "2.1", a D item of build "2.0" is grey and one with empty build is black.
            If (ChkSestaveni.Checked = True And ChkSestaveni.Tag <> "" And ListViewSrc.Items(i).SubItems(2).Text <> ChkSestaveni.Tag And ListViewSrc.Items(i).SubItems(2).Text <> "") Or (ListViewSrc.Items(i).SubItems(1).Text <> "D" And ListViewSrc.Items(i).SubItems(1).Text <> "U") Then

                ListViewSrc.Items(i).ForeColor = Color.Gray
            Else
                ListViewSrc.Items(i).ForeColor = Color.Black
            End If

        Next

    End Sub

    Private Sub BtnSrcDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSrcDuplicate.Click

        Dim i, temp
        Dim nameprefix
        Dim nameverze

        If Me.ListViewSrc.SelectedItems.Count = 1 And File.Exists(CType(FrmMain.soubordef, String)) Then

            nameprefix = "NEW-"
            nameverze = 1
nova:

            ' The same restart scan as in the add handler picks the lowest free NEW-nn name.
            For i = 0 To Me.ListViewSrc.Items.Count - 1
                If ListViewSrc.Items(i).text = (nameprefix & Format(nameverze, "00")) Then
                    nameverze = nameverze + 1
                    GoTo nova
                End If
            Next

            temp = File.ReadAllLines(CType(FrmMain.soubordef, String), System.Text.Encoding.Default)

            FileOpen(1, FrmMain.soubordef, OpenMode.Output)
            For i = 0 To UBound(temp, 1)
                PrintLine(1, temp(i))
                ' Each original line is written first and, for the selected key, a copy follows
                ' directly with "#code#" replaced by the new name; every such occurrence in the
                ' line is replaced, not only the key field.
                If (InStr(CStr(temp(i)), "CODE#" & ListViewSrc.SelectedItems(0).Text & "#" & ListViewSrc.SelectedItems(0).SubItems(1).Text & "#" & ListViewSrc.SelectedItems(0).SubItems(2).Text & "#") = 1) Or (InStr(CStr(temp(i)), "DATA#" & ListViewSrc.SelectedItems(0).Text & "#" & ListViewSrc.SelectedItems(0).SubItems(1).Text & "#" & ListViewSrc.SelectedItems(0).SubItems(2).Text & "#") = 1) Then
                    temp(i) = Replace(temp(i), "#" & ListViewSrc.SelectedItems(0).Text & "#", "#" & nameprefix & Format(nameverze, "00") & "#")
                    PrintLine(1, temp(i))
                End If
            Next
            FileClose(1)

        End If

        If Me.ListViewSrc.SelectedItems.Count > 0 Then
            ' The copy keeps the original type and build, so those are taken from the
            ' still-selected original to select the copy.
            srcSeznam(nameprefix & Format(nameverze, "00"), ListViewSrc.SelectedItems(0).SubItems(1).Text, ListViewSrc.SelectedItems(0).SubItems(2).Text)
        End If

    End Sub

    Private Sub ListViewSrc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewSrc.SelectedIndexChanged
        If Me.ListViewSrc.SelectedItems.Count > 0 Then
            ' Delete, edit and duplicate are allowed only when no build is required or the item's
            ' build matches it or is empty; adding is always allowed.
            If ChkSestaveni.Tag = "" Or ListViewSrc.SelectedItems(0).SubItems(2).Text = ChkSestaveni.Tag Or ListViewSrc.SelectedItems(0).SubItems(2).Text = "" Then
                Me.BtnSrcAdd.Enabled = True
                Me.BtnSrcDel.Enabled = True
                Me.BtnSrcEdit.Enabled = True
                Me.BtnSrcDuplicate.Enabled = True
            Else
                Me.BtnSrcAdd.Enabled = True
                Me.BtnSrcDel.Enabled = False
                Me.BtnSrcEdit.Enabled = False
                Me.BtnSrcDuplicate.Enabled = False
            End If
            ' An item with neither colour has not been coloured yet, so colours are applied before
            ' the run item is decided.
            If (ListViewSrc.SelectedItems(0).ForeColor <> Color.Black And ListViewSrc.SelectedItems(0).ForeColor <> Color.Gray) Then srcSeznamColors()
            ' Only black items, whose type and build are acceptable, enable the run menu item.
            If ListViewSrc.SelectedItems(0).ForeColor = Color.Black Then
                SpustitToolStripMenuItem.Enabled = True
            Else
                SpustitToolStripMenuItem.Enabled = False
            End If
        Else
            SpustitToolStripMenuItem.Enabled = False
        End If

    End Sub

    Private Sub ChkSestaveni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSestaveni.CheckedChanged
        srcSeznamColors()
        ' Toggling the check changes which items are grey, so colours and button states are
        ' recomputed.
        ListViewSrc_SelectedIndexChanged(ListViewSrc, EventArgs.Empty)
    End Sub

    Private Sub BtnNstloadrcfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNstloadrcfg.Click

        Dim d As New OpenFileDialog

        ' The dialog proposes the .ldf file next to the executable; CheckFileExists is off so a
        ' new file name can be typed.
        d.FileName = Replace(Application.ExecutablePath, ".exe", ".ldf", 1, -1, CompareMethod.Text)
        d.InitialDirectory = Application.ExecutablePath
        d.Filter = "soubory ldf|*.ldf|všechny soubory|*.*"
        d.Multiselect = False
        d.FilterIndex = 0
        d.CheckFileExists = False

        Dim s As Object = d.ShowDialog()
        If s = MsgBoxResult.Ok Then

            FrmMain.soubordef = d.FileName

            If Not File.Exists(CType(FrmMain.soubordef, String)) Then
                ' Disposing the stream from File.Create releases the handle so the file can be
                ' opened by number afterwards.
                File.Create(CType(FrmMain.soubordef, String)).Dispose()
            End If

            srcSeznam("", "", "")

            ' The label mentions the chosen file only when it differs, ignoring case, from the
            ' default .ldf next to the executable.
            If LCase(FrmMain.soubordef) = LCase(Replace(Application.ExecutablePath, ".exe", ".ldf", 1, -1, CompareMethod.Text)) Then
                LblSrc.Text = "Úložiště dat"
            Else
                LblSrc.Text = "Úložiště dat (uživatelský soubor definic: " & LCase(FrmMain.soubordef) & ")"
            End If

        End If

    End Sub

    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' The offset keeps the grab point under the cursor; e.g. cursor at (500,300) and form at
        ' (400,250) give (100,50), so moving the cursor to (600,320) puts the form at (500,270).
        mousex = Cursor.Position.X - Me.Left
        mousey = Cursor.Position.Y - Me.Top
    End Sub

    Private Sub LblHead_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Me.Top = CInt(Cursor.Position.Y - mousey)
            Me.Left = CInt(Cursor.Position.X - mousex)
        End If
    End Sub

    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub
   
End Class
