' Rebuilds the two task lists on FrmMain from the settings file souborset and the folders on disk.
' resetForm fills LstUloziste with the listed folders and marks the one equal to adresardata,
' adding that folder if it is not listed. It then restores the last selected folder and passes the
' last selected item to ulohyRefresh. ulohyRefresh fills LstVarianta with those subfolders of the
' selected folder that contain fsouborinfo, selects an entry, scrolls with ulohyScroll and ends by
' calling infoNacist(True). Both methods read through file number 1, so resetForm closes its file
' before calling ulohyRefresh.
Option Explicit On

Imports System.Drawing.Drawing2D

Imports System.IO

Imports DLLTOOLS

Partial Module ModulePublic

    Public Sub resetForm()

        With FrmMain

            Dim selecteditem As ListViewItem

            'BARVA VZHLEDU
            Dim barvapozadi As System.Drawing.Color, barvatextu As System.Drawing.Color
            ' The highlight colours apply only to the marked default folder. Otherwise it keeps
            ' the list's own colours and looks like the other items.
            If uicolorvul = "Y" Then
                barvapozadi = System.Drawing.Color.DimGray
                barvatextu = System.Drawing.Color.White
            Else
                barvapozadi = .LstUloziste.BackColor
                barvatextu = .LstUloziste.ForeColor
            End If

            ' Set only when adresardata had to be appended to the list. It triggers setUlozit at
            ' the end.
            Dim defaultfolder As Boolean = False

            .LstUloziste.Items.Clear()
            .LstVarianta.Items.Clear()

            Dim lastselected As String = ""
            Dim lastspojene As String = ""

            If File.Exists(CStr(souborset)) = True Then
                FileOpen(1, CStr(souborset), OpenMode.Input)
                Do While Not EOF(1)
                    Dim radek As String = LineInput(1)
                    ' InStr with a text compare returning 1 means a case-insensitive prefix match.
                    ' For example, "folder#C:\Ulohy" gives Mid from position 8, which is
                    ' "C:\Ulohy".
                    If InStr(radek, "FOLDER#", vbTextCompare) = 1 Then
                        Dim adresar As Object = Mid(radek, Len("FOLDER#") + 1)
                        Dim item As ListViewItem = .LstUloziste.Items.Add(adresar)
                        If Directory.Exists(CStr(adresar)) = True Then
                            item.ToolTipText = "Složka úloh: " & adresar
                            ' The match ignores case. If several lines match, the last one wins.
                            If UCase(adresar) = UCase(adresardata) Then selecteditem = item
                        Else
                            ' Folders that are missing are still listed, but shown in grey.
                            item.ToolTipText = "Složka úloh nebyla nalezena." & vbCrLf & "(" & adresar & ")"
                            item.ForeColor = Color.Gray
                        End If

                    ElseIf InStr(radek, "SELECTEDFOLDER#", vbTextCompare) = 1 Then
                        lastselected = CStr(Mid(radek, Len("SELECTEDFOLDER#") + 1))
                    ElseIf InStr(radek, "SELECTEDITEM#", vbTextCompare) = 1 Then
                        lastspojene = CStr(Mid(radek, Len("SELECTEDITEM#") + 1))
                    End If
                Loop
                FileClose(1)
            End If

            'není vybraná složka - výchozí složka
            If selecteditem Is Nothing Then
                ' No listed folder equals adresardata, so it is added as an extra item at the end
                ' of the list.
                selecteditem = .LstUloziste.Items.Add(adresardata)
                selecteditem.ToolTipText = "Složka úloh: " & adresardata
                defaultfolder = True
            End If

            selecteditem.BackColor = barvapozadi
            selecteditem.ForeColor = barvatextu
            ' The label is appended directly, with no separator.
            selecteditem.ToolTipText = selecteditem.ToolTipText & "[výchozí složka úloh]"


            'nafilování položek
            .LstVarianta.Tag = "NOREFRESH"

            'z posledního výběru
            If Directory.Exists(lastselected) = True Then
                Dim i As Object
                ' If lastselected exists on disk but is not in the list, nothing gets selected.
                ' ulohyRefresh then skips filling and only calls infoNacist.
                For i = 0 To .LstUloziste.Items.Count - 1
                    If UCase(CStr(.LstUloziste.Items.Item(i).Text)) = UCase(lastselected) Then
                        .LstUloziste.Items.Item(i).Selected = True
                        .LstUloziste.Items.Item(i).EnsureVisible()
                        Exit For
                    End If
                Next

            Else
                selecteditem.Selected = True
                selecteditem.EnsureVisible()
            End If

            ' The tag holds "NOREFRESH" only while the folder selection above is being changed.
            .LstVarianta.Tag = ""

            ' lastspojene is item text, which ulohyRefresh matches in its fallback loop.
            ulohyRefresh(CStr(lastspojene))
            If defaultfolder = True Then setUlozit()

        End With
    End Sub

    ''' <summary>
    ''' vyber may be an item index or an item's text.
    ''' </summary>
    Public Sub ulohyRefresh(ByVal vyber As Object)

        ' When no value is passed, the index of the current selection is kept instead.
        If vyber = Nothing And FrmMain.LstVarianta.SelectedItems.Count > 0 Then
            vyber = FrmMain.LstVarianta.SelectedItems(0).Index
        End If

        FrmMain.LstVarianta.SelectedItems.Clear()
        FrmMain.LstVarianta.Items.Clear()

        If FrmMain.LstUloziste.SelectedItems.Count > 0 Then

            'vyblednutí listbox varianty
            If Directory.Exists(FrmMain.LstUloziste.SelectedItems(0).Text) = True Then
                FrmMain.LstVarianta.Enabled = False

                Dim dirs As Object() = Directory.GetDirectories(FrmMain.LstUloziste.SelectedItems(0).Text)
                Dim i As Object, subDir As Object
                For i = 0 To UBound(dirs)
                    ' Dir on a directory path returns its last name component. That name is what
                    ' the user sees as the task name.
                    subDir = Dir(dirs(CInt(i)), FileAttribute.Directory)
                    If File.Exists(dirs(CInt(i)) & "\" & fsouborinfo) = True Then
                        Dim itemout As New ListViewItem
                        itemout = FrmMain.LstVarianta.Items.Add(CStr(subDir))
                        itemout.ForeColor = System.Drawing.Color.Black
                        itemout.Tag = ""

                        'zapsat datum
                        Dim datum As Object = "----", typ As Object = "----"
                        ' The file is opened for shared reading, so it can be read while another
                        ' process has it open.
                        FileOpen(1, dirs(CInt(i)) & "\" & fsouborinfo, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

                        Do While Not EOF(1)
                            ' Each line splits at "#". For example, "DATUM#1.1" gives radky(0) =
                            ' "DATUM" and radky(1) = "1.1".
                            Dim radky As Object = Split(LineInput(1), "#", , CompareMethod.Binary)
                            If CStr(radky(0)) = "SESTAVENI" Then
                                ' Items whose SESTAVENI differs from uimode turn grey and keep
                                ' that value in Tag. Matching items keep an empty Tag.
                                If CStr(radky(1)) <> CStr(uimode) Then
                                    itemout.ForeColor = System.Drawing.Color.Gray
                                    itemout.Tag = CStr(radky(1))
                                End If
                                typ = radky(1)
                            End If
                            If CStr(radky(0)) = "DATUM" Then datum = radky(1)
                        Loop
                        FileClose(1)

                        itemout.ToolTipText = "Úloha: " & itemout.Text & vbCrLf & "Typ úlohy/sestavení: " & typ & vbCrLf & "Datum řešení: " & datum
                    End If
                Next

                FrmMain.LstVarianta.Enabled = True

            Else
                Dim zprava As Object = DLLTOOLS.FrmMsgBox.zprava(FrmMain.Text, "Složka úloh """ & FrmMain.LstUloziste.SelectedItems(0).Text & """ nebyla nalezena!" & vbCrLf & "Odstranit složku ze seznamu?", True, False, "EXCLAMATION")
                ' On "YES" the folder is removed and the method returns at once, so infoNacist is
                ' not called.
                If zprava = "YES" Then
                    ulozisteDel()
                    Exit Sub
                End If
            End If


            '---------------------------NASTAVENÍ PŘEDVYBRANÉ VYBRANÉ SLOŽKY
            FrmMain.LstVarianta.SelectedItems.Clear()
            If vyber = Nothing Then vyber = 0
            ' An out-of-range index throws here. A string goes through the key lookup, which finds
            ' nothing because items are added by text only, so it throws as well. Either way the
            ' catch then matches by item text. If the list is empty, the loop runs zero times and
            ' nothing is selected.
            Try
                FrmMain.LstVarianta.Items.Item(vyber).Selected = True
            Catch ex As Exception
                Dim i As Object
                For i = 0 To CInt(FrmMain.LstVarianta.Items.Count - 1)
                    If FrmMain.LstVarianta.Items.Item(CInt(i)).Text = vyber.ToString Then
                        FrmMain.LstVarianta.Items.Item(CInt(i)).Selected = True
                        Exit For
                    End If
                Next

            End Try

            ulohyScroll()

        End If

        infoNacist(True)

    End Sub

    Public Sub ulohyScroll()
        'zcrollovat dolů
        If FrmMain.LstVarianta.SelectedItems.Count > 0 Then
            ' Scrolls so that up to three rows below the selection are visible. For example, with
            ' 7 items and item 5 selected, index 8 is clamped to 6.
            Dim pozice As Object = FrmMain.LstVarianta.SelectedItems(0).Index + 3
            If pozice > FrmMain.LstVarianta.Items.Count - 1 Then pozice = FrmMain.LstVarianta.Items.Count - 1
            FrmMain.LstVarianta.Items.Item(CInt(pozice)).EnsureVisible()
        End If

    End Sub

End Module
