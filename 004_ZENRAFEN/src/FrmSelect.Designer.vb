<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSelect))
        Me.BtnOk = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.SC = New System.Windows.Forms.SplitContainer
        Me.LBoxUlo = New System.Windows.Forms.ListBox
        Me.SC.Panel1.SuspendLayout()
        Me.SC.Panel2.SuspendLayout()
        Me.SC.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnOk
        '
        Me.BtnOk.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnOk.Location = New System.Drawing.Point(130, 0)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(81, 30)
        Me.BtnOk.TabIndex = 0
        Me.BtnOk.Text = "OK"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnCancel.Location = New System.Drawing.Point(211, 0)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(81, 30)
        Me.BtnCancel.TabIndex = 1
        Me.BtnCancel.Text = "Storno"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'SC
        '
        Me.SC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SC.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SC.IsSplitterFixed = True
        Me.SC.Location = New System.Drawing.Point(0, 0)
        Me.SC.Name = "SC"
        Me.SC.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SC.Panel1
        '
        Me.SC.Panel1.Controls.Add(Me.LBoxUlo)
        '
        'SC.Panel2
        '
        Me.SC.Panel2.Controls.Add(Me.BtnOk)
        Me.SC.Panel2.Controls.Add(Me.BtnCancel)
        Me.SC.Panel2MinSize = 30
        Me.SC.Size = New System.Drawing.Size(292, 273)
        Me.SC.SplitterDistance = 239
        Me.SC.TabIndex = 2
        '
        'LBoxUlo
        '
        Me.LBoxUlo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LBoxUlo.FormattingEnabled = True
        Me.LBoxUlo.Location = New System.Drawing.Point(0, 0)
        Me.LBoxUlo.Name = "LBoxUlo"
        Me.LBoxUlo.Size = New System.Drawing.Size(292, 238)
        Me.LBoxUlo.Sorted = True
        Me.LBoxUlo.TabIndex = 0
        '
        'FrmSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.SC)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VSTOOLS.ZENRAFEN"
        Me.SC.Panel1.ResumeLayout(False)
        Me.SC.Panel2.ResumeLayout(False)
        Me.SC.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents SC As System.Windows.Forms.SplitContainer
    Friend WithEvents LBoxUlo As System.Windows.Forms.ListBox
End Class
