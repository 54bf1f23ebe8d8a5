' Runs one task-folder operation picked by the typ code: importing a task or an update set (IMP,
' IMPUPD), exporting either one (EXP, EXPUPD), copying a task (COPY), mailing its files (MAIL), or
' changing, checking or standardising its table structure (SESTAV, CHECK, STD). It first works out
' the source folder adr and the target folder adrtimp from the main form and dialogs, then
' validates them and copies or attaches the files. Next it checks each table against the data
' model of the current build uimode and writes the task protocol and info files. Cancels and
' normal ends meet at konecbezhlaseni, which removes temporary zip folders; errors go to chyba.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports DLLTOOLS

Partial Module ModulePublic
    ''' <summary>
    ''' typ is untyped and compared as text, so it must match one of the nine codes exactly; any
    ''' other value returns at the final Else branch of the setup chain before anything is read or
    ''' copied. Most locals are Variants, which Option Strict Off allows.
    ''' </summary>
    Public Sub ulohaExpImpCopy(ByVal typ)
        ' Any runtime error jumps to chyba, which shows chybamsg or a generic message. Such errors
        ' include a line without "#" in the update info file or a File.Copy that cannot complete.
        ' The explicit error jumps for unzip, mail and zip failures set chybamsg first.
        On Error GoTo chyba
        FrmMain.Cursor = Cursors.WaitCursor
        ' The MAPI mail object is created for every mode but only MAIL uses it: it adds
        ' attachments in the copy loop and sends once at the end.
        Dim mailmapi As New ModuleMail.mapiMail
        Dim zprava, textzpravy, vysl, adrtimp, uloziste, jmenotimp, adrwebmap, adr, fname, fsoubory, cilsoubor, zpravaaktual, casukoncen, varzipuser, varzipexp, xpoc, xpoc2, celkem, nalezeno, mailvysl, ikona, dodatek
        Dim i, j, k, n
        Dim soubor As FileInfo
        zprava = ""
        textzpravy = ""
        ' varzipuser and varzipexp record whether the user chose a zip file for import or export.
        ' They later rescale the progress bar and decide which temporary folder is deleted at
        ' konecbezhlaseni.
        varzipuser = False
        varzipexp = False
        ' starttime is not declared here, so it is shared state read by the progress display.
        ' casukoncen takes the same moment and is used as the creation or update date written to
        ' the protocol and info files.
        starttime = Now
        casukoncen = Now
        Dim steptime
        steptime = 1
        Dim chybamsg As String = ""
        Dim varupozorneni As Boolean = False
        ' Puts the bar at 1 percent with an empty step text before any dialog opens.
        ClassProgress.zpracProgress("1/1", steptime, "", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, FrmMain.Text)
        ' Folder dialogs open at the root of the drive that holds the application folder
        ' adresarexe.
        FrmMain.FolderBrowserDialog.SelectedPath = System.IO.Directory.GetDirectoryRoot(adresarexe)
        Dim aktnazev As String = ""
        ' Both import modes need a selected storage folder in LstUloziste, because the target path
        ' adrtimp is built from its text.
        If typ = "IMP" Or typ = "IMPUPD" Then
            aktnazev = "import úlohy"
            ' složka úloh, do níž je import prováděn, není aktuálně vybrána
            If FrmMain.LstUloziste.SelectedItems.Count = 0 Then
                FrmMsgBox.zprava(FrmMain.Text, "Není vybrána složka úloh, do níž má být úloha importována!", False, False, "EXCLAMATION")
                GoTo konecbezhlaseni
            End If
            If typ = "IMPUPD" Then
                ' kontrola, zda je možno data importovat
                ' pokud je aktuálně vybrána uživatelem změněná úloha, je možno tuto zachovat a doplnit k ní data
                ' jinak je nutno nejprve provést standardizaci úlohy
                For i = 0 To UBound(ulohy, 2)
                    ' ulohy is scanned column by column. Row 1 holds a state code compared with
                    ' the Tag of TxtUlohaStav, row 2 the state name shown to the user, and row 4 a
                    ' flag. An update import stops when the row for the current state has any flag
                    ' other than "Y"; if no row matches, the update goes on.
                    If ulohy(1, i) = FrmMain.TxtUlohaStav.Tag And ulohy(4, i) <> "Y" Then
                        FrmMsgBox.zprava(FrmMain.Text, "Pro stav řešení úlohy " & Chr(34) & ulohy(2, i) & Chr(34) & " není aktualizace/doplnění dat úlohy povoleno!", False, False, "CRITICAL")
                        GoTo konecbezhlaseni
                    End If
                Next
            End If
            ' Only a full import calls ulohaAktivace, and it does so before the source is chosen.
            If typ = "IMP" Then
                ulohaAktivace("D", False)
            End If
            ' The list dialog returns "YES" followed by the chosen item when confirmed; anything
            ' else counts as cancel. Only the exact text "Složka" after the prefix selects the
            ' folder branch, so "YESSoubor zip" leads to the zip branch.
            Dim volba As Object = FrmMsgBox.zpravaInputList(FrmMain.Text, "Zvolte formát importovaných dat." & vbCrLf & "Data mohou být importována ze složky nebo z komprimovaného souboru zip." & vbCrLf & vbCrLf & "Import bude proveden z:", "Složka" & ";" & "Soubor zip", False, True, "INPUT")
            If Mid(volba, 1, 3) = "YES" Then
                If Mid(volba, 4) = "Složka" Then
                    FrmMain.FolderBrowserDialog.ShowNewFolderButton = False
                    FrmMain.FolderBrowserDialog.Description = "Importovaná úloha (složka):"
                    vysl = FrmMain.FolderBrowserDialog.ShowDialog()
                    ' The dialog result is compared with MsgBoxResult.Ok, which has the same value
                    ' 1 as DialogResult.OK; any other button ends the run without a message.
                    If vysl <> MsgBoxResult.Ok Then
                        GoTo konecbezhlaseni
                    End If
                    adr = FrmMain.FolderBrowserDialog.SelectedPath
                Else
                    varzipuser = True
                    FrmMain.OpenFileDialog.DefaultExt = "zip"
                    FrmMain.OpenFileDialog.Filter = "soubory zip|*.zip"
                    FrmMain.OpenFileDialog.FileName = ""
                    vysl = FrmMain.OpenFileDialog.ShowDialog()
                    If vysl <> MsgBoxResult.Ok Then
                        GoTo konecbezhlaseni
                    End If
                    ' The zip is unpacked under adresartmp while the bar runs up to 65 percent.
                    ' unZip returns either the folder to import from or "ERR". Because varzipuser
                    ' is already set, that unpacked folder is deleted again at konecbezhlaseni.
                    adr = unZip(FrmMain.OpenFileDialog.FileName, adresartmp & "\~impzip", steptime, 65, starttime, aktnazev)
                    If adr = "ERR" Then
                        chybamsg = "Chyba při pokusu o načtení souboru ZIP:" & vbCrLf & FrmMain.OpenFileDialog.FileName
                        GoTo chyba
                    End If
                End If
            Else
                GoTo konecbezhlaseni
            End If
            ' A full import needs the task info file fsouborinfo in the source root, and an update
            ' needs fsouborinfoupd. The test runs after unpacking, so for a zip it looks at the
            ' unpacked content.
            If typ = "IMP" And Not File.Exists(adr & "\" & fsouborinfo) Then
                FrmMsgBox.zprava(FrmMain.Text, "Zadaná složka úlohy pro import" & vbCrLf & Chr(34) & adr & Chr(34) & vbCrLf & "neobsahuje platnou úlohu.", False, False, "CRITICAL")
                GoTo konecbezhlaseni
            End If
            If typ = "IMPUPD" And Not File.Exists(adr & "\" & fsouborinfoupd) Then
                FrmMsgBox.zprava(FrmMain.Text, "Zadaná složka úlohy pro import" & vbCrLf & Chr(34) & adr & Chr(34) & vbCrLf & "neobsahuje platná data pro aktualizaci/doplnění úlohy.", False, False, "CRITICAL")
                GoTo konecbezhlaseni
            End If
            ' název importované úlohy
            fname = VB.Dir(adr, vbDirectory)
            ' umístění v adresáři úloh
            uloziste = FrmMain.LstUloziste.SelectedItems.Item(0).Text
            ' fname is the last element of the source path as Dir returns it, e.g. "A" for a
            ' source "D:\Data\A", and is offered as the default name. For IMPUPD the target name
            ' instead comes from the task selected in LstVarianta, so adrtimp then points at an
            ' existing task folder.
            If typ = "IMP" Then
                ' jméno importované úlohy - je možno jej editovat 
                jmenotimp = FrmMsgBox.zpravaInput("Import úlohy", "Importovat úlohu " & Chr(34) & fname & Chr(34) & " jako:", fname, False, True, "INPUT")
                ' On confirm the input dialog prefixes "YES" to the edited text, and the rest
                ' after three characters becomes the new name, e.g. "YESA2" imports as "A2".
                If Mid(jmenotimp, 1, 3) = "YES" Then
                    jmenotimp = Mid(jmenotimp, 4)
                Else
                    GoTo konecbezhlaseni
                End If
            ElseIf typ = "IMPUPD" Then
                ' jméno aktualizační sady
                jmenotimp = FrmMain.LstVarianta.SelectedItems.Item(0).Text
            End If
            ' adresář ve kterém je úloha exportována
            adrtimp = uloziste & "\" & jmenotimp
        ElseIf typ = "EXP" Or typ = "EXPUPD" Then
            ' An export needs a selected task, whose name is also the default export name. The
            ' source folder adr is later rebuilt from the LstUloziste selection and this task
            ' name, whichever format is chosen.
            aktnazev = "export úlohy"
            ' exportováná úloha není aktuálně vybrána
            If FrmMain.LstVarianta.SelectedItems.Count = 0 Then
                FrmMsgBox.zprava(FrmMain.Text, "Není vybrána úloha pro export!", False, False, "EXCLAMATION")
                GoTo konecbezhlaseni
            End If
            ' název exportované úlohy = název adresáře v adresáři úložiště
            fname = FrmMain.LstVarianta.SelectedItems.Item(0).Text
            ' úložiště exportované úlohy
            Dim trg As Object = FrmMain.LstUloziste.SelectedItems.Item(0).Text
            ' jméno exportované úlohy - je možno jej editovat 
            jmenotimp = FrmMsgBox.zpravaInput("Export úlohy", "Exportovat úlohu " & Chr(34) & fname & Chr(34) & " jako:", fname, False, True, "INPUT")
            If Mid(jmenotimp, 1, 3) = "YES" Then
                jmenotimp = Mid(jmenotimp, 4)
            Else
                GoTo konecbezhlaseni
            End If
            ' upřesnění formátu 
            Dim volba As Object = FrmMsgBox.zpravaInputList(FrmMain.Text, "Zvolte formát exportu dat." & vbCrLf & "Data mohou být exportována do složky nebo do komprimovaného souboru zip." & vbCrLf & vbCrLf & "Export provést do:", "Složka" & ";" & "Soubor zip", False, True, "INPUT")
            If Mid(volba, 1, 3) = "YES" Then
                If Mid(volba, 4) = "Složka" Then
                    FrmMain.FolderBrowserDialog.ShowNewFolderButton = True
                    FrmMain.FolderBrowserDialog.Description = "Cíl exportu (složka):"
                    vysl = FrmMain.FolderBrowserDialog.ShowDialog()
                    If vysl <> MsgBoxResult.Ok Then
                        GoTo konecbezhlaseni
                    End If
                    ' The adr set here is replaced by the source path once the format is chosen;
                    ' only uloziste keeps the chosen folder, so the export lands in a new
                    ' subfolder named jmenotimp.
                    adr = FrmMain.FolderBrowserDialog.SelectedPath
                    uloziste = FrmMain.FolderBrowserDialog.SelectedPath
                Else
                    ' For a zip export the task is first copied under adresartmp into a subfolder
                    ' named after the export. doZip packs it later; SaveFileDialog only supplies
                    ' the zip path.
                    varzipexp = True
                    FrmMain.SaveFileDialog.DefaultExt = "zip"
                    FrmMain.SaveFileDialog.Filter = "soubory zip|*.zip"
                    ' The proposed zip name is the export name, an underscore and today's date in
                    ' yyyyMMdd form.
                    FrmMain.SaveFileDialog.FileName = jmenotimp & "_" & VB.Format(Now, "yyyyMMdd") & ".zip"
                    vysl = FrmMain.SaveFileDialog.ShowDialog()
                    If vysl <> MsgBoxResult.Ok Then
                        GoTo konecbezhlaseni
                    End If
                    uloziste = adresartmp & "\~expzip"
                End If
            Else
                GoTo konecbezhlaseni
            End If
            ' adresář aktuálního umístění exportované úlohy
            adr = trg & "\" & fname
            ' adresář pro uložení exportované úlohy
            adrtimp = uloziste & "\" & jmenotimp
        ElseIf typ = "COPY" Then
            ' kopírovaná úloha není aktuálně vybrána
            If FrmMain.LstVarianta.SelectedItems.Count = 0 Then
                FrmMsgBox.zprava(FrmMain.Text, "Není vybrána úloha, na jejímž základě by bylo možné novou úlohu vytvořit!", False, False, "EXCLAMATION")
                GoTo konecbezhlaseni
            End If
            ' dialog pro upřesnění kopírované úlohy
            ulohaKopieDialog("COPY")
            ' The copy dialog has filled FrmKopieUlohy; its storage, name and web-map fields are
            ' read right after it closes. An empty name or storage is treated as cancel.
            fname = FrmMain.LstVarianta.SelectedItems.Item(0).Text
            Dim trg As Object = FrmMain.LstUloziste.SelectedItems.Item(0).Text
            ' adresář pro uložení kopie úlohy (složka a název úlohy)
            uloziste = FrmKopieUlohy.CmbUloziste.Text
            jmenotimp = FrmKopieUlohy.TextUloha.Text
            ' adrwebmap is used only after the table check, to set the coordinate range of the new
            ' task's web map.
            adrwebmap = FrmKopieUlohy.CmbWebmap.Text
            If jmenotimp = "" Or uloziste = "" Then
                GoTo konecbezhlaseni
            End If
            adr = trg & "\" & fname
            adrtimp = uloziste & "\" & jmenotimp
            aktnazev = "kopie úlohy"
        ElseIf typ = "MAIL" Then
            ' MAIL needs only the source folder: no target folder is created, and files are
            ' attached from where they are.
            aktnazev = "odesílání e-mailem"
            ' odesílaná úloha není aktuálně vybrána
            If FrmMain.LstVarianta.SelectedItems.Count = 0 Then
                FrmMsgBox.zprava(FrmMain.Text, "Není vybrána úloha pro odeslání souborů e-mailem!", False, False, "EXCLAMATION")
                GoTo konecbezhlaseni
            End If
            fname = FrmMain.LstVarianta.SelectedItems.Item(0).Text
            ' úložiště exportované úlohy
            Dim trg As Object = FrmMain.LstUloziste.SelectedItems.Item(0).Text
            ' adresář aktuálního umístění odesílané úlohy
            adr = trg & "\" & fname
        ElseIf typ = "SESTAV" Then
            ' SESTAV, CHECK and STD work in place. adrtimp is the selected task folder itself and
            ' adr stays unset, so the source-folder test below leaves these modes out.
            If FrmMain.LstVarianta.SelectedItems.Count = 0 Then
                FrmMsgBox.zprava(FrmMain.Text, "Není vybrána úloha pro změnu sestavení!", False, False, "EXCLAMATION")
                GoTo konecbezhlaseni
            End If
            Dim vysl2
            ' zmenydat(0) holds the task's current build and uimode the build of the running
            ' application. Two dialogs must pass: the first must not return "CANCEL" and the
            ' second must not return "NO".
            vysl2 = FrmMsgBox.zprava(FrmMain.Text, "Opravdu chcete změnit typ úlohy/sestavení z " & zmenydat(0) & " na " & uimode & " ?" & vbCrLf & "Pozor: Struktura dat úlohy nebo datový obsah nemusí splňovat podmínky nového sestavení!" & vbCrLf & vbCrLf & "Jestliže se pro převod rozhodnete, aplikace provede doplnění případných chybějících datových souborů prázdnými tabulkami," & vbCrLf & "doplní případné chybějící sloupce do struktury existujících tabulkek a odstraní případné nedefinované sloupce (včetně dat)" & vbCrLf & "a zároveň změní stav řešení úlohy na novou úlohu." & vbCrLf & "Stávající výstupní data nebudou při převodu odstraněna.", False, True, "QUESTION")
            If vysl2 = "CANCEL" Then GoTo konecbezhlaseni
            vysl2 = FrmMsgBox.zprava(FrmMain.Text, "Potvrzení změny typu úlohy/sestavení z " & zmenydat(0) & " na " & uimode & "." & vbCrLf & vbCrLf & "Ano, opravdu chci provést změnu typu úlohy/sestavení.", True, False, "EXCLAMATION")
            If vysl2 = "NO" Then GoTo konecbezhlaseni
            ' název pracované úlohy
            jmenotimp = FrmMain.LstVarianta.SelectedItems.Item(0).Text
            ' úložiště pracované úlohy
            uloziste = FrmMain.LstUloziste.SelectedItems.Item(0).Text
            ' název adresáře s úlohou
            adrtimp = uloziste & "\" & jmenotimp
        ElseIf typ = "CHECK" Then
            If FrmMain.LstVarianta.SelectedItems.Count = 0 Then
                FrmMsgBox.zprava(FrmMain.Text, "Není vybrána úloha pro kontrolu struktury tabulek!", False, False, "EXCLAMATION")
                GoTo konecbezhlaseni
            End If
            ' název pracované úlohy
            jmenotimp = FrmMain.LstVarianta.SelectedItems.Item(0).Text
            ' úložiště pracované úlohy
            uloziste = FrmMain.LstUloziste.SelectedItems.Item(0).Text
            ' název adresáře s úlohou
            adrtimp = uloziste & "\" & jmenotimp
        ElseIf typ = "STD" Then
            If FrmMain.LstVarianta.SelectedItems.Count = 0 Then
                FrmMsgBox.zprava(FrmMain.Text, "Není vybrána úloha pro standardizaci struktury tabulek!", False, False, "EXCLAMATION")
                GoTo konecbezhlaseni
            End If
            Dim vysl2
            ' STD asks the same two questions as SESTAV. Later it does not call infoUlozit, so the
            ' task state stays as it was.
            vysl2 = FrmMsgBox.zprava(FrmMain.Text, "Opravdu chcete provést standardizaci tabulek úlohy?" & vbCrLf & "Pozor: Struktura dat úlohy nebo datový obsah mohou být změněny!" & vbCrLf & vbCrLf & "Jestliže se pro standardizaci rozhodnete, aplikace provede doplnění případných chybějících datových souborů prázdnými tabulkami," & vbCrLf & "doplní případné chybějící sloupce do struktury existujících tabulkek a odstraní případné nedefinované sloupce (včetně dat)." & vbCrLf & "Stávající výstupní data nebudou při převodu odstraněna ani nebude změněn údaj o stavu řešení úlohy.", False, True, "QUESTION")
            If vysl2 = "CANCEL" Then GoTo konecbezhlaseni
            vysl2 = FrmMsgBox.zprava(FrmMain.Text, "Potvrzení provedení standardizace tabulek." & vbCrLf & vbCrLf & "Ano, opravdu chci provést standardizaci struktury tabulek vybrané úlohy.", True, False, "EXCLAMATION")
            If vysl2 = "NO" Then GoTo konecbezhlaseni
            ' název pracované úlohy
            jmenotimp = FrmMain.LstVarianta.SelectedItems.Item(0).Text
            ' úložiště pracované úlohy
            uloziste = FrmMain.LstUloziste.SelectedItems.Item(0).Text
            ' název adresáře s úlohou
            adrtimp = uloziste & "\" & jmenotimp
        Else
            Exit Sub
        End If
        ' kontrola zdrojového adresáře úlohy resp. souborů určených k exportu
        If Not Directory.Exists(adr) And typ <> "SESTAV" And typ <> "CHECK" And typ <> "STD" Then
            FrmMsgBox.zprava(FrmMain.Text, "Zdrojová složka dat" & vbCrLf & Chr(34) & adr & Chr(34) & vbCrLf & "nebyla nalezena. ", False, False, "CRITICAL")
        ElseIf Directory.Exists(adrtimp) And (typ = "EXP" Or typ = "IMP" Or typ = "COPY" Or typ = "EXPUPD") Then
            ' The target must not exist yet for EXP, IMP, COPY and EXPUPD; IMPUPD is left out
            ' because it writes into an existing task. After either message the chain falls
            ' straight to konecbezhlaseni, so a temporary zip folder is still removed. The folder
            ' creation that follows skips MAIL, SESTAV, CHECK and STD, and for an existing folder
            ' it leaves the contents untouched.
            FrmMsgBox.zprava(FrmMain.Text, "Cílová složka úlohy" & vbCrLf & Chr(34) & adrtimp & Chr(34) & vbCrLf & "již existuje. " & vbCrLf & vbCrLf & "Zvolte jiné umístění nebo jiné označení úlohy.", False, False, "EXCKLAMATION")
        Else
            ' kontrola zda adresář již existuje - pokud ne, vytvoření nové složky (mimo režim odeslání e-mailem, standardizace, kontrola a úprava sestavení úlohy)
            If typ <> "MAIL" And typ <> "SESTAV" And typ <> "CHECK" And typ <> "STD" Then Directory.CreateDirectory(adrtimp)
            ' Only the update reads the source's update info file here; this loop changes zmenydat
            ' and nothing is written to disk.
            If typ = "IMPUPD" Then
                ' při doplnění dat do úlohy musí existovat vstupní složka
                If Not Directory.Exists(adrtimp) Then
                    FrmMsgBox.zprava(FrmMain.Text, "Cílová složka úlohy" & vbCrLf & Chr(34) & adrtimp & Chr(34) & vbCrLf & "nebyla nalezena. ", False, False, "CRITICAL")
                    GoTo konecbezhlaseni
                End If
                ' kontrola zda zdrojový adresář obsahuje požadovaný soubor
                FileOpen(1, adr & "\" & fsouborinfoupd, OpenMode.Input)
                ' The update info file is read one line at a time with the fixed file number 1;
                ' every early exit from the loop closes it first.
                Do Until EOF(1)
                    Dim radek As Object
                    radek = Split(LineInput(1), "#")
                    ' Each line has the form KEY#VALUE. A line without "#" has no radek(1) and
                    ' ends in the error handler. The SESTAVENI line (written by EXPUPD) must name
                    ' the current build uimode.
                    If radek(0) = "SESTAVENI" And radek(1) <> uimode Then
                        FrmMsgBox.zprava(FrmMain.Text, "Aktualizaci/doplnění dat nelze provést, protože aktualizační data nejsou určena pro aktuální sestavení aplikace." & vbCrLf & "Aktuální sestavení aplikace: " & uimode & vbCrLf & "Aktualizační data: " & radek(1), False, False, "CRITICAL")
                        FileClose(1)
                        GoTo konecbezhlaseni
                    End If
                    ' Any STAV line blocks the update, whatever its value, unless the current task
                    ' state zmenydat(11) is NOVAULOHA.
                    If radek(0) = "STAV" And zmenydat(11) <> "NOVAULOHA" Then
                        FrmMsgBox.zprava(FrmMain.Text, "Aktualizaci/doplnění dat lze provést pouze do úlohy neobsahující výstupní data." & vbCrLf & vbCrLf & "Vytvořte kopii vybrané úlohy a aktualizaci/doplnění dat proveďte do této kopie.", False, False, "EXCLAMATION")
                        FileClose(1)
                        GoTo konecbezhlaseni
                    End If
                    ' TEXT1..TEXT6, or the alternative key tested on the same line, map to
                    ' zmenydat(4)..zmenydat(9). A value starting with "@" replaces the field, a
                    ' value starting with "+" and followed by text is appended after " + ", and
                    ' any other value is ignored. With a field of "Brno", "TEXT1#+north" gives
                    ' "Brno + north", "TEXT1#@Olomouc" gives "Olomouc", and "TEXT1#+" leaves
                    ' "Brno".
                    If radek(0) = "TEXT1" Or radek(0) = "NAZ_ULOHA" Then
                        If Mid(radek(1), 1, 1) = "@" Then
                            zmenydat(4) = Mid(radek(1), 2)
                        Else
                            If Mid(radek(1), 1, 1) = "+" And Mid(radek(1), 2) <> "" Then
                                zmenydat(4) = zmenydat(4) & " + " & Mid(radek(1), 2)
                            End If
                        End If
                    ElseIf radek(0) = "TEXT2" Or radek(0) = "OBLAST" Then
                        If Mid(radek(1), 1, 1) = "@" Then
                            zmenydat(5) = Mid(radek(1), 2)
                        Else
                            If Mid(radek(1), 1, 1) = "+" And Mid(radek(1), 2) <> "" Then
                                zmenydat(5) = zmenydat(5) & " + " & Mid(radek(1), 2)
                            End If
                        End If
                    ElseIf radek(0) = "TEXT3" Or radek(0) = "HYDROL" Then
                        If Mid(radek(1), 1, 1) = "@" Then
                            zmenydat(6) = Mid(radek(1), 2)
                        Else
                            If Mid(radek(1), 1, 1) = "+" And Mid(radek(1), 2) <> "" Then
                                zmenydat(6) = zmenydat(6) & " + " & Mid(radek(1), 2)
                            End If
                        End If
                    ElseIf radek(0) = "TEXT4" Or radek(0) = "POZ" Then
                        If Mid(radek(1), 1, 1) = "@" Then
                            zmenydat(7) = Mid(radek(1), 2)
                        Else
                            If Mid(radek(1), 1, 1) = "+" And Mid(radek(1), 2) <> "" Then
                                zmenydat(7) = zmenydat(7) & " + " & Mid(radek(1), 2)
                            End If
                        End If
                    ElseIf radek(0) = "TEXT5" Or radek(0) = "PARM" Then
                        If Mid(radek(1), 1, 1) = "@" Then
                            zmenydat(8) = Mid(radek(1), 2)
                        Else
                            If Mid(radek(1), 1, 1) = "+" And Mid(radek(1), 2) <> "" Then
                                zmenydat(8) = zmenydat(8) & " + " & Mid(radek(1), 2)
                            End If
                        End If
                    ElseIf radek(0) = "TEXT6" Or radek(0) = "POPIS" Then
                        If Mid(radek(1), 1, 1) = "@" Then
                            zmenydat(9) = Mid(radek(1), 2)
                        Else
                            If Mid(radek(1), 1, 1) = "+" And Mid(radek(1), 2) <> "" Then
                                ' The description field is joined with "~+ " rather than " + ".
                                ' "~" is the marker the update-set export writes in place of line
                                ' breaks.
                                zmenydat(9) = zmenydat(9) & "~+ " & Mid(radek(1), 2)
                            End If
                        End If
                    End If
                Loop
                FileClose(1)
            ElseIf typ = "EXPUPD" Then
                ' při exportu aktualizační datové sady dat
                ' výběr přenášených atributů vytvářené úlohy a výběr přenášených souborů
                FrmFiles.LblText.Visible = True
                FrmFiles.LstBoxText.Visible = True
                FrmFiles.LstBoxText.Items.Clear()
                ' naplnění obsahem textových polí pro výběr
                For i = 4 To 9
                    Dim trg As Object
                    ' i runs over zmenydat(4)..zmenydat(9), so i - 3 yields the keys TEXT1..TEXT6,
                    ' the same mapping the update reader uses.
                    trg = "TEXT" & i - 3
                    ' uilabels rows hold the build, the key and the label. The first label for the
                    ' current build is added in brackets, e.g. "TEXT2 [Area]"; without a match the
                    ' item has no brackets.
                    For j = 0 To UBound(uilabels, 2)
                        If uilabels(1, j) = uimode And uilabels(2, j) = trg Then
                            trg = trg & " [" & uilabels(3, j) & "]"
                            Exit For
                        End If
                    Next
                    Dim ntext
                    ntext = zmenydat(i)
                    ' A "#" would split the value when the file is read back as KEY#VALUE, and a
                    ' line break would end the line early for LineInput, so both are replaced.
                    ' Each item ends up as "TEXTn [label] +text".
                    ntext = Replace(ntext, "#", " ")
                    ntext = Replace(ntext, vbCrLf, "~")
                    ntext = Replace(ntext, vbLf, "~")
                    trg = trg & " +" & ntext
                    FrmFiles.LstBoxText.Items.Add(trg)
                Next
                ' výběr souborů pro přenos
                FrmFiles.ChkLstBoxFiles.Tag = adr
                ' The Tag keeps the task folder for FrmFiles, while the check list holds bare file
                ' names with no folder part.
                FrmFiles.ChkLstBoxFiles.Items.Clear()
                fsoubory = Directory.GetFiles(adr, "*.*", IO.SearchOption.AllDirectories)
                For i = 0 To UBound(fsoubory)
                    ' The protocol, both info files and fsouborxls are never offered for an update
                    ' set. The export folder gets its own protocol and update info file
                    ' afterwards.
                    If LCase(VB.Dir(fsoubory(i), FileAttribute.Normal)) <> LCase(fsouborlog) And LCase(VB.Dir(fsoubory(i), FileAttribute.Normal)) <> LCase(fsouborinfoupd) And LCase(VB.Dir(fsoubory(i), FileAttribute.Normal)) <> LCase(fsouborinfo) And LCase(VB.Dir(fsoubory(i), FileAttribute.Normal)) <> LCase(fsouborxls) Then
                        ' Only the bare name is listed, so files with the same name in different
                        ' subfolders appear once per file but look alike.
                        FrmFiles.ChkLstBoxFiles.Items.Add(VB.Dir(fsoubory(i), FileAttribute.Normal))
                    End If
                Next
                ' dialog výběru souborů určených k exportu/aktualizaci
                FrmFiles.ShowDialog()
                ' kontrola opuštění formuláře
                If FrmFiles.Tag = "CANCEL" Then GoTo konecbezhlaseni
            ElseIf typ = "COPY" Then
                ' při kopii se provede kopírování souborů a kontrola tabulek kopírované úlohy (viz "SESTAV", "CHECK", "STD")
            ElseIf typ = "MAIL" Then
                ' výběr odesílaných souborů
                FrmFiles.LblText.Visible = False
                FrmFiles.LstBoxText.Visible = False
                ' výběr souborů pro přenos
                FrmFiles.ChkLstBoxFiles.Tag = adr
                FrmFiles.ChkLstBoxFiles.Items.Clear()
                fsoubory = Directory.GetFiles(adr, "*.*", IO.SearchOption.AllDirectories)
                For i = 0 To UBound(fsoubory)
                    ' fsouborxls is never offered for mail. The protocol and task info start
                    ' checked, and every other file starts unchecked.
                    If LCase(VB.Dir(fsoubory(i), FileAttribute.Normal)) <> LCase(fsouborxls) Then
                        If LCase(VB.Dir(fsoubory(i), FileAttribute.Normal)) = LCase(fsouborlog) Or LCase(VB.Dir(fsoubory(i), FileAttribute.Normal)) = LCase(fsouborinfo) Then
                            FrmFiles.ChkLstBoxFiles.Items.Add(VB.Dir(fsoubory(i), FileAttribute.Normal), True)
                        Else
                            FrmFiles.ChkLstBoxFiles.Items.Add(VB.Dir(fsoubory(i), FileAttribute.Normal), False)
                        End If
                    End If
                Next
                ' dialog výběru souborů určených k exportu/aktualizaci
                FrmFiles.ShowDialog()
                ' kontrola opuštění formulářů
                If FrmFiles.Tag = "CANCEL" Then GoTo konecbezhlaseni
                ' příprava textu e-mailu
                zprava = uimode & " - úloha: " & fname
                textzpravy = ""
                textzpravy = textzpravy & vbCrLf & "--------------------------------------------------------------------------------------"
                textzpravy = textzpravy & vbCrLf & "Informace pro příjemce zprávy: "
                textzpravy = textzpravy & vbCrLf & vbCrLf & "Úloha " & Chr(34) & fname & Chr(34) & ":"
                For i = 0 To UBound(zmenydat)
                    If zmenydat(i) <> "" And i <= 9 Then
                        textzpravy = textzpravy & vbCrLf & "# " & zmenydat(i)
                    End If
                Next
                textzpravy = textzpravy & vbCrLf & vbCrLf & "Odesílaná data (soubory): "
            ElseIf typ = "SESTAV" Then
                ' při převodu sestavení úlohy se provede kontrola tabulek a případné doplnění (viz "CHECK", "STD")
            ElseIf typ = "CHECK" Then
                ' při kontrole struktury tabulek se provede kontrola tabulek bez jejich úpravy
            ElseIf typ = "STD" Then
                ' při úpravě struktury tabulek se provede kontrola a úprava tabulek
            End If
            FrmMain.Refresh()
            zpravaaktual = ""
            ' kopírování souborů úlohy resp. příprava příloh e-mailu
            If typ <> "SESTAV" And typ <> "CHECK" And typ <> "STD" Then
                ' SESTAV, CHECK and STD skip this block; their work is the table check further
                ' down.
                fsoubory = Directory.GetFiles(adr, "*.*", IO.SearchOption.AllDirectories)
                celkem = 0
                For i = 0 To UBound(fsoubory)
                    cilsoubor = Replace(fsoubory(i), adr, adrtimp, 1, 1, CompareMethod.Text)
                    soubor = New FileInfo(fsoubory(i))
                    ' celkem adds the size of every file scanned, whether or not it is copied, and
                    ' shows the running total in megabytes; 3 145 728 bytes counts as 3.0 MB.
                    celkem = celkem + soubor.Length
                    FrmMain.LblUkN.Text = VB.Format(celkem / 1024 / 1024, "# ### ##0.0") & " MB"
                    ' An update never overwrites the protocol, update info or task info of the
                    ' target task, so those three files stay as they were. They are named with the
                    ' separator that GetFiles gives.
                    If typ = "IMPUPD" And (LCase(cilsoubor) = LCase(adrtimp & Path.DirectorySeparatorChar & fsouborlog) Or LCase(cilsoubor) = LCase(adrtimp & Path.DirectorySeparatorChar & fsouborinfoupd) Or LCase(cilsoubor) = LCase(adrtimp & Path.DirectorySeparatorChar & fsouborinfo)) Then
                        ' soubory protokolu a informací o úloze se při aktualizaci dat nepřepisují
                    Else
                        ' přenášejí se pouze soubory vybrané uživatelem
                        nalezeno = True
                        ' For EXPUPD and MAIL a file goes through only when its bare name is among
                        ' the checked items, so same-named files in different subfolders are taken
                        ' together.
                        If typ = "EXPUPD" Or typ = "MAIL" Then
                            nalezeno = False
                            For j = 0 To FrmFiles.ChkLstBoxFiles.CheckedItems.Count - 1
                                If LCase(FrmFiles.ChkLstBoxFiles.CheckedItems(j)) = LCase(VB.Dir(fsoubory(i), FileAttribute.Normal)) Then
                                    nalezeno = True
                                    Exit For
                                End If
                            Next
                        End If
                        If nalezeno = True Then
                            ' File.Copy is called without overwrite and fails on an existing file,
                            ' so an update deletes the old file first. The other copying modes
                            ' write into a freshly created folder.
                            If typ = "IMPUPD" And File.Exists(cilsoubor) Then
                                File.Delete(cilsoubor)
                            End If
                            If typ = "MAIL" Then
                                ' Mail attaches the original file and lists its name in the body;
                                ' nothing is copied.
                                mailmapi.addAttachment(fsoubory(i))
                                textzpravy = textzpravy & vbCrLf & "# " & VB.Dir(fsoubory(i), FileAttribute.Normal)
                            Else
                                File.Copy(fsoubory(i), cilsoubor)
                            End If
                            If typ = "IMPUPD" Then
                                ' zpravaaktual gathers one line per updated file for the protocol
                                ' entry written after the loop.
                                zpravaaktual = zpravaaktual & vbCrLf & "aktualizován obsah souboru: " & fsoubory(i)
                            End If
                        End If
                    End If
                    ' COPY and EXPUPD spread the copy over 5 to 25 percent, leaving 25 to 95 for
                    ' the table check; other modes use 5 to 100. With 4 files, i = 1 gives 5 + 2/4
                    ' * 20 = 15. A zip export scales this to at most 35 so doZip can fill the
                    ' rest. A zip import maps it into 65 to 100 after unZip used the first 65, so
                    ' 100 becomes 100 * 0.35 + 65 = 100.
                    If typ = "COPY" Or typ = "EXPUPD" Then
                        steptime = 5 + (i + 1) / (UBound(fsoubory) + 1) * 20
                    Else
                        steptime = 5 + (i + 1) / (UBound(fsoubory) + 1) * 95
                    End If
                    If varzipexp = True Then
                        steptime = steptime * 0.35
                    ElseIf varzipuser = True Then
                        steptime = steptime * 0.35 + 65
                    End If
                    ClassProgress.zpracProgress("1/1", steptime, "kopírování souborů", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, aktnazev)
                Next
            End If
            ' zápis do protokolu úlohy
            If typ = "IMPUPD" Then
                ' The update is logged in the existing task protocol. When the source was a zip,
                ' the log names the zip file rather than the temporary folder.
                log(adrtimp & "\" & fsouborlog, True, True, "Aktualizace/doplnění dat úlohy.")
                If varzipuser = True Then
                    log(adrtimp & "\" & fsouborlog, True, False, "Zdrojová data pro aktualizaci: " & FrmMain.OpenFileDialog.FileName)
                Else
                    log(adrtimp & "\" & fsouborlog, True, False, "Zdrojová data pro aktualizaci: " & adr)
                End If
                log(adrtimp & "\" & fsouborlog, True, False, "zahájení aktualizace")
                log(adrtimp & "\" & fsouborlog, True, False, "provedena aktualizace dat v souborech" & zpravaaktual)
            ElseIf typ = "EXPUPD" Then
                ' EXPUPD and COPY start a fresh protocol in the new folder and record the task it
                ' was based on.
                log(adrtimp & "\" & fsouborlog, False, False, "Aktualizační datová sada")
                log(adrtimp & "\" & fsouborlog, False, False, "Nová úloha")
                log(adrtimp & "\" & fsouborlog, True, True, "Úloha vytvořena:  " & casukoncen)
                log(adrtimp & "\" & fsouborlog, True, False, "Založeno na úloze: " & FrmMain.LstVarianta.SelectedItems.Item(0).Text)
                log(adrtimp & "\" & fsouborlog, True, False, "kopírování dat")
            ElseIf typ = "COPY" Then
                log(adrtimp & "\" & fsouborlog, False, False, "Nová úloha")
                log(adrtimp & "\" & fsouborlog, True, True, "Úloha vytvořena:  " & casukoncen)
                log(adrtimp & "\" & fsouborlog, True, False, "Založeno na úloze: " & FrmMain.LstVarianta.SelectedItems.Item(0).Text)
                log(adrtimp & "\" & fsouborlog, True, False, "kopírování dat")
            ElseIf typ = "MAIL" Then
                ' při odeslání e-mailem se protokol úlohy nemění
            ElseIf typ = "SESTAV" Then
                log(adrtimp & "\" & fsouborlog, True, True, "Požadavek uživatele na měnu typu úlohy/sestavení z " & zmenydat(0) & " na " & uimode)
                log(adrtimp & "\" & fsouborlog, True, False, "zahájení změny typu úlohy/sestavení")
            ElseIf typ = "CHECK" Then
                log(adrtimp & "\" & fsouborlog, True, True, "Požadavek uživatele na kontrolu struktury tabulek")
                log(adrtimp & "\" & fsouborlog, True, False, "zahájení kontroly struktury tabulek pro sestavení " & uimode)
            ElseIf typ = "STD" Then
                log(adrtimp & "\" & fsouborlog, True, True, "Požadavek uživatele na standardizaci struktury tabulek")
                log(adrtimp & "\" & fsouborlog, True, False, "zahájení kontroly struktury tabulek pro sestavení " & uimode)
            End If
            zpravaaktual = ""
            xpoc = 0
            xpoc2 = 0
            'kontrola zda v rámci kopie úlohy, exportu aktualizační sady nebo převodu sestavení došlo ke zpracování všech tabulek
            If typ = "COPY" Or typ = "EXPUPD" Or typ = "SESTAV" Or typ = "CHECK" Or typ = "STD" Then
                ' The table check covers COPY, EXPUPD, SESTAV, CHECK and STD, all working on files
                ' already in adrtimp. xpoc counts single problems and xpoc2 affected tables for
                ' the closing summary.
                If typ = "COPY" Or typ = "EXPUPD" Then
                    ' kopie úlohy resp. export aktualizační datové sady - kontrola tabulek a odstranění exportu
                    log(adrtimp & "\" & fsouborlog, True, False, "kontrola struktury tabulek a odstranění výstupních dat úlohy")
                ElseIf typ = "SESTAV" Or typ = "STD" Then
                    ' kontrola tabulek (se změnou sestavení) úlohy
                    log(adrtimp & "\" & fsouborlog, True, False, "kontrola a úprava struktury tabulek")
                Else
                    ' kontrola tabulek (ke kontrole sestavení) úlohy
                    log(adrtimp & "\" & fsouborlog, True, False, "kontrola struktury tabulek")
                End If
                ' příprava přenosu/převodu datových souborů tabulek
                For i = 0 To UBound(ulohasoubory, 2)
                    ' ulohasoubory rows hold the table name (1), its file name (2) and the
                    ' ";"-separated column names of its model (3).
                    ClassProgress.zpracProgress("1/1", steptime, "kontrola tabulky " & ulohasoubory(1, i), FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, aktnazev)
                    ' ulohacopycompare gives, per build and table, a ";"-separated flag list
                    ' parallel to the column names. A table whose flags contain "G", or that has
                    ' no row for uimode, is not checked at all.
                    For j = 0 To UBound(ulohacopycompare, 2)
                        ' kontrola zda je tabulka dle aktualizovaného datového modelu součástí úlohy
                        If ulohacopycompare(1, j) = uimode And ulohacopycompare(2, j) = ulohasoubory(1, i) And InStr(ulohacopycompare(3, j), "G") = 0 Then
                            ' soubor dat tabulky v cílové složce úlohy
                            Dim sourcefile As Object = adrtimp & "\" & ulohasoubory(2, i)
                            ' The file is looked up in adrtimp, so COPY and EXPUPD check the copy,
                            ' never the source task. The header, split by the field separator odd,
                            ' gives the columns actually present.
                            If File.Exists(sourcefile) Then
                                ' načtení hlavičky souboru tabulky
                                Dim hlavicka() As Object = Split(ClassIO.nacistHlavicku(sourcefile), odd)
                                ' definice datového modelu kopírované tabulky                
                                Dim datovymodel() As Object = Split(ulohasoubory(3, i), ";")
                                ' definice datového modelu kopírované tabulky příslušného sestavení
                                Dim datovymodelsestav() As Object = Split(ulohacopycompare(3, j), ";")
                                Dim change As Boolean = True
                                'kontrola definice datového modelu - doplnění chybějících sloupců tabulky
                                For k = 0 To UBound(datovymodelsestav)
                                    ' Flags and model names share index k, so datovymodel must
                                    ' have at least as many entries as the flag list. Columns
                                    ' flagged "X" need not be in the file; any other model column
                                    ' missing from the header is logged and marks the table for
                                    ' rewriting.
                                    If datovymodelsestav(k) <> "X" Then
                                        Dim zarazka As Boolean = False
                                        For n = 0 To UBound(hlavicka)
                                            If hlavicka(n) = datovymodel(k) Then
                                                zarazka = True
                                                Exit For
                                            End If
                                        Next
                                        If zarazka = False Then
                                            log(adrtimp & "\" & fsouborlog, True, False, "! upozornění: tabulka: " & ulohasoubory(1, i) & ", chybějící sloupec k doplnění: " & datovymodel(k) & ") !")
                                            change = False
                                            xpoc += 1
                                            varupozorneni = True
                                        End If
                                    End If
                                Next
                                'kontrola definice datového modelu - odstranění nedefinovaných sloupců tabulky
                                For k = 0 To UBound(hlavicka)
                                    ' Every header column that is not in the model is logged for
                                    ' removal and marks the table, whatever its flags.
                                    Dim zarazka As Boolean = False
                                    For n = 0 To UBound(datovymodel)
                                        If hlavicka(k) = datovymodel(n) Then
                                            zarazka = True
                                            Exit For
                                        End If
                                    Next
                                    If zarazka = False Then
                                        log(adrtimp & "\" & fsouborlog, True, False, "! upozornění: tabulka: " & ulohasoubory(1, i) & ", nedefinovaný sloupec k odstranění: " & hlavicka(k) & ") !")
                                        change = False
                                        xpoc += 1
                                        varupozorneni = True
                                    End If
                                Next
                                ' filter collects column indexes and is filled only for COPY and
                                ' EXPUPD when the flags contain "O". In that case every index
                                ' flagged "O" or "X" is added, e.g. "O" at 1 and 3 and "X" at 2
                                ' give "1;2;3". A table whose flags hold only "X" gets no filter.
                                Dim filter As Object = ""
                                ' definice výstupních sloupců tabulky - pro odstranění dat
                                If (typ = "COPY" Or typ = "EXPUPD") And InStr(ulohacopycompare(3, j), "O") > 0 Then
                                    For k = 0 To UBound(datovymodelsestav)
                                        If datovymodelsestav(k) = "O" Or datovymodelsestav(k) = "X" Then
                                            If filter = "" Then
                                                filter = CStr(k)
                                            Else
                                                filter = filter & ";" & CStr(k)
                                            End If
                                        End If
                                    Next
                                End If
                                ' CHECK never writes. The other modes rewrite a table when its
                                ' structure differs or a filter is set: they read it with the
                                ' model columns and the filter, then write it back over the same
                                ' file with that model.
                                If (typ <> "CHECK") And (change = False Or filter <> "") Then
                                    ClassProgress.zpracProgress("1/1", steptime, "kontrola tabulky " & ulohasoubory(1, i), FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, aktnazev)
                                    Dim sfile = ClassIO.nacistSouborF(sourcefile, ulohasoubory(3, i), "", odd, -1, "", filter, FrmMain.LblUkN)
                                    ' A table that can't be read comes back with no columns and is
                                    ' left as it is.
                                    If UBound(sfile) = -1 Then
                                        log(adrtimp & "\" & fsouborlog, True, False, "! chyba při pokusu o načtení tabulky " & ulohasoubory(1, i) & " (soubor " & ulohasoubory(2, i) & "), obsah tabulky nebylo možné opravit !")
                                        varupozorneni = True
                                    Else
                                        ClassProgress.zpracProgress("1/1", steptime, "zápis změn do tabulky " & ulohasoubory(1, i), FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, aktnazev)
                                        Dim zapis = ClassIO.zapsatSoubor(sfile, sourcefile, False, odd, "ALL", ulohasoubory(3, i), FrmMain.LblUkN)
                                        ' A failed write returns -1 and is logged and flagged, but
                                        ' processing goes on with the next table.
                                        If zapis = -1 Then
                                            log(adrtimp & "\" & fsouborlog, True, False, "! chyba při pokusu o uložení tabulky " & ulohasoubory(1, i) & " (soubor " & ulohasoubory(2, i) & "), opravy tabulky nebylo možné uložit !")
                                            varupozorneni = True
                                        End If
                                    End If
                                    ' xpoc2 counts a rewritten table once, however many of its
                                    ' columns changed.
                                    If change = False Then
                                        log(adrtimp & "\" & fsouborlog, True, False, "! upozornění: struktura tabulky " & ulohasoubory(1, i) & " byla upravena podle definice datového modelu !")
                                        xpoc2 += 1
                                    End If
                                    If filter <> "" Then
                                        log(adrtimp & "\" & fsouborlog, True, False, "(i) výstupní data tabulky " & ulohasoubory(1, i) & " byla odstraněna")
                                    End If
                                ElseIf (typ = "CHECK" Or typ = "STD") And change = True Then
                                    ' For a table that matches its model, CHECK and STD log it as
                                    ' fine; COPY, EXPUPD and SESTAV log nothing.
                                    log(adrtimp & "\" & fsouborlog, True, False, "(i) struktura tabulky " & ulohasoubory(1, i) & " je v pořádku")
                                ElseIf typ = "CHECK" And change = False Then
                                    log(adrtimp & "\" & fsouborlog, True, False, "! upozornění: struktura tabulky " & ulohasoubory(1, i) & " neodpovídá definici datového modelu !")
                                    xpoc2 += 1
                                    varupozorneni = True
                                End If
                                ' After the first matching flag row for an existing file, the
                                ' search over ulohacopycompare stops.
                                Exit For
                            Else
                                ' pokud soubor tabulky neexistuje a jedná se o převod sestavení nebo kopii úlohy - doplnit chybějící tabulku (i v režimu standardizace sestavení úlohy)
                                If typ = "COPY" Or typ = "SESTAV" Or typ = "STD" Then
                                    ' A missing file is created with only the model header for
                                    ' COPY, SESTAV and STD, and CHECK only reports it; both count
                                    ' it as one problem in one table. EXPUPD leaves it missing.
                                    ClassIO.zapsatHlavicku(sourcefile, odd, ulohasoubory(3, i))
                                    log(adrtimp & "\" & fsouborlog, True, False, "! upozornění: doplnění chybějící tabulky - tabulka " & ulohasoubory(1, i) & " (soubor " & ulohasoubory(2, i) & ") !")
                                    xpoc += 1
                                    xpoc2 += 1
                                    varupozorneni = True
                                ElseIf typ = "CHECK" Then
                                    log(adrtimp & "\" & fsouborlog, True, False, "! upozornění: chybějící tabulka " & ulohasoubory(1, i) & " (soubor " & ulohasoubory(2, i) & ") !")
                                    xpoc += 1
                                    xpoc2 += 1
                                    varupozorneni = True
                                End If
                            End If
                        End If
                    Next
                    ' Table progress runs from 25 to 95; table 5 of 10 gives 25 + 5/10 * 70 = 60.
                    steptime = 25 + (i + 1) / (UBound(ulohasoubory, 2) + 1) * 70
                Next
                FrmMain.LblUkN.Text = 0
                If typ = "COPY" Then
                    ' úprava mezí zeměpisných souřadnic zájmové oblasti webmapy
                    log(adrtimp & "\" & fsouborlog, True, False, "nastavení rozsahu zeměpisných souřadnic zájmové oblasti pro editor/mapový prohlížeč")
                    ' Only a copy sets the web-map coordinate range, from the new folder and the
                    ' map chosen in the copy dialog.
                    webmapMezeMap(adrtimp, adrwebmap)
                End If
                ClassProgress.zpracProgress("1/1", 98, "definice úlohy", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, aktnazev)
                If typ = "COPY" Or typ = "SESTAV" Then
                    ' doplnění informací - po dokončení při kopii či po dokončení při úpravě
                    log(adrtimp & "\" & fsouborlog, True, False, "zápis informací o úloze")
                    ' zmenyinfo is True only around the infoUlozit call. COPY and SESTAV pass the
                    ' name, the date casukoncen and the state NOVAULOHA, so a converted task is
                    ' marked as new.
                    zmenyinfo = True
                    infoUlozit(True, adrtimp & "\" & fsouborinfo, False, False, CStr(jmenotimp), CStr(casukoncen), "NOVAULOHA", "", "", "", "", "", "")
                    zmenyinfo = False
                ElseIf typ = "EXPUPD" Then
                    ' příprava zápisu na základě aktuálních údajů o úloze - rozsah polí
                    log(adrtimp & "\" & fsouborlog, True, False, "zápis informací o úloze")
                    ' The update info file is written afresh in the export folder in the KEY#VALUE
                    ' form the update reader expects. Its SESTAVENI line must match the build that
                    ' imports it, and no STAV line is written here.
                    FileOpen(1, adrtimp & "\" & fsouborinfoupd, OpenMode.Output)
                    PrintLine(1, "ULOHA_ID#" & jmenotimp)
                    PrintLine(1, "SESTAVENI#" & uimode)
                    PrintLine(1, "DATUM#" & casukoncen)
                    PrintLine(1, "UPDATE#REWRITEFILES")
                    For i = 0 To FrmFiles.LstBoxText.Items.Count - 1
                        Dim vystup As Object
                        vystup = "TEXT" & (i + 1) & "#"
                        ' Each list item has the form "TEXTn [label] +text", so the part after "]"
                        ' keeps the "+" that the reader treats as append; "TEXT2 [Area] +north" is
                        ' written as "TEXT2#+north".
                        vystup = vystup & Trim(Mid(FrmFiles.LstBoxText.Items.Item(i), (InStr(FrmFiles.LstBoxText.Items.Item(i), "]") + 1)))
                        PrintLine(1, vystup)
                    Next
                    FileClose(1)
                End If
                ' The closing protocol lines report xpoc as the number of changes, errors or fixes
                ' and xpoc2 as the number of tables involved.
                If typ = "COPY" Or typ = "EXPUPD" Then
                    ' informace o ukončení přípravy úlohy
                    log(adrtimp & "\" & fsouborlog, True, False, "Příprava úlohy dokončena.")
                ElseIf typ = "SESTAV" Then
                    ' informace o ukončení převodu sestavení
                    log(adrtimp & "\" & fsouborlog, True, False, "Změna sestavení dokončena (celkem provedeno " & xpoc & " úprav v " & xpoc2 & " tabulkách).")
                ElseIf typ = "CHECK" Then
                    ' informace o ukončení kontroly sestavení
                    log(adrtimp & "\" & fsouborlog, True, False, "Kontrola struktury tabulek úlohy dokončena (celkem nalezeno " & xpoc & " chyb v " & xpoc2 & " tabulkách).")
                ElseIf typ = "STD" Then
                    ' informace o ukončení standardizace sestavení
                    log(adrtimp & "\" & fsouborlog, True, False, "Standardizace struktury tabulek úlohy dokončena (celkem opraveno " & xpoc & " chyb v " & xpoc2 & " tabulkách).")
                End If
            Else
                If typ = "MAIL" Then
                    ' odeslání vybraných souborů e-mailem
                    mailvysl = mailmapi.sendMail(zprava, textzpravy)
                    ' sendMail returning "ERR" goes to chyba with a mail-specific message.
                    If mailvysl = "ERR" Then
                        chybamsg = "Chyba při pokusu o odeslání dat e-mailem !" & vbCrLf & "Pravděpodobně nebyl nalezen e-mailový klient nebo je velikost odesílaných dat příliš velká."
                        GoTo chyba
                    End If
                ElseIf typ = "IMPUPD" Then
                    ' aktualizace informací o úloze
                    log(adrtimp & "\" & fsouborlog, True, False, "aktualizace informací o úloze")
                    zmenyinfo = True
                    ' An update passes an empty name and the date casukoncen; unlike COPY, it
                    ' passes no NOVAULOHA state.
                    infoUlozit(True, adrtimp & "\" & fsouborinfo, False, False, "", CStr(casukoncen), "", "", "", "", "", "", "")
                    zmenyinfo = False
                    log(adrtimp & "\" & fsouborlog, True, False, "Aktualizace/doplnění dat úlohy úspěšně dokončeno.")
                End If
            End If
            ' komprimace exportované úlohy do souboru zip
            If (typ = "EXP" Or typ = "EXPUPD") And varzipexp = True Then
                ' doZip packs the whole temporary export folder into the chosen zip and moves the
                ' bar from the current steptime to 100; the folder is removed at konecbezhlaseni.
                vysl = doZip(adrtimp, FrmMain.SaveFileDialog.FileName, steptime, 100, starttime, aktnazev)
                If vysl = "ERR" Then
                    chybamsg = "Chyba při pokusu o zápis do souboru ZIP:" & vbCrLf & adrtimp
                    GoTo chyba
                End If
            End If
            ClassProgress.zpracProgress("1/1", 100, "", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, FrmMain.Text)
            ' Any warning collected during the table check switches the final icon to EXCLAMATION
            ' and adds a pointer to the protocol.
            If varupozorneni = True Then
                ikona = "EXCLAMATION"
                dodatek = vbCrLf & vbCrLf & "Upozornění:" & vbCrLf & "Zpracování bylo dokončeno s varovnými zprávami." & vbCrLf & "Detaily naleznete v souboru protokolu o řešení úlohy."
            Else
                ikona = "OK"
                dodatek = ""
            End If
            ' informace o dokončení zpracování
            If typ = "IMP" Then
                ' IMP, COPY and SESTAV call ulohyRefresh with the resulting task name, and IMPUPD
                ' reloads the task info. EXP, EXPUPD, CHECK and STD leave the lists as they are.
                FrmMsgBox.zprava(FrmMain.Text, "Úloha " & Chr(34) & fname & Chr(34) & " byla importována" & vbCrLf & "jako " & Chr(34) & jmenotimp & Chr(34) & "." & dodatek, False, False, ikona)
                ulohyRefresh(jmenotimp)
            ElseIf typ = "EXP" Then
                FrmMsgBox.zprava(FrmMain.Text, "Úloha " & Chr(34) & fname & Chr(34) & " byla exportována" & vbCrLf & "jako " & Chr(34) & jmenotimp & Chr(34) & "." & dodatek, False, False, ikona)
            ElseIf typ = "COPY" Then
                FrmMsgBox.zprava(FrmMain.Text, "Úloha " & jmenotimp & " byla vytvořena." & dodatek, False, False, ikona)
                ulohyRefresh(jmenotimp)
            ElseIf typ = "IMPUPD" Then
                FrmMsgBox.zprava(FrmMain.Text, "Data úlohy " & Chr(34) & jmenotimp & Chr(34) & " byla aktualizována/doplněna daty." & dodatek, False, False, ikona)
                infoNacist(False)
            ElseIf typ = "EXPUPD" Then
                FrmMsgBox.zprava(FrmMain.Text, "Aktualizační sada dat " & Chr(34) & jmenotimp & Chr(34) & " byla vytvořena." & dodatek, False, False, ikona)
            ElseIf typ = "SESTAV" Then
                FrmMsgBox.zprava(FrmMain.Text, "Sestavení úlohy bylo změněno z " & Chr(34) & zmenydat(0) & Chr(34) & " na " & Chr(34) & uimode & Chr(34) & "." & dodatek, False, False, ikona)
                ulohyRefresh(jmenotimp)
            ElseIf typ = "CHECK" Then
                FrmMsgBox.zprava(FrmMain.Text, "Kontrola struktury tabulek byla dokončena." & vbCrLf & "Informace o výsledku kontroly byly zapsány do souboru protokolu o řešení úlohy." & dodatek, False, False, ikona)
            ElseIf typ = "STD" Then
                FrmMsgBox.zprava(FrmMain.Text, "Standardizace struktury tabulek byla dokončena." & vbCrLf & "Informace o výsledku zpracování byly zapsány do souboru protokolu o řešení úlohy." & dodatek, False, False, ikona)
            End If
        End If
' Reached on cancel, after the validation messages and after a normal end.
konecbezhlaseni:
        ' From here on errors are ignored, so the cleanup never jumps into chyba.
        On Error Resume Next
        ' odstranění dočasných složek komprimovaných dat
        If (typ = "EXP" Or typ = "EXPUPD") And varzipexp = True Then
            ' The temporary export copy is removed once zipped, and also when the run is cancelled
            ' after the zip path was chosen.
            My.Computer.FileSystem.DeleteDirectory(adrtimp, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        If (typ = "IMP" Or typ = "IMPUPD") And varzipuser = True Then
            ' adr is the folder returned by unZip, so the unpacked import data is removed as well.
            My.Computer.FileSystem.DeleteDirectory(adr, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        FrmMain.Cursor = Cursors.Default
        FrmMain.LblUkN.Text = 0
        ClassProgress.zpracProgress("1/1", 0, "", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, FrmMain.Text)
        Exit Sub
' Reached by runtime errors and by explicit jumps that set chybamsg first. It calls ulohyRefresh
' with an empty name and resets the cursor, the size label and the bar.
chyba:
        ulohyRefresh("")
        FrmMain.Cursor = Cursors.Default
        FrmMain.LblUkN.Text = 0
        ' A runtime error leaves chybamsg empty, so the generic text is shown.
        If chybamsg = "" Then
            chybamsg = "Chyba při pokusu o zpracování dat úlohy!"
        End If
        FrmMsgBox.zprava(FrmMain.Text, chybamsg, False, False, "CRITICAL")
        ClassProgress.zpracProgress("1/1", 0, "", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, FrmMain.Text)
    End Sub
End Module
