' Windows Forms window, marked designer-generated, whose tab page and grid columns are WithEvents
' fields so handlers can bind to them with Handles clauses. The constructor builds the controls,
' and Dispose releases the component container and then the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmConfig
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents DGUlohamenuCol5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabStatCode As System.Windows.Forms.TabPage
    Friend WithEvents DGStatcode As System.Windows.Forms.DataGridView
    Friend WithEvents DGGrafcodeCol1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGGrafcodeCol2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGGrafcodeCol3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGGrafcodeCol4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGStatcodeCol1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGStatcodeCol2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGStatcodeCol3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGStatcodeCol4 As System.Windows.Forms.DataGridViewTextBoxColumn

    Private drag As Boolean
    Private rs As Boolean
    Private mousex As Int32
    Private mousey As Int32

    ''' <summary>
    ''' The initializer runs before the constructor body, so each new instance starts with "X".
    ''' </summary>
    Private cfgsaved As String = "X"

    ''' <summary>
    ''' The controls exist only after InitializeComponent returns, so any setup that touches the
    ''' grids must follow this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Form disposal run even if disposing the container throws.
        Try
            ' When disposing is False, managed cleanup is skipped, and a container never created
            ' is Nothing and is also skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
