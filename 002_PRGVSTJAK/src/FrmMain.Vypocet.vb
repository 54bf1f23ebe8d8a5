Imports System.IO

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The program's driver, in the frame of its siblings: arguments or the parameter dialog,
    ''' prg.cfg, logging, and the ERR/MSG files. The computation of the input pollution loads is
    ''' not part of this program's sources, so a run that asks for it ends with an error that says so.
    ''' </summary>
    Sub Vypocet()

        Dim i As Object
        Dim Parametry() As Object
        Dim polepoleakt, polepoleakt2, polepom As Object
        Dim povolene() As Object

        On Error GoTo Err_Handler

        ukoncit = False

        Cursor = Cursors.WaitCursor

        LblUkN.Text = "" ' vymazat zprávu

        Parametry = Environment.GetCommandLineArgs
        ' Parametry(0) = název volajícího programu
        ' Parametry(1) = cesta k úloze
        ' Parametry(2) = příznak volby z UI ano/ne (Y/P/N)
        ' Parametry(3) = příznak zámku aplikace proti spuštění během výpočtu (Y/N)
        ' Parametry(4) = výpočet vzdáleností k profilům: N/Y/F
        ' Parametry(5) = typ výpočtu vstupů znečištění: N/Y/X
        ' Parametry(6) až (10) = ChkNat, ChkOst, ChkPrm, ChkOpaKc, ChkOpaXAnal: Y/N
        povolene = {"N;Y;F", "N;Y;X", "Y;N", "Y;N", "Y;N", "Y;N", "Y;N"}

        ' Parametry(0) is the program path, so with povparams at 10 a UBound of 14 means exactly
        ' the ten options plus four progress arguments; with any other count the progress restarts
        ' at 0 and the window goes to the default corner.
        If UBound(Parametry) = (povparams + 4) Then
            ' ~U ~T ~X ~Y: progress start, seconds already elapsed, window X and Y.
            startproc = Parametry(povparams + 1)
            ' Moving the start back by the seconds already elapsed keeps the time display
            ' continuous with the caller's run, e.g. an argument of 30 gives a start time 30 s
            ' before now.
            starttime = Now.AddSeconds(-1 * Parametry(povparams + 2))
            Left = DLLTOOLS.ClassProgress.progressPositionX(Parametry(povparams + 3), Width, Screen.PrimaryScreen)
            Top = DLLTOOLS.ClassProgress.progressPositionY(Parametry(povparams + 4), Height, Screen.PrimaryScreen)
        Else
            startproc = 0
            starttime = Now
            ' Without position arguments the window sits in the bottom-right corner of the primary
            ' screen's working area.
            Left = Screen.PrimaryScreen.WorkingArea.Right - Width
            Top = Screen.PrimaryScreen.WorkingArea.Bottom - Height
        End If

        Show()
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "spouštění programu", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))

        ' The folder may arrive quoted, so the quotes are stripped before the folder is used or
        ' shown in the dialog.
        If UBound(Parametry) >= 1 Then Parametry(1) = Replace(Parametry(1), """", "")

        ' test na splash screen 
        Dim zobrazitSplash As Object = True
        ' The splash is shown unless the UI flag is N or P, including when no flag is given; it
        ' blocks the UI thread for 3 s.
        If UBound(Parametry) >= 2 Then
            If Parametry(2) = "N" Or Parametry(2) = "P" Then zobrazitSplash = False
        End If
        If zobrazitSplash = True Then
            FrmSplash.Show()
            FrmSplash.Refresh()
            Threading.Thread.Sleep(3 * 1000)
            FrmSplash.Hide()
        End If

        ' nahrání parametrů do dialogu na základě příznaku UI
        Dim nacitatparametry As Boolean = True
        ' The dialog is skipped only when all mandatory options are present and the UI flag is N;
        ' with povparams at 10, reading Parametry(2) here is within range.
        If UBound(Parametry) >= povparams Then
            If Parametry(2) = "N" Then nacitatparametry = False
        End If
' Control comes back here after a finished run with UI flag Y, and after an error when the dialog
' was used, so the dialog repeats until the folder is left empty.
LabNacitatparametry:
        If nacitatparametry = True Then
            ' With no folder argument the array is widened and the dialog starts from the default
            ' data folder; on later rounds it starts from the folder chosen last.
            If UBound(Parametry) < 1 Then
                ReDim Parametry(1)
                FrmParams.TxtData.Text = adresarvar
            Else
                FrmParams.TxtData.Text = Parametry(1)
            End If
            FrmParams.Tag = souborcfg

            FrmParams.ShowDialog()

            ' Konec leaves the folder empty: the program ends with no log and no error file.
            If FrmParams.TxtData.Text = "" Then Exit Sub
            Parametry(1) = FrmParams.TxtData.Text
            ' Arguments the caller left out are filled in: UI flag Y, lock N, and room up to index
            ' povparams, which the dialog values below then fill.
            If UBound(Parametry) < 2 Then
                ReDim Preserve Parametry(2)
                Parametry(2) = "Y"
            End If
            If UBound(Parametry) < 3 Then
                ReDim Preserve Parametry(3)
                Parametry(3) = "N"
            End If
            If UBound(Parametry) < povparams Then ReDim Preserve Parametry(povparams)

            With FrmParams
                ' Dialog choices replace any options given on the command line.
                Parametry(4) = volbaRB(.GroupDist)
                Parametry(5) = volbaRB(.GroupOpa)
                Parametry(6) = volbaChk(.ChkNat)
                Parametry(7) = volbaChk(.ChkOst)
                Parametry(8) = volbaChk(.ChkPrm)
                Parametry(9) = volbaChk(.ChkOpaKc)
                Parametry(10) = volbaChk(.ChkOpaXAnal)
            End With
        End If

        ' inicializace příznaků
        dokonceno = False
        ' Both flags are reset on every round, because the loop can come back here.
        varovani = False

        ' ukoncit is set by FormClosing when the user confirms quitting; each such check sends the
        ' run to the error handler, which logs the user's request.
        If ukoncit Then GoTo Err_Handler
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "zpracování parametrů", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))

        ' příznak UI 
        polepom = Parametry(2)
        ' Any UI flag other than N or P counts as Y, which decides the message boxes and the
        ' return to the dialog.
        If polepom <> "N" And polepom <> "P" Then polepom = "Y"
        ' kontrola existence adresáře s úlohou 
        adresarvar = Parametry(1)
        ' souborerr is still empty at this point, so this error writes no ERR file.
        If Directory.Exists(adresarvar) = False Then
            logtext = "Chybné parametry volání programu (neplatná složka úlohy) !"
            GoTo Err_Handler
        End If
        ' The caption shows the task folder's own name in brackets after the full program name.
        Text = prgfullname & " [" & Dir(adresarvar, FileAttribute.Directory) & "]"
        ' zámek proti ukončení během výpočtu
        If Parametry(3) = "Y" Then paramlock = "Y" Else paramlock = "N"
        ' kontrola voleb výpočtu
        For i = 4 To povparams
            Parametry(i) = UCase(Replace(Parametry(i), """", ""))
            ' Only the text before the first comma is checked, wrapped in semicolons so a letter
            ' cannot match inside another token; "y,5" becomes "Y,5" and "Y" is found in
            ' ";N;Y;F;", while an empty value never matches. Option i is checked against
            ' povolene(i - 4).
            If InStr(";" & povolene(i - 4) & ";", ";" & Split(Parametry(i), ",")(0) & ";") = 0 Then
                logtext = "Chybné parametry volání programu (parametr " & i & ": " & povolene(i - 4) & ") !"
                GoTo Err_Handler
            End If
        Next

        ' načtení cfg souboru 
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "načítání konfigurace cfg", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))
        If File.Exists(CStr(souborcfg)) Then
            FileOpen(1, CStr(souborcfg), OpenMode.Input)
            Do While Not EOF(1)
                polepoleakt = LineInput(1)
                ' Fields that a line lacks stay empty.
                polepoleakt2 = Split(polepoleakt & "###", "#")
                ' Keys are matched without regard to case and only at the start of a line; lines
                ' with other keys are ignored.
                If InStr(polepoleakt, "SEPARATOR#", CompareMethod.Text) = 1 Then
                    odd = polepoleakt2(1)
                    If odd = "" Then odd = "#"
                ElseIf InStr(polepoleakt, "FILE#", CompareMethod.Text) = 1 Then
                    Select Case UCase(polepoleakt2(1))
                        ' Names are taken relative to the task folder; a later line with the same
                        ' key replaces an earlier one, and without an @ERR or @MSG line that path
                        ' stays empty.
                        Case "@LOG" : souborlog = adresarvar & "\" & polepoleakt2(2)
                        Case "@ERR" : souborerr = adresarvar & "\" & polepoleakt2(2)
                        Case "@MSG" : soubormsg = adresarvar & "\" & polepoleakt2(2)
                    End Select
                End If
            Loop
            FileClose(1)
        Else
            logtext = "Soubor " & souborcfg & " neexistuje !"
            GoTo Err_Handler
        End If

        If ukoncit Then GoTo Err_Handler
        ' From here on the log path is passed, which earlier calls left empty because it was not
        ' yet known.
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "parametry modulu načteny", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))

        ' The computation is not in this program's sources. The type of input (N/Y/X) only
        ' qualifies it, so a run asks for it when distances or any of the checkboxes are chosen.
        For i = 4 To povparams
            polepoleakt = Parametry(i)
            ' Option 5 is never refused here. Any other option that is not exactly "N" ends the
            ' run, so "N,1", which passes the check above, is refused here.
            If i <> 5 And polepoleakt <> "N" Then
                logtext = "Požadovaný výpočet (parametr " & i & " = " & polepoleakt & ") není součástí této verze programu !"
                GoTo Err_Handler
            End If
        Next

        If ukoncit Then GoTo Err_Handler

        LblUkN.Text = ""
        If varovani = False Then
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 100, "konec zpracování", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
        Else
            logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 100, "konec zpracování (zpracování probělo s varovnými zprávami)", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))
        End If
        ' FileClose with no arguments closes every file opened with FileOpen.
        FileClose()
        ' On success an ERR file left by an earlier failed run is deleted.
        If File.Exists(CStr(souborerr)) Then File.Delete(CStr(souborerr))

        Cursor = Cursors.Default
        ' With UI flag Y the user is told and the dialog opens again; with N or P the run ends,
        ' writing the MSG file only when warnings were raised and @MSG gave a path.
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

        ' Ošetření chyby 
Err_Handler:
        ' Errors during cleanup are ignored so the handler cannot re-enter itself.
        On Error Resume Next

        FileClose()
        ' The ERR file holds the program's full name and is written only when @ERR was read from
        ' the cfg.
        If souborerr <> "" Then File.WriteAllText(CStr(souborerr), CStr(prgfullname))

        If ukoncit = True Then logtext = "ukončení výpočtu na žádost uživatele"

        DLLTOOLS.ClassProgress.zpracProgress(startproc, 100, "výpočet skončil chybou (" & logtext & ")", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))

        If polepom = "Y" Then DLLTOOLS.FrmMsgBox.zprava(Text, "Chyba: " & Chr(13) & Chr(10) & logtext, False, False, "CRITICAL")

        Cursor = Cursors.Default
        LblUk.Text = "Postup zpracování..."
        If nacitatparametry = True Then
            ukoncit = False
            ' The form was disabled by FormClosing when the user chose to quit, so it is enabled
            ' again for the next round.
            Enabled = True
            ' Clearing the current error first is needed for the handler to be armed again;
            ' otherwise a later error would not reach Err_Handler.
            On Error GoTo -1
            On Error GoTo Err_Handler
            GoTo LabNacitatparametry
        End If

    End Sub

    ''' <summary>The letter before " - " in the text of the group's checked option.</summary>
    Private Function volbaRB(ByVal skupina As Control) As Object
        For Each volba As Control In skupina.Controls
            ' Only "-" is used to split, so "Y - compute" gives "Y"; with no checked option the
            ' empty result fails the option check in Vypocet.
            If TypeOf volba Is RadioButton AndAlso CType(volba, RadioButton).Checked Then Return Trim(Split(volba.Text, "-")(0))
        Next
        Return ""
    End Function

    Private Function volbaChk(ByVal volba As CheckBox) As Object
        If volba.Checked Then Return "Y" Else Return "N"
    End Function

    Private Sub LblUk_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblUk.TextChanged
        ' Vypocet runs on the UI thread, so each progress update pumps pending messages; this is
        ' how a close click can reach FormClosing during the run.
        System.Windows.Forms.Application.DoEvents()
        Me.Refresh()
    End Sub

    Private Sub LblUkN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblUkN.TextChanged
        System.Windows.Forms.Application.DoEvents()
        Me.Refresh()
    End Sub

    Private Sub LblMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblMin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub LblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblClose.Click
        Me.Close()
    End Sub

    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' The cursor's offset from the window's corner is kept, so the window moves with the same
        ' grip point.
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

    Private Sub FrmMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        LblHead.Text = Me.Text
    End Sub

End Class
