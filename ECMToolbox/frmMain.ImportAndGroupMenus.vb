' Handles the main form's menu commands for application files, motor programs and macro groups.
' Application files can be deleted, e-mailed, or created by importing an ECM 2.3 program. Motor
' programs can be read from or written to the active editor window, and macro groups can be
' opened, saved, generated or e-mailed. An interactive 2.3 import parses the file, converts it to
' a 5.0 model and attaches label definitions when label codes are present. It then lets the user
' edit the application and model in two dialogs, picks a free file name and hands both to
' OpenModel. The import and e-mail paths share the DATA_FILE_PATH and MACRO_DATA_FILE_PATH
' settings and the form's ImportPath, which remembers the last folder used.
Imports ZALVOLOR.MacroObjects
Imports System.IO
Imports FentaFen.Windows.Forms
Imports FentaFen.Macros
Imports ECM_Objects.ECM_ModelFileManager
Imports FentaFen.Logging
Imports ECM_Toolbox.FilePathUpdate
Imports ECM_Objects
Imports ECM_ComPort_IO_Lib
Imports WPF_Controls


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Member Variables"

#End Region

#Region "Model, Application, Group, and Macro File Menu Event Handlers"

    Private Sub mnuFileAppPgmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileAppPgmDelete.Click
        ' Only the dialog's ReturnApp mode is used. After OK, the application object is read from
        ' the Tag of the selected tree node.
        Dim FileOpenDlg As New dlgFileOpen
        With FileOpenDlg
            .Text = "Select Application to Delete"
            .Mode = dlgFileOpen.ModeEnum.ReturnApp
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dim app As ECM_Objects.ECM_Application = CType(.tvApps.SelectedNode.Tag, ECM_Objects.ECM_Application)
                ' The file is looked for first under the current application extension and then
                ' under the legacy one. Whichever FileInfo exists is the one deleted after
                ' confirmation.
                Dim AppFN As String = IO.Path.Combine(Settings.DATA_FILE_PATH, app.Info.AppName & "." & ECM_Objects.ECM_Application.AppFileType)
                Dim FileInfo As New FileInfo(AppFN)
                If Not FileInfo.Exists Then
                    'Try Legacy ending
                    AppFN = IO.Path.Combine(Settings.DATA_FILE_PATH, app.Info.AppName & "." & ECM_Objects.ECM_Application.AppLegacyFileType)
                    FileInfo = New FileInfo(AppFN)
                    If Not FileInfo.Exists Then
                        MsgBox(app.Info.AppName & " not found.  Nothing deleted.", MsgBoxStyle.OkOnly, "Delete Error")
                        Return
                    End If
                End If
                If MsgBox("Are you sure you want to delete " & app.Info.AppName & "?", MsgBoxStyle.YesNo, "Are you sure?") = MsgBoxResult.Yes Then
                    ' Nothing is removed unless the user answers Yes to the second prompt.
                    FileInfo.Delete()

                    MsgBox("Deleted!", MsgBoxStyle.OkOnly, "Done")
                End If

            End If
        End With
        ' The dialog is disposed on every path through the With block, including the early Return
        ' when the file is missing.
        FileOpenDlg.Dispose()
    End Sub

    Private Sub Import2P3Pgm(ByVal fname As String)
        ' The 2.3 model is created empty and filled by ImportModel. On failure its ImportErrorMsg
        ' is shown and nothing else is created.
        Dim X23Model As New ECM_Objects.ECM_Model_2P3("")
        If Not X23Model.ImportModel(fname) Then
            MessageBox.Show(X23Model.ImportErrorMsg, "Import ECM 2.3 Program Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The converted model is built from the imported memory image cast to UserMemory5P0,
            ' so the import must yield that memory type. The edit stamps and notes are then copied
            ' across by hand.
            Dim X130Model As New ECM_Objects.ECM_Model_5P0(CType(X23Model.EE, ECM_Objects.UserMemory5P0))
            X130Model.LastEdited = X23Model.LastEdited
            X130Model.Editor = X23Model.Editor
            X130Model.Notes = X23Model.Notes
            ' The model is named after the import file without its extension, so "PUMP.ABC" gives
            ' "PUMP". It gets ID "0" and is flagged as imported from 2.3.
            X130Model.MdlName = IO.Path.GetFileNameWithoutExtension(fname)
            X130Model.ID = "0"
            X130Model.ImportedFrom2P3 = True

            'Add a label
            If ContainsLabel(X23Model) OrElse ContainsLabelDistributor(X23Model) Then Add2P3Labels(X23Model, X130Model, fname)

            Dim App As New ECM_Objects.ECM_Application("")
            App.Info.AppName = X130Model.MdlName
            App.Info.Notes = ECM_Objects.ECM_Model.RemoveInvalidNotesChars("App created from ECM 2_3 import file " & Path.GetFileName(fname))
            ' Motor product type "0" is set on both the application and the compiler's shared
            ' MotorProductType before the model is opened.
            App.Info.MotorProductType = CStr(0)
            X130Model.PublicationStatus = ECM_Objects.ECM_Model.PubState.Current

            'Ask the user for name of new file
            If ShowImportAppEditDlg(App) = System.Windows.Forms.DialogResult.Cancel Then
                ' Cancelling either edit dialog drops the converted model and the application, and
                ' nothing is written to disk.
                Exit Sub
            End If
            If ShowImportMdlEditDlg(X130Model) = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            'Below generates the name of the app file, with naming to avoid overwriting an existing one
            Dim AppPath As String = IO.Path.Combine(Settings.DATA_FILE_PATH, App.Info.AppName & "." & ECM_Objects.ECM_Application.AppFileType)
            ' Numbering starts at 2 and counts up until a free name is found. If "Pump" exists,
            ' "Pump2" is tried, then "Pump3".
            Dim i As Integer = 2
            Do While IO.File.Exists(AppPath)
                AppPath = IO.Path.Combine(Settings.DATA_FILE_PATH, App.Info.AppName & i.ToString & "." & ECM_Objects.ECM_Application.AppFileType)
                i += 1
            Loop
            App.Info.FileSpec = AppPath
            App.Models.Add(X130Model)

            ECM_Objects.ECM_ModelFileCompiler.MotorProductType = CStr(0) ' To be used for any new models created
            ' The application holds the one converted model, whose FileSpec was chosen above, and
            ' both are passed to OpenModel.
            OpenModel(App, X130Model, True)
            MessageBox.Show("Import of ECM 2.3 Program is complete", "Import ECM 2.3 Program", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>The imported program's labels, made with the (WPF) label dialog, kept apart so that an import without labels runs without it.</summary>
    Private Sub Add2P3Labels(ByVal X23Model As ECM_Objects.ECM_Model_2P3, ByVal X130Model As ECM_Objects.ECM_Model_5P0, ByVal fname As String)
        ' A single dialog instance is both shown to the user and used to build every label
        ' definition below.
        Dim LabelPrint As New dlgLabelPrinting
        ' The size dialog is shown once, and the same dlgLabelPrinting instance then builds the
        ' report definitions below.
        LabelPrint.ShowDialog()
        Dim LabelHeight As Decimal = LabelPrint.LabelHeight
        Dim LabelWidth As Decimal = LabelPrint.LabelWidth
        If ContainsLabel(X23Model) Then
            ' The standard label is created with LabelInfo(False) and the distributor label with
            ' LabelInfo(True). Each gets its report definition from the dialog.
            X130Model.EE.Label = New LabelInfo(False)

            X130Model.EE.Label.ReportDefinition = LabelPrint.Create2P3Label(X23Model, fname)
        End If

        If ContainsLabelDistributor(X23Model) Then
            X130Model.EE.LabelDistributor = New LabelInfo(True)
            X130Model.EE.LabelDistributor.ReportDefinition = LabelPrint.Create2P3LabelDistributor(X23Model, fname)
        End If
    End Sub

    Private Function ContainsLabel(ByVal model As ECM_Model_2P3) As Boolean
        ' Returns True at the first non-empty code. In VB, Nothing compares equal to String.Empty,
        ' so null entries count as empty, and an empty collection gives False.
        For Each code As String In model.Label
            If code <> String.Empty Then Return True
        Next
        Return False
    End Function

    Private Function ContainsLabelDistributor(ByVal model As ECM_Model_2P3) As Boolean
        ' Uses the same scan as ContainsLabel, applied to the distributor label codes.
        For Each code As String In model.LabelDistributor
            If code <> String.Empty Then Return True
        Next
        Return False
    End Function

    Private Function ContainsLabelReplacement(ByVal model As ECM_Model_2P3) As Boolean
        ' Uses the same scan again, applied to the replacement label codes.
        For Each code As String In model.LabelReplacement
            If code <> String.Empty Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Shared variant of the import that returns the converted model instead of opening it. It
    ''' returns Nothing after showing the error when the file cannot be imported.
    ''' </summary>
    Private Shared Function NewImport2P3Pgm(ByVal fname As String) As ECM_Objects.ECM_Model
        Dim X23Model As New ECM_Objects.ECM_Model_2P3("")
        If Not X23Model.ImportModel(fname) Then
            MessageBox.Show(X23Model.ImportErrorMsg, "Import ECM 2.3 Program Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            ' Here the name is set on the 2.3 model before conversion, and the 5.0 model is built
            ' from the whole 2.3 model rather than from its memory image.
            X23Model.MdlName = IO.Path.GetFileNameWithoutExtension(fname)
            Dim X130Model As New ECM_Objects.ECM_Model_5P0(X23Model)


            'Display label options dialog
            Dim LabelPrint As New dlgLabelPrinting
            ' The label dialog is shown only when a standard or distributor label is present. The
            ' instance exists either way, because the replacement label below also uses it.
            If ctlNewBatchImport2P3.ContainsLabel(X23Model) OrElse ctlNewBatchImport2P3.ContainsLabelDistributor(X23Model) Then
                LabelPrint.ShowDialog()
                Dim LabelHeight As Decimal = LabelPrint.LabelHeight
                Dim LabelWidth As Decimal = LabelPrint.LabelWidth
            End If

            'Add a label
            If ctlNewBatchImport2P3.ContainsLabel(X23Model) Then
                ' The label checks here call the ContainsLabel helpers of ctlNewBatchImport2P3,
                ' not the ones in this form, because this method is Shared.
                X130Model.EE.Label = New LabelInfo(False)

                X130Model.EE.Label.ReportDefinition = LabelPrint.Create2P3Label(X23Model, fname)
            End If

            If ctlNewBatchImport2P3.ContainsLabelDistributor(X23Model) Then
                X130Model.EE.LabelDistributor = New LabelInfo(True)
                X130Model.EE.LabelDistributor.ReportDefinition = LabelPrint.Create2P3LabelDistributor(X23Model, fname)
            End If

            If ctlNewBatchImport2P3.ContainsLabelReplacement(X23Model) Then
                ' A replacement label is stored in the LabelDistributor slot. When both a
                ' distributor and a replacement label are present, the replacement definition is
                ' the one kept.
                X130Model.EE.LabelDistributor = New LabelInfo(True)
                X130Model.EE.LabelDistributor.ReportDefinition = LabelPrint.Create2P3LabelReplacement(X23Model, fname)
            End If

            Return X130Model
        End If

    End Function

    ''' <summary>
    ''' Runs the same application wrapping, naming and opening steps as the second half of
    ''' Import2P3Pgm, for any model passed in.
    ''' </summary>
    Private Sub createApp(model As ECM_Model, ByVal fname As String)
        Dim App As New ECM_Objects.ECM_Application("")
        App.Info.AppName = model.MdlName
        App.Info.Notes = ECM_Objects.ECM_Model.RemoveInvalidNotesChars("App created from ECM 2_3 import file " & Path.GetFileName(fname))
        App.Info.MotorProductType = CStr(0)
        ' The publication status is preset to Current, and the model dialog later shows "Current"
        ' as its default choice.
        model.PublicationStatus = ECM_Objects.ECM_Model.PubState.Current
        'Ask the user for name of new file
        If ShowImportAppEditDlg(App) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' The dialogs edit the application and model in place, so a cancel on the second dialog
        ' can leave the first dialog's edits on the objects.
        If ShowImportMdlEditDlg(model) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        'Below generates the name of the app file, with naming to avoid overwriting an existing one
        Dim AppPath As String = IO.Path.Combine(Settings.DATA_FILE_PATH, App.Info.AppName & "." & ECM_Objects.ECM_Application.AppFileType)
        ' This is the same free-name search as in Import2P3Pgm: append 2, 3 and so on to the
        ' application name until no file with that name exists.
        Dim i As Integer = 2
        Do While IO.File.Exists(AppPath)
            AppPath = IO.Path.Combine(Settings.DATA_FILE_PATH, App.Info.AppName & i.ToString & "." & ECM_Objects.ECM_Application.AppFileType)
            i += 1
        Loop
        App.Info.FileSpec = AppPath
        App.Models.Add(model)

        ECM_Objects.ECM_ModelFileCompiler.MotorProductType = CStr(0) ' To be used for any new models created
        OpenModel(App, model, True)
        MessageBox.Show("Import of ECM 2.3 Program is complete", "Import ECM 2.3 Program", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub


    Private Sub OnImport2P3Pgm(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileAppPgmImport2P3.Click
        ' The file filter extensions are the licensed customer ID plus any related customer IDs.
        ' Internal-use licences get a single "*" instead.
        Dim AllowedExtensions As New List(Of String)
        If Not App.License.InternalUse Then
            AllowedExtensions.Add(App.License.CustomerID)
            For Each Code As String In App.RelatedCustomerIDS
                AllowedExtensions.Add(Code)
            Next
        Else
            AllowedExtensions.Add("*")
        End If
        Dim fd As New OpenFileDialog

        With fd
            .CheckFileExists = True
            .CheckPathExists = True
            .Title = "Select ICM2 File To Import"
            .InitialDirectory = ImportPath
            ' The filter is built in two parts, prt1 for the visible label and prt2 for the
            ' pattern list. For IDs "AB" and "CD" this gives "ICM2 Files (*.AB, *.CD)|*.AB;*.CD",
            ' and "*" alone gives "ICM2 Files (*.*)|*.*".
            Dim prt1 As String = "ICM2 Files ("
            Dim prt2 As String = ""
            For Each ext As String In AllowedExtensions
                prt1 &= "*." & ext
                prt2 &= "*." & ext
                ' A separator is added after every extension except the last, and the closing
                ' parenthesis after the last. The position is found by IndexOf, which returns the
                ' first match.
                If AllowedExtensions.Count > 1 And AllowedExtensions.IndexOf(ext) < AllowedExtensions.Count - 1 Then
                    prt1 &= ", "
                    prt2 &= ";"
                Else
                    prt1 &= ")"
                End If
            Next
            .Filter = prt1 & "|" & prt2
        End With

        ' Any result other than Cancel, such as OK, continues with the import.
        If fd.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
            Dim fname As String = fd.FileName
            fd = Nothing
            'Remember path for next pass thru here
            Dim finfo As New FileInfo(fname)
            ' The chosen file's folder becomes ImportPath, so the next import dialog opens there.
            ImportPath = finfo.DirectoryName

            Import2P3Pgm(fname)
        End If
    End Sub

    Private Sub OnBatchImportPgms(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileAppPgmBatchImport2P3.Click, mnuFileAppPgmBatchImportX13.Click

        ' One handler serves both batch menu items, and the sender decides which dialog opens. The
        ' 2.3 dialog is shown modeless, while the X13 dialog is modal.
        If sender Is Me.mnuFileAppPgmBatchImport2P3 Then
            'Show a dialog to import multiple 2.3 hex files at once
            Dim importForm As New dlgBatchImport2P3
            importForm.ImportPath = Settings.IMPORT_FILE_PATH
            importForm.Show(Me)
        ElseIf sender Is Me.mnuFileAppPgmBatchImportX13 Then
            'Show a dialog to import multiple X13 hex files at once
            Dim importForm As New dlgBatchImportX13
            importForm.ImportPath = Settings.IMPORT_FILE_PATH
            importForm.ShowDialog(Me)
        End If

    End Sub

    ''' <summary>
    ''' Reuses the new-file dialog as an application editor. The motor type and program name
    ''' controls are hidden, and the values are written back to the application only on OK.
    ''' </summary>
    Private Function ShowImportAppEditDlg(ByVal app As ECM_Objects.ECM_Application) As System.Windows.Forms.DialogResult
        Dim dlg As New dlgFileNew
        ' bCheckSaveasClick is set through the class name, so it applies to the dialog type as a
        ' whole rather than only to this instance.
        dlgFileNew.bCheckSaveasClick = False
        dlg.lblMotorType.Visible = False
        dlg.cboMotorType.Visible = False
        dlg.Text = "Application Edit"
        dlg.txtAppName.Text = app.Info.AppName
        dlg.txtAppNotes.Text = app.Info.Notes
        dlg.txtFilter.Text = app.Info.PlantFilter
        dlg.txtMtrPgmName.Visible = False
        dlg.lblPgmName.Visible = False
        dlg.lblMtrPgmNameReqd.Visible = False
        Dim ret As System.Windows.Forms.DialogResult = dlg.ShowDialog(Me)
        If ret = System.Windows.Forms.DialogResult.OK Then
            app.Info.AppName = dlg.txtAppName.Text
            app.Info.Notes = dlg.txtAppNotes.Text
            app.Info.PlantFilter = dlg.txtFilter.Text
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Writes the dialog values back only on OK. The part numbers are read back even though they
    ''' are not pre-filled.
    ''' </summary>
    Private Function ShowImportMdlEditDlg(ByVal mdl As ECM_Objects.ECM_Model) As System.Windows.Forms.DialogResult
        Dim dlg As New dlgMdlEdit
        dlg.txtMtrPgmName.Text = mdl.MdlName
        dlg.cboPubStatus.Text = "Current"
        dlg.txtNotes.Text = mdl.Notes
        Dim ret As System.Windows.Forms.DialogResult = dlg.ShowDialog(Me)
        If ret = System.Windows.Forms.DialogResult.OK Then
            mdl.MdlName = dlg.txtMtrPgmName.Text
            mdl.OEMPartNumber = dlg.txtOEMPrtNbr.Text
            mdl.RPartNumber = dlg.txtRPNbr.Text
            ' Only the three listed status texts change PublicationStatus. Any other text leaves
            ' the earlier value, such as the Current set by the import, untouched.
            Select Case dlg.cboPubStatus.Text
                Case "Current"
                    mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Current
                Case "Deleted"
                    mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Deleted
                Case "Published"
                    mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Published
            End Select
            mdl.Notes = dlg.txtNotes.Text
        End If
        Return ret
    End Function

    Private Sub mnuFileAppPgmMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileAppPgmMail.Click
        Dim openFileDialog1 As New OpenFileDialog
        Dim CorrectAddress As Boolean = True
        Dim plantEMail As String = ""
        Try
            ' The address is fetched before the file dialog opens, so a failure there reaches the
            ' catch block and its manual-send message.
            plantEMail = DetermineEMailAddress()

            With openFileDialog1
                .InitialDirectory = Settings.DATA_FILE_PATH
                ' The filter matches any extension ending in "_Application".
                .Filter = "ECM Application Files (*.*_Application)|*.*_Application"
                If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    'See if any models from the selected application are open
                    'If so, cancel operation
                    Dim form As System.Windows.Forms.Form
                    ' Every open frmEditor is checked. A match is when its application name equals
                    ' the selected file name without its extension, for example "Pump" for
                    ' "Pump.X_Application".
                    For Each form In Me.MdiChildren
                        If TypeOf form Is frmEditor AndAlso CType(form, frmEditor).ECMApplication.Info.AppName = _
                            IO.Path.GetFileNameWithoutExtension(.FileName) Then
                            CorrectAddress = False
                        End If
                    Next
                    If Not CorrectAddress Then
                        MessageBox.Show("You selected application " & _
                                       IO.Path.GetFileName(.FileName) & ", but you have at " & _
                                       "least one motor program from that application open." & _
                                       System.Environment.NewLine & System.Environment.NewLine & _
                                       "Please close all of the selected application's motor " & _
                                       "programs and try again.", "Email Send Error", MessageBoxButtons.OK)
                    Else
                        ' The subject names the attached file, and the single recipient is the
                        ' address found above.
                        Dim emailMessage As _
                            New ECM_Email.MapiMailMessage("Attachment: " &
                                                          IO.Path.GetFileName(.FileName),
                                                          "Please see attachment.")
                        emailMessage.Files.Add(openFileDialog1.FileName)
                        emailMessage.Recipients.Add(plantEMail) 'add email recipient
                        emailMessage.ShowDialog()
                    End If
                End If
            End With
        Catch ex As Exception
            ' If any step in the Try fails, the user is told to send the message by hand, with the
            ' recipient, the chosen file path and the exception text.
            MessageBox.Show("Unable to send email from this workstation.  " & _
                            "Sorry, but you must use your normal email program to send " & _
                            "this message manually." & System.Environment.NewLine & _
                            System.Environment.NewLine & "Please address it to " & _
                             plantEMail & System.Environment.NewLine & System.Environment.NewLine & _
                            "Remember to attach the X13 Application file to the message.  You'll find that " & _
                            "file at " & openFileDialog1.FileName & "." & System.Environment.NewLine & _
                            System.Environment.NewLine & "Error Details Follow:" & ex.ToString, _
                            "Email Attempt Failed", MessageBoxButtons.OK)
        Finally
            ' The Finally block disposes the file dialog whether the send succeeded, was refused
            ' or failed.
            openFileDialog1.Dispose()
        End Try
    End Sub

    Private Sub mnuFileAppPgmRead_Click(ByVal sender As System.Object,
                                        ByVal e As System.EventArgs) Handles mnuFileAppPgmRead.Click
        ' Reading is offered only when the active child is a WinForms or WPF editor. Any other
        ' active child, or none, does nothing.
        If TypeOf ActiveMdiChild Is frmEditor Then
            If MessageBox.Show("Clicking Ok will cause the program from the currently " &
                                "connected motor" & vbCrLf & "to be read into currently active child " &
                                "window.  Data in that window" & vbCrLf & "will be overwritten.  Continue?",
                                "Are you sure?",
                                MessageBoxButtons.OKCancel,
                                MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Cancel Then
                ' Cancel leaves the editor's data untouched. Only OK goes on to overwrite it with
                ' the motor's program.
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' The wait cursor is shown only while ReadFromMotor runs.
            CType(ActiveMdiChild, frmEditor).ReadFromMotor()
            Me.Cursor = Cursors.Default
        ElseIf TypeOf ActiveMdiChild Is frmWPFEditor Then
            If MessageBox.Show("Clicking Ok will cause the program from the currently " &
                                "connected motor" & vbCrLf & "to be read into currently active child " &
                                "window.  Data in that window" & vbCrLf & "will be overwritten.  Continue?",
                                "Are you sure?",
                                MessageBoxButtons.OKCancel,
                                MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            CType(ActiveMdiChild, frmWPFEditor).ReadFromMotor()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub mnuFileAppPgmWrite_Click(ByVal sender As System.Object,
                                         ByVal e As System.EventArgs) Handles mnuFileAppPgmWrite.Click
        ' Writing follows the same two-editor dispatch as reading, but without a confirmation
        ' prompt.
        If TypeOf ActiveMdiChild Is frmEditor Then
            Me.Cursor = Cursors.WaitCursor
            CType(ActiveMdiChild, frmEditor).WriteToMotor()
            Me.Cursor = Cursors.Default
        ElseIf TypeOf ActiveMdiChild Is frmWPFEditor Then
            Me.Cursor = Cursors.WaitCursor
            CType(ActiveMdiChild, frmWPFEditor).WriteToMotor()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub mnuFileGroupOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileGroupOpen.Click
        ' An exact type match is required, and a form that is disposing is ignored. An existing
        ' macro form is focused instead of opening a second one.
        For Each childform As System.Windows.Forms.Form In Me.MdiChildren
            If childform.GetType Is GetType(frmMacros) And Not childform.Disposing Then
                childform.Focus()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim type As ECM_Objects.UserMemory.ProductTypes
        ' When the check on the nine flags passes, the user chooses a product type. Otherwise the
        ' first flag set in the ElseIf order below decides.
        If CheckIf2Of9AreTrue(
            App.AllowGroupAndMacroFunctions_3_0,
            App.AllowGroupAndMacroFunctions_59_H,
            App.AllowGroupAndMacroFunctions_CR59_ICE,
            App.AllowGroupAndMacroFunctions_SpaECM,
            App.AllowGroupAndMacroFunctions_FENVOVEL,
            App.AllowGroupAndMacroFunctions_142R,
            App.AllowGroupAndMacroFunctions_CR142_ICE,
            App.AllowGroupAndMacroFunctions_DEC_Star_EVRALIX,
            App.AllowGroupAndMacroFunctions_EON_C
            ) Then
            'Order of checks is as in mnuFileGroupNew_Click in the 
            'X13Editor application
            ' The choice list is built from the same flags that passed the two-or-more test.
            Dim chosen As ECM_Objects.UserMemory.ProductTypes? = ChooseProductType(GetAllowGroupAndMacroFunctions())
            ' Cancelling the choice restores the cursor and opens no form.
            If chosen.HasValue Then
                type = chosen.Value
            Else
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        ElseIf App.AllowGroupAndMacroFunctions_3_0 Then
            type = ECM_Objects.UserMemory.ProductTypes.EcmK
        ElseIf App.AllowGroupAndMacroFunctions_59_H Then
            type = ECM_Objects.UserMemory.ProductTypes.EcmC59H
        ElseIf App.AllowGroupAndMacroFunctions_142R Then
            type = ECM_Objects.UserMemory.ProductTypes.EcmC142R
        ElseIf App.AllowGroupAndMacroFunctions_CR142_ICE Then
            type = ECM_Objects.UserMemory.ProductTypes.EcmC142ICE
        ElseIf App.AllowGroupAndMacroFunctions_CR59_ICE Then
            type = ECM_Objects.UserMemory.ProductTypes.EcmC59ICE
        ElseIf App.AllowGroupAndMacroFunctions_FENVOVEL Then
            type = ECM_Objects.UserMemory.ProductTypes.Fenvovel
        ElseIf App.AllowGroupAndMacroFunctions_DEC_Star_EVRALIX Then
            type = ECM_Objects.UserMemory.ProductTypes.EcmDscStar
        ElseIf App.AllowGroupAndMacroFunctions_EON_C Then
            type = ECM_Objects.UserMemory.ProductTypes.EcmEonC
        Else
            'Shouldn't get here
            type = ECM_Objects.UserMemory.ProductTypes.EcmK
        End If
        ' The product type is assigned before Show, so the form has it when it first loads.
        Dim form As New frmMacros
        form.MotorProductType = type
        form.MdiParent = Me
        form.Show()
        form.WindowState = FormWindowState.Maximized
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The product type the user picks among the allowed ones, or Nothing when cancelled. Kept apart
    ''' so that the dialog's WPF host loads only when the choice is offered.
    ''' </summary>
    Private Function ChooseProductType(ByVal allowed As Dictionary(Of ECM_Objects.UserMemory.ProductTypes, Boolean)) As ECM_Objects.UserMemory.ProductTypes?
        ' Using disposes the dialog on both the OK return and the fall-through.
        Using dlg As New dlgChooseMPT
            dlg.LoadMPTs(allowed, NumberOfMotors(allowed))
            If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Return dlg.SelectedProductType
        End Using
        ' Returning Nothing from a nullable result gives a value without HasValue, which the
        ' caller treats as a cancel.
        Return Nothing
    End Function

    Private Sub mnuFileGroupSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileGroupSave.Click
        Me.Cursor = Cursors.WaitCursor
        ' The active child is cast to frmMacros. The save is skipped only when there is no active
        ' child.
        Dim form As frmMacros = CType(Me.ActiveMdiChild, frmMacros)
        If Not IsNothing(form) Then
            form.Save()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub mnuFileGroupGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileGroupGenerate.Click
        'Check if a group/macro from is already open
        Dim GroupMacroForm As frmMacros = Nothing
        ' If several macro forms are open, the last one in MdiChildren is used.
        For Each childform As System.Windows.Forms.Form In Me.MdiChildren
            If TypeOf childform Is frmMacros Then
                GroupMacroForm = CType(childform, frmMacros)
            End If
        Next
        If GroupMacroForm Is Nothing Then
            ' A newly created form defaults to the EcmK product type before the wizard runs.
            GroupMacroForm = New frmMacros
            GroupMacroForm.MotorProductType = ECM_Objects.UserMemory.ProductTypes.EcmK
            GroupMacroForm.MdiParent = Me
            GroupMacroForm.WindowState = FormWindowState.Maximized
            GroupMacroForm.Show()
        Else
            GroupMacroForm.Activate()
        End If
        ' The wizard starts in the remembered ImportPath folder.
        GroupMacroForm.RunECM23ImportAndMacroGenerationWizard(ImportPath)
    End Sub

    Private Sub mnuFileGroupMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileGroupMail.Click
        Dim dlgGroup As New Controls_Configuration.dlgGroupMacroSelection
        dlgGroup.DataFilePath = Settings.MACRO_DATA_FILE_PATH
        Dim plantEMail As String = ""
        Dim selectedFiles() As String
        'Check for open group or macro form
        For Each form As System.Windows.Forms.Form In Me.MdiChildren
            ' Sending is refused while a frmMacroGroupEdit form is open, before any dialog is
            ' shown.
            If TypeOf form Is frmMacroGroupEdit Then
                MessageBox.Show("You cannot send a group or macro if the Group/Macro form is open.  Please close that form and try again.", "Email Send Error", MessageBoxButtons.OK)
                Exit Sub
            End If
        Next
        Try
            plantEMail = DetermineEMailAddress()
            If dlgGroup.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' A selected group takes priority over a selected macro. If neither name is set,
                ' the handler exits and the Finally block still disposes the selection dialog.
                If dlgGroup.NameOfSelectedGroup <> "" Then
                    'Group
                    ReDim selectedFiles(0)
                    ' Paths are built by plain concatenation, so MACRO_DATA_FILE_PATH must end
                    ' with a directory separator.
                    selectedFiles(0) = Settings.MACRO_DATA_FILE_PATH & dlgGroup.NameOfSelectedGroup & ".ECM_Group"
                    Dim localManager As New ZALVOLOR.MacroObjects.MacroFileManager
                    localManager.UserFilesPath = Settings.MACRO_DATA_FILE_PATH
                    With localManager
                        Dim selectedGroup As ZALVOLOR.MacroObjects.Group = Nothing
                        Dim groups As ZALVOLOR.MacroObjects.GroupCollection = localManager.GetGroups()
                        'Find the group in this collection
                        For index1 As Integer = 0 To groups.Count - 1

                            If groups(index1).Name = dlgGroup.NameOfSelectedGroup Then
                                selectedGroup = groups(index1)
                                Exit For
                            End If
                        Next
                        If selectedGroup Is Nothing Then
                            MessageBox.Show("Unable to find file corresponding to group " & dlgGroup.NameOfSelectedGroup & ".", "File Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        'Check through each item in collection.
                        'If it's a group macro, get the macros corresponding file name, and add to selectedFiles
                        Dim macros As MacroCollection = .GetMacros(ZALVOLOR.MacroObjects.MacroFileManager.MacroTypeOptions.All, ECM_Objects.UserMemory.ProductTypes.EcmK)
                        ' Only GroupMacroName entries add files. Each matching macro grows the
                        ' array by one, so a group naming two macros sends three files.
                        For Each item As Object In selectedGroup.Items
                            If TypeOf item Is GroupMacroName Then
                                Dim smallMacroGroup As GroupMacroName = CType(item, GroupMacroName)
                                'Find macro in macro collection
                                For Each macro As Macro In macros
                                    If macro.Name = smallMacroGroup.Name Then
                                        'Add its file to selectedFiles
                                        ReDim Preserve selectedFiles(selectedFiles.GetUpperBound(0) + 1)
                                        selectedFiles(selectedFiles.GetUpperBound(0)) = Settings.MACRO_DATA_FILE_PATH & macro.Name & ".ECM_Macro"
                                    End If
                                Next
                            End If
                        Next
                    End With
                ElseIf dlgGroup.NameOfSelectedMacro <> "" Then
                    'Macro
                    ReDim selectedFiles(0)
                    selectedFiles(0) = Settings.MACRO_DATA_FILE_PATH & dlgGroup.NameOfSelectedMacro & ".ECM_Macro"
                Else
                    Exit Sub
                End If
                Dim emailMessage As _
                    New ECM_Email.MapiMailMessage("Attachment: " & _
                    IO.Path.GetFileName(selectedFiles(0)), Space(selectedFiles.GetUpperBound(0) + 1) & vbCrLf & "Please see attachment(s).")
                emailMessage.Recipients.Add(plantEMail) 'add email recipient
                ' Every collected path is attached, with the group file first when a group was
                ' chosen.
                For Each filename As String In selectedFiles
                    emailMessage.Files.Add(filename)
                Next
                emailMessage.ShowDialog()
            Else
                Exit Sub
            End If
        Catch ex As Exception
            ' On failure the user is pointed to the macro folder to attach the files by hand. The
            ' exception text is added to the message.
            MessageBox.Show("Unable to send email from this workstation.  " & _
                            "Sorry, but you must use your normal email program to send " & _
                            "this message manually." & System.Environment.NewLine & _
                            System.Environment.NewLine & "Please address it to " & _
                               plantEMail & System.Environment.NewLine & System.Environment.NewLine & _
                             "Remember to attach the Group or Macro file(s) to the message.  " & _
                             "You'll find them in the " & Settings.MACRO_DATA_FILE_PATH & " folder." & System.Environment.NewLine & _
                            System.Environment.NewLine & "Error Details Follow:" & ex.ToString, _
                            "Email Attempt Failed", MessageBoxButtons.OK)
        Finally
            dlgGroup.Dispose()
        End Try
    End Sub



#End Region

End Class
