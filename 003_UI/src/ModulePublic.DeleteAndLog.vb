' Deletes the task folders selected in the task list from the selected storage folder, and shows a
' task's solution log. Deletion asks first, with singular or plural wording. It removes each
' folder's files and then the folder itself, and collects the names of folders that still exist.
' It then reports either those failures or success. Finally it calls resetForm and restores the
' selection using indices captured before the deletion.
Partial Module ModulePublic

    Sub ulohaDel()
        Dim msgVEvalue As Object
        Dim fname As Object
        Dim idx As Object
        Dim vcr As Object
        Dim vdir As Object
        Dim idxv As Object
        Dim verr As Object
        Dim nulohy As Object

        ' With nothing selected, the method returns before any prompt or cursor change.
        If FrmMain.LstVarianta.SelectedItems.Count < 1 Then Exit Sub

        If FrmMain.LstVarianta.SelectedItems.Count = 1 Then
            msgVEvalue = DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, "Opravdu chcete odstranit úlohu " & Chr(34) & FrmMain.LstVarianta.SelectedItems(0).Text & Chr(34) & "?" & Chr(13) & Chr(10) & "Tato operace nenávratně odstraní všechna vstupní i výstupní data vybrané úlohy.", True, False, "QUESTION")
            nulohy = "Úloha " & Chr(34) & FrmMain.LstVarianta.SelectedItems(0).Text & Chr(34) & " byla odstraněna."
            ' This is only the heading; the name of each task that fails to delete is appended to
            ' it below.
            verr = "Některé části úlohy nelze odstranit!" & Chr(13) & Chr(10) & "Zavřete všechny aplikace a úlohu odstraňte smazáním její složky." & Chr(13) & Chr(10)
        Else
            msgVEvalue = DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, "Opravdu chcete odstranit " & FrmMain.LstVarianta.SelectedItems.Count & " úloh?" & Chr(13) & Chr(10) & "Tato operace nenávratně odstraní všechna vstupní i výstupní data vybraných úloh.", True, False, "QUESTION")
            nulohy = "Vybrané úlohy byly odstraněny." & Chr(13) & Chr(10) & "Počet odstraněných úloh: " & FrmMain.LstVarianta.SelectedItems.Count
            verr = "Některé úlohy nebo jejich části nelze odstranit!" & Chr(13) & Chr(10) & "Zavřete všechny aplikace a úlohy odstraňte smazáním jejich složek." & Chr(13) & Chr(10)
        End If


        ' Errors from Kill or RmDir are ignored here. Kill fails when no files match, and RmDir
        ' fails when the folder is not empty. Failure is detected afterwards by checking whether
        ' the folder still exists.
        On Error Resume Next


        FrmMain.Cursor = Cursors.WaitCursor

        vcr = False

        If msgVEvalue = "YES" Then
            ' The indices are saved now so the same storage entry and a nearby task can be
            ' reselected after resetForm.
            idx = FrmMain.LstUloziste.SelectedItems(0).Index
            idxv = FrmMain.LstVarianta.SelectedItems(0).Index

            Call ulohaAktivace("D", True)

            'smazani hlavniho adresare
            For vdir = 0 To FrmMain.LstVarianta.SelectedItems.Count - 1
                ' An empty name is skipped, which keeps the path from resolving to the storage
                ' folder itself.
                If FrmMain.LstVarianta.SelectedItems.Item(vdir).Text <> "" Then
                    fname = FrmMain.LstUloziste.SelectedItems(0).Text & "\" & FrmMain.LstVarianta.SelectedItems.Item(vdir).Text
                    ' Only files directly inside the folder are removed, so a remaining subfolder
                    ' makes RmDir fail and the check below records the task.
                    Kill(fname & "\*.*")
                    RmDir(fname)

                    If System.IO.Directory.Exists(fname) = True Then  'vytvareni dialogu pro chyby
                        vcr = True
                        verr = verr & Chr(13) & Chr(10) & "Úloha: " & FrmMain.LstVarianta.SelectedItems.Item(vdir).Text
                    End If
                End If
            Next


            If vcr = True Then
                DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, verr, False, False, "CRITICAL")
            Else
                DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, nulohy, False, False, "OK")
            End If

            'aktualizovat info
            Call resetForm()

            FrmMain.LstUloziste.Items.Item(idx).Selected = True
            FrmMain.LstVarianta.SelectedItems.Clear()

            ' Example: deleting index 4 of 5 tasks leaves 4 items, so idxv becomes 3.
            If idxv > FrmMain.LstVarianta.Items.Count - 1 Then idxv = FrmMain.LstVarianta.Items.Count - 1
            FrmMain.LstVarianta.Items.Item(idxv).Selected = True
            FrmMain.LstVarianta.SelectedItems.Item(0).EnsureVisible()
            FrmMain.LstVarianta.Focus()
        End If

        ' The cursor is reset whether or not the user confirmed.
        FrmMain.Cursor = Cursors.Default

    End Sub

    Sub ulohaShowLog()
        Dim vfile As Object
        ' The path is built from module-level values set elsewhere.
        vfile = adresarvar & "\" & fsouborlog
        If System.IO.File.Exists(vfile) = True Then
            DLLTOOLS.FrmFileView.fileView("Protokol o řešení", vfile, True, FrmMain)
        Else
            DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, "Soubor protokolu o řešení " & vbCrLf & vfile & vbCrLf & "nebyl nalezen!", False, False, "CRITICAL")
        End If
    End Sub


End Module
