Imports Microsoft.VisualBasic.FileIO
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    '************************************************************
    'Deklarace proměnných formulář
    '************************************************************

    '************************************************************
    'Proměnné pro pohyb po formuláři
    '************************************************************

    '************************************************************
    'Ovládací prvky formuláře
    '************************************************************

    '************************************************************
    'Procedura řízení formuláře – minimalizace, zavření a přesun
    '************************************************************

    'Minimalizace
    Private Sub LblMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblMin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    'Zavření
    Private Sub LblClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblClose.Click
        Me.Close()
    End Sub

    'Přesunutí
    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' Keeps the form at the same spot relative to the pointer, e.g. cursor at 300 with Left
        ' 100 gives 200, so moving the cursor to 350 puts Left at 150.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub LblHead_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub

    'Roztažení formuláře
    Private Sub LblResize_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseDown
        rs = True
        ' The new size is cursor minus this offset, e.g. width 800 with cursor at 1000 gives 200,
        ' so moving the cursor to 1050 makes the width 850.
        mousex = Windows.Forms.Cursor.Position.X - Me.Width
        mousey = Windows.Forms.Cursor.Position.Y - Me.Height
    End Sub

    Private Sub LblResize_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseMove
        If rs Then
            Me.Height = Windows.Forms.Cursor.Position.Y - mousey
            Me.Width = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblResize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseUp
        rs = False
    End Sub

    '************************************************************
    'Procedura provedená při načtení formuláře
    '************************************************************
    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failing step is skipped and loading carries on with the next one, so a missing
        ' directory or configuration does not stop the form from opening.
        On Error Resume Next 'Ošetření chyb
        '************************************************************
        'Uložení menu uloh pro jednotlivé stavy
        '************************************************************
        ReDim ulohamenudefault(5, -1)
        ' The array has just been reset to six rows and no columns, and the three containers are
        ' read in this order.
        Call menuUlohaItemsGet(MenuUloha)
        Call menuUlohaItemsGet(PanelL1A)
        Call menuUlohaItemsGet(PanelL2A)

        ' Index i holds the default text of LblUlohaT(i+1), so index 5 is LblUlohaT6 despite the
        ' field order above.
        uilabelsdefault(0) = LblUlohaT1.Text
        uilabelsdefault(1) = LblUlohaT2.Text
        uilabelsdefault(2) = LblUlohaT3.Text
        uilabelsdefault(3) = LblUlohaT4.Text
        uilabelsdefault(4) = LblUlohaT5.Text
        uilabelsdefault(5) = LblUlohaT6.Text

        '************************************************************
        'Vytvoření pracovního adresáře uživatele
        '************************************************************
        If Not IO.Directory.Exists(adresarusr) Then
            IO.Directory.CreateDirectory(adresarusr)
        End If

        If Not IO.Directory.Exists(adresartmp) Then
            ' The temporary directory is deleted with all contents when the form closes, so it has
            ' to be created again on every start.
            IO.Directory.CreateDirectory(adresartmp)
        End If

        '************************************************************
        'Nastavení parametrů úvodní/konfigurační obrazovky
        '************************************************************
        'Uložení parametrů příkazové řádky
        params = Environment.GetCommandLineArgs()

        'Načtení konfigurace
        Call konfiguraceNacist(False, True, "")

        'Zobrazení/nezobrazení úvodní konfigurační obrazovky
        If uistartdlg = "Y" Then
            ' Shown only when the configuration loaded just above sets uistartdlg to "Y".
            frmuvod.Show()
            frmuvod.Focus()
        End If

        'Fokus na listview pro výběr seznamu úloh/úložiště
        If LstVarianta.SelectedItems.Count > 0 Then
            ' Focus goes to the task list only if the loaded configuration left a task selected
            ' there, otherwise to the storage list.
            LstVarianta.Select()
        Else
            LstUloziste.Select()
        End If

        'Nastavení šířky sloupce
        LstUlozisteC1.Width = LstUloziste.Width - 20
        ' Both columns are kept 20 pixels narrower than their lists.
        LstVariantaC1.Width = LstVarianta.Width - 20

        '************************************************************
        'Nastavení zobrazení Labelu (pro zjištění, zda je možné provádět akce v SelIndex události)
        '************************************************************
        LblUkN.Text = 0 '(0 = možné, 1 = nemožné) 
    End Sub

    '************************************************************
    'Procedura provedená při zavření formuláře
    '************************************************************
    Private Sub FrmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Errors are ignored so that a failed save does not prevent deactivating the tasks and
        ' removing the temporary directory.
        On Error Resume Next 'Ošetření chyb
        '************************************************************
        'Poslední uložení konfigurace do souborů + smazání adresáře tmp
        '************************************************************
        'Uložení aktuální stavu úlohy do konfigurace
        Call infoUlozit(True, adresarvar & "\" & fsouborinfo, True, True, "", "", "", "", "", "", "", "", "")

        'Uložení konfigurace do souborů
        Call setUlozit()

        'Odstranění aktivace všech úloh
        Call ulohaAktivace("D", True)

        'Smazání adresáře TMP
        My.Computer.FileSystem.DeleteDirectory(adresartmp, DeleteDirectoryOption.DeleteAllContents)
    End Sub

    '************************************************************
    'Procedura provedená v průběhu ukládání úloh
    '************************************************************
    Private Sub BtnUlohaSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnUlohaSave.Click
        '************************************************************
        'Uložení atributů úlohy do konfiguračního souboru
        '************************************************************
        'Nastavení hodnoty zmenyinfo
        zmenyinfo = True
        Call infoUlozit(True, adresarvar & "\" & fsouborinfo, False, True, "", "", "", "", "", "", "", "", "")
    End Sub

    '************************************************************
    'Změna titulku formuláře
    '************************************************************
    Private Sub FrmMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        ' The form uses its own header label instead of the system title bar, so the label must
        ' follow every change of Text.
        LblHead.Text = Me.Text
    End Sub

    '************************************************************
    'Procedury v hlavním menu (menu úlohy) 
    '************************************************************
    'Smazání úlohy
    Private Sub MenuUlohaDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuUlohaDel.Click
        Call ulohaDel()
    End Sub

    'Kopie úlohy
    Private Sub MenuUlohaCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuUlohaCopy.Click
        Call ulohaExpImpCopy("COPY")
    End Sub

    'Přidání uložiště
    Private Sub MenuUlohaUAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuUlohaUAdd.Click
        Call ulozisteAdd()
    End Sub

    'Smazání uložiště
    Private Sub MenuUlohaUDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuUlohaUDel.Click
        Call ulozisteDel()
    End Sub

    'Založení nové úlohy
    Private Sub MenuUlohaNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuUlohaNew.Click
        Call ulohaNova()
    End Sub

    'Zobrazení protokolu k úloze
    Private Sub MenuUlohaLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuUlohaLog.Click
        Call ulohaShowLog()
    End Sub

    'Aktivace úlohy
    Private Sub MenuUlohaAkt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuUlohaAkt.Click
        Call ulohaAktivace("A", False)
    End Sub

    'Deaktivace úlohy
    Private Sub MenuUlohaDeakt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuUlohaDeakt.Click
        Call ulohaAktivace("D", False)
    End Sub

    'Při aktivaci formuláře nastavý focus na úvodní formulář
    Private Sub FrmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' While the start dialog is visible, activating the main form hands focus back to the
        ' dialog.
        If frmuvod.Visible Then frmuvod.Focus()
    End Sub

    '************************************************************
    'Porovnání úloh + nastavení adminitrace
    '************************************************************
    ''Porovnání úloh
    Private Sub MenuUlohaComp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuUlohaComp.Click
        'Vymazání comba úložišť
        FrmCompare.CmbUloziste.Items.Clear()

        'Doplnění comba úložišti
        Dim i
        ' The combo is filled in the same order as LstUloziste, so the selected storage index
        ' below maps directly to a combo index when a storage is selected.
        For i = 0 To LstUloziste.Items.Count - 1
            FrmCompare.CmbUloziste.Items.Add(LstUloziste.Items.Item(i).Text)
        Next i

        'Nastavení vybrané úlohy v seznamu úloh
        If LstUloziste.SelectedItems.Count > 0 Then FrmCompare.CmbUloziste.SelectedIndex = LstUloziste.SelectedItems(0).Index

        'Zobrazení formuláře
        FrmCompare.ShowDialog()
    End Sub

    'Nastavení adminitrace
    Private Sub MenuAdminCfg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuAdminCfg.Click
        FrmConfig.ShowDialog()
    End Sub

    '************************************************************
    'Procedura ovládání menu
    '************************************************************
    Public Sub menuClick(ByVal sender As Object, ByVal e As EventArgs)
        '************************************************************
        'Rozdělení parametrů z menu (oddělovač #)
        '************************************************************
        Dim mparams, mpholder
        ' The tag is "ACTION#field1#field2#..."; RUN reads up to field 5 and EDIT up to field 4,
        ' so their tags need that many fields.
        mparams = Split(sender.tag, "#")

        '************************************************************
        'Zjištění, kolik uloh je vybráno v LstVarianta (seznam uloh)
        '************************************************************
        Dim ukolycount As Integer
        Dim i, adr1, adr2, mpara, mhlp, mstop, uklist, timecount, stavok, uklistslct, mstopz, mstopz2, stavy

        ' Read before the selection is cleared below, so it stays the number of tasks the user
        ' chose.
        ukolycount = LstVarianta.SelectedItems.Count '(0 = nic není vybráno, jinak = je úloha vybrána)

        '************************************************************
        'Nastavení formuláře před spuštěním
        '************************************************************
        If mparams(0) = "RUN" Then
            '************************************************************
            'Kontrola, zda je vybrána byť jedna úloha 
            '************************************************************
            'Kontrola, zda je vybraná alespon jedna úloha 
            If ukolycount = 0 Then
                Call DLLTOOLS.FrmMsgBox.zprava(Me.Text, "Zpracování nelze spustit, protože není vybrána žádná úloha." & vbNewLine & "Vyberte úlohu pro zpracování a operaci opakujte.", False, False, "CRITICAL")
                Exit Sub
            ElseIf ukolycount > 1 Then
                ' With several tasks only this warning is shown; the Button prompt and the field 4
                ' question apply to a single task only.
                mstopz = DLLTOOLS.FrmMsgBox.zprava(Me.Text, "Bude zpracováno " & ukolycount & " úloh." & vbNewLine & "V závislosti na typu řešení může zpracování trvat delší dobu (několik desítek minut i několik hodin).", False, True, "EXCLAMATION")
                If mstopz = "CANCEL" Then
                    Exit Sub
                End If
            ElseIf sender.GetType.Name = "Button" Then
                mstopz = DLLTOOLS.FrmMsgBox.zprava(Me.Text, "Úloha """ & LstVarianta.SelectedItems(0).Text & """ bude zpracována!", False, True, "EXCLAMATION")
                If mstopz = "CANCEL" Then
                    Exit Sub
                End If
            ElseIf mparams(4) <> "" Then 'Kontrola, zda je zde uložena nějaká zpráva k řešení uložiště
                mstopz = DLLTOOLS.FrmMsgBox.zprava(Me.Text, mparams(4), False, True, "QUESTION")
                ' Vyhodnocení stisknutího tlačítka
                If mstopz = "CANCEL" Then
                    Exit Sub
                End If
            End If

            '************************************************************
            'Sestavení seznamu úloh, které se mají řešit
            '************************************************************
            ReDim uklist(ukolycount - 1)
            ' Indices are captured first because the loop below changes the selection to one task
            ' at a time.
            For i = 0 To ukolycount - 1
                uklist(i) = LstVarianta.SelectedItems.Item(i).Index
            Next i

            '************************************************************
            'Nastavení formuláře před spuštěním
            '************************************************************
            'Zrušení výběru v seznamu úloh
            LstVarianta.SelectedItems.Clear()

            'Zvolení cílové pozice pro zobrazení formulář pokrátku při řešení
            adr1 = Format(Me.Left + Me.Width / 2, "#")
            ' Centre of the main window as text, e.g. Left 100 and Width 800 give "500"; it is
            ' worked out before the window is minimised.
            adr2 = Format(Me.Top + Me.Height / 2, "#")
            ' The screen is taken before minimising, while the form still has its position.
            mhlp = (Screen.FromControl(Me)) 'Zjištění obrazovky s formulářem
            'Minimalizace hlavního okna
            uklistslct = Me.WindowState
            ' The previous window state is kept in uklistslct and restored after the batch.
            Me.WindowState = FormWindowState.Minimized
            Me.ShowInTaskbar = False
            mpara = ""
            mstop = False
            mstopz2 = False

            '************************************************************
            'Nastavení specifického prostředí pro řešení úlohy (v cyklu) + spuštění řešení
            '************************************************************
            For i = 0 To UBound(uklist)
                '******************************************************
                'Pokud je úloha ve seznamu úloh, tak se označí a spustí
                '******************************************************
                'Označení řešené úlohy v seznamu úloh
                LstVarianta.SelectedItems.Clear()
                ' Exactly one task is selected here; the state check and the result lines below
                ' read the current task through TxtUlohaStav and SelectedItems(0).
                LstVarianta.Items.Item(uklist(i)).Selected = True
                '******************************************************
                'Ziskání příkazů stavu řešení
                '******************************************************
                stavy = Split(mparams(3), ";")
                stavok = False
                For timecount = 0 To UBound(stavy)
                    If stavy(timecount) = TxtUlohaStav.Tag Or stavy(timecount) = "" Or (TxtUlohaStav.Tag = "ERR" And stavy(timecount) = "NOVAULOHA") Then
                        stavok = True
                        Exit For
                    End If
                Next timecount
                '******************************************************
                'Vyhodnocení, zda lze úlohu řešit dle stavu
                '******************************************************
                If stavok = True Then
                    ' Only "ERR" and "OKMSG" are recorded; any other result counts as success and
                    ' adds nothing to the summary.
                    mstopz = provedeniVypoctu(mparams(1), mparams(2), i, ukolycount, adr1, adr2, mhlp)
                    '******************************************************
                    'Vyhodnocení chybového stavu pro daný výpočet
                    '******************************************************
                    If mstopz = "ERR" Then
                        ' Any error makes the summary critical, whatever else happened.
                        mpara = mpara & vbNewLine & "úloha """ & LstVarianta.SelectedItems.Item(0).Text & """ (nezpracováno z důvodu chyby v průběhu výpočtu)"
                        mstop = True
                    ElseIf mstopz = "OKMSG" Then
                        mpara = mpara & vbNewLine & "úloha """ & LstVarianta.SelectedItems.Item(0).Text & """ (zpracováno s varovnými zprávami)"
                        mstopz2 = True
                    End If
                Else
                    ' Tasks skipped for their state are listed but do not change the icon, so a
                    ' batch with only skipped tasks still shows the OK icon.
                    mpara = mpara & vbNewLine & "úloha """ & LstVarianta.SelectedItems.Item(0).Text & """ (nezpracováno z důvodu stavu řešení úlohy: " & TxtUlohaStav.Text & ")"
                End If
            Next i
            '************************************************************
            'Nastavení formuláře po spuštění
            '************************************************************
            'Nastavení hodnoty zpět u minimalizace po opětovném spuštění
            Me.ShowInTaskbar = True
            ' Restores the state saved before minimising, e.g. a maximised window returns
            ' maximised.
            Me.WindowState = CInt(uklistslct)

            'Zrušení výběru v seznamu úloh
            LstVarianta.SelectedItems.Clear()
            'Nastavení vybrané úlohy v seznamu úloh (vysvícení odpovídající úlohy)
            For i = 0 To UBound(uklist)
                ' Re-selects every task of the batch, so the final selection matches the one the
                ' user made.
                LstVarianta.Items.Item(uklist(i)).Selected = True
            Next i

            '************************************************************
            'Kontrola, zda vše proběhlo v pořádku (pokud ne, zobrazí se pro úlohy s chybou - uživatelsky definované chybové hlášení)
            '************************************************************
            If mstop = True Then
                ' Icon priority: an error wins over a warning, and a warning over OK.
                mpholder = "CRITICAL"
            ElseIf mstopz2 = True Then
                mpholder = "EXCLAMATION"
            Else
                mpholder = "OK"
            End If
            '************************************************************
            'Sestavení výpůisu náledů: úlohu nelze zpracovat, vznikla chyba a konec
            '************************************************************
            If mpara <> "" Then
                mpara = "Následující úlohy nebylo možné zpracovat nebo se při pokusu o jejich zpracování vyskytly chyby:" & mpara
            End If
            If ukolycount > 1 Then
                ' The count header is added only for batches of more than one task.
                mpara = "Bylo zpracováno " & ukolycount & " úloh." & vbNewLine & vbNewLine & mpara
            End If

            '************************************************************
            'Sestavení výpisu při zpracování a po uložení
            '************************************************************
            'Přidání zprávy při uložení úlohy
            If mparams(5) <> "" Then
                ' Field 5 always goes first, ahead of the count and the problem list.
                mpara = mparams(5) & vbNewLine & vbNewLine & mpara
            End If

            If mpara <> "" Then
                ' Nothing is shown for a single task that finished without problems when field 5
                ' is empty.
                Call DLLTOOLS.FrmMsgBox.zprava(Me.Text, mpara, False, False, mpholder)
            End If
        Else
            'Nastavení specifického prostředí pro otevření pod-formuláře pro ruční editaci (dle stavu)
            '************************************************************
            'Kontrola, zda je vybraná jedna úloha
            '************************************************************
            If mparams(0) = "EDIT" Then
                If ukolycount = 0 Then
                    Call DLLTOOLS.FrmMsgBox.zprava(Me.Text, "Editor/aplikaci nelze spustit, protože není vybrána žádná úloha." & vbNewLine & "Vyberte úlohu pro editaci a operaci opakujte.", False, False, "CRITICAL")
                    Exit Sub
                ElseIf ukolycount > 1 Then
                    Call DLLTOOLS.FrmMsgBox.zprava(Me.Text, "Editor/aplikaci nelze spustit, protože je vybráno více úloh." & vbNewLine & "Pro editaci vyberte pouze jednu úlohu.", False, False, "EXCLAMATION")
                    Exit Sub
                ElseIf mparams(1) = "" Then
                    ' With no editor in field 1 this state has no editor, and nothing else runs.
                    Call DLLTOOLS.FrmMsgBox.zprava(Me.Text, "Tato funkce není pro stav řešení úlohy """ & TxtUlohaStav.Text & """ dostupná!", False, False, "CRITICAL")
                Else
                    'Kontrola, zda je zde uložena nějaká zpráva k řešení uložiště
                    If mparams(3) <> "" Then
                        ' Field 3 is a confirmation question; cancelling stops before the editor
                        ' opens.
                        mstopz = DLLTOOLS.FrmMsgBox.zprava(Me.Text, mparams(3), False, True, "QUESTION")
                        ' Vyhodnocení stisknutího tlačítka
                        If mstopz = "CANCEL" Then
                            Exit Sub
                        End If
                    End If
                    '************************************************************
                    'Spuštění formuláře pro ruční zásah (MessageBox, CSV, ...)
                    '************************************************************
                    Call editor(mparams(1), mparams(2))
                    '************************************************************
                    'Kontrola, zda je naplněna informační zpráva
                    '************************************************************
                    If mparams(4) <> "" Then
                        ' Field 4 is shown only after the editor call returns.
                        Call DLLTOOLS.FrmMsgBox.zprava(Me.Text, mparams(4), False, False, "OK")
                    End If
                End If
            ElseIf mparams(0) = "HELP" Then
                '************************************************************
                'Spuštění formuláře pro zobrazení nápovědy
                '************************************************************
                'Zobrazení nápovědy, pokud je dostupná
                If mparams(1) <> "" Then
                    ' Field 1 names the help to show; an empty field means none exists for this
                    ' item.
                    Call napoveda(mparams(1)) 'Zobrazení pod-formuláře
                Else
                    Call DLLTOOLS.FrmMsgBox.zprava(Me.Text, "Tato funkce není dostupná!", False, False, "CRITICAL")
                End If
            ElseIf mparams(0) = "SESTAVENI" Then
                '************************************************************
                'Uložení konfigurace -> uložení stavových hodnot
                '************************************************************
                Call setUlozit()

                '************************************************************
                'Aktualizace/znovuvytvoření uloh v závislosti na nové konfiguraci
                '************************************************************
                Call konfiguraceNacist(True, True, mparams(1))
            End If
        End If
    End Sub

End Class
