Imports DLLTOOLS

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ProgressUk As System.Windows.Forms.ProgressBar
    Friend WithEvents LblUk As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents LblUkN As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LblClose As System.Windows.Forms.Label
    Friend WithEvents LblMin As System.Windows.Forms.Label
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents LblUkT As System.Windows.Forms.Label

    '*** OBECNÉ ***
    Public prgname = "PRGSIJAK"
    Public prgverze = "v.20151209"
    ''' <summary>
    ''' Field initializers run in declaration order, so prgname must stay above this line. This
    ''' gives "VSTOOLS.PRGSIJAK".
    ''' </summary>
    Public prgfullname = "VSTOOLS." & prgname

    '*** OBECNÉ KONSTANTY ***
    Dim povparams = 11 'POVINNÝ POČET PARAMETRŮ
    Dim odd = ";" 'ODDĚLOVAČ ÚDAJŮ V PARAMETRU

    '*** KONSTANTNÍ PROMĚNNÉ ***
    Dim adresarexe = Application.StartupPath
    ''' <summary>
    ''' Both paths are built from adresarexe, which must be declared first. For example, "C:\App"
    ''' gives "C:\App\data" and "C:\App\prg.cfg".
    ''' </summary>
    Dim adresarvar = adresarexe & "\data"
    Dim souborcfg = adresarexe & "\prg.cfg"
    Dim souborerr = ""
    Dim soubormsg = ""
    Dim souborlog

    '*** VÝCHOZÍ PROFIL JEV ***
    Dim souborprfjev(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    ''' <summary>
    ''' Upper bounds of -1 give an empty array in both dimensions until it is redimensioned.
    ''' </summary>
    Dim prfjev(-1, -1) '2D pole

    '*** : VYMEZENÍ ZÁJMOVÉ OBLASTI ***
    Dim souborvymezuz(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim vymezuz(-1, -1) '2D pole

    '*** : PROFILY CASU JEVU ***
    Dim souborprfcasj(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim prfcasj(-1, -1) '2D pole(jmeno,poradi)

    '*** : PROFILY CASU JEVU V ***
    Dim souborprfcasjv(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim prfcasjv(-1, -1) '2D pole(jmeno,typdne,den,kcelku,a01,b01,...)

    '*** : PROFILY JEVU ***
    Dim souborprfjv(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace

    '*** : UTOKOVE PROFILY CASU ***
    Dim souborutokcasj(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim utokcasj(-1, -1) '2D pole(jmeno,poradi)

    '*** : JAKOSTNI VSTUPY ***
    Dim souborjakvst(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    ''' <summary>
    ''' The first bound is fixed at 20 rows (0 to 19), and the upper bound -1 starts with zero
    ''' columns. ReDim Preserve can only change the last dimension, so only the column count can
    ''' grow while keeping data.
    ''' </summary>
    Dim jakvst(19, -1) '2D pole

    '*** APRIORNI DATA SCHEMATU ÚTOKU V JAKOSTNÍ SLOŽCE ***
    Dim souborjakvstdat(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim jakvstdat(15, -1) '2D pole

    '*** : UTOKOVÉ CESTY ***
    Dim souborukjak(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim ukjak(1, -1) '2D pole

    '*** : UTOKY ***
    Dim souborutok(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim utok(17, -1) '2D pole

    '*** : UTOKY - QUIET VARIABLE ***
    Dim souborutokqv(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim utokqv(2, -1) '2D pole

    '*** : NÁHODNÁ, NEZÁVISLÁ DOBA TRVÁNÍ JEVŮ ***
    Dim soubornamtdj(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim namtdj(4, -1) '2D pole

    '*** : NÁHODNÁ, ZÁVISLÁ DOBA TRVÁNÍ JEVŮ - DRUH GENEROVANÝ - STANDARDNÍ ***
    Dim souborsnamtdj(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim snamtdj(1, -1) '2D pole

    '*** : NÁHODNÁ, ZÁVISLÁ DOBA TRVÁNÍ JEVŮ - DRUH GENEROVANÝ - KALIBROVANÉ DB ***
    Dim souborsnamtdjkf(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim snamtdjkf(1, -1) '2D pole

    '*** : UKONČENÉ NÁHODNÉ, ZÁVISLÉ DOBY TRVÁNÍ JEVŮ ***
    Dim souborutmtdj(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim utmtdj(4, -1) '2D pole

    '*** : SESTAVENÉ NÁHODNÉ, ZÁVISLÉ DOBY TRVÁNÍ JEVŮ - DRUH GENEROVANÝ - STANDARDNÍ ***
    Dim souborsutmtdj(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim sutmtdj(1, -1) '2D pole

    '*** : SESTAVENÉ NÁHODNÉ, ZÁVISLÉ DOBY TRVÁNÍ JEVŮ - DRUH GENEROVANÝ - KALIBROVANÉ DB ***
    Dim souborsutmtdjkf(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim sutmtdjkf(1, -1) '2D pole

    '*** : SESTAVENÉ NÁHODNÉ, ZÁVISLÉ DOBY TRVÁNÍ JEVŮ - DRUH GENEROVANÝ - STANDARDNÍ ***
    Dim souborsredp(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim sredp(2, -1) '2D pole

    '*** : OPATŘENÉ ÚTOKY ***
    Dim souboropautok(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim opautok(-1, -1) '2D pole

    '*** : OPATŘENÉ NÁHODNÉ, ZÁVISLÉ DOBY TRVÁNÍ JEVŮ ***
    Dim souboropanad(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace
    Dim opanad(-1, -1) '2D pole

    '*** : PROFILY SKUPIN ČASŮ VÝSKYTŮ ***
    Dim souborprfvscas(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace

    '*** : PROFILY RADOVÉ, QUEUING MODEL ***
    Dim souborradaqm(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace

    '*** : RADOVÉ PARAMETRY, JAKOSTNÍ ***
    Dim souborradajakt(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace

    '*** : NÁHRADNÍ, ROZLOHA ZÁJMU ***
    Dim soubornadrz(3) '1.Název excelovského souboru(.xlsx), 2.Název listu,3.Datum pořízení,4.Datum poslední aktualizace


    '******* GLOBÁLNÍ PARAMETRY *******
    Dim exvymezuzh As Boolean = False 'příznak existence platného souboru vymezení časové a prostorové oblasti
    Dim rokod As Integer 'rok začátku sledování - kvůli výpočtu počtu dní
    Dim pocetmesicu As Integer 'počet měsíců - kvůli výpočtu poctu dní
    ''' <summary>
    ''' This holds twelve strings, and index 0 is January. February is always "28".
    ''' </summary>
    Private dnyvmesici As Object = Split("31;28;31;30;31;30;31;31;30;31;30;31", ";")
    Dim anoneNe
    Dim uzvPOD
    Dim uzvPOV
    Dim uzvVYP
    Dim uzvVPA
    Dim uzvMQ
    Dim uzvKTA
    Dim uzvJED
    'AGREGAČNÍ KONSTANTY
    Dim agrODZ As String
    Dim agrODP As String
    Dim agrVYP As String
    Dim agrVPA As String
    Dim agrOVL As String
    Dim agrCEL As String
    Dim pvsS As String
    Dim pvsP As String
    Dim pvsA As String
    'VYMEZENÍ ČASOVÉ A PROSTOROVÉ ZÁJMOVÉ OBLASTI
    Dim vymezuzH
    Dim vymezuzD
    'PARAMETRY HLÁŠEK
    Dim prmOV
    Dim prmQ
    Dim prmOBM
    'PARAMETRY MODELOVÉ SIMULACE
    Dim prmODZ
    Dim prmVPA
    'PARAMETRY GRAFICKÉHO ZOBRAZENÍ
    Dim grafPKOTANA As String
    Dim grafPQ As String
    Dim grafHQDELTANA As String
    Dim grafHKOTANA As String
    'PARAMETRY RUČNÍHO URČENÍ METODY
    Dim grukAS, grukAZ, grukP10, grukP20, grukP40, grukP60, grukP80, grukP90, grukMQP, grukMQO
    'PARAMETRY METOD
    'NÁHRADNÍ PROFIL NADRZ
    Dim prfNAD

    '*** TECHNICKÉ GLOBÁLNÍ PARAMETRY ***
    Private logtext As String
    Private starttime As DateTime 'čas spuštění
    Private startproc As String 'proces spuštění
    Private dokonceno As Boolean = False
    ''' <summary>
    ''' This is a string flag, "N" or "Y", not a Boolean.
    ''' </summary>
    Private paramlock = "N"
    Private ukoncit As Boolean
    Private varovani As Boolean

    '*** TAHÁNÍ HLAVIČEK ***
    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer

    Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.ProgressUk = New System.Windows.Forms.ProgressBar
        Me.LblUk = New System.Windows.Forms.Label
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.LblUkN = New System.Windows.Forms.Label
        Me.LblUkT = New System.Windows.Forms.Label
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.LblClose = New System.Windows.Forms.Label
        Me.LblMin = New System.Windows.Forms.Label
        Me.LblHead = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ProgressUk
        '
        Me.ProgressUk.ForeColor = System.Drawing.Color.DodgerBlue
        Me.ProgressUk.Location = New System.Drawing.Point(6, 51)
        Me.ProgressUk.Name = "ProgressUk"
        Me.ProgressUk.Size = New System.Drawing.Size(588, 9)
        Me.ProgressUk.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressUk.TabIndex = 7
        Me.ToolTip.SetToolTip(Me.ProgressUk, "Postup zpracování dílčího kroku zpracování")
        '
        'LblUk
        '
        Me.LblUk.Location = New System.Drawing.Point(6, 30)
        Me.LblUk.Name = "LblUk"
        Me.LblUk.Size = New System.Drawing.Size(546, 18)
        Me.LblUk.TabIndex = 8
        Me.LblUk.Text = "Postup zpracování..."
        Me.LblUk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblUkN
        '
        Me.LblUkN.Location = New System.Drawing.Point(425, 30)
        Me.LblUkN.Name = "LblUkN"
        Me.LblUkN.Size = New System.Drawing.Size(169, 18)
        Me.LblUkN.TabIndex = 9
        Me.LblUkN.Text = "0"
        Me.LblUkN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblUkT
        '
        Me.LblUkT.Location = New System.Drawing.Point(6, 66)
        Me.LblUkT.Name = "LblUkT"
        Me.LblUkT.Size = New System.Drawing.Size(588, 16)
        Me.LblUkT.TabIndex = 10
        Me.LblUkT.Text = "0 s"
        Me.LblUkT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FolderBrowserDialog
        '
        Me.FolderBrowserDialog.ShowNewFolderButton = False
        '
        'LblClose
        '
        Me.LblClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblClose.ForeColor = System.Drawing.Color.White
        Me.LblClose.Image = CType(resources.GetObject("LblClose.Image"), System.Drawing.Image)
        Me.LblClose.Location = New System.Drawing.Point(575, 6)
        Me.LblClose.Name = "LblClose"
        Me.LblClose.Size = New System.Drawing.Size(19, 19)
        Me.LblClose.TabIndex = 17
        Me.LblClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblMin
        '
        Me.LblMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblMin.ForeColor = System.Drawing.Color.White
        Me.LblMin.Image = CType(resources.GetObject("LblMin.Image"), System.Drawing.Image)
        Me.LblMin.Location = New System.Drawing.Point(554, 6)
        Me.LblMin.Name = "LblMin"
        Me.LblMin.Size = New System.Drawing.Size(19, 19)
        Me.LblMin.TabIndex = 16
        Me.LblMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblHead
        '
        Me.LblHead.BackColor = System.Drawing.Color.Transparent
        Me.LblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LblHead.ForeColor = System.Drawing.Color.White
        Me.LblHead.Image = CType(resources.GetObject("LblHead.Image"), System.Drawing.Image)
        Me.LblHead.Location = New System.Drawing.Point(6, 6)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(546, 19)
        Me.LblHead.TabIndex = 15
        Me.LblHead.Text = "VSTOOLS.PRGSIJAK"
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(600, 90)
        Me.Controls.Add(Me.LblClose)
        Me.Controls.Add(Me.LblMin)
        Me.Controls.Add(Me.LblHead)
        Me.Controls.Add(Me.LblUkN)
        Me.Controls.Add(Me.LblUk)
        Me.Controls.Add(Me.ProgressUk)
        Me.Controls.Add(Me.LblUkT)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(600, 90)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 90)
        Me.Name = "FrmMain"
        Me.Padding = New System.Windows.Forms.Padding(6)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "VSTOOLS.PRGSIJAK"
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' While dokonceno is False, this always cancels the close, whatever the user answers. A
    ''' confirmed request only sets ukoncit and disables the form.
    ''' </summary>
    Private Sub FrmMain_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If dokonceno = False Then
            e.Cancel = True
            ' This resets ukoncit on every close attempt, so a refused or blocked attempt clears
            ' any earlier stop request.
            ukoncit = False
            ' When paramlock is "Y", no close is offered at all, only a warning. Any other value
            ' leads to the confirmation question.
            If paramlock = "Y" Then
                FrmMsgBox.zprava(Me.Text, "Aplikaci nelze během zpracování ukončit," & vbNewLine &
                                 "protože by tím byla porušena konzistence dat!", False, False, "EXCLAMATION")
            Else
                Dim odpoved = FrmMsgBox.zprava(Me.Text, "Ukončit aplikaci?" & vbNewLine &
                                               "Ukončení aplikace během výpočtu může způsobit porušení konzistence dat!", True, False, "QUESTION")
                ' The dialog result is compared as the string "YES", so any other answer,
                ' including a dismissed dialog, keeps the run going.
                If odpoved = "YES" Then
                    logtext = ClassProgress.zpracProgress(0, 100, "Ukončení aplikace během výpočtu na žádost uživatele.",
                                         ProgressUk, LblUk, LblUkT, "",
                                         starttime, prgname)
                    ukoncit = True
                    ' Disabling the form blocks any further clicks after a confirmed stop. The
                    ' window stays open because the close was cancelled above.
                    Me.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Simulace runs synchronously inside Load, so the whole run happens before Load returns, and
    ''' the window closes itself when the run ends.
    ''' </summary>
    Private Sub FrmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The title is replaced by prgfullname and now follows prgname instead of the designer
        ' text.
        Text = prgfullname

        '*** VYKONEJ... ***
        Simulace()

        ' dokonceno must be set before Close, because FormClosing cancels every close while it is
        ' False, which would leave the window open with the run finished.
        dokonceno = True
        Me.Close()

    End Sub

End Class
