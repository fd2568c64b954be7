' Builds and starts the main window: it registers global exception handlers, checks the installed
' .NET Framework, validates the runtime license, expiry date and hardware activation key, then
' configures logging, compiler options, default data folders, motor product types and the
' distributor upload timer. The constructor runs these steps in a fixed order, and a failed
' license or activation check ends the process with End before any later step runs. The shared
' form reference MainForm is set once startup completes and cleared again in Dispose, which also
' stops the motor.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports acControls.services
Imports CrystalDecisions.CrystalReports.Engine
Imports ECM_Objects.Globals
Imports ECM_Toolbox_Application
Imports ECM_Logger
Imports ExceptionMessageBoxLibrary

Imports Microsoft.Win32
Imports ECM_Objects

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region " Menu "

    '#################################################################################################################################
    ' ############################################### Methoden für das Hauptfenster #################################################
    '#################################################################################################################################

    ''' <summary>
    ''' Checks the installed .NET Framework version and shows a dialog if it is older than 3.5 SP1
    ''' </summary>
    Private Sub DetectSP1()
        ' Reads the framework versions under the NDP registry key; the last subkey name is treated
        ' as the installed version.
        Dim ndpKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP")
        Dim subKeyNames As String() = ndpKey.GetSubKeyNames()
        ' Drops the first character of the subkey name and parses the rest with the invariant
        ' culture, so a name such as "v3.5" becomes 3.5 whatever the user's decimal separator.
        Dim frameworkVersion As Double = Convert.ToDouble(subKeyNames(subKeyNames.Length - 1).Remove(0, 1), CultureInfo.InvariantCulture)
        Dim versionKey As RegistryKey = ndpKey.OpenSubKey(subKeyNames(subKeyNames.Length - 1))
        ' A missing SP value defaults to 0, so a version with no service pack entry counts as SP0.
        Dim servicePack As Integer = Convert.ToInt32(versionKey.GetValue("SP", 0))
        versionKey.Close()
        ndpKey.Close()
        ' Example: 3.5 with SP 0 shows the dialog, 3.5 with SP 1 does not, and anything below 3.5
        ' always shows it; the dialog is only a warning and startup continues afterwards.
        If (frameworkVersion = 3.5 AndAlso servicePack < 1) OrElse frameworkVersion < 3.5 Then
            Dim incorrectFrameworkDialog As New dlgIncorrectFramework With {.StartPosition = FormStartPosition.CenterScreen}
            incorrectFrameworkDialog.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Handles unhandled exceptions on the Windows Forms UI thread by showing the message together
    ''' with the full exception.
    ''' </summary>
    Private Shared Sub Application_ThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        ExceptionMessageBox(Of ExceptionMessageBoxView).Show(e.Exception.Message, e.Exception)
    End Sub

    ''' <summary>
    ''' Handles unhandled exceptions from any thread of the domain; ExceptionObject is typed as
    ''' Object, so it is cast to Exception before display.
    ''' </summary>
    Private Shared Sub CurrentDomain_UnhandledException(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
        ExceptionMessageBox(Of ExceptionMessageBoxView).Show(DirectCast(e.ExceptionObject, Exception).Message, DirectCast(e.ExceptionObject, Exception))
    End Sub
#End Region

#Region " Methoden für das Hauptfenster und Untermenüs "
    '#################################################################################################################################
    ' ############################################### Methoden für das Hauptfenster #################################################
    '#################################################################################################################################

    ''' <summary>
    ''' Initializes a new instance of the <see cref="frmMain"></see> class
    ''' </summary>
    ''' <remarks>Initializes all components inside this object and checks the license</remarks>
    Public Sub New()
        ' Registered before anything else so that exceptions thrown during the rest of startup are
        ' reported through the exception dialogs.
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomain_UnhandledException
        AddHandler Application.ThreadException, AddressOf Application_ThreadException

        log.Info("Toolbox startup (version " & ECM_Objects.Globals.GetApplicationVersion.ToString(4) & ")", True)
        ' The splash screen is visible only while the designer builds the controls.
        ToolboxSplashScreen.Visible = True
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich
        InitializeComponent()
        ToolboxSplashScreen.Visible = False
        ' Runs the framework check after the form's components exist and before the form is shown.
        DetectSP1()
        ' Add any initialization after the InitializeComponent() call.

        Me.Show()

        ' Creates the application object whose License drives every check below; each failing
        ' check shows the nag form and then End terminates the process.
        App = New ECMApplication()
        If App.LicenseFileNotFound Then
            CType(New frmLicenseNag() With {.Message = "Runtime License Not Found. A license file is required to use this tool."}, Form).ShowDialog()
            End
        ElseIf Not App.UsageAllowed() Then
            CType(New frmLicenseNag() With {.Message = "Exceeded Allowed Usage of this software. License Renewal is required. Software will close."}, Form).ShowDialog()
            End
        End If

        ' Whole days from today to the expiry date, e.g. an expiry five days ahead gives 5.
        Dim daysLeft As Long = DateDiff(DateInterval.Day, Now.Date, App.License.ExpirationDate)
        ' The branches are checked in order, so the expired case wins first, then 0 days (expires
        ' today), then 1 to 10 days with an exclamation alert, then 11 to 30 days with an
        ' information warning; nothing is shown when expiry is not enforced.
        If App.License.EnforceExpirationDate AndAlso App.Expired Then
            CType(New frmLicenseNag() With {.Message = "Your license to use this application has expired." & vbCrLf & vbCrLf & "Please contact your ZalroLia representative for a new license file with a later expiration date."}, Form).ShowDialog()
            End
        ElseIf App.License.EnforceExpirationDate AndAlso daysLeft = 0 Then
            MessageBox.Show("Your license to use this application will expire today." & vbCrLf & vbCrLf & "Please contact your ZalroLia representative for a new license file with a later expiration date.", "License Expiration Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf App.License.EnforceExpirationDate AndAlso daysLeft <= 10 Then
            MessageBox.Show("Your license to use this application will expire in " & daysLeft & " day(s)." & vbCrLf & vbCrLf & "Please contact your ZalroLia representative for a new license file with a later expiration date.", "License Expiration Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf App.License.EnforceExpirationDate AndAlso daysLeft <= 30 Then
            MessageBox.Show("Your license to use this application will expire in " & daysLeft & " days." & vbCrLf & vbCrLf & "Please contact your ZalroLia representative for a new license file with a later expiration date.", "License Expiration Warning", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' License options are set up before the hardware activation check, which reads the Valid_
        ' flags passed to the dialog below.
        InitializeLicenseOptions()

        ' Repeats until a stored activation key passes VerifyHWLicense; each pass offers a new
        ' dialog, and the loop runs again after OK so the saved key is re-verified.
        While Not VerifyHWLicense()
            Dim activationDialog As New dlgActKey
            Me.Cursor = Cursors.WaitCursor
            ' Fills the dialog with the license number computed for this machine and the key
            ' currently stored for the user.
            activationDialog.txtLicenseNumber.Text = CalcLicenseNumber()
            activationDialog.txtActKey.Text = GetUsersActivationKey()
            activationDialog.UserHasZALVOLORLicense = App.License.InternalUse
            activationDialog.Valid_3_0 = Valid_3_0
            activationDialog.Valid_MPT_35 = Valid_MPT_35
            activationDialog.Valid_59 = Valid_59_H
            activationDialog.Valid_5_0 = Valid_5_0
            activationDialog.Valid_DEC_Star = Valid_DEC_Star
            activationDialog.Valid_CR59_ICE = Valid_CR59_ICE
            activationDialog.Valid_CR59_Lorrovex = Valid_CR59_Lorrovex
            activationDialog.Valid_CR142_Lorrovex = Valid_CR142_Lorrovex
            activationDialog.Valid_CR142_ICE = Valid_CR142_ICE
            activationDialog.Valid_X13 = Valid_X13
            activationDialog.Valid_Xterior = Valid_Xterior
            activationDialog.Valid_SpaECM = Valid_WD
            activationDialog.Valid_FENVOVEL = Valid_FENVOVEL
            activationDialog.Valid_Endura = Valid_Endura
            activationDialog.Valid_Endura_Pro = Valid_Endura_Pro
            activationDialog.Valid_MPT_28 = Valid_MPT_28
            activationDialog.Valid_MPT_29 = Valid_MPT_29
            activationDialog.Valid_SyMAX_i56 = Valid_SyMAX_i56
            Me.Cursor = Cursors.Default
            ' A stored key that is non-empty has just failed verification, so the user is told it
            ' is invalid before the dialog opens.
            If activationDialog.txtActKey.Text <> "" Then
                MessageBox.Show("The Activation Key you entered is invalid." & vbCrLf & "Please verify that you are entering the correct Activation Key.", "Invalid Activation Key")
            End If
            activationDialog.ShowDialog(Me)
            ' Cancel ends the process; any result other than Cancel or OK simply repeats the outer
            ' loop.
            If activationDialog.DialogResult = DialogResult.Cancel Then
                End
                Exit Sub
            End If
            If activationDialog.DialogResult = DialogResult.OK Then
                Do
                    activationDialog.txtActKey.Text = activationDialog.txtActKey.Text.Trim()
                    ' Keys shorter than 44 characters after trimming reopen the dialog until the
                    ' user enters a long enough key or cancels.
                    If activationDialog.txtActKey.Text.Length >= 44 Then
                        Exit Do
                    End If
                    MessageBox.Show("The Activation Key entered does not meet the minimum length requirements." & System.Environment.NewLine & System.Environment.NewLine & "Please make sure the Activation Key is entered in its entirety.", "Invalid Activation Key", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    activationDialog.ShowDialog(Me)
                    If activationDialog.DialogResult = DialogResult.Cancel Then
                        End
                        Exit Sub
                    End If
                Loop
                ' Only the first 44 characters are saved, e.g. a 50-character entry keeps
                ' characters 0 to 43.
                SaveUsersActivationKey(activationDialog.txtActKey.Text.Substring(0, 44))
            End If
        End While

        ' Internal-use licenses and the LAB customer ID get the I/O log window as an MDI child,
        ' and App.LogControl ends up as that window's text box.
        If App.License.InternalUse Or App.License.CustomerID = "LAB" Then
            App.LogControl = New ComPortLogControl.ComPortLogControl()
            App.LogControl = IOLog.txtLog
            IOLog.MdiParent = Me
        End If

        ' Customer names and access rights are handed to the model file compiler before features
        ' are loaded.
        ECM_ModelFileCompiler.Customer = App.CustomerName
        ECM_ModelFileCompiler.AlternativeNames = App.AlternativeCustomerNames
        SetSchemaVersions()
        ECM_ModelFileCompiler.ForeignProgramAllowed = App.CanAccessForeignPrograms
        ECM_ModelFileCompiler.ZALVOLORUser = App.ForInternalUse
        LoadFeatures()

        ' The Logs folder is set up on every start; each empty path setting below gets a default
        ' folder from InitFolder or the documents path.
        ECM_Objects.Globals.InitFolder("Logs")
        If Settings.DATA_FILE_PATH = "" Then
            Settings.DATA_FILE_PATH = ECM_Objects.Globals.InitFolder(ApplicationFolderName)
        End If
        If Settings.DATA_RECOVERY_PATH = "" Then
            Settings.DATA_RECOVERY_PATH = ECM_Objects.Globals.InitFolder(ApplicationFolderName)
        End If
        If Settings.DATA_DISTRIBUTOR_FILE_PATH = "" Then
            Settings.DATA_DISTRIBUTOR_FILE_PATH = ECM_Objects.Globals.InitFolder(ApplicationFolderName)
        End If
        If Settings.LABEL_INFO_FILE_PATH = "" Then
            Settings.LABEL_INFO_FILE_PATH = ECM_Objects.Globals.DocumentPath
        End If
        If Settings.AIRFLOW_DATA_FILE_PATH = "" Then
            Settings.AIRFLOW_DATA_FILE_PATH = ECM_Objects.Globals.InitFolder(AirflowSessionsFolderName)
        End If
        If Settings.AIRFLOW_CUSTOM_HELP_DATA_FILE_PATH = "" Then
            Settings.AIRFLOW_CUSTOM_HELP_DATA_FILE_PATH = ECM_Objects.Globals.DocumentPath
        End If
        If Settings.MACRO_DATA_FILE_PATH = "" Then
            Settings.MACRO_DATA_FILE_PATH = ECM_Objects.Globals.InitFolder(GroupsAndMacrosFolderName)
        End If
        ' An empty printer setting opens the settings dialog right away so the user configures it
        ' on first start.
        If Settings.PRINTER = "" Then
            Me.Show()
            mnuOptionsSettings_Click(Me, New EventArgs())
        End If

        ' Exposes this form to other code through the shared MainForm reference; Dispose clears
        ' it.
        MainForm = Me

        ' Load Motor Product Types
        _allMPTs = New MotorProductTypes
        ' Loads the motor product type list from the XML file.
        _allMPTs.Load("MotorTypeList.xml")

        ' The setting is lowercased and converted to Boolean, so "true" enables the automatic
        ' distributor upload.
        If Settings.DISTRIBUTOR_SYNC_AUTO.ToString.ToLower() Then
            Select Case Settings.DISTRIBUTOR_SYNC_AUTO_FREQ.ToString.ToLower()
                Case "1 minute"
                    tmrUpload.Interval = MILLISECONDS_PER_MINUTE
                Case "2 hours"
                    ' The interval is derived from a day, e.g. a twelfth of a day is two hours;
                    ' unknown frequency strings fall back to 24 hours.
                    tmrUpload.Interval = MILLISECONDS_PER_DAY / 12
                Case "4 hours"
                    tmrUpload.Interval = MILLISECONDS_PER_DAY / 6
                Case "8 hours"
                    tmrUpload.Interval = MILLISECONDS_PER_DAY / 3
                Case "12 hours"
                    tmrUpload.Interval = MILLISECONDS_PER_DAY / 2
                Case "24 hours"
                    tmrUpload.Interval = MILLISECONDS_PER_DAY
                Case Else
                    tmrUpload.Interval = MILLISECONDS_PER_DAY
            End Select
            tmrUpload.Start()
        Else
            ' With automatic sync off, a timer that is already running is stopped.
            If tmrUpload.Enabled Then
                tmrUpload.Stop()
            End If
        End If

        ' Shows the application selection dialog unless the user turned it off.
        If Settings.DO_NOT_SHOW_APP_SELECTION = False Then
            Dim EventArguments As New EventArgs
            mnuOptionsSelectApp_Click(Me, EventArguments)
        End If

        ' Only one warning is shown: a combined one when both folders are missing, otherwise the
        ' one for the missing folder.
        If Directory.Exists(Settings.DATA_FILE_PATH) = False And Directory.Exists(Settings.DATA_RECOVERY_PATH) = False Then
            MessageBox.Show("The Apps/Programs and Recovery File paths configured via Settings do not exist. Please navigate to Options -> Settings on the menu to configure the Apps/Programs and Recovery File paths. " & System.Environment.NewLine & System.Environment.NewLine &
                            "Invalid paths lead to problems when trying to save a newly created application file or write data to a motor.", "Folder Does not Exist", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf Directory.Exists(Settings.DATA_FILE_PATH) = False Then
            MessageBox.Show("The Apps/Programs folder configured via Settings does not exist. Please navigate to Options -> Settings on the menu to configure the Apps/Programs folder. " & System.Environment.NewLine & System.Environment.NewLine &
                            "An invalid path leads to problems when trying to save a newly created application file.", "Folder Does not Exist", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf Directory.Exists(Settings.DATA_RECOVERY_PATH) = False Then
            MessageBox.Show("The Recovery File path configured via Settings does not exist. Please navigate to Options -> Settings on the menu to configure the Recovery File folder. " & System.Environment.NewLine & System.Environment.NewLine &
                            "An invalid path leads to problems when trying to write data to a motor.", "Folder Does not Exist", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Releases the resources used by the System.Windows.Forms.Form
    ''' </summary>
    ''' <param name="disposing"><c>True</c> if managed and unmanaged resources should be released, <c>False</c> if only unmanaged resources should be released.</param>
    ''' <remarks>Overrides Sub <seealso cref="Dispose(ByVal disposing As Boolean)"></seealso></remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Dispose() vom Formular überschreiben, um die 
        ' Komponentenliste zu bereinigen.
        If disposing Then
            ' Designer components are released only when disposing from managed code.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The motor is stopped and the shared form reference cleared on both dispose paths, before
        ' the base form is disposed.
        StopMotor()
        MainForm = Nothing
        MyBase.Dispose(disposing)
    End Sub


#End Region

End Class
