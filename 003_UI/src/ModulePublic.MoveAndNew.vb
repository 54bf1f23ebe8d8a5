' Renames or moves a task folder, and creates a new task folder from configured file contents,
' templates and a template directory. Both routines call ulohaKopieDialog first, then read their
' inputs from FrmKopieUlohy's combo box and text box. Paths are built by joining a storage folder
' and a task name with a backslash. ulohaMove takes the storage folder from FrmMain's storage list
' and the task from its task list, and checks the result by whether the source folder remains.
' ulohaNova fills the new folder according to the module arrays for the current uimode.
Imports System.Windows.Forms
Imports System.Drawing.Color
Imports System.Environment
Imports System.Math
Imports System.IO
Imports DLLTOOLS.FrmMsgBox
Imports DLLTOOLS.ClassProgress


Partial Module ModulePublic

  ''' <summary>
  ''' A task must be selected in LstVarianta; the code also reads Item(0) of LstUloziste, which
  ''' raises an error if nothing is selected there.
  ''' </summary>
  Sub ulohaMove()
    On Error GoTo chyba
    Dim i As Object
    If FrmMain.LstVarianta.SelectedItems.Count < 1 Then Exit Sub
    ' The dialog values are read after this call; an empty name or target folder ends the routine
    ' without any message.
    ulohaKopieDialog("RENAME")
    Dim volba As Object
    Dim cesta1 As Object
    Dim cesta2 As Object
    Dim nazevPuv As Object
    Dim nazev2 As Object
    Dim dopr As Object
    Dim ulohaindex As Object
    Dim uloziste As Object
    Dim ulohaindex2 As Object
    Dim ulohanazev2 As Object
    uloziste = FrmMain.LstUloziste.SelectedItems.Item(0).Index
    ulohaindex = uloziste
    nazevPuv = FrmMain.LstUloziste.SelectedItems.Item(0).Text
    ulohaindex2 = FrmMain.LstVarianta.SelectedItems.Item(0).Index
    ulohanazev2 = FrmMain.LstVarianta.SelectedItems.Item(0).Text
    nazev2 = FrmKopieUlohy.CmbUloziste.Text
    dopr = FrmKopieUlohy.TextUloha.Text
    If dopr = "" Or nazev2 = "" Then Exit Sub
    ' From here on, errors no longer jump to chyba; exceptions from the checks reach the caller,
    ' and a failed move is detected by the source folder check below.
    On Error GoTo 0
    ' The storage list item text is used directly as the folder path, so cesta1 is that text, a
    ' backslash, and the task name.
    cesta1 = nazevPuv & "\" & ulohanazev2
    cesta2 = nazev2 & "\" & dopr
    If cesta1 = cesta2 Then
      zprava(FrmMain.Text, "Úlohu """ & ulohanazev2 & """ nelze přejmenovat/přesunout!" & vbNewLine & "Nový a starý název/umístění úlohy jsou shodné.", False, False, "EXCLAMATION")
      Exit Sub
    End If
    If Directory.Exists(cesta2) Then
      zprava(FrmMain.Text, "Úlohu """ & ulohanazev2 & """ nelze přejmenovat/přesunout!" & vbNewLine & "Úloha s uvedeným názvem již existuje.", False, False, "CRITICAL")
      Exit Sub
    End If
    ' The task list selection changes later, so this call comes before the move.
    ulohaAktivace("D", True)
    On Error Resume Next
    ' Move errors are suppressed here; success is judged only by whether the source folder still
    ' exists afterwards.
    Directory.Move(cesta1, cesta2)
    On Error GoTo 0
    If Directory.Exists(cesta1) Then
      zprava(FrmMain.Text, "Úlohu """ & ulohanazev2 & """ nelze přejmenovat/přesunout!" & vbNewLine & "Některé soubory jsou pravděpodobně používány nebo chráněny proti zápisu.", False, False, "CRITICAL")
    Else
      ' If the target storage folder equals the current one, only the name changed, so the list is
      ' refreshed with the new name.
      If nazev2 = nazevPuv Then
        zprava(FrmMain.Text, "Úloha """ & ulohanazev2 & """ byla přejmenována." & vbNewLine & "Nový název úlohy je """ & dopr & """.", False, False, "OK")
        ulohyRefresh(dopr)
      Else
        ' zprava's return value is compared with "YES" to decide whether to switch to the target
        ' storage folder.
        volba = zprava(FrmMain.Text, "Úloha """ & ulohanazev2 & """ byla přesunuta." & vbNewLine & "Nový název úlohy je """ & dopr & """" & vbNewLine & "(složka úloh """ & nazev2 & """)." & vbNewLine & vbNewLine & "Chcete přejít do cílové složky úloh?", True, False, "QUESTION")
        If volba = "YES" Then
          FrmMain.LstUloziste.SelectedItems.Clear()
          ' Selects the first storage item whose text equals the target folder; if none matches,
          ' nothing is selected before the refresh.
          For i = 0 To FrmMain.LstUloziste.Items.Count - 1 
            If FrmMain.LstUloziste.Items.Item(i).Text = nazev2 Then
              FrmMain.LstUloziste.Items.Item(i).Selected = True
              Exit For
            End If
          Next i
          ulohyRefresh(CStr( dopr))
        Else
          ' Without switching, the refresh gets the moved task's former list index rather than a
          ' name.
          ulohyRefresh(ulohaindex2)
        End If
      End If
    End If
    ' After any refresh, the first task is selected if none is, and both selections are scrolled
    ' into view.
    If FrmMain.LstVarianta.Items.Count > 0 And FrmMain.LstVarianta.SelectedItems.Count = 0 Then FrmMain.LstVarianta.Items.Item(0).Selected = True
    If FrmMain.LstUloziste.SelectedItems.Count > 0 Then FrmMain.LstUloziste.SelectedItems.Item(0).EnsureVisible()
    If FrmMain.LstVarianta.SelectedItems.Count > 0 Then FrmMain.LstVarianta.SelectedItems.Item(0).EnsureVisible()
    FrmMain.LstVarianta.Focus()
    Exit Sub 

chyba:    
    zprava(FrmMain.Text, "Chyba při pokusu o přejmenování/přesunutí úlohy!", False, False, "CRITICAL")
    ' Passes "1/1" and a zero value to the progress display controls after the error message.
    Call zpracProgress("1/1", 0, "", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, FrmMain.Text)
  End Sub

  Public Sub ulohaNova()
    Dim i As Object
    Dim j As Object
    On Error GoTo chyba
    ulohaKopieDialog("NEW")
    Dim cesta2 As Object
    Dim dopr As Object
    Dim uloziste As Object
    uloziste = FrmKopieUlohy.CmbUloziste.Text
    dopr = FrmKopieUlohy.TextUloha.Text
    Dim tisknvnezobr As Object
    tisknvnezobr = FrmKopieUlohy.CmbWebmap.Text
    If dopr = "" Or uloziste = "" Then
      Exit Sub
    End If
    cesta2 = uloziste & "\" & dopr
    Dim pripravapoc As Object
    pripravapoc = Now
    Dim ulohaindex As Object
    ' Raises an error, handled by chyba, when no storage item is selected.
    ulohaindex = FrmMain.LstUloziste.SelectedItems.Item(0).Index
    If Directory.Exists(cesta2) Then
      zprava(FrmMain.Text, "Úlohu " & dopr & " nelze vytvořit, protože úloha s tímto označením již existuje!", False, False, "CRITICAL")
      Exit Sub
    End If
    Directory.CreateDirectory(cesta2)
    log(cesta2 & "\" & fsouborlog, False, False, "Nová úloha")
    log(cesta2 & "\" & fsouborlog, True, True, "Úloha vytvořena: " & pripravapoc)
    Dim copy2 As Object
    ' Columns of ulohacopycompare whose row 1 equals uimode name a key in row 2; any column with
    ' "G" in row 3, in either case, is skipped. Each matching ulohasoubory column gives a file
    ' name in row 2 and content in row 3, with ";" replaced by odd; for example "a;b" with odd ","
    ' writes "a,b".
    For i = 0 To UBound(ulohacopycompare, 2)
      If ulohacopycompare(1, i) = uimode Then
        For j = 0 To UBound(ulohasoubory, 2)
          If ulohasoubory(1, j) = ulohacopycompare(2, i) And InStr(ulohacopycompare(3, i), "G", CompareMethod.Text) = 0 Then
            copy2 = cesta2 & "\" & ulohasoubory(2, j)
            FileOpen(1, copy2, OpenMode.Output)
            PrintLine(1, Replace(ulohasoubory(3, j), ";", odd))
            FileClose(1)
          End If
        Next j
      End If
    Next i
    ' zmenyinfo is set only around this save and cleared right after.
    zmenyinfo = True
    infoUlozit(False, cesta2 & "\" & fsouborinfo, False, False, dopr, pripravapoc, "NOVAULOHA", "", "", "", "", "", "")
    zmenyinfo = False
    Dim radek As Object
    ' radek becomes the first sestaveni column for the current uimode; rows 6 to 8 then decide
    ' which of three source files are copied.
    For i = 0 To UBound(sestaveni, 2)
      If sestaveni(1, i) = uimode Then
        radek = i
        Exit For
      End If
    Next i
    If sestaveni(6, radek) = "Y" Then
      If File.Exists(souborwm3src) Then
        ' Overwrite is off, so an existing target file raises an error and goes to chyba.
        File.Copy(souborwm3src, cesta2 & "\" & fsouborwm3, False)
      End If
    End If
    If sestaveni(7, radek) = "Y" Then
      If File.Exists(souborxlssrc) Then
        File.Copy(souborxlssrc, cesta2 & "\" & fsouborxls, False)
      End If
    End If
    If sestaveni(8, radek) = "Y" Then
      If File.Exists(souborxlsmsrc) Then
        File.Copy(souborxlsmsrc, cesta2 & "\" & fsouborxlsm, False)
      End If
    End If
    Dim soubory As Object
    Dim copy3 As Object
    If Directory.Exists(adresarvzor) Then
      soubory = Directory.GetFiles(adresarvzor, "*.*", SearchOption.TopDirectoryOnly)
      For j = 0 To UBound(soubory, 1)
        ' The template folder path in each file path is replaced with the new task folder; files
        ' already written above are not overwritten.
        copy3 = Replace(soubory(j), adresarvzor, cesta2, 1, , CompareMethod.Binary)
        If Not File.Exists(copy3) Then File.Copy(soubory(j), copy3, False)
      Next j
    End If
    webmapMezeMap(cesta2, tisknvnezobr)
    ulohyRefresh(CStr( dopr))
    zprava(FrmMain.Text, "Úloha """ & dopr & """ byla vytvořena.", False, False, "OK")
    FrmMain.LstVarianta.Focus()
    Exit Sub

chyba:    
    ' An error after CreateDirectory leaves the folder and any files already written in place.
    zprava(FrmMain.Text, "Chyba při pokusu o vytvoření nové úlohy!", False, False, "CRITICAL")
    Call zpracProgress("1/1", 0, "", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, FrmMain.Text)
  End Sub

End Module
