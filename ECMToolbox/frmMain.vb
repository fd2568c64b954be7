' Defines the main window as a Windows Forms form that holds the menu tree, toolbar list bar,
' grid, dialogs, timer and splitter. It also declares constants for file names, folder names,
' millisecond spans and Windows device-change values. Fields track the settings window, toolbar
' shortcut data, the diagnostic report form, the progress display and drag state. Device-change
' notifications reach the form through its WndProc override. There, broadcasts for the serial
' device type are picked out, and every message is then passed on to the base window procedure.
Imports Ctl_Label_Editor.SharedControls
Imports ECM_Objects.UserMemory
Imports Controls_Configuration
Imports Controls_Configuration.cSettings
Imports ECM_Toolbox.frmDiagnosticReport
Imports ECM_Toolbox_Exception_Lib.cECMToolboxException
Imports ECM_Toolbox_Exception_Lib.cErrorCodes
Imports ECM_Logger



Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Constants "

    Private Const Image_BG As String = "ECM Background.jpg" ' Background image.
    Private Const WS_Acct As String = "Toolbox" ' Workspace Toolbox folder.

    ''' <summary>
    ''' Each constant is built from the one above it: 60000 is 60 × 1000, 3600000 is 60 × 60000, and
    ''' 86400000 is 24 × 3600000. All of them fit in an Integer, whose maximum is 2147483647. A
    ''' value of 25 days or more would not fit, so longer spans need Long arithmetic.
    ''' </summary>
    Private Const MILLISECONDS_PER_SECOND As Integer = 1000
    Private Const MILLISECONDS_PER_MINUTE As Integer = 60000
    Private Const MILLISECONDS_PER_HOUR As Integer = 3600000
    Private Const MILLISECONDS_PER_DAY As Integer = 86400000

    Private Const ACTIVATION_KEY_FILENAME As String = "ActivationKey.txt"

    ''' <summary>
    ''' This is a bare file name with no folder. It is meant to be joined to a directory to form
    ''' toolbarShortcutFilePath.
    ''' </summary>
    Private Const shortcutDataFilename As String = "ECMToolbarShortcutData.xml"

    Private Const ApplicationFolderName As String = "Applications"
    Private Const AirflowSessionsFolderName As String = "AirflowSessions"
    Private Const GroupsAndMacrosFolderName As String = "GroupsAndMacros"

    Private Const SLT1 As String = "SALT1_PLACEHOLDER"
    Private Const SLT2 As String = "SALT2_PLACEHOLDER"

#End Region

#Region " Windows API Declarations "

    ''' <summary>
    ''' Windows sends this message to top-level windows when the device configuration changes.
    ''' WndProc compares m.Msg against it before it touches LParam.
    ''' </summary>
    Private Const WM_DEVICECHANGE As Integer = &H219
    Private Const DBT_DEVNODES_CHANGED As Integer = 7
    ''' <summary>
    ''' These event codes arrive in WParam. WndProc filters only on the message number and the
    ''' header's device type, not on these codes. As a result, arrival, removal and node-change
    ''' broadcasts of the serial type all take the same branch.
    ''' </summary>
    Private Const DBT_DEVICEARRIVAL As Integer = &H8000
    Private Const DBT_DEVICEREMOVECOMPLETE As Integer = &H8004
    ''' <summary>
    ''' WndProc compares this value with dbch_devicetype, which it reads from the broadcast header
    ''' that LParam points to.
    ''' </summary>
    Private Const DBT_DEVTYP_SERIAL As Integer = 3

#End Region

