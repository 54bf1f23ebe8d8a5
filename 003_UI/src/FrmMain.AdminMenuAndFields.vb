' Event handlers for the main form's task menu, storage and variant lists, task text fields and
' administration menu, most of which hand off to shared routines of the form. Task operations go
' through ulohaExpImpCopy, with an operation code string selecting the action. The data-model menu
' items first set the vm* fields and then call vypisDatovehoModelu. The configuration and log
' menus copy files between the paths held in souborprgcfg, souboruicfg or adresarvar and a
' location picked in a file dialog, reporting through zprava. The network-settings item collects
' three inputs, builds a caspol command line, asks for confirmation and runs it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports DLLTOOLS.FrmMsgBox
Partial Public Class FrmMain
	Inherits System.Windows.Forms.Form
	
	Private Sub MenuUlohaSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUlohaSave.Click
		' Saves to the info file fsouborinfo inside adresarvar; every trailing string argument is
		' passed empty.
		infoUlozit(True, adresarvar & "\" & fsouborinfo, False, True, "", "", "", "", "", "", "", "", "")
	End Sub
	
	''' <summary>
	''' Every TxtUloha* field (Datum, Stav, T1 to T6, Typ, ID) calls infoUloha on TextChanged, so it
	''' also runs when code assigns the text, not only when the user types.
	''' </summary>
	Private Sub TxtUlohaDatum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUlohaDatum.TextChanged
		infoUloha()
	End Sub
	
	Private Sub TxtUlohaStav_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUlohaStav.TextChanged
		infoUloha()
	End Sub
	
	''' <summary>
	''' The five data-model handlers differ only in vmTYP ("STC", "T", "C", "S", "D"). The flags are
	''' form fields rather than arguments, so each handler resets all three to the same values
	''' before the call and nothing is left over from an earlier caller.
	''' </summary>
	Private Sub MenuAdminDMSTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminDMSTC.Click
		vmTYP = "STC"
		vmFILTRSESTAVENI = False
		vmVSECHNYTABULKY = True
		vmSKRYTPOZADI = False
		vypisDatovehoModelu()
	End Sub
	
	Private Sub MenuAdminDMT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminDMT.Click
		vmTYP = "T"
		vmFILTRSESTAVENI = False
		vmVSECHNYTABULKY = True
		vmSKRYTPOZADI = False
		vypisDatovehoModelu()
	End Sub
	
	Private Sub MenuAdminDMC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminDMC.Click
		vmTYP = "C"
		vmFILTRSESTAVENI = False
		vmVSECHNYTABULKY = True
		vmSKRYTPOZADI = False
		vypisDatovehoModelu()
	End Sub
	
	Private Sub MenuAdminDMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminDMS.Click
		vmTYP = "S"
		vmFILTRSESTAVENI = False
		vmVSECHNYTABULKY = True
		vmSKRYTPOZADI = False
		vypisDatovehoModelu()
	End Sub
	
	Private Sub LstVarianta_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstVarianta.Resize
		' The column follows the list width less 20 pixels, so a 300-pixel list gives a 280-pixel
		' column.
		LstVariantaC1.Width = LstVarianta.Width - 20
	End Sub
	
	Public Sub LstVarianta_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstVarianta.SelectedIndexChanged
		' infoNacist runs before the selection test, so it also runs when the selection is
		' cleared, since SelectedIndexChanged fires on deselection too.
		infoNacist(True)
		If LstVarianta.SelectedItems.Count > 0 Then
			' Only when something is selected: the first selected item is scrolled into view and
			' focus goes back to the list.
			LstVarianta.SelectedItems.Item(0).EnsureVisible()
			LstVarianta.Focus()
		End If
	End Sub
	
	Private Sub LstUloziste_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstUloziste.Resize
		LstUlozisteC1.Width = LstUloziste.Width - 20
	End Sub
	
	Private Sub LstUloziste_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstUloziste.SelectedIndexChanged
		' Nothing is refreshed while the form is minimized or hidden from the taskbar. Or
		' evaluates both sides, which is harmless here because both are plain properties.
		If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Or Me.ShowInTaskbar = False Then Exit Sub
		' The flag is read from LstVarianta's Tag, not LstUloziste's. With Option Strict Off an
		' empty Tag compares as an empty string, so the refresh runs unless the tag is exactly
		' "NOREFRESH".
		If LstVarianta.Tag <> "NOREFRESH" Then
			' Unlike the refresh button and menu, no variant name is passed here.
			ulohyRefresh(Nothing)
		End If
		If LstUloziste.SelectedItems.Count > 0 Then
			LstUloziste.SelectedItems.Item(0).EnsureVisible()
			LstUloziste.Focus()
		End If
	End Sub
	
	Private Sub MenuAdminDAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminDAT.Click
		vmTYP = "D"
		vmFILTRSESTAVENI = False
		vmVSECHNYTABULKY = True
		vmSKRYTPOZADI = False
		vypisDatovehoModelu()
	End Sub
	
	Private Sub TxtUlohaT1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUlohaT1.TextChanged
		infoUloha()
	End Sub
	
	Private Sub TxtUlohaT2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUlohaT2.TextChanged
		infoUloha()
	End Sub
	
	Private Sub TxtUlohaT3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUlohaT3.TextChanged
		infoUloha()
	End Sub
	
	Private Sub TxtUlohaT4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUlohaT4.TextChanged
		infoUloha()
	End Sub
	
	Private Sub TxtUlohaT5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUlohaT5.TextChanged
		infoUloha()
	End Sub
	
	Private Sub TxtUlohaT6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUlohaT6.TextChanged
		infoUloha()
	End Sub
	
	Private Sub LblUk_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblUk.TextChanged
		' Each status label calls DoEvents on every text change so that pending messages are
		' processed and the new text is painted during long work. Other queued events, clicks
		' included, can run at this point.
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub LblUkN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblUkN.TextChanged
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub LblUkT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblUkT.TextChanged
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub TxtUlohaTyp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUlohaTyp.TextChanged
		infoUloha()
	End Sub
	
	Private Sub TxtUlohaID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUlohaID.TextChanged
		infoUloha()
	End Sub
	
	Private Sub MenuUlohaCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUlohaCheck.Click
		' The task menus and buttons differ only in the code passed: CHECK, STD, SESTAV, EXP, IMP,
		' IMPUPD, EXPUPD, COPY and MAIL.
		ulohaExpImpCopy("CHECK")
	End Sub
	
	Private Sub MenuUlohaStd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUlohaStd.Click
		ulohaExpImpCopy("STD")
	End Sub
	
	Private Sub MenuUlohaSestaveni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUlohaSestaveni.Click
		ulohaExpImpCopy("SESTAV")
	End Sub
	
	Private Sub MenuUlohaExpimpExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUlohaExpimpExp.Click
		ulohaExpImpCopy("EXP")
	End Sub
	
	Private Sub MenuUlohaExpimpImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUlohaExpimpImp.Click
		ulohaExpImpCopy("IMP")
	End Sub
	
	Private Sub MenuUlohaExpimpUpdImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUlohaExpimpUpdImp.Click
		ulohaExpImpCopy("IMPUPD")
	End Sub
	
	Private Sub BtnUlohaRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUlohaRefresh.Click
		' If() evaluates only the chosen branch, so Item(0) is never read on an empty selection,
		' and Nothing is passed instead.
		ulohyRefresh(If(LstVarianta.SelectedItems.Count > 0, LstVarianta.SelectedItems.Item(0).Text, Nothing))
	End Sub
	
	Private Sub MenuAdminFolderApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminFolderApp.Click
		' Process.Start on a folder path opens it in the shell; any failure, such as a missing
		' folder, is ignored silently.
		On Error Resume Next
		Process.Start(adresarexe)
	End Sub
	
	Private Sub MenuAdminFolderUsr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminFolderUsr.Click
		On Error Resume Next
		Process.Start(adresarusr)
	End Sub
	
	Private Sub MenuAdminCfgFilesPrgExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminCfgFilesPrgExp.Click
		Dim souborskopii As Object
		On Error GoTo InfoErr
		' Starts at the root of the executable's drive, e.g. "C:\" for an executable under C:\App.
		SaveFileDialog.InitialDirectory = System.IO.Directory.GetDirectoryRoot(System.Windows.Forms.Application.ExecutablePath)
		SaveFileDialog.Filter = "soubory cfg|*.cfg|všechny soubory|*.*"
		SaveFileDialog.FilterIndex = 0
		' Suggests a name built from the machine name, e.g. PC01_prg.cfg on machine PC01.
		SaveFileDialog.FileName = System.Environment.MachineName & "_prg.cfg"
		SaveFileDialog.DefaultExt = "cfg"
		SaveFileDialog.ShowDialog()
		souborskopii = SaveFileDialog.FileName
		' FileName was preset to a bare name, and a cancelled dialog leaves it unchanged; only a
		' confirmed choice is a full path with a directory separator.
		If souborskopii <> "" And InStr(souborskopii, Path.DirectorySeparatorChar) > 0 Then
			' The existing target is overwritten. A failed copy or dialog jumps to InfoErr and
			' shows the critical message instead.
			File.Copy(souborprgcfg, souborskopii, True)
			zprava(Me.Text, "Soubor s konfiguračními parametry aplikace byl exportován.", False, False, "INFORMATION")
		End If
		Exit Sub
InfoErr: 
		zprava(Me.Text, "Export souboru nebylo možné provést!", False, False, "CRITICAL")
	End Sub
	
	Private Sub MenuAdminCfgFilesPrgImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminCfgFilesPrgImp.Click
		Dim souborskopii As Object
		On Error GoTo InfoErr
		OpenFileDialog.InitialDirectory = System.IO.Directory.GetDirectoryRoot(System.Windows.Forms.Application.ExecutablePath)
		OpenFileDialog.Filter = "soubor prg.cfg|*prg.cfg|soubory cfg|*.cfg|všechny soubory|*.*"
		OpenFileDialog.FilterIndex = 0
		' FileName is cleared first, so a cancelled dialog leaves it empty and the empty-string
		' test alone tells cancel from a choice.
		OpenFileDialog.FileName = ""
		OpenFileDialog.ShowDialog()
		souborskopii = OpenFileDialog.FileName
		If souborskopii <> "" Then
			' The chosen file overwrites the application's prg configuration file.
			File.Copy(souborskopii, souborprgcfg, True)
			zprava(Me.Text, "Soubor s konfiguračními parametry aplikace byl importován.", False, False, "INFORMATION")
		End If
		Exit Sub
InfoErr: 
		zprava(Me.Text, "Import souboru nebylo možné provést!", False, False, "CRITICAL")
	End Sub
	
	Private Sub MenuAdminCfgFilesUiExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminCfgFilesUiExp.Click
		Dim souborskopii As Object
		On Error GoTo InfoErr
		SaveFileDialog.InitialDirectory = System.IO.Directory.GetDirectoryRoot(System.Windows.Forms.Application.ExecutablePath)
		SaveFileDialog.Filter = "soubory cfg|*.cfg|všechny soubory|*.*"
		SaveFileDialog.FilterIndex = 0
		' Same flow as the prg export, but the source is souboruicfg and the suggested name ends
		' in "_ui.cfg".
		SaveFileDialog.FileName = System.Environment.MachineName & "_ui.cfg"
		SaveFileDialog.DefaultExt = "cfg"
		SaveFileDialog.ShowDialog()
		souborskopii = SaveFileDialog.FileName
		If souborskopii <> "" And InStr(souborskopii, Path.DirectorySeparatorChar) > 0 Then
			File.Copy(souboruicfg, souborskopii, True)
			zprava(Me.Text, "Soubor s lokálními konfiguračními parametry byl exportován.", False, False, "INFORMATION")
		End If
		Exit Sub
InfoErr: 
		zprava(Me.Text, "Export souboru nebylo možné provést!", False, False, "CRITICAL")
	End Sub
	
	Private Sub MenuAdminCfgFilesUiImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminCfgFilesUiImp.Click
		Dim souborskopii As Object
		On Error GoTo InfoErr
		OpenFileDialog.InitialDirectory = System.IO.Directory.GetDirectoryRoot(System.Windows.Forms.Application.ExecutablePath)
		OpenFileDialog.Filter = "soubor ui.cfg|*ui.cfg|soubory cfg|*.cfg|všechny soubory|*.*"
		OpenFileDialog.FilterIndex = 0
		OpenFileDialog.FileName = ""
		OpenFileDialog.ShowDialog()
		souborskopii = OpenFileDialog.FileName
		If souborskopii <> "" Then
			' The ui configuration file is replaced.
			File.Copy(souborskopii, souboruicfg, True)
			zprava(Me.Text, "Soubor s konfiguračními parametry aplikace byl importován.", False, False, "INFORMATION")
		End If
		Exit Sub
InfoErr: 
		zprava(Me.Text, "Import souboru nebylo možné provést!", False, False, "CRITICAL")
	End Sub
	
	Private Sub MenuUlohaRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUlohaRefresh.Click
		ulohyRefresh(If(LstVarianta.SelectedItems.Count > 0, LstVarianta.SelectedItems.Item(0).Text, Nothing))
		' After the refresh, focus goes back to the variant list.
		LstVarianta.Focus()
	End Sub
	
	Private Sub MenuUlohaExpimpLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUlohaExpimpLog.Click
		Dim souborskopii As Object
		On Error GoTo InfoErr
		SaveFileDialog.InitialDirectory = System.IO.Directory.GetDirectoryRoot(System.Windows.Forms.Application.ExecutablePath)
		' The name is prefixed with the selected variant's text. With no variant selected, Item(0)
		' raises an error, which lands in InfoErr.
		SaveFileDialog.FileName = LstVarianta.SelectedItems.Item(0).Text & "_" & fsouborlog
		' The extension is the text after the first dot of fsouborlog: "uloha.log" gives "log". If
		' there is no dot, InStr returns 0 and Mid returns the whole name.
		SaveFileDialog.DefaultExt = VB.Mid(fsouborlog, InStr(fsouborlog, ".") + 1)
		SaveFileDialog.Filter = "soubory log|*.log|všechny soubory|*.*"
		SaveFileDialog.FilterIndex = 0
		SaveFileDialog.ShowDialog()
		souborskopii = SaveFileDialog.FileName
		If souborskopii <> "" And InStr(souborskopii, Path.DirectorySeparatorChar) > 0 Then
			' The log is always copied from adresarvar, whatever variant is selected.
			File.Copy(adresarvar & "\" & fsouborlog, souborskopii, True)
			zprava(Me.Text, "Soubor s protokolem o řešení úlohy byl exportován.", False, False, "INFORMATION")
		End If
		Exit Sub
InfoErr: 
		zprava(Me.Text, "Export souboru nebylo možné provést!", False, False, "CRITICAL")
	End Sub
	
	Private Sub BtnUlozisteAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUlozisteAdd.Click
		ulozisteAdd()
	End Sub
	
	Private Sub BtnUlozisteDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUlozisteDel.Click
		ulozisteDel()
	End Sub
	
	Private Sub BtnUlohaCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUlohaCopy.Click
		ulohaExpImpCopy("COPY")
	End Sub
	
	Private Sub BtnUlohaDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUlohaDel.Click
		ulohaDel()
	End Sub
	
	Private Sub BtnUlohaLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUlohaLog.Click
		ulohaShowLog()
	End Sub
	
	Private Sub MenuUlohaMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUlohaMail.Click
		ulohaExpImpCopy("MAIL")
	End Sub
	
	Private Sub BtnUlohaAkt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUlohaAkt.Click
		' The toggle acts only when uilocks is not "N" or aktivace is "L". State "A" leads to a
		' "D" call; every other state, "L" included, leads to an "A" call.
		If uilocks <> "N" Or aktivace = "L" Then
			If aktivace = "A" Then
				ulohaAktivace("D", False)
			Else
				ulohaAktivace("A", False)
			End If
			' aktivace is read again after ulohaAktivace, and if it is "L" the button's tooltip
			' text is shown as a warning.
			If aktivace = "L" Then zprava(Me.Text, ToolTip.GetToolTip(BtnUlohaAkt), False, False, "EXCLAMATION")
		End If
	End Sub
	
	Private Sub MenuAdminSettingsNet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminSettingsNet.Click
		Dim i As Object
		Dim vpr As Object
		Dim nastaveni As Object
		Dim adresar As Object
		Dim server As Object
		Dim viewer As System.Windows.Forms.OpenFileDialog
		Dim otevrit As System.Windows.Forms.FolderBrowserDialog
		' The Windows folder (the parent of System32), e.g. C:\Windows; empty where there is none.
		i = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Windows)
		zprava((Me.Text), "Krok 1: Zadejte cestu k ""caspol.exe""...", False, False, "INFORMATION")
		
		viewer = New System.Windows.Forms.OpenFileDialog
		viewer.FileName = "caspol.exe"
		viewer.Filter = "caspol.exe|caspol.exe|soubory *.exe|*.exe|všechny soubory|*.*"
		viewer.CheckFileExists = True
		viewer.CheckPathExists = True
		' The picker opens in the v2.0.50727 framework folder if it exists, else in the framework
		' folder, else in the Windows folder itself.
		If Directory.Exists(i & "\microsoft.net\framework\v2.0.50727") Then
			viewer.InitialDirectory = i & "\microsoft.net\framework\v2.0.50727"
		ElseIf Directory.Exists(i & "\microsoft.net\framework") Then 
			viewer.InitialDirectory = i & "\microsoft.net\framework"
		Else
			viewer.InitialDirectory = i
		End If
		
		vpr = viewer.ShowDialog()
		' DialogResult.OK and MsgBoxResult.Ok share the value 1, so with Option Strict Off this
		' comparison detects a confirmed choice.
		If vpr <> MsgBoxResult.Ok Then
			Exit Sub
		End If
		
		server = viewer.FileName
		
		zprava((Me.Text), "Krok 2: Zadejte cestu k umístění aplikace na síti...", False, False, "INFORMATION")
		
		otevrit = New System.Windows.Forms.FolderBrowserDialog
		otevrit.SelectedPath = ""
		otevrit.ShowNewFolderButton = False
		vpr = otevrit.ShowDialog()
		If vpr <> MsgBoxResult.Ok Then
			Exit Sub
		End If
		
		adresar = otevrit.SelectedPath
		
		' InputBox returns an empty string both on cancel and on empty input, and both stop the
		' procedure; "1" is the suggested group name.
		nastaveni = InputBox("Krok 3: Zadejte název skupiny nastavení:", "UI", "1")
		If nastaveni = "" Then
			Exit Sub
		End If
		
		nastaveni = server & " -m -ag " & nastaveni & " -url ""file://" & adresar & "\*"" FullTrust"
		vpr = zprava(Me.Text, "Nastavení oprávnění bude provedeno příkazem:" & vbCrLf & nastaveni, False, True, "INFORMATION")
		
		' The command runs only when zprava returns "YES" for the confirmation prompt.
		If vpr <> "YES" Then
			Exit Sub
		End If
		
		' The error handler is set only here, so only a failure of Shell reaches err_.
		On Error GoTo err_
		' With Wait set to True, Shell blocks until the command ends, so the completion message
		' appears only afterwards.
		Shell(nastaveni, AppWinStyle.NormalFocus, True)
		
		zprava(Me.Text, "Nastavení bylo dokončeno.", False, False, "INFORMATION")
		Exit Sub
err_: 
		zprava(Me.Text, "Příkaz se nepodařilo provést !", False, False, "CRITICAL")
	End Sub
	
	Private Sub MenuAdminFolderTmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAdminFolderTmp.Click
		On Error Resume Next
		' Opens the temporary folder the same way, again ignoring errors.
		Process.Start(adresartmp)
	End Sub
	
	Private Sub MenuUlohaExpimpUpdExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUlohaExpimpUpdExp.Click
		ulohaExpImpCopy("EXPUPD")
	End Sub
	
	Private Sub MenuUlohaMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUlohaMove.Click
		' The menu item and BtnUlohaMove share ulohaMove, so both behave the same.
		ulohaMove()
	End Sub
	
	Private Sub BtnUlohaMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUlohaMove.Click
		ulohaMove()
	End Sub
End Class
