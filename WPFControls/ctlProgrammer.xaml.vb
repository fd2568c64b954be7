Imports System.Text
Imports ECM_Objects
Imports ECM_Proxy
Imports ECM_ComPort_IO_Lib
Partial Public Class ctlProgrammer

#Region " Private Variables "
    ''' <summary>
    ''' Backing field for SelectedPort. Its setter also builds a new CommManager for this port and
    ''' passes the port to the cable-testing control, so assign the property rather than this field.
    ''' </summary>
    Private m_SelectedPort As Int16
    Private m_CblWear As Int16
    Private m_CblWearMax As Int16
    Private m_MPT As String
    Private m_Volts As String
    Private m_HP As String
    Private m_Notes As String
    Private m_Part As String
    Private m_Label As String
    ''' <summary>
    ''' Four label entries, indexes 0 to 3. GetDistributorFile fills them for motor product type "3"
    ''' or any type containing "ECM 2.3". BeginPrinting prints them only if at least one entry is
    ''' non-empty.
    ''' </summary>
    Private m_LabelArray(3) As String
    Private m_printer As String
    ''' <summary>
    ''' Empty string and -1 below mean "no OEM resolved yet". LoadInfo refuses to continue unless
    ''' both have been replaced.
    ''' </summary>
    Private m_OEM As String = ""
    Private m_OEMID As Integer = -1
    Private m_CID As String
    Private m_AppName As String
    Private m_PgmName As String
    ''' <summary>
    ''' Backing store for ECMProgram, the program text sent to the motor. ProgramMotor only shows a
    ''' message and returns False when it is empty.
    ''' </summary>
    Private m_Pgm As String
    Private m_DistributorFile As String
    Private m_ErrorToDisplay As ECMErrorMessage
    Private m_MessageToDisplay As String

    ''' <summary>
    ''' Stays Nothing until SelectedPort is assigned. ProgramMotor checks for Nothing and sets
    ''' SelectedPort itself before polling the cable.
    ''' </summary>
    Private m_ComPort As ECM_ComPort_IO_Lib.CommManager

    ''' <summary>
    ''' Created in ctlProgrammer_Initialized only at run time. Every list, summary and program-data
    ''' request goes through this proxy, so these calls cannot work in the designer.
    ''' </summary>
    Private m_ws As ECM_Proxy.FileOperationsProxy

#Region " Module Constants "
    ''' <summary>
    ''' Joins application name and program name in each cboPgm item, as "App~Pgm".
    ''' cboPgm_SelectionChanged splits at the first occurrence.
    ''' </summary>
    Private Const DELIMCHAR As String = "~"
    ''' <summary>
    ''' Placeholder item kept at index 0 of every combo box. Each selection handler treats it as
    ''' "nothing chosen".
    ''' </summary>
    Private Const SELECTIONTEXT As String = "Please select a Value"
    ' web service constants
    Private Const WS_Acct As String = "Programmer"
    ''' <summary>
    ''' Its UTF-8 bytes are the salt for every encKey built with ComputeHash in this class.
    ''' </summary>
    Private Const SLT2 As String = "FentaFen"
    ''' <summary>
    ''' Combined with WS_Acct as the plaintext of the pubKey for the list and summary lookups. The
    ''' program-data calls use the OEM name instead.
    ''' </summary>
    Private Const OEM_Code As String = "Programmer"
#End Region

#End Region ' Private Variables

#Region " Data sets to retrieve from the database "
    ''' <summary>
    ''' Each Get... method replaces its data set with a new DataSet before asking the service, so
    ''' rows from a previous lookup never carry over.
    ''' </summary>
    Private ds_OEM As DataSet
    Private ds_ListParts As DataSet
    Private ds_ListMPTs As DataSet
    Private ds_Pgms As DataSet
    Private ds_Volts As DataSet
    Private ds_HP As DataSet
#End Region
    'Other Vars
    Private lbl As String
    ''' <summary>
    ''' Maps the display name of a motor product type (column 1 of the MPT list) to its numeric id
    ''' (column 0). The volts, HP and program lookups convert the selected cboMPT text through it. A
    ''' missing name throws KeyNotFoundException, and adding a name twice throws ArgumentException.
    ''' </summary>
    Private motorProductTypes As Dictionary(Of String, Integer)
    Private StatusMsgLine2 As String
    Private ErrorFilePath As String = ""
    Private UserMemoryMotor As ECM_Objects.UserMemory
    Private MtrPgm As ECM_Objects.ECM_Model
    Private MotorToValidate As ECM_Objects.UserMemory
    Private caretIndex As Integer = 0

    Private m_Lbl1 As String = String.Empty
    Private m_Lbl2 As String = String.Empty
    Private m_Lbl3 As String = String.Empty
    Private m_Lbl4 As String = String.Empty
    Private m_Lbl5 As String = String.Empty
    Private m_Lbl6 As String = String.Empty
    Private m_ChkCID As Boolean = False
    ''' <summary>
    ''' Qty of zero or less lets the user type a batch size and keeps Start available. A positive
    ''' Qty is shown in txtQty and locked there.
    ''' </summary>
    Private m_Qty As Integer = 1
    Private m_TransactionInfo As String = String.Empty
#Region "Variables for Batch Progress"

    ''' <summary>
    ''' _curVal and _batchSize are written by UpdateProgress(Long, Long) from either thread and read
    ''' by the parameterless overload on the UI thread.
    ''' </summary>
    Private _curVal As Integer = 0

    ''' <summary>
    ''' Kept in step with txtQty by txtQty_TextChanged. Any value above 1 switches ProgramMotor into
    ''' its batch loop.
    ''' </summary>
    Private _batchSize As Integer = 1

#End Region

#Region "MotorRecovery"

    ''' <summary>
    ''' Starts True. EnableRecovery clears it and DisableRecovery sets it again. ProgramMotor polls
    ''' it while it waits after a failure that offers recovery.
    ''' </summary>
    Private _motorRecovered As Boolean = True

    ''' <summary>
    ''' Set only by btnStop_Click. The worker loops poll it every 100 ms. It is cleared by
    ''' DisableInteraction and at the end of programWorker_DoWork, so a Stop never carries into the
    ''' next run.
    ''' </summary>
    Private _stop As Boolean = False
    ''' <summary>
    ''' Set by btnContinue_Click and cleared by DisableContinue. The batch loop waits on it after a
    ''' failure that does not offer recovery.
    ''' </summary>
    Private _continue As Boolean = False
    ''' <summary>
    ''' True while the batch loop is paused waiting for Continue. It is also left True when that
    ''' pause ends by Stop, which tells programWorker_DoWork how the loop ended.
    ''' </summary>
    Private _waitingForContinue = False
    ''' <summary>
    ''' Result of the last completed programming run. With a positive Qty it keeps Start disabled,
    ''' so a fixed quantity is programmed only once.
    ''' </summary>
    Private _alreadyProgrammed As Boolean = False
    ''' <summary>
    ''' Copied from the comm settings control by GetMotorProgrammerInformation before each
    ''' programming or recovery run.
    ''' </summary>
    Private _comSelectedPort As Short = 1
    ''' <summary>
    ''' Default recovery folder. GetMotorProgrammerInformation replaces it with the path from the
    ''' settings control.
    ''' </summary>
    Private _recoveryFilePath As String = "C:\Temp"

    ''' <summary>
    ''' Copied from txtSerialNumber by GetSerialNo, so the recovery worker passes a fixed value to
    ''' RecoverCorruptedMotor.
    ''' </summary>
    Private _serialNumber As String = ""

#End Region

#Region "Update Flag"

    ''' <summary>
    ''' SelectValues sets this to False while it assigns combo selections in code. The cboPart,
    ''' cboHP and cboPgm handlers check it and skip their cascading reloads during that time.
    ''' </summary>
    Private update As Boolean = True

#End Region
    Private recoveryThread As System.Threading.Thread

