Imports DLLTOOLS

' The progress window of PRGVSTJAK, as its siblings have it; Load runs the driver Vypocet.
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ProgressUk As System.Windows.Forms.ProgressBar
    Friend WithEvents LblUk As System.Windows.Forms.Label
    Friend WithEvents LblUkN As System.Windows.Forms.Label
    Friend WithEvents LblClose As System.Windows.Forms.Label
    Friend WithEvents LblMin As System.Windows.Forms.Label
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents LblUkT As System.Windows.Forms.Label

    '*** OBECNÉ ***
    Public prgname = "PRGVSTJAK"
    Public prgverze = ""
    ''' <summary>
    ''' The full name is the caption, the progress title prefix and the content written to the ERR
    ''' and MSG files.
    ''' </summary>
    Public prgfullname = "VSTOOLS." & prgname

    '*** OBECNÉ KONSTANTY ***
    Dim povparams = 10 'POVINNÝ POČET PARAMETRŮ
    ''' <summary>
    ''' The SEPARATOR line of prg.cfg replaces this, with "#" used when its value is empty.
    ''' </summary>
    Dim odd = ";" 'ODDĚLOVAČ ÚDAJŮ V PARAMETRU

    '*** KONSTANTNÍ PROMĚNNÉ ***
    Dim adresarexe = Application.StartupPath
    ''' <summary>
    ''' The default task folder prefills the dialog when no folder argument is given, and is
    ''' replaced by the chosen folder.
    ''' </summary>
    Dim adresarvar = adresarexe & "\data"
    Dim souborcfg = adresarexe & "\prg.cfg"
    Dim souborerr = ""
    Dim soubormsg = ""
    Dim souborlog

    '*** TECHNICKÉ GLOBÁLNÍ PARAMETRY ***
    Private logtext As String
    Private starttime As DateTime 'čas spuštění
    Private startproc As String 'proces spuštění
    Private dokonceno As Boolean = False
    Private paramlock = "N"
    ''' <summary>
    ''' ukoncit is set here on a confirmed quit and polled by Vypocet at fixed points.
    ''' </summary>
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.ProgressUk = New System.Windows.Forms.ProgressBar
        Me.LblUk = New System.Windows.Forms.Label
        Me.LblUkN = New System.Windows.Forms.Label
        Me.LblUkT = New System.Windows.Forms.Label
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
        Me.LblHead.Text = "VSTOOLS.PRGVSTJAK"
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
        Me.Text = "VSTOOLS.PRGVSTJAK"
        Me.ResumeLayout(False)

    End Sub

    Private Sub FrmMain_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If dokonceno = False Then
            e.Cancel = True
            ' Each close attempt first clears any earlier quit request, so declining withdraws it.
            ukoncit = False
            ' With the lock on, closing is refused outright; otherwise the user is asked.
            If paramlock = "Y" Then
                FrmMsgBox.zprava(Me.Text, "Aplikaci nelze během zpracování ukončit," & vbNewLine &
                                 "protože by tím byla porušena konzistence dat!", False, False, "EXCLAMATION")
            Else
                Dim odpoved = FrmMsgBox.zprava(Me.Text, "Ukončit aplikaci?" & vbNewLine &
                                               "Ukončení aplikace během výpočtu může způsobit porušení konzistence dat!", True, False, "QUESTION")
                If odpoved = "YES" Then
                    logtext = ClassProgress.zpracProgress(0, 100, "Ukončení aplikace během výpočtu na žádost uživatele.",
                                         ProgressUk, LblUk, LblUkT, "",
                                         starttime, prgname)
                    ukoncit = True
                    ' Disabling the form blocks further clicks until Vypocet's handler enables it
                    ' again or the run ends.
                    Me.Enabled = False
                End If
            End If
        End If
    End Sub

    Private Sub FrmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Text = prgfullname

        ' Vypocet shows the form itself and returns only when the run or the dialog loop ends.
        Vypocet()

        ' dokonceno must be set before Close, because FormClosing cancels every close while it is
        ' False.
        dokonceno = True
        Me.Close()
    End Sub

End Class
