Namespace My
    ' Start of the program: the main form is FrmMain.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.NSTLOADR.FrmMain
        End Sub
    End Class
End Namespace
