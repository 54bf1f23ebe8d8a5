Imports System.Text.RegularExpressions

' STAND-IN: replaces the WebBrowser control (System.Windows.Forms.WebBrowser) of the UI's
' FrmViewHtml. Mono's WebBrowser needs an HTML engine (gluezilla) that is not to be had here: it
' drops DocumentText, and ShowPrintPreviewDialog throws. This plain control keeps DocumentText and
' shows the page as plain text: rows, paragraphs and headings start new lines, table cells are
' separated by tabs, other tags are dropped and entities decoded. No styles, colours or pictures.
' ShowPrintPreviewDialog shows that text as A4 pages.
Public Class HtmlBrowser
    Inherits TextBox

    Private html As String = ""

    Public Sub New()
        Multiline = True
        [ReadOnly] = True
        WordWrap = False
        ScrollBars = ScrollBars.Both
        BackColor = Color.White
        TabStop = False
    End Sub

    ''' <summary>The page's HTML; setting it shows the page.</summary>
    Public Property DocumentText As String
        Get
            Return html
        End Get
        Set(ByVal value As String)
            html = value
            DeselectAll() ' Mono's TextBox fails later on a selection kept over a new Text
            Text = prostyText(value)
        End Set
    End Property

    Private Shared Function prostyText(ByVal stranka As String) As String
        Const volby As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
        Dim t As String = Regex.Replace(stranka, "<!DOCTYPE[^>]*>|<HEAD>.*?</HEAD>|\s*\n\s*", " ", volby)
        t = Regex.Replace(t, "<(BR|TR|P|HR|H\d|/H\d|TABLE|/TABLE)\b[^>]*>\s*", vbCrLf, volby)
        t = Regex.Replace(t, "<(TD|TH)\b[^>]*>", vbTab, volby)
        t = System.Net.WebUtility.HtmlDecode(Regex.Replace(t, "<[^>]*>", ""))
        t = Regex.Replace(t, "(?m)^\t", "")
        Return Regex.Replace(t, "(\r\n[ \t]*){3,}", vbCrLf & vbCrLf).Trim()
    End Function

    ''' <summary>
    ''' Shows the page's text as printed A4 pages (96 dots per inch, 1 inch margins). There is no
    ''' printer here, so the pages are drawn into pictures instead of through a print controller.
    ''' </summary>
    Public Sub ShowPrintPreviewDialog()
        Dim radky() As String = Split(Text, vbCrLf)
        Dim dalsi As Integer = 0
        Dim format As New StringFormat
        format.SetTabStops(0, {120})
        Using nahled As New Form
            nahled.Text = "Náhled tisku"
            nahled.Size = New Size(860, 1000)
            Dim strany As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.Gray}
            nahled.Controls.Add(strany)
            Do
                Dim strana As New Bitmap(794, 1123)
                Using g As Graphics = Graphics.FromImage(strana)
                    g.Clear(Color.White)
                    Dim y As Single = 96
                    Dim vyska As Single = Font.GetHeight(g)
                    While dalsi < radky.Length AndAlso y + vyska <= strana.Height - 96
                        g.DrawString(radky(dalsi), Font, Brushes.Black, New RectangleF(96, y, strana.Width - 192, vyska), format)
                        y += vyska
                        dalsi += 1
                    End While
                End Using
                strany.Controls.Add(New PictureBox With {.Image = strana, .SizeMode = PictureBoxSizeMode.AutoSize})
            Loop While dalsi < radky.Length
            nahled.ShowDialog(FindForm())
        End Using
    End Sub
End Class
