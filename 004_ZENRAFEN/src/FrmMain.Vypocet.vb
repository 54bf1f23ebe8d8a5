' Runs one comparison job between a main task folder and a second task folder, driven by
' command-line arguments or, when the UI flag allows, by the FrmParams dialog. Arguments are
' validated and the cfg file is parsed into file names, register descriptors and the ulohasoubory
' table. In COMPARE, the info files of both tasks must agree on build and solution stage before
' any data are compared. STD mode writes a plain-text protocol through porovnatSoubory, while RZ
' mode maintains a change register made of task, info, table-summary and per-table data files
' under COMPARE, DELETE or REMOVE. File I/O goes through VB file number 1, one file at a time, and
' each path ends at the controlled-exit or error label, both of which can loop back to the
' parameter dialog.
Imports System.IO

Partial Public Class FrmMain
    Inherits Form

    ''' <summary>
    ''' Progress and log lines go through DLLTOOLS.ClassProgress.zpracProgress, whose returned text
    ''' is kept in logtext. On a validation failure logtext is overwritten with the message and
    ''' control jumps to Err_Handler, which reports exactly that text.
    ''' </summary>
    Sub Vypocet()

        ' All locals are Object, so the comparisons below between numbers and strings, such as
        ' poleakt against -1 or tabarr values against 1, follow VB's late-bound runtime conversion
        ' rules.
        Dim i, j, k As Object
        Dim Parametry() As Object
        Dim Tabulky As Object
        Dim tabulkypar(), iniradek(), radkyminule() As Object
        Dim poleulohy(,), poleradek(,) As Object
        Dim polepom, subparam, poleakt, poleakt2, poleupdate As Object
        Dim polepoleakt, polepoleakt2, parbeh, radekdata, radekarr, stromek, poleradek2 As Object
        Dim PrgProc, poleproupd, ulohapom, parpole2, parpole3 As Object
        Dim PocUplneNovych, SumRozdX, SumRozdR, SumRozdXR As Object

        ' One handler covers the whole routine. Any runtime error, such as a failed file access,
        ' lands at Err_Handler with logtext still holding the last progress text.
        On Error GoTo Err_Handler

        ' If ukoncit becomes True while the routine runs, the checks placed before each stage
        ' divert to Err_Handler, which logs the run as stopped on user request.
        ukoncit = False
        If ukoncit Then GoTo Err_Handler

        Cursor = Cursors.WaitCursor

        LblUkN.Text = "" ' vymazat zprávu

        ' GetCommandLineArgs puts the executable path at index 0, so the documented arguments
        ' start at index 1.
        Parametry = Environment.GetCommandLineArgs
        ' Parametry(0) = název volajícího programu
        ' Parametry(1) = cesta k úloze
        ' Parametry(2) = příznak volby z UI ano/ne
        ' Parametry(3) = příznak zámku aplikace proti spuštění během výpočtu
        ' Parametry(4) = cesta k úloze, se kterou se mají data porovnat
        ' Parametry(5) = režim porovnávání (standard/registr změn):
        '                - STD[x] (x = počet rozdílů v každé tabulce ve výstupu)
        '                - RZ
        ' Parametry(6) = způsob zpracování:
        '                - porovnání obsahu (vč. založení nebo aktualizace záznamu v registru) [COMPARE]
        '                - odstranění souborů registru změn [DELETE]
        '                - odebrání úlohy z registru [REMOVE]
        ' Parametry(7) = seznam názvů tabulek oddělených čárkou (více tabulek lze zadat jako tab1,tab2)


        If UBound(Parametry) = (povparams + 4) Then
            ' When exactly four arguments follow povparams, they carry the caller's progress
            ' start, the seconds already elapsed and the window position. starttime is moved back
            ' by the elapsed time, so 12 gives Now minus 12 seconds, which keeps the timing
            ' continuous with the caller.
            startproc = Parametry(povparams + 1)
            starttime = Now.AddSeconds(-1 * Parametry(povparams + 2))
            Left = DLLTOOLS.ClassProgress.progressPositionX(Parametry(povparams + 3), Width, Screen.PrimaryScreen)
            Top = DLLTOOLS.ClassProgress.progressPositionY(Parametry(povparams + 4), Height, Screen.PrimaryScreen)
        Else
            ' On a standalone start, progress begins at zero, timing starts now and the window is
            ' docked to the bottom-right corner of the primary screen's working area.
            startproc = 0
            starttime = Now
            Left = Screen.PrimaryScreen.WorkingArea.Right - Width
            Top = Screen.PrimaryScreen.WorkingArea.Bottom - Height
        End If

        Show()
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "spouštění programu", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))

        ' Quotes are stripped from both task paths so that quoted arguments containing spaces are
        ' tested and compared as plain paths.
        If UBound(Parametry) >= 1 Then Parametry(1) = Replace(Parametry(1), """", "")
        If UBound(Parametry) >= 4 Then
            Parametry(4) = Replace(Parametry(4), """", "")
            ' test na ? -> vyvolat browse 
            If Parametry(4) = "?" Then
                FolderBrowserDialog.SelectedPath = Parametry(1)
                FolderBrowserDialog.Description = "Výběr složky úlohy k porovnání"
                polepoleakt = FolderBrowserDialog.ShowDialog()
                If polepoleakt = MsgBoxResult.Ok Then
                    Parametry(4) = FolderBrowserDialog.SelectedPath
                Else
                    GoTo Err_Handler_ControlledExit
                End If
                FolderBrowserDialog.Reset()
            End If
        End If

        ' test na splash screen 
        Dim zobrazitSplash As Object
        ' The splash is shown unless the UI flag is N or P, and Thread.Sleep holds the calling
        ' thread for three seconds while it is visible.
        zobrazitSplash = True
        If UBound(Parametry) >= 2 Then
            If Parametry(2) = "N" Or Parametry(2) = "P" Then
                zobrazitSplash = False
            End If
        End If
        If zobrazitSplash = True Then
            FrmSplash.Show()
            FrmSplash.Refresh()
            Threading.Thread.Sleep(3 * 1000)
            FrmSplash.Hide()
        End If

        ' nahrání parametrů do dialogu na základě příznaku UI
        Dim nacitatparametry As Boolean
        ' The dialog is skipped only when the argument list reaches povparams and the UI flag is
        ' "N". With fewer arguments the dialog always opens, which lets a start without arguments
        ' run interactively.
        nacitatparametry = True
        If UBound(Parametry) >= povparams Then
            If Parametry(2) = "N" Then
                nacitatparametry = False
            End If
        End If
' In dialog mode both exit labels jump back here, so an interactive session repeats the
' dialog-and-run cycle until the user leaves the main path empty.
LabNacitatparametry:
        ' načtení parametrů do dialogu
        If nacitatparametry = True Then
            ' naplnění parametrů aktuálně vybrané úlohy 
            If UBound(Parametry) < 1 Then
                ' With no arguments the array is grown to hold index 1, and the dialog is
                ' prefilled with the current value of adresarvar.
                ReDim Parametry(1)
                FrmParams.TxtData1.Text = adresarvar
            Else
                FrmParams.TxtData1.Text = Parametry(1)
            End If
            If UBound(Parametry) >= 4 Then
                FrmParams.TxtData2.Text = Parametry(4)
            Else
                FrmParams.TxtData2.Text = adresarvar
            End If

            ' načtení formu pro aktualizaci parametrů 
            FrmParams.Tag = souborcfg

            ' souborcfg is passed to the dialog through Tag before it opens modally.
            FrmParams.ShowDialog()

            ' An empty main path is treated as a cancel and leaves the routine without logging,
            ' message or error file.
            If FrmParams.TxtData1.Text = "" Then
                Exit Sub
            Else
                ' změna parametru na nově zadanou hodnotu 
                Parametry(1) = FrmParams.TxtData1.Text
            End If
            ' test na příznak UI 
            If UBound(Parametry) < 2 Then
                ' Missing UI and lock flags default to Y and N, so the later reads of indices 2
                ' and 3 have values. ReDim Preserve keeps the entries already set.
                ReDim Preserve Parametry(2)
                Parametry(2) = "Y"
            End If
            ' test na příznak zámku 
            If UBound(Parametry) < 3 Then
                ReDim Preserve Parametry(3)
                Parametry(3) = "N"
            End If

            ' Grows the array to povparams so the mode, action and table entries written below
            ' have slots.
            If (UBound(Parametry) < povparams) Then
                ReDim Preserve Parametry(povparams)
            End If

            Parametry(4) = FrmParams.TxtData2.Text

            ' The mode text is STD followed by the count typed in the dialog, so 10 gives STD10.
            ' An empty box gives plain STD, which later means no limit (-1).
            If FrmParams.RBModeStd.Checked Then
                Parametry(5) = "STD" & FrmParams.TxtModeStdR.Text
            ElseIf FrmParams.RBModeRz.Checked Then
                Parametry(5) = "RZ"
            End If

            If FrmParams.RBZpracPorov.Checked Then
                Parametry(6) = "COMPARE"
            ElseIf FrmParams.RBZpracDel.Checked Then
                Parametry(6) = "DELETE"
            ElseIf FrmParams.RBZpracRem.Checked Then
                Parametry(6) = "REMOVE"
            End If


            ' The checked items are rebuilt into the comma list, each taking the text before its
            ' first space. For example, items "TAB1 x" and "TAB2 y" give "TAB1,TAB2".
            Parametry(7) = ""
            For i = 0 To FrmParams.LstTabs.CheckedItems.Count - 1
                polepoleakt = Mid(FrmParams.LstTabs.CheckedItems(i), 1, InStr(FrmParams.LstTabs.CheckedItems(i), " ") - 1)
                If i = 0 Then
                    Parametry(7) = polepoleakt
                Else
                    Parametry(7) = Parametry(7) & "," & polepoleakt
                End If
            Next

        End If

        ' inicializace příznaků
        dokonceno = False
        varovani = False


        ' kontrola, zda nedošlo k žádosti o ukončení
        If ukoncit Then GoTo Err_Handler
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "parametry modulu načteny", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))

        ' zalogování výsledku parametrů modulu 
        If ukoncit Then GoTo Err_Handler
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "zpracování parametrů", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))

        ' příznak UI 
        polepom = Parametry(2)
        ' test, že hodnota je povolená, jinak "Y" 
        If polepom <> "N" And polepom <> "P" Then polepom = "Y"
        ' kontrola existence adresáře s hlavní úlohou 
        adresarvar = Parametry(1)
        If Directory.Exists(adresarvar) = False Then
            logtext = "Chybné parametry volání programu (neplatná složka hlavní úlohy) !"
            GoTo Err_Handler
        End If
        ' naplnění formu názvem spouštěče a název složky s úlohou 
        Text = prgfullname & " [" & Dir(adresarvar, FileAttribute.Directory) & "]"
        ' zámek proti spuštění během výpočtu
        If Parametry(3) = "Y" Then
            paramlock = "Y"
        Else
            paramlock = "N"
        End If

        ' kontrola existence adresáře s úlohou pro porovnání obsahu
        adresarvar2 = Parametry(4)
        ' The literal X as compare path bypasses the folder existence check. Any other value must
        ' be an existing directory.
        If adresarvar2 <> "X" And Not Directory.Exists(adresarvar2) Then
            logtext = "Chybné parametry volání programu (neplatná složka úlohy k porovnání) !"
            GoTo Err_Handler
        End If

        ' kontrola, zda není zadána shodná složka úloh k porovnání jako u hlavní úlohy
        If adresarvar = adresarvar2 Then
            logtext = "Chybné parametry volání programu (cesta k hlavní a porovnávané úloze je stejná) !"
            GoTo Err_Handler
        End If


        ' úprava parametru režimu porovnávání 
        If Mid(Parametry(5), 1, 3) = "STD" Then
            ' STD[x] (x = počet rozdílů v každé tabulce ve výstupu)
            subparam = Mid(Parametry(5), 1, 3)
            ' For example, "STD5" gives subparam STD and poleakt "5", while "STD" alone gives -1.
            ' "RZ" gives subparam RZ with -1, and in STD mode poleakt is passed to porovnatSoubory
            ' for every table.
            poleakt = Mid(Parametry(5), 4)
            If poleakt = "" Then
                poleakt = -1
            End If
        Else
            subparam = Parametry(5)
            poleakt = -1
        End If
        If subparam <> "STD" And subparam <> "RZ" Then
            logtext = "Chybné parametry volání programu (režim porovnávání: STD/RZ) !"
            GoTo Err_Handler
        End If
        ' A non-numeric suffix such as "STDx" passes the mode test above but is rejected here.
        If Not IsNumeric(poleakt) Then
            logtext = "Chybné parametry volání programu (počet rozdílných záznamů k vypsání musí být číslo) !"
            GoTo Err_Handler
        End If

        ' způsob zpracování 
        poleupdate = Parametry(6)
        If poleupdate <> "COMPARE" And poleupdate <> "DELETE" And poleupdate <> "REMOVE" Then
            logtext = "Chybné parametry volání programu (způsob zpracování: COMPARE/DELETE/REMOVE) !"
            GoTo Err_Handler
        End If
        ' DELETE and REMOVE ignore the given table list and work on every table through the ALL
        ' expansion further down.
        If poleupdate = "DELETE" Or poleupdate = "REMOVE" Then Parametry(7) = "ALL"

        ' parametry tabulek 
        Tabulky = Split(CStr(Parametry(7)), ",")
        ' Split runs before this check, but an empty list is still rejected before any table is
        ' used.
        If Parametry(7) = "" Then
            logtext = "Chybné parametry volání programu (prázdný seznam tabulek k porovnání) !"
            GoTo Err_Handler
        End If

        ' zalogování výsledku parametrů modulu 
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "načítání konfigurace cfg", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))

        ' A column bound of -1 starts both tables empty. Each matching cfg line then adds one
        ' column with ReDim Preserve, which may only change the last dimension.
        ReDim ulohasoubory(8, -1)
        ReDim poleakt2(3, -1)

        ' načtení cfg souboru 
        If File.Exists(CStr(souborcfg)) Then
            ' Each cfg line has fields separated by #. For example, "FILE#@LOG#name" yields the
            ' file name in field 2, and prefix matching ignores case.
            FileOpen(1, CStr(souborcfg), OpenMode.Input)
            Do While Not EOF(1)
                polepoleakt = LineInput(1)
                polepoleakt2 = Split(polepoleakt, "#")
                ' načtení rozdělovače ze souboru 
                If InStr(polepoleakt, "SEPARATOR#", CompareMethod.Text) = 1 Then
                    ' SEPARATOR with an empty value falls back to "#". The word TAB is turned into
                    ' a tab character only after the whole file has been read.
                    odd = polepoleakt2(1)
                    If odd = "" Then odd = "#"
                    ' načtení názvu log souboru 
                ElseIf InStr(polepoleakt, "FILE#@LOG#", CompareMethod.Text) = 1 Then
                    souborlog = adresarvar & "\" & polepoleakt2(2)
                    ' načtení názvu err souboru 
                ElseIf InStr(polepoleakt, "FILE#@ERR#", CompareMethod.Text) = 1 Then
                    souborerr = adresarvar & "\" & polepoleakt2(2)
                    ' načtení názvu msg souboru 
                ElseIf InStr(polepoleakt, "FILE#@MSG#", CompareMethod.Text) = 1 Then
                    soubormsg = adresarvar & "\" & polepoleakt2(2)
                    ' načtení názvu info souboru 
                ElseIf InStr(polepoleakt, "FILE#@INFO#", CompareMethod.Text) = 1 Then
                    souborinf = adresarvar & "\" & polepoleakt2(2)
                    ' The INFO name is resolved against both folders because both tasks must
                    ' contain the file.
                    souborinf2 = adresarvar2 & "\" & polepoleakt2(2)

                ElseIf InStr(polepoleakt, "FILE#@RZ_ULO#", CompareMethod.Text) = 1 Then
                    ' Each register descriptor holds the path, the header column list, the column
                    ' types and a label used in error messages. Only the file name comes from cfg.
                    souborrzulo(0) = adresarvar & "\" & polepoleakt2(2)
                    souborrzulo(1) = "ULOHA;ULOHA_TYP;DTM_POROV;ROZDIL_EX;ROZDILR;ROZDILXP;ROZDILXM;CESTA"
                    souborrzulo(2) = "C;C;C;N;N;N;C"
                    souborrzulo(3) = "RZ_ULO"
                ElseIf InStr(polepoleakt, "FILE#@RZ_TAB#", CompareMethod.Text) = 1 Then
                    souborrztab(0) = adresarvar & "\" & polepoleakt2(2)
                    souborrztab(1) = "ULOHA;TAB_ID;TAB_NM;ROZDIL_EX;ROZDILR;ROZDILXP;ROZDILXM"
                    souborrztab(2) = "C;C;C;C;C;N;N"
                    souborrztab(3) = "RZ_TAB"
                ElseIf InStr(polepoleakt, "FILE#@RZ_INF#", CompareMethod.Text) = 1 Then
                    souborrzinf(0) = adresarvar & "\" & polepoleakt2(2)
                    souborrzinf(1) = "ULOHA;ULOHA_ID;SESTAVENI;DATUM;STAV;TEXT1;TEXT2;TEXT3;TEXT4;TEXT5;TEXT6"
                    souborrzinf(2) = "C;C;C;C;C;C;C;C;C;C;C"
                    souborrzinf(3) = "RZ_INF"
                ElseIf InStr(polepoleakt, "FILE#@RZ_DAT#", CompareMethod.Text) = 1 Then
                    souborrzdatnm = adresarvar & "\" & polepoleakt2(2)
                    ' test na absenci hvězdy 
                    If InStr(souborrzdatnm, "*") = 0 Then
                        ' For example, a data file name RZ_DAT.txt becomes RZ_DAT*.txt: Replace
                        ' with a start position returns only the tail "*.txt", which is appended
                        ' to the part before the last dot. The star is later replaced for each
                        ' table.
                        souborrzdatnm = Mid(souborrzdatnm, 1, InStrRev(souborrzdatnm, ".") - 1) & Replace(souborrzdatnm, ".", "*.", InStrRev(souborrzdatnm, "."), 1)
                    End If
                End If
                ' Every FILE line, including those already matched above, also becomes one column
                ' of ulohasoubory with up to nine fields, and shorter lines leave the rest empty.
                ' Later code reads field 2 as the file name, field 3 as the header columns and
                ' field 6 as the table id.
                If InStr(polepoleakt, "FILE#", CompareMethod.Text) = 1 Then
                    polepoleakt2 = Split(polepoleakt, "#")
                    ReDim Preserve ulohasoubory(8, UBound(ulohasoubory, 2) + 1)
                    For i = 0 To 8
                        If i <= UBound(polepoleakt2) Then
                            ulohasoubory(i, UBound(ulohasoubory, 2)) = polepoleakt2(i)
                        End If
                    Next i
                ElseIf InStr(polepoleakt, "UI#", CompareMethod.Text) = 1 Then
                    ' UI lines go into the four-row poleakt2 table, which RZ mode filters by build
                    ' and sorts.
                    polepoleakt2 = Split(polepoleakt, "#")
                    ReDim Preserve poleakt2(3, UBound(poleakt2, 2) + 1)
                    For i = 0 To 3
                        If i <= UBound(polepoleakt2) Then
                            poleakt2(i, UBound(poleakt2, 2)) = polepoleakt2(i)
                        End If
                    Next i
                End If
            Loop
            FileClose(1)
        Else
            logtext = "Soubor " & souborcfg & " neexistuje !"
            GoTo Err_Handler
        End If

        ' názvy složek úloh 
        parpole2 = Dir(adresarvar, FileAttribute.Directory)
        parpole3 = Dir(adresarvar2, FileAttribute.Directory)

        ' kontrola přítomnosti info souboru hlavní úlohy 
        If Not File.Exists(souborinf) Then
            logtext = "Zadaná složka hlavní úlohy neobsahuje platnou úlohu (soubor " & souborinf & " neexistuje) !"
            GoTo Err_Handler
        End If

        ' Only COMPARE reads the two info files into infarr; DELETE and REMOVE skip this block.
        If poleupdate = "COMPARE" Then
            ' kontrola přítomnosti souboru inf2 (souborinf2)
            If Not File.Exists(souborinf2) Then
                logtext = "Zadaná složka k porovnání neobsahuje platnou úlohu (soubor " & souborinf2 & " neexistuje) !"
                GoTo Err_Handler
            End If
            ' testování přítomnosti adresáře pro tmp soubor
            If Not Directory.Exists(adresartmp) Then
                ' The temporary and user folders are created on demand before the copies are made.
                Directory.CreateDirectory(adresartmp)
            End If
            If Not Directory.Exists(adresarusr) Then
                Directory.CreateDirectory(adresarusr)
            End If
            Dim tmpinf1, tmpinf2 As Object
            tmpinf1 = adresartmp & "\inf1.tmp"
            tmpinf2 = adresartmp & "\inf2.tmp"
            ' Stale copies are removed first because File.Copy without the overwrite flag fails if
            ' the target exists. The info files are then read from these copies, which are deleted
            ' afterwards.
            If File.Exists(tmpinf1) Then File.Delete(tmpinf1)
            If File.Exists(tmpinf2) Then File.Delete(tmpinf2)
            File.Copy(souborinf, tmpinf1)
            File.Copy(souborinf2, tmpinf2)
            ' infarr has column 0 for the main task and column 1 for the compared task. Row 0
            ' holds the folder name, row 1 the index, and rows 2 to 11 the values of the keys
            ' ULOHA_ID through TEXT6 taken from "KEY#value" lines, with other keys ignored.
            ReDim infarr(11, 1)
            FileOpen(1, tmpinf1, OpenMode.Input)
            infarr(0, 0) = parpole2
            infarr(1, 0) = 0
            Do While Not EOF(1)
                polepoleakt2 = Split(LineInput(1), "#")
                If polepoleakt2(0) = "ULOHA_ID" Then
                    infarr(2, 0) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "SESTAVENI" Then
                    infarr(3, 0) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "DATUM" Then
                    infarr(4, 0) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "STAV" Then
                    infarr(5, 0) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "TEXT1" Then
                    infarr(6, 0) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "TEXT2" Then
                    infarr(7, 0) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "TEXT3" Then
                    infarr(8, 0) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "TEXT4" Then
                    infarr(9, 0) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "TEXT5" Then
                    infarr(10, 0) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "TEXT6" Then
                    infarr(11, 0) = polepoleakt2(1)
                End If
            Loop
            FileClose(1)
            FileOpen(1, tmpinf2, OpenMode.Input)
            infarr(0, 1) = parpole3
            infarr(1, 1) = 1
            Do While Not EOF(1)
                polepoleakt2 = Split(LineInput(1), "#")
                If polepoleakt2(0) = "ULOHA_ID" Then
                    infarr(2, 1) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "SESTAVENI" Then
                    infarr(3, 1) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "DATUM" Then
                    infarr(4, 1) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "STAV" Then
                    infarr(5, 1) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "TEXT1" Then
                    infarr(6, 1) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "TEXT2" Then
                    infarr(7, 1) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "TEXT3" Then
                    infarr(8, 1) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "TEXT4" Then
                    infarr(9, 1) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "TEXT5" Then
                    infarr(10, 1) = polepoleakt2(1)
                ElseIf polepoleakt2(0) = "TEXT6" Then
                    infarr(11, 1) = polepoleakt2(1)
                End If
            Loop
            FileClose(1)
            File.Delete(tmpinf1)
            File.Delete(tmpinf2)
            ' Tasks can be compared only when SESTAVENI (row 3) and STAV (row 5) match. The first
            ' mismatch found is reported with both values.
            If infarr(3, 0) <> infarr(3, 1) Then
                logtext = "Úlohy " & parpole2 & " a " & parpole3 & " nelze porovnat, protože nejsou stejného typu (" & infarr(3, 0) & "<>" & infarr(3, 1) & ") !"
                GoTo Err_Handler
            ElseIf infarr(5, 0) <> infarr(5, 1) Then
                logtext = "Úlohy " & parpole2 & " a " & parpole3 & " nelze porovnat, protože nejsou ve stejném stupni řešení (" & infarr(5, 0) & "<>" & infarr(5, 1) & ") !"
                GoTo Err_Handler
            End If
        End If

        ' The build and stage of the main task feed the STD protocol header and the UI-row filter
        ' in RZ mode.
        sestaveni = infarr(3, 0)
        stavreseni = infarr(5, 0)

        ' definice oddělovače 
        If UCase(odd) = "TAB" Then odd = ControlChars.Tab


        ' zalogování výsledku parametrů modulu 
        If ukoncit Then GoTo Err_Handler
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "zápis do log souboru", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "verze: " & prgfullname & " " & prgverze, ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))

        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "začátek zpracování", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "data: " & adresarvar, ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))

        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "aktivace uživatelského rozhraní                : " & polepom, ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "aktivace zámku aplikace během výpočtu          : " & paramlock, ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "složka úlohy s daty k porovnání                : " & adresarvar2, ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "parametr typu výpočtu                          : " & Parametry(5), ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "parametr způsobu zpracování                    : " & Parametry(6), ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "seznam tabulek pro zpracování                  : " & Parametry(7), ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))

        ' sestavení pole souborů
        k = -1
        ' ALL expands to the table id of each FILE entry whose file exists in the main folder and
        ' whose name contains .txt. If none qualifies, the list stays as the single item ALL.
        If Tabulky(0) = "ALL" Then
            For i = 0 To UBound(ulohasoubory, 2)
                stromek = adresarvar & "\" & ulohasoubory(2, i)
                If File.Exists(CStr(stromek)) And InStr(CStr(stromek), ".txt", CompareMethod.Text) > 0 Then
                    k = k + 1
                    ReDim Preserve Tabulky(k)
                    Tabulky(k) = ulohasoubory(6, i)
                End If
            Next i
        End If

        ' Each entry may carry parameters after @. For example, "TAB1@a+b" gives table TAB1 and
        ' parameter text "a+b", which is later split on + into a and b; an entry without @ gets an
        ' empty text.
        ReDim tabulkypar(UBound(Tabulky))
        ' sestavení pole názvů tabulek a jejich parametrů 
        For i = 0 To UBound(Tabulky)
            polepoleakt2 = Split(Tabulky(i), "@")
            Tabulky(i) = polepoleakt2(0)
            If UBound(polepoleakt2) > 0 Then
                tabulkypar(i) = polepoleakt2(1)
            Else
                tabulkypar(i) = ""
            End If
        Next

        ' pokud jde o režim standard 
        If subparam = "STD" Then

            ' pokud jde o porovnávání v rámci programu 
            If poleupdate = "COMPARE" Then

                ' otvírání a zapisování výstupu STD 
                logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 30 / 100, "založení souboru pro výsledky porovnávání", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))

                ' The protocol file is opened as file 1 and stays open through the whole table
                ' loop, including each porovnatSoubory call. It is closed only after the footer is
                ' written.
                FileOpen(1, CStr(souborcomp), OpenMode.Output)
                PrintLine(1, "Výsledky porovnání úloh")
                PrintLine(1, "Režim            : " & sestaveni)
                PrintLine(1, "Stav řešení úloh : " & stavreseni)
                PrintLine(1, "Datum porovnání  : " & Now)
                PrintLine(1, "Úloha 1          : " & adresarvar)
                PrintLine(1, "Úloha 2          : " & adresarvar2)

                ' jednotlivé vyhodnocování 
                For i = 0 To UBound(Tabulky)
                    ' Progress runs up to 99. With four tables it gives 25.5, 50, 74.5 and 99.
                    PrgProc = 1 + (((i + 1) / (UBound(Tabulky) + 1)) * 98)
                    ' zalogování výsledku parametrů modulu 
                    logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, PrgProc, "porovnávání " & Tabulky(i), ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
                    parbeh = Split(tabulkypar(i), "+")
                    ' The STD call passes no register context: index -1, empty task names and no
                    ' prior lines.
                    porovnatSoubory(adresarvar, adresarvar2, Tabulky(i), poleakt, True, "STD", -1, "", "", Nothing, parbeh)
                Next
                PrintLine(1, "")
                PrintLine(1, "Konec protokolu o porovnání úloh.")
                FileClose(1)
                ' The finished protocol is opened in Notepad only in UI mode Y.
                If File.Exists(CStr(souborcomp)) And polepom = "Y" Then
                    Shell("notepad """ & souborcomp & """", AppWinStyle.NormalFocus)
                End If


            ElseIf poleupdate = "DELETE" Then
                ' In STD mode DELETE removes only the protocol file.
                If File.Exists(CStr(souborcomp)) Then File.Delete(CStr(souborcomp))

            End If

            ' pokud jde o režim registru změn 
        ElseIf subparam = "RZ" Then

            If ukoncit Then GoTo Err_Handler
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 30 / 100, "porovnání úloh", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            ' Keeps the UI rows whose column 1 equals the build of the main task, then orders them
            ' on column 2.
            poleakt2 = DLLTOOLS.ClassArrays.filtrovatPole2d(poleakt2, "1", CStr(sestaveni), LblUkN)
            poleakt2 = DLLTOOLS.ClassArrays.raditPole2d(poleakt2, "2", "C", "A", LblUkN)

            ' These totals fill the compared-task row of RZ_ULO. PocUplneNovych is a 0/1 flag, not
            ' a count.
            PocUplneNovych = 0
            SumRozdR = 0
            SumRozdX = 0
            SumRozdXR = 0
            ReDim iniradek(UBound(Tabulky))
            For i = 0 To UBound(iniradek)
                ' For example, with RZ_DAT*.txt and table TAB_A, the data file becomes
                ' RZ_DATtaba.txt in the main folder.
                iniradek(i) = Replace(souborrzdatnm, "*", LCase(Replace(Tabulky(i), "_", "")))
            Next

            ' pole souhrnu tabulek 
            ReDim tabarr(6, UBound(Tabulky))

            ' kontrola souborů registru změn 
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 50 / 100, "kontrola souborů registru změn", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            ' The branches are tested in order. REMOVE on a missing register is an error. A
            ' missing register or DELETE wipes all register files: DELETE stops after the wipe,
            ' while COMPARE continues and builds a new register. REMOVE then works on an existing
            ' register, and the final branch validates an existing register before COMPARE.
            If Not File.Exists(CStr(souborrzulo(0))) And poleupdate = "REMOVE" And subparam <> "STD" Then
                ' REMOVE nelze provést, pokud registr změn ještě nebyl založen
                logtext = "Registr změn nebyl pro úlohu " & parpole2 & " dosud založen." & Chr(10) & "Aby bylo možné z registru změn odebrat porovnávanou úlohu, je třeba ji nejprve do registru přidat."
                GoTo Err_Handler
            ElseIf Not File.Exists(CStr(souborrzulo(0))) Or poleupdate = "DELETE" Or (poleupdate = "REMOVE" And subparam = "STD") Then

                ' odstranění souborů registru změn
                logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 50 / 100, "odstranění souborů registru změn", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
                ' Each file is deleted only if present, so a partly built register is cleared
                ' without errors.
                If File.Exists(CStr(souborrzulo(0))) Then File.Delete(CStr(souborrzulo(0)))
                If File.Exists(CStr(souborrzinf(0))) Then File.Delete(CStr(souborrzinf(0)))
                If File.Exists(CStr(souborrztab(0))) Then File.Delete(CStr(souborrztab(0)))
                For i = 0 To UBound(iniradek)
                    If File.Exists(CStr(iniradek(i))) Then File.Delete(CStr(iniradek(i)))
                Next
                If poleupdate = "DELETE" Then
                    GoTo Err_Handler_ControlledExit
                End If
            ElseIf poleupdate = "REMOVE" Then
                ' odstranění úlohy z registru změn 
                logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 50 / 100, "odstranění úlohy z registru změn", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
                FrmSelect.LBoxUlo.Items.Clear()
                ReDim poleulohy(-1, -1)
                ' An empty array from nacistSoubor is treated as a failed load.
                poleulohy = DLLTOOLS.ClassIO.nacistSoubor(CStr(souborrzulo(0)), CStr(souborrzulo(1)), CStr(souborrzulo(2)), CStr(odd), -1, LblUkN)
                If UBound(poleulohy) = -1 Then
                    logtext = "Chyba při načítání souboru porovnání úloh (" & souborrzulo(3) & ") !" & Chr(10) & souborrzulo(0)
                    GoTo Err_Handler
                End If
                For i = 0 To UBound(poleulohy, 2)
                    If poleulohy(0, i) = parpole2 Then
                        ' The main task is listed with asterisks, and choosing it or any item
                        ' containing a star is refused below.
                        FrmSelect.LBoxUlo.Items.Add("* " & poleulohy(0, i) & ": hlavní úloha - nelze odstranit *")
                    Else
                        FrmSelect.LBoxUlo.Items.Add(poleulohy(0, i))
                    End If
                    ' Index 1 is preselected once the list has a second row.
                    If i = 1 Then FrmSelect.LBoxUlo.SelectedIndex = i
                Next
                ReDim poleulohy(-1, -1)
                FrmSelect.ShowDialog()
                ulohapom = FrmSelect.LBoxUlo.SelectedItem

                ' SelectedItem is Nothing when the dialog closes without a choice, which is
                ' treated as a cancel rather than an error.
                If ulohapom = Nothing Then
                    ' uživatel stornoval výběr
                    logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 50 / 100, "odstranění úlohy stornováno", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
                    GoTo Err_Handler_ControlledExit
                ElseIf ulohapom = parpole2 Or InStr(ulohapom, "*") > 0 Then
                    logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 50 / 100, "hlavní úlohu nelze z registru změn odstranit", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
                    GoTo Err_Handler
                Else
                    logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 100 / 100, "odstranění dat úlohy " & ulohapom, ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
                    ' odstranění dat z tabulky RZ_ulo 
                    logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 200 / 100, "odstranění dat z tabulky RZ_ULO", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
                    ' The same removal runs on the three register files and then on every table
                    ' data file. The table id is passed only for the data files.
                    ulohaRemove(souborrzulo(0), ulohapom, parpole2, Nothing)

                    ' odstranění dat z tabulky RZ_inf 
                    logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 300 / 100, "odstranění dat z tabulky RZ_INF", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
                    ulohaRemove(souborrzinf(0), ulohapom, parpole2, Nothing)

                    ' odstranění dat z tabulky RZ_tab 
                    logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 400 / 100, "odstranění dat z tabulky RZ_TAB", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
                    ulohaRemove(souborrztab(0), ulohapom, parpole2, Nothing)

                    For i = 0 To UBound(iniradek)
                        ' Progress spans 5 to 95 over the data files. With two tables it gives 50
                        ' and 95.
                        poleproupd = 5 + ((i + 1) / (UBound(iniradek) + 1)) * 90
                        ' odstranění dat z datové tabulky
                        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, poleproupd, "odstranění dat z tabulky " & Tabulky(i), ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
                        ulohaRemove(iniradek(i), ulohapom, parpole2, Tabulky(i))
                    Next
                    GoTo Err_Handler_ControlledExit
                End If
            Else
                ' kontrola obsahu registru změn
                logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 50 / 100, "kontrola obsahu registru změn", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
                ReDim poleradek(-1, -1)
                poleradek = DLLTOOLS.ClassIO.nacistSoubor(CStr(souborrzulo(0)), CStr(souborrzulo(1)), CStr(souborrzulo(2)), CStr(odd), -1, LblUkN)
                If UBound(poleradek) = -1 Then
                    logtext = "Chyba při pokusu o porovnání úloh (" & souborrzulo(3) & ") !" & Chr(10) & souborrzulo(0)
                    GoTo Err_Handler
                End If
                For i = 0 To UBound(poleradek, 2)
                    ' The row of type 0 is the main task. If its name differs from the current
                    ' folder name, the folder was renamed. A row already named like the compared
                    ' task must be removed with REMOVE before that task is compared again.
                    If poleradek(0, i) <> parpole2 And poleradek(1, i) = 0 Then
                        logtext = "Neshoda označení hlavní úlohy." & Chr(10) & "Hlavní úlohu je nutné přejmenovat zpět na " & poleradek(0, i) & Chr(10) & "jinak je nezbytné registr změn odstranit a znovu založit."
                        GoTo Err_Handler
                    ElseIf poleradek(0, i) = parpole3 Then
                        logtext = "Úloha " & parpole3 & " již byla porovnána a zapsána do registru změn." & Chr(10) & "Je-li potřeba provést porovnání a zápis do registru změn znovu, je třeba tuto úlohu nejdříve z registru změn odstranit."
                        GoTo Err_Handler
                    End If
                Next
                ReDim poleradek(-1, -1)

            End If

            ' založení informací o běhu v registru 
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 70 / 100, "záznam informací o úloze", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))

            ' The main-task info row is written only when RZ_INF is created, so it appears once,
            ' as the first data row. Each comparison then appends one row for the compared task:
            ' the folder name followed by infarr rows 2 to 11, matching the eleven header columns.
            If Not File.Exists(CStr(souborrzinf(0))) Then
                DLLTOOLS.ClassIO.zapsatHlavicku(CStr(souborrzinf(0)), odd, CStr(souborrzinf(1)))
                FileOpen(1, CStr(souborrzinf(0)), OpenMode.Append)
                ' záznam hlavní úlohy 
                polepoleakt = parpole2
                For i = 2 To 11
                    polepoleakt = polepoleakt & odd & infarr(i, 0)
                Next
                PrintLine(1, polepoleakt)
                FileClose(1)
            End If
            ' záznam porovnávané úlohy
            FileOpen(1, CStr(souborrzinf(0)), OpenMode.Append)
            polepoleakt = parpole3
            For i = 2 To 11
                polepoleakt = polepoleakt & odd & infarr(i, 1)
            Next
            PrintLine(1, polepoleakt)
            FileClose(1)

            ' jednotlivé vyhodnocování  
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 80 / 100, "porovnání dat", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            For i = 0 To UBound(Tabulky)
                PrgProc = 1 + (((i + 1) / (UBound(Tabulky) + 1)) * 95)
                ' zalogování výsledku parametrů modulu 
                logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, PrgProc, "porovnání " & Tabulky(i), ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))

                ' Column i of tabarr becomes one RZ_TAB row: the compared folder name followed by
                ' six fields cleared here. After an "OK" result, rows 3 to 6 are read as the
                ' new-data flag and the difference counts.
                tabarr(0, i) = parpole3
                tabarr(1, i) = ""
                tabarr(2, i) = ""
                tabarr(3, i) = ""
                tabarr(4, i) = ""
                tabarr(5, i) = ""
                tabarr(6, i) = ""

                ' test a generování hlavičky pro soubor 
                For j = 0 To UBound(ulohasoubory, 2)
                    If ulohasoubory(6, j) = Tabulky(i) Then
                        If Not File.Exists(CStr(iniradek(i))) Then
                            DLLTOOLS.ClassIO.zapsatHlavicku(CStr(iniradek(i)), odd, "ULOHA" & odd & "ROZDIL_TYP" & odd & ulohasoubory(3, j))
                        End If
                    End If
                Next
                ' načtení cílového souboru pro minulé záznamy 
                radkyminule = {}
                FileOpen(1, CStr(iniradek(i)), OpenMode.Input)
                LineInput(1)
                Do While Not EOF(1)
                    radekdata = LineInput(1)
                    radekarr = Split(CStr(radekdata), CStr(odd))
                    ' test pro doplnění pole
                    If radekarr(0) = parpole2 Then
                        ReDim Preserve radkyminule(UBound(radkyminule) + 1)
                        radkyminule(UBound(radkyminule)) = radekdata
                    End If
                Loop
                FileClose(1)

                ' změna relevantních údajů v registru změn 
                parbeh = Split(CStr(tabulkypar(i)), "+")
                FileOpen(1, CStr(iniradek(i)), OpenMode.Append)
                ' The table's data file is open as file 1 in Append mode while porovnatSoubory
                ' runs with register index i, both folder names and the prior main-task lines.
                polepoleakt = porovnatSoubory(adresarvar, adresarvar2, Tabulky(i), -1, True, "RZ", i, parpole2, parpole3, radkyminule, parbeh)
                FileClose(1)
                If polepoleakt = "OK" Then
                    ' Only an "OK" result adds to the totals. For example, two tables with ROZDILR
                    ' 3 and 4 give SumRozdR 7, and a value of 1 in row 3 for any table sets the
                    ' flag.
                    If tabarr(3, i) = 1 Then PocUplneNovych = 1
                    SumRozdR = SumRozdR + tabarr(4, i)
                    SumRozdX = SumRozdX + tabarr(5, i)
                    SumRozdXR = SumRozdXR + tabarr(6, i)
                End If
            Next i

            ' zapsání souhrnu relevance tabulek
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 95, "zápis souhrnu tabulek", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            ' The header is written only for a new file. zapsatSoubor then appends every column of
            ' tabarr as one row.
            If Not File.Exists(CStr(souborrztab(0))) Then
                DLLTOOLS.ClassIO.zapsatHlavicku(CStr(souborrztab(0)), odd, CStr(souborrztab(1)))
            End If
            DLLTOOLS.ClassIO.zapsatSoubor(tabarr, CStr(souborrztab(0)), True, CStr(odd), "ALL", "", LblUkN)

            ' zapsání souhrnu úloh
            ReDim poleradek2(-1, -1)
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 97, "zápis souhrnu úloh", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            ' A new RZ_ULO starts with the main-task row of type 0 and empty counts. Each
            ' comparison appends a type 1 row with the totals and machine:path, giving eight
            ' fields that match the header.
            If Not File.Exists(CStr(souborrzulo(0))) Then
                DLLTOOLS.ClassIO.zapsatHlavicku(CStr(souborrzulo(0)), odd, CStr(souborrzulo(1)))
                ' zápis řádku main úloha
                FileOpen(1, CStr(souborrzulo(0)), OpenMode.Append)
                PrintLine(1, parpole2 & odd & "0" & odd & Now & odd & "" & odd & "" & odd & "" & odd & "" & odd & Environment.MachineName & ": " & adresarvar)
                FileClose(1)
            End If
            ' zápis řádku porovnávaná úloha
            FileOpen(1, CStr(souborrzulo(0)), OpenMode.Append)
            PrintLine(1, parpole3 & odd & "1" & odd & Now & odd & PocUplneNovych & odd & SumRozdR & odd & SumRozdX & odd & SumRozdXR & odd & Environment.MachineName & ": " & adresarvar2)
            FileClose(1)

        End If
' This label is reached on success and on deliberate stops: browse cancel, DELETE finished, and
' REMOVE finished or cancelled. When ukoncit is True the empty branch falls through into
' Err_Handler.
Err_Handler_ControlledExit:

        If ukoncit Then
        Else
            LblUkN.Text = ""
            If varovani = False Then
                logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 100, "konec zpracování", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            Else
                logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 100, "konec zpracování (zpracování probělo s varovnými zprávami)", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            End If
            ' uzavření souborů
            FileClose()

            ' kontrola a mazání err souboru 
            If File.Exists(CStr(souborerr)) Then File.Delete(CStr(souborerr))

            Cursor = Cursors.Default
            ' Vyvolání message boxu - zpracováno OK 
            If polepom = "Y" And varovani = False Then
                DLLTOOLS.FrmMsgBox.zprava(Text, "Zpracování bylo dokončeno.", False, False, "OK")
                GoTo LabNacitatparametry
            ElseIf polepom = "Y" Then
                DLLTOOLS.FrmMsgBox.zprava(Text, "Zpracování bylo dokončeno s varovnými zprávami." & vbCrLf & "Detaily naleznete v souboru protokolu o řešení úlohy.", False, False, "EXCLAMATION")
                GoTo LabNacitatparametry
            ElseIf varovani = True And soubormsg <> "" Then
                File.WriteAllText(CStr(soubormsg), CStr(prgfullname))
            End If
            Exit Sub

        End If

        ' Ošetření chyby 
Err_Handler:
        ' Resume Next lets the cleanup steps continue past their own errors instead of stopping
        ' the handler.
        On Error Resume Next

        FileClose()
        ' The err file receives the program name whenever its path was read from cfg.
        If souborerr <> "" Then File.WriteAllText(CStr(souborerr), CStr(prgfullname))

        If ukoncit = True Then
            logtext = "ukončení výpočtu na žádost uživatele"
        End If

        DLLTOOLS.ClassProgress.zpracProgress(startproc, 100, "výpočet skončil chybou (" & logtext & ")", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))

        ' The error text is shown only in UI mode Y. In other modes it goes only to the progress
        ' log.
        If polepom = "Y" Then DLLTOOLS.FrmMsgBox.zprava(Text, "Chyba: " & Chr(13) & Chr(10) & logtext, False, False, "CRITICAL")

        Cursor = Cursors.Default
        LblUk.Text = "Postup zpracování..."
        If nacitatparametry = True Then
            ukoncit = False
            Enabled = True
            ' On Error GoTo -1 clears the error being handled. Without it, the re-armed handler
            ' would not catch errors in the next dialog round, because VB ignores new handlers
            ' while one is active.
            On Error GoTo -1
            On Error GoTo Err_Handler
            GoTo LabNacitatparametry
        End If

    End Sub

End Class
