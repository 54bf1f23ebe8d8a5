Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region " parametrizace programu "
    'parametrizace programu
    Public prgname = "PRGAGREG"
    Public prgverze = "v.20151214"
    ''' <summary>
    ''' Instance field initializers run in declaration order, so prgname must stay declared above
    ''' this line or the name would be built from Nothing.
    ''' </summary>
    Public prgfullname = "VSTOOLS." & prgname

    'parametrizace dat:
    Private povparams = 18 'počet existujících parametrů programu
    ''' <summary>
    ''' All data files are split on this single character. A value containing ";" would shift every
    ''' following column.
    ''' </summary>
    Private odd = ";" 'oddělovač položek v datových souborech

    'parametrizace adresářů a souborů:
    Private adresarexe = Application.StartupPath
    ''' <summary>
    ''' Like souborcfg below, this depends on adresarexe, which is read from Application.StartupPath
    ''' when the form is constructed, so both must stay declared after it.
    ''' </summary>
    Private adresarvar = adresarexe & "\data"
    Private souborcfg = adresarexe & "\prg.cfg"
    ''' <summary>
    ''' Empty prefix; the message routines named in the comment build the final file names from it.
    ''' </summary>
    Private souborerr = "" 'prefix souboru chybového hlášení, podrobnosti viz. sub vypis-chyba()
    Private soubormsg = "" 'prefix souboru varovných a informačních hlášení, podrobnosti viz. sub vypis-zprava()


#End Region

#Region " definice adresářů a bázových dat "
    'definice adresářů
    Private souborlog 'název souboru logu programu

    'definice vstupních souborů
    Private soubortok(3) 'z tokidr.wat
    ''' <summary>
    ''' An upper bound of 3 gives four slots, indices 0 to 3.
    ''' </summary>
    Private souborutok(3) 'z utokdr.pol
    Private souborutokjh(3) 'z utokjh.pol
    Private soubornadrz(3), souborhlgp(3) 'z vstprfdr.pol
    Private souborprfjev(3), souborjevpoz(3), souborpozdat(3) 'z vstprfdr.dat
    Private souborprfvsag(3), souborprfjevag(3), souborprfjevhlg(3) 'z prgaagreg.cfg
    Private souborprevod(3) 'z pevodyt.dat
    Private souborzdrpoz(3) 'z vstprfdr.pol
    Private souborprfjevrel(3) 'z vstprfdr.pol
    Private souborjakvst(3), souborjakvstdat(3), souborjakvstag(3) 'z vstprfdr.pol
    Private souborukjak(3) 'z vstprfdr.pol
    Private souborjakvstsce(3), souborjakvstagk(3) 'z vstprfdr.pol
    Private souborutokjakvstag(3) 'z vstprfdr.pol
    Private souborvymezuz(3) 'z vystrdr.pol
    Private souborradaqm(3) 'z exportovaná data AQUM z programu RADAREM
    Private souborutokmif 'z utokmif.dat
    Private souborkota 'z utoktab.dat
#End Region

