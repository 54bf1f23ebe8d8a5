<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmViewHtml
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmViewHtml))
        Me.WBrowser = New HtmlBrowser
        Me.WBMenu = New System.Windows.Forms.MenuStrip
        Me.WBMenuSTC = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuC = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuT = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuS = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuZ = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuFS = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuVT = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuD = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuCS = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuG = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.WBMenuIO = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuCD = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuCX = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuCK = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuCR = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuCC = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuCP = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuTCS = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.WBMenuTF = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuTS = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.WBMenuSC = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuTisk = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuDFirst = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuDPrev = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuDNum = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuDNext = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuDLast = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuDInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenuDFiltr = New System.Windows.Forms.ToolStripTextBox
        Me.WBMenuDDo = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer
        Me.ListViewData = New System.Windows.Forms.ListView
        Me.ColumnHeaderDataA = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderDataN = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.SplitContainerHead = New System.Windows.Forms.SplitContainer
        Me.LblHead = New System.Windows.Forms.Label
        Me.LblClose = New System.Windows.Forms.Label
        Me.LblMin = New System.Windows.Forms.Label
        Me.SplitContainerBottom = New System.Windows.Forms.SplitContainer
        Me.LblResize = New System.Windows.Forms.Label
        Me.WBMenuTP = New System.Windows.Forms.ToolStripMenuItem
        Me.WBMenu.SuspendLayout()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        Me.SplitContainerHead.Panel1.SuspendLayout()
        Me.SplitContainerHead.Panel2.SuspendLayout()
        Me.SplitContainerHead.SuspendLayout()
        Me.SplitContainerBottom.Panel2.SuspendLayout()
        Me.SplitContainerBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'WBrowser
        '
        Me.WBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WBrowser.Location = New System.Drawing.Point(0, 0)
        Me.WBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WBrowser.Name = "WBrowser"
        Me.WBrowser.Size = New System.Drawing.Size(646, 367)
        Me.WBrowser.TabIndex = 0
        '
        'WBMenu
        '
        Me.WBMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WBMenuSTC, Me.WBMenuC, Me.WBMenuT, Me.WBMenuS, Me.WBMenuZ, Me.WBMenuTisk, Me.WBMenuDFirst, Me.WBMenuDPrev, Me.WBMenuDNum, Me.WBMenuDNext, Me.WBMenuDLast, Me.WBMenuDInfo, Me.WBMenuDFiltr, Me.WBMenuDDo})
        Me.WBMenu.Location = New System.Drawing.Point(9, 31)
        Me.WBMenu.Name = "WBMenu"
        Me.WBMenu.ShowItemToolTips = True
        Me.WBMenu.Size = New System.Drawing.Size(813, 27)
        Me.WBMenu.TabIndex = 2
        Me.WBMenu.Text = "MenuStrip1"
        '
        'WBMenuSTC
        '
        Me.WBMenuSTC.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.WBMenuSTC.Name = "WBMenuSTC"
        Me.WBMenuSTC.Size = New System.Drawing.Size(37, 23)
        Me.WBMenuSTC.Text = "Vše"
        '
        'WBMenuC
        '
        Me.WBMenuC.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.WBMenuC.Name = "WBMenuC"
        Me.WBMenuC.Size = New System.Drawing.Size(66, 23)
        Me.WBMenuC.Text = "Číselníky"
        '
        'WBMenuT
        '
        Me.WBMenuT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.WBMenuT.Name = "WBMenuT"
        Me.WBMenuT.Size = New System.Drawing.Size(61, 23)
        Me.WBMenuT.Text = "Tabulky"
        '
        'WBMenuS
        '
        Me.WBMenuS.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.WBMenuS.Name = "WBMenuS"
        Me.WBMenuS.Size = New System.Drawing.Size(101, 23)
        Me.WBMenuS.Text = "Přehled tabulek"
        '
        'WBMenuZ
        '
        Me.WBMenuZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WBMenuFS, Me.WBMenuVT, Me.WBMenuD, Me.WBMenuCS, Me.WBMenuG, Me.ToolStripMenuItem2, Me.WBMenuIO, Me.WBMenuCD, Me.WBMenuCX, Me.WBMenuCK, Me.WBMenuCR, Me.WBMenuCC, Me.WBMenuCP, Me.WBMenuTCS, Me.ToolStripMenuItem1, Me.WBMenuTF, Me.WBMenuTS, Me.WBMenuTP, Me.ToolStripMenuItem3, Me.WBMenuSC})
        Me.WBMenuZ.Name = "WBMenuZ"
        Me.WBMenuZ.Size = New System.Drawing.Size(71, 23)
        Me.WBMenuZ.Text = "Zobrazení"
        '
        'WBMenuFS
        '
        Me.WBMenuFS.CheckOnClick = True
        Me.WBMenuFS.Name = "WBMenuFS"
        Me.WBMenuFS.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuFS.Text = "Filtr sestavení"
        '
        'WBMenuVT
        '
        Me.WBMenuVT.CheckOnClick = True
        Me.WBMenuVT.Name = "WBMenuVT"
        Me.WBMenuVT.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuVT.Text = "Všechny tabulky"
        '
        'WBMenuD
        '
        Me.WBMenuD.CheckOnClick = True
        Me.WBMenuD.Name = "WBMenuD"
        Me.WBMenuD.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuD.Text = "Data"
        '
        'WBMenuCS
        '
        Me.WBMenuCS.CheckOnClick = True
        Me.WBMenuCS.Name = "WBMenuCS"
        Me.WBMenuCS.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuCS.Text = "Vypsat jen sloupce používané v sestavení"
        '
        'WBMenuG
        '
        Me.WBMenuG.Checked = True
        Me.WBMenuG.CheckOnClick = True
        Me.WBMenuG.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WBMenuG.Name = "WBMenuG"
        Me.WBMenuG.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuG.Text = "Vypsat také referenční geografická data"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(303, 6)
        '
        'WBMenuIO
        '
        Me.WBMenuIO.CheckOnClick = True
        Me.WBMenuIO.Name = "WBMenuIO"
        Me.WBMenuIO.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuIO.Text = "Příznak vstupního/výstupního sloupce"
        '
        'WBMenuCD
        '
        Me.WBMenuCD.Checked = True
        Me.WBMenuCD.CheckOnClick = True
        Me.WBMenuCD.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WBMenuCD.Name = "WBMenuCD"
        Me.WBMenuCD.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuCD.Text = "Vypsat datové typy sloupců"
        '
        'WBMenuCX
        '
        Me.WBMenuCX.CheckOnClick = True
        Me.WBMenuCX.Name = "WBMenuCX"
        Me.WBMenuCX.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuCX.Text = "Vypsat definice povinných položek"
        '
        'WBMenuCK
        '
        Me.WBMenuCK.CheckOnClick = True
        Me.WBMenuCK.Name = "WBMenuCK"
        Me.WBMenuCK.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuCK.Text = "Vypsat definici primárního klíče tabulky"
        '
        'WBMenuCR
        '
        Me.WBMenuCR.CheckOnClick = True
        Me.WBMenuCR.Name = "WBMenuCR"
        Me.WBMenuCR.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuCR.Text = "Vypsat reference na nadřízené tabulky"
        '
        'WBMenuCC
        '
        Me.WBMenuCC.CheckOnClick = True
        Me.WBMenuCC.Name = "WBMenuCC"
        Me.WBMenuCC.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuCC.Text = "Vypsat reference na číselníky/seznamy"
        '
        'WBMenuCP
        '
        Me.WBMenuCP.CheckOnClick = True
        Me.WBMenuCP.Name = "WBMenuCP"
        Me.WBMenuCP.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuCP.Text = "Vypsat poznámky ke sloupcům"
        '
        'WBMenuTCS
        '
        Me.WBMenuTCS.CheckOnClick = True
        Me.WBMenuTCS.Name = "WBMenuTCS"
        Me.WBMenuTCS.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuTCS.Text = "Vypisovat systémové kódy tabulek/číselníků"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(303, 6)
        '
        'WBMenuTF
        '
        Me.WBMenuTF.Checked = True
        Me.WBMenuTF.CheckOnClick = True
        Me.WBMenuTF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WBMenuTF.Name = "WBMenuTF"
        Me.WBMenuTF.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuTF.Text = "Vypsat pro tabulky název datového souboru"
        '
        'WBMenuTS
        '
        Me.WBMenuTS.Checked = True
        Me.WBMenuTS.CheckOnClick = True
        Me.WBMenuTS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WBMenuTS.Name = "WBMenuTS"
        Me.WBMenuTS.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuTS.Text = "Vypsat pro tabulky seznam sestavení"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(303, 6)
        '
        'WBMenuSC
        '
        Me.WBMenuSC.Name = "WBMenuSC"
        Me.WBMenuSC.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuSC.Text = "Změnit počet sloupců v přehledu tabulek"
        '
        'WBMenuTisk
        '
        Me.WBMenuTisk.Name = "WBMenuTisk"
        Me.WBMenuTisk.Size = New System.Drawing.Size(40, 23)
        Me.WBMenuTisk.Text = "Tisk"
        '
        'WBMenuDFirst
        '
        Me.WBMenuDFirst.Name = "WBMenuDFirst"
        Me.WBMenuDFirst.Size = New System.Drawing.Size(38, 23)
        Me.WBMenuDFirst.Text = "|<<"
        '
        'WBMenuDPrev
        '
        Me.WBMenuDPrev.Name = "WBMenuDPrev"
        Me.WBMenuDPrev.Size = New System.Drawing.Size(35, 23)
        Me.WBMenuDPrev.Text = "<<"
        '
        'WBMenuDNum
        '
        Me.WBMenuDNum.Name = "WBMenuDNum"
        Me.WBMenuDNum.Size = New System.Drawing.Size(42, 23)
        Me.WBMenuDNum.Text = "1 / 1"
        '
        'WBMenuDNext
        '
        Me.WBMenuDNext.Name = "WBMenuDNext"
        Me.WBMenuDNext.Size = New System.Drawing.Size(35, 23)
        Me.WBMenuDNext.Text = ">>"
        '
        'WBMenuDLast
        '
        Me.WBMenuDLast.Name = "WBMenuDLast"
        Me.WBMenuDLast.Size = New System.Drawing.Size(38, 23)
        Me.WBMenuDLast.Text = ">>|"
        '
        'WBMenuDInfo
        '
        Me.WBMenuDInfo.Name = "WBMenuDInfo"
        Me.WBMenuDInfo.Size = New System.Drawing.Size(75, 23)
        Me.WBMenuDInfo.Text = "0 záznamů"
        Me.WBMenuDInfo.ToolTipText = """Filtr: všechny záznamy"""
        '
        'WBMenuDFiltr
        '
        Me.WBMenuDFiltr.BackColor = System.Drawing.Color.White
        Me.WBMenuDFiltr.Name = "WBMenuDFiltr"
        Me.WBMenuDFiltr.Size = New System.Drawing.Size(100, 23)
        Me.WBMenuDFiltr.ToolTipText = "Filtr (pro fulltextové vyhledávání FILTR, pro vyhledávání ve sloupci CISLOSLOUPCE" & _
            ":FILTR, prázdná hodnota CISLOSLOUPCE:NULL, není prázdná hodnota CISLOSLOUPCE:NOT" & _
            "NULL)"
        '
        'WBMenuDDo
        '
        Me.WBMenuDDo.Name = "WBMenuDDo"
        Me.WBMenuDDo.Size = New System.Drawing.Size(35, 23)
        Me.WBMenuDDo.Text = ">>"
        Me.WBMenuDDo.ToolTipText = "Vyhledat"
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.Location = New System.Drawing.Point(9, 58)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.Controls.Add(Me.ListViewData)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.WBrowser)
        Me.SplitContainerMain.Size = New System.Drawing.Size(813, 367)
        Me.SplitContainerMain.SplitterDistance = 163
        Me.SplitContainerMain.TabIndex = 4
        '
        'ListViewData
        '
        Me.ListViewData.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ListViewData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderDataA, Me.ColumnHeaderDataN})
        Me.ListViewData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListViewData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ListViewData.FullRowSelect = True
        Me.ListViewData.GridLines = True
        Me.ListViewData.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewData.LabelWrap = False
        Me.ListViewData.Location = New System.Drawing.Point(0, 0)
        Me.ListViewData.MultiSelect = False
        Me.ListViewData.Name = "ListViewData"
        Me.ListViewData.ShowItemToolTips = True
        Me.ListViewData.Size = New System.Drawing.Size(163, 367)
        Me.ListViewData.TabIndex = 0
        Me.ListViewData.TileSize = New System.Drawing.Size(140, 40)
        Me.ListViewData.UseCompatibleStateImageBehavior = False
        Me.ListViewData.View = System.Windows.Forms.View.Tile
        '
        'ColumnHeaderDataA
        '
        Me.ColumnHeaderDataA.Width = 160
        '
        'SplitContainerHead
        '
        Me.SplitContainerHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainerHead.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerHead.IsSplitterFixed = True
        Me.SplitContainerHead.Location = New System.Drawing.Point(9, 9)
        Me.SplitContainerHead.Name = "SplitContainerHead"
        '
        'SplitContainerHead.Panel1
        '
        Me.SplitContainerHead.Panel1.Controls.Add(Me.LblHead)
        Me.SplitContainerHead.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        '
        'SplitContainerHead.Panel2
        '
        Me.SplitContainerHead.Panel2.Controls.Add(Me.LblClose)
        Me.SplitContainerHead.Panel2.Controls.Add(Me.LblMin)
        Me.SplitContainerHead.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.SplitContainerHead.Panel2MinSize = 40
        Me.SplitContainerHead.Size = New System.Drawing.Size(813, 22)
        Me.SplitContainerHead.SplitterDistance = 771
        Me.SplitContainerHead.SplitterWidth = 2
        Me.SplitContainerHead.TabIndex = 55
        '
        'LblHead
        '
        Me.LblHead.BackColor = System.Drawing.Color.Transparent
        Me.LblHead.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblHead.ForeColor = System.Drawing.Color.White
        Me.LblHead.Image = CType(resources.GetObject("LblHead.Image"), System.Drawing.Image)
        Me.LblHead.Location = New System.Drawing.Point(0, 0)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(771, 19)
        Me.LblHead.TabIndex = 16
        Me.LblHead.Text = "Zobrazení souboru"
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblClose
        '
        Me.LblClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.LblClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblClose.ForeColor = System.Drawing.Color.White
        Me.LblClose.Image = CType(resources.GetObject("LblClose.Image"), System.Drawing.Image)
        Me.LblClose.Location = New System.Drawing.Point(21, 0)
        Me.LblClose.Name = "LblClose"
        Me.LblClose.Size = New System.Drawing.Size(19, 19)
        Me.LblClose.TabIndex = 19
        Me.LblClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblMin
        '
        Me.LblMin.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblMin.ForeColor = System.Drawing.Color.White
        Me.LblMin.Image = CType(resources.GetObject("LblMin.Image"), System.Drawing.Image)
        Me.LblMin.Location = New System.Drawing.Point(0, 0)
        Me.LblMin.Name = "LblMin"
        Me.LblMin.Size = New System.Drawing.Size(19, 19)
        Me.LblMin.TabIndex = 18
        Me.LblMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainerBottom
        '
        Me.SplitContainerBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitContainerBottom.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerBottom.IsSplitterFixed = True
        Me.SplitContainerBottom.Location = New System.Drawing.Point(9, 425)
        Me.SplitContainerBottom.Name = "SplitContainerBottom"
        '
        'SplitContainerBottom.Panel1
        '
        Me.SplitContainerBottom.Panel1.BackColor = System.Drawing.Color.DimGray
        Me.SplitContainerBottom.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        '
        'SplitContainerBottom.Panel2
        '
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.LblResize)
        Me.SplitContainerBottom.Panel2MinSize = 27
        Me.SplitContainerBottom.Size = New System.Drawing.Size(813, 27)
        Me.SplitContainerBottom.SplitterDistance = 782
        Me.SplitContainerBottom.TabIndex = 56
        '
        'LblResize
        '
        Me.LblResize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblResize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblResize.ForeColor = System.Drawing.Color.White
        Me.LblResize.Image = CType(resources.GetObject("LblResize.Image"), System.Drawing.Image)
        Me.LblResize.Location = New System.Drawing.Point(0, 0)
        Me.LblResize.Name = "LblResize"
        Me.LblResize.Size = New System.Drawing.Size(27, 27)
        Me.LblResize.TabIndex = 26
        Me.LblResize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WBMenuTP
        '
        Me.WBMenuTP.Checked = True
        Me.WBMenuTP.CheckOnClick = True
        Me.WBMenuTP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WBMenuTP.Name = "WBMenuTP"
        Me.WBMenuTP.Size = New System.Drawing.Size(306, 22)
        Me.WBMenuTP.Text = "Vypsat pro tabulky poznámky"
        '
        'FrmViewHtml
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(831, 461)
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Controls.Add(Me.SplitContainerBottom)
        Me.Controls.Add(Me.WBMenu)
        Me.Controls.Add(Me.SplitContainerHead)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.WBMenu
        Me.Name = "FrmViewHtml"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zobrazení výstupu"
        Me.WBMenu.ResumeLayout(False)
        Me.WBMenu.PerformLayout()
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        Me.SplitContainerMain.ResumeLayout(False)
        Me.SplitContainerHead.Panel1.ResumeLayout(False)
        Me.SplitContainerHead.Panel2.ResumeLayout(False)
        Me.SplitContainerHead.ResumeLayout(False)
        Me.SplitContainerBottom.Panel2.ResumeLayout(False)
        Me.SplitContainerBottom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WBrowser As HtmlBrowser
    Friend WithEvents WBMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents WBMenuTisk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuFS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuVT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents ListViewData As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeaderDataA As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderDataN As System.Windows.Forms.ColumnHeader
    Friend WithEvents WBMenuDFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuDPrev As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuDNum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuDNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuDLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuDInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuIO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuCS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuTF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuCD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuCK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuCR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuCP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents WBMenuCC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuTCS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuDFiltr As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents WBMenuDDo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuCX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainerHead As System.Windows.Forms.SplitContainer
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents LblClose As System.Windows.Forms.Label
    Friend WithEvents LblMin As System.Windows.Forms.Label
    Friend WithEvents SplitContainerBottom As System.Windows.Forms.SplitContainer
    Friend WithEvents LblResize As System.Windows.Forms.Label
    Friend WithEvents WBMenuSTC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBMenuSC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents WBMenuTP As System.Windows.Forms.ToolStripMenuItem
End Class
