Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    '*** globální parametry ***
    Public prgname As Object = "PRGSTATG", prgverze As Object = "", prgfullname As Object = "VSTOOLS." & prgname
    Dim povparams As Object = 20
    Dim adresarexe As Object = Application.StartupPath
    Dim adresarvar As Object = adresarexe & "\data"
    Dim souborcfg As Object = adresarexe & "\prg.cfg"
    Dim souborerr As Object = ""
    Dim soubormsg As Object = ""
    Dim souborlog

    Dim logtext
    Dim starttime As Date
    Dim startproc As String
    Dim dokonceno As Boolean = False
    Dim paramlock As Object = "N"
    Dim ukoncit As Boolean
    Dim varovani As Boolean

    '*** vstupní soubory a pole (cesta, sloupce, datové typy, název tabulky) ***
    Dim souborprfvscas(3), soubornadrz(3), soubornachar(3), souborprfjev(3), souborprfcasj(3), souborprfjevag(3), souborprfjevhlg(3) As Object
    Dim prfjevhlg(,) As Object          'charakteristiky Q profilů [Q, záznam]

    '*** čáry překročení průtoků ***
    Dim grafypq(7, -1) As Object        'body čar překročení ze všech volání CaryPrekroceni
    Dim grafPQQarr() As Object          'sloupce prfjevhlg zvolené v ChkCPQQ
    Dim grukMQQarr() As Object = Split(";Qa;Q364d;Q355d;Q330d;Q300d;Q270d;Q240d;Q210d;Q180d;Q150d;Q120d;Q90d;Q60d;Q30d", ";")

    '*** kódy grafů a popisy řad ***
    Dim grafPQ As String = "PQ", grafHKOTANA As String = "HKOTANA"
    Dim grukMQO As Object = "MQO", grukMQOP As Object = "MQOP", grukMQP As Object = "MQP"

    Public Sub New()
        InitializeComponent()
        grafHQDELTANA = "HQDELTANA" : grafPKOTANA = "PKOTANA" : grafCVS = "CVS" : grafCHN = "CHN"
        grafJCRJ = "JCRJ" : grafJCRV = "JCRV" : grafMVEL = "MVEL" : grafJPPJ = "JPPJ" : grafJVZO = "JVZO" : grafFAG = "FAG"
        grukAS = "AS" : grukAZ = "AZ" : grukP10 = "P10" : grukP20 = "P20" : grukP40 = "P40" : grukP60 = "P60"
        grukP80 = "P80" : grukP90 = "P90" : grukP100 = "P100" : charkotaAS = "AS" : charkotaAZ = "AZ"
        grukHNAS = "HNAS" : grukHNAZ = "HNAZ" : grukHNAO = "HNAO" : grukHNAN = "HNAN" : grukCHNarr = {"HNA"}
        grukCVSarr = Split("QMNE;PPPO;PRIT;ODTO;MZAS;VYPA;ODPR;VYPR;LODB;LVYP;ACEL;AODP;AODZ;AVYP;AVPR;JEPR;JEOD", ";")
        ' Indexed by the prfcasj column: 7 to 11 hold LVSTL to LODTM.
        grukJCRJ = "LODTK" : grukJCRVarr = Split(";;;;;;;LVSTL;LVSTX;LZTRL;LZTRX;LODTM", ";")
        grukLODTK = "LODTK" : grukLZTRX = "LZTRX" : grukLVSTX = "LVSTX" : grukOV = "OV"
        grukMVELPRUM = "MVELPRUM" : grukMVELMIN = "MVELMIN" : grukMVELMAX = "MVELMAX"
        ' Period codes: year, the months, and the season from April to September.
        typobdR = "R" : typobdL = "L" : typobdLod = 4 : typobdLdo = 9
        typobdM = Split("M01;M02;M03;M04;M05;M06;M07;M08;M09;M10;M11;M12", ";")
        pvsS = "S" : agrOVL = "OVL" : krok = "M" : odd = ";"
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LblUk As System.Windows.Forms.Label
    Friend WithEvents ProgressUk As System.Windows.Forms.ProgressBar
    Friend WithEvents LblClose As System.Windows.Forms.Label
    Friend WithEvents LblMin As System.Windows.Forms.Label
    Friend WithEvents LblUkT As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.LblUk = New System.Windows.Forms.Label
        Me.ProgressUk = New System.Windows.Forms.ProgressBar
        Me.LblUkN = New System.Windows.Forms.Label
        Me.LblUkT = New System.Windows.Forms.Label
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
        Me.LblHead.Text = "VSTOOLS.PRGSTATG"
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
        Me.Text = "VSTOOLS.PRGSTATG"
        Me.ResumeLayout(False)

    End Sub

    Private Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Until the calculation finishes, every close request is cancelled.
        If dokonceno = False Then
            e.Cancel = True
            ukoncit = False
            If paramlock = "Y" Then
                DLLTOOLS.FrmMsgBox.zprava(Me.Text, _
                "Aplikaci nelze během zpracování ukončit," & vbNewLine & _
                "protože by tím byla porušena konzistence dat!", False, False, "EXCLAMATION")
            Else
                Dim uk = DLLTOOLS.FrmMsgBox.zprava(Me.Text, _
                "Ukončit aplikaci? " & vbNewLine & _
                "Ukončení aplikace během výpočtu může způsobit porušení konzistence dat!", True, False, "QUESTION")
                If uk = "YES" Then
                    logtext = DLLTOOLS.ClassProgress.zpracProgress(0, 100, "Ukončení aplikace během výpočtu na žádost uživatele.", _
                    ProgressUk, LblUk, LblUkT, "", starttime, CStr(prgname))
                    ukoncit = True
                    Me.Enabled = False
                End If
            End If
        End If
    End Sub

    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = prgfullname

        ' Vypocet runs inside Load, and the form closes itself once it returns.
        Vypocet()

        dokonceno = True
        Me.Close()
    End Sub

End Class
