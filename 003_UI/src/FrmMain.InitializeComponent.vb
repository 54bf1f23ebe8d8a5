Option Strict Off
Option Explicit On 

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.TxtUlohaID = New System.Windows.Forms.TextBox()
        Me.TxtUlohaT1 = New System.Windows.Forms.TextBox()
        Me.LblVarianta = New System.Windows.Forms.Label()
        Me.LblUlohaID = New System.Windows.Forms.Label()
        Me.LblUlohaT1 = New System.Windows.Forms.Label()
        Me.LblUlohaT6 = New System.Windows.Forms.Label()
        Me.LblUlohaT2 = New System.Windows.Forms.Label()
        Me.TxtUlohaT2 = New System.Windows.Forms.TextBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnUlohaAkt = New System.Windows.Forms.Button()
        Me.BtnUlohaCopy = New System.Windows.Forms.Button()
        Me.BtnUlohaDel = New System.Windows.Forms.Button()
        Me.BtnUlohaMove = New System.Windows.Forms.Button()
        Me.BtnUlohaLog = New System.Windows.Forms.Button()
        Me.BtnUlohaRefresh = New System.Windows.Forms.Button()
        Me.BtnUlohaSave = New System.Windows.Forms.Button()
        Me.BtnUlozisteAdd = New System.Windows.Forms.Button()
        Me.BtnUlozisteDel = New System.Windows.Forms.Button()
        Me.PanelLeft = New System.Windows.Forms.Panel()
        Me.PanelLeft2 = New System.Windows.Forms.Panel()
        Me.LstVarianta = New System.Windows.Forms.ListView()
        Me.LstVariantaC1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PanelL2B = New System.Windows.Forms.Panel()
        Me.PanelL2A = New System.Windows.Forms.Panel()
        Me.SplitterL = New System.Windows.Forms.Splitter()
        Me.PanelLeft1 = New System.Windows.Forms.Panel()
        Me.LstUloziste = New System.Windows.Forms.ListView()
        Me.LstUlozisteC1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PanelL1A = New System.Windows.Forms.Panel()
        Me.LblUloziste = New System.Windows.Forms.Label()
        Me.PanelRight = New System.Windows.Forms.Panel()
        Me.TxtUlohaT6 = New System.Windows.Forms.TextBox()
        Me.PanelImg = New System.Windows.Forms.Panel()
        Me.PanelImgSpace = New System.Windows.Forms.Panel()
        Me.TxtUlohaT5 = New System.Windows.Forms.TextBox()
        Me.LblUlohaT5 = New System.Windows.Forms.Label()
        Me.TxtUlohaT4 = New System.Windows.Forms.TextBox()
        Me.LblUlohaT4 = New System.Windows.Forms.Label()
        Me.TxtUlohaT3 = New System.Windows.Forms.TextBox()
        Me.LblUlohaT3 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TxtUlohaDatum = New System.Windows.Forms.TextBox()
        Me.LblUlohaDatum = New System.Windows.Forms.Label()
        Me.TxtUlohaStav = New System.Windows.Forms.TextBox()
        Me.LblUlohaStav = New System.Windows.Forms.Label()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TxtUlohaTyp = New System.Windows.Forms.TextBox()
        Me.LblUlohaTyp = New System.Windows.Forms.Label()
        Me.SplitterLR = New System.Windows.Forms.Splitter()
        Me.ProgressUk = New System.Windows.Forms.ProgressBar()
        Me.LblUkT = New System.Windows.Forms.Label()
        Me.LblUkN = New System.Windows.Forms.Label()
        Me.LblUk = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.MenuUloha = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaAkt = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaDeakt = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaSpace1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuUlohaCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaSpace2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuUlohaMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaSpace3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuUlohaExpimp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaExpimpExp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaExpimpImp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaExpimpSpace1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuUlohaExpimpUpdImp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaExpimpUpdExp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaExpimpSpace2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuUlohaExpimpLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaComp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaStd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaSestaveni = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaSpace4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuUlohaU = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaUAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUlohaUDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSim = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuNap = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdmin = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminCfg = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminSpace1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuAdminDMSTC = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminDMS = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminDMT = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminDMC = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminDAT = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminSpace2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuAdminCfgFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminCfgFilesPrgExp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminCfgFilesPrgImp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuAdminCfgFilesUiExp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminCfgFilesUiImp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminFolderApp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminFolderUsr = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminFolderTmp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdminSettingsNet = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSestaveni = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageListBtnAkt = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainerHead = New System.Windows.Forms.SplitContainer()
        Me.LblHead = New System.Windows.Forms.Label()
        Me.LblClose = New System.Windows.Forms.Label()
        Me.LblMin = New System.Windows.Forms.Label()
        Me.SplitContainerBottom = New System.Windows.Forms.SplitContainer()
        Me.LblResize = New System.Windows.Forms.Label()
        Me.PanelLeft.SuspendLayout()
        Me.PanelLeft2.SuspendLayout()
        Me.PanelL2A.SuspendLayout()
        Me.PanelLeft1.SuspendLayout()
        Me.PanelL1A.SuspendLayout()
        Me.PanelRight.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.SplitContainerHead.Panel1.SuspendLayout()
        Me.SplitContainerHead.Panel2.SuspendLayout()
        Me.SplitContainerHead.SuspendLayout()
        Me.SplitContainerBottom.Panel1.SuspendLayout()
        Me.SplitContainerBottom.Panel2.SuspendLayout()
        Me.SplitContainerBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtUlohaID
        '
        Me.TxtUlohaID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUlohaID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtUlohaID.Location = New System.Drawing.Point(0, 21)
        Me.TxtUlohaID.MaxLength = 20
        Me.TxtUlohaID.Name = "TxtUlohaID"
        Me.TxtUlohaID.ReadOnly = True
        Me.TxtUlohaID.Size = New System.Drawing.Size(421, 20)
        Me.TxtUlohaID.TabIndex = 1
        Me.TxtUlohaID.TabStop = False
        '
        'TxtUlohaT1
        '
        Me.TxtUlohaT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUlohaT1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TxtUlohaT1.Location = New System.Drawing.Point(5, 112)
        Me.TxtUlohaT1.MaxLength = 100
        Me.TxtUlohaT1.Name = "TxtUlohaT1"
        Me.TxtUlohaT1.Size = New System.Drawing.Size(570, 20)
        Me.TxtUlohaT1.TabIndex = 2
        '
        'LblVarianta
        '
        Me.LblVarianta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblVarianta.Location = New System.Drawing.Point(0, 0)
        Me.LblVarianta.Name = "LblVarianta"
        Me.LblVarianta.Size = New System.Drawing.Size(188, 24)
        Me.LblVarianta.TabIndex = 9
        Me.LblVarianta.Text = "Úlohy"
        Me.LblVarianta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblUlohaID
        '
        Me.LblUlohaID.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblUlohaID.Location = New System.Drawing.Point(0, 0)
        Me.LblUlohaID.Name = "LblUlohaID"
        Me.LblUlohaID.Size = New System.Drawing.Size(421, 21)
        Me.LblUlohaID.TabIndex = 10
        Me.LblUlohaID.Text = "Úloha"
        Me.LblUlohaID.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblUlohaT1
        '
        Me.LblUlohaT1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblUlohaT1.Location = New System.Drawing.Point(5, 92)
        Me.LblUlohaT1.Name = "LblUlohaT1"
        Me.LblUlohaT1.Size = New System.Drawing.Size(570, 20)
        Me.LblUlohaT1.TabIndex = 13
        Me.LblUlohaT1.Text = "Název úlohy"
        Me.LblUlohaT1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblUlohaT6
        '
        Me.LblUlohaT6.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblUlohaT6.Location = New System.Drawing.Point(5, 319)
        Me.LblUlohaT6.Name = "LblUlohaT6"
        Me.LblUlohaT6.Size = New System.Drawing.Size(570, 23)
        Me.LblUlohaT6.TabIndex = 14
        Me.LblUlohaT6.Text = "Poznámky"
        Me.LblUlohaT6.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblUlohaT2
        '
        Me.LblUlohaT2.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblUlohaT2.Location = New System.Drawing.Point(5, 132)
        Me.LblUlohaT2.Name = "LblUlohaT2"
        Me.LblUlohaT2.Size = New System.Drawing.Size(570, 23)
        Me.LblUlohaT2.TabIndex = 17
        Me.LblUlohaT2.Text = "Oblast řešení"
        Me.LblUlohaT2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxtUlohaT2
        '
        Me.TxtUlohaT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUlohaT2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TxtUlohaT2.Location = New System.Drawing.Point(5, 155)
        Me.TxtUlohaT2.MaxLength = 255
        Me.TxtUlohaT2.Name = "TxtUlohaT2"
        Me.TxtUlohaT2.Size = New System.Drawing.Size(570, 20)
        Me.TxtUlohaT2.TabIndex = 3
        '
        'BtnUlohaAkt
        '
        Me.BtnUlohaAkt.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnUlohaAkt.ForeColor = System.Drawing.Color.Black
        Me.BtnUlohaAkt.Image = CType(resources.GetObject("BtnUlohaAkt.Image"), System.Drawing.Image)
        Me.BtnUlohaAkt.Location = New System.Drawing.Point(92, 0)
        Me.BtnUlohaAkt.Name = "BtnUlohaAkt"
        Me.BtnUlohaAkt.Size = New System.Drawing.Size(24, 24)
        Me.BtnUlohaAkt.TabIndex = 26
        Me.BtnUlohaAkt.TabStop = False
        Me.BtnUlohaAkt.Tag = ""
        Me.BtnUlohaAkt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.BtnUlohaAkt, "Zámek úlohy")
        Me.BtnUlohaAkt.UseVisualStyleBackColor = True
        '
        'BtnUlohaCopy
        '
        Me.BtnUlohaCopy.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnUlohaCopy.Image = CType(resources.GetObject("BtnUlohaCopy.Image"), System.Drawing.Image)
        Me.BtnUlohaCopy.Location = New System.Drawing.Point(116, 0)
        Me.BtnUlohaCopy.Name = "BtnUlohaCopy"
        Me.BtnUlohaCopy.Size = New System.Drawing.Size(24, 24)
        Me.BtnUlohaCopy.TabIndex = 25
        Me.BtnUlohaCopy.TabStop = False
        Me.BtnUlohaCopy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.BtnUlohaCopy, "Kopie úlohy")
        Me.BtnUlohaCopy.UseVisualStyleBackColor = True
        '
        'BtnUlohaDel
        '
        Me.BtnUlohaDel.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnUlohaDel.Image = CType(resources.GetObject("BtnUlohaDel.Image"), System.Drawing.Image)
        Me.BtnUlohaDel.Location = New System.Drawing.Point(140, 0)
        Me.BtnUlohaDel.Name = "BtnUlohaDel"
        Me.BtnUlohaDel.Size = New System.Drawing.Size(24, 24)
        Me.BtnUlohaDel.TabIndex = 24
        Me.BtnUlohaDel.TabStop = False
        Me.BtnUlohaDel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.BtnUlohaDel, "Smazat úlohu")
        Me.BtnUlohaDel.UseVisualStyleBackColor = True
        '
        'BtnUlohaMove
        '
        Me.BtnUlohaMove.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnUlohaMove.Image = CType(resources.GetObject("BtnUlohaMove.Image"), System.Drawing.Image)
        Me.BtnUlohaMove.Location = New System.Drawing.Point(164, 0)
        Me.BtnUlohaMove.Name = "BtnUlohaMove"
        Me.BtnUlohaMove.Size = New System.Drawing.Size(24, 24)
        Me.BtnUlohaMove.TabIndex = 27
        Me.BtnUlohaMove.TabStop = False
        Me.BtnUlohaMove.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.BtnUlohaMove, "Přejmenovat/přesunout úlohu")
        Me.BtnUlohaMove.UseVisualStyleBackColor = True
        '
        'BtnUlohaLog
        '
        Me.BtnUlohaLog.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnUlohaLog.Image = CType(resources.GetObject("BtnUlohaLog.Image"), System.Drawing.Image)
        Me.BtnUlohaLog.Location = New System.Drawing.Point(188, 0)
        Me.BtnUlohaLog.Name = "BtnUlohaLog"
        Me.BtnUlohaLog.Size = New System.Drawing.Size(24, 24)
        Me.BtnUlohaLog.TabIndex = 23
        Me.BtnUlohaLog.TabStop = False
        Me.BtnUlohaLog.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.BtnUlohaLog, "Protokol o řešení")
        Me.BtnUlohaLog.UseVisualStyleBackColor = True
        '
        'BtnUlohaRefresh
        '
        Me.BtnUlohaRefresh.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnUlohaRefresh.Image = CType(resources.GetObject("BtnUlohaRefresh.Image"), System.Drawing.Image)
        Me.BtnUlohaRefresh.Location = New System.Drawing.Point(212, 0)
        Me.BtnUlohaRefresh.Name = "BtnUlohaRefresh"
        Me.BtnUlohaRefresh.Size = New System.Drawing.Size(24, 24)
        Me.BtnUlohaRefresh.TabIndex = 22
        Me.BtnUlohaRefresh.TabStop = False
        Me.BtnUlohaRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.BtnUlohaRefresh, "Obnovit zobrazení seznamu úloh")
        Me.BtnUlohaRefresh.UseVisualStyleBackColor = True
        '
        'BtnUlohaSave
        '
        Me.BtnUlohaSave.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnUlohaSave.Image = CType(resources.GetObject("BtnUlohaSave.Image"), System.Drawing.Image)
        Me.BtnUlohaSave.Location = New System.Drawing.Point(236, 0)
        Me.BtnUlohaSave.Name = "BtnUlohaSave"
        Me.BtnUlohaSave.Size = New System.Drawing.Size(24, 24)
        Me.BtnUlohaSave.TabIndex = 21
        Me.BtnUlohaSave.TabStop = False
        Me.BtnUlohaSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.BtnUlohaSave, "Uložit informace o úloze")
        Me.BtnUlohaSave.UseVisualStyleBackColor = True
        '
        'BtnUlozisteAdd
        '
        Me.BtnUlozisteAdd.BackColor = System.Drawing.SystemColors.Control
        Me.BtnUlozisteAdd.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnUlozisteAdd.Image = CType(resources.GetObject("BtnUlozisteAdd.Image"), System.Drawing.Image)
        Me.BtnUlozisteAdd.Location = New System.Drawing.Point(212, 0)
        Me.BtnUlozisteAdd.Name = "BtnUlozisteAdd"
        Me.BtnUlozisteAdd.Size = New System.Drawing.Size(24, 24)
        Me.BtnUlozisteAdd.TabIndex = 49
        Me.BtnUlozisteAdd.TabStop = False
        Me.BtnUlozisteAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.BtnUlozisteAdd, "Přidat složku úloh na seznam")
        Me.BtnUlozisteAdd.UseVisualStyleBackColor = True
        '
        'BtnUlozisteDel
        '
        Me.BtnUlozisteDel.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnUlozisteDel.Image = CType(resources.GetObject("BtnUlozisteDel.Image"), System.Drawing.Image)
        Me.BtnUlozisteDel.Location = New System.Drawing.Point(236, 0)
        Me.BtnUlozisteDel.Name = "BtnUlozisteDel"
        Me.BtnUlozisteDel.Size = New System.Drawing.Size(24, 24)
        Me.BtnUlozisteDel.TabIndex = 50
        Me.BtnUlozisteDel.TabStop = False
        Me.BtnUlozisteDel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.BtnUlozisteDel, "Odstranit složku úloh ze seznamu")
        Me.BtnUlozisteDel.UseVisualStyleBackColor = True
        '
        'PanelLeft
        '
        Me.PanelLeft.Controls.Add(Me.PanelLeft2)
        Me.PanelLeft.Controls.Add(Me.SplitterL)
        Me.PanelLeft.Controls.Add(Me.PanelLeft1)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeft.Location = New System.Drawing.Point(9, 55)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(265, 447)
        Me.PanelLeft.TabIndex = 49
        '
        'PanelLeft2
        '
        Me.PanelLeft2.Controls.Add(Me.LstVarianta)
        Me.PanelLeft2.Controls.Add(Me.PanelL2B)
        Me.PanelLeft2.Controls.Add(Me.PanelL2A)
        Me.PanelLeft2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLeft2.Location = New System.Drawing.Point(0, 214)
        Me.PanelLeft2.Name = "PanelLeft2"
        Me.PanelLeft2.Padding = New System.Windows.Forms.Padding(0, 5, 5, 5)
        Me.PanelLeft2.Size = New System.Drawing.Size(265, 233)
        Me.PanelLeft2.TabIndex = 49
        '
        'LstVarianta
        '
        Me.LstVarianta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LstVarianta.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.LstVariantaC1})
        Me.LstVarianta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstVarianta.FullRowSelect = True
        Me.LstVarianta.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstVarianta.HideSelection = False
        Me.LstVarianta.LabelWrap = False
        Me.LstVarianta.Location = New System.Drawing.Point(0, 29)
        Me.LstVarianta.Name = "LstVarianta"
        Me.LstVarianta.ShowItemToolTips = True
        Me.LstVarianta.Size = New System.Drawing.Size(260, 175)
        Me.LstVarianta.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LstVarianta.TabIndex = 1
        Me.LstVarianta.UseCompatibleStateImageBehavior = False
        Me.LstVarianta.View = System.Windows.Forms.View.Details
        '
        'LstVariantaC1
        '
        Me.LstVariantaC1.Width = 100
        '
        'PanelL2B
        '
        Me.PanelL2B.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelL2B.Location = New System.Drawing.Point(0, 204)
        Me.PanelL2B.Name = "PanelL2B"
        Me.PanelL2B.Size = New System.Drawing.Size(260, 24)
        Me.PanelL2B.TabIndex = 33
        Me.PanelL2B.Visible = False
        '
        'PanelL2A
        '
        Me.PanelL2A.Controls.Add(Me.BtnUlohaAkt)
        Me.PanelL2A.Controls.Add(Me.BtnUlohaCopy)
        Me.PanelL2A.Controls.Add(Me.BtnUlohaDel)
        Me.PanelL2A.Controls.Add(Me.BtnUlohaMove)
        Me.PanelL2A.Controls.Add(Me.LblVarianta)
        Me.PanelL2A.Controls.Add(Me.BtnUlohaLog)
        Me.PanelL2A.Controls.Add(Me.BtnUlohaRefresh)
        Me.PanelL2A.Controls.Add(Me.BtnUlohaSave)
        Me.PanelL2A.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelL2A.Location = New System.Drawing.Point(0, 5)
        Me.PanelL2A.Name = "PanelL2A"
        Me.PanelL2A.Size = New System.Drawing.Size(260, 24)
        Me.PanelL2A.TabIndex = 32
        '
        'SplitterL
        '
        Me.SplitterL.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitterL.Location = New System.Drawing.Point(0, 210)
        Me.SplitterL.Name = "SplitterL"
        Me.SplitterL.Size = New System.Drawing.Size(265, 4)
        Me.SplitterL.TabIndex = 50
        Me.SplitterL.TabStop = False
        '
        'PanelLeft1
        '
        Me.PanelLeft1.Controls.Add(Me.LstUloziste)
        Me.PanelLeft1.Controls.Add(Me.PanelL1A)
        Me.PanelLeft1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelLeft1.Location = New System.Drawing.Point(0, 0)
        Me.PanelLeft1.Name = "PanelLeft1"
        Me.PanelLeft1.Padding = New System.Windows.Forms.Padding(0, 5, 5, 0)
        Me.PanelLeft1.Size = New System.Drawing.Size(265, 210)
        Me.PanelLeft1.TabIndex = 48
        '
        'LstUloziste
        '
        Me.LstUloziste.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LstUloziste.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.LstUlozisteC1})
        Me.LstUloziste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstUloziste.FullRowSelect = True
        Me.LstUloziste.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstUloziste.HideSelection = False
        Me.LstUloziste.LabelWrap = False
        Me.LstUloziste.Location = New System.Drawing.Point(0, 29)
        Me.LstUloziste.MultiSelect = False
        Me.LstUloziste.Name = "LstUloziste"
        Me.LstUloziste.ShowItemToolTips = True
        Me.LstUloziste.Size = New System.Drawing.Size(260, 181)
        Me.LstUloziste.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LstUloziste.TabIndex = 0
        Me.LstUloziste.UseCompatibleStateImageBehavior = False
        Me.LstUloziste.View = System.Windows.Forms.View.Details
        '
        'LstUlozisteC1
        '
        Me.LstUlozisteC1.Width = 200
        '
        'PanelL1A
        '
        Me.PanelL1A.Controls.Add(Me.LblUloziste)
        Me.PanelL1A.Controls.Add(Me.BtnUlozisteAdd)
        Me.PanelL1A.Controls.Add(Me.BtnUlozisteDel)
        Me.PanelL1A.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelL1A.Location = New System.Drawing.Point(0, 5)
        Me.PanelL1A.Name = "PanelL1A"
        Me.PanelL1A.Size = New System.Drawing.Size(260, 24)
        Me.PanelL1A.TabIndex = 51
        '
        'LblUloziste
        '
        Me.LblUloziste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblUloziste.Location = New System.Drawing.Point(0, 0)
        Me.LblUloziste.Name = "LblUloziste"
        Me.LblUloziste.Size = New System.Drawing.Size(212, 24)
        Me.LblUloziste.TabIndex = 48
        Me.LblUloziste.Text = "Složky úloh"
        Me.LblUloziste.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelRight
        '
        Me.PanelRight.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelRight.Controls.Add(Me.TxtUlohaT6)
        Me.PanelRight.Controls.Add(Me.PanelImg)
        Me.PanelRight.Controls.Add(Me.LblUlohaT6)
        Me.PanelRight.Controls.Add(Me.PanelImgSpace)
        Me.PanelRight.Controls.Add(Me.TxtUlohaT5)
        Me.PanelRight.Controls.Add(Me.LblUlohaT5)
        Me.PanelRight.Controls.Add(Me.TxtUlohaT4)
        Me.PanelRight.Controls.Add(Me.LblUlohaT4)
        Me.PanelRight.Controls.Add(Me.TxtUlohaT3)
        Me.PanelRight.Controls.Add(Me.LblUlohaT3)
        Me.PanelRight.Controls.Add(Me.TxtUlohaT2)
        Me.PanelRight.Controls.Add(Me.LblUlohaT2)
        Me.PanelRight.Controls.Add(Me.TxtUlohaT1)
        Me.PanelRight.Controls.Add(Me.LblUlohaT1)
        Me.PanelRight.Controls.Add(Me.SplitContainer1)
        Me.PanelRight.Controls.Add(Me.SplitContainer2)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRight.Location = New System.Drawing.Point(277, 55)
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Padding = New System.Windows.Forms.Padding(5, 5, 0, 5)
        Me.PanelRight.Size = New System.Drawing.Size(575, 447)
        Me.PanelRight.TabIndex = 23
        '
        'TxtUlohaT6
        '
        Me.TxtUlohaT6.AcceptsTab = True
        Me.TxtUlohaT6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUlohaT6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtUlohaT6.Location = New System.Drawing.Point(5, 342)
        Me.TxtUlohaT6.Multiline = True
        Me.TxtUlohaT6.Name = "TxtUlohaT6"
        Me.TxtUlohaT6.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtUlohaT6.Size = New System.Drawing.Size(570, 63)
        Me.TxtUlohaT6.TabIndex = 7
        Me.TxtUlohaT6.TabStop = False
        '
        'PanelImg
        '
        Me.PanelImg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelImg.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelImg.Location = New System.Drawing.Point(5, 405)
        Me.PanelImg.Name = "PanelImg"
        Me.PanelImg.Size = New System.Drawing.Size(570, 37)
        Me.PanelImg.TabIndex = 34
        '
        'PanelImgSpace
        '
        Me.PanelImgSpace.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelImgSpace.Location = New System.Drawing.Point(5, 304)
        Me.PanelImgSpace.Name = "PanelImgSpace"
        Me.PanelImgSpace.Size = New System.Drawing.Size(570, 15)
        Me.PanelImgSpace.TabIndex = 35
        '
        'TxtUlohaT5
        '
        Me.TxtUlohaT5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUlohaT5.Dock = System.Windows.Forms.DockStyle.Top
        Me.TxtUlohaT5.Location = New System.Drawing.Point(5, 284)
        Me.TxtUlohaT5.MaxLength = 255
        Me.TxtUlohaT5.Name = "TxtUlohaT5"
        Me.TxtUlohaT5.Size = New System.Drawing.Size(570, 20)
        Me.TxtUlohaT5.TabIndex = 6
        '
        'LblUlohaT5
        '
        Me.LblUlohaT5.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblUlohaT5.Location = New System.Drawing.Point(5, 261)
        Me.LblUlohaT5.Name = "LblUlohaT5"
        Me.LblUlohaT5.Size = New System.Drawing.Size(570, 23)
        Me.LblUlohaT5.TabIndex = 27
        Me.LblUlohaT5.Text = "Parametry objektů"
        Me.LblUlohaT5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxtUlohaT4
        '
        Me.TxtUlohaT4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUlohaT4.Dock = System.Windows.Forms.DockStyle.Top
        Me.TxtUlohaT4.Location = New System.Drawing.Point(5, 241)
        Me.TxtUlohaT4.MaxLength = 255
        Me.TxtUlohaT4.Name = "TxtUlohaT4"
        Me.TxtUlohaT4.Size = New System.Drawing.Size(570, 20)
        Me.TxtUlohaT4.TabIndex = 5
        '
        'LblUlohaT4
        '
        Me.LblUlohaT4.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblUlohaT4.Location = New System.Drawing.Point(5, 218)
        Me.LblUlohaT4.Name = "LblUlohaT4"
        Me.LblUlohaT4.Size = New System.Drawing.Size(570, 23)
        Me.LblUlohaT4.TabIndex = 25
        Me.LblUlohaT4.Text = "Podrobnost řešení"
        Me.LblUlohaT4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxtUlohaT3
        '
        Me.TxtUlohaT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUlohaT3.Dock = System.Windows.Forms.DockStyle.Top
        Me.TxtUlohaT3.Location = New System.Drawing.Point(5, 198)
        Me.TxtUlohaT3.MaxLength = 255
        Me.TxtUlohaT3.Name = "TxtUlohaT3"
        Me.TxtUlohaT3.Size = New System.Drawing.Size(570, 20)
        Me.TxtUlohaT3.TabIndex = 4
        '
        'LblUlohaT3
        '
        Me.LblUlohaT3.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblUlohaT3.Location = New System.Drawing.Point(5, 175)
        Me.LblUlohaT3.Name = "LblUlohaT3"
        Me.LblUlohaT3.Size = New System.Drawing.Size(570, 23)
        Me.LblUlohaT3.TabIndex = 23
        Me.LblUlohaT3.Text = "Časový rozsah řešení"
        Me.LblUlohaT3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainer1.Location = New System.Drawing.Point(5, 48)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TxtUlohaDatum)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LblUlohaDatum)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TxtUlohaStav)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LblUlohaStav)
        Me.SplitContainer1.Size = New System.Drawing.Size(570, 44)
        Me.SplitContainer1.SplitterDistance = 145
        Me.SplitContainer1.TabIndex = 33
        Me.SplitContainer1.TabStop = False
        '
        'TxtUlohaDatum
        '
        Me.TxtUlohaDatum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUlohaDatum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtUlohaDatum.Location = New System.Drawing.Point(0, 20)
        Me.TxtUlohaDatum.MaxLength = 100
        Me.TxtUlohaDatum.Name = "TxtUlohaDatum"
        Me.TxtUlohaDatum.ReadOnly = True
        Me.TxtUlohaDatum.Size = New System.Drawing.Size(145, 20)
        Me.TxtUlohaDatum.TabIndex = 28
        Me.TxtUlohaDatum.TabStop = False
        '
        'LblUlohaDatum
        '
        Me.LblUlohaDatum.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblUlohaDatum.Location = New System.Drawing.Point(0, 0)
        Me.LblUlohaDatum.Name = "LblUlohaDatum"
        Me.LblUlohaDatum.Size = New System.Drawing.Size(145, 20)
        Me.LblUlohaDatum.TabIndex = 29
        Me.LblUlohaDatum.Text = "Datum řešení úlohy"
        Me.LblUlohaDatum.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxtUlohaStav
        '
        Me.TxtUlohaStav.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUlohaStav.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtUlohaStav.Location = New System.Drawing.Point(0, 20)
        Me.TxtUlohaStav.MaxLength = 100
        Me.TxtUlohaStav.Name = "TxtUlohaStav"
        Me.TxtUlohaStav.ReadOnly = True
        Me.TxtUlohaStav.Size = New System.Drawing.Size(421, 20)
        Me.TxtUlohaStav.TabIndex = 30
        Me.TxtUlohaStav.TabStop = False
        '
        'LblUlohaStav
        '
        Me.LblUlohaStav.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblUlohaStav.Location = New System.Drawing.Point(0, 0)
        Me.LblUlohaStav.Name = "LblUlohaStav"
        Me.LblUlohaStav.Size = New System.Drawing.Size(421, 20)
        Me.LblUlohaStav.TabIndex = 31
        Me.LblUlohaStav.Text = "Stav řešení úlohy"
        Me.LblUlohaStav.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainer2.Location = New System.Drawing.Point(5, 5)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TxtUlohaTyp)
        Me.SplitContainer2.Panel1.Controls.Add(Me.LblUlohaTyp)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TxtUlohaID)
        Me.SplitContainer2.Panel2.Controls.Add(Me.LblUlohaID)
        Me.SplitContainer2.Size = New System.Drawing.Size(570, 43)
        Me.SplitContainer2.SplitterDistance = 145
        Me.SplitContainer2.TabIndex = 16
        Me.SplitContainer2.TabStop = False
        '
        'TxtUlohaTyp
        '
        Me.TxtUlohaTyp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUlohaTyp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtUlohaTyp.Location = New System.Drawing.Point(0, 21)
        Me.TxtUlohaTyp.MaxLength = 20
        Me.TxtUlohaTyp.Name = "TxtUlohaTyp"
        Me.TxtUlohaTyp.ReadOnly = True
        Me.TxtUlohaTyp.Size = New System.Drawing.Size(145, 20)
        Me.TxtUlohaTyp.TabIndex = 12
        Me.TxtUlohaTyp.TabStop = False
        '
        'LblUlohaTyp
        '
        Me.LblUlohaTyp.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblUlohaTyp.Location = New System.Drawing.Point(0, 0)
        Me.LblUlohaTyp.Name = "LblUlohaTyp"
        Me.LblUlohaTyp.Size = New System.Drawing.Size(145, 21)
        Me.LblUlohaTyp.TabIndex = 11
        Me.LblUlohaTyp.Text = "Typ úlohy/sestavení"
        Me.LblUlohaTyp.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SplitterLR
        '
        Me.SplitterLR.Location = New System.Drawing.Point(274, 55)
        Me.SplitterLR.Name = "SplitterLR"
        Me.SplitterLR.Size = New System.Drawing.Size(3, 447)
        Me.SplitterLR.TabIndex = 51
        Me.SplitterLR.TabStop = False
        '
        'ProgressUk
        '
        Me.ProgressUk.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressUk.Location = New System.Drawing.Point(0, 0)
        Me.ProgressUk.Name = "ProgressUk"
        Me.ProgressUk.Size = New System.Drawing.Size(808, 9)
        Me.ProgressUk.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressUk.TabIndex = 22
        '
        'LblUkT
        '
        Me.LblUkT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblUkT.Location = New System.Drawing.Point(340, 9)
        Me.LblUkT.Name = "LblUkT"
        Me.LblUkT.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LblUkT.Size = New System.Drawing.Size(368, 18)
        Me.LblUkT.TabIndex = 24
        Me.LblUkT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblUkN
        '
        Me.LblUkN.Dock = System.Windows.Forms.DockStyle.Right
        Me.LblUkN.Location = New System.Drawing.Point(708, 9)
        Me.LblUkN.Name = "LblUkN"
        Me.LblUkN.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LblUkN.Size = New System.Drawing.Size(100, 18)
        Me.LblUkN.TabIndex = 25
        Me.LblUkN.Text = "0"
        Me.LblUkN.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblUk
        '
        Me.LblUk.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblUk.Location = New System.Drawing.Point(0, 9)
        Me.LblUk.Name = "LblUk"
        Me.LblUk.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LblUk.Size = New System.Drawing.Size(340, 18)
        Me.LblUk.TabIndex = 23
        Me.LblUk.Text = "VSTOOLS.UI"
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.Filter = "všechny soubory|*.*|soubory txt|*.txt"
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Filter = "všechny soubory|*.*|soubory txt|*.txt"
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuUloha, Me.MenuEdit, Me.MenuSim, Me.MenuNap, Me.MenuAdmin, Me.MenuSestaveni})
        Me.MenuStrip.Location = New System.Drawing.Point(9, 31)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.MenuStrip.Size = New System.Drawing.Size(843, 24)
        Me.MenuStrip.TabIndex = 52
        Me.MenuStrip.Text = "MenuStrip"
        '
        'MenuUloha
        '
        Me.MenuUloha.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuUlohaAkt, Me.MenuUlohaDeakt, Me.MenuUlohaSpace1, Me.MenuUlohaCopy, Me.MenuUlohaDel, Me.MenuUlohaLog, Me.MenuUlohaSave, Me.MenuUlohaRefresh, Me.MenuUlohaSpace2, Me.MenuUlohaMove, Me.MenuUlohaNew, Me.MenuUlohaSpace3, Me.MenuUlohaExpimp, Me.MenuUlohaMail, Me.MenuUlohaComp, Me.MenuUlohaCheck, Me.MenuUlohaStd, Me.MenuUlohaSestaveni, Me.MenuUlohaSpace4, Me.MenuUlohaU})
        Me.MenuUloha.Name = "MenuUloha"
        Me.MenuUloha.Size = New System.Drawing.Size(50, 20)
        Me.MenuUloha.Text = "Úloha"
        '
        'MenuUlohaAkt
        '
        Me.MenuUlohaAkt.Name = "MenuUlohaAkt"
        Me.MenuUlohaAkt.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaAkt.Text = "Odemknout"
        '
        'MenuUlohaDeakt
        '
        Me.MenuUlohaDeakt.Name = "MenuUlohaDeakt"
        Me.MenuUlohaDeakt.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaDeakt.Text = "Zamknout"
        '
        'MenuUlohaSpace1
        '
        Me.MenuUlohaSpace1.Name = "MenuUlohaSpace1"
        Me.MenuUlohaSpace1.Size = New System.Drawing.Size(244, 6)
        '
        'MenuUlohaCopy
        '
        Me.MenuUlohaCopy.Name = "MenuUlohaCopy"
        Me.MenuUlohaCopy.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaCopy.Text = "Kopie úlohy"
        '
        'MenuUlohaDel
        '
        Me.MenuUlohaDel.Name = "MenuUlohaDel"
        Me.MenuUlohaDel.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaDel.Text = "Smazat úlohu"
        '
        'MenuUlohaLog
        '
        Me.MenuUlohaLog.Name = "MenuUlohaLog"
        Me.MenuUlohaLog.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaLog.Text = "Protokol o řešení"
        '
        'MenuUlohaSave
        '
        Me.MenuUlohaSave.Name = "MenuUlohaSave"
        Me.MenuUlohaSave.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaSave.Text = "Uložit informace o úloze"
        '
        'MenuUlohaRefresh
        '
        Me.MenuUlohaRefresh.Name = "MenuUlohaRefresh"
        Me.MenuUlohaRefresh.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaRefresh.Text = "Obnovit zobrazení seznamu úloh"
        '
        'MenuUlohaSpace2
        '
        Me.MenuUlohaSpace2.Name = "MenuUlohaSpace2"
        Me.MenuUlohaSpace2.Size = New System.Drawing.Size(244, 6)
        '
        'MenuUlohaMove
        '
        Me.MenuUlohaMove.Name = "MenuUlohaMove"
        Me.MenuUlohaMove.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaMove.Text = "Přejmenovat/Přesunout"
        '
        'MenuUlohaNew
        '
        Me.MenuUlohaNew.Name = "MenuUlohaNew"
        Me.MenuUlohaNew.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaNew.Text = "Nová úloha"
        '
        'MenuUlohaSpace3
        '
        Me.MenuUlohaSpace3.Name = "MenuUlohaSpace3"
        Me.MenuUlohaSpace3.Size = New System.Drawing.Size(244, 6)
        '
        'MenuUlohaExpimp
        '
        Me.MenuUlohaExpimp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuUlohaExpimpExp, Me.MenuUlohaExpimpImp, Me.MenuUlohaExpimpSpace1, Me.MenuUlohaExpimpUpdImp, Me.MenuUlohaExpimpUpdExp, Me.MenuUlohaExpimpSpace2, Me.MenuUlohaExpimpLog})
        Me.MenuUlohaExpimp.Name = "MenuUlohaExpimp"
        Me.MenuUlohaExpimp.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaExpimp.Text = "Export/Import"
        '
        'MenuUlohaExpimpExp
        '
        Me.MenuUlohaExpimpExp.Name = "MenuUlohaExpimpExp"
        Me.MenuUlohaExpimpExp.Size = New System.Drawing.Size(239, 22)
        Me.MenuUlohaExpimpExp.Text = "Export úlohy"
        '
        'MenuUlohaExpimpImp
        '
        Me.MenuUlohaExpimpImp.Name = "MenuUlohaExpimpImp"
        Me.MenuUlohaExpimpImp.Size = New System.Drawing.Size(239, 22)
        Me.MenuUlohaExpimpImp.Text = "Import úlohy"
        '
        'MenuUlohaExpimpSpace1
        '
        Me.MenuUlohaExpimpSpace1.Name = "MenuUlohaExpimpSpace1"
        Me.MenuUlohaExpimpSpace1.Size = New System.Drawing.Size(236, 6)
        '
        'MenuUlohaExpimpUpdImp
        '
        Me.MenuUlohaExpimpUpdImp.Name = "MenuUlohaExpimpUpdImp"
        Me.MenuUlohaExpimpUpdImp.Size = New System.Drawing.Size(239, 22)
        Me.MenuUlohaExpimpUpdImp.Text = "Aktualizace/doplnění dat úlohy"
        '
        'MenuUlohaExpimpUpdExp
        '
        Me.MenuUlohaExpimpUpdExp.Name = "MenuUlohaExpimpUpdExp"
        Me.MenuUlohaExpimpUpdExp.Size = New System.Drawing.Size(239, 22)
        Me.MenuUlohaExpimpUpdExp.Text = "Vytvořit aktualizační sadu dat"
        Me.MenuUlohaExpimpUpdExp.Visible = False
        '
        'MenuUlohaExpimpSpace2
        '
        Me.MenuUlohaExpimpSpace2.Name = "MenuUlohaExpimpSpace2"
        Me.MenuUlohaExpimpSpace2.Size = New System.Drawing.Size(236, 6)
        '
        'MenuUlohaExpimpLog
        '
        Me.MenuUlohaExpimpLog.Name = "MenuUlohaExpimpLog"
        Me.MenuUlohaExpimpLog.Size = New System.Drawing.Size(239, 22)
        Me.MenuUlohaExpimpLog.Text = "Export protokolu o řešení úlohy"
        '
        'MenuUlohaMail
        '
        Me.MenuUlohaMail.Name = "MenuUlohaMail"
        Me.MenuUlohaMail.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaMail.Text = "Odeslat e-mailem"
        '
        'MenuUlohaComp
        '
        Me.MenuUlohaComp.Name = "MenuUlohaComp"
        Me.MenuUlohaComp.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaComp.Text = "Porovnat"
        '
        'MenuUlohaCheck
        '
        Me.MenuUlohaCheck.Name = "MenuUlohaCheck"
        Me.MenuUlohaCheck.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaCheck.Text = "Zkontrolovat strukturu tabulek"
        '
        'MenuUlohaStd
        '
        Me.MenuUlohaStd.Name = "MenuUlohaStd"
        Me.MenuUlohaStd.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaStd.Text = "Standardizovat strukturu tabulek"
        '
        'MenuUlohaSestaveni
        '
        Me.MenuUlohaSestaveni.Name = "MenuUlohaSestaveni"
        Me.MenuUlohaSestaveni.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaSestaveni.Text = "Převést typ úlohy/sestavení"
        '
        'MenuUlohaSpace4
        '
        Me.MenuUlohaSpace4.Name = "MenuUlohaSpace4"
        Me.MenuUlohaSpace4.Size = New System.Drawing.Size(244, 6)
        '
        'MenuUlohaU
        '
        Me.MenuUlohaU.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuUlohaUAdd, Me.MenuUlohaUDel})
        Me.MenuUlohaU.Name = "MenuUlohaU"
        Me.MenuUlohaU.Size = New System.Drawing.Size(247, 22)
        Me.MenuUlohaU.Text = "Složka úloh"
        '
        'MenuUlohaUAdd
        '
        Me.MenuUlohaUAdd.Name = "MenuUlohaUAdd"
        Me.MenuUlohaUAdd.Size = New System.Drawing.Size(223, 22)
        Me.MenuUlohaUAdd.Text = "Přidat složku na seznam"
        '
        'MenuUlohaUDel
        '
        Me.MenuUlohaUDel.Name = "MenuUlohaUDel"
        Me.MenuUlohaUDel.Size = New System.Drawing.Size(223, 22)
        Me.MenuUlohaUDel.Text = "Odstranit složku ze seznamu"
        '
        'MenuEdit
        '
        Me.MenuEdit.Name = "MenuEdit"
        Me.MenuEdit.Size = New System.Drawing.Size(43, 20)
        Me.MenuEdit.Text = "Data"
        '
        'MenuSim
        '
        Me.MenuSim.Name = "MenuSim"
        Me.MenuSim.Size = New System.Drawing.Size(62, 20)
        Me.MenuSim.Text = "Výpočty"
        '
        'MenuNap
        '
        Me.MenuNap.Name = "MenuNap"
        Me.MenuNap.Size = New System.Drawing.Size(73, 20)
        Me.MenuNap.Text = "Nápověda"
        '
        'MenuAdmin
        '
        Me.MenuAdmin.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuAdminCfg, Me.MenuAdminSpace1, Me.MenuAdminDMSTC, Me.MenuAdminDMS, Me.MenuAdminDMT, Me.MenuAdminDMC, Me.MenuAdminDAT, Me.MenuAdminSpace2, Me.MenuAdminCfgFiles, Me.MenuAdminFolder, Me.MenuAdminSettings})
        Me.MenuAdmin.Name = "MenuAdmin"
        Me.MenuAdmin.Size = New System.Drawing.Size(100, 20)
        Me.MenuAdmin.Text = "Správa aplikace"
        Me.MenuAdmin.Visible = False
        '
        'MenuAdminCfg
        '
        Me.MenuAdminCfg.Name = "MenuAdminCfg"
        Me.MenuAdminCfg.Size = New System.Drawing.Size(241, 22)
        Me.MenuAdminCfg.Text = "Konfigurační parametry"
        '
        'MenuAdminSpace1
        '
        Me.MenuAdminSpace1.Name = "MenuAdminSpace1"
        Me.MenuAdminSpace1.Size = New System.Drawing.Size(238, 6)
        '
        'MenuAdminDMSTC
        '
        Me.MenuAdminDMSTC.Name = "MenuAdminDMSTC"
        Me.MenuAdminDMSTC.Size = New System.Drawing.Size(241, 22)
        Me.MenuAdminDMSTC.Text = "Datový model - úplný výpis"
        '
        'MenuAdminDMS
        '
        Me.MenuAdminDMS.Name = "MenuAdminDMS"
        Me.MenuAdminDMS.Size = New System.Drawing.Size(241, 22)
        Me.MenuAdminDMS.Text = "Datový model - přehled tabulek"
        '
        'MenuAdminDMT
        '
        Me.MenuAdminDMT.Name = "MenuAdminDMT"
        Me.MenuAdminDMT.Size = New System.Drawing.Size(241, 22)
        Me.MenuAdminDMT.Text = "Datový model - výpis tabulek"
        '
        'MenuAdminDMC
        '
        Me.MenuAdminDMC.Name = "MenuAdminDMC"
        Me.MenuAdminDMC.Size = New System.Drawing.Size(241, 22)
        Me.MenuAdminDMC.Text = "Datový model - výpis číselníků"
        '
        'MenuAdminDAT
        '
        Me.MenuAdminDAT.Name = "MenuAdminDAT"
        Me.MenuAdminDAT.Size = New System.Drawing.Size(241, 22)
        Me.MenuAdminDAT.Text = "Datový model - výpis dat"
        '
        'MenuAdminSpace2
        '
        Me.MenuAdminSpace2.Name = "MenuAdminSpace2"
        Me.MenuAdminSpace2.Size = New System.Drawing.Size(238, 6)
        '
        'MenuAdminCfgFiles
        '
        Me.MenuAdminCfgFiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuAdminCfgFilesPrgExp, Me.MenuAdminCfgFilesPrgImp, Me.ToolStripMenuItem9, Me.MenuAdminCfgFilesUiExp, Me.MenuAdminCfgFilesUiImp})
        Me.MenuAdminCfgFiles.Name = "MenuAdminCfgFiles"
        Me.MenuAdminCfgFiles.Size = New System.Drawing.Size(241, 22)
        Me.MenuAdminCfgFiles.Text = "Konfigurační soubory"
        '
        'MenuAdminCfgFilesPrgExp
        '
        Me.MenuAdminCfgFilesPrgExp.Name = "MenuAdminCfgFilesPrgExp"
        Me.MenuAdminCfgFilesPrgExp.Size = New System.Drawing.Size(302, 22)
        Me.MenuAdminCfgFilesPrgExp.Text = "Export konfiguračního souboru (prg.cfg)"
        '
        'MenuAdminCfgFilesPrgImp
        '
        Me.MenuAdminCfgFilesPrgImp.Name = "MenuAdminCfgFilesPrgImp"
        Me.MenuAdminCfgFilesPrgImp.Size = New System.Drawing.Size(302, 22)
        Me.MenuAdminCfgFilesPrgImp.Text = "Import konfiguračního souboru (prg.cfg)"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(299, 6)
        '
        'MenuAdminCfgFilesUiExp
        '
        Me.MenuAdminCfgFilesUiExp.Name = "MenuAdminCfgFilesUiExp"
        Me.MenuAdminCfgFilesUiExp.Size = New System.Drawing.Size(302, 22)
        Me.MenuAdminCfgFilesUiExp.Text = "Export souboru lokálních nastavení (ui.cfg)"
        '
        'MenuAdminCfgFilesUiImp
        '
        Me.MenuAdminCfgFilesUiImp.Name = "MenuAdminCfgFilesUiImp"
        Me.MenuAdminCfgFilesUiImp.Size = New System.Drawing.Size(302, 22)
        Me.MenuAdminCfgFilesUiImp.Text = "Import souboru lokálních nastavení (ui.cfg)"
        '
        'MenuAdminFolder
        '
        Me.MenuAdminFolder.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuAdminFolderApp, Me.MenuAdminFolderUsr, Me.MenuAdminFolderTmp})
        Me.MenuAdminFolder.Name = "MenuAdminFolder"
        Me.MenuAdminFolder.Size = New System.Drawing.Size(241, 22)
        Me.MenuAdminFolder.Text = "Složky"
        '
        'MenuAdminFolderApp
        '
        Me.MenuAdminFolderApp.Name = "MenuAdminFolderApp"
        Me.MenuAdminFolderApp.Size = New System.Drawing.Size(253, 22)
        Me.MenuAdminFolderApp.Text = "Otevřít složku aplikace"
        '
        'MenuAdminFolderUsr
        '
        Me.MenuAdminFolderUsr.Name = "MenuAdminFolderUsr"
        Me.MenuAdminFolderUsr.Size = New System.Drawing.Size(253, 22)
        Me.MenuAdminFolderUsr.Text = "Otevřít složku uživatelských dat"
        '
        'MenuAdminFolderTmp
        '
        Me.MenuAdminFolderTmp.Name = "MenuAdminFolderTmp"
        Me.MenuAdminFolderTmp.Size = New System.Drawing.Size(253, 22)
        Me.MenuAdminFolderTmp.Text = "Otevřít složku dočasných souborů"
        '
        'MenuAdminSettings
        '
        Me.MenuAdminSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuAdminSettingsNet})
        Me.MenuAdminSettings.Name = "MenuAdminSettings"
        Me.MenuAdminSettings.Size = New System.Drawing.Size(241, 22)
        Me.MenuAdminSettings.Text = "Nastavení systému"
        '
        'MenuAdminSettingsNet
        '
        Me.MenuAdminSettingsNet.Name = "MenuAdminSettingsNet"
        Me.MenuAdminSettingsNet.Size = New System.Drawing.Size(472, 22)
        Me.MenuAdminSettingsNet.Text = "Nastavení práv .NET Framework pro spouštění aplikací ze síťového umístění"
        '
        'MenuSestaveni
        '
        Me.MenuSestaveni.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.MenuSestaveni.Name = "MenuSestaveni"
        Me.MenuSestaveni.Size = New System.Drawing.Size(68, 20)
        Me.MenuSestaveni.Text = "Sestavení"
        Me.MenuSestaveni.Visible = False
        '
        'ImageListBtnAkt
        '
        Me.ImageListBtnAkt.ImageStream = CType(resources.GetObject("ImageListBtnAkt.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListBtnAkt.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListBtnAkt.Images.SetKeyName(0, "icoaktunlock.png")
        Me.ImageListBtnAkt.Images.SetKeyName(1, "icoaktlock.png")
        Me.ImageListBtnAkt.Images.SetKeyName(2, "icoaktlockd.png")
        Me.ImageListBtnAkt.Images.SetKeyName(3, "icoaktlocku.png")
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
        Me.SplitContainerHead.Size = New System.Drawing.Size(843, 22)
        Me.SplitContainerHead.SplitterDistance = 801
        Me.SplitContainerHead.SplitterWidth = 2
        Me.SplitContainerHead.TabIndex = 53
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
        Me.LblHead.Size = New System.Drawing.Size(801, 19)
        Me.LblHead.TabIndex = 16
        Me.LblHead.Text = "VSTOOLS.UI"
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
        Me.SplitContainerBottom.Location = New System.Drawing.Point(9, 502)
        Me.SplitContainerBottom.Name = "SplitContainerBottom"
        '
        'SplitContainerBottom.Panel1
        '
        Me.SplitContainerBottom.Panel1.Controls.Add(Me.LblUkT)
        Me.SplitContainerBottom.Panel1.Controls.Add(Me.LblUkN)
        Me.SplitContainerBottom.Panel1.Controls.Add(Me.LblUk)
        Me.SplitContainerBottom.Panel1.Controls.Add(Me.ProgressUk)
        Me.SplitContainerBottom.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        '
        'SplitContainerBottom.Panel2
        '
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.LblResize)
        Me.SplitContainerBottom.Panel2MinSize = 27
        Me.SplitContainerBottom.Size = New System.Drawing.Size(843, 27)
        Me.SplitContainerBottom.SplitterDistance = 812
        Me.SplitContainerBottom.TabIndex = 54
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
        'FrmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(861, 538)
        Me.Controls.Add(Me.PanelRight)
        Me.Controls.Add(Me.SplitterLR)
        Me.Controls.Add(Me.PanelLeft)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.SplitContainerHead)
        Me.Controls.Add(Me.SplitContainerBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "FrmMain"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VSTOOLS USER INTERFACE"
        Me.PanelLeft.ResumeLayout(False)
        Me.PanelLeft2.ResumeLayout(False)
        Me.PanelL2A.ResumeLayout(False)
        Me.PanelLeft1.ResumeLayout(False)
        Me.PanelL1A.ResumeLayout(False)
        Me.PanelRight.ResumeLayout(False)
        Me.PanelRight.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.SplitContainerHead.Panel1.ResumeLayout(False)
        Me.SplitContainerHead.Panel2.ResumeLayout(False)
        Me.SplitContainerHead.ResumeLayout(False)
        Me.SplitContainerBottom.Panel1.ResumeLayout(False)
        Me.SplitContainerBottom.Panel2.ResumeLayout(False)
        Me.SplitContainerBottom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
