Partial Class FrmMain
   Inherits System.Windows.Forms.Form

   Private components As System.ComponentModel.IContainer
   Private frmsplash As FrmSplash = New FrmSplash()
   Private frmuvod As FrmUvod = New FrmUvod()
   Private drag As Boolean
   Private rs As Boolean
   Private mousex As Integer
   Private mousey As Integer

   Public Sub New()
      InitializeComponent()
   End Sub

   'Form overrides dispose to clean up the component list.
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      MyBase.Dispose(disposing)
   End Sub
   Friend WithEvents LblVarianta As System.Windows.Forms.Label
   Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
   Friend WithEvents BtnUlohaSave As System.Windows.Forms.Button
   Friend WithEvents PanelLeft As System.Windows.Forms.Panel
   Friend WithEvents PanelLeft1 As System.Windows.Forms.Panel
   Friend WithEvents PanelLeft2 As System.Windows.Forms.Panel
   Friend WithEvents PanelRight As System.Windows.Forms.Panel
   Friend WithEvents LblUloziste As System.Windows.Forms.Label
   Friend WithEvents SplitterLR As System.Windows.Forms.Splitter
   Friend WithEvents SplitterL As System.Windows.Forms.Splitter
   Friend WithEvents TxtUlohaID As System.Windows.Forms.TextBox
   Friend WithEvents TxtUlohaT1 As System.Windows.Forms.TextBox
   Friend WithEvents LblUlohaID As System.Windows.Forms.Label
   Friend WithEvents LblUlohaT1 As System.Windows.Forms.Label
   Friend WithEvents LblUlohaT6 As System.Windows.Forms.Label
   Friend WithEvents LblUlohaT2 As System.Windows.Forms.Label
   Friend WithEvents TxtUlohaT2 As System.Windows.Forms.TextBox
   Friend WithEvents TxtUlohaT6 As System.Windows.Forms.TextBox
   Friend WithEvents TxtUlohaT3 As System.Windows.Forms.TextBox
   Friend WithEvents LblUlohaT3 As System.Windows.Forms.Label
   Friend WithEvents TxtUlohaT4 As System.Windows.Forms.TextBox
   Friend WithEvents LblUlohaT4 As System.Windows.Forms.Label
   Friend WithEvents TxtUlohaT5 As System.Windows.Forms.TextBox
   Friend WithEvents LblUlohaT5 As System.Windows.Forms.Label
   Friend WithEvents TxtUlohaDatum As System.Windows.Forms.TextBox
   Friend WithEvents LblUlohaDatum As System.Windows.Forms.Label
   Friend WithEvents TxtUlohaStav As System.Windows.Forms.TextBox
   Friend WithEvents LblUlohaStav As System.Windows.Forms.Label
   Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
   Friend WithEvents ProgressUk As System.Windows.Forms.ProgressBar
   Friend WithEvents LblUk As System.Windows.Forms.Label
   Friend WithEvents LblUkT As System.Windows.Forms.Label
   Friend WithEvents LblUkN As System.Windows.Forms.Label
   Friend WithEvents PanelL2A As System.Windows.Forms.Panel
   Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
   Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
   Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
   Friend WithEvents LstVarianta As System.Windows.Forms.ListView
   Friend WithEvents LstUloziste As System.Windows.Forms.ListView
   Friend WithEvents LstVariantaC1 As System.Windows.Forms.ColumnHeader
   Friend WithEvents LstUlozisteC1 As System.Windows.Forms.ColumnHeader
   Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
   Friend WithEvents TxtUlohaTyp As System.Windows.Forms.TextBox
   Friend WithEvents LblUlohaTyp As System.Windows.Forms.Label
   Friend WithEvents PanelImgSpace As System.Windows.Forms.Panel
   Friend WithEvents PanelImg As System.Windows.Forms.Panel
   Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
   Friend WithEvents MenuUloha As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuEdit As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuSim As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuNap As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdmin As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuSestaveni As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminCfg As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminSpace1 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents MenuAdminDMS As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminDMT As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminDMC As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminDAT As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminSpace2 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents MenuUlohaAkt As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaDeakt As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaSpace1 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents MenuUlohaLog As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaComp As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaSpace2 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents MenuUlohaCopy As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaNew As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaDel As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaSave As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaSpace4 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents MenuUlohaU As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaUAdd As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaSestaveni As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaExpimp As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaExpimpExp As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaExpimpImp As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents BtnUlohaRefresh As System.Windows.Forms.Button
   Friend WithEvents MenuUlohaExpimpSpace1 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents MenuUlohaExpimpUpdImp As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminFolder As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminFolderApp As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminFolderUsr As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminCfgFiles As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminCfgFilesPrgExp As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminCfgFilesPrgImp As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents MenuAdminCfgFilesUiExp As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminCfgFilesUiImp As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaExpimpUpdExp As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaRefresh As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaExpimpLog As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaExpimpSpace2 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents PanelL1A As System.Windows.Forms.Panel
   Friend WithEvents BtnUlozisteAdd As System.Windows.Forms.Button
   Friend WithEvents BtnUlozisteDel As System.Windows.Forms.Button
   Friend WithEvents BtnUlohaCopy As System.Windows.Forms.Button
   Friend WithEvents BtnUlohaDel As System.Windows.Forms.Button
   Friend WithEvents BtnUlohaLog As System.Windows.Forms.Button
   Friend WithEvents MenuUlohaMail As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents BtnUlohaAkt As System.Windows.Forms.Button
   Friend WithEvents ImageListBtnAkt As System.Windows.Forms.ImageList
   Friend WithEvents MenuAdminSettings As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminSettingsNet As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuAdminFolderTmp As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents SplitContainerHead As System.Windows.Forms.SplitContainer
   Friend WithEvents LblResize As System.Windows.Forms.Label
   Friend WithEvents LblHead As System.Windows.Forms.Label
   Friend WithEvents LblClose As System.Windows.Forms.Label
   Friend WithEvents LblMin As System.Windows.Forms.Label
   Friend WithEvents SplitContainerBottom As System.Windows.Forms.SplitContainer
   Friend WithEvents MenuUlohaMove As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaSpace3 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents BtnUlohaMove As System.Windows.Forms.Button
   Friend WithEvents PanelL2B As System.Windows.Forms.Panel
   Friend WithEvents MenuAdminDMSTC As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaCheck As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaStd As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents MenuUlohaUDel As System.Windows.Forms.ToolStripMenuItem
End Class
