' Runs one data transfer between the files of a task folder and a set of stores, each either a
' folder or an Oracle schema reached through OLE DB, and reports progress through ClassProgress.
' Load calls Vypocet on the UI thread. Vypocet reads the command-line arguments and prg.cfg, can
' show FrmParams, selects the matching CODE and DATA lines of the .ldf file, groups their stores,
' asks for a name prefix and any missing passwords, then calls nacistTabulku once per DATA line.
' ulohasoubory is filled by Vypocet and read by nacistTabulku. ukoncit is set by FormClosing and
' polled between the steps. Failures jump to serror, which can send control back to REPEAT.
Imports DLLTOOLS

Public Class FrmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " global variables "

    Public prgname = "NSTLOADR"
    Public prgverze = "v.20150727"
    Public prgfullname = "VSTOOLS." & prgname
    ''' <summary>
    ''' Count of positional arguments after the exe path (vtdarr indexes 1 to 7). When exactly four
    ''' more follow (indexes 8 to 11), they carry the process, the elapsed seconds and the window
    ''' position for ClassProgress.
    ''' </summary>
    Dim povparams = 7

    ''' <summary>
    ''' Replaced by the value of a SEPARATOR# line in prg.cfg, and the word TAB is turned into a tab
    ''' character before any data is written.
    ''' </summary>
    Public odd = ";"           'oddelovac data
    Dim adresarexe As Object = Application.StartupPath
    ''' <summary>
    ''' Default task folder. Vypocet overwrites it with argument 1 or the folder chosen in the
    ''' dialog.
    ''' </summary>
    Public adresarvar As Object = adresarexe & "\data"
    Dim adresarusr As Object = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\VSTOOLS"
    Dim adresartmp = My.Computer.FileSystem.SpecialDirectories.Temp & "\~VSTOOLS"

    Public souborcfg As Object = adresarexe & "\prg.cfg"
    ''' <summary>
    ''' Set from argument 4 or the dialog. Its folder is also the base for stores written with a
    ''' leading dot in nacistTabulku.
    ''' </summary>
    Public soubordef As Object = ""
    Public souborinf As Object = ""
    Dim souborerr As Object = ""
    Dim soubormsg As Object = ""
    Dim souborlog As Object

    ''' <summary>
    ''' One column per FILE# line, so ReDim Preserve can grow the last dimension, the only one it
    ''' may resize. Row 1 is the table name looked up by nacistTabulku, row 2 the file name inside
    ''' the task folder, row 3 the ;-separated header used for SELECT *, and row 4 the ;-separated
    ''' N/D/C type codes used for uploads. An upper bound of -1 means empty.
    ''' </summary>
    Public ulohasoubory(8, -1) As Object
    ''' <summary>
    ''' Filled with up to six fields of each ULOHACOPYCOMPARE# line.
    ''' </summary>
    Public ulohasouborysestaveni(5, -1) As Object
    ''' <summary>
    ''' Second field of each SESTAVENI line, offered in CmbUloSest.
    ''' </summary>
    Dim sestavenilst(-1) As Object
    ''' <summary>
    ''' One column per matching DATA line of the .ldf. Row 2 is the type D/U, row 3 the build, row 4
    ''' the table name, row 5 the store (a path containing a backslash, or user/password@dsn), and
    ''' row 6 the query or the ~-separated file names.
    ''' </summary>
    Dim definice(7, -1) As Object
    Dim uzivatel As String
    Dim heslo As String
    Dim dsn As String
    Dim connect As String
    Dim provider As String
    Dim sestaveni = ""
    Dim infarr(5, 9) As Object
    Dim tabarr(5, 7) As Object
    Dim souborrztab(3) As Object
    Dim sourorrzulo(3) As Object
    Dim souborrzinf(3) As Object
    Dim prfjev(10, 0) As Object
    Dim radajak(4, 0) As Object
    Dim prfvsjak(4, 0) As Object
    Dim xprfjev(9, 0) As Object
    Dim uk(7, 0) As Object
    Dim fs = "0." & StrDup(50, "#")     'formatovaci retezec pro prevod do cisla

    Dim dvsS
    Dim dvsP
    Dim dvsA
    Dim typrelNS

    Dim logtext        'zprava, ktera bude zobrazena na funkci konec
    Dim starttime As DateTime       'cas startu procesu resp. vypocitany cas odkdy se budou cekat zpravy
    Dim startproc As String         'start process
    Dim dokonceno As Boolean = False        'promenna pro detekci konce vypoctu kvuli ukonceni pres X
    Dim paramlock = "N"                      'zamek aplikace na prisun zmen behem zpracování
    ''' <summary>
    ''' Polled before each major step and each table; any True value sends Vypocet to serror.
    ''' </summary>
    Dim ukoncit As Boolean                  'je nove nastaveno v podprogramu na cancel vypocet
    Dim varovani As Boolean                 'bylo pri zpracovani vydano varovani?

    ''' <summary>
    ''' Set at 279 from the Name of the row picked in FrmParams.ListViewSrc.
    ''' </summary>
    Public listsrcitem = ""     'vybrany presny radek v souboru rz (nastavovany longnamem) - pro vyhodnoceni aktualniho polozky v combo a zjisteni dalsich parametru

