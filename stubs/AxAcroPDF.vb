' STAND-IN: replaces the Adobe PDF ActiveX control (AxAcroPDFLib.AxAcroPDF), which cannot be had
' without COM/ActiveX. It is a plain Control with only what FrmFileView calls: OcxState,
' LoadFile and ISupportInitialize. It renders no PDF; it shows the name of the loaded file.
Namespace Global.AxAcroPDFLib
    Public Class AxAcroPDF
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Public Property OcxState As System.Windows.Forms.AxHost.State

        Public Function LoadFile(ByVal fileName As String) As Boolean
            Text = "PDF: " & fileName
            Invalidate()
            Return System.IO.File.Exists(fileName)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            System.Windows.Forms.TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, System.Drawing.Color.Black)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
