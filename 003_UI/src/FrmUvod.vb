Public Class FrmUvod

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        On Error Resume Next 'ošetření chyb

        If ChkDisable.Checked = False And uistartdlg = "N" Then
            uistartdlg = "Y"
            konfiguraceUiCfgModifikovat("UISTARTDLG", uistartdlg)
        ElseIf ChkDisable.Checked = True And uistartdlg = "Y" Then
            uistartdlg = "N"
            konfiguraceUiCfgModifikovat("UISTARTDLG", uistartdlg)
        End If

        Me.Hide()

        If RBStart.Checked Then
            Exit Sub
        ElseIf RBHelp.Checked Then
            napoveda(RBHelp.Tag)
        End If
    End Sub

    Private Sub FrmUvod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next 'ošetření chyb

        'pokud existuje nabídka a položky nabídky, tak chci stránku nápovědy 1 odkazu na nápovědu do RBHelp.Tag (pokud neexistuje, tak zakážu RBHelp  a dám zaškrtnutí na RBStart)
        If FrmMain.MenuNap.DropDownItems.Count >= 1 Then
            Dim kapitoly As Object = Split(FrmMain.MenuNap.DropDownItems(0).Tag, "#")
            RBHelp.Tag = kapitoly(1)
            RBHelp.Enabled = True
        Else
            RBHelp.Enabled = False
            RBStart.Checked = True
        End If

        'pokud je cfg soubor read only, tak zakážu ChkDisable (toto zablokuje dialog pro režim LoadCfg)

        Dim m_File As New System.IO.FileInfo(souboruicfg)
        If m_File.IsReadOnly = True Then
            ChkDisable.Enabled = False
        Else
            ChkDisable.Enabled = True
        End If

        'pokud je uistartdlg = N, tak stav ChkDisable nastavím na true
        If uistartdlg = "N" Then
            ChkDisable.Checked = True
        Else
            ChkDisable.Checked = False
        End If
    End Sub
End Class