#Region "Event Handlers"

    ''' <summary>
    ''' programWorker runs GetDistributorFile and ProgramMotor off the UI thread. recoverWorker runs
    ''' motor recovery. Both reach the UI through Dispatcher.Invoke or their RunWorkerCompleted
    ''' handlers.
    ''' </summary>
    Private WithEvents programWorker As New System.ComponentModel.BackgroundWorker
    Private WithEvents recoverWorker As New System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Validates the recovery path and COM port before starting programWorker. The IsBusy test
    ''' means a second click during a run does nothing.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnStart.Click
        If Not programWorker.IsBusy Then

            DisableInteraction()
            DisableRecovery()
            DisableContinue()
            DisplayMessage("")

            'Check for COM Port and Recovery file path
            Dim portStr As String = ""
            ' The selected port text has its first three characters removed, so "COM4" becomes
            ' "4". Remove throws if the text is shorter than three characters.
            portStr = Me.ctlSettingsComm.SelectedPort.Remove(0, 3)
            Dim port As Short = 0

            ' Integer.TryParse sets int_temp to 0 when parsing fails, so a non-numeric port ends
            ' up as port 0 and is rejected below.
            If portStr <> "" Then
                Dim str_temp As String = portStr
                Dim int_temp As Integer = port
                Integer.TryParse(str_temp, int_temp)
                port = CType(int_temp, Short)
            End If

            If Me.ctlSettingsPgm.RecoveryPath Is Nothing Then
                Me.DisplayMessage("Please select a recovery file path in the settings tab before programming the motor.")
                Exit Sub
            End If

            If port = 0 Then
                Me.DisplayMessage("Please select a comm port in the settings tab before programming the motor.")
                Exit Sub
            End If

            Me.DisplayMessage("Getting program file.")

            ' Work continues in programWorker_DoWork. Controls disabled above are re-enabled by
            ' programWorker_RunWorkerCompleted.
            programWorker.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The order matters: the program text must be fetched before
    ''' ProgramMotor reads ECMProgram.
    ''' </summary>
    Private Sub programWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles programWorker.DoWork

        Me._waitingForContinue = False

        ' UpdateProgress marshals to the UI thread through the Dispatcher, so the bar can be reset
        ' from here.
        UpdateProgress(0, _batchSize)

        ' Fills ECMProgram and the label data. ProgramMotor and the label printing later read
        ' them.
        GetDistributorFile()

        Dim programmed As Boolean = ProgramMotor()

        'If we aren't waiting for continue, save the value of programmed no matter what, if we are waiting for continue, then we know that it's still being programmed, so don't do anything

        If Not Me._waitingForContinue Or Me._stop Then
            ' _alreadyProgrammed is updated unless the batch loop left while still flagged as
            ' waiting for Continue without a Stop. When Stop was pressed, the result is stored
            ' either way.
            Me._alreadyProgrammed = programmed
        End If

        'Do my own cleanup
        Me._waitingForContinue = False
        Me._stop = False

    End Sub

    ''' <summary>
    ''' Runs back on the UI thread. An exception thrown inside DoWork arrives here in e.Error, and
    ''' its full text is shown before the controls are unlocked.
    ''' </summary>
    Private Sub programWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles programWorker.RunWorkerCompleted
        If Not e.Error Is Nothing Then
            DisplayMessage(e.Error.ToString())
        End If

        EnableInteraction()

    End Sub

    ''' <summary>
    ''' A serial number is required before recovery starts. The value is read again on the worker
    ''' through GetSerialNo.
    ''' </summary>
    Private Sub btnRecover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecover.Click

        If txtSerialNumber.Text = String.Empty Then
            Me.DisplayMessage("Cannot recover program if the serial number is blank.")
            Exit Sub
        End If

        If Not recoverWorker.IsBusy Then

            DisableInteraction()

            DisplayMessage("Attempting to recover motor...")

            recoverWorker.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Reads the serial number and the port and path settings first, then asks the programming
    ''' interface to recover the motor. Throwing here is how failure reaches
    ''' recoverWorker_RunWorkerCompleted through e.Error.
    ''' </summary>
    Private Sub recoverWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles recoverWorker.DoWork

        GetSerialNo()

        GetMotorProgrammerInformation()

        Dim motorRecover As New ProgrammingInterface.MotorProgrammingInterface

        motorRecover.ComPort = _comSelectedPort
        motorRecover.RecoveryFilePath = Me._recoveryFilePath

        Dim recovered As Boolean = False

        ' When Stop has already been pressed, no recovery is attempted and nothing is thrown.
        If Not _stop Then
            recovered = motorRecover.RecoverCorruptedMotor(Me._serialNumber)

            If Not _stop Then
                If Not recovered Then
                    ' The interface's status text is preferred as the error message. A generic
                    ' message is used only when that text is empty.
                    If motorRecover.Status_String <> String.Empty Then
                        Throw New Exception(motorRecover.Status_String)
                    Else
                        Throw New Exception("Could not recover motor")
                    End If
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Shows either the error or the success text. In a batch run, interaction is not re-enabled
    ''' here because programWorker still owns the controls and unlocks them when it completes.
    ''' </summary>
    Private Sub recoverWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles recoverWorker.RunWorkerCompleted
        If Not e.Error Is Nothing Then
            DisplayMessage(e.Error.ToString())
        Else
            DisplayMessage("Motor was programmed and successfully recovered!")
        End If

        If _batchSize = 1 Then
            EnableInteraction()
        End If

        ' EnableRecovery also clears _motorRecovered, so a programming loop that polls that flag
        ' keeps waiting until DisableRecovery sets it again (through Stop or Start).
        EnableRecovery()
    End Sub

#End Region

#Region "Batch Progress Variables and Functions"

    Private Sub GetSerialNo()
        _serialNumber = txtSerialNumber.Text
    End Sub

    ''' <summary>
    ''' Unlocks the selection controls. Quantity and Start then follow Qty: a non-positive Qty
    ''' allows editing, and a positive Qty locks the quantity and blocks Start after a completed
    ''' run.
    ''' </summary>
    Private Sub EnableInteraction()

        btnStart.IsEnabled = True
        cboOEM.IsEnabled = True
        cboPart.IsEnabled = True
        cboMPT.IsEnabled = True
        cboVolts.IsEnabled = True
        cboHP.IsEnabled = True
        cboPgm.IsEnabled = True

        ' For example, with Qty = 5 and _alreadyProgrammed True, txtQty is locked and Start stays
        ' disabled. With Qty = 0, both are enabled again.
        If Qty <= 0 Then
            txtQty.IsEnabled = True
            btnStart.IsEnabled = True
        Else
            txtQty.IsEnabled = False
            If _alreadyProgrammed Then
                btnStart.IsEnabled = False
            End If
        End If

        btnRecover.IsEnabled = True
        txtSerialNumber.IsEnabled = True

        ' Stop only makes sense while a worker runs, so it is turned off whenever interaction
        ' returns.
        btnStop.IsEnabled = False

    End Sub

    ''' <summary>
    ''' Called from the worker through the Dispatcher when a batch motor fails without recovery. It
    ''' shows Continue. btnStart_Click ignores clicks while programWorker is busy.
    ''' </summary>
    Private Sub EnableContinue()
        If Qty <= 0 Then
            btnStart.IsEnabled = True
        End If
        btnContinue.Visibility = Windows.Visibility.Visible

    End Sub

    ''' <summary>
    ''' Clearing _continue here means each pause needs a fresh click on Continue.
    ''' </summary>
    Private Sub DisableContinue()
        btnStart.IsEnabled = False
        btnContinue.Visibility = Windows.Visibility.Collapsed
        _continue = False

    End Sub

    ''' <summary>
    ''' Locks all selection and recovery controls for a run. It also clears _stop, so an earlier
    ''' Stop cannot end the new run.
    ''' </summary>
    Private Sub DisableInteraction()
        btnStart.IsEnabled = False
        cboOEM.IsEnabled = False
        cboPart.IsEnabled = False
        cboMPT.IsEnabled = False
        cboVolts.IsEnabled = False
        cboHP.IsEnabled = False
        cboPgm.IsEnabled = False

        txtQty.IsEnabled = False

        btnRecover.IsEnabled = False
        txtSerialNumber.IsEnabled = False

        btnStop.IsEnabled = True
        _stop = False
    End Sub

    ''' <summary>
    ''' Only raises the flag. The worker loops notice it within about 100 ms. DisableRecovery sets
    ''' _motorRecovered, which also releases a loop waiting for recovery.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        _stop = True
        btnStop.IsEnabled = False
        DisplayMessage("Stopping...please wait...")
        DisableRecovery()
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        _continue = True
    End Sub

    ''' <summary>
    ''' Loads an application file from fixed local folders and returns the distributor file of the
    ''' model whose MdlName equals Pgm. If several models match, the last one wins. Any exception is
    ''' swallowed, and the empty string is returned.
    ''' </summary>
    Private Function TempGetData(ByVal oem As String, ByVal AppName As String, ByVal Pgm As String, ByRef lbl As String) As String
        Dim temp As String = String.Empty
        Try
            Dim app As ECM_Objects.ECM_Application = New ECM_Objects.ECM_Application("C:\Projects\FentaFen\ECM Application Suite\ECM_OBJECTS\")
            Dim appFile As String = "C:\Projects\FentaFen\ECM Application Suite\ECM_TOOLBOX\bin\Applications\" & AppName & ".ECM_Application"
            ' load the application
            app.Load(appFile, "")
            ' get program
            Dim mdl As ECM_Objects.ECM_Model
            ' look for existing application data
            For Each mdl In app.Models
                ' make sure we have the correct model
                If mdl.MdlName = Pgm Then
                    ' Use the distributor version of the file to program the motor with
                    temp = mdl.DistributorFile(oem, lbl, False, Nothing)
                    Dim mpt As String = mdl.MotorProductType
                End If
            Next
        Catch ex As Exception
        End Try

        Return temp
    End Function

    ''' <summary>
    ''' Handles a program choice. It splits the item into application and program names, sets
    ''' quantity and Start, fetches the summary and label data, and shows the summary. It does
    ''' nothing while update is False.
    ''' </summary>
    Private Sub cboPgm_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboPgm.SelectionChanged
        If update Then
            If cboPgm.SelectedItem IsNot Nothing Then
                If cboPgm.SelectedItem.ToString <> SELECTIONTEXT And cboPgm.SelectedItem.ToString() <> "" Then
                    Me.Cursor = System.Windows.Input.Cursors.Wait
                    'Obtain application and program names
                    Dim i As Integer = cboPgm.SelectedItem.ToString.IndexOf(DELIMCHAR)
                    Dim App, Pgm As String
                    If i > -1 Then
                        App = Trim(cboPgm.SelectedItem.ToString.Substring(0, i))
                        Pgm = Trim(cboPgm.SelectedItem.ToString.Substring(i + 1))
                    Else
                        App = Trim(cboPgm.SelectedItem.ToString)
                        Pgm = Trim(cboPgm.SelectedItem.ToString)
                    End If
                    AppName = App
                    PgmName = Pgm
                    GetNotes()

                    Me.Cursor = System.Windows.Input.Cursors.Arrow

                    'See if qty variable should be set, and if the start button should be enabled
                    If Qty <= 0 Then
                        txtQty.Text = "1"

                        txtQty.IsEnabled = True
                        btnStart.IsEnabled = True
                    Else
                        If _alreadyProgrammed Then
                            txtQty.Text = Qty
                            txtQty.IsEnabled = False
                            btnStart.IsEnabled = False
                        Else
                            txtQty.Text = Qty
                            txtQty.IsEnabled = False
                            btnStart.IsEnabled = True
                        End If
                    End If

                    'BEGIN PROGRAM GATHERING CODE

                    GetSummary()

                    Dim lbl As String = String.Empty

                    Dim lblArr(0 To 3) As String

                    ' pubKey is an MD5 over account plus OEM name, salted with the OEM name's
                    ' bytes. encKey is a SHA1 over the account, salted with SLT2. Both results are
                    ' built by ComputeHash.
                    Dim pubKey As String = ComputeHash(WS_Acct & Me.OEM, "MD5", Encoding.UTF8.GetBytes(Me.OEM))
                    Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))

                    'Check if file is legacy
                    If Me.AppName.Contains(".") = False OrElse Me.AppName.ToLower.Contains(ECM_Objects.ECM_Application.AppLegacyFileType.ToLower) Or Me.AppName.ToLower.Contains(ECM_Objects.ECM_Application.AppFileType.ToLower) Then
                        ' Keeps only the text before the first dot, so "MotorApp.ext" becomes
                        ' "MotorApp" before the request.
                        Me.AppName = Me.AppName.Split(".")(0)
                        Me.WebServiceProxy.GetProgramData_V2(WS_Acct, pubKey, encKey, Me.OEM, Me.AppName, Me.PgmName, lbl, False, True)
                        Me.Label = lbl
                        Me.ctlProgramSummaryDisplay.Label = lbl
                        ' In this branch lblArr is never filled, so the summary control receives
                        ' four unset entries.
                        Me.ctlProgramSummaryDisplay.LegacyLabel = lblArr
                    Else
                        Me.WebServiceProxy.GetProgramData(WS_Acct, pubKey, encKey, Me.OEM, Me.AppName, Me.PgmName, lblArr, False)
                        Me.ctlProgramSummaryDisplay.LegacyLabel = lblArr
                        Me.Label = String.Empty
                        Me.ctlProgramSummaryDisplay.Label = String.Empty
                    End If

                    'END PROGRAM GATHERING CODE

                    'BEGIN SUMMARY DISPLAY CODE
                    DisplaySummary()
                    'END SUMMARY DISPLAY CODE
                    recentlyUpdated = True
                Else
                    ' if invalid selection, don't allow the user to continue
                    btnStart.IsEnabled = False
                    txtQty.Text = ""
                    txtQty.IsEnabled = False
                    ctlProgramSummaryDisplay.ClearSummary()
                    AppName = ""
                    PgmName = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps txtQty a positive integer and mirrors it into _batchSize. Assigning txtQty.Text inside
    ''' this handler raises TextChanged again, so the checks run a second time on the corrected
    ''' text.
    ''' </summary>
    Protected Sub txtQty_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs) Handles txtQty.TextChanged

        'Check to make sure the value entered into the text field is valid, if it is not, remove what was just entered
        Dim int_TempVal As Integer = 0
        ' Non-numeric text: an emptied box becomes "1". Otherwise the characters just typed are
        ' removed using the first change's offset and added length. For example, typing "a" at
        ' offset 2 of "12a" leaves "12".
        If Not Integer.TryParse(txtQty.Text, int_TempVal) Then
            e.Handled = True
            If (txtQty.Text = String.Empty) Then
                txtQty.Text = "1"
                _batchSize = 1
                txtQty.SelectAll()
            Else

                txtQty.Text = Trim(txtQty.Text.Remove(e.Changes(0).Offset, e.Changes(0).AddedLength))
            End If
        End If

        'Get the value from the text field, and make sure that it parses correctly, then set the batch size
        Try
            ' Integer.Parse throws on text it cannot read or on overflow, and the Catch then
            ' resets to 1. Values of 1 or less, including 0 and negatives, are also forced to 1.
            If Integer.Parse(txtQty.Text) > 1 Then
                Me.gbBatch.Visibility = Windows.Visibility.Visible
                _batchSize = txtQty.Text
            Else
                txtQty.Text = "1"
                _batchSize = 1
                Me.gbBatch.Visibility = Windows.Visibility.Collapsed
            End If
        Catch ex As Exception
            txtQty.Text = "1"
            _batchSize = 1
            Me.gbBatch.Visibility = Windows.Visibility.Collapsed
        End Try

        'Show or hide the batch controls
        If _batchSize > 1 Then
            Me.btnStop.Visibility = Windows.Visibility.Visible
            Me.btnStart.Margin = New System.Windows.Thickness(0, 15, 0, 5)
            Me.btnStart.Content = "Start Batch"
            Me.spBatchCount.Visibility = Windows.Visibility.Visible
        Else
            Me.btnStop.Visibility = Windows.Visibility.Collapsed
            Me.btnStart.Margin = New System.Windows.Thickness(0, 15, 0, 15)
            Me.btnStart.Content = "Start"
            Me.spBatchCount.Visibility = Windows.Visibility.Collapsed
        End If

        ' The counter starts at the full batch size. UpdateProgress later shows how many remain.
        Me.lblBatchCount.Content = _batchSize.ToString

        Me.UpdateProgress(0, _batchSize)

        Me.DisplayMessage("")

    End Sub
    ''' <summary>
    ''' Choosing a real OEM records its name and its combo index, then fills parts, motor product
    ''' types and the combined program list. The placeholder clears every dependent list.
    ''' </summary>
    Private Sub cboOEM_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboOEM.SelectionChanged
        If Not cboOEM.SelectedItem Is Nothing Then
            If cboOEM.SelectedItem.ToString <> SELECTIONTEXT Then
                ' update OEM
                Me.OEM = cboOEM.SelectedItem.ToString
                ' SelectedIndex counts the placeholder at index 0, so the first OEM in the list
                ' gets OEMID 1. Setting OEM above also looks up its CID through GetCID.
                Me.OEMID = cboOEM.SelectedIndex
                ' display program names
                Me.VisibleProgramName = True
                ' populate other combo boxes
                PopulateListParts()
                ' Order matters: GetProgramsByOEM walks cboPart.Items, so the parts must be loaded
                ' first.
                PopulateListMPTs()
                GetProgramsByOEM()
            Else
                Me.VisibleProgramName = False
                cboPgm.Items.Clear()
                cboPart.Items.Clear()
                cboMPT.Items.Clear()
                cboHP.Items.Clear()
                cboVolts.Items.Clear()
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' b1 is True when a real part is selected. b2 is True only when product type, HP and volts all
    ''' hold real values. A part lists its programs, a full filter without a part lists programs
    ''' too, and neither reloads every OEM program and blocks Start.
    ''' </summary>
    Private Sub cboPart_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboPart.SelectionChanged
        If update Then
            Dim b1 As Boolean = False
            Dim b2 As Boolean = True
            If Not cboPart.SelectedItem Is Nothing Then
                If cboPart.SelectedItem.ToString() <> SELECTIONTEXT Then
                    b1 = True
                End If
            End If
            If Not cboMPT.SelectedItem Is Nothing Then
                If cboMPT.SelectedItem.ToString = SELECTIONTEXT Then
                    b2 = False
                End If
            Else
                b2 = False
            End If

            If Not cboHP.SelectedItem Is Nothing Then
                If cboHP.SelectedItem.ToString = SELECTIONTEXT Then
                    b2 = False
                End If
            Else
                b2 = False
            End If

            If Not cboVolts.SelectedItem Is Nothing Then
                If cboVolts.SelectedItem.ToString = SELECTIONTEXT Then
                    b2 = False
                End If
            Else
                b2 = False
            End If

            If b1 Then
                Me.VisibleProgramName = True
                ' update Part number
                Me.PartNumber = cboPart.SelectedItem.ToString
                ' populate program names
                PopulatePgms()
            ElseIf Not b1 And Not b2 Then
                GetProgramsByOEM()
                txtQty.Text = ""
                txtQty.IsEnabled = False
                btnStart.IsEnabled = False
            ElseIf b2 And Not b1 Then
                PopulatePgms()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same b1 and b2 tests as the part handler, but without the update check. A real voltage is
    ''' stored and fills the HP list. The placeholder clears HP and may fall back to the full OEM
    ''' program list.
    ''' </summary>
    Private Sub cboVolts_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboVolts.SelectionChanged
        Dim b1 As Boolean = False
        Dim b2 As Boolean = True
        If Not cboPart.SelectedItem Is Nothing Then
            If cboPart.SelectedItem.ToString() <> SELECTIONTEXT Then
                b1 = True
            End If
        End If
        If Not cboMPT.SelectedItem Is Nothing Then
            If cboMPT.SelectedItem.ToString = SELECTIONTEXT Then
                b2 = False
            End If
        Else
            b2 = False
        End If

        If Not cboHP.SelectedItem Is Nothing Then
            If cboHP.SelectedItem.ToString = SELECTIONTEXT Then
                b2 = False
            End If
        Else
            b2 = False
        End If

        If Not cboVolts.SelectedItem Is Nothing Then
            If cboVolts.SelectedItem.ToString = SELECTIONTEXT Then
                b2 = False
            End If
        Else
            b2 = False
        End If

        If Not cboVolts.SelectedItem Is Nothing Then
            If cboVolts.SelectedItem.ToString() <> SELECTIONTEXT Then
                ' update volts
                Me.MotorVolts = cboVolts.SelectedItem.ToString
                ' populate hp
                PopulateListHPs()
            Else
                ' clear hp
                cboHP.Items.Clear()
                If Not b1 And Not b2 Then
                    GetProgramsByOEM()
                    txtQty.Text = ""
                    txtQty.IsEnabled = False
                    btnStart.IsEnabled = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' A real HP value is stored and refreshes the program list. The placeholder falls back to
    ''' every OEM program only when neither a part nor a full filter is selected.
    ''' </summary>
    Private Sub cboHP_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboHP.SelectionChanged
        If update Then
            Dim b1 As Boolean = False
            Dim b2 As Boolean = True
            If Not cboPart.SelectedItem Is Nothing Then
                If cboPart.SelectedItem.ToString() <> SELECTIONTEXT Then
                    b1 = True
                End If
            End If
            If Not cboMPT.SelectedItem Is Nothing Then
                If cboMPT.SelectedItem.ToString = SELECTIONTEXT Then
                    b2 = False
                End If
            Else
                b2 = False
            End If

            If Not cboHP.SelectedItem Is Nothing Then
                If cboHP.SelectedItem.ToString = SELECTIONTEXT Then
                    b2 = False
                End If
            Else
                b2 = False
            End If

            If Not cboVolts.SelectedItem Is Nothing Then
                If cboVolts.SelectedItem.ToString = SELECTIONTEXT Then
                    b2 = False
                End If
            Else
                b2 = False
            End If

            If Not cboHP.SelectedItem Is Nothing Then
                If cboHP.SelectedItem.ToString() <> SELECTIONTEXT Then
                    Me.VisibleProgramName = True
                    'Update the HP number
                    Me.MotorHP = cboHP.SelectedItem.ToString
                    ' populate program names
                    PopulatePgms()
                Else
                    If Not b1 And Not b2 Then
                        GetProgramsByOEM()
                        txtQty.Text = ""
                        txtQty.IsEnabled = False
                        btnStart.IsEnabled = False
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' A real product type is stored. The type with id 3 gets a fixed "Any" voltage and goes
    ''' straight to HP, while other types load their voltage list. The placeholder clears volts and
    ''' HP.
    ''' </summary>
    Private Sub cboMPT_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboMPT.SelectionChanged
        Dim b1 As Boolean = False
        Dim b2 As Boolean = True
        If Not cboPart.SelectedItem Is Nothing Then
            If cboPart.SelectedItem.ToString() <> SELECTIONTEXT Then
                b1 = True
            End If
        End If
        If Not cboMPT.SelectedItem Is Nothing Then
            If cboMPT.SelectedItem.ToString = SELECTIONTEXT Then
                b2 = False
            End If
        Else
            b2 = False
        End If

        If Not cboHP.SelectedItem Is Nothing Then
            If cboHP.SelectedItem.ToString = SELECTIONTEXT Then
                b2 = False
            End If
        Else
            b2 = False
        End If

        If Not cboVolts.SelectedItem Is Nothing Then
            If cboVolts.SelectedItem.ToString = SELECTIONTEXT Then
                b2 = False
            End If
        Else
            b2 = False
        End If

        If Not cboMPT.SelectedItem Is Nothing Then
            If cboMPT.SelectedItem.ToString() <> SELECTIONTEXT Then
                ' update MPT
                Me.MotorProductType = cboMPT.SelectedItem.ToString
                ' populate Volts and HP if 3 Phase, otherwise populate Volts
                If Me.motorProductTypes(MotorProductType) <> 3 Then
                    PopulateListVolts()
                Else
                    ' populate Volts
                    cboVolts.Items.Clear()
                    ' Selecting "Any" raises cboVolts_SelectionChanged, which records "Any" as
                    ' MotorVolts and loads the HP list before the call below.
                    cboVolts.Items.Add("Any")
                    cboVolts.SelectedIndex = 0
                    ' populate hp
                    PopulateListHPs()
                End If
            Else
                ' clear volts and hp
                cboVolts.Items.Clear()
                cboHP.Items.Clear()
                If Not b1 And Not b2 Then
                    GetProgramsByOEM()
                    txtQty.Text = ""
                    txtQty.IsEnabled = False
                    btnStart.IsEnabled = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs once at creation, skipping the work in the designer. It configures the settings panes,
    ''' creates the web proxy and empty data sets, and stores the current COM port. The order
    ''' matters: every later lookup needs the proxy and data sets built here.
    ''' </summary>
    Private Sub ctlProgrammer_Initialized(sender As Object, e As System.EventArgs) Handles Me.Initialized

        If Not System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime Then
            'Hide Log and Programming Pane
            expLog.Visibility = Windows.Visibility.Collapsed
            spProgram.Visibility = Windows.Visibility.Collapsed
            Me.ctlCableTesting.Visibility = Windows.Visibility.Collapsed
            recoveryGrid.Visibility = Windows.Visibility.Collapsed

            Me.ctlSettingsPgm.VisibleRecoveryPath = True
            Me.ctlSettingsPgm.Visibility = Windows.Visibility.Visible
            Me.ctlSettingsPgm.VisibleFolderPrograms = False
            Me.ctlSettingsPgm.FolderPrograms = ""
            Me.ctlSettingsPgm.VisibleFolderLicence = False
            Me.ctlSettingsPgm.FolderLicence = ""
            Me.ctlSettingsPgm.UploadToProduction = True
            Me.ctlSettingsPgm.VisibleFolderLabel = False
            Me.ctlSettingsPgm.FolderLabel = ""
            Me.ctlSettingsPgm.PrinterName = ""
            Me.ctlSettingsPgm.FolderProgramsDistributor = ""
            Me.ctlSettingsPgm.DistributorProgrammingManual = False
            Me.ctlSettingsPgm.DistributorProgrammingFrequency = ""
            Me.ctlSettingsPgm.DistributorProgrammingSyncAutomatic = False
            Me.ctlSettingsPgm.VisibleCustomError = False
            Me.ctlSettingsPgm.FolderCustomError = ""
            Me.ctlSettingsPgm.VisibleFilter = False
            Me.ctlSettingsPgm.FolderFilter = ""
            Me.ctlSettingsPgm.VisibleLinkMode = False
            Me.ctlSettingsPgm.FolderLinkMode = ""
            Me.ctlSettingsPgm.VisibleProgrammingBehavior = False
            Me.ctlSettingsPgm.ProgrammingBehaviorAllowReprogram = False
            Me.ctlSettingsPgm.ProgrammingBehaviorPulseMotor = False
            Me.ctlSettingsPgm.VisibleUpload = False

            Me.ctlSettingsComm.Visibility = Windows.Visibility.Visible
            Me.ctlSettingsComm.VisibleThreshold = False
            Me.ctlSettingsComm.ConnectorThreshold = 1

            Me.ctlSettingsPgm.VisibleDistributorProgramming = False

            ' The proxy exists only from here on. The list, summary and program-data calls in this
            ' class all use it.
            Me.m_ws = New ECM_Proxy.FileOperationsProxy()
            Me.m_ws.UploadToProduction = True

            'Hide batch group box
            Me.gbBatch.Visibility = Windows.Visibility.Collapsed

            ' show program selection pane
            spProgram.Visibility = Windows.Visibility.Visible
            ' populate data sets
            ds_OEM = New DataSet
            ds_ListParts = New DataSet
            ds_ListMPTs = New DataSet
            ds_Pgms = New DataSet
            ds_Volts = New DataSet
            ds_HP = New DataSet
            ' clear text, etc.
            ctlProgramSummaryDisplay.ClearSummary()
            ' SaveCommPort parses the port digits, so a port text that is not "COM" plus a number
            ' throws here during initialization.
            SaveCommPort()
            motorProductTypes = New Dictionary(Of String, Integer)
        End If
    End Sub
    ''' <summary>
    ''' Set by cboPgm_SelectionChanged and consumed once by cboPgm_Selected, so one selection is not
    ''' fetched twice.
    ''' </summary>
    Private recentlyUpdated As Boolean = False
    ''' <summary>
    ''' When the drop-down closes without a new selection, for example on reopening and closing on
    ''' the same item, this handler refreshes the summary and label data for the current item. It
    ''' always resets progress and the message.
    ''' </summary>
    Private Sub cboPgm_Selected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPgm.DropDownClosed
        If recentlyUpdated Then
            recentlyUpdated = False
        Else

            If Not cboPgm.SelectedItem Is Nothing Then
                If cboPgm.SelectedItem.ToString <> SELECTIONTEXT And cboPgm.SelectedItem.ToString <> "" Then

                    Me.GetSummary()

                    Dim lbl As String = String.Empty
                    Dim lblArr(0 To 3) As String

                    Dim pubKey As String = ComputeHash(WS_Acct & Me.OEM, "MD5", Encoding.UTF8.GetBytes(Me.OEM))
                    Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))

                    ' Same legacy-name test as in cboPgm_SelectionChanged. In the non-legacy
                    ' branch the label array is not kept, and Label is set to the empty lbl.
                    If Me.AppName.Contains(".") = False OrElse Me.AppName.ToLower.Contains(ECM_Objects.ECM_Application.AppLegacyFileType.ToLower) Or Me.AppName.ToLower.Contains(ECM_Objects.ECM_Application.AppFileType.ToLower) Then

                        Me.AppName = Me.AppName.Split(".")(0)
                        Me.WebServiceProxy.GetProgramData_V2(WS_Acct, pubKey, encKey, Me.OEM, Me.AppName, Me.PgmName, lbl, False, True)
                        Me.Label = lbl
                        Me.ctlProgramSummaryDisplay.Label = lbl
                    Else
                        Me.WebServiceProxy.GetProgramData(WS_Acct, pubKey, encKey, Me.OEM, Me.AppName, Me.PgmName, lblArr, False)
                        Me.Label = lbl
                        Me.ctlProgramSummaryDisplay.Label = lbl
                    End If

                    DisplaySummary()
                End If
            End If

        End If

        Me.UpdateProgress(0, _batchSize)

        Me.DisplayMessage("")

    End Sub

    ''' <summary>
    ''' Entry point for callers that set the properties first. Either AppName, PgmName and CID, or
    ''' CID and PartNumber, must be non-empty. The OEM is resolved from the CID, the program and
    ''' summary are loaded, and any other combination throws.
    ''' </summary>
    Public Sub LoadInfo()

        If AppName <> "" And PgmName <> "" And CID <> "" Then
            ' Resolves OEM and OEMID from CID. If no row matches, both keep their unset values and
            ' the check below throws.
            Me.GetOEMInformation()

            Me.btnStart.IsEnabled = True

            If Me.OEM <> "" And OEMID <> -1 Then

                'BEGIN Program summary generation
                GetSummary2()

                ' Throws only when volts, HP, product type and part number all came back empty or
                ' Nothing.
                If MotorVolts Is Nothing OrElse MotorVolts.Length = 0 Then
                    If MotorHP Is Nothing OrElse MotorHP.Length = 0 Then
                        If MotorProductType Is Nothing OrElse MotorProductType.Length = 0 Then
                            If PartNumber Is Nothing OrElse PartNumber.Length = 0 Then
                                Throw New Exception(String.Format("Could not obtain the motor product type and the part number from the specified OEM, Application Name, and Program Name. OEM = {0}; AppName = {1}; PgmName = {2}. Make sure a record for this application exists in the database.", Me.OEM, Me.AppName, Me.PgmName))
                            End If
                        End If
                    End If
                End If

                Dim lbl As String = String.Empty
                Dim lblArr(0 To 3) As String

                Dim pubKey As String = ComputeHash(WS_Acct & Me.OEM, "MD5", Encoding.UTF8.GetBytes(Me.OEM))
                Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))

                If Me.AppName.Contains(".") = False OrElse Me.AppName.ToLower.Contains(ECM_Objects.ECM_Application.AppLegacyFileType.ToLower) Or Me.AppName.ToLower.Contains(ECM_Objects.ECM_Application.AppFileType.ToLower) Then
                    Me.AppName = Me.AppName.Split(".")(0)
                    Me.WebServiceProxy.GetProgramData_V2(WS_Acct, pubKey, encKey, Me.OEM, Me.AppName, Me.PgmName, lbl, False, True)
                    Me.Label = lbl
                    Me.ctlProgramSummaryDisplay.Label = lbl
                Else
                    Me.WebServiceProxy.GetProgramData(WS_Acct, pubKey, encKey, Me.OEM, Me.AppName, Me.PgmName, lblArr, False)
                    Me.Label = lbl
                    Me.ctlProgramSummaryDisplay.Label = lbl
                End If

                'END program summary generation

                Me.PopulatePgms3()

                DisplaySummary()

            Else
                Throw New Exception(String.Format("Could not find the OEM from the specified CID. CID = {0}", Me.CID))
            End If

        ElseIf (Me.CID <> "" And Me.PartNumber <> "") Then
            Me.GetOEMInformation()

            If Me.OEM <> "" And OEMID <> -1 Then
                ' GetPrograms2 appends to cboPgm without first clearing it. PopulatePgms2 further
                ' down clears the list and runs the same lookup again.
                Me.GetPrograms2()
                Me.btnStart.IsEnabled = True

                Me.txtQty.Text = "1"
                Me.txtQty.IsEnabled = True

                If Me.AppName <> "" And Me.PgmName <> "" Then

                    Me.GetSummary2()

                    Dim lbl As String = String.Empty

                    lbl = String.Empty

                    Dim pubKey As String = ComputeHash(WS_Acct & Me.OEM, "MD5", Encoding.UTF8.GetBytes(Me.OEM))
                    Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))

                    WebServiceProxy.GetProgramData_V2(WS_Acct, pubKey, encKey, Me.OEM, Me.AppName, Me.PgmName, lbl, False, True)
                    Me.Label = lbl
                    Me.ctlProgramSummaryDisplay.Label = lbl
                    PopulatePgms2()

                    DisplaySummary()
                End If
            Else
                Throw New Exception(String.Format("Could not find the OEM from the specified CID. CID = {0}", Me.CID))
            End If
        Else
            Throw New Exception(String.Format("Cannot continue with programming. Either 'AppName' and 'PgmName' and 'CID' must be non-empty, OR 'CID' and 'PartNumber' must be non-empty. AppName = {0}; PgmName = {1}; CID = {2}; PartNumber = {3}", AppName, PgmName, CID, PartNumber))
        End If
        ' Both modes end here. The label fields passed in by the caller go to the summary control
        ' for printing.
        Me.ctlProgramSummaryDisplay.Lbl1 = Me.Lbl1
        Me.ctlProgramSummaryDisplay.Lbl2 = Me.Lbl2
        Me.ctlProgramSummaryDisplay.Lbl3 = Me.Lbl3
        Me.ctlProgramSummaryDisplay.Lbl4 = Me.Lbl4
        Me.ctlProgramSummaryDisplay.Lbl5 = Me.Lbl5
        Me.ctlProgramSummaryDisplay.Lbl6 = Me.Lbl6
        Me.ctlProgramSummaryDisplay.TransactionInfo = Me.TransactionInfo

        ' Builds the name-to-id map for motor product types after the program is loaded. This adds
        ' to the existing dictionary, so a name already present throws ArgumentException.
        GetListMPTs()

        If Me.ds_ListMPTs.Tables.Count > 0 Then
            For i As Integer = 0 To Me.ds_ListMPTs.Tables(0).Rows.Count - 1
                motorProductTypes.Add(Me.ds_ListMPTs.Tables(0).Rows(i).Item(1).ToString(), Integer.Parse(Me.ds_ListMPTs.Tables(0).Rows(i).Item(0)))
            Next
        End If

        ' A positive Qty fixed by the caller is shown and locked. Otherwise the user may edit the
        ' quantity.
        If Qty <= 0 Then
            Me.txtQty.IsEnabled = True
        Else
            txtQty.Text = Qty.ToString()
            Me.txtQty.IsEnabled = False
        End If

    End Sub

#Region "Batching Threads and Protection"

    ''' <summary>
    ''' Stores the values, then runs the parameterless overload on the UI thread through
    ''' Dispatcher.Invoke. The call blocks until the UI has updated, so it works from both the
    ''' worker and the UI thread.
    ''' </summary>
    Private Sub UpdateProgress(ByVal CurVal As Long, ByVal BatchSize As Long)
        Me._curVal = CurVal
        Me._batchSize = BatchSize

        Me.Dispatcher.Invoke(Windows.Threading.DispatcherPriority.Normal, New System.Action(AddressOf UpdateProgress))

    End Sub

    ''' <summary>
    ''' Only batches of two or more show progress. For example, with batch size 5 and current value
    ''' 2, the bar shows 2 and the counter shows 3 motors remaining.
    ''' </summary>
    Private Sub UpdateProgress()

        If Me._batchSize >= 2 Then

            Me.batchProgress.Maximum = _batchSize
            Me.batchProgress.Minimum = 0

            ' A current value above the maximum is not written to the bar, though the counter
            ' still subtracts it.
            If Me._curVal <= Me._batchSize Then
                Me.batchProgress.Value = Me._curVal
            End If

            Me.lblBatchCount.Content = (Me._batchSize - Me._curVal).ToString

        End If


    End Sub

