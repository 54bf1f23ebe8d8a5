' Handles the user settings file, help and documentation requests, and the starting of external
' programs: editors, computation modules and viewers. editor and provedeniVypoctu both split
' ";"-separated configuration entries. They turn each entry into a program path with runString and
' arguments with paramString, then run it through spustitAplikaci. Entries starting with "DAT" go
' to napoveda instead, which sets the vm* variables before calling vypisDatovehoModelu. The code
' shares adresarexe, adresarvar, FrmMain and the marker files souborerr and soubormsg, which the
' computation modules use to report errors and warnings.
Imports DLLTOOLS

Partial Module ModulePublic

      '
      'Zápis hodnoty parametru uživatelského nastavení do konfigurace
      '
      Public Sub konfiguraceUiCfgModifikovat(ByVal parametr, ByVal hodnota)
            ' Any failure, such as a missing or locked file, ends the sub silently and leaves the
            ' file unchanged.
            On Error GoTo err_

            Dim f() As String
            Dim lnr
            Dim chk

            f = System.IO.File.ReadAllLines(souboruicfg)

            chk = False
            ' Only the first line that starts with the parameter name followed by "#" is
            ' rewritten, ignoring case, and later duplicates stay as they are. For parametr
            ' "Font", the line "font#10" matches and becomes "Font#" plus the new value.
            For lnr = 0 To UBound(f)
                  If InStr(f(lnr), parametr & "#", CompareMethod.Text) = 1 Then
                        f(lnr) = parametr & "#" & hodnota
                        chk = True
                        Exit For
                  End If
            Next lnr

            ' When no line matched, the pair is appended as a new last line. This includes an
            ' empty file, where UBound is -1 and the loop never runs.
            If chk = False Then
                  ReDim Preserve f(UBound(f) + 1)
                  f(UBound(f)) = parametr & "#" & hodnota
            End If

            ' The whole file is rewritten, keeping the order of all other lines.
            IO.File.WriteAllLines(souboruicfg, f)

