<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMsgBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMsgBox))
        Me.LblHead = New System.Windows.Forms.Label()
        Me.PanelBtns = New System.Windows.Forms.Panel()
        Me.BtnYes = New System.Windows.Forms.Button()
        Me.BtnNe = New System.Windows.Forms.Button()
        Me.BtnStorno = New System.Windows.Forms.Button()
        Me.PanelIcon = New System.Windows.Forms.Panel()
        Me.LblMsg = New System.Windows.Forms.Label()
        Me.PanelLine = New System.Windows.Forms.Panel()
        Me.TxtMsg = New System.Windows.Forms.TextBox()
        Me.PanelIconDistance = New System.Windows.Forms.Panel()
        Me.CmbMsg = New System.Windows.Forms.ComboBox()
        Me.PanelBtns.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblHead
        '
        Me.LblHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblHead.ForeColor = System.Drawing.Color.White
        Me.LblHead.Image = CType(resources.GetObject("LblHead.Image"), System.Drawing.Image)
        Me.LblHead.Location = New System.Drawing.Point(9, 9)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(410, 19)
        Me.LblHead.TabIndex = 47
        Me.LblHead.Text = "VSTOOLS"
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelBtns
        '
        Me.PanelBtns.Controls.Add(Me.BtnYes)
        Me.PanelBtns.Controls.Add(Me.BtnNe)
        Me.PanelBtns.Controls.Add(Me.BtnStorno)
        Me.PanelBtns.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBtns.Location = New System.Drawing.Point(9, 117)
        Me.PanelBtns.Name = "PanelBtns"
        Me.PanelBtns.Padding = New System.Windows.Forms.Padding(0, 6, 0, 6)
        Me.PanelBtns.Size = New System.Drawing.Size(410, 36)
        Me.PanelBtns.TabIndex = 48
        '
        'BtnYes
        '
        Me.BtnYes.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnYes.Location = New System.Drawing.Point(158, 6)
        Me.BtnYes.Name = "BtnYes"
        Me.BtnYes.Size = New System.Drawing.Size(84, 24)
        Me.BtnYes.TabIndex = 12
        Me.BtnYes.Text = "Ano"
        Me.BtnYes.UseVisualStyleBackColor = True
        '
        'BtnNe
        '
        Me.BtnNe.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnNe.Location = New System.Drawing.Point(242, 6)
        Me.BtnNe.Name = "BtnNe"
        Me.BtnNe.Size = New System.Drawing.Size(84, 24)
        Me.BtnNe.TabIndex = 13
        Me.BtnNe.Text = "Ne"
        Me.BtnNe.UseVisualStyleBackColor = True
        '
        'BtnStorno
        '
        Me.BtnStorno.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnStorno.Location = New System.Drawing.Point(326, 6)
        Me.BtnStorno.Name = "BtnStorno"
        Me.BtnStorno.Size = New System.Drawing.Size(84, 24)
        Me.BtnStorno.TabIndex = 14
        Me.BtnStorno.Text = "Storno"
        Me.BtnStorno.UseVisualStyleBackColor = True
        '
        'PanelIcon
        '
        Me.PanelIcon.BackgroundImage = CType(resources.GetObject("PanelIcon.BackgroundImage"), System.Drawing.Image)
        Me.PanelIcon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PanelIcon.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelIcon.Location = New System.Drawing.Point(9, 28)
        Me.PanelIcon.Name = "PanelIcon"
        Me.PanelIcon.Size = New System.Drawing.Size(68, 89)
        Me.PanelIcon.TabIndex = 49
        '
        'LblMsg
        '
        Me.LblMsg.AutoSize = True
        Me.LblMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblMsg.Location = New System.Drawing.Point(97, 28)
        Me.LblMsg.Name = "LblMsg"
        Me.LblMsg.Padding = New System.Windows.Forms.Padding(0, 14, 0, 0)
        Me.LblMsg.Size = New System.Drawing.Size(41, 27)
        Me.LblMsg.TabIndex = 50
        Me.LblMsg.Text = "Zpráva"
        '
        'PanelLine
        '
        Me.PanelLine.BackColor = System.Drawing.Color.DimGray
        Me.PanelLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelLine.Location = New System.Drawing.Point(9, 153)
        Me.PanelLine.Name = "PanelLine"
        Me.PanelLine.Size = New System.Drawing.Size(410, 3)
        Me.PanelLine.TabIndex = 15
        '
        'TxtMsg
        '
        Me.TxtMsg.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TxtMsg.Location = New System.Drawing.Point(97, 97)
        Me.TxtMsg.Name = "TxtMsg"
        Me.TxtMsg.Size = New System.Drawing.Size(322, 20)
        Me.TxtMsg.TabIndex = 51
        '
        'PanelIconDistance
        '
        Me.PanelIconDistance.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelIconDistance.Location = New System.Drawing.Point(77, 28)
        Me.PanelIconDistance.Name = "PanelIconDistance"
        Me.PanelIconDistance.Size = New System.Drawing.Size(20, 89)
        Me.PanelIconDistance.TabIndex = 52
        '
        'CmbMsg
        '
        Me.CmbMsg.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CmbMsg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMsg.FormattingEnabled = True
        Me.CmbMsg.Location = New System.Drawing.Point(97, 76)
        Me.CmbMsg.Name = "CmbMsg"
        Me.CmbMsg.Size = New System.Drawing.Size(322, 21)
        Me.CmbMsg.TabIndex = 53
        '
        'FrmMsgBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(428, 165)
        Me.Controls.Add(Me.LblMsg)
        Me.Controls.Add(Me.CmbMsg)
        Me.Controls.Add(Me.TxtMsg)
        Me.Controls.Add(Me.PanelIconDistance)
        Me.Controls.Add(Me.PanelIcon)
        Me.Controls.Add(Me.PanelBtns)
        Me.Controls.Add(Me.PanelLine)
        Me.Controls.Add(Me.LblHead)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmMsgBox"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VSTOOLS"
        Me.TopMost = True
        Me.PanelBtns.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents PanelBtns As System.Windows.Forms.Panel
    Friend WithEvents PanelIcon As System.Windows.Forms.Panel
    Friend WithEvents LblMsg As System.Windows.Forms.Label
    Friend WithEvents BtnYes As System.Windows.Forms.Button
    Friend WithEvents BtnStorno As System.Windows.Forms.Button
    Friend WithEvents BtnNe As System.Windows.Forms.Button
    Friend WithEvents PanelLine As System.Windows.Forms.Panel
    Friend WithEvents TxtMsg As System.Windows.Forms.TextBox
    Friend WithEvents PanelIconDistance As System.Windows.Forms.Panel
    Friend WithEvents CmbMsg As System.Windows.Forms.ComboBox
End Class
