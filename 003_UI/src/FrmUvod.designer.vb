<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUvod
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents RBStart As System.Windows.Forms.RadioButton
    Friend WithEvents RBHelp As System.Windows.Forms.RadioButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents PanelLine As System.Windows.Forms.Panel
    Friend WithEvents ChkDisable As System.Windows.Forms.CheckBox
    Friend WithEvents PanelIcon As System.Windows.Forms.Panel
    Friend WithEvents Group As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmUvod))
        Me.RBStart = New System.Windows.Forms.RadioButton
        Me.RBHelp = New System.Windows.Forms.RadioButton
        Me.BtnOK = New System.Windows.Forms.Button
        Me.Group = New System.Windows.Forms.GroupBox
        Me.LblHead = New System.Windows.Forms.Label
        Me.PanelLine = New System.Windows.Forms.Panel
        Me.ChkDisable = New System.Windows.Forms.CheckBox
        Me.PanelIcon = New System.Windows.Forms.Panel
        Me.Group.SuspendLayout()
        Me.SuspendLayout()
        '
        'RBStart
        '
        Me.RBStart.Checked = True
        Me.RBStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RBStart.Location = New System.Drawing.Point(8, 24)
        Me.RBStart.Name = "RBStart"
        Me.RBStart.Size = New System.Drawing.Size(282, 20)
        Me.RBStart.TabIndex = 0
        Me.RBStart.TabStop = True
        Me.RBStart.Text = "Přejít do správce úloh a zahájit práci s daty"
        '
        'RBHelp
        '
        Me.RBHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RBHelp.Location = New System.Drawing.Point(8, 48)
        Me.RBHelp.Name = "RBHelp"
        Me.RBHelp.Size = New System.Drawing.Size(282, 20)
        Me.RBHelp.TabIndex = 1
        Me.RBHelp.Text = "Zobrazit uživatelskou příručku"
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(276, 200)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(112, 24)
        Me.BtnOK.TabIndex = 2
        Me.BtnOK.Text = "Pokračovat  >>"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'Group
        '
        Me.Group.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Group.Controls.Add(Me.RBStart)
        Me.Group.Controls.Add(Me.RBHelp)
        Me.Group.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Group.Location = New System.Drawing.Point(92, 39)
        Me.Group.Name = "Group"
        Me.Group.Size = New System.Drawing.Size(296, 88)
        Me.Group.TabIndex = 3
        Me.Group.TabStop = False
        Me.Group.Text = "Spuštění aplikace"
        '
        'LblHead
        '
        Me.LblHead.BackColor = System.Drawing.Color.Transparent
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblHead.ForeColor = System.Drawing.Color.White
        Me.LblHead.Image = CType(resources.GetObject("LblHead.Image"), System.Drawing.Image)
        Me.LblHead.Location = New System.Drawing.Point(9, 9)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(382, 19)
        Me.LblHead.TabIndex = 17
        Me.LblHead.Text = "Spuštění aplikace"
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelLine
        '
        Me.PanelLine.BackColor = System.Drawing.Color.DimGray
        Me.PanelLine.Location = New System.Drawing.Point(9, 230)
        Me.PanelLine.Name = "PanelLine"
        Me.PanelLine.Size = New System.Drawing.Size(382, 3)
        Me.PanelLine.TabIndex = 18
        '
        'ChkDisable
        '
        Me.ChkDisable.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChkDisable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkDisable.Location = New System.Drawing.Point(12, 133)
        Me.ChkDisable.Name = "ChkDisable"
        Me.ChkDisable.Size = New System.Drawing.Size(370, 48)
        Me.ChkDisable.TabIndex = 19
        Me.ChkDisable.Text = "Tento dialog již nezobrazovat  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(zobrazování dialogu lze kdykoli opět zapnout prost" & _
            "řednictvím " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "nabídky ""Nápověda > Úvodní dialog"")"
        Me.ChkDisable.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChkDisable.UseVisualStyleBackColor = True
        '
        'PanelIcon
        '
        Me.PanelIcon.BackgroundImage = CType(resources.GetObject("PanelIcon.BackgroundImage"), System.Drawing.Image)
        Me.PanelIcon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PanelIcon.Location = New System.Drawing.Point(9, 39)
        Me.PanelIcon.Name = "PanelIcon"
        Me.PanelIcon.Size = New System.Drawing.Size(79, 88)
        Me.PanelIcon.TabIndex = 50
        '
        'FrmUvod
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(400, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelIcon)
        Me.Controls.Add(Me.ChkDisable)
        Me.Controls.Add(Me.PanelLine)
        Me.Controls.Add(Me.LblHead)
        Me.Controls.Add(Me.Group)
        Me.Controls.Add(Me.BtnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmUvod"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Spuštění"
        Me.TopMost = True
        Me.Group.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
