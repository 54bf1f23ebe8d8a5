''' <summary>
''' Editor of one storage: its CODE line in the Ulo fields and its DATA lines in ListViewDef (table,
''' location, definition). FrmParams fills it, shows it and writes it back when BtnOk.Tag is "SAVE".
''' </summary>
Public Class FrmEdit
    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer
    Private nacitani As Boolean     'a row is being loaded into the Def fields, so they don't write back

    Private Sub ListViewDef_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewDef.SelectedIndexChanged
        If ListViewDef.SelectedItems.Count = 0 Then Exit Sub
        nacitani = True
        CmbDefTab.Text = ListViewDef.SelectedItems(0).Text
        TxtDefLoc.Text = ListViewDef.SelectedItems(0).SubItems(1).Text
        TxtDefDef.Text = ListViewDef.SelectedItems(0).SubItems(2).Text
        nacitani = False
    End Sub

    Private Sub Def_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbDefTab.TextChanged, TxtDefLoc.TextChanged, TxtDefDef.TextChanged
        If nacitani Or ListViewDef.SelectedItems.Count = 0 Then Exit Sub
        With ListViewDef.SelectedItems(0)
            .Text = CmbDefTab.Text
            .SubItems(1).Text = TxtDefLoc.Text
            .SubItems(2).Text = TxtDefDef.Text
            ' As when FrmParams loads the rows: a location with "\" is a folder, else a database.
            If InStr(TxtDefLoc.Text, "\") = 0 Then .ImageIndex = 0 Else .ImageIndex = 1
        End With
    End Sub

    Private Sub BtnDefAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDefAdd.Click
        Dim itemtemp As New ListViewItem(New String() {"", "", ""}, 0)
        ListViewDef.Items.Add(itemtemp)
        CmbDefTab.Enabled = True
        TxtDefLoc.Enabled = True
        TxtDefDef.Enabled = True
        itemtemp.Selected = True
        CmbDefTab.Focus()
    End Sub

    Private Sub BtnDefDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDefDel.Click
        If ListViewDef.SelectedItems.Count = 0 Then Exit Sub
        ListViewDef.SelectedItems(0).Remove()
        nacitani = True
        CmbDefTab.Text = ""
        TxtDefLoc.Text = ""
        TxtDefDef.Text = ""
        nacitani = False
        If ListViewDef.Items.Count = 0 Then
            CmbDefTab.Enabled = False
            TxtDefLoc.Enabled = False
            TxtDefDef.Enabled = False
        Else
            ListViewDef.Items(0).Selected = True
        End If
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        BtnOk.Tag = "SAVE"
        ' The caller stores each vbCrLf of the note as "~"; a line typed under Mono ends in vbLf alone.
        TxtUloPozn.Text = Replace(Replace(TxtUloPozn.Text, vbCrLf, vbLf), vbLf, vbCrLf)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The caller reuses the default instance and never resets the Tag, so cancel clears it.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        BtnOk.Tag = ""
        Me.Close()
    End Sub

    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        mousex = Cursor.Position.X - Me.Left
        mousey = Cursor.Position.Y - Me.Top
    End Sub

    Private Sub LblHead_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Me.Top = Cursor.Position.Y - mousey
            Me.Left = Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub
End Class
