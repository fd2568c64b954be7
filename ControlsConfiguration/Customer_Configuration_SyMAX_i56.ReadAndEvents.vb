' Loads a SyMAX i56 motor's configuration from the EE memory object into this screen's controls
' and handles the control events that write edits back. ReadFromEE fills the mode, regulation, tap
' grid, airflow and PID controls, and sets EnableUIUpdates and ReadingFromEE to guard the change
' handlers while it does so. Most handlers write to EE only when EnableUIUpdates is True, then
' call UpdateUserInterface. Airflow constants move between EE and App.Clipboard through the copy
' and paste buttons, and UpdatePasteFromClipBoardEnabled refreshes the buttons afterwards. The
' GotFocus handlers and the grid row handler fill txtHelp with context help.
Imports Controls_Configuration.CustomerConfigurationBase
Imports System.ComponentModel
Imports ECM_Objects

Partial Public Class Customer_Configuration_SyMAX_i56
    Inherits CustomerConfigurationBase

    'Tap Demands Grid
    Private Enum GridRows
        ''' <summary>
        ''' Row indices of tapsgrid. Header and footer rows get no help text in
        ''' tapsgrid_AfterRowColChange.
        ''' </summary>
        Hdr = 0
        Speed = 1
        SlewRate = 2
        OffDelay = 3
        Footer = 4
    End Enum

    ''' <summary>
    ''' Column indices of tapsgrid. Column 0 is the header, and columns 1 to 9 hold taps T0 to T8,
    ''' matching the i = 1 To 9 loop in ReadFromEE that uses tap "T" &amp; (i - 1).
    ''' </summary>
    Private Enum GridCols
        Hdr = 0
        T0 = 1
        T1 = 2
        T2 = 3
        T3 = 4
        T4 = 5
        T5 = 6
        T6 = 7
        T7 = 8
        T8 = 9
        Footer = 10
    End Enum

    ''' <summary>
    ''' Charts each tap's speed as its own series. The DataTable has a "Demand" label column plus
    ''' one column per tap, and row i puts tapsgrid's Speed cell for tap i only in column "Tap i".
    ''' For example, with numtaps = 2 the columns are Demand, Tap 0, Tap 1, Tap 2, and row 1 is
    ''' {"Tap 1", "", speed1, ""}.
    ''' </summary>
    Private Sub UpdateChart()
        Dim dtTapdemandSpecified As New DataTable("DemandsSpecified")
        Dim ctr As Short, i As Short
        ' The array holds numtaps + 2 elements, one per table column: "Demand" plus Tap 0 through
        ' Tap numtaps.
        Dim arr(numtaps + 1) As Object
        Dim dv As DataView
        Dim lineclrs() As System.Drawing.Color

        ConfigureDiscreteChart()

        'Create columns to hold config value
        dtTapdemandSpecified.Columns.Add("Demand", System.Type.GetType("System.String"))
        For i = 0 To numtaps
            dtTapdemandSpecified.Columns.Add("Tap " & i, System.Type.GetType("System.String"))
        Next

        'Add in demands
        For i = 0 To numtaps
            ' The array is blanked on every pass so a row carries no value left over from the
            ' previous tap.
            For ctr = 0 To arr.Length - 1
                arr(ctr) = ""
            Next
            arr(0) = "Tap " & i
            ' Row 1 of tapsgrid is GridRows.Speed, and column i + 1 holds tap i, as in ReadFromEE.
            ' An empty cell becomes an empty string.
            arr(i + 1) = IIf(IsNothing(Me.tapsgrid(1, i + 1)), "", Me.tapsgrid(1, i + 1))
            dtTapdemandSpecified.Rows.Add(arr)
        Next

        dv = dtTapdemandSpecified.DefaultView
        ' Nine colours, indices 0 to 8, are looked up by series number below, so series 1 to
        ' numtaps stay in range while numtaps is at most 8.
        lineclrs = New System.Drawing.Color() {Color.DarkBlue, Color.DarkCyan, Color.DarkGoldenrod, Color.DarkGray, Color.DarkGreen, Color.DarkKhaki, Color.DarkMagenta, Color.DarkOliveGreen, Color.DarkOrange}
        'bind x axis of tap series
        DiscreteChart.BindSeries(0, dv, "Tap 0", "Demand", System.Drawing.Color.DarkBlue, 0)
        ' Series 0 is bound above with the "Demand" column as its x axis. The remaining series
        ' bind to their own tap column with a colour picked by series index.
        For series As Integer = 1 To numtaps
            DiscreteChart.BindSeries(series, dv, "Tap " & series.ToString, lineclrs(series))
        Next
    End Sub

    Protected Overrides Sub ReadFromEE()

        ' On any failure, the Catch clears the same three flags and rethrows the error wrapped in
        ' a CustomerConfigException, so the screen does not stay stuck with updates disabled.
        Try

            ' These flags are cleared at the end of the Try, or in the Catch when loading fails.
            ' The change handlers test EnableUIUpdates, so controls set below do not write back
            ' into memory while it is being read.
            EE.GUIDAutoUpdateAllowed = False
            EnableUIUpdates = False
            ReadingFromEE = True

            '----------------------------------------------------------------------------------
            'Control Method
            '----------------------------------------------------------------------------------
            cboMode.Items.Clear()
            ' The mode list is rebuilt each read. "No Run" is always offered when App exists, and
            ' the other two modes depend on App's permission flags, so IndexOf below can return -1
            ' for a mode that is not offered.
            If Not App Is Nothing Then
                cboMode.Items.Add("No Run")
                If App.AllowApplicationAndProgramFunctions_SyMAX_i56 = True Then cboMode.Items.Add("Discrete Speed")
                If App.AllowProgramVSpd_SyMAX_i56 = True Then cboMode.Items.Add("Variable Speed")
            End If

            ' The combo is editable only when it has items and interaction is not disabled. `And`
            ' evaluates both operands here.
            If cboMode.Items.Count > 0 And Not _interactionDisabled Then
                cboMode.Enabled = True
            Else
                cboMode.Enabled = False
            End If
            lblMode.Visible = True
            cboMode.Visible = True


            ' DiscreteSpeed and NoRun select their own entries. Every other OpMode counts as
            ' Variable Speed, and its signal type sets cboSignalType: PWM gives 0, ANALOG gives 1,
            ' FrequencyDemand gives 2, and any other value falls back to 0.
            If EE.OpMode = UserMemory.OperatingMode.DiscreteSpeed Then
                cboMode.SelectedIndex = cboMode.Items.IndexOf("Discrete Speed")
            ElseIf EE.OpMode = UserMemory.OperatingMode.NoRun Then
                cboMode.SelectedIndex = cboMode.Items.IndexOf("No Run")
            Else
                Select Case EE.OpMode
                    Case UserMemory.OperatingMode.PWM
                        cboSignalType.SelectedIndex = 0
                    Case UserMemory.OperatingMode.ANALOG
                        cboSignalType.SelectedIndex = 1
                    Case UserMemory.OperatingMode.FrequencyDemand
                        cboSignalType.SelectedIndex = 2
                    Case Else
                        cboSignalType.SelectedIndex = 0
                End Select
                cboMode.SelectedIndex = cboMode.Items.IndexOf("Variable Speed")
            End If

            '------------------------------------------------------------------------------
            'Regulation Mode
            '------------------------------------------------------------------------------
            If Not _model Is Nothing AndAlso String.Compare(_model.ContMode, "TORQUE", True) = 0 Then
                cboRegulationMode.SelectedIndex = cboRegulationMode.Items.IndexOf("Torque")
            ElseIf Not _model Is Nothing AndAlso String.Compare(_model.ContMode, "CFM", True) = 0 Then
                cboRegulationMode.SelectedIndex = cboRegulationMode.Items.IndexOf("Airflow")
            Else
                cboRegulationMode.SelectedIndex = cboRegulationMode.Items.IndexOf("Speed")
            End If

            If cboRegulationMode.Items.Count > 0 And Not _interactionDisabled Then
                cboRegulationMode.Enabled = True
            Else
                cboRegulationMode.Enabled = False
            End If
            lblRegulationMode.Visible = True
            cboRegulationMode.Visible = True

            '------------------------------------------------------------------------------
            'Analog Inversion
            '-------------------------------------------------------------------------------
            With CType(EE, ECM_Objects.UserMemorySyMAXi56)
                chkEnableAnalogInversion.Checked = .AnalogInverted
            End With

            'No Of Taps
            Dim i As Integer
            Dim T As UserMemory.Tap

            For i = 0 To cboNumTaps.Items.Count - 1
                ' Items are compared to EE.Taps by value. If the loop runs out without Exit For, i
                ' ends at Items.Count, which the next line turns into -1 to clear the selection.
                If cboNumTaps.Items(i) = EE.Taps Then Exit For
            Next
            If i > cboNumTaps.Items.Count - 1 Then i = -1       'taps not found

            cboNumTaps.SelectedIndex = i

            'Program Volts
            For i = 0 To cboPgmVolts.Items.Count - 1
                If cboPgmVolts.Items(i) = EE.ProgramExpectedVoltage(True, "") Then Exit For
            Next
            ' When no voltage entry matches, the first item is selected instead of clearing the
            ' selection, unlike the tap count above.
            If i > cboPgmVolts.Items.Count - 1 Then i = 0       'taps not found

            cboPgmVolts.SelectedIndex = i

            ' Rotation values other than CW and CCW leave the combo's text as it was.
            Select Case EE.PWMRotation
                Case UserMemory.Rotation_Direction.CW
                    cboPWMRotDir.Text = "CW"
                Case UserMemory.Rotation_Direction.CCW
                    cboPWMRotDir.Text = "CCW"
            End Select
            '----------

            For i = 1 To 9

                ' Column i of the grid maps to tap T(i-1), so column 1 shows T0 and column 9 shows
                ' T8.
                T = [Enum].Parse(GetType(UserMemory.Tap), "T" & CStr(i - 1))

                'Demand (Hz)
                tapsgrid.Item(GridRows.Speed, i) = Format(EE.SpeedInRPM(EE.Demand(T)), "0")
                ' Speed is shown as whole RPM converted from the stored demand. Slew is shown as
                ' the time GetSlewTime derives from the stored rate. Off delay is shown as stored.
                tapsgrid.Item(GridRows.SlewRate, i) = GetSlewTime((CType(EE, UserMemorySyMAXi56)).SlewRate(T)).ToString
                tapsgrid.Item(GridRows.OffDelay, i) = (CType(EE, UserMemorySyMAXi56)).OffDelay(T).ToString

            Next

            'Report Operating Mode 
            If EE.OutputState = UserMemory.Output_Mode.CS1042 Then
                cboReportSpeedOutput.SelectedIndex = 1
            Else
                cboReportSpeedOutput.SelectedIndex = 0
            End If

            ' Max airflow is shown with no decimal places, matching the whole-number value
            ' txtMaxAirflow_Validating stores back.
            txtMaxAirflow.Text = CType(EE, UserMemorySyMAXi56).AirflowDemandMax.ToString("F0")

            ' The PID presets are read while EnableUIUpdates is still False.
            ' cmbPresets_SelectedIndexChanged does not check that flag, however.
            ReadPIDSettingsFromEE()

            EnableUIUpdates = True
            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = True
        Catch ex As Exception
            EnableUIUpdates = True
            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = True
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    Private Sub ReadPIDSettingsFromEE()
        Dim se_i56 As ECM_Objects.UserMemorySyMAXi56 = CType(EE, ECM_Objects.UserMemorySyMAXi56)
        ' A stored P/I/D triple that matches a preset exactly selects that preset. Selecting it
        ' fires cmbPresets_SelectedIndexChanged, which refills the text boxes and writes the same
        ' values back to EE. If the combo already showed that index, the event does not fire and
        ' the text boxes are not refilled.
        If se_i56.FeedbackCoeffP = 32 And se_i56.FeedbackCoeffI = 17 And se_i56.FeedbackCoeffD = 48 Then
            cmbPresets.SelectedIndex = 0
        ElseIf se_i56.FeedbackCoeffP = 8 And se_i56.FeedbackCoeffI = 4 And se_i56.FeedbackCoeffD = 0 Then
            cmbPresets.SelectedIndex = 1
        ElseIf se_i56.FeedbackCoeffP = 16 And se_i56.FeedbackCoeffI = 12 And se_i56.FeedbackCoeffD = 0 Then
            cmbPresets.SelectedIndex = 2
        Else
            'If did not match any of the presets, set the index to Custom, do not call cmbPresets_SelectedIndexChanged function until all TextBox vars are set
            RemoveHandler cmbPresets.SelectedIndexChanged, AddressOf cmbPresets_SelectedIndexChanged
            ' With the handler detached, choosing Custom does not write the text boxes' old
            ' contents into EE. For the same reason the boxes are enabled here by hand, which the
            ' handler would otherwise do.
            cmbPresets.SelectedIndex = 3
            txtPCoeff.Text = se_i56.FeedbackCoeffP.ToString()
            txtICoeff.Text = se_i56.FeedbackCoeffI.ToString()
            txtDCoeff.Text = se_i56.FeedbackCoeffD.ToString()
            txtPCoeff.Enabled = True
            txtICoeff.Enabled = True
            txtDCoeff.Enabled = True
            AddHandler cmbPresets.SelectedIndexChanged, AddressOf cmbPresets_SelectedIndexChanged
        End If

    End Sub

    Private Sub cboMode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMode.GotFocus
        ' Each GotFocus handler copies the focused control's tooltip into txtHelp.
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(cboMode)
    End Sub

    Private Sub cboNumTaps_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNumTaps.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(cboNumTaps)
    End Sub

    Private Sub cboRotDir_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRotDir.GotFocus, cboPWMRotDir.GotFocus
        ' This handler serves both cboRotDir and cboPWMRotDir but always shows cboPWMRotDir's
        ' tooltip.
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(cboPWMRotDir)
    End Sub

    Private Sub txtOnSlew_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnSlew.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(txtOnSlew)
    End Sub

    Private Sub txtOffSlew_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOffSlew.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(txtOffSlew)
    End Sub

    Private Sub txtMaxOffDelay_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxOffDelay.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(txtMaxOffDelay)
    End Sub

    Private Sub cboPgmVolts_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(cboPgmVolts)
    End Sub

    ''' <summary>
    ''' Help text depends only on the top row of the new selection. Header and footer rows, or any
    ''' other row, clear the help box.
    ''' </summary>
    Private Sub tapsgrid_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles tapsgrid.AfterRowColChange
        Dim rng As C1.Win.C1FlexGrid.CellRange = e.NewRange
        Select Case rng.TopRow
            Case GridRows.OffDelay
                Me.txtHelp.Text = "Off delay is the time that the motor will continue running at the specified speed after receiving an off command."
            Case GridRows.SlewRate
                Me.txtHelp.Text = "Slew Rate is the time the motor takes to ramp up or down."
            Case GridRows.Speed
                Me.txtHelp.Text = "The speed in RPM the motor should run at."
            Case Else
                Me.txtHelp.Text = ""
        End Select
    End Sub

    Private Sub tapsgrid_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tapsgrid.GotFocus
        ' An empty range (-1, -1) stands in as the previous selection for the manual call to
        ' tapsgrid_AfterRowColChange at the end.
        Dim oldrange As C1.Win.C1FlexGrid.CellRange = Me.tapsgrid.GetCellRange(-1, -1)

        Dim newrange As C1.Win.C1FlexGrid.CellRange
        Dim Row As GridRows

        ' With no current cell, the first visible data row is chosen. For example, if Speed is
        ' hidden and SlewRate is visible, Row becomes 2. If none of the three rows is visible, the
        ' loop ends with Row at Footer (4), and the help text is cleared.
        If Me.tapsgrid.Row = -1 Or Me.tapsgrid.Col = -1 Then
            For Row = GridRows.Speed To GridRows.OffDelay

                If Me.tapsgrid.Rows(Row).Visible Then Exit For
            Next

            Me.tapsgrid.Row = Row
            ' The focus lands on column T1, which holds tap T1, not on the first tap column.
            Me.tapsgrid.Col = GridCols.T1

            newrange = tapsgrid.GetCellRange(Row, GridCols.T1)
        Else
            newrange = tapsgrid.GetCellRange(Me.tapsgrid.Row, Me.tapsgrid.Col)
        End If

        ' The grid does not raise AfterRowColChange on focus alone, so the handler is called
        ' directly to fill the help text for the chosen cell.
        tapsgrid_AfterRowColChange(tapsgrid, New C1.Win.C1FlexGrid.RangeEventArgs(oldrange, newrange))
    End Sub

    Private Sub cboSignalType_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSignalType.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(cboSignalType)
    End Sub

    Private Sub chkEnableAnalogInversion_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnableAnalogInversion.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(chkEnableAnalogInversion)
    End Sub

    Private Sub cboReportSpeedOutput_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboReportSpeedOutput.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(cboReportSpeedOutput)
    End Sub

    ''' <summary>
    ''' Write-only. The value goes straight to lblMotorType, and nothing keeps it for reading back.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(value As String)
            Me.lblMotorType.Text = value
        End Set
    End Property

    Public Overrides WriteOnly Property MotorTypeImage() As System.Drawing.Image
        Set(value As System.Drawing.Image)
            Me.PictureBox1.Image = value
        End Set
    End Property

    ''' <summary>
    ''' After the numeric check, the value is clamped and rounded. For example, "40000" stores
    ''' 32767, and "12.5" stores 12, because CShort rounds halves to even.
    ''' </summary>
    Private Sub txtMaxAirflow_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMaxAirflow.Validating
        ' Cancel keeps focus in the box until the entry passes IsNumeric. The value is then rounded
        ' and limited to -32768..32767.
        If Not IsNumeric(txtMaxAirflow.Text) Then
            e.Cancel = True
            MsgBox("Entry for Max Airflow must be numeric.", MsgBoxStyle.OkOnly, "Entry Error")
            Return
        End If
        CType(EE, UserMemorySyMAXi56).AirflowDemandMax = CShort(Math.Max(CDbl(Short.MinValue), Math.Min(CDbl(Short.MaxValue), CDbl(txtMaxAirflow.Text))))
    End Sub

    ''' <summary>
    ''' After writing the four constants to memory, the control is reloaded from memory so it shows
    ''' what the memory properties actually hold after their setters run.
    ''' </summary>
    Private Sub _airFlowConstCtrl_ValueChanged() Handles ctlAirflowConstants.ValueChanged
        ' Save changes to memory as they occur
        Dim mem As ECM_Objects.UserMemorySyMAXi56 = CType(EE, ECM_Objects.UserMemorySyMAXi56)

        mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A1, False) = ctlAirflowConstants.ConstantA1
        mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A2, False) = ctlAirflowConstants.ConstantA2
        mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A3, False) = ctlAirflowConstants.ConstantA3
        mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A4, False) = ctlAirflowConstants.ConstantA4

        ctlAirflowConstants.ConstantA1 = mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A1, False)
        ctlAirflowConstants.ConstantA2 = mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A2, False)
        ctlAirflowConstants.ConstantA3 = mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A3, False)
        ctlAirflowConstants.ConstantA4 = mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A4, False)
    End Sub

    ''' <summary>
    ''' Neither branch disables a button; each can only turn one on. An empty clipboard enables
    ''' Copy, and a filled one enables Paste unless interaction is disabled.
    ''' </summary>
    Private Sub UpdatePasteFromClipBoardEnabled()
        If Not App Is Nothing Then
            If App.Clipboard.IsEmpty() Then
                ' Copy button should always be enabled, for safety
                btnCopyConstants.Enabled = True
            Else
                If Not _interactionDisabled Then
                    btnPasteConstants.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the four airflow constants and the max airflow demand into the shared App.Clipboard,
    ''' which OnPasteAFConstantsClick reads back.
    ''' </summary>
    Private Sub OnCopyAFConstantsClick(sender As System.Object, e As System.EventArgs) Handles btnCopyConstants.Click
        Dim mem As ECM_Objects.UserMemorySyMAXi56
        Dim Clipboard As ECM_Objects.Clip_Board

        If Not App Is Nothing Then

            mem = CType(EE, ECM_Objects.UserMemorySyMAXi56)
            Clipboard = App.Clipboard

            Clipboard.DemandConstant(UserMemory.ConstantLetter.A1) = mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A1, False)
            Clipboard.DemandConstant(UserMemory.ConstantLetter.A2) = mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A2, False)
            Clipboard.DemandConstant(UserMemory.ConstantLetter.A3) = mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A3, False)
            Clipboard.DemandConstant(UserMemory.ConstantLetter.A4) = mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A4, False)
            Clipboard.AirFlowDemandMax = mem.AirflowDemandMax

            ' Update Paste From Clipboard button's Enabled state
            UpdatePasteFromClipBoardEnabled()
        End If
    End Sub

    Private Sub OnPasteAFConstantsClick(sender As System.Object, e As System.EventArgs) Handles btnPasteConstants.Click
        Dim mem As ECM_Objects.UserMemorySyMAXi56
        Dim Clipboard As ECM_Objects.Clip_Board

        If Not App Is Nothing Then

            mem = CType(EE, ECM_Objects.UserMemorySyMAXi56)
            Clipboard = App.Clipboard
            ' Nothing is written when the clipboard is empty, so a paste before any copy leaves
            ' memory unchanged.
            If Not Clipboard.IsEmpty() Then
                mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A1, False) = Clipboard.DemandConstant(UserMemory.ConstantLetter.A1)
                mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A2, False) = Clipboard.DemandConstant(UserMemory.ConstantLetter.A2)
                mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A3, False) = Clipboard.DemandConstant(UserMemory.ConstantLetter.A3)
                mem.DemandConstant_Airflow(UserMemory.ConstantLetter.A4, False) = Clipboard.DemandConstant(UserMemory.ConstantLetter.A4)
                mem.AirflowDemandMax = Clipboard.AirFlowDemandMax

                ' This clears only the local reference. App.Clipboard keeps its contents, so the
                ' next UpdatePasteFromClipBoardEnabled call still sees data on it.
                Clipboard = Nothing

                ' Update Paste From Clipboard button's Enabled state
                UpdatePasteFromClipBoardEnabled()

                ' Update controls from memory
                ReadConstantAirflowFromEE()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inverting swaps the OFF and MAX PWM demand levels, so toggling twice restores the original
    ''' pair. CByte needs the OFF level to fit 0..255.
    ''' </summary>
    Private Sub chkInvertedSignal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInvertedSignal.CheckedChanged
        If EnableUIUpdates = True Then
            Dim temp As Byte
            temp = CByte(EE.PWMDemand(UserMemory.PWMDemandLevel.OFF_AIR_DEMAND))
            EE.PWMDemand(UserMemory.PWMDemandLevel.OFF_AIR_DEMAND) = EE.PWMDemand(UserMemory.PWMDemandLevel.MAX_AIR_DEMAND)
            EE.PWMDemand(UserMemory.PWMDemandLevel.MAX_AIR_DEMAND) = temp

            UpdateUserInterface(True, UserMemory.OperatingMode.NoRun)
        End If

    End Sub

    Private Sub chkMotorOff_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMotorOff.CheckedChanged
        If EnableUIUpdates = True Then
            ' The checkbox state goes straight to memory, and the screen then refreshes, as the
            ' other change handlers do.
            CType(EE, UserMemorySyMAXi56).MotorOffAtZeroDC = chkMotorOff.Checked
            UpdateUserInterface(True, UserMemory.OperatingMode.NoRun)
        End If
    End Sub

    Private Sub cboRegulationMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRegulationMode.SelectedIndexChanged
        ' Torque regulation uses Torque demand units, while airflow and speed both use Hz. This
        ' write is not gated by EnableUIUpdates, so it also runs when ReadFromEE sets the
        ' selection; only the UI refresh below is gated.
        If Not m_EE Is Nothing Then
            Select Case cboRegulationMode.SelectedItem.ToString.ToLower
                Case "torque"
                    m_EE.Constant_Torque_Mode = True
                    EE.DemandUnits = UserMemory.UnitsType.Torque
                Case "airflow"
                    m_EE.Constant_CFM_Mode = True
                    EE.DemandUnits = UserMemory.UnitsType.Hz
                Case Else   ' this  includes speed mode
                    m_EE.Constant_Speed_Mode = True
                    EE.DemandUnits = UserMemory.UnitsType.Hz
            End Select
        End If

        If EnableUIUpdates = True Then
            UpdateUserInterface(True, UserMemory.OperatingMode.NoRun)
        End If
    End Sub

    Private Sub cmbPresets_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbPresets.SelectedIndexChanged
        ' Presets 0 to 2 load fixed coefficients into the text boxes. Index 3 (Custom) keeps
        ' whatever the boxes hold, and only Custom leaves them editable.
        Select Case cmbPresets.SelectedIndex
            Case 0
                txtPCoeff.Text = 32
                txtICoeff.Text = 17
                txtDCoeff.Text = 48
            Case 1
                txtPCoeff.Text = 8
                txtICoeff.Text = 4
                txtDCoeff.Text = 0
            Case 2
                txtPCoeff.Text = 16
                txtICoeff.Text = 12
                txtDCoeff.Text = 0
            Case 3
                'do nothing
        End Select

        txtPCoeff.Enabled = (cmbPresets.SelectedIndex = 3)
        txtICoeff.Enabled = (cmbPresets.SelectedIndex = 3)
        txtDCoeff.Enabled = (cmbPresets.SelectedIndex = 3)

        Dim se_i56 As ECM_Objects.UserMemorySyMAXi56 = CType(EE, ECM_Objects.UserMemorySyMAXi56)
        ' Whatever the boxes now hold is written to memory. For example, preset 1 stores P = 8, I
        ' = 4, D = 0. Empty boxes leave their coefficient unchanged.
        If Not String.IsNullOrEmpty(txtPCoeff.Text) Then se_i56.FeedbackCoeffP = CShort(txtPCoeff.Text)
        If Not String.IsNullOrEmpty(txtICoeff.Text) Then se_i56.FeedbackCoeffI = CShort(txtICoeff.Text)
        If Not String.IsNullOrEmpty(txtDCoeff.Text) Then se_i56.FeedbackCoeffD = CShort(txtDCoeff.Text)
    End Sub

    Private Sub txtCoeff_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPCoeff.KeyPress, txtDCoeff.KeyPress, txtICoeff.KeyPress
        ' Character code 8 is Backspace and is always allowed. Other keys pass only if IsNumeric
        ' accepts the character, which in effect means digits; anything else beeps and is dropped.
        If Not (Asc(e.KeyChar) = 8) Then
            If Not IsNumeric(e.KeyChar) Then
                Beep()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtCoeff_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPCoeff.Validated, txtDCoeff.Validated, txtICoeff.Validated
        Dim txtBox As TextBox = CType(sender, TextBox)

        ' The box's Tag ("P", "I" or "D") selects which coefficient to update. A box without a
        ' Tag, or no EE object, makes this a no-op.
        If Not IsNothing(txtBox) AndAlso Not IsNothing(EE) AndAlso Not IsNothing(txtBox.Tag) Then
            Dim txtBoxType As String = txtBox.Tag.ToString()
            Dim se_i56 As ECM_Objects.UserMemorySyMAXi56 = CType(EE, ECM_Objects.UserMemorySyMAXi56)

            Dim val As Short
            ' Text that does not parse as a Short, such as an empty box or a value above 32767,
            ' leaves memory unchanged. Parsed values above 255 are capped: "300" stores 255 and
            ' rewrites the box to 255.
            If Short.TryParse(txtBox.Text, val) Then
                'set any vals over 255 (max allowed by UI) to 255
                If (val > 255) Then
                    val = 255
                    txtBox.Text = CByte(val)
                End If

                'Set FeedbackCoeff
                Select Case txtBoxType
                    Case "P"
                        se_i56.FeedbackCoeffP = val
                    Case "I"
                        se_i56.FeedbackCoeffI = val
                    Case "D"
                        se_i56.FeedbackCoeffD = val
                End Select
            End If
        End If
    End Sub

End Class
