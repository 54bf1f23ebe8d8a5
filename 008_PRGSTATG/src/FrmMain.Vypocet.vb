Imports System.IO

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole task. It reads the command-line arguments, or the options dialog fills them.
    ''' It then loads the cfg file and the input tables, writes the output headers and runs each
    ''' chosen computation in a fixed order with fixed progress percentages. In dialog mode it jumps
    ''' back to the dialog after each run, whether the run finished or failed.
    ''' </summary>
    Sub Vypocet()

        Dim i As Object
        Dim Parametry() As Object
        Dim polepom, polepoleakt, polepoleakt2, paramcpq As Object

        ' Any runtime error goes to Err_Handler. This includes error 75 raised inside
        ' MesicniVyrobaEnergie, PravdepodobnostniPoleHladin and PodelneProfilyOvlivneni, since
        ' they have no handler of their own.
        On Error GoTo Err_Handler

        ' ukoncit is checked before each stage; once it is set, the remaining stages are skipped
        ' and Err_Handler logs a stop on the user's request.
        ukoncit = False
        Cursor = Cursors.WaitCursor

        LblUkN.Text = "" ' vymazat zprávu

        Parametry = Environment.GetCommandLineArgs
        ' Parametry(0) = název volajícího programu
        ' Parametry(1) = cesta k úloze
        ' Parametry(2) = příznak volby z UI ano/ne
        ' Parametry(3) = příznak zámku aplikace proti spuštění během výpočtu
        ' Parametry(4) až (20) = volby dialogu v pořadí ZBS, CPQ, HZP, HKH, PPH, CRAM, PPOOV, PZO, RQP,
        '                JakVSJ, JakCRJ, JakPPJ, JakVZO, CRHN, MVEL, CRAMD, GfUDat: Y/N, u voleb se seznamem
        '                za Y příznaky položek (ZBS+2, CPQ+14, CRAM+17, JakCRJ+6), u PPH písmeno N/C/P/M

        If UBound(Parametry) = (povparams + 4) Then
            ' ~U ~T ~X ~Y: the progress start, the seconds already elapsed and the window X and Y.
            startproc = Parametry(povparams + 1)
            ' Sets the start time back by the seconds the caller has already used, so the elapsed
            ' time continues. For example, 30 gives Now minus 30 seconds.
            starttime = Now.AddSeconds(-1 * Parametry(povparams + 2))
            Left = DLLTOOLS.ClassProgress.progressPositionX(Parametry(povparams + 3), Width, Screen.PrimaryScreen)
            Top = DLLTOOLS.ClassProgress.progressPositionY(Parametry(povparams + 4), Height, Screen.PrimaryScreen)
        Else
            startproc = 0
            starttime = Now
            ' Without the four extra progress arguments, the window sits in the bottom-right
            ' corner of the primary screen's working area.
            Left = Screen.PrimaryScreen.WorkingArea.Right - Width
            Top = Screen.PrimaryScreen.WorkingArea.Bottom - Height
        End If

        Show()
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "spouštění programu", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))

        ' Strips quotes from the task path, because a quoted path would fail the directory test
        ' below.
        If UBound(Parametry) >= 1 Then Parametry(1) = Replace(Parametry(1), """", "")

        ' test na splash screen 
        Dim zobrazitSplash As Object
        ' The splash shows by default and also when the flag is missing; only N or P hides it.
        zobrazitSplash = True
        If UBound(Parametry) >= 2 Then
            If Parametry(2) = "N" Or Parametry(2) = "P" Then
                zobrazitSplash = False
            End If
        End If
        If zobrazitSplash = True Then
            FrmSplash.Show()
            FrmSplash.Refresh()
            ' Blocks the UI thread for 3 seconds while the splash is visible.
            Threading.Thread.Sleep(3 * 1000)
            FrmSplash.Hide()
        End If

        ' nahrání parametrů do dialogu na základě příznaku UI
        Dim nacitatparametry As Boolean
        ' The dialog is skipped only for flag N with the full option set present; flag P hides the
        ' splash but still opens the dialog.
        nacitatparametry = True
        If UBound(Parametry) >= povparams Then
            If Parametry(2) = "N" Then
                nacitatparametry = False
            End If
        End If
' Return point after a finished or failed run in dialog mode, so another task can be run without
' restarting.
LabNacitatparametry:
        ' načtení parametrů do dialogu
        If nacitatparametry = True Then
            ' With no path argument, the array is enlarged to hold index 1 and the dialog starts
            ' with the current adresarvar.
            If UBound(Parametry) < 1 Then
                ReDim Parametry(1)
                FrmParams.TxtData.Text = adresarvar
            Else
                FrmParams.TxtData.Text = Parametry(1)
            End If

            ' načtení formu pro aktualizaci parametrů 
            FrmParams.Tag = souborcfg

            ' Modal dialog; an empty path after it closes ends Vypocet without processing
            ' anything.
            FrmParams.ShowDialog()

            If FrmParams.TxtData.Text = "" Then
                Exit Sub
            Else
                Parametry(1) = FrmParams.TxtData.Text
            End If
            ' test na příznak UI 
            If UBound(Parametry) < 2 Then
                ' Missing flags get defaults: UI Y, lock N.
                ReDim Preserve Parametry(2)
                Parametry(2) = "Y"
            End If
            ' test na příznak zámku 
            If UBound(Parametry) < 3 Then
                ReDim Preserve Parametry(3)
                Parametry(3) = "N"
            End If
            If (UBound(Parametry) < povparams) Then
                ' After this, povparams must be at least 20 for the assignments up to index 20 to
                ' fit.
                ReDim Preserve Parametry(povparams)
            End If

            ' Each option becomes a code from volbaParams. For example, ZBS checked with list
            ' items checked, unchecked gives "YYN".
            Parametry(4) = volbaParams(FrmParams.ChkZBS, FrmParams.ChkZBSP)
            Parametry(5) = volbaParams(FrmParams.ChkCPQ, FrmParams.ChkCPQQ)
            Parametry(6) = volbaParams(FrmParams.ChkHZP, Nothing)
            Parametry(7) = volbaParams(FrmParams.ChkHKH, Nothing)
            Parametry(8) = volbaParams(FrmParams.ChkPPH, Nothing)
            ' The letter of the level-limit choice is the first character of its list item.
            If Parametry(8) = "Y" Then Parametry(8) = "Y" & Mid(FrmParams.ChkPPHN.Text, 1, 1)
            Parametry(9) = volbaParams(FrmParams.ChkCRAM, FrmParams.ChkCRAMA)
            Parametry(10) = volbaParams(FrmParams.ChkPPOOV, Nothing)
            Parametry(11) = volbaParams(FrmParams.ChkPZO, Nothing)
            Parametry(12) = volbaParams(FrmParams.ChkRQP, Nothing)
            Parametry(13) = volbaParams(FrmParams.ChkJakVSJ, Nothing)
            Parametry(14) = volbaParams(FrmParams.ChkJakCRJ, FrmParams.ChkJakCRJA)
            Parametry(15) = volbaParams(FrmParams.ChkJakPPJ, Nothing)
            Parametry(16) = volbaParams(FrmParams.ChkJakVZO, Nothing)
            Parametry(17) = volbaParams(FrmParams.ChkCRHN, Nothing)
            Parametry(18) = volbaParams(FrmParams.ChkMVEL, Nothing)
            Parametry(19) = volbaParams(FrmParams.ChkCRAMD, Nothing)
            Parametry(20) = volbaParams(FrmParams.ChkGfUDat, Nothing)
        End If

        ' inicializace příznaků
        dokonceno = False
        ' varovani is set when a chosen option has no computation here; it decides which final
        ' message and file are produced.
        varovani = False

        If ukoncit Then GoTo Err_Handler
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "zpracování parametrů", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))

        ' příznak UI 
        polepom = Parametry(2)
        ' Any UI flag other than N or P counts as Y; only Y leads to message boxes and to looping
        ' back.
        If polepom <> "N" And polepom <> "P" Then polepom = "Y"
        ' kontrola existence adresáře s úlohou 
        adresarvar = Parametry(1)
        ' A missing task folder sets its own message in logtext and jumps to Err_Handler, which
        ' shows that message.
        If Directory.Exists(adresarvar) = False Then
            logtext = "Chybné parametry volání programu (neplatná složka úlohy) !"
            GoTo Err_Handler
        End If
        Text = prgfullname & " [" & Dir(adresarvar, FileAttribute.Directory) & "]"
        ' zámek proti spuštění během výpočtu
        If Parametry(3) = "Y" Then
            paramlock = "Y"
        Else
            paramlock = "N"
        End If
        If UBound(Parametry) < povparams Then
            logtext = "Chybné parametry volání programu (chybí volby výpočtu) !"
            GoTo Err_Handler
        End If

        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "načítání konfigurace cfg", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))

        ' načtení cfg souboru 
        If File.Exists(CStr(souborcfg)) Then
            ' Reads the cfg line by line; each line is split on '#'. Unknown codes are ignored.
            ' File paths are joined to the task folder.
            FileOpen(1, CStr(souborcfg), OpenMode.Input)
            Do While Not EOF(1)
                polepoleakt = LineInput(1)
                polepoleakt2 = Split(polepoleakt, "#")
                ' The separator is stored in odd and used for reading and writing every table; an
                ' empty value falls back to "#".
                If InStr(polepoleakt, "SEPARATOR#", CompareMethod.Text) = 1 Then
                    odd = polepoleakt2(1)
                    If odd = "" Then odd = "#"
                ElseIf InStr(polepoleakt, "FILE#", CompareMethod.Text) = 1 And UBound(polepoleakt2) >= 2 Then
                    ' FILE#kód#soubor#sloupce#datové typy#název tabulky
                    Select Case UCase(polepoleakt2(1))
                        ' The @LOG, @ERR and @MSG codes only store paths; the other codes build
                        ' full table descriptors through popisSouboru. Codes match regardless of
                        ' case.
                        Case "@LOG" : souborlog = adresarvar & "\" & polepoleakt2(2)
                        Case "@ERR" : souborerr = adresarvar & "\" & polepoleakt2(2)
                        Case "@MSG" : soubormsg = adresarvar & "\" & polepoleakt2(2)
                        Case "PRFVSCAS" : souborprfvscas = popisSouboru(polepoleakt2)
                        Case "NADRZ" : soubornadrz = popisSouboru(polepoleakt2)
                        Case "NACHAR" : soubornachar = popisSouboru(polepoleakt2)
                        Case "PRFJEV" : souborprfjev = popisSouboru(polepoleakt2)
                        Case "PRFCASJ" : souborprfcasj = popisSouboru(polepoleakt2)
                        Case "PRFJEVAG" : souborprfjevag = popisSouboru(polepoleakt2)
                        Case "PRFJEVHLG" : souborprfjevhlg = popisSouboru(polepoleakt2)
                        Case "GRAFPRF" : souborgrafprf = popisSouboru(polepoleakt2)
                        Case "GRAFJPRF" : souborgrafjprf = popisSouboru(polepoleakt2)
                        Case "GRAFJTOK" : souborgrafjtok = popisSouboru(polepoleakt2)
                        Case "GRAFTOK" : souborgraftok = popisSouboru(polepoleakt2)
                    End Select
                End If
            Loop
            FileClose(1)
        Else
            ' Without the cfg, no separator or file paths exist, so the run stops.
            logtext = "Soubor " & souborcfg & " neexistuje !"
            GoTo Err_Handler
        End If

        ' načtení vstupních dat (chybějící soubor dává prázdné pole)
        If ukoncit Then GoTo Err_Handler
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 5, "načítání vstupních dat", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
        ' Tables load only after the whole cfg is read, so the order of SEPARATOR and FILE lines
        ' does not matter.
        prfvscas = nacistPopis(souborprfvscas)
        nadrz = nacistPopis(soubornadrz)
        nachar = nacistPopis(soubornachar)
        prfjev = nacistPopis(souborprfjev)
        prfcasj = nacistPopis(souborprfcasj)
        prfjevag = nacistPopis(souborprfjevag)
        prfjevhlg = nacistPopis(souborprfjevhlg)
        ' pocetkroku is the record count of the first profile in prfvscas.
        pocetkroku = pocetZaznamuProfilu(prfvscas)

        ' zápis hlaviček výstupních souborů
        For Each polepoleakt In {souborgrafprf, souborgrafjprf, souborgrafjtok, souborgraftok}
            ' Headers are written once here, before any stage writes rows. Outputs the cfg does
            ' not define stay Nothing and are skipped.
            If polepoleakt IsNot Nothing Then
                If DLLTOOLS.ClassIO.zapsatHlavicku(CStr(polepoleakt(0)), odd, CStr(polepoleakt(1))) = -1 Then Err.Raise(75)
            End If
        Next

        ' volby bez výpočtu v programu
        For Each i In {4, 11, 12, 13, 20}
            ' These options are only logged as warnings. The name is taken at index i − 4 of the
            ' list: 11 gives PZO, 13 gives JakVSJ and 20 gives GfUDat.
            If Mid(Parametry(i), 1, 1) = "Y" Then
                varovani = True
                DLLTOOLS.ClassProgress.zpracProgress(startproc, 5, "volba " & Split("ZBS;;;;;;;PZO;RQP;JakVSJ;;;;;;;GfUDat", ";")(i - 4) & " nebyla zpracována (výpočet není součástí programu)", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            End If
        Next

        If Mid(Parametry(5), 1, 1) = "Y" And Not ukoncit Then
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 10, "čáry překročení průměrných měsíčních průtoků", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            ' Item k of ChkCPQQ is column k + 1 of prfjevhlg (column 0 is the profile).
            ReDim grafPQQarr(-1)
            ' Collects the checked list items as numbers i − 1. For example, "YNYY" gives {2, 3}.
            For i = 2 To Len(Parametry(5))
                If Mid(Parametry(5), i, 1) = "Y" Then
                    ReDim Preserve grafPQQarr(UBound(grafPQQarr) + 1)
                    grafPQQarr(UBound(grafPQQarr)) = i - 1
                End If
            Next
            ' With Q values chosen, CaryPrekroceni writes each group's points with them itself;
            ' otherwise the collected points are written here.
            paramcpq = IIf(UBound(grafPQQarr) > -1, "Y", "N")
            ' grafypq is emptied before the nine calls, one for each pairing of O/P/N with R/M/L,
            ' so points from an earlier run are not written again.
            ReDim grafypq(7, -1)
            For Each polepoleakt In {"O", "P", "N"}
                For Each polepoleakt2 In {"R", "M", "L"}
                    CaryPrekroceni(polepoleakt, polepoleakt2, paramcpq)
                Next
            Next
            If paramcpq = "N" Then
                ' Only without chosen Q values are the collected points written, once, after all
                ' nine calls.
                If DLLTOOLS.ClassIO.zapsatSoubor(grafypq, CStr(souborgrafprf(0)), True, CStr(odd), "ALL", "", Nothing) = -1 Then Err.Raise(75)
            End If
        End If
        If Parametry(6) = "Y" And Not ukoncit Then
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 20, "histogramy změn průtoků v nádržích", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            Histogramprfvscas(grafHQDELTANA, typobdR, 12, 32, "Y")
        End If
        If Parametry(7) = "Y" And Not ukoncit Then
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 30, "histogramy kót hladin v nádržích", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            Histogramprfvscas(grafHKOTANA, typobdR, 12, 24, "Y")
        End If
        If Mid(Parametry(8), 1, 1) = "Y" And Not ukoncit Then
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 40, "pravděpodobnostní pole překročení hladin", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            ' The full code, such as "YC", is passed, because PravdepodobnostniPoleHladin picks
            ' its source for the two characteristic levels from it.
            PravdepodobnostniPoleHladin(Parametry(8))
        End If
        If Mid(Parametry(9), 1, 1) = "Y" And Not ukoncit Then
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 50, "časové řady aktivit množství", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            ' Parametry(19) is the CRAMD flag; Mid from position 2 passes only the item flags
            ' after the leading Y.
            CasoveRadyMnozstvi("VS", Parametry(19), Mid(Parametry(9), 2))
        End If
        If Parametry(17) = "Y" And Not ukoncit Then
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 55, "časové řady hladin v nádržích", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            CasoveRadyMnozstvi("HN", Parametry(19), "")
        End If
        If Parametry(18) = "Y" And Not ukoncit Then
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 60, "měsíční výroba el. energie", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            MesicniVyrobaEnergie()
        End If
        If Parametry(10) = "Y" And Not ukoncit Then
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 70, "podélný profil ovlivnění", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            PodelneProfilyOvlivneni()
        End If
        If Mid(Parametry(14), 1, 1) = "Y" And Not ukoncit Then
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 80, "časové řady jakosti", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            CasoveRadyJakost(Parametry(19), Mid(Parametry(14), 2), "")
        End If
        If (Parametry(15) = "Y" Or Parametry(16) = "Y") And Not ukoncit Then
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 90, "podélné profily jakosti", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
            ' Passes the record count of the first profile of prfcasj.
            PodelneProfilyJakost(Parametry(15), Parametry(16), "", pocetZaznamuProfilu(prfcasj))
        End If

Err_Handler_ControlledExit:

        ' After a stop request the empty branch falls through to Err_Handler, which logs the stop.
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
                ' In UI mode the sub jumps back to the dialog instead of ending; the same dialog
                ' then starts with the last task path.
                DLLTOOLS.FrmMsgBox.zprava(Text, "Zpracování bylo dokončeno.", False, False, "OK")
                GoTo LabNacitatparametry
            ElseIf polepom = "Y" Then
                DLLTOOLS.FrmMsgBox.zprava(Text, "Zpracování bylo dokončeno s varovnými zprávami." & vbCrLf & "Detaily naleznete v souboru protokolu o řešení úlohy.", False, False, "EXCLAMATION")
                GoTo LabNacitatparametry
            ElseIf varovani = True And soubormsg <> "" Then
                ' Without UI, warnings are signalled to the caller only by writing the program
                ' name to the message file.
                File.WriteAllText(CStr(soubormsg), CStr(prgfullname))
            End If
            Exit Sub

        End If

        ' Ošetření chyby 
Err_Handler:
        ' Errors during cleanup are ignored so the handler cannot re-enter itself.
        On Error Resume Next

        FileClose()
        If souborerr <> "" Then File.WriteAllText(CStr(souborerr), CStr(prgfullname))

        If ukoncit = True Then
            logtext = "ukončení výpočtu na žádost uživatele"
        End If

        ' logtext holds either the message of a failed check or the value returned by the last
        ' zpracProgress call.
        DLLTOOLS.ClassProgress.zpracProgress(startproc, 100, "výpočet skončil chybou (" & logtext & ")", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))

        If polepom = "Y" Then DLLTOOLS.FrmMsgBox.zprava(Text, "Chyba: " & Chr(13) & Chr(10) & logtext, False, False, "CRITICAL")

        Cursor = Cursors.Default
        LblUk.Text = "Postup zpracování..."
        If nacitatparametry = True Then
            ukoncit = False
            Enabled = True
            ' Clears the active error state before the handler is set again. Otherwise a later
            ' error would occur inside a handler and would not be caught.
            On Error GoTo -1
            On Error GoTo Err_Handler
            GoTo LabNacitatparametry
        End If

    End Sub

    ' Argument of one dialog option: N, or Y followed by Y/N for each item of its list.
    Function volbaParams(ByVal volba As CheckBox, ByVal polozky As CheckedListBox) As String
        ' An unchecked option returns N whatever its list items are.
        If Not volba.Checked Then Return "N"
        volbaParams = "Y"
        If polozky IsNot Nothing Then
            For i As Integer = 0 To polozky.Items.Count - 1
                volbaParams = volbaParams & IIf(polozky.GetItemChecked(i), "Y", "N")
            Next
        End If
    End Function

    ' Descriptor of a task table from its FILE line: path, columns, data types, table name.
    Function popisSouboru(ByVal radek() As String) As Object()
        ' Pads the split line to six fields, so a line with fewer fields gets Nothing there
        ' instead of failing. The code at index 1 is left out of the descriptor.
        ReDim Preserve radek(5)
        Return New Object() {adresarvar & "\" & radek(2), radek(3), radek(4), radek(5)}
    End Function

    Function nacistPopis(ByVal popis As Object) As Object
        ' Reads the table from the descriptor's path, columns and data types using the cfg
        ' separator.
        Return DLLTOOLS.ClassIO.nacistSoubor(CStr(popis(0)), CStr(popis(1)), CStr(popis(2)), CStr(odd), -1, LblUkN)
    End Function

    ' Number of records of the first profile in column 0, that is the time steps of one profile.
    Function pocetZaznamuProfilu(ByVal pole As Object) As Integer
        Dim i As Integer
        ' Stops at the first record whose profile differs from record 0, so i is that profile's
        ' record count. For example, A, A, A, B gives 3. An empty array skips the loop and gives
        ' 0.
        For i = 0 To UBound(pole, 2)
            If pole(0, i) <> pole(0, 0) Then Exit For
        Next
        Return i
    End Function

End Class
