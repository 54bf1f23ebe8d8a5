' Runs the configuration window: it handles its own caption bar for moving, minimizing and
' closing, and a corner label for resizing. On load it sizes the window to the screen and attaches
' change tracking to the grids, text boxes and combo boxes on each tab. It then fills those
' controls from two '#'-delimited config files. The cfgsaved flag is shared state: load sets it to
' "X", any edit or row removal sets it to "N", and closing offers to save on "N" and reloads the
' configuration when it reads "Y".
Imports System.IO
Imports DLLTOOLS

Partial Public Class FrmConfig
    Inherits System.Windows.Forms.Form

    '*******************************************************************************
    Private Sub LblMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblMin.Click
        ' Minimizing is done here because the window relies on these labels rather than standard
        ' caption buttons.
        Me.WindowState = FormWindowState.Minimized
    End Sub
    Private Sub LblClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblClose.Click
        ' Focus moves to the tab control first, so a grid cell or box still in edit loses focus
        ' before the close runs FormClosing.
        TabsConfig.Focus()
        Me.Close()
    End Sub
    '********************************************************************************
    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        ' mousex and mousey are shared with the resize handlers. Here they hold the cursor's
        ' offset from the form's top-left corner.
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private Sub LblHead_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        ' Keeping that offset constant makes the form follow the cursor. Example: left 100 and
        ' cursor X 130 give an offset of 30, so cursor X 200 puts left at 170.
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub
    ' ***************************************
    Private Sub LblResize_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseDown
        ' This stores the cursor's offset from the form's width and height, not its position.
        ' Example: width 800 and cursor X 790 give mousex -10, so cursor X 850 sets width 860.
        rs = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Width
        mousey = Windows.Forms.Cursor.Position.Y - Me.Height
    End Sub
    Private Sub LblResize_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseMove
        If rs Then
            Me.Height = Windows.Forms.Cursor.Position.Y - mousey
            Me.Width = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub LblResize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseUp
        rs = False
    End Sub
    '*************************************************************************************
    Private Sub FrmConfig_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        ' Keeps the header label, which serves as the caption, in step with the form's Text.
        LblHead.Text = Me.Text
    End Sub
    Private Sub FrmConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo PROBLEM
        '***************************************************************************
        Me.Width = Screen.FromControl(FrmMain).WorkingArea.Width - 80
        Me.Left = Screen.FromControl(FrmMain).WorkingArea.Left + 40
        Me.Height = CInt(Screen.FromControl(FrmMain).WorkingArea.Height * 0.7)
        Me.Top = Screen.FromControl(FrmMain).WorkingArea.Top + CInt(Screen.FromControl(FrmMain).WorkingArea.Height * 0.15)
        '***************************************************************************
        Dim controlinzpav As Control
        Dim tabiz As TabPage
        Dim dg As DataGridView
        Dim txt As TextBox
        Dim cmb As ComboBox
        ' Only direct children of each tab page are checked, and GetType Is matches the exact
        ' type, so subclasses and nested controls get no handlers.
        For Each tabiz In TabsConfig.TabPages
            For Each controlinzpav In tabiz.Controls
                'malování datagridy
                If controlinzpav.GetType Is GetType(DataGridView) Then
                    dg = CType(controlinzpav, DataGridView)
                    dg.Rows.Clear()
                    ' Removing each handler before adding it keeps it attached once, even if this
                    ' runs again on the same controls.
                    RemoveHandler dg.CellDoubleClick, AddressOf dgCell_DoubleClick
                    RemoveHandler dg.CellValueChanged, AddressOf dgCell_ValueChanged
                    RemoveHandler dg.RowsRemoved, AddressOf dg_RowsRemoved
                    RemoveHandler dg.Sorted, AddressOf dg_Sorted
                    AddHandler dg.CellDoubleClick, AddressOf dgCell_DoubleClick
                    AddHandler dg.CellValueChanged, AddressOf dgCell_ValueChanged
                    AddHandler dg.RowsRemoved, AddressOf dg_RowsRemoved
                    AddHandler dg.Sorted, AddressOf dg_Sorted
                ElseIf controlinzpav.GetType Is GetType(TextBox) Then
                    txt = CType(controlinzpav, TextBox)
                    RemoveHandler txt.TextChanged, AddressOf obj_ValueChanged
                    AddHandler txt.TextChanged, AddressOf obj_ValueChanged
                ElseIf controlinzpav.GetType Is GetType(ComboBox) Then
                    cmb = CType(controlinzpav, ComboBox)
                    RemoveHandler cmb.TextChanged, AddressOf obj_ValueChanged
                    AddHandler cmb.TextChanged, AddressOf obj_ValueChanged
                End If
            Next
        Next
        '*******************************************************************'
        Dim dg1 As DataGridView
        Dim polsloupcu, pridatradek As Object
        Dim jmena, zcasti, i1, cfg_qdrcnc As Object
        Dim usermode As Object = ""
        ' Cleared here because the SESTAVENI entries below append to it.
        CmbUIMode.Items.Clear()
        TabsConfig.TabIndex = 0
        '********************************************************************************************************
        If File.Exists(souboruicfg) Then
            ' File number 1 is closed before the second file reuses it.
            FileOpen(1, souboruicfg, OpenMode.Input)
            Do While Not EOF(1)
                zcasti = LineInput(1)
                ' Blank lines are skipped. A recognised key with no '#' has no jmena(1), so it
                ' raises an error and jumps to PROBLEM.
                If zcasti <> "" Then
                    jmena = Split(zcasti, Delimiter:="#")
                    dg1 = Nothing
                    If jmena(0) = "UIMODE" Then
                        CmbUIMode.Text = jmena(1)
                    ElseIf jmena(0) = "UIADMIN" Then
                        CmbUIAdmin.Text = jmena(1)
                    ElseIf jmena(0) = "UILOCKS" Then
                        CmbUILocks.Text = jmena(1)
                    ElseIf jmena(0) = "UISTARTDLG" Then
                        CmbUIStartdlg.Text = jmena(1)
                    ElseIf jmena(0) = "UICOLORVUL" Then
                        CmbUlozisteDef.Text = jmena(1)
                    End If
                End If
            Loop
            FileClose(1)
        End If
        '**********************************'
        If File.Exists(souborprgcfg) Then
            FileOpen(1, souborprgcfg, OpenMode.Input)
            Do While Not EOF(1)
                zcasti = LineInput(1)
                If zcasti <> "" Then
                    jmena = Split(zcasti, Delimiter:="#")
                    dg1 = Nothing
                    If jmena(0) = "SEPARATOR" Then
                        TxtUISeparator.Text = jmena(1)
                    ElseIf jmena(0) = "UI" Then
                        dg1 = DGUI
                    ElseIf jmena(0) = "SESTAVENI" Then
                        dg1 = DGSestaveni
                        If cfg_qdrcnc = True Then
                        End If
                        ' Each SESTAVENI value becomes its own mode entry and is also collected
                        ' into usermode with a leading ";".
                        CmbUIMode.Items.Add(jmena(1))
                        usermode = usermode & ";" & jmena(1)
                    ElseIf jmena(0) = "FILE" Then
                        dg1 = DGFile
                    ElseIf jmena(0) = "CODEDEF" Then
                        dg1 = DGCodeDef
                    ElseIf jmena(0) = "CODE" Then
                        dg1 = DGCode
                    ElseIf jmena(0) = "GRAF" Then
                        dg1 = DGGraf
                    ElseIf jmena(0) = "GRAFCODE" Then
                        dg1 = DGGrafcode
                    ElseIf jmena(0) = "STAT" Then
                        dg1 = DGStat
                    ElseIf jmena(0) = "STATCODE" Then
                        dg1 = DGStatcode
                    ElseIf jmena(0) = "ULOHA" Then
                        dg1 = DGUloha
                    ElseIf jmena(0) = "ULOHAMENU" Then
                        dg1 = DGUlohaMenu
                    ElseIf jmena(0) = "ULOHARUN" Then
                        dg1 = DGUlohaRun
                    ElseIf jmena(0) = "ULOHAEDIT" Then
                        dg1 = DGUlohaEdit
                    ElseIf jmena(0) = "ULOHAHELP" Then
                        dg1 = DGUlohaHelp
                    ElseIf jmena(0) = "ULOHACOPYCOMPARE" Then
                        dg1 = DGUlohaCopycompare
                    ElseIf jmena(0) = "PROJEKTWEBMAP" Then
                        dg1 = DGProjektWebmap
                    End If
                    ' Each grid key adds one row. Field n goes to the column named grid name &
                    ' "Col" & n. Example: "FILE#a#b" sets DGFileCol1 to "a" and DGFileCol2 to "b".
                    ' Fields past ColumnCount are dropped.
                    If dg1 IsNot Nothing Then
                        pridatradek = dg1.Rows.Add
                        For i1 = 1 To UBound(jmena)
                            If i1 > dg1.ColumnCount Then Exit For
                            polsloupcu = dg1.Name & "Col" & i1
                            dg1.Rows(pridatradek).Cells(polsloupcu).value = jmena(i1)
                        Next
                    End If
                End If
            Loop
            ' Mid strips the leading ";" so that, for example, SESTAVENI lines A and B add a final
            ' combined item "A;B". With no SESTAVENI lines this adds an empty item.
            usermode = Mid(usermode, 2)
            CmbUIMode.Items.Add(usermode)
            FileClose(1)
        End If
        ' Filling the controls above fires the change handlers attached earlier, which set
        ' cfgsaved to "N". Resetting it here means a freshly loaded form counts as unchanged.
        cfgsaved = "X"
        Exit Sub
