Imports System.Windows.Forms
Imports System.IO
Imports java.util
Imports java.util.zip
Imports java.io
Imports DLLTOOLS

Module ModuleZip

    ''' <summary>
    ''' Works in two passes over the archive. The first counts entries and checks that all of them
    ''' lie under one root folder. The second extracts them while reporting progress between ukod
    ''' and ukdo. Any failure deletes the working folder and returns "ERR".
    ''' </summary>
    Public Function unZip(ByVal zipfile As String, ByVal unzipfolder As String, _
                          ByVal ukod As Integer, ByVal ukdo As Integer, _
                          ByVal starttime As Date, ByVal uktext As String) As String

        '----------------------------------------------------------------------
        ' Rozbalení soboru zipfile do složky unzipfolder s průběhem v rozmezí
        ' procent ukod až ukdo.
        ' Návratová hodnota je cesta ke kořenové složce rootfolder v unzipfolder,
        ' při chybě "ERR".
        '----------------------------------------------------------------------
        Dim fis As FileInputStream
        Dim zis As ZipInputStream
        Dim ze As ZipEntry
        Dim data() As SByte
        Dim fos As FileOutputStream
        Dim length As Integer
        Dim n As Object, c As Object, uksum As Object
        Dim fn As Object, fp As Object, rootfolder As String
        Dim fullfn As String

        ' vymazání pracovního adresáře
        On Error Resume Next
        ' A failed delete is ignored here; the existence check below decides whether to continue.
        My.Computer.FileSystem.DeleteDirectory(unzipfolder, FileIO.DeleteDirectoryOption.DeleteAllContents)

        ' vytvoření pracovního adresáře
        On Error GoTo errexit
        If IO.Directory.Exists(unzipfolder) Then
            FrmMsgBox.zprava(FrmMain.Text, "Operaci nelze provést, protože pracovní složka obsahuje neplatné soubory," & _
                     " které se nepodařilo odstranit." & vbCrLf & _
                     "Odstraňte složku """ & unzipfolder & """ a operaci opakujte.", False, False, "CRITICAL")
            GoTo errexit
        End If
        My.Computer.FileSystem.CreateDirectory(unzipfolder)

        ' definice vyrovnávací paměti
        ReDim data(1024)

        ' spočítá počet souborů
        Call ClassProgress.zpracProgress(0, ukod, "analýza archivu zip", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, uktext)
        fis = New FileInputStream(zipfile)
        zis = New ZipInputStream(fis)
        n = 0
        Do
            ze = zis.getNextEntry()
            If ze Is Nothing Then Exit Do
            n = n + 1
            fn = ze.getName()
            fn = Replace(fn, "/", "\")
            ' An entry with no separator sits at the archive root, so the archive is rejected.
            If InStr(fn, "\") = 0 Then
                ' V seznamu souborů se vyskytuje plný název souboru bez adresářové struktutry
                FrmMsgBox.zprava(FrmMain.Text, "Data uložená v zip souboru nelze načíst." & vbCrLf & _
                              "Soubor zip musí obsahovat pouze jednu úlohu (složku)!", False, False, "CRITICAL")
                GoTo errexit
            Else
                If rootfolder = "" Then
                    ' V prvním záznamu se určuje kořenová složka
                    rootfolder = Mid(fn, 1, InStr(fn, "\") - 1)
                Else
                    ' V ostatních záznamech soboru se jedná o nějaký plný název s adresářovou strukturou
                    If InStr(fn, rootfolder & "\", vbTextCompare) <> 1 Then
                        ' V seznamu souborů se vyskytuje jiná kořenová složka, než na počátku
                        FrmMsgBox.zprava(FrmMain.Text, "Data uložená v zip souboru nelze načíst." & vbCrLf & _
                             "Soubor zip musí obsahovat pouze jednu úlohu (složku)!", False, False, "CRITICAL")
                        GoTo errexit
                    End If
                End If
            End If
        Loop
        zis.close()
        fis.close()
        ' An archive with no entries is treated as an error.
        If n = 0 Then GoTo errexit

        ' Načte jednotlivé soubory
        fis = New FileInputStream(zipfile)
        zis = New ZipInputStream(fis)
        c = 0
        Do

            ' vypočítá a vykresluje průběh
            c = c + 1
            ' Example: with ukod 10, ukdo 50 and n 4, c = 1 gives 20 and c = 4 gives 50.
            uksum = ukod + ((ukdo - ukod) * c) / n
            Call ClassProgress.zpracProgress(0, uksum, "analýza archivu zip", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, uktext)

            ' načte a připraví jednotlivý soubor
            ze = zis.getNextEntry()
            If ze Is Nothing Then Exit Do
            fn = ze.getName()
            fn = Replace(fn, "/", "\")
            fullfn = unzipfolder & "\" & fn

            ' položka musí ležet uvnitř pracovní složky
            If Not jeVeSlozce(fullfn, unzipfolder) Then GoTo errexit

            ' zjištění složky, do které se rozbalí
            If Not ze.isDirectory() Then
                ' adresář definován od začátku plným názvem souboru
                fp = Mid(fullfn, 1, InStrRev(fullfn, "\"))
            Else
                ' adresář definován plným názvem
                fp = fullfn
            End If

            ' Pokud je definován adresář a ten neexistuje, vytvoří ho
            If fp <> "" And Not IO.Directory.Exists(fp) Then
                IO.Directory.CreateDirectory(fp)
            End If

            ' Je-li položka soubor, načte a rozbalí ho
            If fp <> fullfn Then
                fos = New FileOutputStream(fullfn)
                Do
                    ' read returns -1 at the end of the current entry, not at the end of the
                    ' archive.
                    length = zis.read(data)
                    If length < 0 Then Exit Do
                    fos.write(data, 0, length)
                Loop
                fos.close()
            End If

        Loop
        zis.close()
        fis.close()
        If rootfolder = "" Then GoTo errexit
        unZip = unzipfolder & "\" & rootfolder
        Exit Function
errexit:
        ' v případě chyby vymaže pracovní složku
        On Error Resume Next
        If fos IsNot Nothing Then fos.close()
        If zis IsNot Nothing Then zis.close()
        If fis IsNot Nothing Then fis.close()
        My.Computer.FileSystem.DeleteDirectory(unzipfolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
        unZip = "ERR"

    End Function

    ''' <summary>
    ''' Both paths are normalised, and a trailing separator is added to the base. This way "C:\w2\x"
    ''' is not accepted as lying inside "C:\w".
    ''' </summary>
    Private Function jeVeSlozce(ByVal cesta As String, ByVal slozka As String) As Boolean
        Dim baze As String = IO.Path.GetFullPath(slozka).TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        Return IO.Path.GetFullPath(cesta).StartsWith(baze, System.StringComparison.OrdinalIgnoreCase)
    End Function

    Function doZip(ByVal filefolder As String, ByVal zipfile As String, ByVal ukod As Integer, ByVal ukdo As Integer, _
                   ByVal starttime As Date, ByVal uktext As String) As String
        '---------------------------------------------------------------------------
        ' Vytvoří zip se jménem zip z celé složky ze vstupního formuláře s průběhem,
        ' který poskytonu v rozmezí hodnot uk od do ukod
        '---------------------------------------------------------------------------
        Dim fn, n, c, uksum, nn As Object
        Dim fis As FileInputStream
        Dim count As Integer
        Dim data() As SByte
        Dim e As ZipEntry
        Dim fos As FileOutputStream
        Dim zos As ZipOutputStream
        Dim basedir As Object

        ' vymaže zip, pokud existuje, a ohlásí chybu
        On Error Resume Next
        ' Errors are ignored; whether the file still exists decides below.
        My.Computer.FileSystem.DeleteFile(zipfile)
        On Error GoTo errorzip
        If IO.File.Exists(zipfile) Then
            FrmMsgBox.zprava(FrmMain.Text, "Operaci nelze provést, cílový soubor již existuje a nelze jej přepsat." & vbCrLf & _
                             "Odstraňte soubor """ & zipfile & """ a operaci opakujte.", False, False, "CRITICAL")
            GoTo errorzip
        End If

        ' bázový adresář
        basedir = Dir(filefolder, vbDirectory)

        ' získání výčtu souborů
        fn = IO.Directory.GetFiles(filefolder)

        ' vytvoření archivu
        fos = New FileOutputStream(zipfile)
        zos = New ZipOutputStream(fos)

        ' Počet položek zipu
        nn = UBound(fn) + 1
        c = 0

        ' všechny soubory složky
        For Each s As String In fn

            ' počítadlo pro průběh
            c = c + 1

            ' vypočítá a vykresluje průběh
            uksum = ukod + ((ukdo - ukod) * c) / nn
            Call ClassProgress.zpracProgress(0, uksum, "ukládání do archivu zip", FrmMain.ProgressUk, FrmMain.LblUk, FrmMain.LblUkT, "", starttime, uktext)

            ' zapisuje jeden soubor
            fis = New FileInputStream(s)
            n = basedir & "\" & Dir(s, vbNormal)
            e = New ZipEntry(CStr(n))
            zos.putNextEntry(e)
            ReDim data(1024)
            Do
                count = fis.read(data)
                If count < 0 Then Exit Do
                zos.write(data, 0, count)
            Loop

            zos.closeEntry()
            fis.close()

        Next

        zos.close()
        fos.close()
        doZip = zipfile
        Exit Function
' Any error jumps here and removes the partly written zip.
errorzip:
        ' v případě chyby vymaže zip
        On Error Resume Next
        If fis IsNot Nothing Then fis.close()
        If zos IsNot Nothing Then zos.close()
        If fos IsNot Nothing Then fos.close()
        My.Computer.FileSystem.DeleteFile(zipfile)
        doZip = "ERR"

    End Function

End Module