#End Region

#End Region ' Event Handlers

    ''' <summary>
    ''' Looks for the row whose column 2 equals CID, ignoring case and surrounding spaces. The id
    ''' comes from column 0 and the name from column 1. Setting OEM then triggers a second OEM list
    ''' lookup through GetCID.
    ''' </summary>
    Private Sub GetOEMInformation()
        ' search for CID
        If CID <> "" Then
            GetListOEMS()
            If ds_OEM.Tables.Count > 0 Then
                For i As Integer = 0 To Me.ds_OEM.Tables(0).Rows.Count - 1
                    If Trim(Me.ds_OEM.Tables(0).Rows(i).Item(2).ToString).ToLower = Trim(CID).ToLower Then
                        ' update OEM
                        Me.OEMID = Integer.Parse(Me.ds_OEM.Tables(0).Rows(i).Item(0))
                        Me.OEM = Me.ds_OEM.Tables(0).Rows(i).Item(1).ToString
                        Exit For
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Finds the first row whose column 1 equals OEM exactly, including case, and copies its column
    ''' 2 into CID. Nothing changes when no row matches.
    ''' </summary>
    Private Sub GetCID()
        ' get cid
        If OEM <> "" Then
            GetListOEMS()
            If ds_OEM.Tables.Count > 0 Then
                For i As Integer = 0 To Me.ds_OEM.Tables(0).Rows.Count - 1
                    If Me.ds_OEM.Tables(0).Rows(i).Item(1).ToString = OEM Then
                        Me.CID = Me.ds_OEM.Tables(0).Rows(i).Item(2).ToString
                        Exit For
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Advances the cable wear bar by one per programming attempt, stopping at the bar's Maximum.
    ''' The event fires before the increment whenever the value is a multiple of 10. For example, at
    ''' 20 the event reports 20 and the bar then moves to 21.
    ''' </summary>
    Private Sub IncrementCableCount()

        'Only send a message when the count is on 10
        If Me.ctlCableTesting.pbCableWearIndicator.Value Mod 10 = 0 Then
            RaiseEvent CurrentConnectorThreshold_Changed(CType(Me.ctlCableTesting.pbCableWearIndicator.Value, Int16), New EventArgs())
        End If

        Dim curVal As Double = Me.ctlCableTesting.pbCableWearIndicator.Value
        Dim maxVal As Double = Me.ctlCableTesting.pbCableWearIndicator.Maximum
        If curVal < maxVal Then
            Me.ctlCableTesting.pbCableWearIndicator.Value = Me.ctlCableTesting.pbCableWearIndicator.Value + 1
        End If

    End Sub

    ''' <summary>
    ''' Both overloads forward to the message display control. One takes a structured error and the
    ''' other plain text.
    ''' </summary>
    Private Sub DisplayMessage(ByVal ErrorToDisplay As ECMErrorMessage)
        Me.ctlErrorMessageDisplay.DisplayMessage(ErrorToDisplay)
    End Sub

    Private Sub DisplayMessage(ByVal MessageToDisplay As String)
        Me.ctlErrorMessageDisplay.DisplayMessage(MessageToDisplay)
    End Sub

    Private Sub updateDB()

    End Sub

    ''' <summary>
    ''' Fetches the program text into ECMProgram with the same keys as the selection handlers.
    ''' Product type "3", or a type containing "ECM 2.3", fills the four-entry label array. Any
    ''' other type fills the single Label string. BeginPrinting uses the same test, so the label it
    ''' prints matches what was fetched.
    ''' </summary>
    Private Sub GetDistributorFile()

        Dim lbl As String = String.Empty

        Dim lblArr(0 To 3) As String

        Dim pubKey As String = ComputeHash(WS_Acct & Me.OEM, "MD5", Encoding.UTF8.GetBytes(Me.OEM))
        Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))

        If Me.MotorProductType <> "3" AndAlso Not Me.MotorProductType.Contains("ECM 2.3") Then
            ECMProgram = WebServiceProxy.GetProgramData_V2(WS_Acct, pubKey, encKey, Me.OEM, Me.AppName, Me.PgmName, lbl, Me.ChkCID, True)
            Me.Label = lbl
        Else
            ECMProgram = WebServiceProxy.GetProgramData(WS_Acct, pubKey, encKey, Me.OEM, Me.AppName, Me.PgmName, lblArr, Me.ChkCID)
            Me.m_LabelArray = lblArr
        End If

    End Sub

    ''' <summary>
    ''' Resets Notes, which also clears the notes shown in the summary through the Notes setter.
    ''' </summary>
    Private Sub GetNotes()
        ' create note tracking string
        Notes = ""

    End Sub

#Region "Programming / Recovery"
    ''' <summary>
    ''' Runs on programWorker. It programs one motor, or a batch of _batchSize motors with a cable
    ''' disconnect and reconnect between them. After a failure it waits for recovery or Continue,
    ''' and Stop ends it. It returns the result of the last programming attempt.
    ''' </summary>
    Private Function ProgramMotor() As Boolean

        Dim tstPgmmtr As New ProgrammingInterface.MotorProgrammingInterface()
        ' The COM port and recovery path are read from settings controls, so the copy is made on
        ' the UI thread.
        Me.Dispatcher.Invoke(Windows.Threading.DispatcherPriority.Normal, New System.Action(AddressOf GetMotorProgrammerInformation))

        tstPgmmtr.ComPort = _comSelectedPort
        tstPgmmtr.RecoveryFilePath = Me._recoveryFilePath

        ' 1-based number of the motor being programmed, used in messages and compared against the
        ' batch size.
        Dim int_progress As Integer = 1

        Dim programmed As Boolean = False


        ' An empty program means the web service found nothing for the current selection.
        If ECMProgram <> "" Then

            If _batchSize > 1 Then

                UpdateProgress(0, _batchSize)
                Dim batchSize As Integer = _batchSize
                ' The batch size is copied to a local variable, so later changes to _batchSize
                ' through UpdateProgress cannot change how many motors the loop programs.
                While (int_progress <= batchSize) And Not _stop

                    ' The wear count goes up for every attempt, whether or not it succeeds.
                    Me.Dispatcher.Invoke(Windows.Threading.DispatcherPriority.Normal, New System.Action(AddressOf IncrementCableCount))

                    If _stop Then
                        Exit While
                    End If

                    DisplayMessage("Programming Motor #" & int_progress.ToString & " - DO NOT DISCONNECT CABLE!")
                    ' Blocks until the interface finishes with this motor. Stop is checked again
                    ' right after, because it may have been pressed during programming.
                    programmed = tstPgmmtr.ProgramMotor(ECMProgram)

                    If _stop Then
                        Exit While
                    End If

                    If programmed Then
                        If _stop Then
                            Exit While
                        Else
                            ' Progress is reported before the counter moves. For example, after
                            ' motor 1 of 3 succeeds, the bar shows 1, the counter shows 2 left,
                            ' and int_progress becomes 2.
                            UpdateProgress(int_progress, batchSize)


                            int_progress = int_progress + 1

                            If int_progress > batchSize Then
                                If programmed Then
                                    DisplayMessage("Batch processing complete all motors programmed")
                                End If

                            Else
                                If programmed Then
                                    DisplayMessage("Motor #" & (int_progress - 1).ToString & " programmed successfully!")
                                End If
                            End If

                            ' One label is printed per successful motor, on the UI thread through
                            ' PrintLabel.
                            PrintLabel()

                            If _stop Then
                                Exit While
                            Else
                                If int_progress <= batchSize Then
                                    If _stop Then
                                        Exit While
                                    Else
                                        ' Between motors, the loop polls the cable every 100 ms.
                                        ' It first waits while the connection test reports a
                                        ' connection, then while it reports none, so the next
                                        ' motor is programmed only after a fresh connect. Stop
                                        ' breaks either wait.
                                        Me.DisplayMessage("Motor #" & (int_progress - 1).ToString + " - Waiting for cable to disconnect.")
                                        If Not ComPort Is Nothing Then
                                            While ComPort.TestCableConnections(64, ECM_Objects.UserMemory.ProductTypes.All) And Not _stop
                                                System.Threading.Thread.Sleep(100)
                                            End While

                                            If Not _stop Then
                                                Me.DisplayMessage("Motor #" & int_progress.ToString + " - Waiting for cable to connect.")
                                                While Not ComPort.TestCableConnections(64, ECM_Objects.UserMemory.ProductTypes.All) And Not _stop
                                                    System.Threading.Thread.Sleep(100)
                                                End While
                                                If _stop Then
                                                    ' On a Stop during the wait, TestPort is called on
                                                    ' the comm manager before leaving the loop.
                                                    Me.ComPort.TestPort()
                                                    Exit While
                                                End If
                                            Else
                                                Me.ComPort.TestPort()
                                                Exit While
                                            End If
                                        Else
                                            ' Without a comm manager, assigning SelectedPort
                                            ' creates one for the chosen port before the same
                                            ' disconnect and connect waits.
                                            SelectedPort = _comSelectedPort
                                            While ComPort.TestCableConnections(64, ECM_Objects.UserMemory.ProductTypes.All) And Not _stop
                                                System.Threading.Thread.Sleep(100)
                                            End While

                                            If Not _stop Then
                                                Me.DisplayMessage("Motor #" & int_progress.ToString + " - Waiting for cable to connect.")
                                                While Not ComPort.TestCableConnections(64, ECM_Objects.UserMemory.ProductTypes.All) And Not _stop
                                                    System.Threading.Thread.Sleep(100)
                                                End While
                                                If _stop Then
                                                    Me.ComPort.TestPort()
                                                    Exit While
                                                End If
                                            Else
                                                Me.ComPort.TestPort()
                                                Exit While
                                            End If
                                        End If

                                    End If
                                End If
                            End If


                        End If
                    ElseIf _stop Then
                        Exit While
                    Else
                        ' The failure message includes the interface status text and the whole
                        ' program text.
                        DisplayMessage("Programming motor #" & int_progress.ToString & " unsuccessful:  " & tstPgmmtr.Status_String & vbCrLf & ECMProgram)
                        ' Status codes 330 and 120 offer recovery through the recovery panel. Any
                        ' other code pauses the batch until Continue or Stop.
                        If tstPgmmtr.Status_Code = 330 Or tstPgmmtr.Status_Code = 120 Then
                            ' EnableRecovery clears _motorRecovered. The loop below then sleeps
                            ' until that flag is set again or Stop is pressed.
                            Me.Dispatcher.Invoke(System.Windows.Threading.DispatcherPriority.Normal, New System.Action(AddressOf EnableRecovery))

                            While Not _motorRecovered And Not _stop
                                System.Threading.Thread.Sleep(100)
                            End While

                            If _stop Then
                                Exit While
                            Else
                                ' Once the recovery wait ends without Stop, the motor counts as
                                ' done, just as a success does, and the loop moves to the cable
                                ' wait for the next one.
                                UpdateProgress(int_progress, batchSize)
                                int_progress = int_progress + 1

                                If int_progress > batchSize Then
                                    ' Here programmed is still False from the failed attempt, so
                                    ' neither completion message is shown on this path.
                                    If programmed Then
                                        DisplayMessage("Batch processing complete all motors programmed")
                                    End If

                                Else
                                    If programmed Then
                                        DisplayMessage("Motor #" & (int_progress - 1).ToString & " programmed successfully!")
                                    End If

                                End If

                                PrintLabel()

                                If int_progress <= batchSize Then
                                    If _stop Then
                                        Exit While
                                    Else
                                        Me.DisplayMessage("Motor #" & (int_progress - 1).ToString + " - Waiting for cable to disconnect.")
                                        If Not ComPort Is Nothing Then
                                            While ComPort.TestCableConnections(64, ECM_Objects.UserMemory.ProductTypes.All) And Not _stop
                                                System.Threading.Thread.Sleep(100)
                                            End While

                                            If Not _stop Then
                                                Me.DisplayMessage("Motor #" & int_progress.ToString + " - Waiting for cable to connect.")
                                                While Not ComPort.TestCableConnections(64, ECM_Objects.UserMemory.ProductTypes.All) And Not _stop
                                                    System.Threading.Thread.Sleep(100)
                                                End While
                                                If _stop Then
                                                    Me.ComPort.TestPort()
                                                    Exit While
                                                End If
                                            Else
                                                Me.ComPort.TestPort()
                                                Exit While
                                            End If
                                        Else
                                            SelectedPort = _comSelectedPort
                                            While ComPort.TestCableConnections(64, ECM_Objects.UserMemory.ProductTypes.All) And Not _stop
                                                System.Threading.Thread.Sleep(100)
                                            End While

                                            If Not _stop Then
                                                Me.DisplayMessage("Motor #" & int_progress.ToString + " - Waiting for cable to connect.")
                                                While Not ComPort.TestCableConnections(64, ECM_Objects.UserMemory.ProductTypes.All) And Not _stop
                                                    System.Threading.Thread.Sleep(100)
                                                End While
                                                If _stop Then
                                                    Me.ComPort.TestPort()
                                                    Exit While
                                                End If
                                            Else
                                                Me.ComPort.TestPort()
                                                Exit While
                                            End If
                                        End If

                                    End If
                                End If

                            End If
                        Else
                            'Set the waiting for continue flag here
                            Me._waitingForContinue = True
                            Me.Dispatcher.Invoke(Windows.Threading.DispatcherPriority.Normal, New System.Action(AddressOf EnableContinue))

                            ' Leaves the pause on Continue, on Stop, or when the waiting flag is
                            ' cleared elsewhere.
                            While Not _continue And Not _stop And Me._waitingForContinue
                                System.Threading.Thread.Sleep(100)
                            End While

                            Me.Dispatcher.Invoke(System.Windows.Threading.DispatcherPriority.Normal, New System.Action(AddressOf DisableContinue))

                            'Exit if stop got hit, otherwise, code will get stuck
                            If _stop Or Not Me._waitingForContinue Then
                                Me._waitingForContinue = True
                                Exit While
                            Else
                                Me._waitingForContinue = False
                            End If
                        End If

                    End If
                End While

            Else
                ' Single-motor path: one attempt. On failure with a recovery code, it waits for
                ' the recovery flag.
                Me.Dispatcher.Invoke(Windows.Threading.DispatcherPriority.Normal, New System.Action(AddressOf IncrementCableCount))

                If Not _stop Then
                    DisplayMessage("Motor programming in progress - DO NOT DISCONNECT CABLE!")
                    programmed = tstPgmmtr.ProgramMotor(ECMProgram)
                    If Not _stop Then
                        If programmed Then

                            DisplayMessage("Motor programmed successfully")
                            PrintLabel()
                        Else
                            DisplayMessage("Programming motor #" & int_progress.ToString & " unsuccessful:  " & tstPgmmtr.Status_String & vbCrLf & ECMProgram)
                            If tstPgmmtr.Status_Code = 330 Or tstPgmmtr.Status_Code = 120 Then
                                Me.Dispatcher.Invoke(System.Windows.Threading.DispatcherPriority.Normal, New System.Action(AddressOf EnableRecovery))

                                ' This wait checks only _motorRecovered. Stop releases it because
                                ' btnStop_Click calls DisableRecovery, which sets the flag.
                                While Not _motorRecovered
                                    System.Threading.Thread.Sleep(100)
                                End While
                                ' After recovery, the label is printed just as for a successful
                                ' motor.
                                PrintLabel()
                            End If
                        End If
                    End If
                End If
            End If
        Else
            DisplayMessage("Program does not exist for the provided parameters.")
        End If

        ' A stopped run resets the progress display and clears the status message.
        If _stop Then
            UpdateProgress(0, _batchSize)
            DisplayMessage("")
        End If

        Return programmed

    End Function

    ''' <summary>
    ''' Shows the recovery panel and clears _motorRecovered, which is the flag the programming loops
    ''' wait on. Runs on the UI thread through the Dispatcher.
    ''' </summary>
    Private Sub EnableRecovery()

        Me.recoveryGrid.Visibility = Windows.Visibility.Visible
        Me.btnRecover.IsEnabled = True
        Me.txtSerialNumber.IsEnabled = True

        _motorRecovered = False

    End Sub

    ''' <summary>
    ''' Hides the recovery panel and sets _motorRecovered, which releases any programming loop
    ''' waiting for recovery.
    ''' </summary>
    Private Sub DisableRecovery()

        Me.recoveryGrid.Visibility = Windows.Visibility.Collapsed
        _motorRecovered = True

    End Sub


    ''' <summary>
    ''' Copies the port number, with "COM" removed as in SaveCommPort, and the recovery path into
    ''' fields that worker code can read. Convert.ToInt16 throws if the remaining text is not a
    ''' number.
    ''' </summary>
    Private Sub GetMotorProgrammerInformation()
        Me._comSelectedPort = Convert.ToInt16(Me.ctlSettingsComm.SelectedPort.Remove(0, 3))
        Me._recoveryFilePath = Me.ctlSettingsPgm.RecoveryPath
    End Sub
#End Region

#Region "Web Service"

    ''' <summary>
    ''' List lookups all use a pubKey from account plus OEM_Code salted with the account name, while
    ''' program-data calls salt with the OEM name. The proxy writes the OEMs into ds_OEM.
    ''' </summary>
    Private Sub GetListOEMS()
        ds_OEM = New DataSet
        Dim pubKey As String = ComputeHash(WS_Acct & OEM_Code, "MD5", Encoding.UTF8.GetBytes(WS_Acct))
        Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))
        Me.m_ws.GetOEMsList(WS_Acct, pubKey, encKey, ds_OEM)
    End Sub

    Private Sub GetListParts()
        ds_ListParts = New DataSet
        Dim pubKey As String = ComputeHash(WS_Acct & OEM_Code, "MD5", Encoding.UTF8.GetBytes(WS_Acct))
        Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))
        ' The combo index of the selected OEM is sent as the OEM id, whereas GetListMPTs sends
        ' OEMID.
        Me.m_ws.GetPartsList(WS_Acct, pubKey, encKey, cboOEM.SelectedIndex, ds_ListParts)
    End Sub

    Private Sub GetListMPTs()
        ds_ListMPTs = New DataSet
        Dim pubKey As String = ComputeHash(WS_Acct & OEM_Code, "MD5", Encoding.UTF8.GetBytes(WS_Acct))
        Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))
        Me.m_ws.GetPogramsMPTsList(WS_Acct, pubKey, encKey, OEMID, ds_ListMPTs)
    End Sub

    Private Sub GetListVolts()
        ds_Volts = New DataSet
        Dim pubKey As String = ComputeHash(WS_Acct & OEM_Code, "MD5", Encoding.UTF8.GetBytes(WS_Acct))
        Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))

        ' The product type id comes from the name-to-id map, so PopulateListMPTs must have filled
        ' motorProductTypes first.
        Me.m_ws.GetVoltsList(WS_Acct, pubKey, encKey, cboOEM.SelectedIndex, motorProductTypes(cboMPT.SelectedItem.ToString()), ds_Volts)
    End Sub

    Private Sub GetListHPs()
        ds_HP = New DataSet
        Dim pubKey As String = ComputeHash(WS_Acct & OEM_Code, "MD5", Encoding.UTF8.GetBytes(WS_Acct))
        Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))

        Me.m_ws.GetHPsList(WS_Acct, pubKey, encKey, cboOEM.SelectedIndex, motorProductTypes(cboMPT.SelectedItem.ToString()), ds_HP)
    End Sub

    ''' <summary>
    ''' A real part selection lists programs for that part. Otherwise the selected product type's id
    ''' is used. Results land in ds_Pgms.
    ''' </summary>
    Private Sub GetPrograms()
        ds_Pgms = New DataSet
        Dim pubKey As String = ComputeHash(WS_Acct & OEM_Code, "MD5", Encoding.UTF8.GetBytes(WS_Acct))
        Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))
        If cboPart.SelectedItem IsNot Nothing AndAlso cboPart.SelectedItem.ToString <> SELECTIONTEXT Then

            Me.m_ws.GetAppsAndPgmsListByPartNumber(WS_Acct, pubKey, encKey, cboOEM.SelectedIndex, cboPart.SelectedItem.ToString, ds_Pgms)
        Else
            Me.m_ws.GetAppsAndPgmsListByMPT(WS_Acct, pubKey, encKey, cboOEM.SelectedIndex, motorProductTypes(cboMPT.SelectedItem.ToString()), ds_Pgms)
        End If
    End Sub

    ''' <summary>
    ''' Builds the full program list for the OEM with one service call per part, skipping the
    ''' placeholder at index 0. Programs shared by several parts appear once per part. Selecting
    ''' index 0 then fires cboPgm_SelectionChanged with the placeholder, which disables Start and
    ''' clears the summary.
    ''' </summary>
    Private Sub GetProgramsByOEM()
        cboPgm.Items.Clear()
        cboPgm.Items.Add(SELECTIONTEXT)

        ds_Pgms = New DataSet
        Dim pubKey As String = ComputeHash(WS_Acct & OEM_Code, "MD5", Encoding.UTF8.GetBytes(WS_Acct))
        Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))

        For i As Integer = 1 To Me.cboPart.Items.Count - 1
            Dim ds As New DataSet()
            m_ws.GetAppsAndPgmsListByPartNumber(WS_Acct, pubKey, encKey, OEMID, cboPart.Items(i).ToString(), ds)

            If ds.Tables.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    cboPgm.Items.Add(row.Item(0) + DELIMCHAR + row.Item(1))
                Next
            End If
        Next

        cboPgm.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' With a part number, each returned row is added as "App~Pgm", and AppName and PgmName end up
    ''' holding the last row. Without one, the current names are added as a single item.
    ''' </summary>
    Private Sub GetPrograms2()
        ds_Pgms = New DataSet
        Dim pubKey As String = ComputeHash(WS_Acct & OEM_Code, "MD5", Encoding.UTF8.GetBytes(WS_Acct))
        Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))
        If PartNumber <> "" Then
            Me.m_ws.GetAppsAndPgmsListByPartNumber(WS_Acct, pubKey, encKey, OEMID, PartNumber, ds_Pgms)
            If ds_Pgms.Tables.Count > 0 Then
                For i As Integer = 0 To Me.ds_Pgms.Tables(0).Rows.Count - 1
                    cboPgm.Items.Add(Me.ds_Pgms.Tables(0).Rows(i).Item(0) + DELIMCHAR + Me.ds_Pgms.Tables(0).Rows(i).Item(1))
                    Me.AppName = Me.ds_Pgms.Tables(0).Rows(i).Item(0).ToString
                    Me.PgmName = Me.ds_Pgms.Tables(0).Rows(i).Item(1).ToString
                Next
            End If
        Else
            cboPgm.Items.Add(AppName + DELIMCHAR + PgmName)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as GetPrograms2, but the lookup uses the application and program names. With
    ''' several rows, the last one decides AppName and PgmName.
    ''' </summary>
    Private Sub GetPrograms3()
        ds_Pgms = New DataSet
        Dim pubKey As String = ComputeHash(WS_Acct & OEM_Code, "MD5", Encoding.UTF8.GetBytes(WS_Acct))
        Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))
        If AppName <> "" AndAlso PgmName <> "" Then
            Me.m_ws.GetAppsAndPgmsListByAppNamePgmName(WS_Acct, pubKey, encKey, OEMID, AppName, PgmName, ds_Pgms)
            If ds_Pgms.Tables.Count > 0 Then
                For i As Integer = 0 To Me.ds_Pgms.Tables(0).Rows.Count - 1
                    cboPgm.Items.Add(Me.ds_Pgms.Tables(0).Rows(i).Item(0) + DELIMCHAR + Me.ds_Pgms.Tables(0).Rows(i).Item(1))
                    Me.AppName = Me.ds_Pgms.Tables(0).Rows(i).Item(0).ToString
                    Me.PgmName = Me.ds_Pgms.Tables(0).Rows(i).Item(1).ToString
                Next
            End If
        Else
            cboPgm.Items.Add(AppName + DELIMCHAR + PgmName)
        End If
    End Sub

    ''' <summary>
    ''' Sends the current OEM, application and program to the summary lookup, together with the
    ''' product fields DisplaySummary later reads.
    ''' </summary>
    Private Sub GetSummary()
        Dim pubKey As String = ComputeHash(WS_Acct & OEM_Code, "MD5", Encoding.UTF8.GetBytes(WS_Acct))
        Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))

        Me.m_ws.GetProgramSummaryByAppName(WS_Acct, pubKey, encKey, OEM, AppName, PgmName, MotorVolts, MotorHP, MotorProductType, PartNumber, Notes)
    End Sub

    ''' <summary>
    ''' For legacy-style names, keeps only the text before the first dot, then requests the summary.
    ''' Both branches make the same request.
    ''' </summary>
    Private Sub GetSummary2()
        Dim pubKey As String = ComputeHash(WS_Acct & OEM_Code, "MD5", Encoding.UTF8.GetBytes(WS_Acct))
        Dim encKey As String = ComputeHash(WS_Acct, "SHA1", Encoding.UTF8.GetBytes(SLT2))

        If Me.AppName.Contains(".") = False OrElse Me.AppName.ToLower.Contains(ECM_Objects.ECM_Application.AppLegacyFileType.ToLower) Or Me.AppName.ToLower.Contains(ECM_Objects.ECM_Application.AppFileType.ToLower) Then
            Me.AppName = Me.AppName.Split(".")(0)
            Me.m_ws.GetProgramSummaryByAppName(WS_Acct, pubKey, encKey, OEM, AppName, PgmName, MotorVolts, MotorHP, MotorProductType, PartNumber, Notes)
        Else
            Me.m_ws.GetProgramSummaryByAppName(WS_Acct, pubKey, encKey, OEM, AppName, PgmName, MotorVolts, MotorHP, MotorProductType, PartNumber, Notes)
        End If


    End Sub

#End Region

#Region "Display"

    ''' <summary>
    ''' Sets combo selections in code with update set to False, so the cboPart and cboHP handlers
    ''' skip their reloads. The cboMPT and cboVolts handlers do not check update and still run.
    ''' </summary>
    Private Sub SelectValues()
        update = False
        cboPart.SelectedItem = PartNumber
        Dim x As Integer
        ' A numeric product type is mapped back to its name through the dictionary, and if several
        ' names share that id, the last one is selected. A non-numeric value is selected as it is.
        If Integer.TryParse(MotorProductType, x) Then
            For Each z As KeyValuePair(Of String, Integer) In Me.motorProductTypes
                If z.Value = x Then
                    cboMPT.SelectedItem = z.Key
                End If
            Next
        Else
            cboMPT.SelectedItem = MotorProductType
        End If

        cboVolts.SelectedItem = MotorVolts
        cboHP.SelectedItem = MotorHP
        update = True
    End Sub

    ''' <summary>
    ''' A numeric product type is shown by the name of the matching ProductTypes enum member. If no
    ''' member has that value, the display's product type is left unchanged.
    ''' </summary>
    Private Sub DisplaySummary()
        Dim x As Integer
        If Integer.TryParse(Me.MotorProductType, x) Then
            For Each y As Integer In System.[Enum].GetValues(GetType(ECM_Objects.UserMemory.ProductTypes))
                If y = x Then
                    Me.ctlProgramSummaryDisplay.MotorProductType = System.[Enum].GetName(GetType(ECM_Objects.UserMemory.ProductTypes), y)
                    Exit For
                End If
            Next
        Else
            Me.ctlProgramSummaryDisplay.MotorProductType = Me.MotorProductType
        End If
        Me.ctlProgramSummaryDisplay.MotorVolts = MotorVolts
        Me.ctlProgramSummaryDisplay.MotorHP = MotorHP
        Me.ctlProgramSummaryDisplay.PartNumber = PartNumber
        Me.ctlProgramSummaryDisplay.Notes = Notes
        Me.ctlProgramSummaryDisplay.DisplaySummary()
    End Sub

    Private Sub ClearSummary()
        Me.ctlProgramSummaryDisplay.ClearSummary()
    End Sub

    ''' <summary>
    ''' Printing touches the summary control, so it is marshalled to the UI thread and the worker
    ''' waits for it to finish.
    ''' </summary>
    Private Sub PrintLabel()
        Me.Dispatcher.Invoke(Windows.Threading.DispatcherPriority.Normal, New System.Action(AddressOf BeginPrinting))

    End Sub

    ''' <summary>
    ''' Uses the same product-type test as GetDistributorFile. Types "3" and "ECM 2.3" print the
    ''' four-entry label when any entry is non-empty. Other types print Label when it is not empty.
    ''' _batchSize is passed along with the label fields.
    ''' </summary>
    Private Sub BeginPrinting()

        If Me.MotorProductType <> "3" AndAlso Not Me.MotorProductType.Contains("ECM 2.3") Then
            If Me.Label <> String.Empty Then
                ctlProgramSummaryDisplay.PrintLabel(Me.Label, False, _batchSize, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, TransactionInfo)
            End If
        Else
            If m_LabelArray(0) <> String.Empty OrElse m_LabelArray(1) <> String.Empty OrElse m_LabelArray(2) <> String.Empty OrElse m_LabelArray(3) <> String.Empty Then
                ctlProgramSummaryDisplay.PrintLabel_2P3(m_LabelArray, False, _batchSize)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Showing the search box also reloads the OEM list, which can cascade through
    ''' cboOEM_SelectionChanged.
    ''' </summary>
    Private Sub DisplaySearchBox(ByVal Visible As Boolean)
        If Visible Then
            spSearch.Visibility = Windows.Visibility.Visible
            PopulateListOEM()
        Else
            spSearch.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

    Private Sub DisplayProgramName(ByVal Visible As Boolean)
        If Visible Then
            spProgram.Visibility = Windows.Visibility.Visible
        Else
            spProgram.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

    Private Sub DisplayProgramSummary(ByVal Visible As Boolean)
        If Visible Then
            ctlProgramSummaryDisplay.Visibility = Windows.Visibility.Visible
        Else
            ctlProgramSummaryDisplay.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

    ''' <summary>
    ''' Showing the connector wear panel also reloads the OEM list.
    ''' </summary>
    Private Sub DisplayConnectorWear(ByVal Visible As Boolean)
        If Visible Then
            Me.ctlCableTesting.Visibility = Windows.Visibility.Visible
            PopulateListOEM()
        Else
            Me.ctlCableTesting.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

    Private Sub DisplayLog(ByVal Visible As Boolean)
        If Visible Then
            expLog.Visibility = Windows.Visibility.Visible
        Else
            expLog.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

#End Region

#Region "Populate Lists"

    ' this function populates the list of OEMs
    Private Sub PopulateListOEM()
        ' Always rebuilds from scratch, with the placeholder first.
        cboOEM.Items.Clear()
        ' default
        cboOEM.Items.Add(SELECTIONTEXT)
        GetListOEMS()
        ' populate data
        If ds_OEM.Tables.Count > 0 Then
            For i As Integer = 0 To Me.ds_OEM.Tables(0).Rows.Count - 1
                cboOEM.Items.Add(Me.ds_OEM.Tables(0).Rows(i).Item(1))
            Next
        End If

        ' With exactly one real OEM (two items counting the placeholder), it is selected
        ' automatically. That selection raises cboOEM_SelectionChanged and loads all dependent
        ' lists.
        If cboOEM.Items.Count = 2 Then
            cboOEM.SelectedItem = cboOEM.Items(1)
        Else
            cboOEM.SelectedItem = cboOEM.Items(0)
        End If

    End Sub

    ' this function populates the list of part numbers that apply to the particular OEM
    ' so be sure cboOEM is set before running this function
    Private Sub PopulateListParts()
        ' Runs only after a real OEM is chosen. It fills the part list and auto-selects the part
        ' when only one exists.
        If cboOEM.SelectedItem <> SELECTIONTEXT Then
            cboPart.Items.Clear()
            ' default
            cboPart.Items.Add(SELECTIONTEXT)
            GetListParts()
            If ds_ListParts.Tables.Count > 0 Then
                For i As Integer = 0 To ds_ListParts.Tables(0).Rows.Count - 1
                    cboPart.Items.Add(ds_ListParts.Tables(0).Rows(i).Item(0))
                Next
            End If
            If cboPart.Items.Count = 2 Then
                cboPart.SelectedItem = cboPart.Items(1)
            Else
                cboPart.SelectedItem = cboPart.Items(0)
            End If
        End If
    End Sub

    ' this function populates the list of voltages
    Private Sub PopulateListVolts()
        ' Needs a selected product type, whose id is used by GetListVolts. A single voltage is
        ' selected automatically.
        If cboMPT.SelectedItem.ToString <> SELECTIONTEXT Then
            ' clear combo box
            cboVolts.Items.Clear()
            ' default value
            cboVolts.Items.Add(SELECTIONTEXT)
            GetListVolts()
            If ds_Volts.Tables.Count > 0 Then
                For i As Integer = 0 To ds_Volts.Tables(0).Rows.Count - 1
                    cboVolts.Items.Add(ds_Volts.Tables(0).Rows(i).Item(0))
                Next
            End If
            If cboVolts.Items.Count = 2 Then
                cboVolts.SelectedItem = cboVolts.Items(1)
            Else
                cboVolts.SelectedItem = cboVolts.Items(0)
            End If
        End If

    End Sub

    ' this function populates the list of HP
    Private Sub PopulateListHPs()
        ' Refreshes the HP list whenever the voltage is real. A single HP value is selected
        ' automatically, which raises cboHP_SelectionChanged and loads programs.
        If cboVolts.SelectedItem <> SELECTIONTEXT Then
            Me.cboHP.Items.Clear()
            ' default value
            Me.cboHP.Items.Add(SELECTIONTEXT)
            GetListHPs()
            If Me.ds_HP.Tables.Count > 0 Then
                For i As Integer = 0 To ds_HP.Tables(0).Rows.Count - 1
                    Me.cboHP.Items.Add(Me.ds_HP.Tables(0).Rows(i).Item(0))
                Next
            End If
            If cboHP.Items.Count = 2 Then
                cboHP.SelectedItem = cboHP.Items(1)
            Else
                cboHP.SelectedItem = cboHP.Items(0)
            End If
        End If
    End Sub

    ' this function populates the list of Motor Product Types
    Private Sub PopulateListMPTs()
        ' make sure combobox is already populated
        If cboOEM.SelectedItem <> SELECTIONTEXT Then
            ' Creates a new map whenever the product types are reloaded, so ids from another OEM
            ' do not remain. Each combo item and map entry come from the same row.
            cboMPT.Items.Clear()
            motorProductTypes = New Dictionary(Of String, Integer)

            ' default value
            cboMPT.Items.Add(SELECTIONTEXT)
            GetListMPTs()
            If ds_ListMPTs.Tables.Count > 0 Then
                For i As Integer = 0 To Me.ds_ListMPTs.Tables(0).Rows.Count - 1
                    cboMPT.Items.Add(Me.ds_ListMPTs.Tables(0).Rows(i).Item(1).ToString())
                    Me.motorProductTypes.Add(Me.ds_ListMPTs.Tables(0).Rows(i).Item(1).ToString(), Integer.Parse(Me.ds_ListMPTs.Tables(0).Rows(i).Item(0)))
                Next
            End If
            If cboMPT.Items.Count = 2 Then
                cboMPT.SelectedItem = cboMPT.Items(1)
            Else
                cboMPT.SelectedItem = cboMPT.Items(0)
            End If
        End If
    End Sub

    ' this function populates the list of programs
    Private Sub PopulatePgms()
        ' make sure combo box is already populated
        ' populate list from part number
        If cboPart.SelectedItem <> SELECTIONTEXT OrElse cboMPT.SelectedItem <> SELECTIONTEXT Then
            cboPgm.Items.Clear()
            ' default value
            cboPgm.Items.Add(SELECTIONTEXT)
            GetPrograms()
            If ds_Pgms.Tables.Count > 0 Then
                For i As Integer = 0 To Me.ds_Pgms.Tables(0).Rows.Count - 1
                    cboPgm.Items.Add(Me.ds_Pgms.Tables(0).Rows(i).Item(0) + DELIMCHAR + Me.ds_Pgms.Tables(0).Rows(i).Item(1))
                Next
            End If
            If cboPgm.Items.Count = 2 Then
                cboPgm.SelectedItem = cboPgm.Items(1)
            Else
                cboPgm.SelectedItem = cboPgm.Items(0)
            End If
        ElseIf cboOEM.SelectedItem <> SELECTIONTEXT Then
            cboPgm.Items.Clear()
            ' default value
            cboPgm.Items.Add(SELECTIONTEXT)
            GetPrograms()
            If ds_Pgms.Tables.Count > 0 Then
                For i As Integer = 0 To Me.ds_Pgms.Tables(0).Rows.Count - 1
                    cboPgm.Items.Add(Me.ds_Pgms.Tables(0).Rows(i).Item(0) + DELIMCHAR + Me.ds_Pgms.Tables(0).Rows(i).Item(1))
                Next
            End If
            If cboPgm.Items.Count = 2 Then
                cboPgm.SelectedItem = cboPgm.Items(1)
            Else
                cboPgm.SelectedItem = cboPgm.Items(0)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the list and runs GetPrograms2. A single match (two items with the placeholder) is
    ''' selected, which raises cboPgm_SelectionChanged.
    ''' </summary>
    Private Sub PopulatePgms2()
        ' default value
        cboPgm.Items.Clear()
        cboPgm.Items.Add(SELECTIONTEXT)
        GetPrograms2()

        If cboPgm.Items.Count = 2 Then
            cboPgm.SelectedItem = cboPgm.Items(1)
        Else
            cboPgm.SelectedItem = cboPgm.Items(0)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as PopulatePgms2, using GetPrograms3.
    ''' </summary>
    Private Sub PopulatePgms3()
        ' default value
        cboPgm.Items.Clear()
        cboPgm.Items.Add(SELECTIONTEXT)
        GetPrograms3()

        If cboPgm.Items.Count = 2 Then
            cboPgm.SelectedItem = cboPgm.Items(1)
        Else
            cboPgm.SelectedItem = cboPgm.Items(0)
        End If

    End Sub

