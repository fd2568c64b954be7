' Runs the File menu commands for airflow sessions and application programs in the MDI main form.
' The airflow commands create or open a session, show it in a maximized frmAirflowCalc child that
' gets its feature flags from App, save the active session, or mail a saved session file. The
' application-program commands create an application with one model, open a program chosen in a
' filter dialog through OpenProgram, save the active editor's model through ECM_ModelFileCompiler,
' and copy an application under a new name. ProductType picks between the WPF editor and the
' WinForms editor. ECM_ModelFileCompiler.MotorProductType is set before an editor receives its
' application.
Imports ECM_Email
Imports WPF_Controls
Imports ECM_Objects
Imports ECM_Objects.UserMemory

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Menu/Toolbar Control "
	''' <summary>
	''' Builds a blank session holding a single pre-airflow step and default session info, then
	''' shows it in a new maximized MDI child. The App permission flags are copied one by one onto
	''' the child before it sees the session.
	''' </summary>
	Private Sub mnuFileAirflowNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileAirflowNew.Click
		Dim frmChildForm As frmAirflowCalc
		Dim childLocation As Point
        Dim objNewSession As ECM_Objects.ZALVOLOR.Airflow.Session
        Dim objNewSessionStep As ECM_Objects.ZALVOLOR.Airflow.SessionStep

        ' The notice is informational only; the session is still created whether or not the flag
        ' is set.
        If App.AllowHighSpeed_5_0 Then
            MsgBox("Constant CFM is not applicable for Backwards Inclined systems." & vbCrLf & "Constant CFM for Forward Curve systems only.", MsgBoxStyle.Information, "Eon High Speed - Information")
        End If

        objNewSession = New ECM_Objects.ZALVOLOR.Airflow.Session

        ' Create a new airflow blank session
		frmChildForm = New frmAirflowCalc() With { _
			.AllowAirflowFunctions_3_0 = App.AllowAirflowFunctions_3_0, _
			.AllowAirflowFunctions_5_0 = App.AllowAirflowFunctions_5_0, _
			.AllowCCFM2_5_0 = App.AllowCCFM2_5_0, _
			.AllowCCFM2_DECStar = App.AllowCCFM2_DEC_Star, _
		    .AllowAirflowFunctions_59 = App.AllowAirflowFunctions_59_H, _
            .AllowAirflowFunctions_CR59_ICE = App.AllowAirflowFunctions_CR59_ICE, _
            .AllowAirflowFunctions_FENVOVEL = App.AllowAirflowFunctions_FENVOVEL, _
            .AllowAirflowFunctions_42fr = App.AllowAirflowFunctions_42fr, _
            .AllowAirflowFunctions_DEC_Star = App.AllowAirflowFunctions_DEC_Star, _
            .AllowAirflowFunctions_DEC_Star_EVRALIX = App.AllowAirflowFunctions_DEC_Star_EVRALIX, _
            .AllowAirflowFunctions_SyMAX_i56 = App.AllowAirflowFunctions_SyMAX_i56, _
            .AllowAirflowFunctions_EON_Plus = App.AllowAirflowFunctions_EON_Plus, _
            .AllowAirflowFunctions_EON_C = App.AllowAirflowFunctions_EON_C, _
            .AllowAirflowFunctions_MPT_29 = App.AllowAirflowFunctions_MPT_29 _
        }

        ' Create a new airflow session pre-step.  The user will define the
        ' flow rates and external static pressures at the current motor speed.
        objNewSessionStep = New ECM_Objects.ZALVOLOR.Airflow.SessionStep()
        ' The pre-step is added first and its mode is then set through CurrentSessionStep, not
        ' through objNewSessionStep.
        objNewSessionStep.Name = "Pre-Airflow Mode"
		objNewSession.SessionSteps.Add(objNewSessionStep)
		objNewSession.CurrentSessionStep.OperatingMode = ECM_Objects.ZALVOLOR.Airflow.SessionStep.OperatingModeOptions.PreAirflowMode
		objNewSession.Info.DirectionOfRotation = ECM_Objects.ZALVOLOR.Airflow.SessionInfo.DirectionOfRotationOptions.CW
		' CutbackSpeed is held as text, so the default is the string "1300", not a number.
		objNewSession.Info.CutbackSpeed = "1300"
		objNewSession.Info.CutbackSlope = ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.L

		With frmChildForm
			.MdiParent = Me
			.WindowState = FormWindowState.Maximized
			.Session = objNewSession
			' The location is computed before Show and assigned after it, so the shown form ends
			' up at that point.
			childLocation = GetNewChildLocation()
			frmChildForm.Show()
			frmChildForm.Location = childLocation
		End With

	End Sub
	''' <summary>
	''' Shows the session-open dialog and, only on OK, builds a child with the same flags as a new
	''' session plus the session the dialog returns. On Cancel no form is created.
	''' </summary>
	Private Sub mnuFileAirflowOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileAirflowOpen.Click
		Dim dlgFileOpenAF As dlgFileOpenAFSession
		Dim frmChildForm As frmAirflowCalc
		Dim childLocation As Point

		' The wait cursor covers the dialog and the child creation; it is restored below once the
		' dialog is disposed.
		Cursor = Cursors.WaitCursor

        dlgFileOpenAF = New dlgFileOpenAFSession
        If dlgFileOpenAF.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            childLocation = GetNewChildLocation()
            frmChildForm = New frmAirflowCalc() With { _
                 .AllowAirflowFunctions_3_0 = App.AllowAirflowFunctions_3_0, _
                 .AllowAirflowFunctions_5_0 = App.AllowAirflowFunctions_5_0, _
                 .AllowCCFM2_5_0 = App.AllowCCFM2_5_0, _
                 .AllowCCFM2_DECStar = App.AllowCCFM2_DEC_Star, _
                 .AllowAirflowFunctions_59 = App.AllowAirflowFunctions_59_H, _
                 .AllowAirflowFunctions_CR59_ICE = App.AllowAirflowFunctions_CR59_ICE, _
                 .AllowAirflowFunctions_42fr = App.AllowAirflowFunctions_42fr, _
                 .AllowAirflowFunctions_FENVOVEL = App.AllowAirflowFunctions_FENVOVEL, _
                 .AllowAirflowFunctions_DEC_Star = App.AllowAirflowFunctions_DEC_Star, _
                 .AllowAirflowFunctions_DEC_Star_EVRALIX = App.AllowAirflowFunctions_DEC_Star_EVRALIX, _
                 .AllowAirflowFunctions_SyMAX_i56 = App.AllowAirflowFunctions_SyMAX_i56, _
                 .AllowAirflowFunctions_EON_Plus = App.AllowAirflowFunctions_EON_Plus, _
                 .AllowAirflowFunctions_EON_C = App.AllowAirflowFunctions_EON_C, _
                 .AllowAirflowFunctions_MPT_29 = App.AllowAirflowFunctions_MPT_29, _
                 .MdiParent = Me, _
                 .WindowState = FormWindowState.Maximized, _
                 .Session = dlgFileOpenAF.Session _
            }
            frmChildForm.Show()
            frmChildForm.Location = childLocation
        End If

		dlgFileOpenAF.Dispose()
		Cursor = Cursors.Default

	End Sub
	''' <summary>
	''' Only an active MDI child of type frmAirflowCalc is saved, into the airflow data folder. With
	''' any other active child nothing happens and no message is shown.
	''' </summary>
	Private Sub mnuFileAirflowSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileAirflowSave.Click
		Dim frmChildForm As frmAirflowCalc

		Cursor = Cursors.WaitCursor

		frmChildForm = TryCast(ActiveMdiChild, frmAirflowCalc)
		If Not IsNothing(frmChildForm) Then frmChildForm.Save(Settings.AIRFLOW_DATA_FILE_PATH)

		Cursor = Cursors.Default

	End Sub
	''' <summary>
	''' Gets a recipient address, lets the user pick a session file in the airflow folder, and opens
	''' a MAPI message with that file attached. Any exception, including one from the address
	''' lookup, goes to the fallback message, which tells the user to send the file by hand.
	''' </summary>
	Private Sub mnuFileAirflowMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileAirflowMail.Click
		Dim dlgFileOpenFile As New OpenFileDialog()
		Dim fileOK As Boolean = True
		Dim email As String = ""

        Try
            email = DetermineEMailAddress()

            dlgFileOpenFile.InitialDirectory = Settings.AIRFLOW_DATA_FILE_PATH
            dlgFileOpenFile.Filter = "Airflow Session Files (*.ECM_AFSession) | *.ECM_AFSession"

            If dlgFileOpenFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' An open session blocks the mail when its Info.Name equals the picked file's base
                ' name. For example, picking Unit7.ECM_AFSession is refused while a session named
                ' Unit7 is open. The loop does not stop early; fileOK can only turn False.
                For Each frm As Form In Me.MdiChildren
                    If TypeOf frm Is frmAirflowCalc AndAlso CType(frm, frmAirflowCalc).Session.Info.Name = IO.Path.GetFileNameWithoutExtension(dlgFileOpenFile.FileName) Then
                        fileOK = False
                    End If
                Next

                If fileOK = False Then
                    MessageBox.Show("You selected airflow session " & IO.Path.GetFileName(dlgFileOpenFile.FileName) & ", but you have that session file open." & vbCrLf & vbCrLf & "Please close the session file and try again.", "Email Send Error", MessageBoxButtons.OK)
                Else
                    Dim message As New MapiMailMessage("Attachment: " & IO.Path.GetFileName(dlgFileOpenFile.FileName), "Please see attachment.")
                    message.Files.Add(dlgFileOpenFile.FileName)
                    message.Recipients.Add(email)
                    message.ShowDialog()
                End If
            End If
        Catch ex As Exception
            ' The text includes whatever address and file name were obtained before the failure,
            ' followed by the full exception text.
            MessageBox.Show("Unable to send email from this workstation.  Sorry, but you must use your normal email program to send this message manually." & vbCrLf & vbCrLf & "Please address it to " & email & vbCrLf & vbCrLf & "Remember to attach the Airflow Session file to the message.  You'll find that file at " & dlgFileOpenFile.FileName & "." & vbCrLf & vbCrLf & "Error Details Follow:" & ex.ToString, "Email Attempt Failed", MessageBoxButtons.OK)
        Finally
            ' The Finally block disposes the file dialog on every path, including the error path.
            dlgFileOpenFile.Dispose()
        End Try
	End Sub
	''' <summary>
	''' Creates an application and its first program. The first dialog supplies the names, notes and
	''' filter. The target file must not exist yet, then the model dialog supplies part numbers and
	''' notes. ProductType then decides which editor is opened.
	''' </summary>
	Private Sub mnuFileAppPgmNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileAppPgmNew.Click
		Dim dlgNewAppPgmDialog As dlgNewAppPgm
		Dim dlgModelEdit As dlgMdlEdit
		Dim ecmApp As ECM_Application
		Dim frmChildForm As frmEditor
        Dim frmChildFormWPF As frmWPFEditor
		Dim mdl As ECM_Model
        Dim mdlWPF As ECM_Model

		Cursor = Cursors.WaitCursor

		dlgNewAppPgmDialog = New dlgNewAppPgm
		' LoadMPTs is called before ShowDialog so the dialog's lists are filled when it appears.
		dlgNewAppPgmDialog.LoadMPTs()

		If dlgNewAppPgmDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ecmApp = New ECM_Application("")
            ecmApp.Info.AppName = dlgNewAppPgmDialog.AppName
            ecmApp.Info.Notes = dlgNewAppPgmDialog.AppNotes
            ecmApp.Info.PlantFilter = dlgNewAppPgmDialog.Filter
            ' The file spec is DATA_FILE_PATH joined with AppName plus the application extension.
            ' For example, the name Fan1 gives DATA_FILE_PATH\Fan1.<AppFileType>.
            ecmApp.Info.FileSpec = IO.Path.Combine(Settings.DATA_FILE_PATH, ecmApp.Info.AppName & "." & ECM_Application.AppFileType)

            ' The check runs before the model dialog, so an existing application file is never
            ' reused. This path restores the cursor and disposes the first dialog itself, because
            ' Exit Sub skips the cleanup at the end.
            If New IO.FileInfo(ecmApp.Info.FileSpec).Exists = True Then
                Cursor = Cursors.Default
                MsgBox("An application by that name already exists.  Application creation aborted.", , "File New Error")
                dlgNewAppPgmDialog.Dispose()
                Exit Sub
            End If

            dlgModelEdit = New dlgMdlEdit
            ' The program name and status are filled in and locked, so the dialog shows the same
            ' values that are assigned to the model below.
            dlgModelEdit.txtMtrPgmName.Text = dlgNewAppPgmDialog.PgmName
            dlgModelEdit.txtMtrPgmName.Enabled = False
            dlgModelEdit.cboPubStatus.Text = "Current"
            dlgModelEdit.cboPubStatus.Enabled = False

            If dlgModelEdit.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' ProductType is a form member; the copy command sets it as well, so it holds the
                ' type of the last command that set it.
                ProductType = dlgNewAppPgmDialog.SelectedProductType

                ' Leapfrog, BigFrog20 and X13 use the WPF editor; every other product type uses
                ' the WinForms editor. Both branches fill the model the same way; only the WPF
                ' branch wires up copy and paste.
                If ProductType = ProductTypes.Leapfrog OrElse ProductType = ProductTypes.BigFrog20 OrElse ProductType = ProductTypes.X13 Then
                    ' Create a new WPF Editor
                    frmChildFormWPF = New frmWPFEditor(ProductType)
                    ' The editor creates the model for the product type. The same object is filled
                    ' from the dialogs and added to ecmApp, so the editor and the application
                    ' share it.
                    mdlWPF = frmChildFormWPF.Model
                    mdlWPF.MdlName = dlgNewAppPgmDialog.PgmName
                    mdlWPF.PublicationStatus = ECM_Model.PubState.Current
                    mdlWPF.OEMPartNumber = dlgModelEdit.txtOEMPrtNbr.Text
                    mdlWPF.RPartNumber = dlgModelEdit.txtRPNbr.Text
                    mdlWPF.Notes = dlgModelEdit.txtNotes.Text
                    ecmApp.Models.Add(mdlWPF)
                    frmChildFormWPF.MdiParent = Me
                    ' The shared compiler product type is set before the editor receives the
                    ' application. CStr of the enum yields its numeric value as text, the same
                    ' form the copy command converts back with CType.
                    ECM_ModelFileCompiler.MotorProductType = CStr(ProductType)
                    frmChildFormWPF.ECMApplication = ecmApp
                    frmChildFormWPF.BlankMap = True
                    frmChildFormWPF.WindowState = FormWindowState.Maximized
                    AddHandler frmChildFormWPF.CopyEvent, AddressOf WPFCopy
                    AddHandler frmChildFormWPF.PasteEvent, AddressOf WPFPaste
                    ' CustomerID is set through the editor's ECMApplication, which is the ecmApp
                    ' built above.
                    frmChildFormWPF.ECMApplication.Info.CustomerID = App.License.CustomerID
                    frmChildFormWPF.Show()
                    frmChildFormWPF.WindowState = FormWindowState.Maximized
                Else
                    ' Create a new WinForms Editor
                    frmChildForm = New frmEditor(ProductType)
                    mdl = frmChildForm.Model
                    mdl.MdlName = dlgNewAppPgmDialog.PgmName
                    mdl.PublicationStatus = ECM_Model.PubState.Current
                    mdl.OEMPartNumber = dlgModelEdit.txtOEMPrtNbr.Text
                    mdl.RPartNumber = dlgModelEdit.txtRPNbr.Text
                    mdl.Notes = dlgModelEdit.txtNotes.Text
                    ecmApp.Models.Add(mdl)
                    frmChildForm.MdiParent = Me
                    ECM_ModelFileCompiler.MotorProductType = CStr(ProductType)
                    frmChildForm.ECMApplication = ecmApp
                    frmChildForm.BlankMap = True
                    frmChildForm.WindowState = FormWindowState.Maximized
                    frmChildForm.ECMApplication.Info.CustomerID = App.License.CustomerID
                    frmChildForm.Show()
                    frmChildForm.WindowState = FormWindowState.Maximized
                End If
            End If

            ' The model dialog is disposed whether or not it returned OK.
            dlgModelEdit.Dispose()
		End If

		dlgNewAppPgmDialog.Dispose()
		Cursor = Cursors.Default

	End Sub
	''' <summary>
	''' Stores the copied label definition in App.Clipboard. App.Clipboard is shared by every WPF
	''' editor whose CopyEvent and PasteEvent are wired here, so a paste in another editor receives
	''' this text. If App is Nothing, nothing is stored.
	''' </summary>
	Private Sub WPFCopy(ByVal Text As String)

		' Copy Selected Items to "Global" Clipboard
		If Not (App Is Nothing) Then
			App.Clipboard.LabelDefinition = Text
		End If

	End Sub
	''' <summary>
	''' The editor that raised PasteEvent passes itself in and gets back the text from the shared
	''' clipboard.
	''' </summary>
	Private Sub WPFPaste(ByVal sender As Ctl_Editor)

		If Not App Is Nothing Then
			sender.Paste(App.Clipboard.LabelDefinition)
		End If

	End Sub
	''' <summary>
	''' Sets up the application/program filter dialog with the App permissions and data paths. The
	''' status bar steps to 50, then 100, and is reset before the dialog appears. On confirmation
	''' the chosen file and model name go to OpenProgram. The wait cursor stays on during the dialog
	''' and the load.
	''' </summary>
	Private Sub mnuFileAppPgmOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileAppPgmOpen.Click

		' Open the application to work on
		Dim dlg As dlgAppPgmFilter

		' Use the wait cursor for a while.
		Cursor = Cursors.WaitCursor

		' Display progress in status bar.
		UpdateStatusBarProgress(50)

		' Initialize the Select Application and Program Dialog.
		dlg = New dlgAppPgmFilter()
		dlg.ValidPrograms_5_0 = Globals.App.AllowApplicationAndProgramFunctions_5_0
		dlg.ValidPrograms_MPT_35 = Globals.App.AllowApplicationAndProgramFunctions_MPT_35
		dlg.ValidPrograms_3_0 = Globals.App.AllowApplicationAndProgramFunctions_3_0
		dlg.ValidPrograms_59 = Globals.App.AllowApplicationAndProgramFunctions_59_H
		dlg.ValidPrograms_CR59_ICE = Globals.App.AllowApplicationAndProgramFunctions_CR59_ICE
		dlg.ValidPrograms_CR59_Lorrovex = Globals.App.AllowApplicationAndProgramFunctions_CR59_Lorrovex
        dlg.ValidPrograms_CR142_Lorrovex = Globals.App.AllowApplicationAndProgramFunctions_CR142_Lorrovex
        dlg.ValidPrograms_CR142_ICE = Globals.App.AllowApplicationAndProgramFunctions_CR142_ICE
        dlg.ValidPrograms_HERO = Globals.App.AllowApplicationAndProgramFunctions_HERO
        ' The X13 and Endura_Pro permissions are cross-linked: either one enables both program
        ' lists. For example, a licence with only Endura_Pro still lists X13 programs, which
        ' OpenProgram converts to Endura Pro models.
        dlg.ValidPrograms_X13 = Globals.App.AllowApplicationAndProgramFunctions_X13 OrElse Globals.App.AllowApplicationAndProgramFunctions_Endura_Pro
        ' The Xterior list is gated by the 142R permission.
        dlg.ValidPrograms_Xterior = Globals.App.AllowApplicationAndProgramFunctions_142R
		dlg.ValidPrograms_SpaECM = Globals.App.AllowApplicationAndProgramFunctions_SpaECM
		dlg.ValidPrograms_FENVOVEL = Globals.App.AllowApplicationAndProgramFunctions_FENVOVEL
		dlg.ValidPrograms_42fr = Globals.App.AllowApplicationAndProgramFunctions_42fr
		dlg.ValidPrograms_Leapfrog = Globals.App.AllowApplicationAndProgramFunctions_Leapfrog
        dlg.ValidPrograms_Endura = Globals.App.AllowApplicationAndProgramFunctions_Endura
        dlg.ValidPrograms_Endura_Pro = Globals.App.AllowApplicationAndProgramFunctions_Endura_Pro OrElse Globals.App.AllowApplicationAndProgramFunctions_X13
		dlg.ValidPrograms_MPT_28 = Globals.App.AllowApplicationAndProgramFunctions_MPT_28
		dlg.ValidPrograms_MPT_29 = Globals.App.AllowApplicationAndProgramFunctions_MPT_29
		dlg.ValidPrograms_DEC_Star = Globals.App.AllowApplicationAndProgramFunctions_DEC_Star
		dlg.ValidPrograms_SyMAX_i56 = Globals.App.AllowApplicationAndProgramFunctions_SyMAX_i56
		dlg.ValidPrograms_DEC_Star_EVRALIX = Globals.App.AllowApplicationAndProgramFunctions_DEC_Star_EVRALIX
		dlg.App = Globals.App
		dlg.DataFilePath = Globals.Settings.DATA_FILE_PATH
		dlg.UploadToProduction = Globals.Settings.UPLOAD_TO_PRODUCTION
		dlg.UploadFilePath = Globals.Settings.DATA_DISTRIBUTOR_FILE_PATH
		dlg.MotorTypeDictionary = Globals.MainForm.MotorTypeDictionary
		dlg.IsOpenDialog = True

		UpdateStatusBarProgress(100)
		ResetStatusBarProgress()

		If dlg.ShowDialogFromWinFormHost(Me) Then

			OpenProgram(dlg.FilePath, dlg.ModelName)

        End If

		' Cleanup
		Cursor = Cursors.Default

	End Sub
	''' <summary>Opens the program of the application file chosen in File ▸ Open (kept apart from the WPF dialog).</summary>
	Private Sub OpenProgram(ByVal filePath As String, ByVal modelName As String)
		' Loads the application file, takes the first model whose name matches, and remaps its
		' OpMode text to EE.OpMode flags while GUID auto-update is switched off. It converts X13
		' models to Endura Pro, opens the model in an editor, then restores the GUID setting. If
		' no model matches, nothing opens and no message is shown.
		Dim app As ECM_Application
		Dim model As ECM_Model = Nothing
		Dim UpdateGuid As Boolean = True

			' Open the application to work with.
			app = New ECM_Application("")
			app.Load(filePath, "")

			' Find the model to work with.
			For Each tempModel As ECM_Model In app.Models
				' Matching uses the exact model name, and the first match wins when names repeat.
				If tempModel.MdlName = modelName Then
					model = tempModel
					Exit For
				End If
			Next

			' Is there a model to work with?
			If Not model Is Nothing Then

				' Yes.  Get Auto Update Guid setting.
				UpdateGuid = model.EE.GUIDAutoUpdateAllowed

				' Turn off Guid Uypdate.  Since we are opening the file,
				' nothing has programatically changed.
				model.EE.GUIDAutoUpdateAllowed = False

                ' Product type 21 skips the remap entirely; the WPF save path also treats 21
                ' specially. For other types the result depends on both the OpMode text and
                ' EE.MotorProductType.
                If model.MotorProductType <> 21 Then
                    ' Map the current MMAP value to the new dictionary
                    Select Case model.OpMode
                        ' Types 0 and 24 get the H_T_ flag combined with the heat/cool flag. Every
                        ' other type gets the heat/cool flag alone.
                        Case "PWM"
                            If model.EE.MotorProductType = 0 Then
                                model.EE.OpMode = vbPWM_H_T_ _
                                                  Or vbPWM_Heat_Cool_Program
                            ElseIf model.EE.MotorProductType = 24 Then
                                model.EE.OpMode = vbPWM_H_T_ _
                                                  Or vbPWM_Heat_Cool_Program
                            Else
                                model.EE.OpMode = vbPWM_Heat_Cool_Program
                            End If
                        ' Only types 0 and 24 are changed here; any other type keeps the EE.OpMode
                        ' it was loaded with.
                        Case "PWM_5P0"
                            If model.EE.MotorProductType = 0 Then
                                model.EE.OpMode = vbPWM_H_T_ _
                                                  Or vbPWM_Heat_Cool_Program
                            ElseIf model.EE.MotorProductType = 24 Then
                                model.EE.OpMode = vbPWM_H_T_ _
                                                  Or vbPWM_Heat_Cool_Program
                            End If
                        ' Types 0, 24, 2, 10 and 14 get the thermostat flag combined with
                        ' heat/cool; any other type keeps its loaded EE.OpMode.
                        Case "AUTOSWITCH"
                            Select Case model.EE.MotorProductType
                                Case 0
                                    model.EE.OpMode = vbTstat _
                                                      Or vbPWM_Heat_Cool_Program
                                Case 24
                                    model.EE.OpMode = vbTstat _
                                                      Or vbPWM_Heat_Cool_Program
                                Case 2
                                    model.EE.OpMode = vbTstat _
                                                      Or vbPWM_Heat_Cool_Program
                                Case 10
                                    model.EE.OpMode = vbTstat _
                                                      Or vbPWM_Heat_Cool_Program
                                Case 14
                                    model.EE.OpMode = vbTstat _
                                                      Or vbPWM_Heat_Cool_Program
                            End Select
                        Case "TSTAT"
                            model.EE.OpMode = vbPWM_PSC_HC_Program
                        Case "AUTOSWITCH_PWM_EVRALIX"
                            model.EE.OpMode = vbPWM_Cool_Only
                        ' Only types 0 and 24 are set to the no-run program; other types are left
                        ' unchanged.
                        Case "NORUN"
                            If model.EE.MotorProductType = 0 Then
                                model.EE.OpMode = vbNoRun_Program
                            ElseIf model.EE.MotorProductType = 24 Then
                                model.EE.OpMode = vbNoRun_Program
                            End If
                        Case "PWM_0_10V"
                            model.EE.OpMode = vbPWM_0_10V
                        Case "PWM_4_20mA"
                            model.EE.OpMode = vbPWM_4_20mA
                        Case "SERIAL"
                            model.EE.OpMode = vbSerialCommand
                        ' Any OpMode text not listed above falls back to the heat/cool program
                        ' flag.
                        Case Else
                            model.EE.OpMode = vbPWM_Heat_Cool_Program
                    End Select
                End If

                ' The check compares exact runtime types, so classes derived from these two are
                ' not converted. After the assignment, the local model refers to the new Endura
                ' Pro object, and that object is the one opened and whose GUID setting is restored
                ' below.
                If model.GetType Is GetType(ECM_Model_X13) OrElse model.GetType Is GetType(ECM_Model_X13_HV) Then
                    model = New ECM_Model_Endura_Pro(model)
                End If


                ' Open the model for editing
                OpenModel(app, model, False)

                ' Update the Key arrays if required.
                model.EE.GUIDAutoUpdateAllowed = UpdateGuid

                ' Re-establish setting when model loaded.
                model.EE.GUIDAutoUpdateAllowed = UpdateGuid

            End If

            UpdateGuid = False

	End Sub
	''' <summary>
	''' Saves the active editor's model through ECM_ModelFileCompiler. The model must have Current
	''' publication status and an expected voltage containing 1, 2 or 4. The Finally block restores
	''' the cursor on every exit, including the Exit Sub paths.
	''' </summary>
	Private Sub mnuFileAppPgmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileAppPgmSave.Click
		Dim mfc As ECM_ModelFileCompiler

		Cursor = Cursors.WaitCursor

        UpdateStatusBarProgress(50)

        Try
            ' The test compares the exact type, so only a plain frmEditor takes this branch; every
            ' other child goes to the WPF branch.
            If ActiveMdiChild IsNot Nothing AndAlso ActiveMdiChild.GetType Is GetType(frmEditor) Then
                With CType(ActiveMdiChild, frmEditor)
                    If Not IsNothing(ActiveMdiChild) Then
                        .UpdateLabel()

                        If .Model.PublicationStatus <> ECM_Model.PubState.Current Then
                            Cursor = Cursors.Default
                            MsgBox("Active window publication status is not 'Current', and cannot be saved.", , "Save Error")
                            Exit Sub
                        ElseIf (.Model.EE.ProgramExpectedVoltage(True, "").ToLower.IndexOf("1") < 0 And .Model.EE.ProgramExpectedVoltage(True, "").ToLower.IndexOf("2") < 0 And .Model.EE.ProgramExpectedVoltage(True, "").ToLower.IndexOf("4") < 0) Then
                            Cursor = Cursors.Default
                            MsgBox("Expected motor voltage is not specified.  This motor program cannot be saved.", , "Save Error")
                            Exit Sub
                        End If

                        mfc = New ECM_ModelFileCompiler
                        ResetStatusBarProgress()
                        mfc.SaveModel(.ECMApplication, .Model, "")
                    End If
                End With

            Else
                ' TryCast yields Nothing for other child types, and the TypeOf test keeps the With
                ' block from using it. A child of neither editor type is not saved and shows no
                ' message.
                With TryCast(ActiveMdiChild, frmWPFEditor)
                    If TypeOf ActiveMdiChild Is frmWPFEditor Then
                        If .Model.PublicationStatus <> ECM_Model.PubState.Current Then
                            Cursor = Cursors.Default
                            MsgBox("Active window publication status is not 'Current', and cannot be saved.", , "Save Error")
                            Exit Sub
                        ' Product type 21 skips the voltage check and goes straight to InitSave.
                        ElseIf .Model.MotorProductType <> 21 Then
                            If (.Model.EE.ProgramExpectedVoltage(True, "").ToLower.IndexOf("1") < 0 And .Model.EE.ProgramExpectedVoltage(True, "").ToLower.IndexOf("2") < 0 And .Model.EE.ProgramExpectedVoltage(True, "").ToLower.IndexOf("4") < 0) Then
                                Cursor = Cursors.Default
                                MsgBox("Expected motor voltage is not specified.  This motor program cannot be saved.", , "Save Error")

                                Exit Sub
                            End If
                        End If
                        ' InitSave runs before the compiler is created and the model saved.
                        .InitSave()


                        mfc = New ECM_ModelFileCompiler
                        ResetStatusBarProgress()
                        mfc.SaveModel(.ECMApplication, .Model, "")
                    End If
                End With

            End If
        Finally
            Cursor = Cursors.Default
        End Try
	End Sub
	''' <summary>
	''' Only acts when the active child is a WinForms frmEditor; for any other child only the cursor
	''' changes. It saves the model normally, then writes the legacy file from the raw EE data.
	''' </summary>
	Private Sub mnuFileAppPgmSaveLegacy2P3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileAppPgmSaveLegacy2P3.Click
		Dim app As ECM_Application
		Dim mdl As ECM_Model
		Dim mfc As ECM_ModelFileCompiler

		Cursor = Cursors.WaitCursor

		' Save the normal file.
		With TryCast(ActiveMdiChild, frmEditor)
			If TypeOf ActiveMdiChild Is frmEditor Then
				app = .ECMApplication
				mdl = .Model
				mfc = New ECM_ModelFileCompiler
				mfc.SaveModel(app, mdl, "")

	            ' Save the legacy file.
	            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	            ' Write Model File LEGACY For 2.3 and less
	            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	            '   Written as the ICM2 file that File > Import 2.3 reads.
	            Mmap2cfg.WriteModelFile(app.Info.FileSpec & "LEGACY", mdl.EE.vEE)
			End If
		End With

        Cursor = Cursors.Default
    End Sub

	''' <summary>
	''' Copies a chosen application under a new name. The product type comes from the source or
	''' defaults to Hydrofoil. The new application gets the source's notes, filter, type and models,
	''' each model gets a new GUID, and the result is saved in the data folder.
	''' </summary>
	Private Sub mnuFileAppPgmCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileAppPgmCopy.Click
		Dim dlgFileOpenApp As New dlgFileOpen()
		Dim dlgFileNewApp As dlgFileNew
		Dim FromApp As ECM_Application
		Dim ToApp As ECM_Application

		Cursor = Cursors.WaitCursor

		' Allow the user to override the appropriate settings
		' for a new application.
		'--------------------------------------------------------
		dlgFileOpenApp.Mode = dlgFileOpen.ModeEnum.ReturnApp
		dlgFileOpenApp.Text = "Select Application To Copy"

		If dlgFileOpenApp.ShowDialog(Me) = DialogResult.OK Then

			' User selected something to open.
			' If app, then do it, else open each model in the
			' application file.
			FromApp = CType(dlgFileOpenApp.tvApps.SelectedNode.Tag, ECM_Application)

            ' A non-empty MotorProductType text is converted to the enum; otherwise Hydrofoil is
            ' used.
            If FromApp.Info.MotorProductType <> "" Then
                ProductType = CType(FromApp.Info.MotorProductType, ProductTypes)
            Else
                ProductType = ProductTypes.Hydrofoil
            End If
			ECM_ModelFileCompiler.MotorProductType = CStr(ProductType)

			dlgFileNewApp = New dlgFileNew
			' bCheckSaveasClick is accessed through the class name, so it is a shared setting
			' rather than one for this dialog instance.
			dlgFileNew.bCheckSaveasClick = False
			dlgFileNewApp.txtAppName.Text = "My New App Name"
			dlgFileNewApp.txtAppNotes.Text = FromApp.Info.Notes
			dlgFileNewApp.txtFilter.Text = FromApp.Info.PlantFilter
			dlgFileNewApp.txtMtrPgmName.Text = ""
			' The program-name field and its label are hidden because a copy takes its programs
			' from the source application.
			dlgFileNewApp.txtMtrPgmName.Visible = False
			dlgFileNewApp.lblPgmName.Visible = False

			' Get application properties from the user.
			'-------------------------------------------------------
			If dlgFileNewApp.ShowDialog(Me) = DialogResult.OK Then
				'Open new application tab
				'Add blank ECM_App
				ToApp = New ECM_Application("")
				ToApp.Info.AppName = dlgFileNewApp.txtAppName.Text
				ToApp.Info.Notes = dlgFileNewApp.txtAppNotes.Text
				ToApp.Info.PlantFilter = dlgFileNewApp.txtFilter.Text
				ToApp.Info.MotorProductType = FromApp.Info.MotorProductType
				ToApp.Models = FromApp.Models

				' Every model in the new application gets a new GUID_ee before it is saved.
				For Each mfcModel As ECM_Model In ToApp.Models
					mfcModel.EE.GUID_ee = Guid.NewGuid
				Next

				' The file name is built the same way as in the new-application command:
				' DATA_FILE_PATH joined with AppName plus the application extension.
				ToApp.Save(IO.Path.Combine(Settings.DATA_FILE_PATH, ToApp.Info.AppName & "." & ECM_Application.AppFileType), "", "")
			End If

			' Cleanup
			dlgFileNewApp.Dispose()
		End If

		' Cleanup
		dlgFileOpenApp.Dispose()

		Cursor = Cursors.Default

	End Sub
#End Region

End Class
