<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCompare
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCompare))
        Me.BtnStorno = New System.Windows.Forms.Button
        Me.BtnOk = New System.Windows.Forms.Button
        Me.LblUloziste = New System.Windows.Forms.Label
        Me.LblUloha = New System.Windows.Forms.Label
        Me.CmbUloziste = New System.Windows.Forms.ComboBox
        Me.CmbUloha = New System.Windows.Forms.ComboBox
        Me.ChkLinesR = New System.Windows.Forms.CheckBox
        Me.TxtLinesR = New System.Windows.Forms.TextBox
        Me.BtnLastResult = New System.Windows.Forms.Button
        Me.LblHead = New System.Windows.Forms.Label
        Me.PanelLine = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'BtnStorno
        '
        Me.BtnStorno.Location = New System.Drawing.Point(234, 202)
        Me.BtnStorno.Name = "BtnStorno"
        Me.BtnStorno.Size = New System.Drawing.Size(75, 23)
        Me.BtnStorno.TabIndex = 3
        Me.BtnStorno.Text = "Storno"
        Me.BtnStorno.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(133, 202)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(75, 23)
        Me.BtnOk.TabIndex = 2
        Me.BtnOk.Text = "Porovnat"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'LblUloziste
        '
        Me.LblUloziste.Location = New System.Drawing.Point(6, 44)
        Me.LblUloziste.Name = "LblUloziste"
        Me.LblUloziste.Size = New System.Drawing.Size(373, 22)
        Me.LblUloziste.TabIndex = 4
        Me.LblUloziste.Text = "Složka úloh"
        '
        'LblUloha
        '
        Me.LblUloha.Location = New System.Drawing.Point(6, 97)
        Me.LblUloha.Name = "LblUloha"
        Me.LblUloha.Size = New System.Drawing.Size(373, 22)
        Me.LblUloha.TabIndex = 5
        Me.LblUloha.Text = "Úloha pro porovnání"
        '
        'CmbUloziste
        '
        Me.CmbUloziste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUloziste.FormattingEnabled = True
        Me.CmbUloziste.Location = New System.Drawing.Point(9, 59)
        Me.CmbUloziste.Name = "CmbUloziste"
        Me.CmbUloziste.Size = New System.Drawing.Size(422, 21)
        Me.CmbUloziste.TabIndex = 6
        '
        'CmbUloha
        '
        Me.CmbUloha.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUloha.FormattingEnabled = True
        Me.CmbUloha.Location = New System.Drawing.Point(9, 113)
        Me.CmbUloha.Name = "CmbUloha"
        Me.CmbUloha.Size = New System.Drawing.Size(422, 21)
        Me.CmbUloha.TabIndex = 7
        '
        'ChkLinesR
        '
        Me.ChkLinesR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkLinesR.Location = New System.Drawing.Point(9, 156)
        Me.ChkLinesR.Name = "ChkLinesR"
        Me.ChkLinesR.Size = New System.Drawing.Size(348, 19)
        Me.ChkLinesR.TabIndex = 9
        Me.ChkLinesR.Text = "Vypsat záznamy s rozdílnými hodnotami, počet vypsaných záznamů:"
        Me.ChkLinesR.UseVisualStyleBackColor = True
        '
        'TxtLinesR
        '
        Me.TxtLinesR.Location = New System.Drawing.Point(363, 156)
        Me.TxtLinesR.Name = "TxtLinesR"
        Me.TxtLinesR.Size = New System.Drawing.Size(68, 20)
        Me.TxtLinesR.TabIndex = 10
        Me.TxtLinesR.Text = "10"
        Me.TxtLinesR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnLastResult
        '
        Me.BtnLastResult.Location = New System.Drawing.Point(402, 202)
        Me.BtnLastResult.Name = "BtnLastResult"
        Me.BtnLastResult.Size = New System.Drawing.Size(29, 23)
        Me.BtnLastResult.TabIndex = 11
        Me.BtnLastResult.Text = "<"
        Me.BtnLastResult.UseVisualStyleBackColor = True
        '
        'LblHead
        '
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblHead.ForeColor = System.Drawing.Color.White
        Me.LblHead.Image = CType(resources.GetObject("LblHead.Image"), System.Drawing.Image)
        Me.LblHead.Location = New System.Drawing.Point(9, 9)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(422, 19)
        Me.LblHead.TabIndex = 47
        Me.LblHead.Text = "Porovnat"
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelLine
        '
        Me.PanelLine.BackColor = System.Drawing.Color.DimGray
        Me.PanelLine.Location = New System.Drawing.Point(9, 230)
        Me.PanelLine.Name = "PanelLine"
        Me.PanelLine.Size = New System.Drawing.Size(422, 3)
        Me.PanelLine.TabIndex = 48
        '
        'FrmCompare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(440, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelLine)
        Me.Controls.Add(Me.LblHead)
        Me.Controls.Add(Me.BtnLastResult)
        Me.Controls.Add(Me.TxtLinesR)
        Me.Controls.Add(Me.ChkLinesR)
        Me.Controls.Add(Me.CmbUloha)
        Me.Controls.Add(Me.CmbUloziste)
        Me.Controls.Add(Me.LblUloha)
        Me.Controls.Add(Me.LblUloziste)
        Me.Controls.Add(Me.BtnStorno)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmCompare"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Porovnat"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnStorno As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents LblUloziste As System.Windows.Forms.Label
    Friend WithEvents LblUloha As System.Windows.Forms.Label
    Friend WithEvents CmbUloziste As System.Windows.Forms.ComboBox
    Friend WithEvents CmbUloha As System.Windows.Forms.ComboBox
    Friend WithEvents ChkLinesR As System.Windows.Forms.CheckBox
    Friend WithEvents TxtLinesR As System.Windows.Forms.TextBox
    Friend WithEvents BtnLastResult As System.Windows.Forms.Button
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents PanelLine As System.Windows.Forms.Panel
End Class
