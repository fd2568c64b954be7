Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
		Me.mnuMain = New System.Windows.Forms.MainMenu(Me.components)
		Me.mnuFile = New System.Windows.Forms.MenuItem()
		Me.mnuFileNew = New System.Windows.Forms.MenuItem()
		Me.mnuFileNewAirflow = New System.Windows.Forms.MenuItem()
		Me.mnuFileNewX13App = New System.Windows.Forms.MenuItem()
		Me.mnuFileOpen = New System.Windows.Forms.MenuItem()
		Me.mnuFileOpenAirflow = New System.Windows.Forms.MenuItem()
		Me.mnuFileOpenX13MtrPgm = New System.Windows.Forms.MenuItem()
		Me.mnuFileOpenMacros = New System.Windows.Forms.MenuItem()
		Me.mnuFileSave = New System.Windows.Forms.MenuItem()
		Me.mnuFileCopy = New System.Windows.Forms.MenuItem()
		Me.mnuFileCopyX13App = New System.Windows.Forms.MenuItem()
		Me.mnuFileDelete = New System.Windows.Forms.MenuItem()
		Me.mnuFileDeleteX13App = New System.Windows.Forms.MenuItem()
		Me.mnuFileAirflow = New System.Windows.Forms.MenuItem()
		Me.mnuFileAirflowNew = New System.Windows.Forms.MenuItem()
		Me.mnuFileAirflowOpen = New System.Windows.Forms.MenuItem()
		Me.mnuFileAirflowSave = New System.Windows.Forms.MenuItem()
		Me.MenuSeparator10 = New System.Windows.Forms.MenuItem()
		Me.mnuFileAirflowMail = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgm = New System.Windows.Forms.MenuItem()
		Me.mnuFileGroup = New System.Windows.Forms.MenuItem()
		Me.mnuFileGroupOpen = New System.Windows.Forms.MenuItem()
		Me.mnuFileGroupSave = New System.Windows.Forms.MenuItem()
		Me.mnuFileGroupGenerate = New System.Windows.Forms.MenuItem()
		Me.MenuSeparator26 = New System.Windows.Forms.MenuItem()
		Me.mnuFileGroupMail = New System.Windows.Forms.MenuItem()
		Me.MenuSeparator27 = New System.Windows.Forms.MenuItem()
		Me.mnuFileGroupProtocol = New System.Windows.Forms.MenuItem()
		Me.mnuFileProp = New System.Windows.Forms.MenuItem()
		Me.mnuFileControl = New System.Windows.Forms.MenuItem()
		Me.mnuFileControlPWM = New System.Windows.Forms.MenuItem()
		Me.mnuFileControlTSTAT = New System.Windows.Forms.MenuItem()
		Me.mnuFileControlEmulator = New System.Windows.Forms.MenuItem()
		Me.MenuSeparator2 = New System.Windows.Forms.MenuItem()
		Me.mnuFileReadMotor = New System.Windows.Forms.MenuItem()
		Me.mnuFileWriteMotor = New System.Windows.Forms.MenuItem()
		Me.MenuSeparator4 = New System.Windows.Forms.MenuItem()
		Me.mnuFileImport = New System.Windows.Forms.MenuItem()
		Me.mnuFileImportMacroGenFromECM23 = New System.Windows.Forms.MenuItem()
		Me.MenuSeparator5 = New System.Windows.Forms.MenuItem()
		Me.mnuFilePrint = New System.Windows.Forms.MenuItem()
		Me.MenuSeparator7 = New System.Windows.Forms.MenuItem()
		Me.mnuFileExit = New System.Windows.Forms.MenuItem()
		Me.mnuView = New System.Windows.Forms.MenuItem()
		Me.mnuViewSerialLog = New System.Windows.Forms.MenuItem()
		Me.mnuOptions = New System.Windows.Forms.MenuItem()
		Me.mnuOptionsSettings = New System.Windows.Forms.MenuItem()
		Me.mnuOptionsSelectApp = New System.Windows.Forms.MenuItem()
		Me.mnuTools = New System.Windows.Forms.MenuItem()
		Me.mnuToolsGetPIMFirmwareRev = New System.Windows.Forms.MenuItem()
		Me.mnuToolsGetMotorFirmwareRev = New System.Windows.Forms.MenuItem()
		Me.mnuToolsViewDiagnosticReport = New System.Windows.Forms.MenuItem()
		Me.mnuToolsDTBUpload = New System.Windows.Forms.MenuItem()
		Me.mnuToolsEmailToECMEng = New System.Windows.Forms.MenuItem()
		Me.mnuToolsMailAirflowFile = New System.Windows.Forms.MenuItem()
		Me.mnuToolsMailGroupOrMacroFiles = New System.Windows.Forms.MenuItem()
		Me.mnuToolsProtocolBuilder = New System.Windows.Forms.MenuItem()
		Me.mnuToolsControlDiscX13 = New System.Windows.Forms.MenuItem()
		Me.mnuToolsControlPWM = New System.Windows.Forms.MenuItem()
		Me.mnuToolsControlTstat = New System.Windows.Forms.MenuItem()
		Me.mnuToolsControlVirtualDevBox = New System.Windows.Forms.MenuItem()
		Me.mnuToolsControlEVRALIXSpa = New System.Windows.Forms.MenuItem()
		Me.mnu_Serial = New System.Windows.Forms.MenuItem()
		Me.mnuWindow = New System.Windows.Forms.MenuItem()
		Me.mnuWindowCascade = New System.Windows.Forms.MenuItem()
		Me.mnuWindowTileHorizontal = New System.Windows.Forms.MenuItem()
		Me.mnuWindowTileVertical = New System.Windows.Forms.MenuItem()
		Me.mnuWindowArrangeIcons = New System.Windows.Forms.MenuItem()
		Me.mnuHelp = New System.Windows.Forms.MenuItem()
		Me.mnuHelpContents = New System.Windows.Forms.MenuItem()
		Me.mnuHelpIndex = New System.Windows.Forms.MenuItem()
		Me.mnuHelpSearch = New System.Windows.Forms.MenuItem()
		Me.MenuSeparator3 = New System.Windows.Forms.MenuItem()
		Me.mnuHelpGettingStartedTutorial = New System.Windows.Forms.MenuItem()
		Me.mnuHelpX13SampleSpecifications = New System.Windows.Forms.MenuItem()
		Me.mnuHelpLicenseAgreement = New System.Windows.Forms.MenuItem()
		Me.MenuSeparator1 = New System.Windows.Forms.MenuItem()
		Me.mnuHelpAbout = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgmNew = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgmOpen = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgmSave = New System.Windows.Forms.MenuItem()
		Me.mnu_FileAppPgmSaveAs = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgmCopy = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgmDelete = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgmBatchImportX13 = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgmImport2P3 = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgmBatchImport2P3 = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgmSaveLegacy2P3 = New System.Windows.Forms.MenuItem()
		Me.MenuSeparator17 = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgmMail = New System.Windows.Forms.MenuItem()
		Me.MenuSeparator19 = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgmRead = New System.Windows.Forms.MenuItem()
		Me.mnuFileAppPgmWrite = New System.Windows.Forms.MenuItem()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
		Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
		Me.C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid()
		Me.C1Report1 = New C1.C1Report.C1Report()
		Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
		Me.ilListBarImages = New System.Windows.Forms.ImageList(Me.components)
		Me.tmrUpload = New System.Windows.Forms.Timer(Me.components)
		Me.mnuFileApp2P3 = New System.Windows.Forms.MenuItem()
		Me.MenuSeparator8 = New System.Windows.Forms.MenuItem()
		Me.ZALVOLORSplitter = New Controls_UIObjects.ZALVOLOR.Controls.ZALVOLORSplitter()
		Me.vlbMainToolbar = New vbAccelerator.Components.ListBarControl.VSNetListBar()
		CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.C1Report1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'mnuMain
		'
		Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuView, Me.mnuOptions, Me.mnuTools, Me.mnuWindow, Me.mnuHelp})
		'
		'mnuFile
		'
		Me.mnuFile.Index = 0
		Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileNew, Me.mnuFileOpen, Me.mnuFileSave, Me.mnuFileCopy, Me.mnuFileDelete, Me.mnuFileAirflow, Me.mnuFileAppPgm, Me.mnuFileGroup, Me.mnuFileProp, Me.mnuFileControl, Me.MenuSeparator2, Me.mnuFileReadMotor, Me.mnuFileWriteMotor, Me.MenuSeparator4, Me.mnuFileImport, Me.MenuSeparator5, Me.mnuFilePrint, Me.MenuSeparator7, Me.mnuFileExit})
		Me.mnuFile.Text = "&File"
		'
		'mnuFileNew
		'
		Me.mnuFileNew.Index = 0
		Me.mnuFileNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileNewAirflow, Me.mnuFileNewX13App})
		Me.mnuFileNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN
		Me.mnuFileNew.Text = "&New..."
		Me.mnuFileNew.Visible = False
		'
		'mnuFileNewAirflow
		'
		Me.mnuFileNewAirflow.Index = 0
		Me.mnuFileNewAirflow.Text = "&Airflow Characterization Session"
		'
		'mnuFileNewX13App
		'
		Me.mnuFileNewX13App.Index = 1
		Me.mnuFileNewX13App.Text = "&X13 Application"
		'
		'mnuFileOpen
		'
		Me.mnuFileOpen.Index = 1
		Me.mnuFileOpen.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileOpenAirflow, Me.mnuFileOpenX13MtrPgm, Me.mnuFileOpenMacros})
		Me.mnuFileOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
		Me.mnuFileOpen.Text = "&Open..."
		Me.mnuFileOpen.Visible = False
		'
		'mnuFileOpenAirflow
		'
		Me.mnuFileOpenAirflow.Index = 0
		Me.mnuFileOpenAirflow.Text = "&Airflow Characterization Session"
		'
		'mnuFileOpenX13MtrPgm
		'
		Me.mnuFileOpenX13MtrPgm.Index = 1
		Me.mnuFileOpenX13MtrPgm.Text = "&X13 Motor Program"
		'
		'mnuFileOpenMacros
		'
		Me.mnuFileOpenMacros.Index = 2
		Me.mnuFileOpenMacros.Text = "Group/&Macro Editor and Performance Monitor"
		'
		'mnuFileSave
		'
		Me.mnuFileSave.Enabled = False
		Me.mnuFileSave.Index = 2
		Me.mnuFileSave.Text = "&Save"
		Me.mnuFileSave.Visible = False
		'
		'mnuFileCopy
		'
		Me.mnuFileCopy.Index = 3
		Me.mnuFileCopy.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileCopyX13App})
		Me.mnuFileCopy.Text = "&Copy..."
		Me.mnuFileCopy.Visible = False
		'
		'mnuFileCopyX13App
		'
		Me.mnuFileCopyX13App.Index = 0
		Me.mnuFileCopyX13App.Text = "&X13 Application"
		'
		'mnuFileDelete
		'
		Me.mnuFileDelete.Index = 4
		Me.mnuFileDelete.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileDeleteX13App})
		Me.mnuFileDelete.Text = "&Delete..."
		Me.mnuFileDelete.Visible = False
		'
		'mnuFileDeleteX13App
		'
		Me.mnuFileDeleteX13App.Index = 0
		Me.mnuFileDeleteX13App.Text = "&X13 Application"
		'
		'mnuFileAirflow
		'
		Me.mnuFileAirflow.Index = 5
		Me.mnuFileAirflow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileAirflowNew, Me.mnuFileAirflowOpen, Me.mnuFileAirflowSave, Me.MenuSeparator10, Me.mnuFileAirflowMail})
		Me.mnuFileAirflow.Text = "&Airflow Characterization"
		Me.mnuFileAirflow.Visible = False
		'
		'mnuFileAirflowNew
		'
		Me.mnuFileAirflowNew.Index = 0
		Me.mnuFileAirflowNew.Text = "&New Session"
		'
		'mnuFileAirflowOpen
		'
		Me.mnuFileAirflowOpen.Index = 1
		Me.mnuFileAirflowOpen.Text = "&Open Session"
		'
		'mnuFileAirflowSave
		'
		Me.mnuFileAirflowSave.Enabled = False
		Me.mnuFileAirflowSave.Index = 2
		Me.mnuFileAirflowSave.MdiList = True
		Me.mnuFileAirflowSave.Text = "&Save Session"
		'
		'MenuSeparator10
		'
		Me.MenuSeparator10.Index = 3
		Me.MenuSeparator10.Text = "-"
		'
		'mnuFileAirflowMail
		'
		Me.mnuFileAirflowMail.Index = 4
		Me.mnuFileAirflowMail.Text = "&Mail Session File to ECM Eng. Team"
		'
		'mnuFileAppPgm
		'
		Me.mnuFileAppPgm.Index = 6
		Me.mnuFileAppPgm.Text = "Application/&Program"
		Me.mnuFileAppPgm.Visible = False
		'
		'mnuFileGroup
		'
		Me.mnuFileGroup.Index = 7
		Me.mnuFileGroup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileGroupOpen, Me.mnuFileGroupSave, Me.mnuFileGroupGenerate, Me.MenuSeparator26, Me.mnuFileGroupMail, Me.MenuSeparator27, Me.mnuFileGroupProtocol})
		Me.mnuFileGroup.Text = "Group/&Macro"
		Me.mnuFileGroup.Visible = False
		'
		'mnuFileGroupOpen
		'
		Me.mnuFileGroupOpen.Index = 0
		Me.mnuFileGroupOpen.Text = "&Open Editor and Performance Monitor"
		'
		'mnuFileGroupSave
		'
		Me.mnuFileGroupSave.Enabled = False
		Me.mnuFileGroupSave.Index = 1
		Me.mnuFileGroupSave.Text = "&Save"
		Me.mnuFileGroupSave.Visible = False
		'
		'mnuFileGroupGenerate
		'
		Me.mnuFileGroupGenerate.Index = 2
		Me.mnuFileGroupGenerate.Text = "&Generate Macro from ECM 2.3 Motor Program"
		'
		'MenuSeparator26
		'
		Me.MenuSeparator26.Index = 3
		Me.MenuSeparator26.Text = "-"
		'
		'mnuFileGroupMail
		'
		Me.mnuFileGroupMail.Index = 4
		Me.mnuFileGroupMail.Text = "&Mail File(s) to ECM Eng. Team"
		'
		'MenuSeparator27
		'
		Me.MenuSeparator27.Index = 5
		Me.MenuSeparator27.Text = "-"
		'
		'mnuFileGroupProtocol
		'
		Me.mnuFileGroupProtocol.Index = 6
		Me.mnuFileGroupProtocol.Text = "Protocol &Builder"
		Me.mnuFileGroupProtocol.Visible = False
		'
		'mnuFileProp
		'
		Me.mnuFileProp.Index = 8
		Me.mnuFileProp.Text = "Prop Characterization"
		Me.mnuFileProp.Visible = False
		'
		'mnuFileControl
		'
		Me.mnuFileControl.Index = 9
		Me.mnuFileControl.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileControlPWM, Me.mnuFileControlTSTAT, Me.mnuFileControlEmulator})
		Me.mnuFileControl.Text = "Motor Control"
		Me.mnuFileControl.Visible = False
		'
		'mnuFileControlPWM
		'
		Me.mnuFileControlPWM.Index = 0
		Me.mnuFileControlPWM.Text = "Open &PWM Controller"
		'
		'mnuFileControlTSTAT
		'
		Me.mnuFileControlTSTAT.Index = 1
		Me.mnuFileControlTSTAT.Text = "Open &Tstat Controller"
		'
		'mnuFileControlEmulator
		'
		Me.mnuFileControlEmulator.Index = 2
		Me.mnuFileControlEmulator.Text = "Open &Emulator"
		'
		'MenuSeparator2
		'
		Me.MenuSeparator2.Index = 10
		Me.MenuSeparator2.Text = "-"
		'
		'mnuFileReadMotor
		'
		Me.mnuFileReadMotor.Enabled = False
		Me.mnuFileReadMotor.Index = 11
		Me.mnuFileReadMotor.Shortcut = System.Windows.Forms.Shortcut.CtrlR
		Me.mnuFileReadMotor.Text = "Read From X13 Motor"
		Me.mnuFileReadMotor.Visible = False
		'
		'mnuFileWriteMotor
		'
		Me.mnuFileWriteMotor.Enabled = False
		Me.mnuFileWriteMotor.Index = 12
		Me.mnuFileWriteMotor.Shortcut = System.Windows.Forms.Shortcut.CtrlW
		Me.mnuFileWriteMotor.Text = "Write To X13 Motor"
		Me.mnuFileWriteMotor.Visible = False
		'
		'MenuSeparator4
		'
		Me.MenuSeparator4.Index = 13
		Me.MenuSeparator4.Text = "-"
		Me.MenuSeparator4.Visible = False
		'
		'mnuFileImport
		'
		Me.mnuFileImport.Index = 14
		Me.mnuFileImport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileImportMacroGenFromECM23})
		Me.mnuFileImport.Text = "&Import..."
		Me.mnuFileImport.Visible = False
		'
		'mnuFileImportMacroGenFromECM23
		'
		Me.mnuFileImportMacroGenFromECM23.Index = 0
		Me.mnuFileImportMacroGenFromECM23.Text = "Generate &Macro from ECM 2.3 Motor Program"
		'
		'MenuSeparator5
		'
		Me.MenuSeparator5.Index = 15
		Me.MenuSeparator5.Text = "-"
		Me.MenuSeparator5.Visible = False
		'
		'mnuFilePrint
		'
		Me.mnuFilePrint.Enabled = False
		Me.mnuFilePrint.Index = 16
		Me.mnuFilePrint.Shortcut = System.Windows.Forms.Shortcut.CtrlP
		Me.mnuFilePrint.Text = "Print"
		'
		'MenuSeparator7
		'
		Me.MenuSeparator7.Index = 17
		Me.MenuSeparator7.Text = "-"
		'
		'mnuFileExit
		'
		Me.mnuFileExit.Index = 18
		Me.mnuFileExit.Text = "E&xit..."
		'
		'mnuView
		'
		Me.mnuView.Index = 1
		Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewSerialLog})
		Me.mnuView.Text = "&View"
		Me.mnuView.Visible = False
		'
		'mnuViewSerialLog
		'
		Me.mnuViewSerialLog.Index = 0
		Me.mnuViewSerialLog.RadioCheck = True
		Me.mnuViewSerialLog.Text = "&Serial I/O Log"
		'
		'mnuOptions
		'
		Me.mnuOptions.Index = 2
		Me.mnuOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOptionsSettings, Me.mnuOptionsSelectApp})
		Me.mnuOptions.Text = "&Options"
		'
		'mnuOptionsSettings
		'
		Me.mnuOptionsSettings.Index = 0
		Me.mnuOptionsSettings.Text = "&Settings..."
		'
		'mnuOptionsSelectApp
		'
		Me.mnuOptionsSelectApp.Index = 1
		Me.mnuOptionsSelectApp.Text = "Show &Welcome Window..."
		'
		'mnuTools
		'
		Me.mnuTools.Index = 3
		Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuToolsGetPIMFirmwareRev, Me.mnuToolsGetMotorFirmwareRev, Me.mnuToolsViewDiagnosticReport, Me.mnuToolsDTBUpload, Me.mnuToolsEmailToECMEng, Me.mnuToolsMailAirflowFile, Me.mnuToolsMailGroupOrMacroFiles, Me.mnuToolsProtocolBuilder, Me.mnuToolsControlDiscX13, Me.mnuToolsControlPWM, Me.mnuToolsControlTstat, Me.mnuToolsControlVirtualDevBox, Me.mnuToolsControlEVRALIXSpa, Me.mnu_Serial})
		Me.mnuTools.Text = "&Tools"
		'
		'mnuToolsGetPIMFirmwareRev
		'
		Me.mnuToolsGetPIMFirmwareRev.Index = 0
		Me.mnuToolsGetPIMFirmwareRev.Text = "Read &Programming Module Firmware Version"
		'
		'mnuToolsGetMotorFirmwareRev
		'
		Me.mnuToolsGetMotorFirmwareRev.Index = 1
		Me.mnuToolsGetMotorFirmwareRev.Text = "Read &Motor Firmware Version"
		'
		'mnuToolsViewDiagnosticReport
		'
		Me.mnuToolsViewDiagnosticReport.Index = 2
		Me.mnuToolsViewDiagnosticReport.Text = "View BlaKBox &Diagnostic Report"
		'
		'mnuToolsDTBUpload
		'
		Me.mnuToolsDTBUpload.Index = 3
		Me.mnuToolsDTBUpload.Text = "&Upload Application files to partner-files.example"
		'
		'mnuToolsEmailToECMEng
		'
		Me.mnuToolsEmailToECMEng.Index = 4
		Me.mnuToolsEmailToECMEng.Text = "Mail &X13 Application File To ECM Eng. Team..."
		Me.mnuToolsEmailToECMEng.Visible = False
		'
		'mnuToolsMailAirflowFile
		'
		Me.mnuToolsMailAirflowFile.Index = 5
		Me.mnuToolsMailAirflowFile.Text = "Mail &Airflow Session File to ECM Eng. Team..."
		Me.mnuToolsMailAirflowFile.Visible = False
		'
		'mnuToolsMailGroupOrMacroFiles
		'
		Me.mnuToolsMailGroupOrMacroFiles.Index = 6
		Me.mnuToolsMailGroupOrMacroFiles.Text = "Mail &Group/Macro File(s) to ECM Eng. Team..."
		Me.mnuToolsMailGroupOrMacroFiles.Visible = False
		'
		'mnuToolsProtocolBuilder
		'
		Me.mnuToolsProtocolBuilder.Index = 7
		Me.mnuToolsProtocolBuilder.Text = "Protocol &Builder"
		Me.mnuToolsProtocolBuilder.Visible = False
		'
		'mnuToolsControlDiscX13
		'
		Me.mnuToolsControlDiscX13.Index = 8
		Me.mnuToolsControlDiscX13.Text = "&endura Series Controller"
		Me.mnuToolsControlDiscX13.Visible = False
		'
		'mnuToolsControlPWM
		'
		Me.mnuToolsControlPWM.Index = 9
		Me.mnuToolsControlPWM.Text = "P&WM Controller"
		Me.mnuToolsControlPWM.Visible = False
		'
		'mnuToolsControlTstat
		'
		Me.mnuToolsControlTstat.Index = 10
		Me.mnuToolsControlTstat.Text = "&Tstat Controller"
		Me.mnuToolsControlTstat.Visible = False
		'
		'mnuToolsControlVirtualDevBox
		'
		Me.mnuToolsControlVirtualDevBox.Index = 11
		Me.mnuToolsControlVirtualDevBox.Text = "&Development Unit and Analyzer"
		'
		'mnuToolsControlEVRALIXSpa
		'
		Me.mnuToolsControlEVRALIXSpa.Index = 12
		Me.mnuToolsControlEVRALIXSpa.Text = "&MyZone Controller"
		Me.mnuToolsControlEVRALIXSpa.Visible = False
		'
		'mnu_Serial
		'
		Me.mnu_Serial.Index = 13
		Me.mnu_Serial.Text = "SerialBox Flash Loader"
		'
		'mnuWindow
		'
		Me.mnuWindow.Index = 4
		Me.mnuWindow.MdiList = True
		Me.mnuWindow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuWindowCascade, Me.mnuWindowTileHorizontal, Me.mnuWindowTileVertical, Me.mnuWindowArrangeIcons})
		Me.mnuWindow.Text = "&Window"
		'
		'mnuWindowCascade
		'
		Me.mnuWindowCascade.Index = 0
		Me.mnuWindowCascade.Text = "&Cascade"
		'
		'mnuWindowTileHorizontal
		'
		Me.mnuWindowTileHorizontal.Index = 1
		Me.mnuWindowTileHorizontal.Text = "Tile &Horizontal"
		'
		'mnuWindowTileVertical
		'
		Me.mnuWindowTileVertical.Index = 2
		Me.mnuWindowTileVertical.Text = "Tile &Vertical"
		'
		'mnuWindowArrangeIcons
		'
		Me.mnuWindowArrangeIcons.Index = 3
		Me.mnuWindowArrangeIcons.Text = "&Arrange Icons"
		'
		'mnuHelp
		'
		Me.mnuHelp.Index = 5
		Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpContents, Me.mnuHelpIndex, Me.mnuHelpSearch, Me.MenuSeparator3, Me.mnuHelpGettingStartedTutorial, Me.mnuHelpX13SampleSpecifications, Me.mnuHelpLicenseAgreement, Me.MenuSeparator1, Me.mnuHelpAbout})
		Me.mnuHelp.Text = "&Help"
		'
		'mnuHelpContents
		'
		Me.mnuHelpContents.Index = 0
		Me.mnuHelpContents.Text = "&Contents..."
		'
		'mnuHelpIndex
		'
		Me.mnuHelpIndex.Index = 1
		Me.mnuHelpIndex.Text = "&Index..."
		'
		'mnuHelpSearch
		'
		Me.mnuHelpSearch.Index = 2
		Me.mnuHelpSearch.Text = "&Search Help..."
		'
		'MenuSeparator3
		'
		Me.MenuSeparator3.Index = 3
		Me.MenuSeparator3.Text = "-"
		'
		'mnuHelpGettingStartedTutorial
		'
		Me.mnuHelpGettingStartedTutorial.Index = 4
		Me.mnuHelpGettingStartedTutorial.Text = "&Getting Started Tutorial..."
		Me.mnuHelpGettingStartedTutorial.Visible = False
		'
		'mnuHelpX13SampleSpecifications
		'
		Me.mnuHelpX13SampleSpecifications.Index = 5
		Me.mnuHelpX13SampleSpecifications.Text = "&X13 Sample Specifications..."
		Me.mnuHelpX13SampleSpecifications.Visible = False
		'
		'mnuHelpLicenseAgreement
		'
		Me.mnuHelpLicenseAgreement.Index = 6
		Me.mnuHelpLicenseAgreement.Text = "&License Agreement..."
		'
		'MenuSeparator1
		'
		Me.MenuSeparator1.Index = 7
		Me.MenuSeparator1.Text = "-"
		'
		'mnuHelpAbout
		'
		Me.mnuHelpAbout.Index = 8
		Me.mnuHelpAbout.Text = "&About..."
		'
		'mnuFileAppPgmNew
		'
		Me.mnuFileAppPgmNew.Index = -1
		Me.mnuFileAppPgmNew.Text = "&New Application"
		'
		'mnuFileAppPgmOpen
		'
		Me.mnuFileAppPgmOpen.Index = -1
		Me.mnuFileAppPgmOpen.Text = "&Open Program"
		'
		'mnuFileAppPgmSave
		'
		Me.mnuFileAppPgmSave.Enabled = False
		Me.mnuFileAppPgmSave.Index = -1
		Me.mnuFileAppPgmSave.Text = "&Save Program"
		'
		'mnu_FileAppPgmSaveAs
		'
		Me.mnu_FileAppPgmSaveAs.Index = -1
		Me.mnu_FileAppPgmSaveAs.Text = "Sa&ve As"
		'
		'mnuFileAppPgmCopy
		'
		Me.mnuFileAppPgmCopy.Index = -1
		Me.mnuFileAppPgmCopy.Text = "&Copy Application"
		'
		'mnuFileAppPgmDelete
		'
		Me.mnuFileAppPgmDelete.Index = -1
		Me.mnuFileAppPgmDelete.Text = "&Delete Application"
		'
		'mnuFileAppPgmBatchImportX13
		'
		Me.mnuFileAppPgmBatchImportX13.Index = -1
		Me.mnuFileAppPgmBatchImportX13.Text = "Batch Import endura Pro Motor Programs"
		'
		'mnuFileAppPgmImport2P3
		'
		Me.mnuFileAppPgmImport2P3.Index = -1
		Me.mnuFileAppPgmImport2P3.Text = "&Import an ECM 2.3 Motor Program"
		'
		'mnuFileAppPgmBatchImport2P3
		'
		Me.mnuFileAppPgmBatchImport2P3.Index = -1
		Me.mnuFileAppPgmBatchImport2P3.Text = "&Batch Import ECM 2.3 Motor Programs"
		'
		'mnuFileAppPgmSaveLegacy2P3
		'
		Me.mnuFileAppPgmSaveLegacy2P3.Index = -1
		Me.mnuFileAppPgmSaveLegacy2P3.Text = "S&ave Legacy ECM 2.3 Motor Program"
		Me.mnuFileAppPgmSaveLegacy2P3.Visible = False
		'
		'MenuSeparator17
		'
		Me.MenuSeparator17.Index = -1
		Me.MenuSeparator17.Text = "-"
		'
		'mnuFileAppPgmMail
		'
		Me.mnuFileAppPgmMail.Index = -1
		Me.mnuFileAppPgmMail.Text = "&Mail Application File To ECM Eng. Team"
		'
		'MenuSeparator19
		'
		Me.MenuSeparator19.Index = -1
		Me.MenuSeparator19.Text = "-"
		'
		'mnuFileAppPgmRead
		'
		Me.mnuFileAppPgmRead.Enabled = False
		Me.mnuFileAppPgmRead.Index = -1
		Me.mnuFileAppPgmRead.Text = "&Read From Motor"
		'
		'mnuFileAppPgmWrite
		'
		Me.mnuFileAppPgmWrite.Enabled = False
		Me.mnuFileAppPgmWrite.Index = -1
		Me.mnuFileAppPgmWrite.Text = "&Write To Motor"
		'
		'OpenFileDialog1
		'
		Me.OpenFileDialog1.DefaultExt = "mot"
		Me.OpenFileDialog1.Filter = "Motorola Hex File|*.mot"
		Me.OpenFileDialog1.RestoreDirectory = True
		Me.OpenFileDialog1.Title = "Select File"
		'
		'SaveFileDialog1
		'
		Me.SaveFileDialog1.CreatePrompt = True
		Me.SaveFileDialog1.DefaultExt = "mot"
		Me.SaveFileDialog1.Filter = "Motorola Hex File|*.mot"
		Me.SaveFileDialog1.RestoreDirectory = True
		Me.SaveFileDialog1.Title = "Select File"
		'
		'C1FlexGrid1
		'
		Me.C1FlexGrid1.ColumnInfo = "10,1,0,0,0,85,Columns:"
		Me.C1FlexGrid1.Location = New System.Drawing.Point(504, 150)
		Me.C1FlexGrid1.Name = "C1FlexGrid1"
		Me.C1FlexGrid1.Rows.DefaultSize = 17
		Me.C1FlexGrid1.Size = New System.Drawing.Size(110, 68)
		Me.C1FlexGrid1.TabIndex = 8
		Me.C1FlexGrid1.Visible = False
		'
		'C1Report1
		'
		Me.C1Report1.ReportDefinition = resources.GetString("C1Report1.ReportDefinition")
		Me.C1Report1.ReportName = "C1Report1"
		'
		'ilListBarImages
		'
		Me.ilListBarImages.ImageStream = CType(resources.GetObject("ilListBarImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ilListBarImages.TransparentColor = System.Drawing.Color.Transparent
		Me.ilListBarImages.Images.SetKeyName(0, "")
		Me.ilListBarImages.Images.SetKeyName(1, "")
		Me.ilListBarImages.Images.SetKeyName(2, "")
		Me.ilListBarImages.Images.SetKeyName(3, "")
		Me.ilListBarImages.Images.SetKeyName(4, "")
		Me.ilListBarImages.Images.SetKeyName(5, "")
		Me.ilListBarImages.Images.SetKeyName(6, "")
		Me.ilListBarImages.Images.SetKeyName(7, "")
		Me.ilListBarImages.Images.SetKeyName(8, "")
		Me.ilListBarImages.Images.SetKeyName(9, "")
		Me.ilListBarImages.Images.SetKeyName(10, "")
		Me.ilListBarImages.Images.SetKeyName(11, "")
		Me.ilListBarImages.Images.SetKeyName(12, "")
		Me.ilListBarImages.Images.SetKeyName(13, "")
		Me.ilListBarImages.Images.SetKeyName(14, "")
		Me.ilListBarImages.Images.SetKeyName(15, "")
		Me.ilListBarImages.Images.SetKeyName(16, "")
		Me.ilListBarImages.Images.SetKeyName(17, "16NavFirst.ico")
		Me.ilListBarImages.Images.SetKeyName(18, "16DevUnit.ico")
		'
		'tmrUpload
		'
		Me.tmrUpload.Enabled = True
		Me.tmrUpload.Interval = 6400000
		'
		'mnuFileApp2P3
		'
		Me.mnuFileApp2P3.Index = -1
		Me.mnuFileApp2P3.Text = ""
		'
		'MenuSeparator8
		'
		Me.MenuSeparator8.Index = -1
		Me.MenuSeparator8.Text = "-"
		'
		'ZALVOLORSplitter
		'
		Me.ZALVOLORSplitter.BackColor = System.Drawing.SystemColors.Control
		Me.ZALVOLORSplitter.BorderStyle3D = System.Windows.Forms.Border3DStyle.Adjust
		Me.ZALVOLORSplitter.ControlToHide = Me.vlbMainToolbar
		Me.ZALVOLORSplitter.ExpandParentForm = False
		Me.ZALVOLORSplitter.Location = New System.Drawing.Point(150, 0)
		Me.ZALVOLORSplitter.Name = "ZALVOLORSplitter"
		Me.ZALVOLORSplitter.TabIndex = 15
		Me.ZALVOLORSplitter.TabStop = False
		'
		'vlbMainToolbar
		'
		Me.vlbMainToolbar.AllowDragGroups = True
		Me.vlbMainToolbar.AllowDragItems = True
		Me.vlbMainToolbar.Dock = System.Windows.Forms.DockStyle.Left
		Me.vlbMainToolbar.DrawStyle = vbAccelerator.Components.ListBarControl.ListBarDrawStyle.ListBarDrawStyleOfficeXP
		Me.vlbMainToolbar.LargeImageList = Nothing
		Me.vlbMainToolbar.Location = New System.Drawing.Point(0, 0)
		Me.vlbMainToolbar.Name = "vlbMainToolbar"
		Me.vlbMainToolbar.SelectOnMouseDown = True
		Me.vlbMainToolbar.Size = New System.Drawing.Size(150, 541)
		Me.vlbMainToolbar.SmallImageList = Nothing
		Me.vlbMainToolbar.TabIndex = 14
		Me.vlbMainToolbar.ToolTip = Nothing
		'
		'frmMain
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackgroundImage = My.Resources.ECM_Background
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.ClientSize = New System.Drawing.Size(970, 541)
		Me.Controls.Add(Me.ZALVOLORSplitter)
		Me.Controls.Add(Me.vlbMainToolbar)
		Me.Controls.Add(Me.C1FlexGrid1)
		Me.HelpButton = True
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.IsMdiContainer = True
		Me.Menu = Me.mnuMain
		Me.Name = "frmMain"
		Me.Text = "ECM Toolbox"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.C1Report1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