#End Region

    ''' <summary>
    ''' Vypocet runs inside Load, so a close request can only arrive while it pumps messages (the
    ''' DoEvents in the label handlers, or a modal dialog). As long as dokonceno is False, the close
    ''' is cancelled. In lock mode the user only gets a warning. Otherwise a YES sets ukoncit and
    ''' disables the form, and Vypocet notices the flag at its next check.
    ''' </summary>
    Private Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If dokonceno = False Then
            e.Cancel = True
            ' Cleared first, so a NO answer leaves no earlier cancel request pending.
            ukoncit = False
            If paramlock = "Y" Then
                FrmMsgBox.zprava(Me.Text, "Aplikaci nelze během zpracování ukončit," & vbNewLine & "protože by tím byla porušena konzistence dat!", False, False, "EXCLAMATION")
            Else
                Dim msgres = FrmMsgBox.zprava(Me.Text, "Ukončit aplikaci? " & vbNewLine & "Ukončení aplikace během výpočtu může způsobit porušení konzistence dat!", True, False, "QUESTION")
                If msgres = "YES" Then
                    logtext = ClassProgress.zpracProgress(0, 100, "Ukončení aplikace během výpočtu na žádost uživatele.", ProgressUk, LblUk, LblUkT, "", starttime, prgname)
                    ukoncit = True
                    Me.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The whole job runs here. Setting dokonceno before Close lets FormClosing pass, so the
    ''' application ends as soon as Vypocet returns.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = prgfullname

        Call Vypocet()
        dokonceno = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Arguments by position: 1 task folder, 2 UI mode Y/N/P, 3 lock Y/N, 4 .ldf path or DEFAULT, 5
    ''' definition code, 6 type D/U, 7 build check Y/N or another value. With the dialog enabled (k
    ''' True), missing arguments are filled from FrmParams. Control returns to REPEAT after a
    ''' declined confirmation, after a finished run in UI mode, and after an error. Without the
    ''' dialog, the sub ends and Load closes the form.
    ''' </summary>
    Public Sub Vypocet()
        Dim i As Object, j As Object
        Dim k As Boolean
        Dim msgres
        On Error GoTo serror
        ukoncit = False
        If ukoncit = True Then GoTo serror

        Me.Cursor = Cursors.WaitCursor
        LblUkN.Text = ""
        Dim vtdarr() As Object = Environment.GetCommandLineArgs()


        'pokud bylo predano cislo procesu a cas startu
        If UBound(vtdarr, 1) = povparams + 4 Then
            startproc = vtdarr(povparams + 1)
            starttime = Now.AddSeconds(-1 * vtdarr(povparams + 2))
            Me.Left = ClassProgress.progressPositionX(vtdarr(povparams + 3), Me.Width, Screen.PrimaryScreen)
            Me.Top = ClassProgress.progressPositionY(vtdarr(povparams + 4), Me.Height, Screen.PrimaryScreen)
        Else
            ' Without the progress arguments, the window sits in the bottom-right corner of the
            ' primary screen's working area.
            startproc = 0
            starttime = Now
            Me.Left = Screen.PrimaryScreen.WorkingArea.Right - Me.Width
            Me.Top = Screen.PrimaryScreen.WorkingArea.Bottom - Me.Height
        End If

        ' Load has not finished yet, so the form must be shown explicitly for the progress labels
        ' to be visible during the run.
        Me.Show()

        logtext = ClassProgress.zpracProgress(startproc, 0, "spouštění programu", ProgressUk, LblUk, LblUkT, "", starttime, prgname)

        'pokud existuje prvni parametr a neni to NULL nebo ERR, odstraneni nezadouciho znaku
        Dim sp
        ' Drops any double quotes left inside the folder argument, such as the one a quoted path
        ' ending in a backslash leaves behind.
        If UBound(vtdarr, 1) >= 1 Then vtdarr(1) = Replace(vtdarr(1), """", "", , -1, vbBinaryCompare)
        sp = True
        ' The splash is skipped when the UI mode is N or P. The Sleep blocks the UI thread for
        ' three seconds.
        If UBound(vtdarr, 1) >= 2 Then
            If vtdarr(2) = "N" Or vtdarr(2) = "P" Then
                sp = False
            End If
        End If
        If sp = True Then
            FrmSplash.Show()
            FrmSplash.Refresh()
            Threading.Thread.Sleep(3000)
            FrmSplash.Hide()
        End If

        'nacteni souboru definice ulohy
        logtext = ClassProgress.zpracProgress(startproc, 0, "načítání konfigurace cfg", ProgressUk, LblUk, LblUkT, "", starttime, prgname)

        ' Clears the lists before parsing. prg.cfg is read only here, not again after REPEAT, so
        ' these lists stay fixed for all rounds.
        ReDim ulohasoubory(8, -1)
        ReDim sestavenilst(-1)
        If System.IO.File.Exists(souborcfg) = True Then
            ' File number 1 is used for every file this form reads or writes. Only one is open at
            ' a time, and the argument-less FileClose calls close it on any exit path.
            FileOpen(1, souborcfg, OpenMode.Input, , )
            While EOF(1) = False
                Dim nacteno As String = LineInput(1)
                Dim psplit As Object = Split(nacteno, "#")
                ' InStr(..., Text) = 1 tests for the key at the start of the line, ignoring case.
                ' Since lines are split on '#', a '#' separator cannot be written directly:
                ' SEPARATOR## gives an empty field, which is mapped to '#'.
                If InStr(nacteno, "SEPARATOR#", CompareMethod.Text) = 1 Then
                    odd = psplit(1)
                    If odd = "" Then odd = "#"
                ElseIf InStr(nacteno, "FILE#", CompareMethod.Text) = 1 Then
                    psplit = Split(nacteno, "#")
                    ' Adds one column and copies up to nine fields. For FILE#T1#t1.csv, rows 0 to
                    ' 2 are set and the rest stay Nothing.
                    ReDim Preserve ulohasoubory(8, UBound(ulohasoubory, 2) + 1)
                    For i = 0 To 8
                        If i <= UBound(psplit, 1) Then ulohasoubory(i, UBound(ulohasoubory, 2)) = psplit(i)
                    Next i
                ElseIf InStr(nacteno, "ULOHACOPYCOMPARE#", CompareMethod.Text) = 1 Then
                    psplit = Split(nacteno, "#")
                    ReDim Preserve ulohasouborysestaveni(5, UBound(ulohasouborysestaveni, 2) + 1)
                    For i = 0 To 5
                        If i <= UBound(psplit, 1) Then ulohasouborysestaveni(i, UBound(ulohasouborysestaveni, 2)) = psplit(i)
                    Next i

                ElseIf psplit(0) = "SESTAVENI" Then
                    ReDim Preserve sestavenilst(UBound(sestavenilst, 1) + 1)
                    sestavenilst(UBound(sestavenilst)) = psplit(1)
                End If
            End While
            FileClose(1)
        Else
            logtext = "Soubor " & souborcfg & " neexistuje !"
            GoTo serror
        End If

        ' The dialog is shown unless argument 2 is N, at least seven arguments were given, and no
        ' argument equals NULL. A single NULL anywhere forces the dialog. P still shows the dialog
        ' but suppresses the splash and the confirmations.
        k = True
        Dim skipparams
        skipparams = False
        For i = 0 To UBound(vtdarr, 1)
            If vtdarr(i) = "NULL" Then
                skipparams = True
                Exit For
            End If
        Next i

        If UBound(vtdarr, 1) >= povparams And skipparams = False Then
            If vtdarr(2) = "N" Then k = False
        End If


        ' pokud neni zadany prvni parametr, rovnou zobrazi formular pro vyber
        If UBound(vtdarr, 1) < 1 Then
            FrmParams.TxtData.Enabled = True
        Else
            If vtdarr(1) <> "" Then FrmParams.TxtData.Enabled = False
        End If
' Re-entry point for each new round. vtdarr keeps the values filled in the previous round.
REPEAT:

        ' pokud je k = True, pak je povoleno spusteni dialogu
        If k = True Then
            With FrmEdit
                .CmbDefTab.Items.Clear()
                .CmbUloSest.Items.Clear()
                For i = 0 To UBound(ulohasoubory, 2)
                    'vypln vsech tabulek do comboboxu
                    .CmbDefTab.Items.Add(ulohasoubory(1, i))
                Next i
                For i = 0 To UBound(sestavenilst)
                    'vypln sestaveni ulohy do comboboxu
                    .CmbUloSest.Items.Add(sestavenilst(i))
                Next i

                'je-li prazdne.
                .CmbUloSest.Items.Add("")

                Dim vvv
                ' Without arguments, vtdarr gets slot 1 and the dialog starts from the default
                ' task folder.
                If UBound(vtdarr, 1) < 1 Then
                    ReDim vtdarr(1)
                    vvv = adresarvar
                Else
                    vvv = vtdarr(1)
                End If
                ' The default .ldf is the exe path with .exe replaced case-insensitively, for
                ' example C:\app\NSTLOADR.exe becomes C:\app\NSTLOADR.ldf.
                If UBound(vtdarr, 1) < 4 Then
                    ReDim Preserve vtdarr(4)
                    vtdarr(4) = Replace(Application.ExecutablePath, ".exe", ".ldf", , , vbTextCompare)
                Else
                    If vtdarr(4) = "DEFAULT" Then
                        vtdarr(4) = Replace(Application.ExecutablePath, ".exe", ".ldf", , , vbTextCompare)
                    Else
                        soubordef = vtdarr(4)

                    End If
                End If

                soubordef = vtdarr(4)
                ' The label names the definitions file only when it differs, ignoring case, from
                ' the default .ldf.
                If LCase(soubordef) = LCase(Replace(Application.ExecutablePath, ".exe", ".ldf", , , vbTextCompare)) Then
                    FrmParams.LblSrc.Text = "Úložiště dat"

                Else
                    FrmParams.LblSrc.Text = "Úložiště dat (uživatelský soubor definic: " & LCase(soubordef) & ")"
                End If

                If UBound(vtdarr, 1) < 7 Then
                    ReDim Preserve vtdarr(7)
                    vtdarr(7) = "N"
                End If

                ' Y gives an enabled, checked box. N gives a disabled, unchecked one. Any other
                ' value is kept in Tag and gives a checked, disabled box.
                If vtdarr(7) = "Y" Then
                    FrmParams.ChkSestaveni.Tag = ""
                    FrmParams.ChkSestaveni.Checked = True
                    FrmParams.ChkSestaveni.Enabled = True
                Else
                    If vtdarr(7) = "N" Then
                        FrmParams.ChkSestaveni.Tag = ""
                        FrmParams.ChkSestaveni.Checked = False
                        FrmParams.ChkSestaveni.Enabled = False
                    Else
                        FrmParams.ChkSestaveni.Tag = vtdarr(7)
                        FrmParams.ChkSestaveni.Checked = True
                        FrmParams.ChkSestaveni.Enabled = False
                    End If

                End If

                ' Cleared first, so that on a return to the dialog the text changes and its handler reads
                ' the task's build into ChkSestaveni.Tag again.
                FrmParams.TxtData.Text = ""
                FrmParams.TxtData.Text = vvv
                FrmParams.Tag = souborcfg
                ' Modal. An empty folder afterwards means the user left without a choice, so the
                ' sub ends and Load closes the application.
                FrmParams.ShowDialog()
                If FrmParams.TxtData.Text = "" Then Exit Sub
                listsrcitem = FrmParams.ListViewSrc.SelectedItems(0).Name
                If FrmParams.TxtData.Text = "" Then Exit Sub
                vtdarr(1) = FrmParams.TxtData.Text

                ' Pads vtdarr to eight slots so indexes 5 to 7 can be written, defaulting the UI
                ' mode to Y and the lock to N.
                If UBound(vtdarr, 1) < 2 Then
                    ReDim Preserve vtdarr(2)
                    vtdarr(2) = "Y"
                End If

                If UBound(vtdarr, 1) < 3 Then
                    ReDim Preserve vtdarr(3)
                    vtdarr(3) = "N"
                End If
                If UBound(vtdarr, 1) < povparams Then ReDim Preserve vtdarr(povparams)
                vtdarr(4) = soubordef


                ' Row text gives the definition code (argument 5), subitem 1 gives the type
                ' (argument 6), and subitem 2 is read at 369 as the build.
                If FrmParams.ListViewSrc.SelectedItems.Count > 0 Then

                    vtdarr(5) = FrmParams.ListViewSrc.SelectedItems(0).Text
                    vtdarr(6) = FrmParams.ListViewSrc.SelectedItems(0).SubItems(1).Text

                Else

                    vtdarr(5) = ""
                    vtdarr(6) = ""

                End If


                If FrmParams.ChkSestaveni.Checked Then
                    vtdarr(7) = "Y"
                Else
                    vtdarr(7) = "N"
                End If

            End With

        End If

        dokonceno = False
        ' Reset here because each round after REPEAT starts with a fresh warning state.
        varovani = False
        If ukoncit = True Then
            GoTo serror
        End If


        'zpracovani tabulky
        logtext = ClassProgress.zpracProgress(startproc, 0, "parametry modulu načteny", ProgressUk, LblUk, LblUkT, "", starttime, prgname)

        If ukoncit = True Then
            GoTo serror
        End If


        logtext = ClassProgress.zpracProgress(startproc, 0, "zpracování parametrů", ProgressUk, LblUk, LblUkT, "", starttime, prgname)

        ' Any value other than N or P becomes Y, for example X becomes Y. Only Y shows the
        ' information and confirmation boxes.
        Dim dvs = (vtdarr(2))
        If dvs <> "N" And dvs <> "P" Then dvs = "Y"
        adresarvar = vtdarr(1)
        If System.IO.Directory.Exists(adresarvar) = False Then
            logtext = "Chybné parametry volání programu (neplatná složka hlavní úlohy) !"
            GoTo serror
        End If

        ' Dir with the Directory attribute returns the folder's own name, so C:\tasks\T1 gives the
        ' title suffix [T1].
        Me.Text = prgfullname & " [" & Dir(adresarvar, FileAttribute.Directory) & "]"

        ' The lock is on only for an exact Y. Under the lock, FormClosing refuses to stop the run.
        If vtdarr(3) = "Y" Then
            paramlock = "Y"
        Else
            paramlock = "N"
        End If

        soubordef = vtdarr(4)
        ' DEFAULT maps to the same exe-based .ldf path as in the dialog branch.
        If soubordef = "DEFAULT" Then soubordef = Replace(Application.ExecutablePath, ".exe", ".ldf", , , vbTextCompare)
        Dim cisdef = vtdarr(5)
        If cisdef = "" Then
            logtext = "Chybné parametry volání programu (kód definice nesmí být prázdný) !"
            GoTo serror
        End If
        Dim tdef = vtdarr(6)
        If tdef <> "D" And tdef <> "U" Then
            logtext = "Chybné parametry volání programu (typ definice: D/U) !"
            GoTo serror
        End If

        Dim jakysestaveni = vtdarr(7)
        ' Without the dialog, the storage's CODE line (read with the .ldf below) gives the build of its
        ' DATA lines; the build check then reads the task's own.
        Dim sestaveniulohy = ""
        ' With the dialog, the build is the third column of the chosen row, and it filters the
        ' DATA lines below.
        If k Then sestaveniulohy = FrmParams.ListViewSrc.SelectedItems(0).SubItems(2).Text

        ' Second pass over prg.cfg, now that the task folder is known. The third field is taken as
        ' a file name in that folder, for example FILE#@LOG#run.log with folder C:\t gives
        ' C:\t\run.log. These lines were also loaded into ulohasoubory at 161, with table names
        ' such as @LOG.
        If System.IO.File.Exists(souborcfg) = True Then
            FileOpen(1, souborcfg, OpenMode.Input, , )
            While EOF(1) = False
                Dim nacteno As String = LineInput(1)
                Dim psplit As Object = Split(nacteno, "#")

                If InStr(nacteno, "FILE#@LOG#", CompareMethod.Text) = 1 Then
                    souborlog = adresarvar & "\" & psplit(2)
                ElseIf InStr(nacteno, "FILE#@ERR#", CompareMethod.Text) = 1 Then
                    souborerr = adresarvar & "\" & psplit(2)
                ElseIf InStr(nacteno, "FILE#@MSG#", CompareMethod.Text) = 1 Then
                    soubormsg = adresarvar & "\" & psplit(2)
                ElseIf InStr(nacteno, "FILE#@INFO#", CompareMethod.Text) = 1 Then
                    souborinf = adresarvar & "\" & psplit(2)
                End If
            End While
            FileClose(1)
        Else
            logtext = "Soubor " & souborcfg & " neexistuje !"
            GoTo serror
        End If

        ' Marker file for an unfinished run: it is deleted at 624 only after every table has been
        ' handled.
        If souborerr <> "" Then System.IO.File.WriteAllText(souborerr, prgfullname)

        If UCase(odd) = "TAB" Then odd = ControlChars.Tab

        If ukoncit = True Then
            GoTo serror
        End If


        'zápis do log souboru

        logtext = ClassProgress.zpracProgress(startproc, 0, "zápis do log souboru", ProgressUk, LblUk, LblUkT, "", starttime, prgname)
        ' From here on, the messages also pass souborlog. The earlier calls pass an empty string
        ' instead.
        logtext = ClassProgress.zpracProgress(startproc, 0, "verze: " & prgfullname & " " & prgverze, ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        logtext = ClassProgress.zpracProgress(startproc, 0, "začátek zpracování", ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)

        logtext = ClassProgress.zpracProgress(startproc, 0, "data: " & adresarvar, ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        logtext = ClassProgress.zpracProgress(startproc, 0, "aktivace uživatelského rozhraní                : " & dvs, ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        logtext = ClassProgress.zpracProgress(startproc, 0, "aktivace zámku aplikace během výpočtu          : " & paramlock, ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        logtext = ClassProgress.zpracProgress(startproc, 0, "kontrola shody sestavení                       : " & jakysestaveni, ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        logtext = ClassProgress.zpracProgress(startproc, 0, "kód definice převodu dat                       : " & cisdef, ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        logtext = ClassProgress.zpracProgress(startproc, 0, "typ definice převodu dat (D=download/U=upload) : " & tdef, ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        logtext = ClassProgress.zpracProgress(startproc, 0, "použitý soubor definic přenosu dat (ldf)       : " & soubordef, ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)

        logtext = ClassProgress.zpracProgress(startproc, 0, "načítání konfigurace převodu dat", ProgressUk, LblUk, LblUkT, "", starttime, prgname)
        If ukoncit = True Then
            GoTo serror

        End If
        ' Cleared each round so the DATA lines of an earlier definition code do not accumulate.
        ReDim definice(7, -1)
        Dim defpren = ""
        Dim definiceradek As String
        If System.IO.File.Exists(soubordef) = True Then
            FileOpen(1, soubordef, OpenMode.Input, , )
            While EOF(1) = False
                definiceradek = LineInput(1)
                Dim psplit As Object = Split(definiceradek, "#")
                ' Pads every line to eight fields so short lines do not raise index errors.
                ' Missing fields are Nothing, which VB compares as equal to an empty string.
                ReDim Preserve psplit(7)
                ' A CODE line supplies the default prefix (field 6). Without the dialog, a CODE
                ' line of the same type also sets the build. Because the file is read once from
                ' top to bottom, that CODE line must come before its DATA lines, or only DATA
                ' lines with an empty build will match.
                If psplit(0) = "CODE" And psplit(1) = cisdef Then
                    defpren = psplit(6)
                    If k = False And psplit(2) = tdef Then sestaveniulohy = psplit(3)
                ElseIf psplit(0) = "DATA" And psplit(1) = cisdef And psplit(2) = tdef And psplit(3) = sestaveniulohy Then
                    ReDim Preserve definice(7, UBound(definice, 2) + 1)
                    For i = 0 To 7
                        If i <= UBound(psplit, 1) Then definice(i, UBound(definice, 2)) = psplit(i)
                    Next i
                End If
            End While
            FileClose(1)
            If UBound(definice, 2) = -1 Then
                logtext = "Nebyla nalezena žádná definice přenosu dat !"
                GoTo serror
            End If
        Else
            logtext = "Soubor " & soubordef & " neexistuje !"
            GoTo serror
        End If

        ' The check runs only for an exact Y. With the dialog, the DATA lines were already
        ' selected by this same build, so a mismatch is only possible after the info file has
        ' replaced sestaveniulohy.
        If jakysestaveni = "Y" Then

            If ukoncit = True Then
                GoTo serror
            End If

            logtext = ClassProgress.zpracProgress(startproc, 0, "kontrola shody sestavení", ProgressUk, LblUk, LblUkT, "", starttime, prgname)
            ' Without the dialog the task's build is the first SESTAVENI line of its info file. As in
            ' the dialog, a storage without a build fits every task.
            If k = False And definice(3, 0) <> "" And System.IO.File.Exists(souborinf) = True Then
                sestaveniulohy = ""
                FileOpen(1, souborinf, OpenMode.Input, , )
                While EOF(1) = False And sestaveniulohy = ""
                    Dim psplit As Object = Split(LineInput(1), "#")
                    If psplit(0) = "SESTAVENI" Then sestaveniulohy = psplit(1)
                End While
                FileClose(1)
            End If
            If sestaveniulohy <> "" And sestaveniulohy <> definice(3, 0) Then
                logtext = "Sestavení konfigurace se neshoduje se sestavením úlohy nebo nejde o platnou úlohu (" & sestaveniulohy & "/" & definice(3, 0) & ") !"
                GoTo serror

            End If
        End If

        logtext = ClassProgress.zpracProgress(startproc, 0, "zahájení zpracování dat v režimu sestavení " & sestaveniulohy, ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)

        Dim cil
        ' Falls back to UPL followed by today's date as yyyyMMdd and an underscore.
        If defpren <> "" Then cil = defpren Else cil = "UPL" & Format(Now, "yyyyMMdd") & "_"

        cil = FrmMsgBox.zpravaInput(Me.Text, "Uživatelský prefix názvů tabulek/souborů v úložišti:" & vbNewLine & "(zadaný prefix bude doplněn před název každé tabulky/souboru podle definice datového modelu)", cil, False, True, "INPUT")
        ' zpravaInput prefixes the entered text with YES on confirmation, so YESABC_ gives ABC_.
        ' Any other result cancels the run.
        If Mid(cil, 1, 3) = "YES" Then
            cil = Mid(cil, 4)
        Else
            logtext = ClassProgress.zpracProgress(0, 100, "Ukončení aplikace během výpočtu na žádost uživatele.", ProgressUk, LblUk, LblUkT, "", starttime, prgname)
            GoTo serror
        End If

        logtext = ClassProgress.zpracProgress(startproc, 0, "prefix názvu tabulek v úložišti byl nastaven na  " & Chr(34) & cil & Chr(34), Nothing, Nothing, Nothing, souborlog, starttime, prgname)

        'naplneni ulozist pro tabulky podle zadanych masek
        Dim tabarr(,) As Object
        ReDim tabarr(4, -1)

        For i = 0 To UBound(definice, 2)
            If ukoncit = True Then
                GoTo serror

            End If

            ' A store without a backslash is read as user/password@dsn, for example u1/pw@db1.
            ' Anything with a backslash is treated as a folder.
            If InStr(definice(5, i), "\") = 0 Then
                uzivatel = dbconnectstring(definice(5, i), "uzivatel")
                heslo = dbconnectstring(definice(5, i), "heslo")
                dsn = dbconnectstring(definice(5, i), "dsn")
            Else
                uzivatel = "*file*"
                heslo = ""
                dsn = definice(5, i)
            End If

            Dim dtb
            dtb = False

            For j = 0 To UBound(tabarr, 2)

                ' A repeated store only raises its table count.
                If tabarr(0, j) = definice(5, i) Then
                    tabarr(4, j) = tabarr(4, j) + 1
                    dtb = True
                    Exit For
                End If
            Next j

            If dtb = False Then
                ReDim Preserve tabarr(4, UBound(tabarr, 2) + 1)
                tabarr(0, UBound(tabarr, 2)) = definice(5, i)
                tabarr(1, UBound(tabarr, 2)) = uzivatel
                tabarr(2, UBound(tabarr, 2)) = heslo
                tabarr(3, UBound(tabarr, 2)) = dsn
                tabarr(4, UBound(tabarr, 2)) = 1
            End If


        Next i

        'vyzada si heslo

        For i = 0 To UBound(tabarr, 2)
            If ukoncit = True Then GoTo serror

            ' In UI mode, folder stores and stores with a known password are only shown, with the
            ' password masked character by character (five characters become *****). A store
            ' without a password is prompted for whatever the mode, and the answer is kept in
            ' tabarr for the transfer loop.
            If dvs = "Y" And tabarr(1, i) = "*file*" Then
                msgres = FrmMsgBox.zprava(Me.Text, "Úložiště dat: " & tabarr(0, i) & vbNewLine & vbNewLine & "(" & tabarr(4, i) & " tabulek/souborů)", False, True, "INFORMATION")
                If msgres = "CANCEL" Then
                    logtext = ClassProgress.zpracProgress(0, 100, "Ukončení aplikace během výpočtu na žádost uživatele.", ProgressUk, LblUk, LblUkT, "", starttime, prgname)
                    GoTo serror
                End If
            ElseIf dvs = "Y" And tabarr(2, i) <> "" Then
                msgres = FrmMsgBox.zprava(Me.Text, "Úložiště dat: " & tabarr(1, i) & "/" & Replace(Space(Len(tabarr(2, i))), " ", "*") & "@" & tabarr(3, i) & vbNewLine & vbNewLine & "(" & tabarr(4, i) & " tabulek/souborů)", False, True, "INFORMATION")
                If msgres = "CANCEL" Then
                    logtext = ClassProgress.zpracProgress(0, 100, "Ukončení aplikace během výpočtu na žádost uživatele.", ProgressUk, LblUk, LblUkT, "", starttime, prgname)
                    GoTo serror
                End If
            ElseIf tabarr(1, i) <> "*file*" And tabarr(2, i) = "" Then
                heslo = FrmMsgBox.zpravaInputPassword(Me.Text, "Úložiště dat: " & tabarr(0, i) & vbNewLine & vbNewLine & "(" & tabarr(4, i) & " tabulek/souborů)" & vbNewLine & vbNewLine & "Zadejte heslo pro připojení do databáze:", "", False, True, "INPUT")
                If Mid(heslo, 1, 3) = "YES" Then
                    heslo = Mid(heslo, 4)
                    tabarr(2, i) = heslo
                Else
                    logtext = ClassProgress.zpracProgress(0, 100, "Ukončení aplikace během výpočtu na žádost uživatele.", ProgressUk, LblUk, LblUkT, "", starttime, prgname)
                    GoTo serror
                End If
            End If
        Next i

        ' dvs can only be Y when argument 2 is not N, which always leaves k True. A NO therefore
        ' reopens the dialog at REPEAT.
        If dvs = "Y" Then
            msgres = FrmMsgBox.zprava(Me.Text, "Provést přenos dat ?" & vbNewLine & vbNewLine & "Úloha: " & FrmParams.TxtData.Text & vbNewLine & vbNewLine & "Upozornění: Existující cílové soubory nebo tabulky mohou být, v závislosti na nastaveních aplikace, bez varování přepsány !", True, False, "QUESTION")
            If msgres = "NO" Then
                GoTo REPEAT
            End If
        End If


        logtext = ClassProgress.zpracProgress(startproc, 5, "zpracování dat tabulek", ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)

        Dim dbterrstr
        dbterrstr = 0
        For i = 0 To UBound(definice, 2)
            If ukoncit = True Then

                GoTo serror
            End If

            ' Spreads 90 points over the tables after the first 5. With four tables, the first
            ' reaches 27.5 and the last 95, and 100 is set at the end.
            logtext = ClassProgress.zpracProgress(startproc, 5 + (i + 1) / (UBound(definice, 2) + 1) * 90, "zpracování tabulky " & definice(4, i) & " (nastavený prefix názvu tabulek v úložišti: " & Chr(34) & cil & Chr(34) & ")", ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)

            Dim zrdtyp = definice(5, i)
            uzivatel = ""
            heslo = ""
            dsn = ""
            ' Takes the credentials from tabarr, so a password typed once is reused for every
            ' table on that store.
            For j = 0 To UBound(tabarr, 2)
                If tabarr(0, j) = definice(5, i) Then
                    uzivatel = tabarr(1, j)
                    heslo = tabarr(2, j)
                    dsn = tabarr(3, j)
                    Exit For
                End If
            Next j

            logtext = ClassProgress.zpracProgress(startproc, 0, "přenos dat tabulky " & definice(4, i) & " (typ  přenosu: " & definice(2, i) & ", úložiště: " & zrdtyp & ", definice: " & definice(6, i) & ")", Nothing, Nothing, Nothing, souborlog, starttime, prgname)
            ' OK logs success. NULL (missing source) only raises a warning and the loop continues.
            ' ERR aborts the whole run.
            msgres = nacistTabulku(definice(2, i), zrdtyp, uzivatel, heslo, dsn, definice(4, i), definice(6, i), cil, adresarvar, odd)
            If msgres = "OK" Then
                logtext = ClassProgress.zpracProgress(startproc, 0, "přenos dat tabulky " & definice(4, i) & " byl úspěšně dokončen", Nothing, Nothing, Nothing, souborlog, starttime, prgname)
            ElseIf msgres = "NULL" Then
                logtext = ClassProgress.zpracProgress(startproc, 0, "! upozornění: zdrojová tabulka " & definice(4, i) & " neexistuje, data nebyla přenesena !", Nothing, Nothing, Nothing, souborlog, starttime, prgname)
                varovani = True
            ElseIf msgres = "ERR" Then
                logtext = ClassProgress.zpracProgress(startproc, 0, "! chyba: chyba při pokusu o přenos dat tabulky " & definice(4, i) & " - pokus o přenos dat skončil chybou !", Nothing, Nothing, Nothing, souborlog, starttime, prgname)
                GoTo serror

            End If
        Next i

        If ukoncit Then
            GoTo serror
        End If

        LblUkN.Text = ""


        If varovani = False Then
            logtext = ClassProgress.zpracProgress(startproc, 100, "konec zpracování", ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        Else
            logtext = ClassProgress.zpracProgress(startproc, 100, "konec zpracování (zpracování probělo s varovnými zprávami)", ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        End If

        FileClose() ' Close all files
        If System.IO.File.Exists(souborerr) Then System.IO.File.Delete(souborerr)


        Me.Cursor = Cursors.Default

        ' UI mode reports the result and starts a new round. Without the UI, a run with warnings
        ' leaves the msg file, and the sub ends so Load can close the application.
        If dvs = "Y" And varovani = False Then
            FrmMsgBox.zprava(Me.Text, "Zpracování bylo dokončeno.", False, False, "OK")
            GoTo REPEAT
        ElseIf dvs = "Y" Then
            FrmMsgBox.zprava(Me.Text, "Zpracování bylo dokončeno s varovnými zprávami." & vbNewLine & "Detaily naleznete v souboru protokolu o řešení úlohy.", False, False, "EXCLAMATION")
            GoTo REPEAT
        ElseIf varovani = True And soubormsg <> "" Then
            System.IO.File.WriteAllText(soubormsg, prgfullname)
        End If
        Exit Sub

' Shared exit for errors and cancellation. Resume Next keeps the cleanup from failing again. For a
' runtime error, logtext still holds its last assigned value, since Err is not read here.
serror:
        On Error Resume Next
        FileClose()
        If souborerr <> "" Then System.IO.File.WriteAllText(souborerr, prgfullname)
        If ukoncit = True Then
            logtext = "ukončení výpočtu na žádost uživatele"
        End If

        ClassProgress.zpracProgress(startproc, 100, "výpočet skončil chybou (" & logtext & ")", ProgressUk, LblUk, LblUkT, souborlog, starttime, prgname)
        If dvs = "Y" Then FrmMsgBox.zprava(Me.Text, "Chyba: " & vbNewLine & logtext, False, False, "CRITICAL")
        Me.Cursor = Cursors.Default
        LblUk.Text = "Postup zpracování..."

        'pokud je k = True, pak je prostredi II spusteno a je tedy aplikace znovu povolena
        If k = True Then
            ukoncit = False
            Me.Enabled = True
            On Error GoTo -1
            On Error GoTo serror
            GoTo REPEAT
        End If

    End Sub

    ''' <summary>
    ''' Moves one table and returns OK, ERR on a runtime error, or NULL when the table has no FILE#
    ''' entry, the upload file is missing, or the database source does not exist. typ D writes to
    ''' the task file and U reads from it.
    ''' </summary>
    Public Function nacistTabulku(ByVal typ, ByVal zdroj, ByVal uzivatel, ByVal heslo, ByVal dsn, ByVal tabulka, ByVal dotaz, ByVal prefix, ByVal slozkaulohy, ByVal odd)
        On Error GoTo serror
        Dim i, j, k, tab
        Dim sumradek
        Dim soubor = ""
        tab = -1
        ' The table name is matched against row 1 of ulohasoubory. tab keeps the column index for
        ' the header (row 3) and type codes (row 4) used later.
        For i = 0 To UBound(ulohasoubory, 2)
            If ulohasoubory(1, i) = tabulka Then
                soubor = slozkaulohy & "\" & ulohasoubory(2, i)
                tab = i
                Exit For
            End If
        Next i
        If soubor = "" Then
            GoTo skoktabulky
        End If
        'kontrola, zda existuje vstupni soubor
        If typ = "U" And System.IO.File.Exists(soubor) = False Then
            GoTo skoktabulky
        End If

        ' Folder store. A leading colon is relative to the task folder (:\out with C:\t gives
        ' C:\t\out), and a leading dot is relative to the .ldf folder. A missing folder is
        ' created.
        If InStr(zdroj, "\") > 0 Then
            If InStr(zdroj, ":") = 1 Then
                zdroj = slozkaulohy & Mid(zdroj, 2)
            ElseIf InStr(zdroj, ".") = 1 Then
                zdroj = System.IO.Path.GetDirectoryName(soubordef) & Mid(zdroj, 2)
            End If
            If System.IO.Directory.Exists(zdroj) = False Then System.IO.Directory.CreateDirectory(zdroj)

            Dim ff
            ' Each non-empty ~-separated name is copied with overwrite, with the prefix added.
            ' With prefix UPL_ and name a.csv, the store file is zdroj\UPL_a.csv. D copies it to
            ' the task file and U copies the task file to it.
            Dim dtypes = Split(dotaz, "~")
            For i = 0 To UBound(dtypes)
                If dtypes(i) <> "" And typ = "D" Then       'stahovani dat (primo z tabulky)
                    ff = zdroj & "\" & prefix & dtypes(i)
                    System.IO.File.Copy(ff, soubor, True)
                ElseIf dtypes(i) <> "" And typ = "U" Then   'odesilani dat (primo do tabulky)
                    ff = zdroj & "\" & prefix & dtypes(i)
                    System.IO.File.Copy(soubor, ff, True)
                End If
            Next i
        Else
            Dim connection As New OleDb.OleDbConnection
            Dim command As New OleDb.OleDbCommand

            ' Oracle OLE DB provider. If no password came from Vypocet, user and dsn are re-read
            ' from the store string and the password is prompted for here, dropping the first
            ' three characters of the answer.
            provider = "MSDAORA"
            If heslo = "" Then
                uzivatel = dbconnectstring(zdroj, "uzivatel")
                heslo = FrmMsgBox.zpravaInputPassword(Me.Text, "Zadání hesla pro připojení do databáze. " & vbNewLine & vbNewLine & zdroj & vbNewLine & vbNewLine & "(tabulka " & tabulka & ")" & vbNewLine & vbNewLine & "Zadejte heslo:", "", False, False, "INPUT")
                heslo = Mid(heslo, 4)
                dsn = dbconnectstring(zdroj, "dsn")
            End If
            connection.ConnectionString = "Provider=" & provider & "; Data Source=" & dsn & "; User ID=" & uzivatel & "; Password=" & heslo
            Dim radek

            ' Normalises the query: uppercase, ~ to spaces, runs of spaces collapsed. For example
            ' select~a,~b~from~t becomes SELECT A, B FROM T.
            dotaz = UCase(dotaz)
            dotaz = Replace(dotaz, "~", " ")
            prefix = UCase(prefix)
            While InStr(dotaz, "  ") > 0
                dotaz = Replace(dotaz, "  ", " ")
            End While

            'pro prenos dat do textoveho souboru
            If typ = "D" Then


                ' A trailing semicolon is removed before the query is sent.
                If InStrRev(dotaz, ";") = Len(dotaz) Then
                    dotaz = Mid(dotaz, 1, Len(dotaz) - 1)
                End If

                ' The table is the word after the first FROM, so SELECT A,B FROM T WHERE X=1 gives
                ' T.
                Dim tabln = Mid(dotaz, InStr(dotaz, " from ", CompareMethod.Text) + 6)
                If InStr(tabln, " ") > 0 Then
                    tabln = Mid(tabln, 1, InStr(tabln, " ") - 1)

                End If
                tabln = Trim(tabln)

                ' The prefix goes in front of the first FROM table only, so FROM T becomes FROM
                ' UPL_T. tabln gets the same prefix so the existence check looks up the real name.
                dotaz = Replace(dotaz, " from ", " from " & prefix, , 1, CompareMethod.Text)
                tabln = prefix & tabln
                ' Counts tables, views and materialized views of that name in the connected
                ' schema. The name is already uppercase, matching the dictionary. A count of zero
                ' returns NULL.
                Dim checktableexist = "select count(*) from user_objects where object_type in ('TABLE','VIEW','MATERIALIZED VIEW') and object_name = '" & Replace(tabln, "'", "''") & "'"
                connection.Open()
                command.Connection = connection
                command.CommandText = checktableexist
                Dim checkexisttable = command.ExecuteScalar

                command.CommandText = ""
                connection.Close()
                If checkexisttable = 0 Then GoTo skoktabulky

                ' Text between SELECT and FROM. For SELECT A,B FROM T, FROM starts at 11, so 3
                ' characters from position 8 give A,B.
                Dim tabselect = Mid(dotaz, InStr(dotaz, "select ", CompareMethod.Text) + 7, InStr(dotaz, " from ", CompareMethod.Text) - 8)

                ' For *, the header and the column list both come from row 3 of ulohasoubory, so
                ' the file columns follow the FILE# definition order.
                If Trim(tabselect) = "*" Then
                    sumradek = Replace(ulohasoubory(3, tab), ";", odd)
                    dotaz = Replace(dotaz, "*", Replace(ulohasoubory(3, tab), ";", ","), , 1)
                Else
                    ' Each item keeps the text after its first space (the alias) without double
                    ' quotes. A "Name" gives Name, and a plain B stays B because InStr returns 0.
                    Dim tflds = Split(tabselect, ",")
                    For i = 0 To UBound(tflds)
                        tflds(i) = Trim(tflds(i))
                        tflds(i) = Mid(tflds(i), InStr(tflds(i), " ") + 1)
                        tflds(i) = Replace(tflds(i), Chr(34), "")

                    Next i
                    sumradek = Join(tflds, odd)
                End If


                connection.Open()
                command.Connection = connection
                command.CommandText = dotaz

                Dim reader As OleDb.OleDbDataReader = command.ExecuteReader

                ' Overwrites the task file: the header, then one line per row with NULLs left
                ' empty. The counter shows every multiple of 100 rows.
                FileOpen(1, soubor, OpenMode.Output, , )
                PrintLine(1, sumradek)

                k = 0
                While (reader.Read())
                    radek = ""
                    For i = 0 To reader.FieldCount - 1
                        If i > 0 Then radek = radek & odd
                        If Not reader.IsDBNull(i) Then radek = radek & reader.GetValue(i)
                    Next i
                    PrintLine(1, radek)
                    k = k + 1
                    If k / 100 = Math.Round(k / 100) Then LblUkN.Text = k
                End While
                FileClose(1)
                reader.Close()
                LblUkN.Text = k

                command.CommandText = ""
                connection.Close()
                LblUkN.Text = ""

                'pro prenos dat z textoveho souboru
            ElseIf typ = "U" Then
                ' Upload queries are read as ... INTO T (A, B) ... (X, Y): the first list holds
                ' the target columns and the second the header names in the file. With prefix
                ' UPL_, this gives table UPL_T, columns A,B and headers X,Y.
                Dim dotz, ztab, pillen, poctpol, tstart, tstop
                Dim dotazin, dotazpn, dotazpv, dotazzl, dotazka
                Dim typ1
                Dim ctabresult
                Dim dotkolc

                tstart = InStr(dotaz, " into ", CompareMethod.Text) + 6
                ztab = InStr(tstart, dotaz, " ", CompareMethod.Text) - 1
                pillen = InStr(ztab, dotaz, "(", CompareMethod.Text) + 1
                poctpol = InStr(pillen, dotaz, ")", CompareMethod.Text) - 1
                tstop = InStr(poctpol, dotaz, "(", CompareMethod.Text) + 1
                typ1 = InStr(tstop, dotaz, ")", CompareMethod.Text) - 1

                dotz = prefix & Mid(dotaz, tstart, ztab - tstart + 1)
                dotazpv = Replace(Mid(dotaz, pillen, poctpol - pillen + 1), " ", "")
                dotazpn = Replace(Mid(dotaz, tstop, typ1 - tstop + 1), " ", "")
                dotazzl = Split(dotazpv, ",")
                dotazin = Split(ulohasoubory(4, tab), ";")

                dotazka = Split(dotazpn, ",")

                ' One type code per target column. Missing codes become Nothing and give
                ' varchar2(2000) columns.
                ReDim Preserve dotazin(UBound(dotazzl, 1))

                'naplneni struktury dat popisem vstupniho datoveho modelu
                dotkolc = ""
                For i = 0 To UBound(dotazzl, 1)
                    If i > 0 Then dotkolc = dotkolc & ","
                    dotkolc = dotkolc & dotazzl(i)
                    If dotazin(i) = "N" Then
                        dotkolc = dotkolc & " number"
                    ElseIf dotazin(i) = "D" Then
                        dotkolc = dotkolc & " date"
                    Else
                        dotkolc = dotkolc & " varchar2(2000)"
                    End If
                Next i

                Dim ctabcoldrop = "drop table " & dotz
                Dim ctabcoltruncate = "truncate table " & dotz
                Dim ctabcol = "create table " & dotz & " (" & dotkolc & ")"
                Dim ctab = "insert into " & dotz & " (" & dotazpv & ") values ("
                Dim ctabend = ")"
                connection.Open()
                command.Connection = connection
                ' Owner and table name are uppercased to match the dictionary's stored names.
                command.CommandText = "select count(*) from all_tables where owner= '" & Replace(UCase(uzivatel), "'", "''") & "' and table_name='" & Replace(UCase(dotz), "'", "''") & "'"
                ctabresult = command.ExecuteScalar

                'mazani obsahu tabulek
                If ctabresult > 0 And InStr(dotaz, "replace table ", CompareMethod.Text) = 1 Then
                    command.CommandText = ctabcoldrop

                    command.ExecuteNonQuery()
                ElseIf ctabresult > 0 And InStr(dotaz, "truncate table ", CompareMethod.Text) = 1 Then
                    command.CommandText = ctabcoltruncate
                    command.ExecuteNonQuery()
                End If

                'zriz tabulky, pokud neexistuji

                command.CommandText = "select count(*) from all_tables where owner= '" & Replace(UCase(uzivatel), "'", "''") & "' and table_name='" & Replace(UCase(dotz), "'", "''") & "'"
                ctabresult = command.ExecuteScalar
                If ctabresult = 0 Then
                    command.CommandText = ctabcol

                    command.ExecuteNonQuery()
                End If

                FileOpen(1, soubor, OpenMode.Input, , )
                ' The first line is the header. Each name in the second list is mapped to its
                ' column index in the file, or -1, which inserts null.
                Dim varrhead = Split(LineInput(1), odd)

                Dim arrtabpol(UBound(dotazka)) As Object
                For i = 0 To UBound(dotazka)

                    arrtabpol(i) = -1
                    For j = 0 To UBound(varrhead)
                        If varrhead(j) = dotazka(i) Then
                            arrtabpol(i) = j
                            Exit For
                        End If
                    Next j
                Next i

                k = 0
                Dim varr
                Dim ctabsql
                Dim ctabpole
                Dim trans As OleDb.OleDbTransaction

                ' The inserts share one transaction committed at 933. The drop, truncate and
                ' create statements above run before it.
                trans = connection.BeginTransaction()
                command.Transaction = trans
                While EOF(1) = False

                    varr = Split(LineInput(1), odd)

                    ' Resizes the split row to one slot per header column, so a short line gets
                    ' empty trailing cells and is written as nulls instead of raising an index
                    ' error.
                    ReDim Preserve varr(UBound(varrhead))

                    ctabpole = ""

                    ' Cell conversion by type code. N turns commas into dots and keeps valid
                    ' numbers bare (1,5 gives 1.5), quoting anything else as text. D uses to_date,
                    ' and C becomes a quoted string with doubled apostrophes. Any other code,
                    ' including a missing one, inserts null.
                    For i = 0 To UBound(arrtabpol)
                        If i > 0 Then ctabpole = ctabpole & ","
                        If arrtabpol(i) = -1 Then
                            ctabpole = ctabpole & "null"
                        ElseIf Trim(varr(arrtabpol(i)) = "") Then
                            ctabpole = ctabpole & "null"
                        ElseIf arrtabpol(i) <> -1 And dotazin(i) = "N" Then
                            Dim cislo As String = Replace(varr(arrtabpol(i)), ",", ".")
                            Dim hodnota As Double
                            If Not Double.TryParse(cislo, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, hodnota) Then cislo = "'" & Replace(cislo, "'", "''") & "'"
                            ctabpole = ctabpole & cislo
                        ElseIf arrtabpol(i) <> -1 And dotazin(i) = "D" Then
                            ' Date cells must match the Oracle mask dd.mm.yyyy hh24:mi:ss.
                            ctabpole = ctabpole & "to_date('" & Replace(varr(arrtabpol(i)), "'", "''") & "','dd.mm.yyyy hh24:mi:ss')"
                        ElseIf arrtabpol(i) <> -1 And dotazin(i) = "C" Then
                            ctabpole = ctabpole & "'" & Replace(varr(arrtabpol(i)), "'", "''") & "'"
                        Else
                            ctabpole = ctabpole & "null"
                        End If
                    Next i

                    ' A finished statement looks like insert into UPL_T (A,B) values (1.5,'x').
                    ctabsql = ctab & ctabpole & ctabend

                    command.CommandText = ctabsql
                    command.ExecuteNonQuery()
                    k = k + 1
                    If k / 100 = Math.Round(k / 100) Then LblUkN.Text = k

                End While
                FileClose(1)
                LblUkN.Text = k
                command.CommandText = ""

                trans.Commit()
                connection.Close()
                LblUkN.Text = ""

            End If
        End If
        Return ("OK")
' Closes the file and returns ERR; Vypocet then aborts the run.
serror:
        On Error Resume Next
        FileClose()
        Return ("ERR")
' Closes the file and returns NULL; Vypocet logs a warning and goes on.
skoktabulky:
        On Error Resume Next
        FileClose()
        Return ("NULL")

    End Function

    ''' <summary>
    ''' Vypocet runs on the UI thread, so each progress update pumps pending messages and repaints.
    ''' This is where close and drag clicks are handled during a run.
    ''' </summary>
    Private Sub LblUk_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblUk.TextChanged
        System.Windows.Forms.Application.DoEvents()
        Me.Refresh()
    End Sub

    Private Sub LblUkN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblUkN.TextChanged
        System.Windows.Forms.Application.DoEvents()
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Splits user/password@dsn on @ and then on /, padding each part to two fields. u1/pw@db1
    ''' gives u1, pw and db1. u1@db1 has no password, and u1/pw has no dsn. Any co other than
    ''' uzivatel or heslo returns the dsn.
    ''' </summary>
    Public Function dbconnectstring(ByVal connectstring As String, ByVal co As String)
        Dim dbcon As Object = Split(connectstring, "@")
        ReDim Preserve dbcon(1)
        Dim dsn = dbcon(1)
        dbcon = Split(dbcon(0), "/")
        ReDim Preserve dbcon(1)
        Dim uzivatel = dbcon(0)
        Dim heslo = dbcon(1)
        If co = "uzivatel" Then
            Return (uzivatel)
        ElseIf co = "heslo" Then
            Return (heslo)
        Else
            Return (dsn)
        End If
    End Function

    ''' <summary>
    ''' The labels act as a custom title bar: minimise, close and drag.
    ''' </summary>
    Private Sub LblMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblMin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub LblClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblClose.Click
        Me.Close()
    End Sub

    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    Private Sub LblHead_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' Stores the cursor offset from the form corner, so a grab 10 pixels right of the left
        ' edge stays 10 pixels right while dragging.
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

    Private Sub FrmMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        'change label with formular name
        LblHead.Text = Me.Text
    End Sub
End Class
