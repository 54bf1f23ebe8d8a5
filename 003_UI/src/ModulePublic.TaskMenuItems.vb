' Records default captions and visibility flags for task menu items and buttons, and later applies
' them back, optionally overridden by a second table. menuUlohaItemsGet walks a control tree
' recursively. For each control whose name starts with MENUULOHA or BTN, it appends a six-field
' entry to ulohamenudefault. menuUlohaItemsSet walks the same tree, first applying the matching
' ulohamenudefault entry and then any matching ulohamenu entry. Both tables are matched on the
' uppercased control name in field 2, so menuUlohaItemsGet must have run before menuUlohaItemsSet.
Partial Module ModulePublic

#Region "Menu a nástroje"

    Public Sub menuUlohaItemsGet(ctrl As Object) 'z menu priradí položky

        If InStr(ctrl.Name, "MENUULOHA", vbTextCompare) = 1 Then
            Dim j As Object
            ' The new entry goes one past the last index, and ReDim Preserve can only grow the
            ' last dimension. So the table is stored as fields by items and must already be
            ' allocated before the first call.
            j = UBound(ulohamenudefault, 2) + 1

            ReDim Preserve ulohamenudefault(5, j)
            ulohamenudefault(0, j) = ""
            ulohamenudefault(1, j) = ""
            ulohamenudefault(2, j) = UCase(ctrl.Name)
            ' Field 3 is the visibility flag read by menuUlohaItemsSet: "A" means admin-only and
            ' "Y" means visible.
            If ulohamenudefault(2, j) = "MENUULOHAEXPIMPUPDEXP" Then ulohamenudefault(3, j) = "A" Else ulohamenudefault(3, j) = "Y"
            ulohamenudefault(4, j) = ctrl.Text
            ulohamenudefault(5, j) = ""

        ElseIf InStr(ctrl.name, "BTN", vbTextCompare) = 1 Then

            Dim j As Object
            j = UBound(ulohamenudefault, 2) + 1

            ReDim Preserve ulohamenudefault(5, j)

            ulohamenudefault(0, j) = ""
            ulohamenudefault(1, j) = ""
            ulohamenudefault(2, j) = UCase(ctrl.Name)
            ulohamenudefault(3, j) = "Y"
            ' For the lock button, field 4 is a semicolon-separated list instead of a tooltip.
            ' menuUlohaItemsSet keeps that list in Tag.
            If ulohamenudefault(2, j) = "BTNULOHAAKT" Then : ulohamenudefault(4, j) = "Zámek úlohy;Úloha je odemknuta pro editaci a výpočty;Úloha je zamknuta;Úloha je zamknuta (nerelevantní sestavení);Úloha je zamknuta (úloha je otevřena jiným uživatelem)"
            Else : ulohamenudefault(4, j) = FrmMain.ToolTip.GetToolTip(ctrl)
            End If

            ulohamenudefault(5, j) = ""
        End If

        ' Non-matching controls are still descended, so matching items nested in menus or panels
        ' are found. Container types other than these two are not searched.
        If ctrl.GetType.Name = "ToolStripMenuItem" Then
            For Each sctrl As Object In ctrl.DropDownItems
                menuUlohaItemsGet(sctrl)
            Next
        ElseIf ctrl.GetType.Name = "Panel" Then
            For Each sctrl As Object In ctrl.controls
                menuUlohaItemsGet(sctrl)
            Next
        End If

    End Sub

    Public Sub menuUlohaItemsSet(ByRef ctrl As Object) 'na menu priradí položky podle databáze

        ' The default pass runs first, so a control with no ulohamenu entry keeps its default
        ' state.
        For g As Object = 0 To UBound(ulohamenudefault, 2)
            If ulohamenudefault(2, g) = UCase(ctrl.name) Then

                If ulohamenudefault(3, g) = "N" Or (ulohamenudefault(3, g) = "A" And uiadmin <> "Y") Then
                    ctrl.visible = False
                Else : ctrl.visible = True
                End If

                If ctrl.GetType.Name = "Button" Then
                    If UCase(ctrl.name) = "BTNULOHAAKT" Then ctrl.tag = ulohamenudefault(4, g) Else FrmMain.ToolTip.SetToolTip(ctrl, ulohamenudefault(4, g))
                Else : ctrl.text = ulohamenudefault(4, g)
                End If
                Exit For
            End If
        Next

        For g As Object = 0 To UBound(ulohamenu, 2)
            If ulohamenu(2, g) = UCase(ctrl.name) Then

                ' A flag other than N, Y or A leaves visibility as the default pass set it.
                If ulohamenu(3, g) = "N" Or (ulohamenu(3, g) = "A" And uiadmin <> "Y") Then
                    ctrl.visible = False
                ElseIf ulohamenu(3, g) = "Y" Or (ulohamenu(3, g) = "A" And uiadmin = "Y") Then
                    ctrl.visible = True
                End If

                ' An empty field 4 keeps the default caption or tooltip.
                If ulohamenu(4, g) <> "" Then
                    If ctrl.GetType.Name = "Button" Then
                        If UCase(ctrl.name) = "BTNULOHAAKT" Then
                            Dim tagParts As Object = Split(ctrl.tag, ";")
                            Dim dbParts As Object = Split(ulohamenu(4, g), ";")
                            For i As Object = 0 To UBound(tagParts)
                                If i > UBound(dbParts) Then Exit For
                                ' Parts are merged by position: tag "A;B;C" with ";X" gives
                                ' "A;X;C", and the tooltip becomes "A". Extra parts beyond the
                                ' tag's count are dropped.
                                If dbParts(i) <> "" Then tagParts(i) = dbParts(i)
                            Next
                            ctrl.tag = Join(tagParts, ";")
                            FrmMain.ToolTip.SetToolTip(ctrl, tagParts(0))
                        Else
                            FrmMain.ToolTip.SetToolTip(ctrl, ulohamenu(4, g))
                        End If
                    Else : ctrl.text = ulohamenu(4, g)
                    End If
                End If
                Exit For
            End If
        Next

        ' Same traversal as menuUlohaItemsGet, so both passes visit the same controls.
        If ctrl.GetType.Name = "ToolStripMenuItem" Then
            For Each sctrl As Object In ctrl.DropDownItems
                menuUlohaItemsSet(sctrl)
            Next
        ElseIf ctrl.GetType.Name = "Panel" Then
            For Each sctrl As Object In ctrl.controls
                menuUlohaItemsSet(sctrl)
            Next
        End If
    End Sub

#End Region

End Module