PROBLEM:
        ' FileClose with no arguments closes every file opened with FileOpen, so file 1 is
        ' released whichever file failed.
        FileClose()
        cfgsaved = "X"
        FrmMsgBox.zprava(FrmMain.Text, "Chyba při načítání konfigurace!", False, False, "CRITICAL")
    End Sub
    '********************************************************************
    Private Sub FrmConfig_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo PROBLEM
        ' The prompt appears only if something changed since load. Any answer other than "YES"
        ' closes without saving.
        If cfgsaved = "N" Then
            Dim getinfo As Object = FrmMsgBox.zprava(FrmMain.Text, "V konfiguraci byly provedeny změny. Uložit?", True, False, "QUESTION")
            If getinfo = "YES" Then konfiguraceCfgUlozit()
        End If
        ' The configuration is reloaded only when cfgsaved reads "Y" at this point.
        If cfgsaved = "Y" Then konfiguraceNacist(True, True, uimode)
        Exit Sub
PROBLEM:
        ' Releases any file left open by the save or reload before the error message is shown.
        FileClose()
        FrmMsgBox.zprava(FrmMain.Text, "Chyba při ukládání konfigurace!", False, False, "CRITICAL")
    End Sub
    '*********************************
    Private Sub dgCell_DoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' e.RowIndex is -1 when the header row is double-clicked, and editConfigRow receives it as
        ' is.
        editConfigRow(sender, e.RowIndex)
    End Sub
    Private Sub dgCell_ValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        cfgsaved = "N"
    End Sub
    Private Sub dg_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)
        cfgsaved = "N"
    End Sub
    ''' <summary>
    ''' Sorting does not touch cfgsaved, so reordering alone does not prompt for a save.
    ''' </summary>
    Private Sub dg_Sorted(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim kz As Object
        If sender.SelectedCells.Count > 0 Then
            ' Scrolls so the selected row sits near the middle of the view. Example: with 20 rows
            ' shown and row 50 selected, kz = 50 - 10 + 1 = 41.
            kz = sender.SelectedCells(0).RowIndex - Math.Round(sender.DisplayedRowCount(False) / 2) + 1
            ' Rows near the top scroll to the start instead. Example: with 20 rows shown,
            ' selecting row 15 gives kz 6, which is below 11, so kz becomes 0.
            If kz < Math.Round(sender.DisplayedRowCount(False) / 2) + 1 Then kz = 0
            sender.FirstDisplayedScrollingRowIndex = kz
        End If
    End Sub
    '*********************************'
    Private Sub obj_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shared by every text box and combo box on the tabs, so any text change, including one
        ' made in code, marks the configuration as changed.
        cfgsaved = "N"
    End Sub
    '*********************************'
End Class