err_:
      End Sub
      'Zabezpečí zobrazení nebo skrytí objektů (popisek/textbox) dle obsahu 'popis' (neprázdný string -> zobrazí objekty, prázdný string -> skryje objekty
      '
      Public Function zobrazeniPrvku(ByRef prvekLbl As Object, ByVal prvekTxt As Object, ByVal popis As String)
            prvekLbl.Text = popis
            If popis = "" Then
                  prvekLbl.Visible = False
                  prvekTxt.Visible = False
                  zobrazeniPrvku = False
            Else
                  prvekLbl.Visible = True
                  prvekTxt.Visible = True
                  zobrazeniPrvku = True
            End If

      End Function

      '
      'Nápověda
      '
      Public Sub napoveda(ByVal typ)
            ' Errors in any branch are skipped, so a failing viewer or process start shows no
            ' message.
            On Error Resume Next

            If typ = "ABOUT" Then
                  FrmSplash.Show()
                  FrmSplash.Refresh()
                  Exit Sub
            ElseIf typ = "STARTDLG" Then
                  FrmUvod.Show()
                  FrmUvod.Refresh()
                  Exit Sub
            End If

            Dim napSoubor

            ' A "DM" prefix passes the rest of the string as the model type, so "DMX" sets vmTYP
            ' to "X". The flags must be set before vypisDatovehoModelu reads them.
            If Mid(typ, 1, 2) = "DM" Then
                  vmTYP = Mid(typ, 3)
                  vmFILTRSESTAVENI = True
                  vmVSECHNYTABULKY = False
                  vmSKRYTPOZADI = False
                  vypisDatovehoModelu()
                  Exit Sub
            ElseIf Mid(typ, 1, 3) = "DAT" Then
                  vmTYP = "D"
                  vmFILTRSESTAVENI = True
                  vmVSECHNYTABULKY = False
                  vmSKRYTPOZADI = False
                  vmTABLE = Mid(typ, 5)
                  vypisDatovehoModelu()
                  Exit Sub
            ElseIf LCase(Mid(typ, 1, 7)) = "http://" Or LCase(Mid(typ, 1, 8)) = "https://" Then
                  Process.Start(typ, 1)
            ElseIf LCase(Mid(typ, 1, 7)) = "mailto:" Then
                  Process.Start(typ, 1)
            Else

                  ' Anything else is a file name relative to the program directory. PDFs open in
                  ' the built-in viewer, other existing files start as a centred program, and a
                  ' missing file gives an error message.
                  napSoubor = adresarexe & "\" & typ

                  If System.IO.File.Exists(napSoubor) And LCase(System.IO.Path.GetExtension(napSoubor)) = ".pdf" Then
                        FrmFileView.fileView("Nápověda/dokumentace", napSoubor, False, FrmMain)

                  ElseIf System.IO.File.Exists(napSoubor) Then
                        spustitAplikaci(napSoubor, "", False, False, True)
                  Else
                        FrmMsgBox.zprava(FrmMain.Text, "Soubor nápovědy """ & napSoubor & """ nebyl nalezen !", False, False, "CRITICAL")
                  End If
            End If

            Exit Sub

      End Sub
      '
      'Spuštění aplikace
      '
      Public Sub spustitAplikaci(ByVal program As String, ByVal parametry As String, ByVal minimalizovatui As Boolean, ByVal cekat As Boolean, ByVal nastavenipozice As Boolean)
            ' Mono splits the arguments as a POSIX shell does, where "\" escapes the next character;
            ' doubled, the task paths reach the program as they are.
            If System.IO.Path.DirectorySeparatorChar = "/" Then parametry = Replace(parametry, "\", "\\")
            ' Process.Start gives Nothing when no new process is started, and the positioning and
            ' waiting below are then skipped.
            Dim proces As Process = System.Diagnostics.Process.Start(program, parametry)

            'Nastavení pozice ot okna streantího poocesu ve vztahu k poloze hlavního okna
            If nastavenipozice = True And proces IsNot Nothing And FrmMain.WindowState <> FormWindowState.Minimized Then
                  ' The main window handle is only usable once the new process waits for input, so
                  ' the rectangle is read after this.
                  proces.WaitForInputIdle()                                                         'Nutná prodleva
                  Dim struct As New RECT
                  Dim chk As Object

                  chk = GetWindowRect(proces.MainWindowHandle, struct)
                  If chk = True Then
                        Dim x, y, w, h
                        ' The child window keeps its size and is centred on the main window. With
                        ' main Left 100 and Width 800 and a child width of 400, x = 100 + 400 -
                        ' 200 = 300.
                        w = struct.Right - struct.Left
                        h = struct.Bottom - struct.Top
                        y = FrmMain.Top + FrmMain.Height / 2 - h / 2
                        x = FrmMain.Left + FrmMain.Width / 2 - w / 2
                        ' Only the top edge is clamped, so the title bar stays on the screen; x
                        ' may still become negative.
                        If y < 1 Then y = 1
                        SetWindowPos(proces.MainWindowHandle, 0, x, y, w, h, 0)
                  End If
            End If

            'Minimalizace hlavního okna
            Dim wts
            If minimalizovatui = True Then
                  ' The previous window state is kept so it can be restored after the launched
                  ' program ends.
                  wts = FrmMain.WindowState
                  FrmMain.WindowState = FormWindowState.Minimized
                  FrmMain.ShowInTaskbar = False
            End If

            'Čekat na ukončení aplikace
            If cekat = True And proces IsNot Nothing Then
                  ' Blocks the UI thread until the program exits.
                  proces.WaitForExit()
            End If

            ' Without waiting, the main window is restored right after the start, so minimising
            ' only has a visible effect together with cekat.
            If minimalizovatui = True Then
                  FrmMain.ShowInTaskbar = True
                  FrmMain.WindowState = wts
            End If
      End Sub
      '
      'Spuštění editoru
      '
      Public Sub editor(ByVal editor, ByVal stavulohy)
            Dim ridx
            Dim program

            On Error GoTo err_

            ' Both lists are matched by index: entry i of stavulohy is the task state for which
            ' editor entry i applies.
            Dim pstr: pstr = Split(editor, ";")                               'Obsah konfigurace editoru
            Dim stav: stav = Split(stavulohy, ";")                            'Obsah konfigurace stavů řešení úloh

            Dim param


            'Výpočet polohy nového okna
            Dim x, y
            ' The centre of the main window, rounded to a whole number by the "#" format, is
            ' passed to paramString as the position for the new window.
            x = Format(FrmMain.Left + (FrmMain.Width / 2), "#")
            y = Format(FrmMain.Top + FrmMain.Height / 2, "#")

            'Zjištění monitoru příslušejícího oknu (určuje omezení okna v rozměru monitoru na, ve kterém je otevřeno)
            Dim screen

            screen = Windows.Forms.Screen.FromControl(FrmMain)                   'pro režim více monitorů

            For ridx = 0 To UBound(pstr)

                  ' The first entry whose state is empty (any state) or equals the current task
                  ' state in TxtUlohaStav.Tag is chosen. If stavulohy has fewer entries than
                  ' editor, indexing past its end jumps to the error handler.
                  If stav(ridx) = "" Or stav(ridx) = FrmMain.TxtUlohaStav.Tag Then
                        'Příprava parametrů pro spuštění aplikace/editoru/prohlížeče
                        program = runString(pstr(ridx))
                        ' runString and paramString return "ERR" on failure, and that becomes the
                        ' launch error message.
                        If program = "ERR" Then GoTo err_
                        param = paramString(pstr(ridx), "", "", x, y, screen)
                        If param = "ERR" Then GoTo err_
                        Exit For
                  End If

            Next ridx

            log("", True, True, "Spuštění editoru: " & program & " " & param)

            ' When no entry matched, program is still Empty, which compares equal to "" and leads
            ' to the "no editor defined" branch.
            If program <> "" Then
                  ' A "DAT" entry opens the data model listing instead of an external program.
                  If Mid(program, 1, 3) = "DAT" Then
                        napoveda(program)
                  Else
                        ' The main window is minimised and the call waits until the editor closes,
                        ' so the checks below run after editing.
                        spustitAplikaci(program, param, True, True, True)

                        'Kontrola, zda nebyl vygenerován protokol kontroly dat
                        Dim pth
                        ' Only an editor entry naming vhbeditor.exe with mode=check is expected to
                        ' leave kontrola.log in the program directory.
                        If InStr(editor, "vhbeditor.exe", CompareMethod.Text) > 0 And InStr(editor, "mode=check", CompareMethod.Text) > 0 Then
                              pth = adresarexe & "\kontrola.log"
                              If System.IO.File.Exists(pth) Then
                                    log("", True, False, "Byl vygenerován protokol o kontrole dat.")
                                    FrmFileView.fileView("Protokol o kontrole dat", souborchk, True, FrmMain)
                              Else
                                    log("", True, False, "Pokus o zápis souboru protokolu kontroly dat skončil chybou.")
                                    FrmMsgBox.zprava(FrmMain.Text, "Soubor výsledků kontroly nebylo možné zapsat !", 0, False, "CRITICAL")
                              End If
                        End If
                  End If

                  log("", True, False, "Ukončení editoru.")
            Else
                  log("", True, False, "Editor nebylo možné spustit, protože pro daný stav řešení úlohy není žádný editor definován.")
                  FrmMsgBox.zprava(FrmMain.Text, "Editor/aplikaci nelze spustit!" & vbCrLf & "Pro daný stav řešení úlohy není definován žádný editor/aplikace.", 0, False, "CRITICAL")
            End If

            'Vysvícení vybraného řádku variant (po návratu z editace)
            If FrmMain.LstVarianta.SelectedItems.Count > 0 Then
                  FrmMain.LstVarianta.SelectedItems(0).EnsureVisible()
                  FrmMain.LstVarianta.Focus()
            End If

            Exit Sub

            err_:
            FrmMsgBox.zprava(FrmMain.Text, "Chyba při pokusu o spuštění editoru " & program & " !", 0, False, "CRITICAL")
      End Sub
      '
      'Spuštění výpočtu - zajištění převolání výpočetních modulů
      '
      Public Function provedeniVypoctu(ByVal spustit, ByVal kodstavu, ByVal idxulohy, ByVal pocetuloh, ByVal polohax, ByVal polohay, ByVal screen) As String
            Dim ridx                                            'index řádku
            Dim cas
            Dim casl
            Dim casz
            Dim cmd
            Dim pstr                                            'Obsah konfigurace spouštěných aplikací
            Dim cmdstr
            Dim wts
            wts = FrmMain.WindowState

            On Error GoTo err_

            ' Marker files from an earlier run are removed first, so finding them later means a
            ' module of this run wrote them.
            If System.IO.File.Exists(souborerr) Then System.IO.File.Delete(souborerr)
            If System.IO.File.Exists(soubormsg) Then System.IO.File.Delete(soubormsg)

            pstr = Split(spustit, ";")

            infoUlozit(True, adresarvar & "\" & fsouborinfo, True, False, "", "", "", "", "", "", "", "", "")


            log("", True, True, "Začátek zpracování...")
            FrmMain.Refresh()

            'Nestavení zpracování
            zmenyinfo = True
            FrmMain.TxtUlohaDatum.Text = Format(Now, "dd.MM.yyyy HH:mm:ss")
            ' The task is marked as failed and saved before any module runs. Only a completed loop
            ' replaces that state with kodstavu, so an interrupted run stays marked as failed.
            ulohaStav("ERR")

            infoUlozit(True, adresarvar & "\" & fsouborinfo, False, False, "", "", "", "", "", "", "", "", "")

            'Spuštení relních modulů
            casz = Now()

            For ridx = 0 To UBound(pstr)

                  'Počítání času a zobrazení odhadu do konce výpočtu
                  cas = ((idxulohy * (UBound(pstr) + 1) + (ridx + 1)) & "/" & (UBound(pstr) + 1) * pocetuloh)
                  If ridx = 0 Then
                        casl = 0
                  Else
                        ' Seconds elapsed since the loop started; the first module gets 0.
                        casl = DateDiff(DateInterval.Second, casz, Now())
                  End If

                  'Vytvoření příkazov řádky
                  cmdstr = runString(pstr(ridx))
                  If cmdstr = "ERR" Then GoTo err_
                  cmd = paramString(pstr(ridx), cas, casl, polohax, polohay, screen)
                  If cmd = "ERR" Then GoTo err_

                  log("", True, False, "Spuštění modulu:  " & pstr(ridx))

                  'Ellenőrzés, hogy létezik-e a spustit modul
                  If System.IO.File.Exists(Replace(cmdstr, """", "")) = False Then
                        log("", True, False, "Chyba! (Spouštěný modul nebyl nalezen: " & cmdstr & ")")
                        GoTo err_
                  Else
                        log("", True, False, "Data:             " & adresarvar)
                        FrmMain.Refresh()
                        'Spuštění modulu, a čekat, hogy vissza térjen a vezérlés
                        spustitAplikaci(cmdstr, cmd, False, True, False)
                        If System.IO.File.Exists(souborerr) Then GoTo err_

                  End If

                  log("", True, False, "Ukončení modulu:  " & pstr(ridx))

            Next ridx

            'Nastavení zpracování - konec
            zmenyinfo = True
            FrmMain.TxtUlohaDatum.Text = Format(Now, "dd.MM.yyyy HH:mm:ss")
            ulohaStav(kodstavu)

            infoUlozit(True, adresarvar & "\" & fsouborinfo, False, False, "", "", "", "", "", "", "", "", "")

            'Kontrola varovných zpráv z průběhu zpracování
            If System.IO.File.Exists(soubormsg) Then
                  log("", True, False, "Konec zpracování (zpracování proběhlo s varovnými zprávami).")
                  System.IO.File.Delete(soubormsg)
                  provedeniVypoctu = "OKMSG"
                  Exit Function
            End If

            log("", True, False, "Konec zpracování.")
            provedeniVypoctu = "OK"
            Exit Function

            err_:
            ' Cleanup must not fail itself, so errors are ignored from here on. The window state
            ' saved at the start is restored.
            On Error Resume Next
            FrmMain.ShowInTaskbar = True
            FrmMain.WindowState = wts
            If System.IO.File.Exists(souborerr) Then System.IO.File.Delete(souborerr)
            ' FileClose without arguments closes every file opened with the VB FileOpen functions.
            FileClose()
            log("", True, False, "Zpracování skončilo chybou.")
            ' The task state written at the start stays as "ERR".
            provedeniVypoctu = "ERR"
            Exit Function

      End Function
      '
      'Nastavení systémových proměnných v řetězci
      'Pouze pro CMD funkce, nebo aplikace
      '
      Public Function runString(ByVal runstringcfg)
            On Error GoTo err_

            'Příprava spouštěných příkazů
            If Mid(runstringcfg, 1, 3) = "DAT" Then
                  Return runstringcfg
            End If

            ' The command is cut at the first space after the first dot, dropping the arguments,
            ' so "calc.exe -a x" becomes "calc.exe". With no dot at all, InStr gets start 0,
            ' raises an error, and the result is "ERR".
            If InStr(InStr(runstringcfg, "."), runstringcfg, " ") > 0 Then runstringcfg = Mid(runstringcfg, 1, InStr(InStr(runstringcfg, "."), runstringcfg, " ") - 1)

            ' Each "*" stands for the data directory adresarvar.
            runstringcfg = Replace(runstringcfg, "*", adresarvar)


            ' Without a colon the path is treated as relative to the program directory. It stays
            ' unquoted: Process.Start takes the file apart from its arguments, so spaces survive.
            ' The system's separator lets Mono find the program's .config beside it.
            If InStr(runstringcfg, ":") = 0 Then
                  ' A path whose colon comes from adresarvar replacing "*" is left as it is too.
                  runstringcfg = System.IO.Path.Combine(adresarexe, runstringcfg)
            End If

            Return runstringcfg

            err_:
            ' Any error in the steps above gives "ERR", which both callers check for.
            Return "ERR"
      End Function

End Module
