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
        Me.RBDistY = New System.Windows.Forms.RadioButton
        Me.RBDistF = New System.Windows.Forms.RadioButton
        Me.ChkPrm = New System.Windows.Forms.CheckBox
        Me.ChkOpaKc = New System.Windows.Forms.CheckBox
        Me.ChkOpaXAnal = New System.Windows.Forms.CheckBox
        Me.RBOpaY = New System.Windows.Forms.RadioButton
        Me.RBOpaN = New System.Windows.Forms.RadioButton
        Me.ChkNat = New System.Windows.Forms.CheckBox
        Me.ChkOst = New System.Windows.Forms.CheckBox
        Me.RBOpaX = New System.Windows.Forms.RadioButton
        Me.RBDistN = New System.Windows.Forms.RadioButton
        Me.TxtData = New System.Windows.Forms.TextBox
        Me.LblData = New System.Windows.Forms.Label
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
        Me.LblHead = New System.Windows.Forms.Label
        Me.GroupDist = New System.Windows.Forms.GroupBox
        Me.GroupOpa = New System.Windows.Forms.GroupBox
        Me.MenuL.SuspendLayout()
        Me.GroupDist.SuspendLayout()
        Me.GroupOpa.SuspendLayout()
        Me.SuspendLayout()
        '
        'RBDistY
        '
        Me.RBDistY.AutoSize = True
        Me.RBDistY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RBDistY.Location = New System.Drawing.Point(6, 19)
        Me.RBDistY.Name = "RBDistY"
        Me.RBDistY.Size = New System.Drawing.Size(172, 17)
        Me.RBDistY.TabIndex = 0
        Me.RBDistY.TabStop = True
        Me.RBDistY.Text = "Y - počítat pro všechny objekty"
        Me.ToolTip.SetToolTip(Me.RBDistY, "<OBJ_JEV.DIST_PRFJEV>")
        Me.RBDistY.UseVisualStyleBackColor = True
        '
        'RBDistF
        '
        Me.RBDistF.AutoSize = True
        Me.RBDistF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RBDistF.Location = New System.Drawing.Point(6, 42)
        Me.RBDistF.Name = "RBDistF"
        Me.RBDistF.Size = New System.Drawing.Size(174, 17)
        Me.RBDistF.TabIndex = 1
        Me.RBDistF.TabStop = True
        Me.RBDistF.Text = "F - doplnit jen nevyplněné údaje"
        Me.ToolTip.SetToolTip(Me.RBDistF, "<OBJ_JEV.DIST_PRFJEV>")
        Me.RBDistF.UseVisualStyleBackColor = True
        '
        'ChkPrm
        '
        Me.ChkPrm.AutoSize = True
        Me.ChkPrm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkPrm.Location = New System.Drawing.Point(305, 90)
        Me.ChkPrm.Name = "ChkPrm"
        Me.ChkPrm.Size = New System.Drawing.Size(236, 17)
        Me.ChkPrm.TabIndex = 40
        Me.ChkPrm.Text = "Uložit také dopočtené parametry zdrojů (Y/N)"
        Me.ToolTip.SetToolTip(Me.ChkPrm, "<JAK_ZDR.ZNEC, JAK_ZDR.KVZ, JAK_ZDR.KZZ, OPA_ZDR.ZNEC, OPA_ZDR.KVZ, OPA_ZDR.KZZ" & _
                ">")
        Me.ChkPrm.UseVisualStyleBackColor = True
        '
        'ChkOpaKc
        '
        Me.ChkOpaKc.AutoSize = True
        Me.ChkOpaKc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkOpaKc.Location = New System.Drawing.Point(305, 113)
        Me.ChkOpaKc.Name = "ChkOpaKc"
        Me.ChkOpaKc.Size = New System.Drawing.Size(252, 17)
        Me.ChkOpaKc.TabIndex = 43
        Me.ChkOpaKc.Text = "Vypočítat statistiku aplikovaných opatření (Y/N)"
        Me.ToolTip.SetToolTip(Me.ChkOpaKc, "<OPA_OBJ.CENA, OPA_UTOK.CENA, OPA_NAD.CENA, STAT...>")
        Me.ChkOpaKc.UseVisualStyleBackColor = True
        '
        'ChkOpaXAnal
        '
        Me.ChkOpaXAnal.AutoSize = True
        Me.ChkOpaXAnal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkOpaXAnal.Location = New System.Drawing.Point(305, 137)
        Me.ChkOpaXAnal.Name = "ChkOpaXAnal"
        Me.ChkOpaXAnal.Size = New System.Drawing.Size(236, 17)
        Me.ChkOpaXAnal.TabIndex = 44
        Me.ChkOpaXAnal.Text = "Analýza alternativních variant opatření (Y/N)"
        Me.ToolTip.SetToolTip(Me.ChkOpaXAnal, "<PRFJV_OPA, OPA_OBJ.CENA>")
        Me.ChkOpaXAnal.UseVisualStyleBackColor = True
        '
        'RBOpaY
        '
        Me.RBOpaY.AutoSize = True
        Me.RBOpaY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RBOpaY.Location = New System.Drawing.Point(6, 42)
        Me.RBOpaY.Name = "RBOpaY"
        Me.RBOpaY.Size = New System.Drawing.Size(222, 17)
        Me.RBOpaY.TabIndex = 1
        Me.RBOpaY.Text = "Y - vstupy pro simulaci s aplikací opatření"
        Me.ToolTip.SetToolTip(Me.RBOpaY, "<JAK_VST, JAKVST_DAT, PRF_JEV.POC_OBV>")
        Me.RBOpaY.UseVisualStyleBackColor = True
        '
        'RBOpaN
        '
        Me.RBOpaN.AutoSize = True
        Me.RBOpaN.Checked = True
        Me.RBOpaN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RBOpaN.Location = New System.Drawing.Point(6, 19)
        Me.RBOpaN.Name = "RBOpaN"
        Me.RBOpaN.Size = New System.Drawing.Size(194, 17)
        Me.RBOpaN.TabIndex = 0
        Me.RBOpaN.TabStop = True
        Me.RBOpaN.Text = "N - vstupy pro simulaci bez opatření"
        Me.ToolTip.SetToolTip(Me.RBOpaN, "<JAK_VST, JAKVST_DAT, PRF_JEV.POC_OBV>")
        Me.RBOpaN.UseVisualStyleBackColor = True
        '
        'ChkNat
        '
        Me.ChkNat.AutoSize = True
        Me.ChkNat.Checked = True
        Me.ChkNat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkNat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkNat.Location = New System.Drawing.Point(305, 45)
        Me.ChkNat.Name = "ChkNat"
        Me.ChkNat.Size = New System.Drawing.Size(205, 17)
        Me.ChkNat.TabIndex = 37
        Me.ChkNat.Text = "Vypočítat přirozené vstupy látek (Y/N)"
        Me.ToolTip.SetToolTip(Me.ChkNat, "Parametr ovlivňuje způsob výpočtu.")
        Me.ChkNat.UseVisualStyleBackColor = True
        '
        'ChkOst
        '
        Me.ChkOst.AutoSize = True
        Me.ChkOst.Checked = True
        Me.ChkOst.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkOst.Location = New System.Drawing.Point(305, 67)
        Me.ChkOst.Name = "ChkOst"
        Me.ChkOst.Size = New System.Drawing.Size(243, 17)
        Me.ChkOst.TabIndex = 38
        Me.ChkOst.Text = "Vypočítat vstupy látek mimo přirozených (Y/N)"
        Me.ToolTip.SetToolTip(Me.ChkOst, "Parametr ovlivňuje způsob výpočtu.")
        Me.ChkOst.UseVisualStyleBackColor = True
        '
        'RBOpaX
        '
        Me.RBOpaX.AutoSize = True
        Me.RBOpaX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RBOpaX.Location = New System.Drawing.Point(6, 65)
        Me.RBOpaX.Name = "RBOpaX"
        Me.RBOpaX.Size = New System.Drawing.Size(218, 17)
        Me.RBOpaX.TabIndex = 2
        Me.RBOpaX.Text = "X - vstupy alternativních variant opatření"
        Me.ToolTip.SetToolTip(Me.RBOpaX, "<OPAVST_DAT>")
        Me.RBOpaX.UseVisualStyleBackColor = True
        '
        'RBDistN
        '
        Me.RBDistN.AutoSize = True
        Me.RBDistN.Checked = True
        Me.RBDistN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RBDistN.Location = New System.Drawing.Point(6, 65)
        Me.RBDistN.Name = "RBDistN"
        Me.RBDistN.Size = New System.Drawing.Size(87, 17)
        Me.RBDistN.TabIndex = 2
        Me.RBDistN.TabStop = True
        Me.RBDistN.Text = "N - nepočítat"
        Me.RBDistN.UseVisualStyleBackColor = True
        '
        'TxtData
        '
        Me.TxtData.BackColor = System.Drawing.SystemColors.Window
        Me.TxtData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtData.Location = New System.Drawing.Point(9, 274)
        Me.TxtData.Name = "TxtData"
        Me.TxtData.ReadOnly = True
        Me.TxtData.Size = New System.Drawing.Size(562, 20)
        Me.TxtData.TabIndex = 16
        '
        'LblData
        '
        Me.LblData.AutoSize = True
        Me.LblData.Location = New System.Drawing.Point(6, 258)
        Me.LblData.Name = "LblData"
        Me.LblData.Size = New System.Drawing.Size(70, 13)
        Me.LblData.TabIndex = 18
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
        Me.MenuL.Location = New System.Drawing.Point(9, 304)
        Me.MenuL.Name = "MenuL"
        Me.MenuL.Padding = New System.Windows.Forms.Padding(0)
        Me.MenuL.Size = New System.Drawing.Size(562, 19)
        Me.MenuL.TabIndex = 20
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
        'LblHead
        '
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblHead.ForeColor = System.Drawing.Color.White
        Me.LblHead.Image = CType(resources.GetObject("LblHead.Image"), System.Drawing.Image)
        Me.LblHead.Location = New System.Drawing.Point(9, 9)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(562, 19)
        Me.LblHead.TabIndex = 35
        Me.LblHead.Text = "VSTOOLS.PRGVSTJAK - Volba parametrů výpočtu"
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupDist
        '
        Me.GroupDist.Controls.Add(Me.RBDistN)
        Me.GroupDist.Controls.Add(Me.RBDistF)
        Me.GroupDist.Controls.Add(Me.RBDistY)
        Me.GroupDist.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupDist.Location = New System.Drawing.Point(12, 48)
        Me.GroupDist.Name = "GroupDist"
        Me.GroupDist.Size = New System.Drawing.Size(248, 94)
        Me.GroupDist.TabIndex = 39
        Me.GroupDist.TabStop = False
        Me.GroupDist.Text = "Výpočet vzdáleností k profilům"
        '
        'GroupOpa
        '
        Me.GroupOpa.Controls.Add(Me.RBOpaX)
        Me.GroupOpa.Controls.Add(Me.RBOpaY)
        Me.GroupOpa.Controls.Add(Me.RBOpaN)
        Me.GroupOpa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupOpa.Location = New System.Drawing.Point(12, 148)
        Me.GroupOpa.Name = "GroupOpa"
        Me.GroupOpa.Size = New System.Drawing.Size(248, 94)
        Me.GroupOpa.TabIndex = 40
        Me.GroupOpa.TabStop = False
        Me.GroupOpa.Text = "Typ výpočtu vstupů znečištění"
        '
        'FrmParams
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(580, 340)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupOpa)
        Me.Controls.Add(Me.ChkOpaXAnal)
        Me.Controls.Add(Me.ChkOpaKc)
        Me.Controls.Add(Me.ChkPrm)
        Me.Controls.Add(Me.GroupDist)
        Me.Controls.Add(Me.ChkOst)
        Me.Controls.Add(Me.ChkNat)
        Me.Controls.Add(Me.LblHead)
        Me.Controls.Add(Me.TxtData)
        Me.Controls.Add(Me.LblData)
        Me.Controls.Add(Me.MenuL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuL
        Me.MaximumSize = New System.Drawing.Size(580, 340)
        Me.MinimumSize = New System.Drawing.Size(580, 340)
        Me.Name = "FrmParams"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Volba parametrů výpočtu"
        Me.MenuL.ResumeLayout(False)
        Me.MenuL.PerformLayout()
        Me.GroupDist.ResumeLayout(False)
        Me.GroupDist.PerformLayout()
        Me.GroupOpa.ResumeLayout(False)
        Me.GroupOpa.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents TxtData As System.Windows.Forms.TextBox
    Friend WithEvents LblData As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents MenuL As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuLN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KonecToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpustitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLNNap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLNLic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLNOap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLNSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuLU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLULog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents GroupDist As System.Windows.Forms.GroupBox
    Friend WithEvents RBDistF As System.Windows.Forms.RadioButton
    Friend WithEvents RBDistY As System.Windows.Forms.RadioButton
    Friend WithEvents RBDistN As System.Windows.Forms.RadioButton
    Friend WithEvents ChkPrm As System.Windows.Forms.CheckBox
    Friend WithEvents ChkOpaKc As System.Windows.Forms.CheckBox
    Friend WithEvents ChkOpaXAnal As System.Windows.Forms.CheckBox
    Friend WithEvents GroupOpa As System.Windows.Forms.GroupBox
    Friend WithEvents RBOpaX As System.Windows.Forms.RadioButton
    Friend WithEvents RBOpaY As System.Windows.Forms.RadioButton
    Friend WithEvents RBOpaN As System.Windows.Forms.RadioButton
    Friend WithEvents ChkNat As System.Windows.Forms.CheckBox
    Friend WithEvents ChkOst As System.Windows.Forms.CheckBox
End Class