#Region " datová pole "
    'definice datových polí pro rychlejší zpracování (prefix d: datové pole s novými daty pro aktuální zpracování, prefix a: archivní data načtená z externích souborů)
    Private tok(-1, -1) 'datové pole toků ([kod_toku, nazev, prume_prutok])
    ''' <summary>
    ''' Bounds of -1 create an array with no elements in either dimension, so a loop from 0 to
    ''' UBound does not run until the array is redimensioned.
    ''' </summary>
    Private utok(-1, -1) 'datové pole uložených toků z předchozího zpracování ([nazev, prumutok])
    Private utokjh(-1, -1) 'datové pole průměrných ročních uložených toků na jezeních hrázích (= utok s jinou konfigurací) ([jh_nazev, Utok_surovy_Q345d_m3_s, Utok_Q345d_m3_s, zdrojRvJH])
    'datové pole průměrných ročních uložených toků na jezeních hrázích extrapolovaných z útvarů a SD (prefix "_" - nastavují se po spuštění programu)
    Private utokexjh(-1, -1)
    'datové pole uložených toků na místech ovlivněných Mnisheckými újezdy, lze použít i pro obdobné účely - pole musí být rozměrově shodné! (=utokmif, všechny úseky jsou navzájem plně propojeny (v jednom úseku = očíslování úseků od 1 po sobě; souhrn úseků = úseky s navazujícím číslem, např.: 1,2,3.., nebo 11,12,13..) (název_místa, stav, zdroj_dat, hodnota (m3/s), jednotka, pořadové číslo dle toku od zdroje k ústí, název tokalizace, název souhrnu úseků, název úseku; indikace profilu: ["N/A" = úsek míří do profilu zvoleného v uzvVGA; "N/A" = uzel nemá druhý výtok; cislo = uzel má druhý výtok a dodává ho zdola proudem postupně do profilu číslo (dle pořadí od zdroje k ústí)])
    Private utokmif(5, 0)
    'datové pole uložených toků na místech ovlivněných Mnisheckými újezdy, lze použít i pro obdobné účely - pole musí být rozměrově shodné! (=utokmid, všechny úseky jsou navzájem plně propojeny (v jednom úseku = očíslování úseků od 1 po sobě; souhrn úseků = úseky s navazujícím číslem, např.: 1,2,3.., nebo 11,12,13..) (pořadové číslo dle toku od zdroje k ústí, číslo uzlu v tokalizačním subsystému, název uzlu v tokalizačním subsystému, název tokalizace, název souhrnu úseků, název úseku; indikace profilu: ["N/A" = úsek míří do profilu zvoleného v uzvVGA; "N/A" = uzel nemá druhý výtok; cislo = uzel má druhý výtok a dodává ho zdola proudem postupně do profilu číslo (dle pořadí od zdroje k ústí)])
    Private utokmid(0, 0)
    Private nadrz(-1, -1) 'datové pole nadrží ([jmno_ny, nazev_ktg, prfKOD, prfNAD_m, prfOV_m3, prfVR_m, prfOP_m3, prfVO_m, prfVOD_m, prfVTL_m, prfVRS_m, prmOBM_m3, prfPOV_ha, prmAtm_ha, prmOst_ha])
    Private hlgp(2, 0) 'datové pole hladin/Q gp ([prfKOD, prfQ1_m3_s, prfQ330_m3_s, prfQ355_m3_s, prmQVOD_m3_s])
    Private prfjev(-1, -1) 'datové pole profilů jevišťových vodoměrů ([nazev, qa_m3_s])
    Private kota(-1, -1) 'datové pole podrobných nadmořských výšek k říčním kilometrům ([nazev_toku, r_km, H_m])
    Private pozdat(21, 0) 'datové pole pozorovaných dat ([nazev_zk, lambert_x, lambert_y, inu_hhg, inu_dhg, inu_qho, inu_qdo, inu_hin, inu_din, inu_qhk, inu_qdk, prm_361_Q1, prm_361_Q5, prm_361_Q10, prm_361_Q20, prm_361_Q50, prm_361_Q100, ind_Q30D10, ind_Q364D1, ind_Qj6B1, hraz, obj_id, pov_kat_nejnizsiNTok])
    Private jevpoz(22, 0) 'datové pole pozorovaných dat jevištních profilů ([nazev_zk, lambert_x, lambert_y, H_m, QaM, indJ6B_m3_s, indV1D_m3_s, indV330D_m3_s, indV355D_m3_s])
    Private zdrpoz(2, 0) 'dočasné datové pole vodočetných profilů ([nazev, uzvPOV])
    Private prfjevrel(3, 0) 'dočasné datové pole profilů jevištních vodoměrů ([data_index, prfKOD, vstprfdrREL])
    Private prfjevhlg(1, 0) 'dočasné datové pole profilů jevištních vodoměrů pro výpočet hladin Q-gp ([data_index, prfjevWHL])
    Private prevod(5, 0) 'datové pole koeficientů převodu odtoků z pevody.dat (streda, casstreda, kz, npro, pomoc, tokCELKEM)
    Private radaqm(3, 0) 'datové pole naměřených dat z exportovaných dat AQUM z programu RADAREM ([nazev_zk, indJ6B_m3_s])
    'datové pole jakostního profilu vodního toku s definicí zdrojů ([nazev, prfQmp_m3_s, QmpVZDP_m3_s, prfQmp_pocet_procentualni, prfQmp_pocet_absolutni, Qc_m3_s, prfQr_m3_s, prfQg_m3_s, prfQa_m3_s, prfQa_pocet_procentualni, prfQa_pocet_absolutni, ])
    'prfQmp_pocet_procentualni = prfQmp_pocet_procentualni
    'prfQmp_pocet_absolutni = prfQmp_m3_s / Qc_m3_s (účinné vzdutí/naslednost z předchozích nadrží/VN)
    'prfQa_pocet_procentualni = prfQmp_pocet_procentualni + prfQg_pocet_procentualni
    'prfQa_pocet_absolutni = prfQmp_pocet_absolutni + prfQg_pocet_absolutni (i = CELKEM = soucet ALL nadrzi, které se nepodílejí ojedinělou částkou)
    Private utokjavstag(16, 0)
    Private ukjak(1, 0) 'datové pole uzlů průtokového systému
    Private jakvst(6, 0) 'datové pole jakostního profilu vodního toku ([nazev, zapnuto])
    Private jakvstdat(19, 0) 'datové pole jakostního profilu vodního toku se vstupními daty ([nazev, 1. rok, 2. rok, 3. rok, 4. rok, 5. rok, 6. rok, 7. rok, 8. rok, 9. rok, 10. rok, 11. rok, 12. rok, 13. rok, 14. rok, 15. rok, 16. rok, 17. rok, 18. rok, 19. rok, 20. rok])
    Private vymezuz(-1, -1) 'datové pole vymezení území (název území, datum_vymezení, prm_311_061_SPL_vyuziti(TRUE;FALSE), prm_311_070_SPL_ukazatel(TRUE;FALSE), prm_311_451_KZP_HP(TRUE;FALSE), prm_311_461_KZP_ZCHÚ(TRUE;FALSE), prm_311_071_SPL_sidelni_is(TRUE;FALSE), prm_311_431_KZP_navrh_aqm(TRUE;FALSE), uzvVROV_relevantni(TRUE;FALSE), prm_311_532_DZK_relevantni(TRUE;FALSE), prm_311_533_DZK_SPR(TRUE;FALSE), prm_311_421_KZP_pov_vody(TRUE;FALSE)
    'datové pole materiálu (...) z definic vymezených území z programu VYÚZE
    Private vymezuzdef(-1, -1)

    'datové pole uzvPODmsou převzaty z programu UZVPOD z jeho klíčových modulů
    Private uzvagdat1cel(14, 0), uzvagdat1ovl(14, 0), uzvagdat1odz(14, 0), uzvagdat1odp(14, 0), uzvagdat1vyp(14, 0), uzvagdat1vpa(14, 0)
    Private uzvagdat2cel(14, 0), uzvagdat2ovl(14, 0), uzvagdat2odz(14, 0), uzvagdat2odp(14, 0), uzvagdat2vyp(14, 0), uzvagdat2vpa(14, 0)

    'datové pole uzlů a vazeb jakostního kontinua - agregační vrstva převzatá z PRGJAST (pro potřeby uzvVGA = výpočtové profily vodních toků)
    Private jakvstaglce(-1, -1), jakvstaglvy(-1, -1), jakvstaglpl(-1, -1), jakvstaglna(-1, -1)
    Private jakvstagnat(-1, -1), jakvstagpln(-1, -1), jakvstagple(-1, -1)
    Private jakvstagobv(-1, -1), jakvstagpru(-1, -1), jakvstagryb(-1, -1), jakvstagatm(-1, -1), jakvstagost(-1, -1)
