''' <summary>
''' Splash form that recentres itself over FrmParams on each activation while FrmParams is visible,
''' e.g. X 100, width 400, own width 200 gives Left 200. Clicking the form or either label hides it
''' rather than closing it. On load it shows FrmMain.prgfullname and prgverze joined by a space.
''' </summary>
Public Class FrmSplash

    Private Sub FrmSplash_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If FrmParams.Visible Then
            Me.Left = FrmParams.Location.X + FrmParams.Width / 2 - Me.Width / 2
            Me.Top = FrmParams.Location.Y + FrmParams.Height / 2 - Me.Height / 2
        End If
    End Sub

    Private Sub FrmSplash_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Hide()
    End Sub

    Private Sub LblSplashApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblSplashApp.Click
        Me.Hide()
    End Sub

    Private Sub LblSplash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblSplash.Click
        Me.Hide()
    End Sub

    Private Sub FrmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.LblSplashApp.Text = FrmMain.prgfullname & " " & FrmMain.prgverze
    End Sub
End Class
