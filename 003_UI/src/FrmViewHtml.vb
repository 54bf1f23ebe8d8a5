''' <summary>
''' A borderless window for viewing generated HTML, whose header label moves it and whose corner
''' label resizes it, using the shared mousex/mousey offsets captured on mouse-down. Every menu and
''' list handler only changes the shared vm* settings or the menu items' Tag and Text, then calls
''' ModulePublic.vypisDatovehoModelu to rebuild the output. The paging handlers keep the current
''' position in WBMenuDNum.Tag, bounded by WBMenuDInfo.Tag. Data browsing, paging and filtering set
''' vmLISTOVANIDATY to True only around the rebuild call.
''' </summary>
Public Class FrmViewHtml
    ''' <summary>
    ''' Set only while the left button is held on LblHead; MouseMove ignores motion otherwise.
    ''' </summary>
    Private drag As Boolean
    Private rs As Boolean
    ''' <summary>
    ''' The move and resize gestures share these offsets; each MouseDown overwrites them, so the two
    ''' never mix.
    ''' </summary>
    Private mousex As Integer
    Private mousey As Integer

    Private Sub LblMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblMin.Click
        Me.WindowState = FormWindowState.Minimized        'minimalizace okna
    End Sub
    Private Sub LblClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblClose.Click
        Me.Close()                                                     'zavření okna
    End Sub
    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True                                                                'přesun okna
        ' Stores the cursor's distance from the window's corner, e.g. cursor X 500 and Left 300
        ' gives mousex 200.
        mousex = System.Windows.Forms.Cursor.Position.X - Me.Left
        mousey = System.Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private Sub LblHead_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            ' Keeps that distance fixed, so with mousex 200 a cursor at X 550 puts Left at 350.
            Me.Top = System.Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = System.Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub
    Private Sub LblResize_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseDown
        rs = True
        ' Here the offset is from the window's size, e.g. cursor X 800 and Width 600 gives mousex
        ' 200.
        mousex = System.Windows.Forms.Cursor.Position.X - Me.Width
        mousey = System.Windows.Forms.Cursor.Position.Y - Me.Height
    End Sub
    Private Sub LblResize_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseMove
        If rs Then
            ' With mousex 200 a cursor at X 850 gives Width 650, so the edge follows the pointer.
            Me.Height = System.Windows.Forms.Cursor.Position.Y - mousey
            Me.Width = System.Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub LblResize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseUp
        rs = False
    End Sub
    Private Sub FrmViewHtml_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        Me.LblHead.Text = Me.Text                    'Zobrazení názvu formuláře v hlavičce na pozadí hlavičky
    End Sub

    Private Sub WBMenuTisk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuTisk.Click
        ' When vmSKRYTPOZADI is not already set, it is turned on and the output rebuilt just for
        ' the preview, then turned off and rebuilt again afterwards.
        If Not vmSKRYTPOZADI Then
            vmSKRYTPOZADI = True
            ModulePublic.vypisDatovehoModelu()
            ' Lets pending window messages run after the rebuild before the preview dialog opens.
            Application.DoEvents()
            WBrowser.ShowPrintPreviewDialog()
            vmSKRYTPOZADI = False
            ModulePublic.vypisDatovehoModelu()
        Else
            WBrowser.ShowPrintPreviewDialog()
        End If
    End Sub
    Private Sub WBMenuS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuS.Click
        ' The four type items differ only in the code written into vmTYP before the rebuild.
        vmTYP = "S"
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuT.Click
        vmTYP = "T"
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuC.Click
        vmTYP = "C"
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuSTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuSTC.Click
        vmTYP = "STC"
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuFS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuFS.Click
        ' Takes the item's Checked state as it stands at click time; WBMenuVT, WBMenuIO and
        ' WBMenuCS follow the same pattern.
        vmFILTRSESTAVENI = WBMenuFS.Checked
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuVT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuVT.Click
        vmVSECHNYTABULKY = WBMenuVT.Checked
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuD.Click
        ' A checked item shows the list panel; unchecking hides it and also resets vmTYP to "S".
        If WBMenuD.Checked Then
            Me.SplitContainerMain.Panel1Collapsed = False
        Else
            Me.SplitContainerMain.Panel1Collapsed = True
            vmTYP = "S"
        End If
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub ListViewData_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewData.MouseClick
        ' A click that leaves nothing selected does nothing.
        If Me.ListViewData.SelectedItems.Count = 0 Then Exit Sub
        vmTYP = "D"
        ' The selected item's Tag names the table to browse.
        vmTABLE = Me.ListViewData.SelectedItems.Item(0).Tag
        ' Blank Tags make the paging handlers treat the position and its bound as unknown, so
        ' browsing starts afresh.
        WBMenuDNum.Tag = ""
        WBMenuDInfo.Tag = ""
        vmLISTOVANIDATY = True
        Call ModulePublic.vypisDatovehoModelu()
        vmLISTOVANIDATY = False
    End Sub
    Private Sub SplitContainer_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainerMain.SplitterMoved
        ' Any error while sizing the tiles is ignored.
        On Error Resume Next
        ' Tiles span the panel less 20 pixels, e.g. a 300 pixel panel gives 280 by 40 tiles.
        Me.ListViewData.TileSize = New System.Drawing.Size(Me.SplitContainerMain.Panel1.Width - 20, 40)
    End Sub

    Private Sub WBMenuDFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuDFirst.Click
        WBMenuDNum.Tag = 1
        vmLISTOVANIDATY = True
        Call ModulePublic.vypisDatovehoModelu()
        vmLISTOVANIDATY = False
    End Sub
    Private Sub WBMenuDPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuDPrev.Click
        ' A numeric position above 1 drops by one, e.g. 3 becomes 2, and 1 stays 1; a blank or
        ' non-numeric position falls back to 1.
        If IsNumeric(WBMenuDNum.Tag) Then
            If WBMenuDNum.Tag > 1 Then WBMenuDNum.Tag = WBMenuDNum.Tag - 1
        Else
            WBMenuDNum.Tag = 1
        End If
        vmLISTOVANIDATY = True
        Call ModulePublic.vypisDatovehoModelu()
        vmLISTOVANIDATY = False
    End Sub
    Private Sub WBMenuDNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuDNext.Click
        ' The bound in WBMenuDInfo.Tag must be numeric; the position then rises by one only while
        ' below it, e.g. 4 of 5 becomes 5 and 5 stays 5; otherwise it falls back to 1.
        If IsNumeric(WBMenuDInfo.Tag) Then
            If WBMenuDNum.Tag < WBMenuDInfo.Tag Then WBMenuDNum.Tag = WBMenuDNum.Tag + 1
        Else
            WBMenuDNum.Tag = 1
        End If
        vmLISTOVANIDATY = True
        Call ModulePublic.vypisDatovehoModelu()
        vmLISTOVANIDATY = False
    End Sub
    Private Sub WBMenuDLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuDLast.Click
        ' Jumps to the bound in WBMenuDInfo.Tag, whatever it holds, even a blank.
        WBMenuDNum.Tag = WBMenuDInfo.Tag
        vmLISTOVANIDATY = True
        Call ModulePublic.vypisDatovehoModelu()
        vmLISTOVANIDATY = False
    End Sub
    Private Sub WBMenuDInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuDInfo.Click
        Dim prompt As Object

        ' Cancelling or confirming an empty box yields an empty string, which clears the filter.
        prompt = InputBox("Nastavit filtr dat (budou vybrány všechny záznamy obshující zadaný řetězec):", "Filtr", prompt)
        WBMenuDFiltr.Text = prompt
        ' Red text marks that a filter is in force.
        If prompt <> "" Then
            Me.WBMenuDInfo.ForeColor = Color.Red
        Else
            Me.WBMenuDInfo.ForeColor = Color.Black
        End If
        ' The filtered set has a new size, so position and bound are blanked for the rebuild.
        WBMenuDNum.Tag = ""
        WBMenuDInfo.Tag = ""
        vmLISTOVANIDATY = True
        Call ModulePublic.vypisDatovehoModelu()
        vmLISTOVANIDATY = False
    End Sub

    Private Sub WBMenuIO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WBMenuIO.Click
        vmTEXTIO = WBMenuIO.Checked
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuCS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WBMenuCS.Click
        vmJENSLOUPCESESTAVENI = WBMenuCS.Checked
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    '********************************************************************
    '*************************** Tabulky
    '********************************************************************
    Private Sub WBMenuTS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WBMenuTS.Click
        ' These items set no state here and only rerun the rebuild.
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuTF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WBMenuTF.Click
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    '********************************************************************
    '*************************** Číselníky
    '********************************************************************
    Private Sub WBMenuCD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WBMenuCD.Click
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuCK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WBMenuCK.Click
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuCR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WBMenuCR.Click
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuCP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WBMenuCP.Click
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuCC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WBMenuCC.Click
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuTCS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WBMenuTCS.Click
        Call ModulePublic.vypisDatovehoModelu()
    End Sub

    Private Sub WBMenuDDo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuDDo.Click
        ' Does the same as a click in ListViewData: opens the selected table for browsing at a
        ' fresh position.
        If Me.ListViewData.SelectedItems.Count = 0 Then Exit Sub
        vmTYP = "D"
        vmTABLE = Me.ListViewData.SelectedItems.Item(0).Tag
        WBMenuDNum.Tag = ""
        WBMenuDInfo.Tag = ""
        vmLISTOVANIDATY = True
        Call ModulePublic.vypisDatovehoModelu()
        vmLISTOVANIDATY = False
    End Sub

    Private Sub WBMenuG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WBMenuG.Click
        Call ModulePublic.vypisDatovehoModelu()
    End Sub
    Private Sub WBMenuCX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WBMenuCX.Click
        Call ModulePublic.vypisDatovehoModelu()
    End Sub

    Private Sub WBMenuSC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBMenuSC.Click
        Dim odpoved As Object


        ' Offers column counts from 1 to 10; the reply string starts with "YES" when the user
        ' confirms.
        odpoved = DLLTOOLS.FrmMsgBox.zpravaInputList(Me.Text, "Zadejte počet sloupců přehledu tabulek:" & vbNewLine & "(současné nastavení: " & vmPOCETSLOUPCU & ")", "1;2;3;4;5;6;7;8;9;10", False, True, True)
        If Mid(odpoved, 1, 3) = "YES" Then
            ' The text after the three-letter prefix is the chosen count, e.g. "YES4" gives "4";
            ' any other reply leaves the setting and output unchanged.
            vmPOCETSLOUPCU = Mid(odpoved, 4)
            'zápis jako session a zapsání do INI
            Call konfiguraceUiCfgModifikovat("VMPOCETSLOUPCU", vmPOCETSLOUPCU)
            Call ModulePublic.vypisDatovehoModelu()
        End If
    End Sub


End Class