#Region "Hash Functions"

    'Function to add salt to final hash
    Public Shared Function ComputeHash(ByVal plainText As String, ByVal hashAlgorithm As String, ByVal saltBytes() As Byte) As String
        ' if salt bytes are not passed, throw an exception
        If saltBytes Is Nothing Then
            ' A Nothing salt is rejected, because its length is needed to size both arrays.
            Throw New Exception("Hash calculation error.")
        End If

        ' convert the plaintext string to bytes
        Dim plainText_Bytes As Byte() = Encoding.UTF8.GetBytes(plainText)

        ' unsalted hash
        Dim hashUnsalted As Byte()

        ' salted hash
        Dim hashSalted As Byte()

        ' Size should be the salt and the plaintext combined!
        Dim plainText_WSToBeHashed_Bytes((plainText_Bytes.Length + saltBytes.Length) - 1) As Byte

        ' Place the array of Bytes in the final array used to calculate the hash
        Dim i As Integer = 0
        For i = 0 To plainText_Bytes.Length - 1
            ' place the plaintext bytes
            plainText_WSToBeHashed_Bytes(i) = plainText_Bytes(i)
        Next i
        ' append the salt bytes
        For i = 0 To saltBytes.Length - 1
            plainText_WSToBeHashed_Bytes(plainText_Bytes.Length + i) = saltBytes(i)
        Next i

        ' Determine the HashAlgorithm to use to compute the hash
        If hashAlgorithm Is Nothing Then _
            hashAlgorithm = ""

        ' declare the HashAlgorithm that will be used to generate the hash.
        Dim hash As System.Security.Cryptography.HashAlgorithm

        ' Algorithm names are matched ignoring case. Nothing, and any name not listed, falls to
        ' MD5.
        Select Case hashAlgorithm.ToUpper

            Case "SHA1"
                hash = New System.Security.Cryptography.SHA1Managed

            Case "SHA256"
                hash = New System.Security.Cryptography.SHA256Managed

            Case "SHA384"
                hash = New System.Security.Cryptography.SHA384Managed

            Case "SHA512"
                hash = New System.Security.Cryptography.SHA512Managed

            Case Else
                hash = New System.Security.Cryptography.MD5CryptoServiceProvider

        End Select

        ' Compute the hash of the plaintext concatenated with the salt.
        hashUnsalted = hash.ComputeHash(plainText_WSToBeHashed_Bytes)

        ' create a longer array to hold the final array, which includes the unsalted array
        ' and the salt.
        hashSalted = New Byte(hashUnsalted.Length + saltBytes.Length - 1) {}

        ' Copy the bytes from the original unsalted hash to the container
        For i = 0 To hashUnsalted.Length - 1
            hashSalted(i) = hashUnsalted(i)
        Next i

        ' append the salt bytes to the end of the unsalted hash array
        For i = 0 To saltBytes.Length - 1
            hashSalted(hashUnsalted.Length + i) = saltBytes(i)
        Next i

        ' return the salted hash as a string - Base64 is used to ensure that
        ' the string contains only valid text characters
        Return Convert.ToBase64String(hashSalted)

    End Function

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' Sets the current position of the cable wear bar directly.
    ''' </summary>
    Public WriteOnly Property CurrentConnectorThreshold As Int16
        Set(value As Int16)
            Me.ctlCableTesting.pbCableWearIndicator.Value = value
        End Set
    End Property
    ''' <summary>
    ''' Keeps the threshold in the comm settings and the wear bar maximum in step, so
    ''' IncrementCableCount stops at the same limit.
    ''' </summary>
    Public WriteOnly Property ConnectorThreshold As Int16
        Set(value As Int16)
            Me.ctlSettingsComm.ConnectorThreshold = value
            Me.ctlCableTesting.pbCableWearIndicator.Maximum = value
        End Set
    End Property

    ''' <summary>
    ''' Stored only in the settings control. GetMotorProgrammerInformation reads it back from there
    ''' before each run.
    ''' </summary>
    Public WriteOnly Property RecoveryFilePath As String
        Set(value As String)
            Me.ctlSettingsPgm.RecoveryPath = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the printer in the settings control and in PrinterName, which also passes it to the
    ''' summary control that prints.
    ''' </summary>
    Public WriteOnly Property LabelPrinter As String
        Set(value As String)
            Me.ctlSettingsPgm.PrinterName = value
            Me.PrinterName = value
        End Set
    End Property

    ''' <summary>
    ''' Zero or less lets the user choose the batch size. A positive value fixes it and locks
    ''' txtQty.
    ''' </summary>
    Public Property Qty As Integer
        Get
            Return m_Qty
        End Get
        Set(ByVal value As Integer)
            m_Qty = value
        End Set
    End Property

    ''' <summary>
    ''' Passed to the program-data requests in GetDistributorFile.
    ''' </summary>
    Public Property ChkCID As Boolean
        Get
            Return m_ChkCID
        End Get
        Set(ByVal value As Boolean)
            m_ChkCID = value
        End Set
    End Property
    Public Property Lbl1 As String
        Get
            Return m_Lbl1
        End Get
        Set(ByVal value As String)
            m_Lbl1 = value
        End Set
    End Property
    Public Property Lbl2 As String
        Get
            Return m_Lbl2
        End Get
        Set(ByVal value As String)
            m_Lbl2 = value
        End Set
    End Property
    Public Property Lbl3 As String
        Get
            Return m_Lbl3
        End Get
        Set(ByVal value As String)
            m_Lbl3 = value
        End Set
    End Property
    Public Property Lbl4 As String
        Get
            Return m_Lbl4
        End Get
        Set(ByVal value As String)
            m_Lbl4 = value
        End Set
    End Property
    Public Property Lbl5 As String
        Get
            Return m_Lbl5
        End Get
        Set(ByVal value As String)
            m_Lbl5 = value
        End Set
    End Property
    Public Property Lbl6 As String
        Get
            Return m_Lbl6
        End Get
        Set(ByVal value As String)
            m_Lbl6 = value
        End Set
    End Property

    Public Property TransactionInfo As String
        Get
            Return m_TransactionInfo
        End Get
        Set(ByVal value As String)
            m_TransactionInfo = value
        End Set
    End Property
    ''' <summary>
    ''' Every assignment also runs GetCID, which fetches the OEM list and may overwrite CID with the
    ''' matching row's value.
    ''' </summary>
    Public Property OEM() As String
        Get
            Return m_OEM
        End Get
        Set(ByVal value As String)
            m_OEM = value
            GetCID()
        End Set
    End Property
    ''' <summary>
    ''' Raises OEMID_Changed on every assignment, even when the value does not change.
    ''' </summary>
    Public Property OEMID() As Integer
        Get
            Return m_OEMID
        End Get
        Set(ByVal value As Integer)
            m_OEMID = value
            RaiseEvent OEMID_Changed(Me, New EventArgs)
        End Set
    End Property
    Public Property CID() As String
        Get
            Return m_CID
        End Get
        Set(ByVal value As String)
            m_CID = value
        End Set
    End Property
    Public Property AppName() As String
        Get
            Return m_AppName
        End Get
        Set(ByVal value As String)
            m_AppName = value
        End Set
    End Property
    Public Property PgmName() As String
        Get
            Return m_PgmName
        End Get
        Set(ByVal value As String)
            m_PgmName = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing until SelectedPort has been assigned. ProgramMotor checks for this before polling
    ''' the cable.
    ''' </summary>
    Public ReadOnly Property ComPort() As CommManager

        Get
            Return m_ComPort
        End Get

    End Property

    Public Property ErrorToDisplay() As ECMErrorMessage
        Get
            Return m_ErrorToDisplay
        End Get
        Set(ByVal value As ECMErrorMessage)
            m_ErrorToDisplay = value
        End Set
    End Property
    Public Property ECMProgram() As String
        Get
            Return m_Pgm
        End Get
        Set(ByVal value As String)
            m_Pgm = value
        End Set
    End Property


    Public Property MessageToDisplay() As String
        Get
            Return m_MessageToDisplay
        End Get
        Set(ByVal value As String)
            m_MessageToDisplay = value
        End Set
    End Property

    Public WriteOnly Property VisibleSearch() As Boolean
        Set(ByVal value As Boolean)
            DisplaySearchBox(value)
        End Set
    End Property

    Public WriteOnly Property VisibleProgramName() As Boolean
        Set(ByVal value As Boolean)
            DisplayProgramName(value)
        End Set
    End Property

    Public WriteOnly Property VisibleProgramSummary() As Boolean
        Set(ByVal value As Boolean)
            DisplayProgramSummary(value)
        End Set
    End Property

    Public WriteOnly Property VisibleLog() As Boolean
        Set(ByVal value As Boolean)
            DisplayLog(value)
        End Set
    End Property

    Public WriteOnly Property VisibleConnectorWear() As Boolean
        Set(ByVal value As Boolean)
            DisplayConnectorWear(value)
        End Set
    End Property


    ''' <summary>
    ''' Each assignment passes the port to the cable testing control and replaces the comm manager
    ''' with a new one for that port.
    ''' </summary>
    Public Property SelectedPort() As Int16
        Get
            Return m_SelectedPort
        End Get
        Set(ByVal value As Int16)
            m_SelectedPort = value
            Me.ctlCableTesting.SelectedPort = m_SelectedPort

            m_ComPort = New CommManager(CInt(m_SelectedPort))
        End Set
    End Property

    Public Property CableWearCount() As Int16
        Get
            Return m_CblWear
        End Get
        Set(ByVal value As Int16)
            m_CblWear = value

            Me.ctlCableTesting.CableWearCount = value
        End Set
    End Property
    Public Property CableWearMax() As Int16
        Get
            Return m_CblWearMax
        End Get
        Set(ByVal value As Int16)
            m_CblWearMax = value

            Me.ctlCableTesting.CableWearMax = value
        End Set
    End Property
    ''' <summary>
    ''' Mirrors the label to the summary control, so the label on screen and the printed label stay
    ''' the same.
    ''' </summary>
    Public Property Label() As String
        Get
            Return m_Label
        End Get
        Set(ByVal value As String)
            m_Label = value
            ctlProgramSummaryDisplay.Label = value
        End Set
    End Property
    Public Property PartNumber() As String
        Get
            Return m_Part
        End Get
        Set(ByVal value As String)
            m_Part = value
        End Set
    End Property
    Public Property MotorProductType() As String
        Get
            Return m_MPT
        End Get
        Set(ByVal value As String)
            m_MPT = value
        End Set
    End Property


    Public Property MotorVolts() As String
        Get
            Return m_Volts
        End Get
        Set(ByVal value As String)
            m_Volts = value
        End Set
    End Property


    Public Property MotorHP() As String
        Get
            Return m_HP
        End Get
        Set(ByVal value As String)
            m_HP = value
        End Set
    End Property
    ''' <summary>
    ''' Mirrors notes to the summary control on every assignment.
    ''' </summary>
    Public Property Notes() As String
        Get
            Return m_Notes
        End Get
        Set(ByVal value As String)
            m_Notes = value
            ctlProgramSummaryDisplay.Notes = value
        End Set
    End Property
    ''' <summary>
    ''' Mirrors the printer name to the summary control that prints labels.
    ''' </summary>
    Public Property PrinterName() As String
        Get
            Return m_printer
        End Get
        Set(ByVal value As String)
            m_printer = value
            ctlProgramSummaryDisplay.PrinterName = value
        End Set
    End Property
    Private ReadOnly Property WebServiceProxy() As FileOperationsProxy
        Get
            Return Me.m_ws
        End Get
    End Property
#End Region

#Region "Command Implementation"

    ''' <summary>
    ''' Runs validation and saves the COM port when it passes. ValidateInput as written always
    ''' returns True with an empty message.
    ''' </summary>
    Private Sub CommandBinding_Executed(ByVal sender As System.Object, _
                                        ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        ' validate data from all pages
        Dim errMsg As String = String.Empty
        If ValidateInput(errMsg) Then
            SaveCommPort()
        Else
            System.Windows.MessageBox.Show(errMsg, _
                                "ECM Toolbox - Settings Validation Error", _
                                System.Windows.MessageBoxButton.OK)
        End If
    End Sub

    ' This command can be implemented to provide validation for the Settings UI
    Public Function ValidateInput(ByRef Msg As String) As Boolean

        Dim valid As Boolean = True

        ' clear error message
        Msg = ""

        Return valid

    End Function

    ''' <summary>
    ''' Saves the port number from the selected port text. For example, "COM3" is stored as 3, and
    ''' text without a number after "COM" throws.
    ''' </summary>
    Private Sub SaveCommPort()
        My.MySettings.Default.COMMPORT = Integer.Parse(Me.ctlSettingsComm.SelectedPort.Remove(0, 3))
    End Sub

#End Region

#Region " Event Handlers "

    Public Delegate Sub OEMID_ChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event OEMID_Changed As OEMID_ChangedEventHandler

    Public Delegate Sub LabelPrinter_ChangedEventHandler(ByVal printer As String, ByVal e As System.EventArgs)
    Public Event LabelPrinter_Changed As LabelPrinter_ChangedEventHandler
    ''' <summary>
    ''' Updates the printer used for labels, then forwards the change to this control's own
    ''' listeners.
    ''' </summary>
    Private Sub Settings_LabelPrinter_Changed(ByVal printer As String, ByVal e As EventArgs) Handles ctlSettingsPgm.LabelPrinter_Changed
        MyClass.PrinterName = printer
        RaiseEvent LabelPrinter_Changed(printer, e)
    End Sub


    Public Delegate Sub RecoveryFilePath_ChangedEventHandler(ByVal path As String, ByVal e As System.EventArgs)
    Public Event RecoveryFilePath_Changed As RecoveryFilePath_ChangedEventHandler
    Private Sub Settings_RecoveryFilePath_Changed(ByVal path As String, ByVal e As EventArgs) Handles ctlSettingsPgm.RecoveryFilePath_Changed
        RaiseEvent RecoveryFilePath_Changed(path, e)
    End Sub

    Public Delegate Sub ConnectorThreshold_ChangedEventHandler(ByVal threshold As Int16, ByVal e As System.EventArgs)
    Public Event ConnectorThreshold_Changed As ConnectorThreshold_ChangedEventHandler
    ''' <summary>
    ''' The new threshold becomes the wear bar maximum before listeners are told, so the cap in
    ''' IncrementCableCount follows the setting at once.
    ''' </summary>
    Private Sub Settings_ConnectorThreshold_Changed(ByVal threshold As Int16, ByVal e As EventArgs) Handles ctlSettingsComm.ConnectorThreshold_Changed
        Me.ctlCableTesting.pbCableWearIndicator.Maximum = threshold
        RaiseEvent ConnectorThreshold_Changed(threshold, e)
    End Sub

    Public Delegate Sub CurrentConnectorThreshold_ChangedEventHandler(ByVal current As Int16, ByVal e As System.EventArgs)
    Public Event CurrentConnectorThreshold_Changed As CurrentConnectorThreshold_ChangedEventHandler

#End Region

End Class