#End Region

#Region " definice pevných textových hodnot "
    'ty, které začínají velkým písmenem (např.: "uzvPOD") jsou převzaty z programu UZVPOD,
    'pokud se liší, je typ proměnné před názvem v závorce, např.: "(prf)uzvVYP"
    Private anoneNe As String, anoneAno As String
    Private vymezuzH, vymezuzD ' hodnoty <> = chyby v datech; D = default (= pevně daná výchozí hodnota; duplicitní jako v některých programech)
#Region " pevné textové hodnoty charakterizující uzly "
    Private uzvPOD As String
    Private uzvPOV As String
    Private uzvVYP As String
    Private uzvVPA As String
    Private uzvOPR As String
    Private agrODZ As String
    Private agrODP As String
    Private agrVYP As String
    Private agrVPA As String
    Private agrOVL As String
    Private agrCEL As String
    Private ovlN As String 'vstupní údaj zadává uživatel - Models = ovlm, DataDodane = ovldd
    Private ovlOV As String
    Private ovlRGL As String
#End Region

#Region " pevné textové hodnoty charakterizující nadrže "
    ''' <summary>
    ''' In a VB.NET Dim list, As Object applies to every name in it, so all of these are Object.
    ''' </summary>
    Private prfNAD, prfOPR, prfVPR, prfPOV, prfVYP, prfPOD, prfUPV, prfPIT As Object 'prf = vlastnost profilu
    Private prmOBM, prmOV, prmQ As Object 'prm = vlastnost parametru
    Private dvsS, dvsP, dvsA As Object 'dvs = vlastnost divoké state
#End Region

#Region " pevné textové hodnoty charakterizující profily nebo cokoliv jiného "
    Private prfqmpP, prfqmpC, prfqmpR, prfqmpG As Object
#End Region

#Region " pevné textové hodnoty charakterizující ukazatele vodního toku "
    Private typrelNJ, typrelNS, typrelCJ, typrelCS, typrelNX, typrelHX, typrelPRE As Object
    Private vstjLVY, vstjLPL, vstjLNA, vstjNAT, vstjPLN, vstjPLE, vstjOBV, vstjPRU, vstjRYB, vstjATM, vstjOST As Object
    Private agrjLVY, agrjLPL, agrjLNA, agrjNAT, agrjPLN, agrjPLE, agrjOBV, agrjPRU, agrjRYB, agrjATM, agrjOST, agrjLCE As Object
#End Region
#End Region

#Region " definice dočasných implicitních proměnných "
    'definice implicitních proměnných (prom = dočasná uchovávání hodnot);
    'implicitní proměnné jsou ty, které si uchovávají hodnoty mimo pole či jiné databáze. Další jejich důležitou vlastností je, že jsou po ukončení
    'svého života uvolněny ze systémového cache (= NOTHING). Je tedy možno je použít pro ukládání bez zanechání "dočasného portfolia" v paměti...
    'někdy ovšem je tato vlastnost nežádoucí, pak se tyto proměnné nastavují do datových polí
    Private logtext
    ''' <summary>
    ''' Passed to the progress routine when a close is confirmed, so elapsed time is measured from
    ''' this value.
    ''' </summary>
    Private starttime As DateTime
    Private startproc As String
    ''' <summary>
    ''' Stays False for the whole run. While it is False, every close request is intercepted in
    ''' FormClosing.
    ''' </summary>
    Private dokonceno As Boolean = False
    ''' <summary>
    ''' Declared without a type, so it is an Object and the "Y" test in FormClosing is a late-bound
    ''' string comparison.
    ''' </summary>
    Private paramlock = "N"
    ''' <summary>
    ''' Set only by a confirmed close request in FormClosing, and cleared again on every new
    ''' request.
    ''' </summary>
    Private ukoncit As Boolean
    Private varovani As Boolean 'stav: 'false' = vypnutá varování / 'true' zapnutá varování, nastavení stavu přepínače v sub Varovani, při změn stavu dojde vždy k jeho uložení do bázové proměnné 
    Private drag As Boolean 'značka pohynu formuláře - TRUE value = povolen pohyb po loštu
    Private mousex As Integer
    Private mousey As Integer
#End Region

#Region " construktor, create a destructor "
    ''' <summary>
    ''' InitializeComponent must run before any control is used, and Load starts the whole job right
    ''' after construction.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '    This call is required by the Windows Form Designer.
        InitializeComponent()

        '    Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when called from Dispose(), not from the finalizer.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents LblUk As System.Windows.Forms.Label
    Friend WithEvents ProgressUk As System.Windows.Forms.ProgressBar
    Friend WithEvents LblUkN As System.Windows.Forms.Label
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
        Me.LblClose.Location = New System.Drawing.Point(575, 9)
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
        Me.LblMin.Location = New System.Drawing.Point(554, 9)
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
        Me.LblHead.Location = New System.Drawing.Point(6, 9)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(546, 19)
        Me.LblHead.TabIndex = 15
        Me.LblHead.Text = "VSTOOLS.PRGAGREG"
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
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "VSTOOLS.PRGAGREG"
        Me.ResumeLayout(False)

    End Sub

    Private Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'korekce požadavku na ukončení aplikace - do doby ukončení aktuální úlohy
        If dokonceno = False Then
            ' While the job is still running the close request is always cancelled here, even
            ' after the user confirms. A confirmed answer only sets ukoncit and locks the form,
            ' and the window closes once dokonceno is True.
            e.Cancel = True
            ' Each new close request first clears the flag, so only the latest answer counts. A
            ' refused confirmation withdraws an earlier one.
            ukoncit = False
            'pokud je ukončení aplikace během zpracování zakázáno..
            If paramlock = "Y" Then
                ' This is only a warning. The close stays cancelled and nothing else changes.
                DLLTOOLS.FrmMsgBox.zprava(Me.Text, "Aplikaci nelze během zpracování ukončit," & vbCrLf & "protože by tím byla porušena konzistence dat!", False, False, "EXCLAMATION")
            Else
                'jinak se zeptat uživatele, jestli to chce opravdu udělat...
                Dim answer
                answer = DLLTOOLS.FrmMsgBox.zprava(Me.Text, "Ukončit aplikaci? " & vbCrLf & "Ukončení aplikace během výpočtu může způsobit porušení konzistence dat!", True, False, "QUESTION")
                'pokud uživatel ukončení potvrdí, nechat dopočíst aktuální krok...
                If answer = "YES" Then
                    ' The user's request is passed through the progress routine with 0 of 100, and
                    ' its returned text is kept in logtext.
                    logtext = DLLTOOLS.ClassProgress.zpracProgress(0, 100, "Ukončení aplikace během výpočtu na žádost uživatele.", ProgressUk, LblUk, LblUkT, "", starttime, "PRGAGREG")
                    ukoncit = True 'nastavit na ukončení aplikace
                    ' Disabling the form stops further clicks and close attempts while the current
                    ' step is finished.
                    Me.Enabled = False 'uzamknout formulář
                End If
            End If
        End If
    End Sub

    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before the run, because Me.Text is also the caption of the message boxes shown from
        ' FormClosing.
        Me.Text = prgfullname 'naplní text titulkového pruhu
        ' Agregace runs synchronously inside Load, so the form closes only after it returns.
        Agregace()
        ' This must be set before Me.Close(). Otherwise FormClosing sees an unfinished job,
        ' cancels the close and asks the user about a run that has already ended.
        dokonceno = True
        Me.Close()
    End Sub

End Class
