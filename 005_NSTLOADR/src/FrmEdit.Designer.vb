<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEdit))
        Me.LblHead = New System.Windows.Forms.Label
        Me.BtnOk = New System.Windows.Forms.Label
        Me.BtnCancel = New System.Windows.Forms.Label
        Me.LblUloKod = New System.Windows.Forms.Label
        Me.TxtUloKod = New System.Windows.Forms.TextBox
        Me.LblUloTyp = New System.Windows.Forms.Label
        Me.CmbUloTyp = New System.Windows.Forms.ComboBox
        Me.LblUloSest = New System.Windows.Forms.Label
        Me.CmbUloSest = New System.Windows.Forms.ComboBox
        Me.LblUloNaz = New System.Windows.Forms.Label
        Me.TxtUloNaz = New System.Windows.Forms.TextBox
        Me.LblUloDt = New System.Windows.Forms.Label
        Me.TxtUloDt = New System.Windows.Forms.TextBox
        Me.LblUloPref = New System.Windows.Forms.Label
        Me.TxtUloPref = New System.Windows.Forms.TextBox
        Me.LblUloPozn = New System.Windows.Forms.Label
        Me.TxtUloPozn = New System.Windows.Forms.TextBox
        Me.ListViewDef = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ImageListDef = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnDefAdd = New System.Windows.Forms.Button
        Me.BtnDefDel = New System.Windows.Forms.Button
        Me.LblDefTab = New System.Windows.Forms.Label
        Me.CmbDefTab = New System.Windows.Forms.ComboBox
        Me.LblDefLoc = New System.Windows.Forms.Label
        Me.TxtDefLoc = New System.Windows.Forms.TextBox
        Me.LblDefDef = New System.Windows.Forms.Label
        Me.TxtDefDef = New System.Windows.Forms.TextBox
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'LblHead
        '
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblHead.ForeColor = System.Drawing.Color.White
        Me.LblHead.Image = CType(resources.GetObject("LblHead.Image"), System.Drawing.Image)
        Me.LblHead.Location = New System.Drawing.Point(9, 9)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(486, 19)
        Me.LblHead.TabIndex = 0
        Me.LblHead.Text = "VSTOOLS.NSTLOADR - Definice úložiště"
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnOk
        '
        Me.BtnOk.BackColor = System.Drawing.Color.Orange
        Me.BtnOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BtnOk.Location = New System.Drawing.Point(497, 9)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(36, 19)
        Me.BtnOk.TabIndex = 1
        Me.BtnOk.Text = "OK"
        Me.BtnOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip.SetToolTip(Me.BtnOk, "Uložit změny")
        '
        'BtnCancel
        '
        Me.BtnCancel.BackColor = System.Drawing.Color.LightGray
        Me.BtnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BtnCancel.Location = New System.Drawing.Point(535, 9)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(36, 19)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "X"
        Me.BtnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip.SetToolTip(Me.BtnCancel, "Storno")
        '
        'LblUloKod
        '
        Me.LblUloKod.AutoSize = True
        Me.LblUloKod.Location = New System.Drawing.Point(6, 37)
        Me.LblUloKod.Name = "LblUloKod"
        Me.LblUloKod.Text = "Kód úložiště"
        '
        'TxtUloKod
        '
        Me.TxtUloKod.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUloKod.Location = New System.Drawing.Point(9, 53)
        Me.TxtUloKod.Name = "TxtUloKod"
        Me.TxtUloKod.Size = New System.Drawing.Size(120, 20)
        Me.TxtUloKod.TabIndex = 3
        '
        'LblUloTyp
        '
        Me.LblUloTyp.AutoSize = True
        Me.LblUloTyp.Location = New System.Drawing.Point(132, 37)
        Me.LblUloTyp.Name = "LblUloTyp"
        Me.LblUloTyp.Text = "Typ"
        '
        'CmbUloTyp
        '
        Me.CmbUloTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUloTyp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbUloTyp.Items.AddRange(New Object() {"D", "U"})
        Me.CmbUloTyp.Location = New System.Drawing.Point(135, 53)
        Me.CmbUloTyp.Name = "CmbUloTyp"
        Me.CmbUloTyp.Size = New System.Drawing.Size(50, 21)
        Me.CmbUloTyp.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.CmbUloTyp, "D = download, U = upload")
        '
        'LblUloSest
        '
        Me.LblUloSest.AutoSize = True
        Me.LblUloSest.Location = New System.Drawing.Point(188, 37)
        Me.LblUloSest.Name = "LblUloSest"
        Me.LblUloSest.Text = "Sestavení"
        '
        'CmbUloSest
        '
        Me.CmbUloSest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbUloSest.Location = New System.Drawing.Point(191, 53)
        Me.CmbUloSest.Name = "CmbUloSest"
        Me.CmbUloSest.Size = New System.Drawing.Size(120, 21)
        Me.CmbUloSest.TabIndex = 5
        '
        'LblUloNaz
        '
        Me.LblUloNaz.AutoSize = True
        Me.LblUloNaz.Location = New System.Drawing.Point(314, 37)
        Me.LblUloNaz.Name = "LblUloNaz"
        Me.LblUloNaz.Text = "Název"
        '
        'TxtUloNaz
        '
        Me.TxtUloNaz.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUloNaz.Location = New System.Drawing.Point(317, 53)
        Me.TxtUloNaz.Name = "TxtUloNaz"
        Me.TxtUloNaz.Size = New System.Drawing.Size(254, 20)
        Me.TxtUloNaz.TabIndex = 6
        '
        'LblUloPref
        '
        Me.LblUloPref.AutoSize = True
        Me.LblUloPref.Location = New System.Drawing.Point(6, 78)
        Me.LblUloPref.Name = "LblUloPref"
        Me.LblUloPref.Text = "Prefix názvů tabulek/souborů"
        '
        'TxtUloPref
        '
        Me.TxtUloPref.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUloPref.Location = New System.Drawing.Point(9, 94)
        Me.TxtUloPref.Name = "TxtUloPref"
        Me.TxtUloPref.Size = New System.Drawing.Size(302, 20)
        Me.TxtUloPref.TabIndex = 7
        '
        'LblUloDt
        '
        Me.LblUloDt.AutoSize = True
        Me.LblUloDt.Location = New System.Drawing.Point(314, 78)
        Me.LblUloDt.Name = "LblUloDt"
        Me.LblUloDt.Text = "Datum"
        '
        'TxtUloDt
        '
        Me.TxtUloDt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUloDt.Location = New System.Drawing.Point(317, 94)
        Me.TxtUloDt.Name = "TxtUloDt"
        Me.TxtUloDt.ReadOnly = True
        Me.TxtUloDt.Size = New System.Drawing.Size(254, 20)
        Me.TxtUloDt.TabIndex = 8
        Me.TxtUloDt.TabStop = False
        '
        'LblUloPozn
        '
        Me.LblUloPozn.AutoSize = True
        Me.LblUloPozn.Location = New System.Drawing.Point(6, 119)
        Me.LblUloPozn.Name = "LblUloPozn"
        Me.LblUloPozn.Text = "Poznámka"
        '
        'TxtUloPozn
        '
        Me.TxtUloPozn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUloPozn.Location = New System.Drawing.Point(9, 135)
        Me.TxtUloPozn.Multiline = True
        Me.TxtUloPozn.Name = "TxtUloPozn"
        Me.TxtUloPozn.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtUloPozn.Size = New System.Drawing.Size(562, 46)
        Me.TxtUloPozn.TabIndex = 9
        '
        'ListViewDef
        '
        Me.ListViewDef.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.ListViewDef.FullRowSelect = True
        Me.ListViewDef.HideSelection = False
        Me.ListViewDef.Location = New System.Drawing.Point(9, 190)
        Me.ListViewDef.MultiSelect = False
        Me.ListViewDef.Name = "ListViewDef"
        Me.ListViewDef.Size = New System.Drawing.Size(532, 150)
        Me.ListViewDef.SmallImageList = Me.ImageListDef
        Me.ListViewDef.TabIndex = 10
        Me.ListViewDef.UseCompatibleStateImageBehavior = False
        Me.ListViewDef.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Tabulka"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Úložiště"
        Me.ColumnHeader2.Width = 160
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Definice"
        Me.ColumnHeader3.Width = 250
        '
        'ImageListDef
        '
        Me.ImageListDef.ImageStream = CType(resources.GetObject("ImageListDef.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListDef.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListDef.Images.SetKeyName(0, "icodefdatabase.png")
        Me.ImageListDef.Images.SetKeyName(1, "icodeffolder.png")
        '
        'BtnDefAdd
        '
        Me.BtnDefAdd.Location = New System.Drawing.Point(547, 190)
        Me.BtnDefAdd.Name = "BtnDefAdd"
        Me.BtnDefAdd.Size = New System.Drawing.Size(24, 24)
        Me.BtnDefAdd.TabIndex = 11
        Me.BtnDefAdd.Text = "+"
        Me.ToolTip.SetToolTip(Me.BtnDefAdd, "Přidat definici tabulky")
        Me.BtnDefAdd.UseVisualStyleBackColor = True
        '
        'BtnDefDel
        '
        Me.BtnDefDel.Location = New System.Drawing.Point(547, 216)
        Me.BtnDefDel.Name = "BtnDefDel"
        Me.BtnDefDel.Size = New System.Drawing.Size(24, 24)
        Me.BtnDefDel.TabIndex = 12
        Me.BtnDefDel.Text = "-"
        Me.ToolTip.SetToolTip(Me.BtnDefDel, "Odebrat vybranou definici tabulky")
        Me.BtnDefDel.UseVisualStyleBackColor = True
        '
        'LblDefTab
        '
        Me.LblDefTab.AutoSize = True
        Me.LblDefTab.Location = New System.Drawing.Point(6, 345)
        Me.LblDefTab.Name = "LblDefTab"
        Me.LblDefTab.Text = "Tabulka"
        '
        'CmbDefTab
        '
        Me.CmbDefTab.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbDefTab.Location = New System.Drawing.Point(9, 361)
        Me.CmbDefTab.Name = "CmbDefTab"
        Me.CmbDefTab.Size = New System.Drawing.Size(120, 21)
        Me.CmbDefTab.TabIndex = 13
        '
        'LblDefLoc
        '
        Me.LblDefLoc.AutoSize = True
        Me.LblDefLoc.Location = New System.Drawing.Point(132, 345)
        Me.LblDefLoc.Name = "LblDefLoc"
        Me.LblDefLoc.Text = "Úložiště (složka nebo uživatel/heslo@dsn)"
        '
        'TxtDefLoc
        '
        Me.TxtDefLoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDefLoc.Location = New System.Drawing.Point(135, 361)
        Me.TxtDefLoc.Name = "TxtDefLoc"
        Me.TxtDefLoc.Size = New System.Drawing.Size(436, 20)
        Me.TxtDefLoc.TabIndex = 14
        '
        'LblDefDef
        '
        Me.LblDefDef.AutoSize = True
        Me.LblDefDef.Location = New System.Drawing.Point(6, 386)
        Me.LblDefDef.Name = "LblDefDef"
        Me.LblDefDef.Text = "Definice (dotaz nebo soubory oddělené ~)"
        '
        'TxtDefDef
        '
        Me.TxtDefDef.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDefDef.Location = New System.Drawing.Point(9, 402)
        Me.TxtDefDef.Name = "TxtDefDef"
        Me.TxtDefDef.Size = New System.Drawing.Size(562, 20)
        Me.TxtDefDef.TabIndex = 15
        '
        'FrmEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(580, 432)
        Me.ControlBox = False
        Me.Controls.Add(Me.LblHead)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.LblUloKod)
        Me.Controls.Add(Me.TxtUloKod)
        Me.Controls.Add(Me.LblUloTyp)
        Me.Controls.Add(Me.CmbUloTyp)
        Me.Controls.Add(Me.LblUloSest)
        Me.Controls.Add(Me.CmbUloSest)
        Me.Controls.Add(Me.LblUloNaz)
        Me.Controls.Add(Me.TxtUloNaz)
        Me.Controls.Add(Me.LblUloPref)
        Me.Controls.Add(Me.TxtUloPref)
        Me.Controls.Add(Me.LblUloDt)
        Me.Controls.Add(Me.TxtUloDt)
        Me.Controls.Add(Me.LblUloPozn)
        Me.Controls.Add(Me.TxtUloPozn)
        Me.Controls.Add(Me.ListViewDef)
        Me.Controls.Add(Me.BtnDefAdd)
        Me.Controls.Add(Me.BtnDefDel)
        Me.Controls.Add(Me.LblDefTab)
        Me.Controls.Add(Me.CmbDefTab)
        Me.Controls.Add(Me.LblDefLoc)
        Me.Controls.Add(Me.TxtDefLoc)
        Me.Controls.Add(Me.LblDefDef)
        Me.Controls.Add(Me.TxtDefDef)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VSTOOLS.NSTLOADR - Definice úložiště"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents BtnOk As System.Windows.Forms.Label
    Friend WithEvents BtnCancel As System.Windows.Forms.Label
    Friend WithEvents LblUloKod As System.Windows.Forms.Label
    Friend WithEvents TxtUloKod As System.Windows.Forms.TextBox
    Friend WithEvents LblUloTyp As System.Windows.Forms.Label
    Friend WithEvents CmbUloTyp As System.Windows.Forms.ComboBox
    Friend WithEvents LblUloSest As System.Windows.Forms.Label
    Friend WithEvents CmbUloSest As System.Windows.Forms.ComboBox
    Friend WithEvents LblUloNaz As System.Windows.Forms.Label
    Friend WithEvents TxtUloNaz As System.Windows.Forms.TextBox
    Friend WithEvents LblUloDt As System.Windows.Forms.Label
    Friend WithEvents TxtUloDt As System.Windows.Forms.TextBox
    Friend WithEvents LblUloPref As System.Windows.Forms.Label
    Friend WithEvents TxtUloPref As System.Windows.Forms.TextBox
    Friend WithEvents LblUloPozn As System.Windows.Forms.Label
    Friend WithEvents TxtUloPozn As System.Windows.Forms.TextBox
    Friend WithEvents ListViewDef As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageListDef As System.Windows.Forms.ImageList
    Friend WithEvents BtnDefAdd As System.Windows.Forms.Button
    Friend WithEvents BtnDefDel As System.Windows.Forms.Button
    Friend WithEvents LblDefTab As System.Windows.Forms.Label
    Friend WithEvents CmbDefTab As System.Windows.Forms.ComboBox
    Friend WithEvents LblDefLoc As System.Windows.Forms.Label
    Friend WithEvents TxtDefLoc As System.Windows.Forms.TextBox
    Friend WithEvents LblDefDef As System.Windows.Forms.Label
    Friend WithEvents TxtDefDef As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
