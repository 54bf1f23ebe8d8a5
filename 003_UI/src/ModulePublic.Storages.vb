Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports DLLTOOLS


Partial Module ModulePublic
    Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
    ''' <summary>
    ''' Keeps reopening the folder dialog until a folder is added, the user cancels, or a duplicate
    ''' is found. A folder that does not exist shows a message and the dialog opens again.
    ''' </summary>
    Sub ulozisteAdd()
        Dim i, prvek As Object

        Do

            ' výběr úložiště
            FrmMain.FolderBrowserDialog.Description = "Zadejte cestu do složky úloh:"
            If FrmMain.LstUloziste.SelectedItems.Count > 0 Then
                If IO.Directory.Exists(FrmMain.LstUloziste.SelectedItems(0).Text) Then
                    FrmMain.FolderBrowserDialog.SelectedPath = FrmMain.LstUloziste.SelectedItems(0).Text
                End If
            Else
                ' With nothing selected, the dialog starts at the default task folder.
                FrmMain.FolderBrowserDialog.SelectedPath = adresardata
            End If
            Select Case FrmMain.FolderBrowserDialog.ShowDialog
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
            i = FrmMain.FolderBrowserDialog.SelectedPath

            ' zkontroluje, zda zadaná cesta existuje
            If Dir$(i, vbDirectory) = "" Then

                ' cesta neexistuje, zpráva, opakování výběru
                FrmMsgBox.zprava(FrmMain.Text, "Složka úloh" & vbCrLf & """" & i & """" & vbCrLf & "neexistuje!" & vbCrLf & _
                        vbCrLf & "Zadejte cestu do existující složky!", False, False, "EXCLAMATION")

            Else

                ' zjistí, zda se cesta již nenachází v seznamu
                For prvek = 0 To FrmMain.LstUloziste.Items.Count - 1
                    ' The comparison ignores case, so paths that differ only in letter case count
                    ' as the same folder.
                    If UCase(i) = UCase(FrmMain.LstUloziste.Items(prvek).text) Then

                        ' našel se - zpráva, konec
                        FrmMsgBox.zprava(FrmMain.Text, "Složka" & vbCrLf & """" & i & """" & vbCrLf & "již je do seznamu úloh zařazena!", False, False, "EXCLAMATION")
                        ' A duplicate ends the whole routine without reopening the dialog, and
                        ' nothing is saved.
                        GoTo konec_cyklu
                    End If
                Next

                ' přidá cestu do seznamu
                With CType(FrmMain.LstUloziste.Items.Add(i), ListViewItem)
                    .ToolTipText = "Složka úloh: " & i
                    .Selected = True
                End With
                ' The list is saved only after an item was actually added; the cancel and
                ' duplicate paths skip this.
                setUlozit()
                Exit Do 'jinak končí cyklus po přidání úložiště do seznamu
            End If
        Loop
konec_cyklu:

    End Sub
    ''' <summary>
    ''' Removes only the first selected item. The default task folder is always refused. A folder is
    ''' deleted from disk only if it is empty and the user confirms.
    ''' </summary>
    Sub ulozisteDel()
        Dim id, adr, mb As Object

        '------------------------------------------------------------
        ' Odstranění zvoleného úložiště
        ' Sub má smysl pouze pro jeden zvolený prvek!
        '------------------------------------------------------------

        ' žádný prvek není vybrán - bez akce
        If FrmMain.LstUloziste.SelectedItems.Count = 0 Then Exit Sub

        ' žádný prvek není vybrán - zpráva
        If FrmMain.LstUloziste.SelectedItems.Count < 1 Then
            FrmMsgBox.zprava(FrmMain.Text, "Není vybrána žádná složka úloh !", False, False, "CRITICAL")
            Exit Sub
        End If

        ' zjištění, zda se nejedná o výchozí složku úloh
        If UCase(FrmMain.LstUloziste.SelectedItems(0).Text) = UCase(adresardata) Then
            FrmMsgBox.zprava(FrmMain.Text, "Složka úloh """ & FrmMain.LstUloziste.SelectedItems(0).Text & """" & vbCrLf & _
                    "je výchozí složkou úloh a nelze ji ze seznamu odstranit.", False, False, "EXCLAMATION")
            Exit Sub
        End If

        ' adresa (cesta) které je odstaňována
        id = FrmMain.LstUloziste.SelectedItems(0).Index
        adr = FrmMain.LstUloziste.SelectedItems(0).Text

        ' smazání zobrazení zvoleného úložiště
        FrmMain.LstUloziste.Items.RemoveAt(id)
        ' The folder is already gone from disk, so only the list entry is removed. The jump still
        ' reaches the save below.
        If Not IO.Directory.Exists(adr) Then
            FrmMsgBox.zprava(FrmMain.Text, "Složka """ & adr & """" & vbCrLf & _
                      "byla odstraněna ze seznamu složek úloh.", False, False, "OK")
            GoTo pokracovani
        End If


        ' složka existuje - popř. ověření smazání - obsahuje složku s úlohami
        If UBound(IO.Directory.GetDirectories(adr)) < 0 And UBound(IO.Directory.GetFiles(adr)) < 0 Then

            ' složka je prázdná, pokusí se ji smazat i z disku - nejdřív ale zeptá se uživatele
            mb = FrmMsgBox.zprava(FrmMain.Text, "Složka """ & adr & """" & vbCrLf & _
                "byla odstraněna ze seznamu složek úloh." & vbCrLf & vbCrLf & _
                "Složka neobsahuje žádné úlohy ani soubory." & vbCrLf & _
                "Chcete tuto složku odstranit také z disku?", True, False, "QUESTION")
            If mb = "YES" Then

                ' uživatel chce smazat
                Try
                    IO.Directory.Delete(adr, False)
                Catch ex As IO.IOException
                Catch ex As UnauthorizedAccessException
                End Try
                ' The outcome is judged by whether the folder still exists, not by the call
                ' itself.
                If Not IO.Directory.Exists(adr) Then
                    FrmMsgBox.zprava(FrmMain.Text, "Složka """ & adr & """" & vbCrLf & "byla z disku odstaněna.", False, False, "OK")
                Else
                    FrmMsgBox.zprava(FrmMain.Text, "Složku """ & adr & """" & vbCrLf & "se nepodařilo z disku odstranit.", False, False, "CRITICAL")
                End If

            End If

        Else

            ' obsažen minimálně jeden soubor, nelze odstranit, pouze ze seznamu smazané
            ' informuje uživatele o smazání ze seznamu, ale zachování úloh
            FrmMsgBox.zprava(FrmMain.Text, "Složka """ & adr & """" & vbCrLf & _
                "stále obsahuje úlohy nebo soubory." & vbCrLf & vbCrLf & _
                "Složka byla odstraněna ze seznamu složek úloh," & vbCrLf & "data na disku byla zachována.", False, False, "OK")

        End If

pokracovani:
        '------------------------------------------------------------

        ' nastaví vybrání na první prvek (řešení chyby)
        If FrmMain.LstUloziste.Items.Count > 0 Then
            ' Reselects the first item so the list keeps a selection after the removal.
            FrmMain.LstUloziste.Items(0).Selected = True
        End If

        ' Saves on every path that removed an item. Only the empty-selection and default-folder
        ' exits skip this.
        setUlozit()

    End Sub

End Module
