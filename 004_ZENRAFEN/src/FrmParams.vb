' A settings dialog for choosing two data folders, listing the tables found in the first folder
' and opening help, licence, log and comparison files in the viewer. Choosing the first folder
' rebuilds the checked table list from "FILE#" lines in prg.cfg next to the executable, keeping
' only those whose ".txt" file exists in that folder. The log menu items read another
' configuration file, whose path is taken from the form's Tag, to find the log file name. The
' header label lets the borderless form be dragged, using three fields shared by its mouse
' handlers.
Imports System.IO
Imports DLLTOOLS.FrmFileView
Imports DLLTOOLS.FrmMsgBox

Public Class FrmParams
    ' PRO PŘETAŽENÍ
    Dim drag As Boolean
    ''' <summary>
    ''' Cursor offset from the form's top-left corner, captured on MouseDown so the form keeps the
    ''' same grip point while it follows the cursor.
    ''' </summary>
    Dim mousex As Integer
    Dim mousey As Integer

    '******************************************' 
    ' LICENČNÍ UJEDNÁNÍ 
    '******************************************' 
    Private Sub MenuLNLic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNLic.Click
        Dim pdf As Object
        pdf = Application.StartupPath & "\licence.pdf"
        Call fileView(MenuLNLic.Text, pdf, False, Me)
    End Sub

    '******************************************' 
    ' O APLIKACI 
    '******************************************' 
    Private Sub MenuLNOap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNOap.Click
        FrmSplash.Show()
    End Sub

    '******************************************' 
    ' NÁPOVĚDA 
    '******************************************' 
    Private Sub MenuLNNap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLNNap.Click
        Dim pdf As Object
        ' The help PDF sits beside the executable under the same name, e.g. a path ending
        ' "prg.exe" becomes "prg.pdf"; the match ignores case.
        pdf = Replace(Application.ExecutablePath, ".exe", ".pdf", , , CompareMethod.Text)
        Call fileView(MenuLNNap.Text, pdf, False, Me)
    End Sub

    '******************************************' 
    ' KONEC 
    '******************************************' 
    Private Sub KonecToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KonecToolStripMenuItem.Click
        '*** VARIABLE TO ZERO ***
        TxtData1.Text = ""
        ' Emptying TxtData1 also fires its TextChanged handler, which clears the table list; the
        ' Spustit item closes with both fields left filled.
        TxtData2.Text = ""
        '***************************
        Close()
    End Sub

    '******************************************' 
    ' SPUSTIT 
    '******************************************' 
    Private Sub SpustitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpustitToolStripMenuItem.Click
        Close()
    End Sub

    '******************************************' 
    ' ÚLOHA - KONF.SOUBOR ÚLOHY U LOG 1 
    '******************************************' 
    Private Sub MenuLULog1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLULog1.Click
        On Error Resume Next
        Dim FNam, AR, FFile, FLine As Object
        ' The form's Tag must hold the path of the task configuration file before this menu is
        ' used.
        FFile = Me.Tag
        If Not (File.Exists(FFile)) Then
            Call zprava(Text, "Konfigurační soubor aplikace cfg nebyl nalezen !", False, False, "CRITICAL")
            Exit Sub
        End If
        ' File number 1 is also used by the table loader, so each reader closes it before the next
        ' can open it.
        FileOpen(1, FFile, OpenMode.Input)
        Do While Not EOF(1)
            FLine = LineInput(1)
            AR = Split(FLine, "#", , CompareMethod.Binary)
            ' Only lines starting "FILE#@LOG#" (any case) count; the third "#" field is the log
            ' name, joined to the first data folder, and a later match overrides an earlier one.
            If InStr(FLine, "FILE#@LOG#", CompareMethod.Text) = 1 Then FNam = TxtData1.Text & "\" & AR(2)
        Loop
        FileClose(1)
        Call fileView(MenuLULog1.Text, FNam, True, Me)
    End Sub

    '******************************************' 
    ' ÚLOHA - KONF.SOUBOR ÚLOHY U LOG 2 
    '******************************************' 
    Private Sub MenuLULog2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLULog2.Click
        On Error Resume Next
        Dim FNam, AR, FFile, FLine As Object
        FFile = Me.Tag
        If Not (File.Exists(FFile)) Then
            Call zprava(Text, "Konfigurační soubor aplikace cfg nebyl nalezen !", False, False, "CRITICAL")
            Exit Sub
        End If
        FileOpen(1, FFile, OpenMode.Input)
        Do While Not EOF(1)
            FLine = LineInput(1)
            AR = Split(FLine, "#", , CompareMethod.Binary)
            ' Same lookup as the first log item, but the name is joined to the second data folder.
            If InStr(FLine, "FILE#@LOG#", CompareMethod.Text) = 1 Then FNam = TxtData2.Text & "\" & AR(2)
        Loop
        FileClose(1)
        Call fileView(MenuLULog2.Text, FNam, True, Me)
    End Sub

    '******************************************' 
    ' ÚLOHY - VÝSLEDKY POROVNÁNÍ STD 
    '******************************************' 
    Private Sub MenuLUStd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLUStd.Click
        Dim pfil, tmpfil As Object
        ' The comparison results are read from compare.tmp in a VSTOOLS folder under the user's
        ' roaming application data.
        pfil = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\VSTOOLS"
        tmpfil = pfil & "\compare.tmp"
        Call fileView(MenuLUStd.Text, tmpfil, True, Me)
    End Sub

    '******************************************' 
    ' PRACOVNÍ ADRESÁŘ S DATY 
    '******************************************' 
    Private Sub TxtData1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtData1.MouseClick
        Dim r As Object
        FolderBrowserDialog.SelectedPath = TxtData1.Text
        FolderBrowserDialog.Description = "Vyberte cestu k datům řešené úlohy:"
        r = FolderBrowserDialog.ShowDialog
        ' ShowDialog returns a DialogResult, whose OK value equals MsgBoxResult.Ok; accepting
        ' writes the folder back, which for TxtData1 reloads the table list.
        If r = MsgBoxResult.Ok Then TxtData1.Text = FolderBrowserDialog.SelectedPath
    End Sub

    '******************************************' 
    ' PRACOVNÍ ADRESÁŘ PRO POROVNANÁ DATA 
    '******************************************' 
    Private Sub TxtData2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtData2.MouseClick
        Dim r As Object
        FolderBrowserDialog.SelectedPath = TxtData2.Text
        FolderBrowserDialog.Description = "Vyberte cestu k datům řešené úlohy:"
        r = FolderBrowserDialog.ShowDialog
        If r = MsgBoxResult.Ok Then TxtData2.Text = FolderBrowserDialog.SelectedPath
    End Sub

    '******************************************' 
    ' ZAŠKRTNE VŠECHNY POLOŽKY SEZNAMU 
    '******************************************' 
    Private Sub BtnTabsAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTabsAll.Click
        Dim I As Object
        For I = 0 To LstTabs.Items.Count - 1
            LstTabs.SetItemChecked(I, True)
        Next I
    End Sub

    '******************************************' 
    ' ODŠKRTNE VŠECHNY POLOŽKY SEZNAMU 
    '******************************************' 
    Private Sub BtnTabsNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTabsNone.Click
        Dim I As Object
        For I = 0 To LstTabs.Items.Count - 1
            LstTabs.SetItemChecked(I, False)
        Next I
    End Sub

    '******************************************' 
    ' NAČÍTÁNÍ DOSTUPNÝCH TABULEK 
    '******************************************' 
    Private Sub TxtData1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtData1.TextChanged
        ' Rebuilt on every edit; the list stays empty unless both prg.cfg and the typed folder
        ' exist.
        LstTabs.Items.Clear()
        Dim t, tA, fil, L, Res
        t = Application.StartupPath & "\prg.cfg"
        fil = TxtData1.Text
        If File.Exists(t) And Directory.Exists(fil) Then
            FileOpen(1, t, OpenMode.Input)
            Do While Not EOF(1)
                t = LineInput(1)
                tA = Split(t, "#", , CompareMethod.Binary)
                ' Accepts lines starting "FILE#" but rejects any containing "FILE#@", which
                ' excludes the log entries read by the log menu items.
                If InStr(t, "FILE#", CompareMethod.Text) = 1 And InStr(t, "FILE#@", CompareMethod.Text) = 0 Then
                    tA = Split(t, "#", , CompareMethod.Binary)
                    ' The label column is at least 10 characters wide, e.g. a 4-character second
                    ' field gives L = 10, while a 14-character one gives L = 14.
                    If Len(tA(1)) > 10 Then L = Len(tA(1)) Else L = 10
                    Res = fil & "\" & tA(2)
                    ' The item text is the seventh field padded or cut to L characters, a space,
                    ' then the sixth field; it is added only when the named file exists and its
                    ' path contains ".txt", and starts checked.
                    If File.Exists(Res) And InStr(Res, ".txt", CompareMethod.Text) Then LstTabs.Items.Add(LSet(tA(6), L) & " " & tA(5), True)
                End If
            Loop
            FileClose(1)
        End If
    End Sub

#Region "PŘETÁHNI TO MĚ"
    Private Sub LblHead_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' Example: cursor X 500 with the form's Left at 420 gives mousex 80, so moving the cursor
        ' to 600 sets Left to 520.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub LblHead_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblHead_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub
#End Region
End Class
