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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmParams))
        Me.TxtData = New System.Windows.Forms.TextBox()
        Me.LblData = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.MenuL = New System.Windows.Forms.MenuStrip()
        Me.MenuLN = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLNNap = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLNLic = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLNSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuLNOap = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpustitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KonecToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLU = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLULog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChkPorPrf = New System.Windows.Forms.CheckBox()
        Me.ChkQvscas = New System.Windows.Forms.CheckBox()
        Me.ChkQV = New System.Windows.Forms.CheckBox()
        Me.ChkMtdjX = New System.Windows.Forms.CheckBox()
        Me.ChkPrfcasjA = New System.Windows.Forms.CheckBox()
        Me.ChkPrfcasjT = New System.Windows.Forms.CheckBox()
        Me.ChkRadaJakT = New System.Windows.Forms.CheckBox()
        Me.LblHead = New System.Windows.Forms.Label()
        Me.ChkOdbourVst = New System.Windows.Forms.CheckBox()
        Me.ChkOpa = New System.Windows.Forms.CheckBox()
        Me.MenuL.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtData
        '
        Me.TxtData.BackColor = System.Drawing.SystemColors.Window
        Me.TxtData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtData.Location = New System.Drawing.Point(9, 273)
        Me.TxtData.Name = "TxtData"
        Me.TxtData.ReadOnly = True
        Me.TxtData.Size = New System.Drawing.Size(562, 20)
        Me.TxtData.TabIndex = 19
        '
        'LblData
        '
        Me.LblData.AutoSize = True
        Me.LblData.Location = New System.Drawing.Point(9, 257)
        Me.LblData.Name = "LblData"
        Me.LblData.Size = New System.Drawing.Size(70, 13)
        Me.LblData.TabIndex = 20
        Me.LblData.Text = "Složka s daty"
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
        Me.MenuL.Location = New System.Drawing.Point(9, 306)
        Me.MenuL.Name = "MenuL"
        Me.MenuL.Padding = New System.Windows.Forms.Padding(0)
        Me.MenuL.Size = New System.Drawing.Size(562, 19)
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
        'ChkPorPrf
        '
        Me.ChkPorPrf.AutoSize = True
        Me.ChkPorPrf.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkPorPrf.Location = New System.Drawing.Point(9, 36)
        Me.ChkPorPrf.Name = "ChkPorPrf"
        Me.ChkPorPrf.Size = New System.Drawing.Size(523, 17)
        Me.ChkPorPrf.TabIndex = 30
        Me.ChkPorPrf.Text = "Provést výpočet bez použití zadaného pořadí profilů - pořadí jen podle id úseku to" & _
            "ku a čísla polohy (Y/N)"
        Me.ChkPorPrf.UseVisualStyleBackColor = True
        '
        'ChkQvscas
        '
        Me.ChkQvscas.AutoSize = True
        Me.ChkQvscas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkQvscas.Location = New System.Drawing.Point(9, 59)
        Me.ChkQvscas.Name = "ChkQvscas"
        Me.ChkQvscas.Size = New System.Drawing.Size(446, 17)
        Me.ChkQvscas.TabIndex = 31
        Me.ChkQvscas.Text = "Použít průtokové řady z výstupů simulačního výpočtu množství - tabulka prfvs_cas " & _
            "(Y/N)"
        Me.ChkQvscas.UseVisualStyleBackColor = True
        '
        'ChkQV
        '
        Me.ChkQV.AutoSize = True
        Me.ChkQV.Checked = True
        Me.ChkQV.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkQV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkQV.Location = New System.Drawing.Point(9, 82)
        Me.ChkQV.Name = "ChkQV"
        Me.ChkQV.Size = New System.Drawing.Size(447, 17)
        Me.ChkQV.TabIndex = 32
        Me.ChkQV.Text = "Použít pro určení rychlosti proudění dostupné charakteristiky Q-V - tabulka utok_" & _
            "qv (Y/N)"
        Me.ChkQV.UseVisualStyleBackColor = True
        '
        'ChkMtdjX
        '
        Me.ChkMtdjX.AutoSize = True
        Me.ChkMtdjX.Checked = True
        Me.ChkMtdjX.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkMtdjX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkMtdjX.Location = New System.Drawing.Point(9, 105)
        Me.ChkMtdjX.Name = "ChkMtdjX"
        Me.ChkMtdjX.Size = New System.Drawing.Size(499, 17)
        Me.ChkMtdjX.TabIndex = 33
        Me.ChkMtdjX.Text = "Použít dostupné individuální metody pro jednotlivé úseky/nádrže - tabulky utok_mtd" & _
            "j a na_mtdj (Y/N)"
        Me.ChkMtdjX.UseVisualStyleBackColor = True
        '
        'ChkPrfcasjA
        '
        Me.ChkPrfcasjA.AutoSize = True
        Me.ChkPrfcasjA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkPrfcasjA.Location = New System.Drawing.Point(9, 128)
        Me.ChkPrfcasjA.Name = "ChkPrfcasjA"
        Me.ChkPrfcasjA.Size = New System.Drawing.Size(433, 17)
        Me.ChkPrfcasjA.TabIndex = 34
        Me.ChkPrfcasjA.Text = "Zapsat časové řady aktivit v agregovaných profilech - definice profilu soustavy A " & _
            "(Y/N)"
        Me.ChkPrfcasjA.UseVisualStyleBackColor = True
        '
        'ChkPrfcasjT
        '
        Me.ChkPrfcasjT.AutoSize = True
        Me.ChkPrfcasjT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkPrfcasjT.Location = New System.Drawing.Point(9, 151)
        Me.ChkPrfcasjT.Name = "ChkPrfcasjT"
        Me.ChkPrfcasjT.Size = New System.Drawing.Size(454, 17)
        Me.ChkPrfcasjT.TabIndex = 35
        Me.ChkPrfcasjT.Text = "Zapsat časové řady aktivit v agregovaných profilech a pracovních profilech aplikac" & _
            "e (A/N)"
        Me.ChkPrfcasjT.UseVisualStyleBackColor = True
        '
        'ChkRadaJakT
        '
        Me.ChkRadaJakT.AutoSize = True
        Me.ChkRadaJakT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkRadaJakT.Location = New System.Drawing.Point(9, 174)
        Me.ChkRadaJakT.Name = "ChkRadaJakT"
        Me.ChkRadaJakT.Size = New System.Drawing.Size(418, 17)
        Me.ChkRadaJakT.TabIndex = 36
        Me.ChkRadaJakT.Text = "Zahrnout do simulace zadané hodnoty koncentrací v toku - tabulka rada_jakt (Y/N)"
        Me.ChkRadaJakT.UseVisualStyleBackColor = True
        '
        'LblHead
        '
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblHead.ForeColor = System.Drawing.Color.White
        Me.LblHead.Image = CType(resources.GetObject("LblHead.Image"), System.Drawing.Image)
        Me.LblHead.Location = New System.Drawing.Point(9, 9)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(562, 19)
        Me.LblHead.TabIndex = 37
        Me.LblHead.Text = "VSTOOLS.PRGSIJAK - Volba parametrů výpočtu"
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkOdbourVst
        '
        Me.ChkOdbourVst.AutoSize = True
        Me.ChkOdbourVst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkOdbourVst.Location = New System.Drawing.Point(9, 197)
        Me.ChkOdbourVst.Name = "ChkOdbourVst"
        Me.ChkOdbourVst.Size = New System.Drawing.Size(377, 17)
        Me.ChkOdbourVst.TabIndex = 38
        Me.ChkOdbourVst.Text = "Provést výpočet odbourávání také pro každý vstup látky samostatně (Y/N)"
        Me.ChkOdbourVst.UseVisualStyleBackColor = True
        '
        'ChkOpa
        '
        Me.ChkOpa.AutoSize = True
        Me.ChkOpa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkOpa.Location = New System.Drawing.Point(9, 220)
        Me.ChkOpa.Name = "ChkOpa"
        Me.ChkOpa.Size = New System.Drawing.Size(370, 17)
        Me.ChkOpa.TabIndex = 39
        Me.ChkOpa.Text = "Zahrnout do výpočtu navržená opatření na úsecích toků/nádržích (Y/N)"
        Me.ChkOpa.UseVisualStyleBackColor = True
        '
        'FrmParams
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(580, 340)
        Me.Controls.Add(Me.ChkOpa)
        Me.Controls.Add(Me.ChkOdbourVst)
        Me.Controls.Add(Me.LblHead)
        Me.Controls.Add(Me.ChkRadaJakT)
        Me.Controls.Add(Me.ChkPrfcasjT)
        Me.Controls.Add(Me.ChkPrfcasjA)
        Me.Controls.Add(Me.ChkMtdjX)
        Me.Controls.Add(Me.ChkQV)
        Me.Controls.Add(Me.ChkQvscas)
        Me.Controls.Add(Me.ChkPorPrf)
        Me.Controls.Add(Me.MenuL)
        Me.Controls.Add(Me.TxtData)
        Me.Controls.Add(Me.LblData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(580, 340)
        Me.MinimumSize = New System.Drawing.Size(580, 340)
        Me.Name = "FrmParams"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VSTOOLS.PRGSIJAK - Volba parametrů výpočtu"
        Me.MenuL.ResumeLayout(False)
        Me.MenuL.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtData As System.Windows.Forms.TextBox
    Friend WithEvents LblData As System.Windows.Forms.Label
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
    Friend WithEvents ChkPorPrf As System.Windows.Forms.CheckBox
    Friend WithEvents ChkQvscas As System.Windows.Forms.CheckBox
    Friend WithEvents ChkQV As System.Windows.Forms.CheckBox
    Friend WithEvents ChkMtdjX As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPrfcasjA As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPrfcasjT As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRadaJakT As System.Windows.Forms.CheckBox
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents ChkOdbourVst As System.Windows.Forms.CheckBox
    Friend WithEvents ChkOpa As System.Windows.Forms.CheckBox
End Class
