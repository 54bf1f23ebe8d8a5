Imports System.IO
Imports DLLTOOLS

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Sub Simulace()

        Dim i As Object
        Dim Parametry() As Object
        Dim polepom As Object

        On Error GoTo Err_Handler

        ukoncit = False

        Cursor = Cursors.WaitCursor

        LblUkN.Text = "" ' vymazat zprávu

        Parametry = Environment.GetCommandLineArgs
        ' Parametry(0) = název volajícího programu
        ' Parametry(1) = cesta k úloze
        ' Parametry(2) = příznak volby z UI ano/ne (Y/P/N)
        ' Parametry(3) = příznak zámku aplikace proti spuštění během výpočtu
        ' Parametry(4) = výpočet bez použití zadaného pořadí profilů (Y/N)
        ' Parametry(5) = průtokové řady z výstupů simulace množství - tabulka prfvs_cas (Y/N)
        ' Parametry(6) = rychlost proudění z charakteristik Q-V - tabulka utok_qv (Y/N)
        ' Parametry(7) = individuální metody úseků/nádrží - tabulky utok_mtdj a na_mtdj (Y/N)
        ' Parametry(8) = zápis časových řad aktivit (N = ne, A = agregované profily, T = agregované i pracovní profily)
        ' Parametry(9) = zadané koncentrace v toku - tabulka rada_jakt (Y/N)
        ' Parametry(10) = odbourávání pro každý vstup látky samostatně (Y/N)
        ' Parametry(11) = navržená opatření na úsecích toků/nádržích (Y/N)
        ' Parametry(12) až (15) = ~U ~T ~X ~Y (fáze výpočtu, uplynulé sekundy, poloha okna X a Y)

        If UBound(Parametry) = (povparams + 4) Then
            startproc = Parametry(povparams + 1)
            ' The start time is moved back by the seconds already elapsed in the caller.
            starttime = Now.AddSeconds(-1 * Parametry(povparams + 2))
            Left = ClassProgress.progressPositionX(Parametry(povparams + 3), Width, Screen.PrimaryScreen)
            Top = ClassProgress.progressPositionY(Parametry(povparams + 4), Height, Screen.PrimaryScreen)
        Else
            startproc = 0
            starttime = Now
            Left = Screen.PrimaryScreen.WorkingArea.Right - Width
            Top = Screen.PrimaryScreen.WorkingArea.Bottom - Height
        End If

        Show()
        logtext = ClassProgress.zpracProgress(startproc, 0, "spouštění programu", ProgressUk, LblUk, LblUkT, "", starttime, prgname)

        If UBound(Parametry) >= 1 Then Parametry(1) = Replace(Parametry(1), """", "")

        ' test na splash screen 
        Dim zobrazitSplash As Boolean = True
        If UBound(Parametry) >= 2 Then
            If Parametry(2) = "N" Or Parametry(2) = "P" Then zobrazitSplash = False
        End If
        If zobrazitSplash Then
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
' With UI flag Y the dialog opens again after each run and after an error.
LabNacitatparametry:
        If nacitatparametry Then
            If UBound(Parametry) < 1 Then
                ReDim Parametry(1)
                FrmParams.TxtData.Text = adresarvar
            Else
                FrmParams.TxtData.Text = Parametry(1)
            End If

            ' načtení formu pro aktualizaci parametrů 
            FrmParams.Tag = souborcfg
            FrmParams.ShowDialog()

            ' Konec clears the folder, which ends the program.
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

            Parametry(4) = IIf(FrmParams.ChkPorPrf.Checked, "Y", "N")
            Parametry(5) = IIf(FrmParams.ChkQvscas.Checked, "Y", "N")
            Parametry(6) = IIf(FrmParams.ChkQV.Checked, "Y", "N")
            Parametry(7) = IIf(FrmParams.ChkMtdjX.Checked, "Y", "N")
            ' T covers the aggregated profiles too, so it wins over A.
            If FrmParams.ChkPrfcasjT.Checked Then
                Parametry(8) = "T"
            ElseIf FrmParams.ChkPrfcasjA.Checked Then
                Parametry(8) = "A"
            Else
                Parametry(8) = "N"
            End If
            Parametry(9) = IIf(FrmParams.ChkRadaJakT.Checked, "Y", "N")
            Parametry(10) = IIf(FrmParams.ChkOdbourVst.Checked, "Y", "N")
            Parametry(11) = IIf(FrmParams.ChkOpa.Checked, "Y", "N")
        End If

        ' inicializace příznaků
        dokonceno = False

        ' příznak UI, jiná hodnota než N a P znamená Y
        polepom = Parametry(2)
        If polepom <> "N" And polepom <> "P" Then polepom = "Y"

        If ukoncit Then GoTo Err_Handler
        logtext = ClassProgress.zpracProgress(startproc, 0, "zpracování parametrů", ProgressUk, LblUk, LblUkT, "", starttime, prgname)

        If UBound(Parametry) < povparams Then
            logtext = "Chybné parametry volání programu (očekáváno " & povparams & " parametrů) !"
            GoTo Err_Handler
        End If

        ' kontrola existence adresáře s úlohou 
        If Directory.Exists(Parametry(1)) = False Then
            logtext = "Chybné parametry volání programu (neplatná složka úlohy) !"
            GoTo Err_Handler
        End If
        Text = prgfullname & " [" & Dir(Parametry(1), FileAttribute.Directory) & "]"

        ' zámek proti spuštění během výpočtu
        If Parametry(3) = "Y" Then
            paramlock = "Y"
        Else
            paramlock = "N"
        End If

        ' volby výpočtu: Y/N, zápis časových řad aktivit N/A/T
        For i = 4 To povparams
            If i = 8 Then
                If Parametry(i) <> "N" And Parametry(i) <> "A" And Parametry(i) <> "T" Then
                    logtext = "Chybné parametry volání programu (parametr " & i & ": N/A/T) !"
                    GoTo Err_Handler
                End If
            ElseIf Parametry(i) <> "Y" And Parametry(i) <> "N" Then
                logtext = "Chybné parametry volání programu (parametr " & i & ": Y/N) !"
                GoTo Err_Handler
            End If
        Next

        ' načtení konfigurace cfg a vstupních dat (chyba skočí na Err_Handler s popisem v logtext)
        logtext = ClassProgress.zpracProgress(startproc, 0, "načítání konfigurace cfg", ProgressUk, LblUk, LblUkT, "", starttime, prgname)
        nacistUlohu(souborcfg, Parametry)

        logtext = "Požadovaný výpočet (simulace jakosti vody) není součástí této verze programu !"
        GoTo Err_Handler

        ' Ošetření chyby 
Err_Handler:
        On Error Resume Next

        FileClose()
        ' The err file is written only when the cfg gave it a name.
        If souborerr <> "" Then File.WriteAllText(CStr(souborerr), CStr(prgfullname))

        If ukoncit = True Then
            logtext = "ukončení výpočtu na žádost uživatele"
        End If

        ClassProgress.zpracProgress(startproc, 100, "výpočet skončil chybou (" & logtext & ")", ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)

        If polepom = "Y" Then FrmMsgBox.zprava(Text, "Chyba: " & Chr(13) & Chr(10) & logtext, False, False, "CRITICAL")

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

    ''' <summary>
    ''' Reads prg.cfg (SEPARATOR, @LOG, @ERR, @MSG and the FILE descriptors: path, columns, types,
    ''' code), loads the inputs that the options in parametry ask for, and sets the method codes
    ''' that the decay routines compare against. An error is raised with its text in logtext.
    ''' </summary>
    Sub nacistUlohu(ByVal cfg As Object, ByVal parametry As Object)
        Dim i, j, radek, pole As Object

        adresarvar = parametry(1)

        ' načtení cfg souboru 
        If File.Exists(CStr(cfg)) = False Then
            logtext = "Soubor " & cfg & " neexistuje !"
            Err.Raise(vbObjectError + 1, prgname, logtext)
        End If
        FileOpen(1, CStr(cfg), OpenMode.Input)
        Do While Not EOF(1)
            radek = LineInput(1)
            pole = Split(radek, "#")
            If InStr(radek, "SEPARATOR#", CompareMethod.Text) = 1 Then
                odd = pole(1)
                If odd = "" Then odd = "#"
            ElseIf InStr(radek, "FILE#@LOG#", CompareMethod.Text) = 1 Then
                souborlog = adresarvar & "\" & pole(2)
            ElseIf InStr(radek, "FILE#@ERR#", CompareMethod.Text) = 1 Then
                souborerr = adresarvar & "\" & pole(2)
            ElseIf InStr(radek, "FILE#@MSG#", CompareMethod.Text) = 1 Then
                soubormsg = adresarvar & "\" & pole(2)
            ElseIf InStr(radek, "FILE#", CompareMethod.Text) = 1 And UBound(pole) >= 4 Then
                ' FILE#kód#soubor#sloupce#typy#... gives path, columns, types and code.
                Dim popis As Object = {adresarvar & "\" & pole(2), pole(3), pole(4), pole(1)}
                Select Case UCase(pole(1))
                    Case "PRF_JEV" : souborprfjev = popis
                    Case "VYMEZ_UZ" : souborvymezuz = popis
                    Case "PRF_CASJ" : souborprfcasj = popis
                    Case "PRF_CASJV" : souborprfcasjv = popis
                    Case "PRF_JV" : souborprfjv = popis
                    Case "UTOK_CASJ" : souborutokcasj = popis
                    Case "JAK_VST" : souborjakvst = popis
                    Case "JAK_VSTDAT" : souborjakvstdat = popis
                    Case "UK_JAK" : souborukjak = popis
                    Case "UTOK" : souborutok = popis
                    Case "UTOK_QV" : souborutokqv = popis
                    Case "NA_MTDJ" : soubornamtdj = popis
                    Case "SNA_MTDJ" : souborsnamtdj = popis
                    Case "SNA_MTDJKF" : souborsnamtdjkf = popis
                    Case "UTOK_MTDJ" : souborutmtdj = popis
                    Case "SUTOK_MTDJ" : souborsutmtdj = popis
                    Case "SUTOK_MTDJKF" : souborsutmtdjkf = popis
                    Case "S_REDP" : souborsredp = popis
                    Case "OPA_UTOK" : souboropautok = popis
                    Case "OPA_NAD" : souboropanad = popis
                    Case "PRFVS_CAS" : souborprfvscas = popis
                    Case "RADA_QM" : souborradaqm = popis
                    Case "RADA_JAKT" : souborradajakt = popis
                    Case "NADRZ" : soubornadrz = popis
                End Select
            End If
        Loop
        FileClose(1)

        ' definice oddělovače 
        If UCase(odd) = "TAB" Then odd = ControlChars.Tab

        ' zalogování parametrů modulu 
        logtext = ClassProgress.zpracProgress(startproc, 0, "verze: " & prgfullname & " " & prgverze, ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        logtext = ClassProgress.zpracProgress(startproc, 0, "začátek zpracování", ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        logtext = ClassProgress.zpracProgress(startproc, 0, "data: " & adresarvar, ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        radek = Split("aktivace uživatelského rozhraní;aktivace zámku aplikace během výpočtu;výpočet bez zadaného pořadí profilů;průtokové řady z tabulky prfvs_cas;rychlost proudění z charakteristik Q-V;individuální metody úseků/nádrží;zápis časových řad aktivit (N/A/T);zadané koncentrace v toku (rada_jakt);odbourávání pro každý vstup samostatně;navržená opatření", ";")
        For i = 0 To UBound(radek)
            logtext = ClassProgress.zpracProgress(startproc, 0, Mid(radek(i) & Space(47), 1, 47) & ": " & parametry(i + 2), ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        Next

        ' načtení vstupních dat, volitelné jen podle voleb výpočtu
        prfjev = nacistVstup(souborprfjev, "PRF_JEV")
        vymezuz = nacistVstup(souborvymezuz, "VYMEZ_UZ")
        prfcasj = nacistVstup(souborprfcasj, "PRF_CASJ")
        prfcasjv = nacistVstup(souborprfcasjv, "PRF_CASJV")
        utokcasj = nacistVstup(souborutokcasj, "UTOK_CASJ")
        jakvst = nacistVstup(souborjakvst, "JAK_VST")
        jakvstdat = nacistVstup(souborjakvstdat, "JAK_VSTDAT")
        ukjak = nacistVstup(souborukjak, "UK_JAK")
        utok = nacistVstup(souborutok, "UTOK")
        snamtdj = nacistVstup(souborsnamtdj, "SNA_MTDJ")
        snamtdjkf = nacistVstup(souborsnamtdjkf, "SNA_MTDJKF")
        sutmtdj = nacistVstup(souborsutmtdj, "SUTOK_MTDJ")
        sutmtdjkf = nacistVstup(souborsutmtdjkf, "SUTOK_MTDJKF")
        sredp = nacistVstup(souborsredp, "S_REDP")
        If parametry(6) = "Y" Then utokqv = nacistVstup(souborutokqv, "UTOK_QV")
        If parametry(7) = "Y" Then
            utmtdj = nacistVstup(souborutmtdj, "UTOK_MTDJ")
            namtdj = nacistVstup(soubornamtdj, "NA_MTDJ")
        End If
        If parametry(11) = "Y" Then
            opautok = nacistVstup(souboropautok, "OPA_UTOK")
            opanad = nacistVstup(souboropanad, "OPA_NAD")
        End If

        ' kódy metod odbourávání a jejich koeficientů
        anoneAno = "Y"
        metutR1 = "R1"
        metutZL = "ZL"
        metnaOE = "OE"
        metnaVL = "VL"
        metnaZL = "ZL"
        metutkfR1K1 = "K1"
        metutkfR1K2 = "K2"
        metutkfR1K3 = "K3"
        metutkfZLMN = "MN"
        metnakfOEK1 = "K1"
        metnakfOEK2 = "K2"
        metnakfVLK1 = "K1"
        metnakfZLMN = "MN"

        ' Columns 75 (reach) and 76 (reservoir) hold a decay scheme such as "R1 K1 0,2 K2 0 K3 1":
        ' the method code, then coefficient and value pairs. Column 74 becomes the first utokqv
        ' row of the profile's reach, or -1 when its velocity comes from the formula.
        For i = 0 To UBound(prfjev, 2)
            prfjev(75, i) = Split(prfjev(75, i))
            prfjev(76, i) = Split(prfjev(76, i))
            prfjev(74, i) = -1
            If parametry(6) = "Y" Then
                For j = 0 To UBound(utokqv, 2)
                    If utokqv(0, j) = prfjev(6, i) Then
                        prfjev(74, i) = j
                        Exit For
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Loads one input by its descriptor. A file that is missing or can't be read raises an error.
    ''' </summary>
    Private Function nacistVstup(ByVal soubor As Object, ByVal kod As Object) As Object
        Dim pole As Object
        If ukoncit Then Err.Raise(vbObjectError + 2, prgname, "ukončení výpočtu na žádost uživatele")
        logtext = ClassProgress.zpracProgress(startproc, 0, "načítání " & kod, ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        pole = ClassIO.nacistSoubor(CStr(soubor(0)), CStr(soubor(1)), CStr(soubor(2)), CStr(odd), -1, LblUkN)
        If UBound(pole) = -1 Then
            logtext = "Chyba při načítání souboru (" & kod & ") !" & Chr(10) & soubor(0)
            Err.Raise(vbObjectError + 1, prgname, logtext)
        End If
        Return pole
    End Function

End Class
