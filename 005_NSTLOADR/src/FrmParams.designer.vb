<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmParams
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmParams))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ListViewSrc = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ImageListSrc = New System.Windows.Forms.ImageList(Me.components)
        Me.ChkSestaveni = New System.Windows.Forms.CheckBox
        Me.BtnNstloadrcfg = New System.Windows.Forms.Button
        Me.BtnSrcDuplicate = New System.Windows.Forms.Button
        Me.BtnSrcEdit = New System.Windows.Forms.Button
        Me.BtnSrcAdd = New System.Windows.Forms.Button
        Me.BtnSrcDel = New System.Windows.Forms.Button
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.MenuL = New System.Windows.Forms.MenuStrip
        Me.MenuLN = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuLNNap = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuLNLic = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuLNSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuLNOap = New System.Windows.Forms.ToolStripMenuItem
        Me.SpustitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KonecToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuLU = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuLULog = New System.Windows.Forms.ToolStripMenuItem
        Me.TxtData = New System.Windows.Forms.TextBox
        Me.LblData = New System.Windows.Forms.Label
        Me.LblSrc = New System.Windows.Forms.Label
        Me.LblHead = New System.Windows.Forms.Label
        Me.MenuL.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListViewSrc
        '
        Me.ListViewSrc.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.ListViewSrc.FullRowSelect = True
        Me.ListViewSrc.HideSelection = False
        Me.ListViewSrc.Location = New System.Drawing.Point(9, 53)
        Me.ListViewSrc.MultiSelect = False
        Me.ListViewSrc.Name = "ListViewSrc"
        Me.ListViewSrc.Size = New System.Drawing.Size(532, 207)
        Me.ListViewSrc.SmallImageList = Me.ImageListSrc
        Me.ListViewSrc.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewSrc.TabIndex = 38
        Me.ToolTip.SetToolTip(Me.ListViewSrc, resources.GetString("ListViewSrc.ToolTip"))
        Me.ListViewSrc.UseCompatibleStateImageBehavior = False
        Me.ListViewSrc.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Kód úložiště"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Typ"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 35
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Sestavení"
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Název"
        Me.ColumnHeader4.Width = 170
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Datum"
        Me.ColumnHeader5.Width = 110
        '
        'ImageListSrc
        '
        Me.ImageListSrc.ImageStream = CType(resources.GetObject("ImageListSrc.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListSrc.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListSrc.Images.SetKeyName(0, "icosrctypdownload.png")
        Me.ImageListSrc.Images.SetKeyName(1, "icosrctypupload.png")
        Me.ImageListSrc.Images.SetKeyName(2, "icosrctypundef.png")
        '
        'ChkSestaveni
        '
        Me.ChkSestaveni.AutoSize = True
        Me.ChkSestaveni.Checked = True
        Me.ChkSestaveni.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSestaveni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSestaveni.Location = New System.Drawing.Point(9, 266)
        Me.ChkSestaveni.Name = "ChkSestaveni"
        Me.ChkSestaveni.Size = New System.Drawing.Size(143, 17)
        Me.ChkSestaveni.TabIndex = 43
        Me.ChkSestaveni.Text = "Kontrola shody sestavení"
        Me.ToolTip.SetToolTip(Me.ChkSestaveni, "Kontrola shody sesatvení úložiště a úlohy ")
        Me.ChkSestaveni.UseVisualStyleBackColor = True
        '
        'BtnNstloadrcfg
        '
        Me.BtnNstloadrcfg.Image = CType(resources.GetObject("BtnNstloadrcfg.Image"), System.Drawing.Image)
        Me.BtnNstloadrcfg.Location = New System.Drawing.Point(547, 236)
        Me.BtnNstloadrcfg.Name = "BtnNstloadrcfg"
        Me.BtnNstloadrcfg.Size = New System.Drawing.Size(24, 24)
        Me.BtnNstloadrcfg.TabIndex = 44
        Me.ToolTip.SetToolTip(Me.BtnNstloadrcfg, "Vybrat soubor definic")
        Me.BtnNstloadrcfg.UseVisualStyleBackColor = True
        '
        'BtnSrcDuplicate
        '
        Me.BtnSrcDuplicate.Image = CType(resources.GetObject("BtnSrcDuplicate.Image"), System.Drawing.Image)
        Me.BtnSrcDuplicate.Location = New System.Drawing.Point(547, 105)
        Me.BtnSrcDuplicate.Name = "BtnSrcDuplicate"
        Me.BtnSrcDuplicate.Size = New System.Drawing.Size(24, 24)
        Me.BtnSrcDuplicate.TabIndex = 42
        Me.ToolTip.SetToolTip(Me.BtnSrcDuplicate, "Duplikovat vybranou definici")
        Me.BtnSrcDuplicate.UseVisualStyleBackColor = True
        '
        'BtnSrcEdit
        '
        Me.BtnSrcEdit.Image = CType(resources.GetObject("BtnSrcEdit.Image"), System.Drawing.Image)
        Me.BtnSrcEdit.Location = New System.Drawing.Point(547, 167)
        Me.BtnSrcEdit.Name = "BtnSrcEdit"
        Me.BtnSrcEdit.Size = New System.Drawing.Size(24, 24)
        Me.BtnSrcEdit.TabIndex = 41
        Me.ToolTip.SetToolTip(Me.BtnSrcEdit, "Upravit vybranou definici")
        Me.BtnSrcEdit.UseVisualStyleBackColor = True
        '
        'BtnSrcAdd
        '
        Me.BtnSrcAdd.Image = CType(resources.GetObject("BtnSrcAdd.Image"), System.Drawing.Image)
        Me.BtnSrcAdd.Location = New System.Drawing.Point(547, 53)
        Me.BtnSrcAdd.Name = "BtnSrcAdd"
        Me.BtnSrcAdd.Size = New System.Drawing.Size(24, 24)
        Me.BtnSrcAdd.TabIndex = 36
        Me.ToolTip.SetToolTip(Me.BtnSrcAdd, "Přidat novou definici")
        Me.BtnSrcAdd.UseVisualStyleBackColor = True
        '
        'BtnSrcDel
        '
        Me.BtnSrcDel.Image = CType(resources.GetObject("BtnSrcDel.Image"), System.Drawing.Image)
        Me.BtnSrcDel.Location = New System.Drawing.Point(547, 79)
        Me.BtnSrcDel.Name = "BtnSrcDel"
        Me.BtnSrcDel.Size = New System.Drawing.Size(24, 24)
        Me.BtnSrcDel.TabIndex = 35
        Me.ToolTip.SetToolTip(Me.BtnSrcDel, "Odebrat vybranou definici")
        Me.BtnSrcDel.UseVisualStyleBackColor = True
        '
        'FolderBrowserDialog
        '
        Me.FolderBrowserDialog.ShowNewFolderButton = False
        '
        'MenuL
        '
        Me.MenuL.AutoSize = False
        Me.MenuL.BackColor = System.Drawing.Color.DimGray
        Me.MenuL.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuL.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuLN, Me.SpustitToolStripMenuItem, Me.KonecToolStripMenuItem, Me.MenuLU})
        Me.MenuL.Location = New System.Drawing.Point(9, 350)
        Me.MenuL.Name = "MenuL"
        Me.MenuL.Padding = New System.Windows.Forms.Padding(0)
        Me.MenuL.Size = New System.Drawing.Size(562, 19)
        Me.MenuL.TabIndex = 28
        '
        'MenuLN
        '
        Me.MenuLN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuLNNap, Me.MenuLNLic, Me.MenuLNSep1, Me.MenuLNOap})
        Me.MenuLN.ForeColor = System.Drawing.Color.White
        Me.MenuLN.Name = "MenuLN"
        Me.MenuLN.Size = New System.Drawing.Size(73, 19)
        Me.MenuLN.Text = "Nápověda"
        '
        'MenuLNNap
        '
        Me.MenuLNNap.Name = "MenuLNNap"
        Me.MenuLNNap.Size = New System.Drawing.Size(128, 22)
        Me.MenuLNNap.Text = "Nápověda"
        '
        'MenuLNLic
        '
        Me.MenuLNLic.Name = "MenuLNLic"
        Me.MenuLNLic.Size = New System.Drawing.Size(128, 22)
        Me.MenuLNLic.Text = "Licence"
        '
        'MenuLNSep1
        '
        Me.MenuLNSep1.Name = "MenuLNSep1"
        Me.MenuLNSep1.Size = New System.Drawing.Size(125, 6)
        '
        'MenuLNOap
        '
        Me.MenuLNOap.Name = "MenuLNOap"
        Me.MenuLNOap.Size = New System.Drawing.Size(128, 22)
        Me.MenuLNOap.Text = "O aplikaci"
        '
        'SpustitToolStripMenuItem
        '
        Me.SpustitToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.SpustitToolStripMenuItem.BackColor = System.Drawing.Color.Orange
        Me.SpustitToolStripMenuItem.Name = "SpustitToolStripMenuItem"
        Me.SpustitToolStripMenuItem.Size = New System.Drawing.Size(55, 19)
        Me.SpustitToolStripMenuItem.Text = "Spustit"
        '
        'KonecToolStripMenuItem
        '
        Me.KonecToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.KonecToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.KonecToolStripMenuItem.Name = "KonecToolStripMenuItem"
        Me.KonecToolStripMenuItem.Size = New System.Drawing.Size(52, 19)
        Me.KonecToolStripMenuItem.Text = "Konec"
        '
        'MenuLU
        '
        Me.MenuLU.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuLULog})
        Me.MenuLU.ForeColor = System.Drawing.Color.White
        Me.MenuLU.Name = "MenuLU"
        Me.MenuLU.Size = New System.Drawing.Size(50, 19)
        Me.MenuLU.Text = "Úloha"
        '
        'MenuLULog
        '
        Me.MenuLULog.Name = "MenuLULog"
        Me.MenuLULog.Size = New System.Drawing.Size(196, 22)
        Me.MenuLULog.Text = "Protokol o řešení úlohy"
        '
        'TxtData
        '
        Me.TxtData.BackColor = System.Drawing.SystemColors.Window
        Me.TxtData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtData.Location = New System.Drawing.Point(9, 315)
        Me.TxtData.Name = "TxtData"
        Me.TxtData.ReadOnly = True
        Me.TxtData.Size = New System.Drawing.Size(562, 20)
        Me.TxtData.TabIndex = 29
        '
        'LblData
        '
        Me.LblData.AutoSize = True
        Me.LblData.Location = New System.Drawing.Point(6, 299)
        Me.LblData.Name = "LblData"
        Me.LblData.Size = New System.Drawing.Size(67, 13)
        Me.LblData.TabIndex = 30
        Me.LblData.Text = "Složka úlohy"
        '
        'LblSrc
        '
        Me.LblSrc.AutoSize = True
        Me.LblSrc.Location = New System.Drawing.Point(6, 37)
        Me.LblSrc.Name = "LblSrc"
        Me.LblSrc.Size = New System.Drawing.Size(62, 13)
        Me.LblSrc.TabIndex = 34
        Me.LblSrc.Text = "Úložiště dat"
        '
        'LblHead
        '
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblHead.ForeColor = System.Drawing.Color.White
        Me.LblHead.Image = CType(resources.GetObject("LblHead.Image"), System.Drawing.Image)
        Me.LblHead.Location = New System.Drawing.Point(9, 9)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(562, 19)
        Me.LblHead.TabIndex = 45
        Me.LblHead.Text = "VSTOOLS.NSTLOADR - Volba parametrů výpočtu"
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmParams
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 380)
        Me.ControlBox = False
        Me.Controls.Add(Me.LblHead)
        Me.Controls.Add(Me.BtnNstloadrcfg)
        Me.Controls.Add(Me.ChkSestaveni)
        Me.Controls.Add(Me.BtnSrcDuplicate)
        Me.Controls.Add(Me.BtnSrcEdit)
        Me.Controls.Add(Me.ListViewSrc)
        Me.Controls.Add(Me.BtnSrcAdd)
        Me.Controls.Add(Me.BtnSrcDel)
        Me.Controls.Add(Me.LblSrc)
        Me.Controls.Add(Me.TxtData)
        Me.Controls.Add(Me.LblData)
        Me.Controls.Add(Me.MenuL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(580, 380)
        Me.MinimumSize = New System.Drawing.Size(580, 380)
        Me.Name = "FrmParams"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VSTOOLS.NSTLOADR - Volba parametrů výpočtu"
        Me.MenuL.ResumeLayout(False)
        Me.MenuL.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents MenuL As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuLN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLNNap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLNLic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLNSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuLNOap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpustitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KonecToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLULog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TxtData As System.Windows.Forms.TextBox
    Friend WithEvents LblData As System.Windows.Forms.Label
    Friend WithEvents LblSrc As System.Windows.Forms.Label
    Friend WithEvents BtnSrcDel As System.Windows.Forms.Button
    Friend WithEvents BtnSrcAdd As System.Windows.Forms.Button
    Friend WithEvents ListViewSrc As System.Windows.Forms.ListView
    Friend WithEvents BtnSrcEdit As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageListSrc As System.Windows.Forms.ImageList
    Friend WithEvents BtnSrcDuplicate As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ChkSestaveni As System.Windows.Forms.CheckBox
    Friend WithEvents BtnNstloadrcfg As System.Windows.Forms.Button
    Friend WithEvents LblHead As System.Windows.Forms.Label
End Class
