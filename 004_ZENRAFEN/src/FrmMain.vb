Imports DLLTOOLS.FajlHandl.Log
Imports DLLTOOLS.FajlHandl.Conversion
Imports DLLTOOLS.FajlHandl.Properties
Imports DLLTOOLS.FajlHandl.Zipper
Imports DLLTOOLS.FajlHandl.FTP
Imports System.Runtime.InteropServices

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    '*** globální parametry ***
    Public prgname As Object = "ZENRAFEN", prgverze As Object = "v.20150727", prgfullname As Object = "VSTOOLS." & prgname
    ''' <summary>
    ''' povparams, odd and the path fields are all typed Object, so later string work on them relies
    ''' on late binding.
    ''' </summary>
    Dim povparams As Object = 7
    Dim odd As Object = ";"
    Dim adresarexe As Object = Application.StartupPath
    ''' <summary>
    ''' adresarvar and adresarvar2 both begin as the same "data" subfolder of the program folder.
    ''' </summary>
    Dim adresarvar As Object = adresarexe & "\data"
    Dim adresarvar2 As Object = adresarexe & "\data"
    ''' <summary>
    ''' This is the per-user folder under the roaming application data path, for example
    ''' "...\AppData\Roaming\VSTOOLS".
    ''' </summary>
    Dim adresarusr As Object = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\VSTOOLS"
    Dim adresartmp As Object = My.Computer.FileSystem.SpecialDirectories.Temp & "\~VSTOOLS"
    Dim souborcfg As Object = adresarexe & "\prg.cfg"
    Dim souborinf As Object = ""
    Dim souborinf2 As Object = ""
    Dim souborerr As Object = ""
    Dim soubormsg As Object = ""
    ''' <summary>
    ''' Field initializers run in declaration order, so souborcomp is fixed from adresarusr's
    ''' initial value when the form is built, and later changes to adresarusr do not move it.
    ''' </summary>
    Dim souborcomp As Object = adresarusr & "\compare.tmp"
    Dim souborlog

    ''' <summary>
    ''' The second bound of -1 makes this array start empty. ReDim Preserve can only grow the last
    ''' dimension, so entries must be added along it.
    ''' </summary>
    Dim ulohasoubory(8, -1)

    Dim sestaveni As Object = ""
    Dim stavreseni As Object = ""

    ''' <summary>
    ''' VB bounds are inclusive, so infarr is 6 by 10 and tabarr below is 6 by 8.
    ''' </summary>
    Dim infarr(5, 9)
    Dim tabarr(5, 7)

    ''' <summary>
    ''' Each of these three arrays has four slots, indexes 0 to 3.
    ''' </summary>
    Dim souborrztab(3)
    Dim souborrzulo(3)
    Dim souborrzinf(3)

    Dim souborrzdatnm

    ''' <summary>
    ''' This number format allows up to 50 optional decimals, so 2.50 shows as "2.5" and 3 shows as
    ''' "3".
    ''' </summary>
    Dim fs As Object = "0." & StrDup(50, "#")

    ''' <summary>
    ''' logtext receives the value returned by DLLTOOLS.ClassProgress.zpracProgress.
    ''' </summary>
    Dim logtext

    Dim starttime As Date
    Dim startproc As String

    ''' <summary>
    ''' dokonceno stays False until Load has run Vypocet, and FormClosing cancels every close while
    ''' it is False.
    ''' </summary>
    Dim dokonceno As Boolean = False

    ''' <summary>
    ''' The default "N" means a close request during calculation prompts the user, while "Y" refuses
    ''' it outright.
    ''' </summary>
    Dim paramlock As Object = "N"
    ''' <summary>
    ''' A confirmed close is still cancelled, so this flag is the only record that the user asked to
    ''' quit.
    ''' </summary>
    Dim ukoncit As Boolean
    Dim varovani As Boolean

    '/*** globální parametry ***/

    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from the finalizer, and then the components container is
        ' left untouched.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LblUk As System.Windows.Forms.Label
    Friend WithEvents ProgressUk As System.Windows.Forms.ProgressBar
    Friend WithEvents LblUkN As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LblClose As System.Windows.Forms.Label
    Friend WithEvents LblMin As System.Windows.Forms.Label
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents LblUkT As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.LblUk = New System.Windows.Forms.Label
        Me.ProgressUk = New System.Windows.Forms.ProgressBar
        Me.LblUkN = New System.Windows.Forms.Label
        Me.LblUkT = New System.Windows.Forms.Label
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.LblClose = New System.Windows.Forms.Label
        Me.LblMin = New System.Windows.Forms.Label
        Me.LblHead = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LblUk
        '
        Me.LblUk.Location = New System.Drawing.Point(6, 30)
        Me.LblUk.Name = "LblUk"
        Me.LblUk.Size = New System.Drawing.Size(546, 18)
        Me.LblUk.TabIndex = 0
        Me.LblUk.Text = "Postup zpracování..."
        Me.LblUk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressUk
        '
        Me.ProgressUk.ForeColor = System.Drawing.Color.DodgerBlue
        Me.ProgressUk.Location = New System.Drawing.Point(6, 51)
        Me.ProgressUk.Name = "ProgressUk"
        Me.ProgressUk.Size = New System.Drawing.Size(588, 9)
        Me.ProgressUk.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressUk.TabIndex = 1
        '
        'LblUkN
        '
        Me.LblUkN.Location = New System.Drawing.Point(425, 30)
        Me.LblUkN.Name = "LblUkN"
        Me.LblUkN.Size = New System.Drawing.Size(169, 18)
        Me.LblUkN.TabIndex = 2
        Me.LblUkN.Text = "0"
        Me.LblUkN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblUkT
        '
        Me.LblUkT.Location = New System.Drawing.Point(6, 66)
        Me.LblUkT.Name = "LblUkT"
        Me.LblUkT.Size = New System.Drawing.Size(588, 16)
        Me.LblUkT.TabIndex = 3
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
        Me.LblHead.Text = "VSTOOLS.ZENRAFEN"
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
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VSTOOLS.PRGANJAK"
        Me.ResumeLayout(False)

    End Sub

    Private Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Until the calculation finishes, every close request is cancelled, including one the user
        ' confirms.
        If dokonceno = False Then
            e.Cancel = True
            ukoncit = False
            ' While paramlock is "Y", closing is refused without asking the user.
            If paramlock = "Y" Then
                Dim uk = DLLTOOLS.FrmMsgBox.zprava(Me.Text, _
                "Aplikaci nelze během zpracování ukončit," & vbNewLine & _
                "protože by tím byla porušena konzistence dat!", False, False, "EXCLAMATION")
            Else
                Dim uk = DLLTOOLS.FrmMsgBox.zprava(Me.Text, _
                "Ukončit aplikaci? " & vbNewLine & _
                "Ukončení aplikace během výpočtu může způsobit porušení konzistence dat!", True, False, "QUESTION")
                If uk = "YES" Then
                    ' The progress call passes 0 of 100, the bar, both labels and starttime, so
                    ' the display and log show the quit message with elapsed time.
                    logtext = DLLTOOLS.ClassProgress.zpracProgress(0, 100, "Ukončení aplikace během výpočtu na žádost uživatele.", _
                    ProgressUk, _
                    LblUk, _
                    LblUkT, _
                    "", starttime, CStr(prgname))
                    ' Even on YES the close stays cancelled. Only ukoncit is raised and the form
                    ' is disabled, so no further input arrives.
                    ukoncit = True

                    Me.Enabled = False
                End If
            End If
        End If
    End Sub

    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This replaces the designer's title "VSTOOLS.PRGANJAK" with prgfullname, which builds to
        ' "VSTOOLS.ZENRAFEN".
        Me.Text = prgfullname

        ' Vypocet runs on the UI thread inside Load, and the form closes itself once it returns.
        Vypocet()

        ' dokonceno must be set before Close, otherwise FormClosing would cancel this close too.
        dokonceno = True
        ' Close raises FormClosing again, and with dokonceno now True the handler lets it through
        ' without asking.
        Me.Close()
    End Sub

End Class
