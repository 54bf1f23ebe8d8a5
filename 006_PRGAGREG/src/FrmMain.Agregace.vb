Imports System.IO

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The program's driver: arguments or the parameter dialog, prg.cfg, logging, and the ERR/MSG
    ''' files. The aggregation computations themselves are not part of this program's sources, so
    ''' every option other than N ends with an error that says so.
    ''' </summary>
    Sub Agregace()

        Dim i As Object
        Dim Parametry() As Object
        Dim polepoleakt, polepoleakt2, polepom, soubor As Object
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
        ' Parametry(4) až (18) = volby dialogu FrmParams po sloupcích shora dolů:
        ' (4) výpočet agregací: N/A/I/AI/C/J/K
        ' (5) polohy profilů/souřadnice XY: N/Y/F/P/R/U/H/I/J/K,rozšířená lokalizace H/I/T/N,buffer (m),přepsat vstupní data Y/N,alternativní tabulka úseků Y/N
        ' (6) přiřazení průtokových řad: N/Y/F,koeficient analogie Q/P,způsob přiřazení A/R/X
        ' (7) převod polohy profilů na km: N/R/Y
        ' (8) odstranění profilů mimo zájmovou oblast: N/Y/Q
        ' (9) celkové plochy povodí a délky toků: N/Y/F
        ' (10) příznaky ex. hr. úseku v jemné str. toků: N/YY/YD/AY/AD
        ' (11) km polohy styčníků úseků toků: Y/N
        ' (12) pramenné úseky vodních toků: Y/N
        ' (13) vzdálenosti mezi profily: Y/N
        ' (14) pořadí profilů pro vodohospodářské řešení: Y/N
        ' (15) relace mezi profily: Y/N
        ' (16) místa pro vymezování území: Y/N
        ' (17) převod struktury toků: N/U/Y/T
        ' (18) nadmořská výška profilů nebo úseků toků: N/F/Y/U
        ' Only the first comma-separated item of an option is checked here; the rest belong to the
        ' computations.
        povolene = {"N;A;I;AI;C;J;K", "N;Y;F;P;R;U;H;I;J;K", "N;Y;F", "N;R;Y", "N;Y;Q", "N;Y;F", "N;YY;YD;AY;AD",
                    "Y;N", "Y;N", "Y;N", "Y;N", "Y;N", "Y;N", "N;U;Y;T", "N;F;Y;U"}

        If UBound(Parametry) = (povparams + 4) Then
            ' ~U ~T ~X ~Y: progress start, seconds already elapsed, window X and Y.
            startproc = Parametry(povparams + 1)
            starttime = Now.AddSeconds(-1 * Parametry(povparams + 2))
            Left = DLLTOOLS.ClassProgress.progressPositionX(Parametry(povparams + 3), Width, Screen.PrimaryScreen)
            Top = DLLTOOLS.ClassProgress.progressPositionY(Parametry(povparams + 4), Height, Screen.PrimaryScreen)
        Else
            startproc = 0
            starttime = Now
            Left = Screen.PrimaryScreen.WorkingArea.Right - Width
            Top = Screen.PrimaryScreen.WorkingArea.Bottom - Height
        End If

        Show()
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "spouštění programu", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))

        If UBound(Parametry) >= 1 Then Parametry(1) = Replace(Parametry(1), """", "")

        ' test na splash screen 
        Dim zobrazitSplash As Object = True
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
        If UBound(Parametry) >= povparams Then
            If Parametry(2) = "N" Then nacitatparametry = False
        End If
LabNacitatparametry:
        If nacitatparametry = True Then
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
                Parametry(4) = volbaRB(.GroupAgr)
                Parametry(5) = volbaRB(.GroupXY) & "," & volbaRB(.GroupXYOpt) & "," & .TxtXYBuffer.Text & "," & volbaChk(.ChkXYOptPR) & "," & volbaChk(.ChkXYOptUT)
                Parametry(6) = volbaRB(.GroupQ) & "," & volbaRB(.GroupQOpt1) & "," & volbaRB(.GroupQOpt2)
                Parametry(7) = volbaRB(.GroupKm)
                Parametry(8) = volbaRB(.GroupPrfTrim)
                Parametry(9) = volbaRB(.GroupKm2)
                Parametry(10) = volbaRB(.GroupUtokJH)
                Parametry(11) = volbaChk(.ChkStKm)
                Parametry(12) = volbaChk(.ChkPram)
                Parametry(13) = volbaChk(.ChkPrfDist)
                Parametry(14) = volbaChk(.ChkPorRes)
                Parametry(15) = volbaChk(.ChkPrfRel)
                Parametry(16) = volbaChk(.ChkVymezUz)
                Parametry(17) = volbaRB(.GroupUtokTok)
                Parametry(18) = volbaRB(.GroupPrfKota)
            End With
        End If

        ' inicializace příznaků
        dokonceno = False
        varovani = False

        If ukoncit Then GoTo Err_Handler
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "zpracování parametrů", ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))

        ' příznak UI 
        polepom = Parametry(2)
        If polepom <> "N" And polepom <> "P" Then polepom = "Y"
        ' kontrola existence adresáře s úlohou 
        adresarvar = Parametry(1)
        If Directory.Exists(adresarvar) = False Then
            logtext = "Chybné parametry volání programu (neplatná složka úlohy) !"
            GoTo Err_Handler
        End If
        Text = prgfullname & " [" & Dir(adresarvar, FileAttribute.Directory) & "]"
        ' zámek proti ukončení během výpočtu
        If Parametry(3) = "Y" Then paramlock = "Y" Else paramlock = "N"
        ' kontrola voleb výpočtu
        For i = 4 To povparams
            Parametry(i) = UCase(Replace(Parametry(i), """", ""))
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
                If InStr(polepoleakt, "SEPARATOR#", CompareMethod.Text) = 1 Then
                    odd = polepoleakt2(1)
                    If odd = "" Then odd = "#"
                ElseIf InStr(polepoleakt, "FILE#", CompareMethod.Text) = 1 Then
                    soubor = adresarvar & "\" & polepoleakt2(2)
                    ' A table line FILE#ID#file#columns#types#... gives the descriptor
                    ' (path, columns, types, ID) of the input that its ID names.
                    Dim popis() As Object = {soubor, polepoleakt2(3), polepoleakt2(4), polepoleakt2(1)}
                    Select Case UCase(polepoleakt2(1))
                        Case "@LOG" : souborlog = soubor
                        Case "@ERR" : souborerr = soubor
                        Case "@MSG" : soubormsg = soubor
                        Case "TOK" : soubortok = popis
                        Case "UTOK" : souborutok = popis
                        Case "UTOKJH" : souborutokjh = popis
                        Case "NADRZ" : soubornadrz = popis
                        Case "HLGP" : souborhlgp = popis
                        Case "PRFJEV" : souborprfjev = popis
                        Case "JEVPOZ" : souborjevpoz = popis
                        Case "POZDAT" : souborpozdat = popis
                        Case "PRFVSAG" : souborprfvsag = popis
                        Case "PRFJEVAG" : souborprfjevag = popis
                        Case "PRFJEVHLG" : souborprfjevhlg = popis
                        Case "PREVOD" : souborprevod = popis
                        Case "ZDRPOZ" : souborzdrpoz = popis
                        Case "PRFJEVREL" : souborprfjevrel = popis
                        Case "JAKVST" : souborjakvst = popis
                        Case "JAKVSTDAT" : souborjakvstdat = popis
                        Case "JAKVSTAG" : souborjakvstag = popis
                        Case "UKJAK" : souborukjak = popis
                        Case "JAKVSTSCE" : souborjakvstsce = popis
                        Case "JAKVSTAGK" : souborjakvstagk = popis
                        Case "UTOKJAKVSTAG" : souborutokjakvstag = popis
                        Case "VYMEZUZ" : souborvymezuz = popis
                        Case "RADAQM" : souborradaqm = popis
                        Case "UTOKMIF" : souborutokmif = soubor
                        Case "KOTA" : souborkota = soubor
                    End Select
                End If
            Loop
            FileClose(1)
        Else
            logtext = "Soubor " & souborcfg & " neexistuje !"
            GoTo Err_Handler
        End If

        If ukoncit Then GoTo Err_Handler
        logtext = DLLTOOLS.ClassProgress.zpracProgress(startproc, 0, "parametry modulu načteny", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))

        ' The computations behind the options are not in this program's sources.
        For i = 4 To povparams
            polepoleakt = Split(Parametry(i), ",")(0)
            If polepoleakt <> "N" Then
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
        FileClose()
        If File.Exists(CStr(souborerr)) Then File.Delete(CStr(souborerr))

        Cursor = Cursors.Default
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
        On Error Resume Next

        FileClose()
        If souborerr <> "" Then File.WriteAllText(CStr(souborerr), CStr(prgfullname))

        If ukoncit = True Then logtext = "ukončení výpočtu na žádost uživatele"

        DLLTOOLS.ClassProgress.zpracProgress(startproc, 100, "výpočet skončil chybou (" & logtext & ")", ProgressUk, LblUk, LblUkT, souborlog, starttime, CStr(prgname))

        If polepom = "Y" Then DLLTOOLS.FrmMsgBox.zprava(Text, "Chyba: " & Chr(13) & Chr(10) & logtext, False, False, "CRITICAL")

        Cursor = Cursors.Default
        LblUk.Text = "Postup zpracování..."
        If nacitatparametry = True Then
            ukoncit = False
            Enabled = True
            On Error GoTo -1
            On Error GoTo Err_Handler
            GoTo LabNacitatparametry
        End If

    End Sub

    ''' <summary>The letter before " - " in the text of the group's checked option.</summary>
    Private Function volbaRB(ByVal skupina As Control) As Object
        For Each volba As Control In skupina.Controls
            If TypeOf volba Is RadioButton AndAlso CType(volba, RadioButton).Checked Then Return Trim(Split(volba.Text, "-")(0))
        Next
        Return ""
    End Function

    Private Function volbaChk(ByVal volba As CheckBox) As Object
        If volba.Checked Then Return "Y" Else Return "N"
    End Function

End Class
