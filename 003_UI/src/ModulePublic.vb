' Holds the program-wide shared state: identity strings, user-interface and view flags, folder and
' file paths, handles for open files, lookup tables, and two user32 window functions. Fields
' initialize in declaration order when the module is first used, so each path built from
' adresarexe or adresarusr must stay below the field it depends on. Fields without an As clause
' are typed Object and are read through late binding.
Partial Module ModulePublic
Public frmsplashimg As System.Drawing.Image
Public prgname = "UI"
Public prgverze = "v.20151130"
Public prgfullname = "VSTOOLS." & prgname
Public splashinfo = ""
Public uimode = ""
Public uimodev = ""
''' <summary>
''' These flags are strings checked against "Y" or "N" rather than Booleans, so any other value
''' matches neither.
''' </summary>
Public uiadmin = "N"
Public uilocks = "N"
Public uistartdlg = "N"
Public uicolorvul = "Y"
Public params() = {}
''' <summary>
''' Captures Now once, when the module's fields are initialized, so it does not update later.
''' </summary>
Public starttime = Now
Public vmTYP As String = "S"
Public vmFILTRSESTAVENI As Boolean = True
Public vmVSECHNYTABULKY As Boolean = True
Public vmSKRYTPOZADI As Boolean = True
Public vmTABLE = ""
Public vmLISTOVANIDATY = False
Public vmTEXTIO As Boolean = False
Public vmJENSLOUPCESESTAVENI = False
Public vmPOCETSLOUPCU As Integer = 4 'obsahuje rozsireni + 2

Public odd = ";"
Public adresarexe = Application.StartupPath
''' <summary>
''' Per-user folder under the roaming application data folder; souborset and souborcomp are built
''' from it.
''' </summary>
Public adresarusr = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\VSTOOLS"
Public adresartmp = My.Computer.FileSystem.SpecialDirectories.Temp & "\~VSTOOLS"
Public adresarvar = ""
Public adresarvzor = ""
Public adresardata = adresarexe & "\data"
Public adresarsample = adresarexe & "\sample"
Public souborset = adresarusr & "\ui.set"
Public souboruicfg = adresarexe & "\ui.cfg"
Public souborprgcfg = adresarexe & "\prg.cfg"
Public souborerr = ""
Public soubormsg = ""
Public souborcomp = adresarusr & "\compare.tmp"
Public fsouborinfo As Object
Public fsouborinfoupd As Object
Public fsouborlog As Object
Public souborchk = adresarexe & "\kontrola.log"
Public fsouborerr As Object
Public fsoubormsg As Object
Public fsouborxls As Object
Public fsouborxlsm As Object
Public fsouborwm3 As Object
Public souborxlssrc = adresarexe & "\uidata.xls"
Public souborxlsmsrc = adresarexe & "\uidata.xlsm"
Public souborwm3src = adresarexe & "\vhbeditor.wm3"
Public aktivace As String = "N"
Public aktuloha As String = ""
Public zmenyinfo As Boolean = False
Public zmenyrec As Boolean = True
''' <summary>
''' Twelve elements, indexes 0 to 11.
''' </summary>
Public zmenydat(11) As String
Public fslock() As IO.FileStream = {}
Public readonlymode As Boolean = False

''' <summary>
''' Each literal sets the row count with zero columns, and ReDim Preserve can only resize the last
''' dimension, so resizing with Preserve keeps this row count and only widens the columns.
''' </summary>
Public ulohacopycompare(,) = {{}, {}, {}, {}, {}} 'potrebne take pri kownonizaci
Public projektwebmap(,) = {{}, {}, {}, {}, {}, {}} 'potrebne take pri kownonizaci
Public ulohy(,) = {{}, {}, {}, {}, {}} 'potrebne take pri kownonizaci
Public sestaveni(,) = {{}, {}, {}, {}, {}, {}, {}, {}, {}, {}} 'potrebne take pri kownonizaci
Public ulohasoubory(,) = {{}, {}, {}, {}, {}, {}, {}, {}, {}} 'potrebne take pri kownonizaci
Public ulohamenu(,) = {{}, {}, {}, {}, {}, {}} 'potrebne take pri kownonizaci
Public ulohamenudefault(,) = {{}, {}, {}, {}, {}, {}} 'potrebne take pri kownonizaci
Public uloharun(,) = {{}, {}, {}, {}, {}, {}, {}, {}, {}, {}, {}} 'potrebne take pri kownonizaci
Public ulohaedit(,) = {{}, {}, {}, {}, {}, {}, {}, {}, {}, {}} 'potrebne take pri kownonizaci
Public ulohahelp(,) = {{}, {}, {}, {}, {}, {}} 'potrebne take pri kownonizaci

Public uilabels(,) = {{}, {}, {}, {}} 'potrebne take pri kownonizaci
Public uilabelsdefault(5) 'potrebne take pri kownonizaci

Public Declare Function SetWindowPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
''' <summary>
''' Fills lpRect with the window's bounds in screen coordinates and returns False on failure.
''' </summary>
Public Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As RECT) As Boolean

End Module
