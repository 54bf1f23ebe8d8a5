' Overwrites the map bounds in the editor file fsouborwm3 with the project's bounds for the map
' picked in the webmap combo box. The combo text before "[" is matched case-insensitively against
' projektwebmap row 1, and that entry's rows 2 to 5 supply x_min, y_min, x_max and y_max for lines
' inside node blocks.
Partial Module ModulePublic
#Region "webmap"
    Public Sub webmapMezeMap(slozka, kod)
        Dim i As Object, sh As Object, radek, cast_tucast
        ' Without "[", InStr gives 0 and Math.Max turns the length -1 into 0, so the key is empty
        ' and nothing is changed; "Praha [12]" gives "Praha".
        Dim slovokod As Object = Trim(Mid(FrmKopieUlohy.CmbWebmap.Text, 1, Math.Max(InStr(FrmKopieUlohy.CmbWebmap.Text, "[") - 1, 0)))
        Dim zacatekbloku As Object, pozicespolcast, pozicespolpolcast, zmenamezmapy
        If IO.File.Exists(slozka & "\" & fsouborwm3) = True And slovokod <> "" Then
            pozicespolcast = -1
            For i = 0 To UBound(projektwebmap, 2)
                If UCase(Trim(projektwebmap(1, i))) = UCase(slovokod) Then
                    pozicespolcast = i
                    Exit For
                End If
            Next
            If pozicespolcast <> -1 Then
                sh = IO.File.ReadAllLines(slozka & "\" & fsouborwm3, System.Text.Encoding.Default)
                zacatekbloku = False
                For i = 0 To UBound(sh)
                    If Mid(Trim(sh(i)), 1, 6) = "node {" Then
                        zacatekbloku = True
                    ElseIf Mid(Trim(sh(i)), 1, 9) = "} // node" Then
                        zacatekbloku = False
                    End If
                    If zacatekbloku = True Then
                        radek = Mid(Trim(sh(i)), 1, 6)
                        ' Keeps the indentation, keyword and its space: for "  x_min 100" InStr is
                        ' 3, so Mid takes 8 characters, "  x_min ", and only the value is
                        ' replaced.
                        cast_tucast = Mid(sh(i), 1, InStr(sh(i), radek) + 5)
                        If radek = "x_min " Then
                            sh(i) = cast_tucast & projektwebmap(2, pozicespolcast)
                        ElseIf radek = "y_min " Then
                            sh(i) = cast_tucast & projektwebmap(3, pozicespolcast)
                        ElseIf radek = "x_max " Then
                            sh(i) = cast_tucast & projektwebmap(4, pozicespolcast)
                        ElseIf radek = "y_max " Then
                            sh(i) = cast_tucast & projektwebmap(5, pozicespolcast)
                        End If
                    End If
                Next
                IO.File.WriteAllLines(slozka & "\" & fsouborwm3, sh, System.Text.Encoding.Default)
            End If
            ' Logged whenever the file exists and the key is non-empty, even if no project entry
            ' matched.
            log(slozka & "\" & fsouborlog, True, False, "Změna nastavení stávajících mezí map pro editor: " & kod)
        End If
    End Sub
#End Region
End Module