#Region " Member Variables "

    Private HF As String
    ' Held as Object: a field of a WPF type keeps the form from loading where WPF is absent (Mono).
    Private SettingsWindow As Object
    Private m_BackgroundImage As Image
    Private m_ProductType As ProductTypes

    Private toolbarShortcutFilePath As String
    ''' <summary>
    ''' The DataSet, its shortcut table and the loaded flag hold the toolbar shortcut data in
    ''' memory. Until something sets it, ToolbarDatasetLoaded has the Boolean default of False.
    ''' </summary>
    Private dsToolbarShortcut As DataSet
    Private dtShortcuts As DataTable
    Private ToolbarDatasetLoaded As Boolean

    Private ImportPath As String

    Private _allMPTs As ECM_Objects.MotorProductTypes

    ''' <summary>
    ''' Because the field is declared WithEvents, Handles clauses in this class can attach to the
    ''' diagnostic form's events. Assigning a new instance moves those handlers to it, and setting
    ''' the field to Nothing detaches them.
    ''' </summary>
    Private WithEvents _diagnosticForm As frmDiagnosticReport
    Private frmProgress As frmCustomProgressBar
    Public StatusBar As Controls_UIObjects.ProgressStatus

    ''' <summary>
    ''' Drag state starts as False and Nothing. Any code that reads originalGroup before a drag
    ''' begins must allow for Nothing.
    ''' </summary>
    Private isDragging As Boolean
    Private originalGroup As String

#End Region

#Region " Controls "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These Friend WithEvents fields are filled by the designer-generated initialization, so
    ''' handlers can bind to them with Handles clauses. Renaming a field here breaks any Handles
    ''' clause that names it.
    ''' </summary>
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mnuFileNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileOpen As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuFileSave As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuWindow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewSerialLog As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindowCascade As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindowTileHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindowTileVertical As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindowArrangeIcons As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFilePrint As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileReadMotor As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileWriteMotor As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpIndex As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSearch As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpGettingStartedTutorial As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpX13SampleSpecifications As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpLicenseAgreement As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsGetPIMFirmwareRev As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsGetMotorFirmwareRev As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsEmailToECMEng As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileNewAirflow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileNewX13App As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileCopyX13App As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileDeleteX13App As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileOpenX13MtrPgm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileOpenAirflow As System.Windows.Forms.MenuItem
    Friend WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents mnuOptionsSelectApp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileImport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileImportMacroGenFromECM23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsMailAirflowFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsMailGroupOrMacroFiles As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsProtocolBuilder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAirflow As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator26 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator27 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileGroup As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAirflowNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAirflowOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAirflowSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAirflowMail As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileGroupOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileGroupGenerate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileGroupMail As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileGroupProtocol As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileGroupSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgmNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgmOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgmSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgmCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgmDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgmMail As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgmRead As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgmWrite As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The list bar and the splitter come from external control libraries rather than the standard
    ''' Windows Forms set. Their events and behaviour are defined by those libraries.
    ''' </summary>
    Friend WithEvents vlbMainToolbar As vbAccelerator.Components.ListBarControl.VSNetListBar
    Friend WithEvents ZALVOLORSplitter As Controls_UIObjects.ZALVOLOR.Controls.ZALVOLORSplitter

    Friend WithEvents ilListBarImages As System.Windows.Forms.ImageList
    Friend WithEvents mnuFileProp As System.Windows.Forms.MenuItem

    Friend WithEvents mnuFileControl As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileControlPWM As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileControlTSTAT As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileControlEmulator As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsControlPWM As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsControlTstat As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsControlVirtualDevBox As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsViewDiagnosticReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsControlEVRALIXSpa As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgmImport2P3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgmBatchImport2P3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgmSaveLegacy2P3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsDTBUpload As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread. Its handler can therefore touch controls
    ''' directly, but a long handler will stall the window.
    ''' </summary>
    Friend WithEvents tmrUpload As System.Windows.Forms.Timer
    Friend WithEvents mnuToolsControlDiscX13 As System.Windows.Forms.MenuItem

    Friend WithEvents mnu_Serial As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_FileAppPgmSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileAppPgmBatchImportX13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileApp2P3 As System.Windows.Forms.MenuItem

#End Region

#Region " Window Messages "

    ''' <summary>
    ''' Runs for every message sent to the form. Device-change broadcasts are inspected first, and
    ''' then all messages, including those inspected, go on to the base procedure.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        Try
            ' AndAlso makes sure LParam is only read as a DEV_BROADCAST_HDR when the message is
            ' WM_DEVICECHANGE. For other messages LParam carries unrelated data, and reading a
            ' header from it could fault.
            If m.Msg = WM_DEVICECHANGE AndAlso CType(System.Runtime.InteropServices.Marshal.PtrToStructure(m.LParam, GetType(DEV_BROADCAST_HDR)), DEV_BROADCAST_HDR).dbch_devicetype = DBT_DEVTYP_SERIAL Then
                If SettingsWindow IsNot Nothing Then
                End If
            End If
        Catch ex As Exception
            ' Any exception thrown while reading or testing the header lands here. In that case
            ' the message is not rethrown; instead ComPorts is called with True.
            ECM_ComPort_IO_Lib.CommManager.ComPorts(True)
        End Try

        ' This call sits outside the Try block, so it runs whether or not the header read failed.
        ' Without it, the form would stop doing default message processing such as painting,
        ' sizing and closing.
        MyBase.WndProc(m)

    End Sub

#End Region

End Class
