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
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChkJakCRJA = New System.Windows.Forms.CheckedListBox
        Me.TxtData = New System.Windows.Forms.TextBox
        Me.LblData = New System.Windows.Forms.Label
        Me.ChkZBS = New System.Windows.Forms.CheckBox
        Me.ChkCPQ = New System.Windows.Forms.CheckBox
        Me.ChkHZP = New System.Windows.Forms.CheckBox
        Me.ChkHKH = New System.Windows.Forms.CheckBox
        Me.ChkPPH = New System.Windows.Forms.CheckBox
        Me.ChkRQP = New System.Windows.Forms.CheckBox
        Me.ChkPZO = New System.Windows.Forms.CheckBox
        Me.ChkCPQQ = New System.Windows.Forms.CheckedListBox
        Me.ChkPPHN = New System.Windows.Forms.ListBox
        Me.ChkCRAM = New System.Windows.Forms.CheckBox
        Me.ChkPPOOV = New System.Windows.Forms.CheckBox
        Me.ChkCRAMA = New System.Windows.Forms.CheckedListBox
        Me.ChkCRAMD = New System.Windows.Forms.CheckBox
        Me.ChkZBSP = New System.Windows.Forms.CheckedListBox
        Me.ChkJakVSJ = New System.Windows.Forms.CheckBox
        Me.ChkJakPPJ = New System.Windows.Forms.CheckBox
        Me.ChkJakCRJ = New System.Windows.Forms.CheckBox
        Me.ChkJakVZO = New System.Windows.Forms.CheckBox
        Me.ChkGfUDat = New System.Windows.Forms.CheckBox
        Me.LblHead = New System.Windows.Forms.Label
        Me.ChkCRHN = New System.Windows.Forms.CheckBox
        Me.ChkMVEL = New System.Windows.Forms.CheckBox
        Me.MenuL.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuL
        '
        Me.MenuL.AutoSize = False
        Me.MenuL.BackColor = System.Drawing.Color.DimGray
        Me.MenuL.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuL.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuLN, Me.SpustitToolStripMenuItem, Me.KonecToolStripMenuItem, Me.MenuLU})
        Me.MenuL.Location = New System.Drawing.Point(12, 639)
        Me.MenuL.Name = "MenuL"
        Me.MenuL.Padding = New System.Windows.Forms.Padding(0)
        Me.MenuL.Size = New System.Drawing.Size(559, 19)
        Me.MenuL.TabIndex = 21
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
        'FolderBrowserDialog
        '
        Me.FolderBrowserDialog.ShowNewFolderButton = False
        '
        'ChkJakCRJA
        '
        Me.ChkJakCRJA.BackColor = System.Drawing.Color.White
        Me.ChkJakCRJA.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ChkJakCRJA.CheckOnClick = True
        Me.ChkJakCRJA.ColumnWidth = 65
        Me.ChkJakCRJA.Enabled = False
        Me.ChkJakCRJA.FormattingEnabled = True
        Me.ChkJakCRJA.Items.AddRange(New Object() {"LVSTL", "LVSTX", "LZTRL", "LZTRX", "LODTM", "LODTK"})
        Me.ChkJakCRJA.Location = New System.Drawing.Point(363, 413)
        Me.ChkJakCRJA.MultiColumn = True
        Me.ChkJakCRJA.Name = "ChkJakCRJA"
        Me.ChkJakCRJA.Size = New System.Drawing.Size(205, 30)
        Me.ChkJakCRJA.TabIndex = 60
        Me.ToolTip.SetToolTip(Me.ChkJakCRJA, "Graf vstupů (LVSTL, LVSTX, LZTRL, LZTRX, LODTM) a/nebo graf koncentrací (LODTK)")
        '
        'TxtData
        '
        Me.TxtData.BackColor = System.Drawing.SystemColors.Window
        Me.TxtData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtData.Location = New System.Drawing.Point(12, 601)
        Me.TxtData.Name = "TxtData"
        Me.TxtData.ReadOnly = True
        Me.TxtData.Size = New System.Drawing.Size(556, 20)
        Me.TxtData.TabIndex = 22
        '
        'LblData
        '
        Me.LblData.AutoSize = True
        Me.LblData.Location = New System.Drawing.Point(9, 585)
        Me.LblData.Name = "LblData"
        Me.LblData.Size = New System.Drawing.Size(70, 13)
        Me.LblData.TabIndex = 23
        Me.LblData.Text = "Složka s daty"
        '
        'ChkZBS
        '
        Me.ChkZBS.AutoSize = True
        Me.ChkZBS.Checked = True
        Me.ChkZBS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkZBS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkZBS.Location = New System.Drawing.Point(12, 40)
        Me.ChkZBS.Name = "ChkZBS"
        Me.ChkZBS.Size = New System.Drawing.Size(535, 17)
        Me.ChkZBS.TabIndex = 24
        Me.ChkZBS.Text = "Výpočet plnění požadavků, zabezpečeností a bilančních stavů. Pro bilační stavy po" & _
            "žadavků posoudit také:"
        Me.ChkZBS.UseVisualStyleBackColor = True
        '
        'ChkCPQ
        '
        Me.ChkCPQ.AutoSize = True
        Me.ChkCPQ.Checked = True
        Me.ChkCPQ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkCPQ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkCPQ.Location = New System.Drawing.Point(12, 84)
        Me.ChkCPQ.Name = "ChkCPQ"
        Me.ChkCPQ.Size = New System.Drawing.Size(379, 17)
        Me.ChkCPQ.TabIndex = 25
        Me.ChkCPQ.Text = "Čáry překročení průměrných měsíčních průtoků, do hodnot grafů zahrnout:"
        Me.ChkCPQ.UseVisualStyleBackColor = True
        '
        'ChkHZP
        '
        Me.ChkHZP.AutoSize = True
        Me.ChkHZP.Checked = True
        Me.ChkHZP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkHZP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkHZP.Location = New System.Drawing.Point(12, 147)
        Me.ChkHZP.Name = "ChkHZP"
        Me.ChkHZP.Size = New System.Drawing.Size(196, 17)
        Me.ChkHZP.TabIndex = 26
        Me.ChkHZP.Text = "Histogramy změn průtoků v nádržích"
        Me.ChkHZP.UseVisualStyleBackColor = True
        '
        'ChkHKH
        '
        Me.ChkHKH.AutoSize = True
        Me.ChkHKH.Checked = True
        Me.ChkHKH.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkHKH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkHKH.Location = New System.Drawing.Point(258, 147)
        Me.ChkHKH.Name = "ChkHKH"
        Me.ChkHKH.Size = New System.Drawing.Size(178, 17)
        Me.ChkHKH.TabIndex = 27
        Me.ChkHKH.Text = "Histogramy kót hladin v nádržích"
        Me.ChkHKH.UseVisualStyleBackColor = True
        '
        'ChkPPH
        '
        Me.ChkPPH.AutoSize = True
        Me.ChkPPH.Checked = True
        Me.ChkPPH.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPPH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkPPH.Location = New System.Drawing.Point(12, 171)
        Me.ChkPPH.Name = "ChkPPH"
        Me.ChkPPH.Size = New System.Drawing.Size(284, 17)
        Me.ChkPPH.TabIndex = 28
        Me.ChkPPH.Text = "Pravděpodobnostní pole překročení hladin v nádržích:"
        Me.ChkPPH.UseVisualStyleBackColor = True
        '
        'ChkRQP
        '
        Me.ChkRQP.AutoSize = True
        Me.ChkRQP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkRQP.Location = New System.Drawing.Point(12, 358)
        Me.ChkRQP.Name = "ChkRQP"
        Me.ChkRQP.Size = New System.Drawing.Size(185, 17)
        Me.ChkRQP.TabIndex = 29
        Me.ChkRQP.Text = "Výpočet rezerv průtoků v profilech"
        Me.ChkRQP.UseVisualStyleBackColor = True
        '
        'ChkPZO
        '
        Me.ChkPZO.AutoSize = True
        Me.ChkPZO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkPZO.Location = New System.Drawing.Point(12, 335)
        Me.ChkPZO.Name = "ChkPZO"
        Me.ChkPZO.Size = New System.Drawing.Size(531, 17)
        Me.ChkPZO.TabIndex = 30
        Me.ChkPZO.Text = "Výpočet statistik časových aktivit - statistiky průtoků, poruchy zásobních objemů " & _
            "nádrží, výroby energie atp."
        Me.ChkPZO.UseVisualStyleBackColor = True
        '
        'ChkCPQQ
        '
        Me.ChkCPQQ.BackColor = System.Drawing.Color.White
        Me.ChkCPQQ.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ChkCPQQ.CheckOnClick = True
        Me.ChkCPQQ.ColumnWidth = 77
        Me.ChkCPQQ.FormattingEnabled = True
        Me.ChkCPQQ.Items.AddRange(New Object() {"Qa", "Q364d", "Q355d", "Q330d", "Q300d", "Q270d", "Q240d", "Q210d", "Q180d", "Q150d", "Q120d", "Q90d", "Q60d", "Q30d"})
        Me.ChkCPQQ.Location = New System.Drawing.Point(12, 107)
        Me.ChkCPQQ.MultiColumn = True
        Me.ChkCPQQ.Name = "ChkCPQQ"
        Me.ChkCPQQ.Size = New System.Drawing.Size(556, 30)
        Me.ChkCPQQ.TabIndex = 49
        '
        'ChkPPHN
        '
        Me.ChkPPHN.BackColor = System.Drawing.Color.White
        Me.ChkPPHN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ChkPPHN.FormattingEnabled = True
        Me.ChkPPHN.Items.AddRange(New Object() {"N - hranice zásobního prostoru pro grafy neuvádět", "C - hranice zásobního prostoru podle označení v charakteristice nádrže", "P - hranice zásobního prostoru podle údajů o objemu prostorů nádrže", "M - hranice zásobního prostoru s měsíčním rozdělením (nezadaná data budou dopl" & _
                    "něna z údajů o nádrži)"})
        Me.ChkPPHN.Location = New System.Drawing.Point(12, 193)
        Me.ChkPPHN.Name = "ChkPPHN"
        Me.ChkPPHN.Size = New System.Drawing.Size(556, 52)
        Me.ChkPPHN.TabIndex = 50
        '
        'ChkCRAM
        '
        Me.ChkCRAM.AutoSize = True
        Me.ChkCRAM.Checked = True
        Me.ChkCRAM.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkCRAM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkCRAM.Location = New System.Drawing.Point(12, 253)
        Me.ChkCRAM.Name = "ChkCRAM"
        Me.ChkCRAM.Size = New System.Drawing.Size(337, 17)
        Me.ChkCRAM.TabIndex = 51
        Me.ChkCRAM.Text = "Grafy časových řad aktivit množství v profilech, do grafů zahrnout:"
        Me.ChkCRAM.UseVisualStyleBackColor = True
        '
        'ChkPPOOV
        '
        Me.ChkPPOOV.AutoSize = True
        Me.ChkPPOOV.Checked = True
        Me.ChkPPOOV.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPPOOV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkPPOOV.Location = New System.Drawing.Point(12, 312)
        Me.ChkPPOOV.Name = "ChkPPOOV"
        Me.ChkPPOOV.Size = New System.Drawing.Size(301, 17)
        Me.ChkPPOOV.TabIndex = 52
        Me.ChkPPOOV.Text = "Výpočet podélného profilu ovlivnění odběry a vypouštěním"
        Me.ChkPPOOV.UseVisualStyleBackColor = True
        '
        'ChkCRAMA
        '
        Me.ChkCRAMA.BackColor = System.Drawing.Color.White
        Me.ChkCRAMA.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ChkCRAMA.CheckOnClick = True
        Me.ChkCRAMA.ColumnWidth = 60
        Me.ChkCRAMA.FormattingEnabled = True
        Me.ChkCRAMA.Items.AddRange(New Object() {"QMNE", "PPPO", "PRIT", "ODTO", "MZAS", "VYPA", "ODPR", "VYPR", "LODB", "LVYP", "ACEL", "AODP", "AODZ", "AVYP", "AVPR", "JEPR", "JEOD"})
        Me.ChkCRAMA.Location = New System.Drawing.Point(12, 276)
        Me.ChkCRAMA.MultiColumn = True
        Me.ChkCRAMA.Name = "ChkCRAMA"
        Me.ChkCRAMA.Size = New System.Drawing.Size(556, 30)
        Me.ChkCRAMA.TabIndex = 53
        '
        'ChkCRAMD
        '
        Me.ChkCRAMD.AutoSize = True
        Me.ChkCRAMD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkCRAMD.Location = New System.Drawing.Point(12, 529)
        Me.ChkCRAMD.Name = "ChkCRAMD"
        Me.ChkCRAMD.Size = New System.Drawing.Size(320, 17)
        Me.ChkCRAMD.TabIndex = 54
        Me.ChkCRAMD.Text = "Časový krok v grafech časových řad označit ve formátu datum"
        Me.ChkCRAMD.UseVisualStyleBackColor = True
        '
        'ChkZBSP
        '
        Me.ChkZBSP.BackColor = System.Drawing.Color.White
        Me.ChkZBSP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ChkZBSP.CheckOnClick = True
        Me.ChkZBSP.ColumnWidth = 230
        Me.ChkZBSP.FormattingEnabled = True
        Me.ChkZBSP.Items.AddRange(New Object() {"maximální hloubku poruchy", "maximální délku poruchy"})
        Me.ChkZBSP.Location = New System.Drawing.Point(12, 63)
        Me.ChkZBSP.MultiColumn = True
        Me.ChkZBSP.Name = "ChkZBSP"
        Me.ChkZBSP.Size = New System.Drawing.Size(556, 15)
        Me.ChkZBSP.TabIndex = 55
        '
        'ChkJakVSJ
        '
        Me.ChkJakVSJ.AutoSize = True
        Me.ChkJakVSJ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkJakVSJ.Location = New System.Drawing.Point(12, 390)
        Me.ChkJakVSJ.Name = "ChkJakVSJ"
        Me.ChkJakVSJ.Size = New System.Drawing.Size(201, 17)
        Me.ChkJakVSJ.TabIndex = 56
        Me.ChkJakVSJ.Text = "Vyhodnocení stavů jakosti v profilech"
        Me.ChkJakVSJ.UseVisualStyleBackColor = True
        '
        'ChkJakPPJ
        '
        Me.ChkJakPPJ.AutoSize = True
        Me.ChkJakPPJ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkJakPPJ.Location = New System.Drawing.Point(12, 413)
        Me.ChkJakPPJ.Name = "ChkJakPPJ"
        Me.ChkJakPPJ.Size = New System.Drawing.Size(207, 17)
        Me.ChkJakPPJ.TabIndex = 57
        Me.ChkJakPPJ.Text = "Grafy podélných profilů jakosti v tocích"
        Me.ChkJakPPJ.UseVisualStyleBackColor = True
        '
        'ChkJakCRJ
        '
        Me.ChkJakCRJ.AutoSize = True
        Me.ChkJakCRJ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkJakCRJ.Location = New System.Drawing.Point(363, 390)
        Me.ChkJakCRJ.Name = "ChkJakCRJ"
        Me.ChkJakCRJ.Size = New System.Drawing.Size(204, 17)
        Me.ChkJakCRJ.TabIndex = 58
        Me.ChkJakCRJ.Text = "Grafy časových řad jakosti v profilech:"
        Me.ChkJakCRJ.UseVisualStyleBackColor = True
        '
        'ChkJakVZO
        '
        Me.ChkJakVZO.AutoSize = True
        Me.ChkJakVZO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkJakVZO.Location = New System.Drawing.Point(12, 436)
        Me.ChkJakVZO.Name = "ChkJakVZO"
        Me.ChkJakVZO.Size = New System.Drawing.Size(291, 17)
        Me.ChkJakVZO.TabIndex = 59
        Me.ChkJakVZO.Text = "Grafy podélných profilů vstupů znečištění a odbourávání"
        Me.ChkJakVZO.UseVisualStyleBackColor = True
        '
        'ChkGfUDat
        '
        Me.ChkGfUDat.AutoSize = True
        Me.ChkGfUDat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkGfUDat.Location = New System.Drawing.Point(12, 552)
        Me.ChkGfUDat.Name = "ChkGfUDat"
        Me.ChkGfUDat.Size = New System.Drawing.Size(249, 17)
        Me.ChkGfUDat.TabIndex = 61
        Me.ChkGfUDat.Text = "Zahrnout do grafů také uživatelsky zadaná data"
        Me.ChkGfUDat.UseVisualStyleBackColor = True
        '
        'LblHead
        '
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblHead.ForeColor = System.Drawing.Color.White
        Me.LblHead.Image = CType(resources.GetObject("LblHead.Image"), System.Drawing.Image)
        Me.LblHead.Location = New System.Drawing.Point(9, 9)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(562, 19)
        Me.LblHead.TabIndex = 62
        Me.LblHead.Text = "VSTOOLS.PRGSTATG - Volba parametrů výpočtu"
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkCRHN
        '
        Me.ChkCRHN.AutoSize = True
        Me.ChkCRHN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkCRHN.Location = New System.Drawing.Point(12, 471)
        Me.ChkCRHN.Name = "ChkCRHN"
        Me.ChkCRHN.Size = New System.Drawing.Size(201, 17)
        Me.ChkCRHN.TabIndex = 63
        Me.ChkCRHN.Text = "Grafy časových řad hladin v nádržích"
        Me.ChkCRHN.UseVisualStyleBackColor = True
        '
        'ChkMVEL
        '
        Me.ChkMVEL.AutoSize = True
        Me.ChkMVEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkMVEL.Location = New System.Drawing.Point(12, 494)
        Me.ChkMVEL.Name = "ChkMVEL"
        Me.ChkMVEL.Size = New System.Drawing.Size(277, 17)
        Me.ChkMVEL.TabIndex = 64
        Me.ChkMVEL.Text = "Grafy dosažené měsíční výroby el. energie v profilech"
        Me.ChkMVEL.UseVisualStyleBackColor = True
        '
        'FrmParams
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(580, 670)
        Me.ControlBox = False
        Me.Controls.Add(Me.ChkMVEL)
        Me.Controls.Add(Me.ChkCRHN)
        Me.Controls.Add(Me.LblHead)
        Me.Controls.Add(Me.ChkGfUDat)
        Me.Controls.Add(Me.ChkJakCRJA)
        Me.Controls.Add(Me.ChkJakVZO)
        Me.Controls.Add(Me.ChkJakCRJ)
        Me.Controls.Add(Me.ChkJakPPJ)
        Me.Controls.Add(Me.ChkJakVSJ)
        Me.Controls.Add(Me.ChkZBSP)
        Me.Controls.Add(Me.ChkCRAMD)
        Me.Controls.Add(Me.ChkCRAMA)
        Me.Controls.Add(Me.ChkPPOOV)
        Me.Controls.Add(Me.ChkCRAM)
        Me.Controls.Add(Me.ChkPPHN)
        Me.Controls.Add(Me.ChkCPQQ)
        Me.Controls.Add(Me.ChkPZO)
        Me.Controls.Add(Me.ChkRQP)
        Me.Controls.Add(Me.ChkPPH)
        Me.Controls.Add(Me.ChkHKH)
        Me.Controls.Add(Me.ChkHZP)
        Me.Controls.Add(Me.ChkCPQ)
        Me.Controls.Add(Me.ChkZBS)
        Me.Controls.Add(Me.LblData)
        Me.Controls.Add(Me.TxtData)
        Me.Controls.Add(Me.MenuL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuL
        Me.Name = "FrmParams"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VSTOOLS.PRGSTATG - Volba parametrů výpočtu"
        Me.MenuL.ResumeLayout(False)
        Me.MenuL.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents TxtData As System.Windows.Forms.TextBox
    Friend WithEvents LblData As System.Windows.Forms.Label
    Friend WithEvents ChkZBS As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCPQ As System.Windows.Forms.CheckBox
    Friend WithEvents ChkHZP As System.Windows.Forms.CheckBox
    Friend WithEvents ChkHKH As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPPH As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRQP As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPZO As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCPQQ As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkPPHN As System.Windows.Forms.ListBox
    Friend WithEvents ChkCRAM As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPPOOV As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCRAMA As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkCRAMD As System.Windows.Forms.CheckBox
    Friend WithEvents ChkZBSP As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkJakVSJ As System.Windows.Forms.CheckBox
    Friend WithEvents ChkJakPPJ As System.Windows.Forms.CheckBox
    Friend WithEvents ChkJakCRJ As System.Windows.Forms.CheckBox
    Friend WithEvents ChkJakVZO As System.Windows.Forms.CheckBox
    Friend WithEvents ChkJakCRJA As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkGfUDat As System.Windows.Forms.CheckBox
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents ChkCRHN As System.Windows.Forms.CheckBox
    Friend WithEvents ChkMVEL As System.Windows.Forms.CheckBox
End Class
