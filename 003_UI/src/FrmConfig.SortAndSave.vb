' Sorts the grid on a double-clicked configuration tab, sets the shared listing flags for the
' data-model buttons, and saves the configuration to two text files. Each listing button sets all
' four vm* fields and then calls vypisDatovehoModelu, which reads them, so they must be set before
' that call. Saving writes the UI settings file first, as KEY#value lines, and then the program
' file: a SEPARATOR line followed by one line per non-empty row of each grid, each line starting
' with the grid's category. Both files use file number 1 in turn.
Imports DLLTOOLS.ClassDataGrids
Partial Public Class FrmConfig
    Inherits System.Windows.Forms.Form

    Private Sub TabsConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabsConfig.Click
        ' A tab with no controls is skipped, since there is nothing to focus.
        If TabsConfig.SelectedTab.Controls.Count > 0 Then TabsConfig.SelectedTab.Controls(0).Focus()
    End Sub

    Private Sub TabsConfig_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabsConfig.DoubleClick
        Me.Cursor = Cursors.WaitCursor
        ' If the selected tab matches no case, retcode stays Nothing, so the -1 check at the end
        ' shows no error.
        Dim retcode
        ' Each raditDataGrid call takes three semicolon lists, read by position: column indexes,
        ' type codes and direction codes. For example, "0;1", "C;N", "A;A" gives two sort keys,
        ' column 0 with C and A, then column 1 with N and A.
        Select Case TabsConfig.SelectedTab.Name
            Case TabUISpravaUloh.Name
                retcode = raditDataGrid(DGUI, "0;1", "C;C", "A;A")
            Case TabSestaveni.Name
                retcode = raditDataGrid(DGSestaveni, "0", "C", "A")
            Case TabFile.Name
                retcode = raditDataGrid(DGFile, "1;0", "C;C", "A;A")
            Case TabCodeDef.Name
                retcode = raditDataGrid(DGCodeDef, "0", "C", "A")
            Case TabCode.Name
                retcode = raditDataGrid(DGCode, "0;1", "C;C", "A;A")
            Case TabGraf.Name
                retcode = raditDataGrid(DGGraf, "0;1", "C;C", "A;A")
            Case TabGrafCode.Name
                retcode = raditDataGrid(DGGrafcode, "0;1", "C;C", "A;A")
            Case TabStat.Name
                retcode = raditDataGrid(DGStat, "0", "C", "A")
            Case TabStatCode.Name
                retcode = raditDataGrid(DGStatcode, "0;1", "C;C", "A;A")
            Case TabUloha.Name
                retcode = raditDataGrid(DGUloha, "0", "C", "A")
            Case TabUlohaMenu.Name
                retcode = raditDataGrid(DGUlohaMenu, "0;1", "C;C", "A;A")
            Case TabUlohaEdit.Name
                retcode = raditDataGrid(DGUlohaEdit, "0;1", "C;N", "A;A")
            Case TabUlohaRun.Name
                retcode = raditDataGrid(DGUlohaRun, "0;1", "C;N", "A;A")
            Case TabUlohaHelp.Name
                retcode = raditDataGrid(DGUlohaHelp, "0;1", "C;N", "A;A")
            Case TabUlohaCopycompare.Name
                retcode = raditDataGrid(DGUlohaCopycompare, "0;1", "C;C", "A;A")
            Case TabProjektWebmap.Name
                retcode = raditDataGrid(DGProjektWebmap, "0", "C", "A")
        End Select
        'přesunuju focus z headeru, jinak na něm zůstane, a nechci aby tam vypadalo jako by byl vybraný
        Dim dgrazeny As DataGridView = TabsConfig.SelectedTab.Controls.OfType(Of DataGridView)().FirstOrDefault()
        ' This selects the first DataGridView found on the tab, which is the grid that was just
        ' sorted.
        If dgrazeny IsNot Nothing Then dgrazeny.Select()
        Me.Cursor = Cursors.Default
        ' The cursor is restored before the message, so the error box doesn't appear under the
        ' wait cursor. A return of -1 is the only value treated as a failure.
        If retcode = -1 Then DLLTOOLS.FrmMsgBox.zprava(Text, "Chyba během řazení dat !", False, False, "CRITICAL")
    End Sub

    Private Sub BtnDMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDMS.Click
        ' Every button sets all four flags, so no value from an earlier click carries over into
        ' the listing.
        vmTYP = "S" 'schema
        vmFILTRSESTAVENI = False 'filtr podle sestavení
        vmVSECHNYTABULKY = True 'filtr                     "všechny tabulky"
        vmSKRYTPOZADI = False '     zíat/skrýt pozadí (mapu)
        vypisDatovehoModelu()
    End Sub
    Private Sub BtnDMT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDMT.Click
        vmTYP = "T" 'tabulky
        vmFILTRSESTAVENI = False
        vmVSECHNYTABULKY = True
        vmSKRYTPOZADI = False
        vypisDatovehoModelu()
    End Sub
    Private Sub BtnDMC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDMC.Click
        vmTYP = "C" 'codelisty
        vmFILTRSESTAVENI = False
        vmVSECHNYTABULKY = True
        vmSKRYTPOZADI = False
        vypisDatovehoModelu()
    End Sub
    Private Sub BtnSDMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSDMS.Click
        vmTYP = "S" 'schema
        ' This button differs from BtnDMS_Click only in that it turns on the filter by build.
        vmFILTRSESTAVENI = True
        vmVSECHNYTABULKY = True
        vmSKRYTPOZADI = False
        vypisDatovehoModelu()
    End Sub
    Private Sub BtnSDMT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSDMT.Click
        vmTYP = "T" 'tabulky
        vmFILTRSESTAVENI = True
        vmVSECHNYTABULKY = True
        vmSKRYTPOZADI = False
        vypisDatovehoModelu()
    End Sub
    Private Sub BtnSDMC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        vmTYP = "C" 'codelisty
        vmFILTRSESTAVENI = False
        vmVSECHNYTABULKY = True
        vmSKRYTPOZADI = False
        vypisDatovehoModelu()
    End Sub

    Private Sub BtnSaveCfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSaveCfg.Click
        ' The message is shown only after konfiguraceCfgUlozit has returned.
        konfiguraceCfgUlozit()
        DLLTOOLS.FrmMsgBox.zprava(Text, "Změny v konfiguraci byly uloženy.", False, False, "OK")
    End Sub

    Public Sub konfiguraceCfgUlozit()
        ' OpenMode.Output rewrites the whole file on each save. File number 1 must be closed
        ' before the second file reuses it.
        FileOpen(1, souboruicfg, OpenMode.Output)
        PrintLine(1, "UIMODE#" & CmbUIMode.Text)
        PrintLine(1, "UIADMIN#" & CmbUIAdmin.Text)
        PrintLine(1, "UILOCKS#" & CmbUILocks.Text)
        PrintLine(1, "UISTARTDLG#" & CmbUIStartdlg.Text)
        PrintLine(1, "UICOLORVUL#" & CmbUlozisteDef.Text)
        ' This value comes from the shared field, not from a control on the form.
        PrintLine(1, "VMPOCETSLOUPCU#" & vmPOCETSLOUPCU)
        FileClose(1)

        FileOpen(1, souborprgcfg, OpenMode.Output)
        ' The SEPARATOR line is written before all category lines. The categories then follow in
        ' the order of the calls below.
        PrintLine(1, "SEPARATOR#" & Me.TxtUISeparator.Text)
        konfiguraceCfgZapis(1, "UI", DGUI)
        konfiguraceCfgZapis(1, "SESTAVENI", DGSestaveni)
        konfiguraceCfgZapis(1, "FILE", DGFile)
        konfiguraceCfgZapis(1, "CODEDEF", DGCodeDef)
        konfiguraceCfgZapis(1, "CODE", DGCode)
        konfiguraceCfgZapis(1, "GRAF", DGGraf)
        konfiguraceCfgZapis(1, "GRAFCODE", DGGrafcode)
        konfiguraceCfgZapis(1, "STAT", DGStat)
        konfiguraceCfgZapis(1, "STATCODE", DGStatcode)
        konfiguraceCfgZapis(1, "ULOHA", DGUloha)
        konfiguraceCfgZapis(1, "ULOHAMENU", DGUlohaMenu)
        konfiguraceCfgZapis(1, "ULOHARUN", DGUlohaRun)
        konfiguraceCfgZapis(1, "ULOHAEDIT", DGUlohaEdit)
        konfiguraceCfgZapis(1, "ULOHAHELP", DGUlohaHelp)
        konfiguraceCfgZapis(1, "ULOHACOPYCOMPARE", DGUlohaCopycompare)
        konfiguraceCfgZapis(1, "PROJEKTWEBMAP", DGProjektWebmap)
        FileClose(1)
        ' cfgsaved becomes "Y" only after both files have been written and closed.
        cfgsaved = "Y"
    End Sub
    ''' <summary>
    ''' Writes each row as the category followed by every cell, joined with "#". For example,
    ''' category "CODE" with cells "A", "" and "B" gives "CODE#A##B". Cells are found by the name
    ''' grid name + "Col" + a 1-based index, so a grid named DGCode needs columns DGCodeCol1 to
    ''' DGCodeColN. A "#" inside a value becomes a space, so it cannot split a field.
    ''' </summary>
    Private Sub konfiguraceCfgZapis(ByVal idxsouboru As Integer, ByVal kategorie As String, ByRef dgobject As DataGridView)
        Dim ucolvnms, filevnms, filerows
        Dim objidx, rcol
        For filerows = 0 To dgobject.Rows.Count - 1
            filevnms = kategorie
            rcol = 0
            For objidx = 1 To dgobject.Columns.Count
                ucolvnms = dgobject.Name & "Col" & objidx
                filevnms = filevnms & "#" & Replace(dgobject.Rows(filerows).Cells(ucolvnms).value, "#", " ")
                ' rcol counts non-empty cells. Under VB comparison rules a Nothing value equals
                ' "", so rows whose cells are all empty or Nothing are not written.
                If dgobject.Rows(filerows).Cells(ucolvnms).value <> "" Then rcol = rcol + 1
            Next objidx
            If rcol > 0 Then PrintLine(idxsouboru, filevnms)
        Next
    End Sub
End Class
