''' <summary>
''' A WinForms control that edits an X13 motor program held in a UserMemoryX13 memory image (EE).
''' Assigning EE runs ReadFromEE, which loads the image into the combos, text boxes and tapsgrid
''' while ReadingFromEE is set and EnableUIUpdates is cleared. It then runs UpdateUserInterface,
''' which redraws the grid and the demand chart for the selected mode. Control event handlers write
''' each change back into EE and then call UpdateUserInterface, and the EnableUIUpdates flag stops
''' refreshes that the refresh itself triggers. Grid edits pass through ValidateEdit and then
''' AfterEdit, which turns the torque, percent and off-delay cells into the coded values stored in
''' EE.
''' </summary>
Public Class Customer_Configuration_X13
    Inherits CustomerConfigurationBase

    'constants
    Private Const TQ_FORMAT As String = "0.00"
    Private Const PCT_FORMAT As String = "0.00"

#Region "member variables"

    ''' <summary>
    ''' Guards UpdateUserInterface against re-entry. It is cleared while SetUIDefaults, ReadFromEE
    ''' and UpdateUserInterface itself run, so control changes made there, which raise handlers that
    ''' call UpdateUserInterface again, return at once instead of redrawing recursively. It ends
    ''' True after SetUIDefaults, so refreshes are live once a public constructor has run.
    ''' </summary>
    Private EnableUIUpdates As Boolean
    ''' <summary>
    ''' Set by tapsgrid_ValidateEdit when a torque (row 4) or percent (row 5) entry is accepted.
    ''' tapsgrid_AfterEdit reads it to decide whether to call WriteTorquesToEE and then clears it,
    ''' so an edit that only touches off delays does not rewrite demands.
    ''' </summary>
    Private TorqueUpdated As Boolean = False
    ''' <summary>
    ''' True only while ReadFromEE fills the controls. Handlers raised by that filling check it and
    ''' skip writing back into EE: WriteSlewsToEE and WriteTorquesToEE return without changes, and
    ''' the tap-count, input-type and voltage handlers skip their follow-up writes.
    ''' </summary>
    Private ReadingFromEE As Boolean = False
    ''' <summary>
    ''' Sixteen ascending values from 0 to 255; the larger cut-offs used by WriteOffDelaysToEE (47,
    ''' 63, 83, 110, 145, 193) are entries of this table.
    ''' </summary>
    Private DelayFactors() As Integer = {0, 5, 7, 9, 12, 15, 20, 27, 36, 47, 63, 83, 110, 145, 193, 255}
    Private MaxDemand As Int16
    ''' <summary>
    ''' Tap count last parsed from cboNumTaps by UpdateUIForDiscreteSpeedMode. It keeps its previous
    ''' value (initially 0) when the combo text is not numeric. UpdateChart sizes its table and its
    ''' series from it. WriteSlewsToEE and WriteTorquesToEE declare a local of the same name instead
    ''' of reading this field.
    ''' </summary>
    Private numtaps As Integer
    ''' <summary>
    ''' Scratch horsepower, derived from the cboHP text just before each GetFullOutputTorque call.
    ''' ConfigureChart reads it without setting it, so the chart's torque axis follows whichever HP
    ''' was stored here last.
    ''' </summary>
    Private ThisHP As ECM_Objects.UserMemory.HP
    ''' <summary>
    ''' Set by DisableInteraction and never cleared in this class. Code that would re-enable a
    ''' control during a refresh (cboInputType in discrete mode, cboMode in ReadFromEE) checks it
    ''' first, so a disabled form stays read-only after EE is reloaded.
    ''' </summary>
    Private _interactionDisabled As Boolean = False
    ''' <summary>
    ''' Typed backing store for the EE property. MaxOffDelay, OffDelay and RptOffDelay are always
    ''' accessed through this field, while most other settings go through EE, which returns this
    ''' same object.
    ''' </summary>
    Protected m_EE As ECM_Objects.UserMemoryX13 = Nothing

#End Region
#Region "New Methods"

    ''' <summary>
    ''' Parameterless constructor: builds an empty UserMemoryX13 and passes it through the EE
    ''' setter, which reads it into the controls and refreshes. App stays unset, so ReadFromEE
    ''' offers only Discrete Speeds.
    ''' </summary>
    Private Sub New()
        MyBase.new()
        EE = New ECM_Objects.UserMemoryX13("")
    End Sub
    ''' <summary>
    ''' Builds the controls and grid styles and shows the low-speed-limit selector only when the
    ''' licence allows either lower-minimum-RPM option. Only then does it attach the memory image.
    ''' App is assigned before EE because the EE setter immediately runs ReadFromEE and
    ''' UpdateUserInterface, which read App for the Variable Speed licence check and for the
    ''' full-output torque.
    ''' </summary>
    Public Sub New(ByVal EE As ECM_Objects.UserMemoryX13, ByVal app As ECM_Toolbox_Application.ECMApplication)
        MyBase.new()

        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        SetUIDefaults()

        With app.License
            If .AllowLowerMinRPMX13 OrElse .AllowLowerMinRPM_Endura_Pro = True Then
                lblLowSpdLim.Visible = True
                cboLowSpdLim.Visible = True
            Else
                lblLowSpdLim.Visible = False
                cboLowSpdLim.Visible = False
            End If
        End With


        Me.App = app
        Me.EE = EE
    End Sub

    ''' <summary>
    ''' Same setup as the UserMemoryX13 overload, but accepts the HV memory type. The EE setter
    ''' casts whatever it receives to UserMemoryX13, so the HV object must convert to that type or
    ''' the assignment throws.
    ''' </summary>
    Public Sub New(ByVal EE As ECM_Objects.UserMemoryX13_HV, ByVal app As ECM_Toolbox_Application.ECMApplication)
        MyBase.new()

        ' This call is required by the Win Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        SetUIDefaults()

        With app.License
            If .AllowLowerMinRPMX13 OrElse .AllowLowerMinRPM_Endura_Pro = True Then
                lblLowSpdLim.Visible = True
                cboLowSpdLim.Visible = True
            Else
                lblLowSpdLim.Visible = False
                cboLowSpdLim.Visible = False
            End If
        End With


        Me.App = app
        Me.EE = EE
    End Sub
#End Region

    ''' <summary>
    ''' The getter returns the stored image. The setter ignores Nothing and keeps the previous
    ''' image. Otherwise it stores the object, loads its values into the controls with ReadFromEE,
    ''' and only then calls UpdateUserInterface, because the refresh works from the control texts
    ''' (mode, tap count, input type, HP) that ReadFromEE has just set.
    ''' </summary>
    Public Overrides Property EE() As ECM_Objects.UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As ECM_Objects.UserMemory)
            If value IsNot Nothing Then
                m_EE = CType(value, ECM_Objects.UserMemoryX13)
                ReadFromEE()
                UpdateUserInterface()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Puts the form into read-only mode. The flag is set first so that later refreshes do not
    ''' re-enable cboInputType or cboMode; then every editor, the grid and the help box are
    ''' disabled.
    ''' </summary>
    Public Overrides Sub DisableInteraction()
        Me._interactionDisabled = True

        Me.cboBraking.Enabled = False
        Me.cboHP.Enabled = False
        Me.cboInputType.Enabled = False
        Me.cboMode.Enabled = False
        Me.cboNumTaps.Enabled = False
        Me.cboOutputType.Enabled = False
        Me.cboPgmVolts.Enabled = False
        Me.cboReportSpeedOutput.Enabled = False
        Me.cboRotDir.Enabled = False
        Me.rbSpecPct.Enabled = False
        Me.rbSpecTq.Enabled = False
        Me.tapsgrid.AllowEditing = False
        Me.txtHelp.Enabled = False
        Me.txtMaxOffDelay.Enabled = False
        Me.txtOffSlew.Enabled = False
        Me.txtOnSlew.Enabled = False
        Me.cboLowSpdLim.Enabled = False

    End Sub

#Region "Private methods"

    ''' <summary>
    ''' Prepares the tapsgrid styles once, before any data is shown. "Locked" is a copy of "Normal"
    ''' with a light steel blue background and differs only in colour; editability is set separately
    ''' through the row and column AllowEditing flags. The method leaves EnableUIUpdates True, which
    ''' is what lets later refreshes run.
    ''' </summary>
    Private Sub SetUIDefaults()
        EnableUIUpdates = False
        tapsgrid.Styles.Add("Locked", tapsgrid.Styles.Item("Normal"))
        CType(tapsgrid.Styles.Item("Locked"), C1.Win.C1FlexGrid.CellStyle).BackColor = Color.LightSteelBlue
        ' "MyList" is the base of the combo cell styles. SetCellAsCombo makes one copy of it per
        ' list, so each cell keeps its own drop-down.
        tapsgrid.Styles.Add("MyList")
        EnableUIUpdates = True
    End Sub

    ''' <summary>
    ''' Central refresh, called by the change handlers. The guard, together with clearing
    ''' EnableUIUpdates, turns nested calls raised by control texts set during the refresh into
    ''' no-ops. The guidAutoUpdateAllowed argument is overwritten with EE's current flag, which is
    ''' saved, switched off for the refresh and then put back, so writes made while redrawing do not
    ''' trigger a new program GUID in the voltage handler.
    ''' </summary>
    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = CType(5, ECM_Objects.UserMemory.OperatingMode))

        If Me.EnableUIUpdates Then

            Me.EnableUIUpdates = False

            'Save the guidAutoUpdateAllowed property
            If EE IsNot Nothing Then
                guidAutoUpdateAllowed = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False
            End If


            ' The low-speed combo is re-synchronised from LowSpeedLimitFlag on every refresh: a
            ' set flag means "400 RPM", a clear one "600 RPM". Any change event this raises finds
            ' EnableUIUpdates cleared.
            If CType(Me.EE, ECM_Objects.UserMemoryX13).LowSpeedLimitFlag Then
                Me.cboLowSpdLim.Text = "400 RPM"
            Else
                Me.cboLowSpdLim.Text = "600 RPM"
            End If

            ' The mode is taken from the combo text, not from EE.OpMode. Text other than the two
            ' known modes, for example an empty selection, skips the grid and chart redraw
            ' entirely.
            Select Case cboMode.Text
                Case "Discrete Speeds"
                    UpdateUIForDiscreteSpeedMode()
                Case "Variable Speed"
                    UpdateUIForVariableSpeedMode()
            End Select

            'Restore enable UI update setting 
            Me.EnableUIUpdates = True

            'Restore optional arguments
            If EE IsNot Nothing Then
                EE.GUIDAutoUpdateAllowed = guidAutoUpdateAllowed
            End If

        End If
    End Sub

    ''' <summary>
    ''' Hides the tap-count, input/output type, slew, off-delay and torque-preference controls and
    ''' the grid. HP, rotation and the other general selectors keep whatever visibility they had;
    ''' the discrete-mode refresh turns the hidden items back on.
    ''' </summary>
    Private Sub UpdateUIForVariableSpeedMode()
        lblNumTaps.Visible = False
        cboNumTaps.Visible = False
        lblInputType.Visible = False
        cboInputType.Visible = False
        lblOutputType.Visible = False
        cboOutputType.Visible = False
        lblOnSlew.Visible = False
        txtOnSlew.Visible = False
        lblOffSlew.Visible = False
        txtOffSlew.Visible = False
        lblMaxOffDelay.Visible = False
        txtMaxOffDelay.Visible = False
        lblInTypeExpl.Visible = False
        lblOutTypeExpl.Visible = False
        gbTqPref.Visible = False
        tapsgrid.Visible = False


    End Sub

    ''' <summary>
    ''' Full redraw for discrete speeds. It shows the tap controls, reads the tap count, forces AC
    ''' input for more than three taps and forces output None in the cases tested below. It then
    ''' labels the grid, clears the EE settings of unusable taps, styles each column by tap state,
    ''' sets editability, recomputes the torque/percent pair and redraws the chart. Any exception is
    ''' wrapped in a CustomerConfigException.
    ''' </summary>
    Private Sub UpdateUIForDiscreteSpeedMode()
        Try

            lblHP.Visible = True
            cboHP.Visible = True
            lblNumTaps.Visible = True
            cboNumTaps.Visible = True
            lblOnSlew.Visible = True
            txtOnSlew.Visible = True
            lblOffSlew.Visible = True
            txtOffSlew.Visible = True
            lblMaxOffDelay.Visible = True
            txtMaxOffDelay.Visible = True
            gbTqPref.Visible = True
            tapsgrid.Visible = True

            'determine input type visibility.
            lblInputType.Visible = True
            cboInputType.Visible = True
            lblOutputType.Visible = False
            lblInTypeExpl.Visible = True
            ' numtaps keeps its earlier value if the combo text is not numeric, so a blank tap
            ' count redraws with the previous count.
            If IsNumeric(cboNumTaps.Text) Then
                numtaps = Convert.ToInt16(cboNumTaps.Text)
            End If
            ' With four or five taps the input is forced to AC and the combo is locked. The
            ' handler is called directly so that EE.ControlPowerSource becomes AC now. Its own
            ' UpdateUserInterface call returns at once because EnableUIUpdates is cleared, but
            ' outside ReadFromEE it still re-applies cboRotDir to every tap in EE.
            If numtaps > 3 Then
                cboInputType.Text = "AC"
                Me.cboInputType_SelectedValueChanged(cboInputType, New System.EventArgs)
                cboInputType.Refresh()
                cboInputType.Enabled = False
                lblInTypeExpl.Visible = True
            Else
                If Me._interactionDisabled = False Then
                    cboInputType.Enabled = True
                End If
                lblInTypeExpl.Visible = False
            End If

            'determine output type visibility.
            If numtaps > 3 Or (numtaps = 3 And cboInputType.Text = "DC") Then
                cboOutputType.Text = "None"
                Me.cboOutputType_SelectedValueChanged(cboOutputType, New System.EventArgs)
                cboOutputType.Refresh()
                cboOutputType.Enabled = False
            End If

            'Table setup and population
            tapsgrid.Cols(0).AllowEditing = False
            tapsgrid.Cols(0).Width = 150
            tapsgrid.Rows(0).AllowEditing = False
            tapsgrid(0, 1) = "Parameters"
            ' With DC input the header row pairs taps. Column 2 reads "Tap 2 or 3" and column 3 is
            ' blanked. Columns 4 and 5 become "Tap 4 or 5" and a blank, unless the output is "T4
            ' Out, T5 12v", in which case they stay separate. Only the labels change; the grid
            ' keeps five tap columns.
            If cboInputType.Text <> "DC" Then

                tapsgrid(0, 1) = "Tap 1"
                tapsgrid(0, 2) = "Tap 2"
                tapsgrid(0, 3) = "Tap 3"
                tapsgrid(0, 4) = "Tap 4"
                tapsgrid(0, 5) = "Tap 5"
            Else
                tapsgrid(0, 1) = "Tap 1"
                tapsgrid(0, 2) = "Tap 2 or 3"
                tapsgrid(0, 3) = ""
                If cboOutputType.Text <> "T4 Out, T5 12v" Then
                    tapsgrid(0, 4) = "Tap 4 or 5"
                    tapsgrid(0, 5) = ""
                Else
                    tapsgrid(0, 4) = "Tap 4"
                    tapsgrid(0, 5) = "Tap 5"
                End If
            End If

            ' Row captions. Their order must match the GridRows enum used for help text and the
            ' literal row numbers used throughout (3 off delay, 4 torque, 5 percent, 6 rotation).
            tapsgrid(1, 0) = "On Slew (secs)"
            tapsgrid(2, 0) = "Off Slew (secs)"
            tapsgrid(3, 0) = "Off Delay (secs)"
            tapsgrid(4, 0) = "Torque (oz-ft)"
            tapsgrid(5, 0) = "% of Full Output (%)"
            tapsgrid(6, 0) = "Rot. Dir."

            ' ExpandedGrid comes from the base class. When it is False, the on-slew, off-slew and
            ' rotation rows and the slew and max-off-delay boxes are hidden, leaving only the Off
            ' Delay, Torque and % rows in the grid.
            If MyBase.ExpandedGrid = True Then
                'for ECM macro writing speed control, hide the grid elements
                'except in EE, just to be paranoid.
                tapsgrid.Rows(2).Visible = True
                tapsgrid.Rows(1).Visible = True
                tapsgrid.Rows(6).Visible = True
                lblMaxOffDelay.Visible = True
                txtMaxOffDelay.Visible = True
                lblOnSlew.Visible = True
                lblOffSlew.Visible = True
                txtOnSlew.Visible = True
                txtOffSlew.Visible = True
            Else
                tapsgrid.Rows(2).Visible = False
                txtOffSlew.Visible = False
                lblOffSlew.Visible = False
                tapsgrid.Rows(1).Visible = False
                txtOnSlew.Visible = False
                lblOnSlew.Visible = False
                tapsgrid.Rows(6).Visible = False
                lblMaxOffDelay.Visible = False
                txtMaxOffDelay.Visible = False
            End If


            Dim ctr As Integer
            Dim cellstring As String
            Dim iCellValue As Integer
            Dim old_point As Integer
            ' TapActive(tap, numtaps) gives 0 for a usable tap, 1 for a locked tap and 2 for an
            ' output tap, as the grid branches below treat them. This first pass resets the EE
            ' settings of each tap in state 1 or 2 through ClearEETapSpecificSettings. That method
            ' throws for a tap number that is not a defined Tap value, and this method catches and
            ' wraps the exception.
            For ctr = 1 To 5
                'Fill in and enable user-specified taps; disable other taps.
                If Not IsNothing(EE) Then
                    If EE.TapActive(ctr, numtaps) = 1 Or EE.TapActive(ctr, numtaps) = 2 Then
                        If cboInputType.Text = "AC" Then
                            'if AC input is selected, clear out all tap-specific non-grid settings for this tap.
                            Me.ClearEETapSpecificSettings(ctr)
                        Else
                            'if a tap is now inactive, but will become active by switching to DC input, and the DC
                            'input isn't going to become active just because of a change in the numtaps value, don't clear it.
                            If Not ((ctr = 3 And EE.TapActive(2, numtaps) = 0) Or (ctr = 5 And EE.TapActive(4, numtaps) = 0)) Then
                                Me.ClearEETapSpecificSettings(ctr)
                            End If

                        End If
                    End If
                End If
            Next

            'MaxOffDelay sets off delay time base for reading and writing.
            Dim taps As Int16
            ' MaxOffDelay is a count of 7.5-second steps, since the max-off-delay box multiplies
            ' and divides by 7.5. Below 205 steps (under 1537.5 s) the off-delay list offers 13 s;
            ' from 205 steps up it drops 13 and adds 200. A value of 0 locks every off-delay cell
            ' at "0.000".
            Dim max_off_delay_str As Int16 = m_EE.MaxOffDelay
            Dim offdelaylist As String
            If max_off_delay_str < 205 Then

                offdelaylist = "0|13|30|45|60|90|120"
            Else
                offdelaylist = "0|30|45|60|90|120|200"
            End If

            Dim old_offdelay_value As String
            ' Second pass: styles each tap column by its TapActive state. State 0 columns are
            ' unlocked and filled, state 1 columns are blanked and locked, and state 2 columns
            ' show the output wiring.
            For taps = 1 To tapsgrid.Cols.Count - 1
                'Fill in and enable user-specified taps; disable other taps.

                If EE.TapActive(taps, numtaps) = 0 Then
                    'normal enabled tap
                    For ctr = 1 To tapsgrid.Rows.Count - 1
                        Me.SetCellStyleToNormal(ctr, taps)
                        ' Clears the "Output" and "+12v" markers that an output-tap render may
                        ' have left, so a column that becomes usable again starts blank.
                        If Convert.ToString(tapsgrid(ctr, taps)) = "+12v" Or Convert.ToString(tapsgrid(ctr, taps)) = "Output" Then
                            tapsgrid(ctr, taps) = ""
                        End If

                        If ctr = 3 Then 'OffDelay
                            old_offdelay_value = tapsgrid(ctr, taps).ToString
                            If max_off_delay_str = 0 Then
                                'locked tap 6-11 on endures
                                SetCellAsNotCombo(ctr, taps)
                                tapsgrid(ctr, taps) = "0.000"
                                SetCellStyleToLocked(ctr, taps)
                            ElseIf (m_EE.OffDelay(taps) <> 0 AndAlso m_EE.OffDelay(taps) <> 1 AndAlso m_EE.OffDelay(taps) <> 2 AndAlso m_EE.OffDelay(taps) <> 3 AndAlso m_EE.OffDelay(taps) <> 5 AndAlso m_EE.OffDelay(taps) <> 6 AndAlso m_EE.OffDelay(taps) <> 7 AndAlso m_EE.OffDelay(taps) <> 8 AndAlso m_EE.OffDelay(taps) <> 10 AndAlso m_EE.OffDelay(taps) <> 11) Then
                                SetCellAsCombo(ctr, taps, offdelaylist & "|???")
                                tapsgrid(ctr, taps) = "???"
                            Else
                                SetCellAsCombo(ctr, taps, offdelaylist)
                                ' The old text is kept only when it is a whole entry of the list.
                                ' Otherwise the cell resets to "0".
                                If InStr("|" & offdelaylist & "|", "|" & old_offdelay_value & "|") Then
                                    tapsgrid(ctr, taps) = old_offdelay_value
                                Else
                                    tapsgrid(ctr, taps) = "0"
                                End If
                            End If
                        ElseIf ctr = 6 Then  'RotationDir
                            ' Rotation cells are locked and mirror cboRotDir, so per-tap rotation
                            ' is edited only through the combo; an empty combo leaves the cell
                            ' text unchanged.
                            SetCellStyleToLocked(ctr, taps)
                            If cboRotDir.Text <> "" Then
                                If cboRotDir.Text = "CCW" Then
                                    tapsgrid(ctr, taps) = "CCW"
                                Else
                                    tapsgrid(ctr, taps) = "CW"
                                End If
                            End If
                            'ctr 1 is OnSlew , ctr 2 is OffSlew
                        ElseIf ctr = 1 Then
                            ' Slew rows are locked copies of the global on and off slew boxes, so
                            ' every usable tap shows the same slew times.
                            SetCellStyleToLocked(ctr, taps)
                            tapsgrid(ctr, taps) = txtOnSlew.Text
                        ElseIf ctr = 2 Then
                            SetCellStyleToLocked(ctr, taps)
                            tapsgrid(ctr, taps) = txtOffSlew.Text
                        ElseIf ctr = 4 And rbSpecTq.Checked = False Then
                            SetCellStyleToLocked(ctr, taps)
                        ElseIf ctr = 5 And rbSpecTq.Checked = True Then
                            SetCellStyleToLocked(ctr, taps)
                        End If
                    Next
                ElseIf EE.TapActive(taps, numtaps) = 1 Then
                    'locked out tap
                    For ctr = 1 To tapsgrid.Rows.Count - 1
                        tapsgrid(ctr, taps) = ""
                        SetCellStyleToLocked(ctr, taps)
                    Next
                ElseIf EE.TapActive(taps, numtaps) = 2 Then
                    'output definition cell
                    For ctr = 1 To tapsgrid.Rows.Count - 1
                        tapsgrid(ctr, 4) = "Output"
                        tapsgrid(ctr, 5) = "+12v"
                        SetCellStyleToLocked(ctr, taps)
                    Next
                End If

            Next

            ' Columns of usable taps are opened for editing, and columns in state 1 or 2 are
            ' closed in a separate pass. Any other state leaves the column setting as it was.
            For taps = 1 To tapsgrid.Cols.Count - 1
                'Fill in and enable user-specified taps; disable other taps.
                If EE.TapActive(taps, numtaps) = 0 Then
                    'normal enabled tap
                    tapsgrid.Cols(taps).AllowEditing = True
                End If
            Next

            For taps = 1 To tapsgrid.Cols.Count - 1
                'Fill in and enable user-specified taps; disable other taps.
                If EE.TapActive(taps, numtaps) = 1 Or EE.TapActive(taps, numtaps) = 2 Then
                    tapsgrid.Cols(taps).AllowEditing = False
                End If
            Next


            ' All data rows are opened first. Then the derived row (5 in torque mode, 4 in percent
            ' mode) is closed again, and so is the off-delay row when MaxOffDelay is 0. Starting
            ' from row 1 keeps the header row closed.
            For ctr = 1 To tapsgrid.Rows.Count - 1
                tapsgrid.Rows(ctr).AllowEditing = True
            Next
            If rbSpecTq.Checked = True Then
                tapsgrid.Rows(5).AllowEditing = False
            Else
                tapsgrid.Rows(4).AllowEditing = False
            End If
            If max_off_delay_str = 0 Then
                tapsgrid.Rows(3).AllowEditing = False
            End If
            ' Recomputes the derived half of each tap's torque/percent pair from the entered half,
            ' using the full-output torque for the chosen HP and motor type. Example, if
            ' GetFullOutputTorque returns 80: in torque mode, torque 20 gives 20/80*100 = "25.00";
            ' in percent mode, 25 gives 80*0.25 = "20.00". Only columns whose torque cell is
            ' numeric are touched, even in percent mode, and an error for one tap is swallowed so
            ' the other taps still update.
            If IsNumeric(cboNumTaps.Text) Then
                For ctr = 1 To 5
                    Try
                        If IsNumeric(tapsgrid(4, ctr)) Then
                            Select Case cboHP.Text

                                Case "1"
                                    ThisHP = ECM_Objects.UserMemory.HP.One
                                Case "3/4"
                                    ThisHP = ECM_Objects.UserMemory.HP.ThreeQuarters
                                Case "1/2"
                                    ThisHP = ECM_Objects.UserMemory.HP.OneHalf
                                Case "1/3"
                                    ThisHP = ECM_Objects.UserMemory.HP.OneThird
                                Case Else
                                    ThisHP = ECM_Objects.UserMemory.HP.None
                            End Select

                            If rbSpecTq.Checked = True Then
                                ' Now that Horsepower is set, we can continue to set the Torques and the Percentages of Full Ouput
                                If IsNumeric(tapsgrid(4, ctr)) And App.GetFullOutputTorque(ThisHP, EE.MotorProductType) <> 0.0 Then
                                    tapsgrid(5, ctr) = Format((CType(tapsgrid(4, ctr), Single) / App.GetFullOutputTorque(ThisHP, EE.MotorProductType)) * 100, "0.00")
                                End If
                            Else
                                'Now calculate the Torque value based on the Percent of Full Output
                                If IsNumeric(tapsgrid(5, ctr)) Then
                                    tapsgrid(4, ctr) = Format(App.GetFullOutputTorque(ThisHP, EE.MotorProductType) * (CType(tapsgrid(5, ctr), Single) / 100), "0.00")
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Next
            End If

            ' The chart is rebuilt last because UpdateChart reads the torque or percent cells that
            ' were just recomputed.
            tapsgrid.Refresh()

            Me.UpdateChart()
        Catch ex As Exception
            ' Any failure in the redraw, including ArgumentOutOfRangeException from
            ' ClearEETapSpecificSettings, reaches the caller as a CustomerConfigException with the
            ' original as its inner exception.
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Customer Configuration Update User Interface Error", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the HP choices for the selected voltage: all four sizes, minus 1/3 at 460v. The
    ''' entry matching EE.Horsepower is then selected. If that HP was removed (1/3 at 460v), IndexOf
    ''' gives -1 and nothing is selected; HP.None matches no case and also leaves the cleared list
    ''' without a selection.
    ''' </summary>
    Private Sub UpdateAvailableHPs()
        Me.cboHP.Items.Clear()
        cboHP.Items.Add("1/3")
        cboHP.Items.Add("1/2")
        cboHP.Items.Add("3/4")
        cboHP.Items.Add("1")
        If cboPgmVolts.Text = "460v" Then
            cboHP.Items.Remove("1/3")
        End If
        Select Case EE.Horsepower
            Case Is = ECM_Objects.UserMemory.HP.One
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1")
            Case Is = ECM_Objects.UserMemory.HP.ThreeQuarters
                cboHP.SelectedIndex = cboHP.Items.IndexOf("3/4")
            Case Is = ECM_Objects.UserMemory.HP.OneHalf
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/2")
            Case Is = ECM_Objects.UserMemory.HP.OneThird
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/3")
        End Select
    End Sub

    ''' <summary>
    ''' Attaches a drop-down list to one cell. Styles are cached under "MyList" plus the list text,
    ''' e.g. "MyList0|13|30|45|60|90|120", and created from the "MyList" base only on first use. The
    ''' same list reused across taps and refreshes therefore shares one style, while a list with
    ''' "|???" appended gets its own.
    ''' </summary>
    Private Sub SetCellAsCombo(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        Dim cs As C1.Win.C1FlexGrid.CellStyle
        If Not tapsgrid.Styles.Contains("MyList" & list) Then tapsgrid.Styles.Add("MyList" & list, tapsgrid.Styles("MyList")).ComboList = list
        cs = tapsgrid.Styles("MyList" & list)
        Dim cr As C1.Win.C1FlexGrid.CellRange
        cr = tapsgrid.GetCellRange(row, col)
        cr.Style = cs
    End Sub

    ''' <summary>
    ''' Gives the cell the plain "Normal" style, which drops any combo list that SetCellAsCombo
    ''' attached.
    ''' </summary>
    Private Sub SetCellAsNotCombo(ByVal row As Integer, ByVal col As Integer)
        Dim cs As C1.Win.C1FlexGrid.CellStyle
        cs = tapsgrid.Styles("Normal")
        Dim cr As C1.Win.C1FlexGrid.CellRange
        cr = tapsgrid.GetCellRange(row, col)
        cr.Style = cs
    End Sub

    ''' <summary>
    ''' Applies the shared "Locked" style from SetUIDefaults. It changes only the background colour;
    ''' whether the cell can be edited is set through AllowEditing elsewhere.
    ''' </summary>
    Private Sub SetCellStyleToLocked(ByVal row As Integer, ByVal col As Integer)
        Dim cr As C1.Win.C1FlexGrid.CellRange
        cr = tapsgrid.GetCellRange(row, col)
        cr.Style = tapsgrid.Styles("Locked")
    End Sub

    Private Sub SetCellStyleToNormal(ByVal row As Integer, ByVal col As Integer)
        Dim cr As C1.Win.C1FlexGrid.CellRange
        cr = tapsgrid.GetCellRange(row, col)
        cr.Style = tapsgrid.Styles("Normal")
    End Sub

    ''' <summary>
    ''' Resets one tap's per-tap EE settings. Rotation is taken from cboRotDir, case-insensitively;
    ''' empty or unknown text leaves it alone. Demand and the off-delay code become 0, and both
    ''' slews are copied from the slot for Tap value 0. A tap number that is not a defined Tap value
    ''' throws ArgumentOutOfRangeException before anything is changed.
    ''' </summary>
    Private Sub ClearEETapSpecificSettings(ByVal tapnum As Integer)
        If [Enum].IsDefined(GetType(ECM_Objects.UserMemory.Tap), tapnum) = False Then
            Throw New ArgumentOutOfRangeException("tapnum")
        Else
            Dim tap_enum As ECM_Objects.UserMemory.Tap
            tap_enum = CType(tapnum, ECM_Objects.UserMemory.Tap)
            If cboRotDir.Text <> "" Then
                Select Case cboRotDir.Text.ToUpper()
                    Case "CCW"
                        EE.Rotation(tap_enum) = ECM_Objects.UserMemory.Rotation_Direction.CCW
                    Case "CW"
                        EE.Rotation(tap_enum) = ECM_Objects.UserMemory.Rotation_Direction.CW
                End Select
            End If
            EE.Demand(tap_enum) = 0
            m_EE.OffDelay(tap_enum) = 0
            EE.SlewOff(tap_enum) = EE.SlewOff(CType(0, ECM_Objects.UserMemory.Tap))
            EE.SlewOn(tap_enum) = EE.SlewOn(CType(0, ECM_Objects.UserMemory.Tap))
        End If
    End Sub

#End Region

#Region "Event Methods"


    ''' <summary>
    ''' Writes the chosen mode into EE, sets the speed-report combo (Yes for variable, No for
    ''' discrete) and shows the demand chart only in discrete mode, then refreshes. Setting
    ''' cboReportSpeedOutput.Text can raise its handler, which maps the answer to EE.OutputState.
    ''' </summary>
    Private Sub cboMode_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMode.SelectedValueChanged
        Select Case cboMode.Text
            Case "Discrete Speeds"
                EE.OpMode = ECM_Objects.UserMemory.OperatingMode.Discrete_Speed
                Me.cboReportSpeedOutput.Text = "No"
                ChartDemand.Visible = True
            Case "Variable Speed"
                EE.OpMode = ECM_Objects.UserMemory.OperatingMode.Variable_Speed
                Me.cboReportSpeedOutput.Text = "Yes"
                ChartDemand.Visible = False
        End Select
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Maps the answer to EE.OutputState: "Yes" gives RPM_Out and any other text gives None.
    ''' cboOutputType's handler writes the same field, so whichever handler runs last decides the
    ''' stored state.
    ''' </summary>
    Private Sub cboReportSpeedOutput_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReportSpeedOutput.SelectedValueChanged
        If Me.cboReportSpeedOutput.Text = "Yes" Then
            EE.OutputState = ECM_Objects.UserMemory.Output_Mode.RPM_Out
        Else
            EE.OutputState = ECM_Objects.UserMemory.Output_Mode.None
        End If

    End Sub


    ''' <summary>
    ''' "T4 Out, T5 12v" selects RPM_Out and every other text None. The refresh then relabels the
    ''' tap 4/5 headers and the chart series that depend on this text under DC input.
    ''' </summary>
    Private Sub cboOutputType_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOutputType.SelectedValueChanged

        If cboOutputType.Text = "T4 Out, T5 12v" Then
            EE.OutputState = ECM_Objects.UserMemory.Output_Mode.RPM_Out
        Else
            EE.OutputState = ECM_Objects.UserMemory.Output_Mode.None
        End If
        UpdateUserInterface()

    End Sub

    ''' <summary>
    ''' Stores the chosen HP. In torque mode it first clamps the torque of each active tap down to
    ''' the new HP's full-output torque, then refreshes, which recomputes percent from the clamped
    ''' torques, and finally writes demands. Example, if GetFullOutputTorque returns 40 for the new
    ''' HP: torque 60 becomes 40, percent becomes 100.00, and WriteTorquesToEE stores demand 255. An
    ''' unparsable tap count is treated as 0.
    ''' </summary>
    Private Sub cboHP_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHP.SelectedValueChanged
        Dim intNumTaps As Integer
        If IsNumeric(Me.cboNumTaps.Text) Then
            intNumTaps = Int32.Parse(Me.cboNumTaps.Text)
        End If

        Select Case cboHP.Text
            Case "1/3"
                EE.Horsepower = ECM_Objects.UserMemory.HP.OneThird
            Case "1/2"
                EE.Horsepower = ECM_Objects.UserMemory.HP.OneHalf
            Case "3/4"
                EE.Horsepower = ECM_Objects.UserMemory.HP.ThreeQuarters
            Case "1"
                EE.Horsepower = ECM_Objects.UserMemory.HP.One
        End Select


        If rbSpecTq.Checked Then
            'Check active taps for invalid torque, and correct any that
            'are invalid.
            For i As Integer = 1 To 5
                ' Only taps in the ActiveTap state whose torque cell is numeric are checked;
                ' locked and output taps are skipped.
                If EE.TapActive(CType(i, ECM_Objects.UserMemory.Tap), intNumTaps) = _
                        ECM_Objects.UserMemory.TapState.ActiveTap And _
                        IsNumeric(tapsgrid(4, i)) Then
                    Select Case cboHP.Text
                        Case "1"
                            ThisHP = ECM_Objects.UserMemory.HP.One
                        Case "3/4"
                            ThisHP = ECM_Objects.UserMemory.HP.ThreeQuarters
                        Case "1/2"
                            ThisHP = ECM_Objects.UserMemory.HP.OneHalf
                        Case "1/3"
                            ThisHP = ECM_Objects.UserMemory.HP.OneThird
                        Case Else
                            ThisHP = ECM_Objects.UserMemory.HP.None

                    End Select
                    ' The clamp writes an unformatted Single; WriteTorquesToEE rewrites the cell
                    ' with two decimals afterwards.
                    If CType(tapsgrid(4, i), Single) > App.GetFullOutputTorque(ThisHP, EE.MotorProductType) Then
                        tapsgrid(4, i) = App.GetFullOutputTorque(ThisHP, EE.MotorProductType)
                    End If
                End If
            Next i

        End If


        ' The refresh comes before WriteTorquesToEE because that method derives the demand from
        ' the percent row, which is only correct after the refresh has recomputed it from the
        ' torque row.
        Call UpdateUserInterface()
        If rbSpecTq.Checked = True Then
            WriteTorquesToEE()
        End If

    End Sub

    ''' <summary>
    ''' Writes AC or DC into EE (other text leaves it) and refreshes, so the header pairing, the
    ''' output lock and the cleared taps follow the new input. When this runs during a refresh, its
    ''' own refresh is suppressed by EnableUIUpdates.
    ''' </summary>
    Private Sub cboInputType_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboInputType.SelectedValueChanged
        Select Case cboInputType.Text
            Case "AC"
                EE.ControlPowerSource = ECM_Objects.UserMemory.Ctl_Voltage.AC
            Case "DC"
                EE.ControlPowerSource = ECM_Objects.UserMemory.Ctl_Voltage.DC
        End Select
        UpdateUserInterface()
        'needed because if you change from DC to AC, need to reglobalize rotdir.
        If ReadingFromEE = False Then
            cboRotDir_SelectedValueChanged(cboRotDir, New System.EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Changes the program voltage. The pair 460v with 1/3 HP is refused with a warning, and the
    ''' combo is set back to EE's voltage. Otherwise the HP is saved and restored around the voltage
    ''' write, so EE keeps the HP it held before the change. A new program GUID is issued when
    ''' auto-update is allowed, and the HP list is rebuilt for the new voltage.
    ''' </summary>
    Private Sub cboPgmVolts_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPgmVolts.SelectedValueChanged
        If cboPgmVolts.Text = "460v" AndAlso cboHP.Text = "1/3" Then
            MessageBox.Show("The current program has a Horse Power value (1/3) which is not valid for the chosen Voltage (460v)." & vbCrLf & "Please select a valid HP value first, and then change the voltage.", "ECM Toolbox - Invalid HP and Voltage combination", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboPgmVolts.Text = EE.ProgramExpectedVoltage()
        Else
            Dim old_hp As ECM_Objects.UserMemory.HP = EE.Horsepower
            EE.ProgramExpectedVoltage() = cboPgmVolts.Text
            ' GUIDAutoUpdateAllowed is False during ReadFromEE and during UpdateUserInterface.
            ' Loading a program or a refresh therefore does not change the GUID, while a voltage
            ' change made outside them does.
            If EE.GUIDAutoUpdateAllowed = True Then
                EE.GUID_ee = Guid.NewGuid()
            End If
            EE.Horsepower = old_hp
            Call UpdateAvailableHPs()
            ' Outside ReadFromEE the selector handlers are replayed in this order, so each combo's
            ' current value is written into EE again under the new voltage and the display is
            ' refreshed. cboReportSpeedOutput runs last, so its answer decides OutputState.
            If ReadingFromEE = False Then
                cboMode_SelectedValueChanged(sender, e)
                cboHP_SelectedValueChanged(sender, e)
                cboNumTaps_SelectedValueChanged(sender, e)
                cboRotDir_SelectedValueChanged(sender, e)
                cboInputType_SelectedValueChanged(sender, e)
                cboBraking_SelectedValueChanged(sender, e)
                cboReportSpeedOutput_SelectedValueChanged(sender, e)
            End If
        End If

    End Sub

    Private Sub cboBraking_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBraking.SelectedValueChanged
        ' Empty text is ignored. Otherwise "yes" in any letter case sets BrakingOption True, and
        ' any other text sets it False.
        If cboBraking.Text <> "" Then
            EE.BrakingOption = (cboBraking.Text.ToLower() = "yes")
            UpdateUserInterface()
        End If
    End Sub


    Private Sub cboNumTaps_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNumTaps.SelectedValueChanged
        ' The refresh runs first so the numtaps field, the tap states and the derived cells match
        ' the new count. Then, outside ReadFromEE, slews, torques and off delays are written for
        ' the new set of active taps, rotation is re-applied to every tap, and the max-off-delay
        ' text is normalised and stored again.
        Call UpdateUserInterface()
        If ReadingFromEE = False Then
            Call WriteSlewsToEE()
            Call WriteTorquesToEE()
            Call WriteOffDelaysToEE()
            Me.cboRotDir_SelectedValueChanged(cboRotDir, New System.EventArgs)
            Me.txtMaxOffDelay_Validated(txtMaxOffDelay, New System.EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' In discrete mode the single rotation choice is written to all five taps; unrecognised
    ''' non-empty text writes the enum's zero value. In variable mode only SpeedSet1 gets it, with
    ''' unrecognised text defaulting to CCW. Empty text writes nothing. The refresh then copies the
    ''' choice into the locked rotation row.
    ''' </summary>
    Private Sub cboRotDir_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRotDir.SelectedValueChanged

        Dim thisRotDir As ECM_Objects.UserMemory.Rotation_Direction
        Dim currentTap As Integer
        Dim currentTapEnum As ECM_Objects.UserMemory.Tap

        If IsNumeric(Me.cboNumTaps.Text) Then
            Dim intNumTaps As Integer = Int32.Parse(Me.cboNumTaps.Text)
        End If

        Select Case cboMode.Text

            Case "Discrete Speeds"
                If cboRotDir.Text <> "" Then
                    Select Case cboRotDir.Text
                        Case "CCW"
                            thisRotDir = ECM_Objects.UserMemory.Rotation_Direction.CCW
                        Case "CW"
                            thisRotDir = ECM_Objects.UserMemory.Rotation_Direction.CW

                    End Select
                    For currentTap = 1 To 5
                        Select Case currentTap
                            Case Is = 1
                                currentTapEnum = ECM_Objects.UserMemory.Tap.SpeedSet1
                            Case Is = 2
                                currentTapEnum = ECM_Objects.UserMemory.Tap.SpeedSet2
                            Case Is = 3
                                currentTapEnum = ECM_Objects.UserMemory.Tap.SpeedSet3
                            Case Is = 4
                                currentTapEnum = ECM_Objects.UserMemory.Tap.SpeedSet4
                            Case Is = 5
                                currentTapEnum = ECM_Objects.UserMemory.Tap.SpeedSet5
                        End Select
                        EE.Rotation(currentTapEnum) = thisRotDir
                    Next
                End If

            Case "Variable Speed"
                If cboRotDir.Text <> "" Then
                    Dim currentTapEnum1 As ECM_Objects.UserMemory.Tap = ECM_Objects.UserMemory.Tap.SpeedSet1
                    Select Case cboRotDir.Text
                        Case "CCW"
                            EE.Rotation(currentTapEnum1) = ECM_Objects.UserMemory.Rotation_Direction.CCW
                        Case "CW"
                            EE.Rotation(currentTapEnum1) = ECM_Objects.UserMemory.Rotation_Direction.CW
                        Case Else
                            EE.Rotation(currentTapEnum1) = ECM_Objects.UserMemory.Rotation_Direction.CCW
                    End Select
                End If

        End Select
        UpdateUserInterface()

    End Sub

    Private Sub cboLowSpdLim_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLowSpdLim.SelectedIndexChanged

        ' Maps "400 RPM" to a set LowSpeedLimitFlag and "600 RPM" to a clear one; other text
        ' leaves the flag. The refresh reads the flag back into the combo, so the two stay in
        ' step.
        Select Case Me.cboLowSpdLim.Text
            Case Is = "400 RPM"
                CType(EE, ECM_Objects.UserMemoryX13).LowSpeedLimitFlag = True
            Case Is = "600 RPM"
                CType(EE, ECM_Objects.UserMemoryX13).LowSpeedLimitFlag = False
        End Select
        UpdateUserInterface()

    End Sub

    Private Sub rbSpecTq_CheckedChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSpecTq.CheckedChanged
        ' Switching between torque and percent entry needs a refresh, which swaps the locked row
        ' and resets the chart's Y-axis title and range.
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Accepts only numbers from 0 to 1912.5 that are multiples of 7.5, i.e. 0 to 255 steps of 7.5
    ''' s. Example: 45 passes (6 steps), while 50 fails because 50 Mod 7.5 = 5. Cancelling keeps
    ''' focus in the box.
    ''' </summary>
    Private Sub txtMaxOffDelay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxOffDelay.Validating

        If Not IsNumeric(txtMaxOffDelay.Text) Then
            e.Cancel = True
            MsgBox("Entry for Max. Off Delay must be numeric.", , "Entry Error")


        ElseIf Convert.ToSingle(txtMaxOffDelay.Text) < 0 Or Convert.ToSingle(txtMaxOffDelay.Text) > 1912.5 Or Convert.ToSingle(txtMaxOffDelay.Text) Mod 7.5 <> 0 Then
            e.Cancel = True
            MsgBox("Entry for Max. Off Delay must be a multiple of 7.5 seconds and cannot be greater than 1912.5.", , "Entry Error")
        End If

    End Sub

    ''' <summary>
    ''' Normalises the text to two decimals and stores MaxOffDelay as text/7.5, rounded by
    ''' Convert.ToInt16; e.g. "45" becomes "45.00" and 6 steps. Non-numeric text becomes "0.00" and
    ''' 0 steps, which the refresh turns into locked "0.000" off-delay cells. The tap-count handler
    ''' also calls this method directly.
    ''' </summary>
    Private Sub txtMaxOffDelay_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxOffDelay.Validated
        If IsNumeric(txtMaxOffDelay.Text) Then
            txtMaxOffDelay.Text = Format(Convert.ToSingle(txtMaxOffDelay.Text), "0.00")
        Else
            txtMaxOffDelay.Text = "0.00"
        End If
        m_EE.MaxOffDelay = Convert.ToInt16(Double.Parse(txtMaxOffDelay.Text) / 7.5)
        UpdateUserInterface()
    End Sub


    ''' <summary>
    ''' Checks an edit before it is committed, reading the editor text. Cells outside rows 0-6 and
    ''' columns 0-5 pass unchecked. Every other entry must be numeric, which also refuses a "???"
    ''' choice in an off-delay list. Torque must lie between 0 and the full-output torque for the
    ''' chosen HP, and percent between 0 and 100. Accepted torque and percent values are rewritten
    ''' with two decimals (12.5 becomes "12.50") and set TorqueUpdated for AfterEdit.
    ''' </summary>
    Private Sub tapsgrid_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles tapsgrid.ValidateEdit

        Dim cellvalue As String
        Dim cellnum As Double

        cellvalue = tapsgrid.Editor.Text '  is the cell in edit mode.
        Dim row As Integer = e.Row
        Dim col As Integer = e.Col
        If row < 0 Or row > 6 Or col < 0 Or col > 5 Then
            e.Cancel = False
            Exit Sub
        End If

        Select Case col
            Case Is = 1
            Case Is = 2
            Case Is = 3
            Case Is = 4
            Case Is = 5
        End Select


        If Not IsNumeric(cellvalue) Then
            MsgBox("Value must be numeric.", , "Input Error")
            e.Cancel = True
            Exit Sub
        Else
            cellnum = Double.Parse(cellvalue)
            Select Case row
                Case Is = 4
                    If Not IsNumeric(cellvalue) Then
                        MsgBox("Torque must be numeric.", , "Input Error")
                        e.Cancel = True
                    Else
                        Select Case cboHP.Text
                            Case "1"
                                ThisHP = ECM_Objects.UserMemory.HP.One
                            Case "3/4"
                                ThisHP = ECM_Objects.UserMemory.HP.ThreeQuarters
                            Case "1/2"
                                ThisHP = ECM_Objects.UserMemory.HP.OneHalf

                            Case "1/3"
                                ThisHP = ECM_Objects.UserMemory.HP.OneThird
                            Case Else
                                ThisHP = ECM_Objects.UserMemory.HP.None

                        End Select

                        ' Trace with a full output of 0: an entry of 5 is refused here, while an
                        ' entry of 0 skips this branch and passes the range check, since 0 is not
                        ' above 0.
                        If App.GetFullOutputTorque(ThisHP, EE.MotorProductType) = 0.0 And cellnum <> 0.0 Then
                            'if horsepower is set to None, the fulloutputtorque is zero.  The default value of torques is zero as well.
                            'in this case, if a valid torque is entered (0 or greater), put it through; otherwise display an error message and leave the torque alone.
                            'the other option is to not let the torque entry cell be modified until the horsepower has been set to a valid value.
                            MsgBox("Horsepower has not yet been specified.  " & vbCrLf & "Use zero for this torque value, specify a valid horsepower," & vbCrLf & "then return to this cell to specify the true desired torque.", , "Input Error")
                            e.Cancel = True
                            Exit Sub
                        ElseIf cellnum < 0 Or cellnum > App.GetFullOutputTorque(ThisHP, EE.MotorProductType) Then
                            MsgBox("Torque must be between 0 and " & App.GetFullOutputTorque(ThisHP, EE.MotorProductType) & ".", , "Input Error")
                            e.Cancel = True
                        Else
                            tapsgrid.Editor.Text = Format(cellnum, "0.00")
                            TorqueUpdated = True
                        End If
                    End If

                Case Is = 5
                    If cellnum < 0 Or cellnum > 100 Then
                        MsgBox("Percent of full output must be between 0 and 100.", , "Input Error")
                        e.Cancel = True
                    Else
                        tapsgrid.Editor.Text = Format(cellnum, "0.00")
                        TorqueUpdated = True
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Moves focus between two fixed controls, choosing cboRotDir when cboHP already has focus, so
    ''' focus always changes. The control that loses focus then runs its Validating and Validated
    ''' handlers, which commits, for example, a pending max-off-delay entry into EE.
    ''' </summary>
    Public Sub ForceValidation()
        If ActiveControl Is cboHP Then
            ActiveControl = cboRotDir
        Else
            ActiveControl = cboHP
        End If
    End Sub

    ''' <summary>
    ''' After an edit, the refresh recomputes the derived cell. Torques are then written only if a
    ''' torque or percent edit was accepted, while off delays are always rewritten from the grid.
    ''' Example, torque mode with a full output of 80: entering 20 gives percent 25.00 and demand
    ''' round(0.25*255 = 63.75) = 64. The cells are then rewritten from 64 as torque 20.08 and
    ''' percent 25.10.
    ''' </summary>
    Private Sub tapsgrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit
        Call UpdateUserInterface()

        'Writing of settings to EE sequence:
        'if torque is updated run writetorquestoEE.  as long as we're in discrete mode.
        'Slews are set to 0 by default are HP is reset, and our 0.0 options are defaults.
        If TorqueUpdated Then
            Call WriteTorquesToEE()
            TorqueUpdated = False
        End If
        Call WriteOffDelaysToEE()

    End Sub

    ''' <summary>
    ''' Converts each tap's off-delay seconds (row 3) into a 0-15 code relative to MaxOffDelay. It
    ''' computes caltemp = seconds * 2048 / MaxOffDelay / 60, and a fixed ladder of cut-offs picks
    ''' the code. Example: MaxOffDelay 160 steps and 30 s give 6.4, code 2; 120 s gives 25.6, code
    ''' 7. All five taps are written whatever their state, and non-numeric cells such as "???" or
    ''' blanks store 0.
    ''' </summary>
    Private Sub WriteOffDelaysToEE()
        Dim caltemp As Double
        Dim tap As Int16

        For tap = 1 To 5
            Dim tap_enum As ECM_Objects.UserMemory.Tap
            Select Case tap
                Case Is = 1
                    tap_enum = ECM_Objects.UserMemory.Tap.SpeedSet1
                Case Is = 2
                    tap_enum = ECM_Objects.UserMemory.Tap.SpeedSet2
                Case Is = 3
                    tap_enum = ECM_Objects.UserMemory.Tap.SpeedSet3
                Case Is = 4
                    tap_enum = ECM_Objects.UserMemory.Tap.SpeedSet4
                Case Is = 5
                    tap_enum = ECM_Objects.UserMemory.Tap.SpeedSet5
            End Select

            If IsNumeric(tapsgrid(3, tap)) Then
                caltemp = CType(tapsgrid(3, tap), Double)
                ' The division is done in Double, so a MaxOffDelay of 0 does not throw. The locked
                ' "0.000" cells then give 0/0 = NaN, which fails every comparison and lands in
                ' code 0.
                caltemp = caltemp * 256.0 * 8.0 / Me.m_EE.MaxOffDelay / 60.0
                If caltemp > 193.0 Then
                    m_EE.OffDelay(tap_enum) = 15
                ElseIf caltemp > 145.0 Then
                    m_EE.OffDelay(tap_enum) = 14
                ElseIf caltemp > 110.0 Then
                    m_EE.OffDelay(tap_enum) = 13
                ElseIf caltemp > 83.0 Then
                    m_EE.OffDelay(tap_enum) = 12
                ElseIf caltemp > 63.0 Then
                    m_EE.OffDelay(tap_enum) = 11
                ElseIf caltemp > 47.0 Then
                    m_EE.OffDelay(tap_enum) = 10
                ElseIf caltemp > 41.0 Then
                    m_EE.OffDelay(tap_enum) = 9
                ElseIf caltemp > 31.0 Then
                    m_EE.OffDelay(tap_enum) = 8
                ElseIf caltemp > 21.0 Then
                    m_EE.OffDelay(tap_enum) = 7
                ElseIf caltemp > 15.0 Then
                    m_EE.OffDelay(tap_enum) = 6
                ElseIf caltemp > 12.0 Then
                    m_EE.OffDelay(tap_enum) = 5
                ElseIf caltemp > 10.0 Then
                    m_EE.OffDelay(tap_enum) = 4
                ElseIf caltemp > 8.0 Then
                    m_EE.OffDelay(tap_enum) = 3
                ElseIf caltemp > 5.0 Then
                    m_EE.OffDelay(tap_enum) = 2
                ElseIf caltemp > 0.0 Then
                    m_EE.OffDelay(tap_enum) = 1
                Else
                    m_EE.OffDelay(tap_enum) = 0
                End If
            Else
                m_EE.OffDelay(tap_enum) = 0
            End If
        Next

    End Sub

    ''' <summary>
    ''' For each active tap, converts the on and off slew times in grid rows 1 and 2 to Slew_Rate
    ''' codes with GetSlewRate and stores them; inactive taps get code 0 for both. A non-numeric
    ''' off-slew cell counts as 0, which gives the fastest code. Nothing is written while ReadFromEE
    ''' runs.
    ''' </summary>
    Private Sub WriteSlewsToEE()
        Dim SR As ECM_Objects.UserMemory.Slew_Rate
        Dim SlewTime As Single = 0.0
        Dim tap As ECM_Objects.UserMemory.Tap
        Dim numtaps As Integer
        If IsNumeric(Me.cboNumTaps.Text) Then
            numtaps = Int32.Parse(Me.cboNumTaps.Text)
        End If
        If ReadingFromEE = False Then
            For tap = 1 To 5
                If EE.TapActive(tap, numtaps) = ECM_Objects.UserMemory.TapState.ActiveTap Then
                    If IsNumeric(tapsgrid(1, tap)) Then
                        SlewTime = CType(tapsgrid(1, tap), Single)
                    End If
                    SR = GetSlewRate(SlewTime)

                    EE.SlewOn(tap) = SR
                    If IsNumeric(tapsgrid(2, tap)) Then
                        SlewTime = CType(tapsgrid(2, tap), Single)
                    Else
                        SlewTime = 0.0
                    End If
                    SR = GetSlewRate(SlewTime)
                    EE.SlewOff(tap) = SR

                Else
                    EE.SlewOn(tap) = 0
                    EE.SlewOff(tap) = 0
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Picks the first bucket whose upper bound exceeds the time, with exclusive bounds. Examples:
    ''' 8.3 gives Fastest, while 8.4 and 13.0 both give FirstGear. Anything from 175.7 upward gives
    ''' Slowest, and negative times give Fastest.
    ''' </summary>
    Private Function GetSlewRate(ByVal SlewTime As Single) As ECM_Objects.UserMemory.Slew_Rate
        'Used to convert the Slew Time to the Slew Rate Code
        Select Case SlewTime
            Case Is < 8.4F
                Return ECM_Objects.UserMemory.Slew_Rate.Fastest_8_4ms
            Case Is < 19.5F
                Return ECM_Objects.UserMemory.Slew_Rate.FirstGear_19_5ms
            Case Is < 30.7F
                Return ECM_Objects.UserMemory.Slew_Rate.SecondGear_30_7ms
            Case Is < 40.5F
                Return ECM_Objects.UserMemory.Slew_Rate.ThirdGear_40_5ms
            Case Is < 49.4F
                Return ECM_Objects.UserMemory.Slew_Rate.FourthGear_49_4ms
            Case Is < 56.5F
                Return ECM_Objects.UserMemory.Slew_Rate.FifthGear_56_5ms
            Case Is < 64.2F
                Return ECM_Objects.UserMemory.Slew_Rate.SixthGear_64_2ms
            Case Is < 74.2F
                Return ECM_Objects.UserMemory.Slew_Rate.SeventhGear_74_2ms
            Case Is < 83.5F
                Return ECM_Objects.UserMemory.Slew_Rate.EighthGear_83_5ms
            Case Is < 91.5F
                Return ECM_Objects.UserMemory.Slew_Rate.NinthGear_91_5ms
            Case Is < 101.2F
                Return ECM_Objects.UserMemory.Slew_Rate.TenthGear_101_2ms
            Case Is < 113.2F
                Return ECM_Objects.UserMemory.Slew_Rate.EleventhGear_113_2ms
            Case Is < 128.4F
                Return ECM_Objects.UserMemory.Slew_Rate.TwelfthGear_128_4ms
            Case Is < 148.3F
                Return ECM_Objects.UserMemory.Slew_Rate.ThirteenthGear_148_3ms
            Case Is < 175.7F
                Return ECM_Objects.UserMemory.Slew_Rate.FourteenthGear_175_7ms
            Case Else
                Return ECM_Objects.UserMemory.Slew_Rate.Slowest_191_7ms
        End Select
    End Function

    ''' <summary>
    ''' Maps each code back to a representative time that lies inside that code's GetSlewRate
    ''' bucket; e.g. FirstGear gives 13.0, which is within 8.4 to 19.5. Reading a code and writing
    ''' it back therefore returns the same code for all sixteen values. Any other value throws
    ''' InvalidEnumArgumentException, which ReadFromEE wraps.
    ''' </summary>
    Private Function GetSlewTime(ByVal SlewRate As ECM_Objects.UserMemory.Slew_Rate) As Single
        Select Case SlewRate
            Case Is = ECM_Objects.UserMemory.Slew_Rate.Fastest_8_4ms
                Return 3.8
            Case Is = ECM_Objects.UserMemory.Slew_Rate.FirstGear_19_5ms
                Return 13.0
            Case Is = ECM_Objects.UserMemory.Slew_Rate.SecondGear_30_7ms
                Return 25.9
            Case Is = ECM_Objects.UserMemory.Slew_Rate.ThirdGear_40_5ms
                Return 35.5
            Case Is = ECM_Objects.UserMemory.Slew_Rate.FourthGear_49_4ms
                Return 45.6
            Case Is = ECM_Objects.UserMemory.Slew_Rate.FifthGear_56_5ms
                Return 53.2
            Case Is = ECM_Objects.UserMemory.Slew_Rate.SixthGear_64_2ms
                Return 59.9
            Case Is = ECM_Objects.UserMemory.Slew_Rate.SeventhGear_74_2ms
                Return 68.5
            Case Is = ECM_Objects.UserMemory.Slew_Rate.EighthGear_83_5ms
                Return 79.9
            Case Is = ECM_Objects.UserMemory.Slew_Rate.NinthGear_91_5ms
                Return 87.1
            Case Is = ECM_Objects.UserMemory.Slew_Rate.TenthGear_101_2ms
                Return 95.8
            Case Is = ECM_Objects.UserMemory.Slew_Rate.EleventhGear_113_2ms
                Return 106.5
            Case Is = ECM_Objects.UserMemory.Slew_Rate.TwelfthGear_128_4ms
                Return 119.8
            Case Is = ECM_Objects.UserMemory.Slew_Rate.ThirteenthGear_148_3ms
                Return 136.9
            Case Is = ECM_Objects.UserMemory.Slew_Rate.FourteenthGear_175_7ms
                Return 159.7
            Case Is = ECM_Objects.UserMemory.Slew_Rate.Slowest_191_7ms
                Return 191.7
            Case Else
                Throw New ComponentModel.InvalidEnumArgumentException
        End Select
    End Function


    ''' <summary>
    ''' Fills both slew rows of all five columns, and the two slew boxes, with the fastest code's
    ''' time (3.8, shown as "3.80" in the boxes), then stores them. Active taps receive
    ''' Fastest_8_4ms, and inactive ones code 0.
    ''' </summary>
    Private Sub SetDefaultSlews()
        Dim taps As Integer
        For taps = 1 To 5
            tapsgrid(1, taps) = GetSlewTime(ECM_Objects.UserMemory.Slew_Rate.Fastest_8_4ms)
            txtOnSlew.Text = Format(GetSlewTime(ECM_Objects.UserMemory.Slew_Rate.Fastest_8_4ms), "0.00")
            tapsgrid(2, taps) = GetSlewTime(ECM_Objects.UserMemory.Slew_Rate.Fastest_8_4ms)
            txtOffSlew.Text = Format(GetSlewTime(ECM_Objects.UserMemory.Slew_Rate.Fastest_8_4ms), "0.00")
        Next

        WriteSlewsToEE()
    End Sub

    ''' <summary>
    ''' For each active tap with numeric torque and percent cells, stores demand = percent/100*255,
    ''' rounded by Convert.ToInt16; 100 gives 255, and 50 gives 127.5, which rounds to the even
    ''' value 128. Both cells are then rewritten from the stored demand, so the grid shows the
    ''' quantised value. Inactive taps, and taps with a non-numeric cell, get demand 0. The method
    ''' does nothing while ReadFromEE runs.
    ''' </summary>
    Private Sub WriteTorquesToEE()
        Dim tap As ECM_Objects.UserMemory.Tap
        Dim numtaps As Integer
        Dim temptq As Single

        If IsNumeric(Me.cboNumTaps.Text) Then
            numtaps = Int32.Parse(Me.cboNumTaps.Text)
        End If
        If ReadingFromEE = False Then
            For tap = 1 To 5
                If EE.TapActive(tap, numtaps) = ECM_Objects.UserMemory.TapState.ActiveTap Then

                    If IsNumeric(tapsgrid(4, tap)) AndAlso IsNumeric(tapsgrid(5, tap)) Then
                        temptq = CType(tapsgrid(5, tap), Single)

                        EE.Demand(tap) = Convert.ToInt16((temptq / 100.0) * 255)

                        'update torque to real torque based on horsepower and percent output. 
                        Select Case cboHP.Text
                            Case Is = "1"
                                ThisHP = ECM_Objects.UserMemory.HP.One
                            Case Is = "3/4"
                                ThisHP = ECM_Objects.UserMemory.HP.ThreeQuarters
                            Case Is = "1/2"
                                ThisHP = ECM_Objects.UserMemory.HP.OneHalf
                            Case Is = "1/3"
                                ThisHP = ECM_Objects.UserMemory.HP.OneThird
                            Case Else
                                ThisHP = ECM_Objects.UserMemory.HP.None
                        End Select
                        ' The torque is rebuilt from the stored demand and the HP in cboHP, so it
                        ' can differ slightly from what was typed, as in the AfterEdit example.
                        tapsgrid(4, tap) = Format(((EE.Demand(tap) / 255.0) * App.GetFullOutputTorque(ThisHP, EE.MotorProductType)), "0.00")
                        'also update pct to match converted torque.

                        tapsgrid(5, tap) = Format(((EE.Demand(tap) / 255.0) * 100.0), "0.00")
                    Else
                        EE.Demand(tap) = 0
                    End If
                Else
                    EE.Demand(tap) = 0
                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' Resets the chart before each redraw: an XY plot whose Y axis runs from 0 to the full-output
    ''' torque (torque mode) or 100 (percent mode), with major ticks every 10. All previously bound
    ''' series are removed so UpdateChart can bind a fresh set.
    ''' </summary>
    Private Sub ConfigureChart()


        ChartDemand.SuspendLayout()
        With ChartDemand
            'set chart spec around here.
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.XYPlot
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisTitle = "Programmed Speed"
            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Inside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Inside
            If rbSpecTq.Checked Then
                .YAxisTitle = "Torque (oz-ft)"
            Else
                .YAxisTitle = "% of Full Output (%)"
            End If
            .ToolTip.Enabled = True

        End With


        With ChartDemand.ChartArea
            If rbSpecTq.Checked Then
                ' Uses the ThisHP field as last assigned. In a normal refresh that is the HP set
                ' by the recomputation loop just before the chart is redrawn, provided some torque
                ' cell was numeric.
                .AxisY.Max = App.GetFullOutputTorque(ThisHP, EE.MotorProductType)
            Else
                .AxisY.Max = 100
            End If
            .AxisY.Min = 0
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Inside
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Inside
            .AxisY.UnitMajor = 10
            .AxisY.UnitMinor = 5
            .AxisY2.Visible = False
            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Inside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Inside
            .AxisX.UnitMajor = 0.5
            .AxisX.UnitMinor = 0.0
        End With


        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()
        'end chart spec.
        ChartDemand.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Builds a table with a "Demand" label column and one column per tap. Row i carries its label
    ''' in "Demand" and its value only in its own column, with every other cell empty. Example, 3
    ''' taps with AC: rows ("Tap 1", t1, "", ""), ("Tap 2", "", t2, ""), ("Tap 3", "", "", t3). Each
    ''' tap column is then bound as its own series.
    ''' </summary>
    Private Sub UpdateChart()
        Dim table As New DataTable("DemandsSpecified")
        Dim i As Integer
        Dim j As Integer
        Dim temp(numtaps) As Object
        ConfigureChart()
        table.Columns.Add("Demand", Type.GetType("System.String"))
        For i = 1 To numtaps
            If i <> 3 Then
                table.Columns.Add("Tap " & i, Type.GetType("System.String"))
            ElseIf cboInputType.Text <> "DC" Then
                table.Columns.Add("Tap " & i, Type.GetType("System.String"))
            Else
                ' Under DC the third column is named "Tap 4 or 5" because in that mode the third
                ' row carries the value of grid column 4; series 2 is bound to that name below.
                table.Columns.Add("Tap 4 or 5", Type.GetType("System.String"))
            End If
        Next

        Dim demandview As DataView

        If rbSpecTq.Checked = True Then
            'We are going to populate with respect to torque.


            For i = 1 To numtaps

                For j = 0 To temp.Length - 1
                    temp(j) = ""
                Next
                ' The refresh sets the input to AC for four or five taps before calling this
                ' method, so under DC the branch below fills rows only up to the third.
                If cboInputType.Text <> "DC" Then
                    temp(0) = "Tap " & i
                    If i = 1 Then
                        temp(i) = tapsgrid(4, 1)
                    ElseIf i = 2 Then
                        temp(i) = tapsgrid(4, 2)
                    ElseIf i = 3 Then
                        temp(i) = tapsgrid(4, 3)
                    ElseIf i = 4 Then
                        temp(i) = tapsgrid(4, 4)
                    ElseIf i = 5 Then
                        temp(i) = tapsgrid(4, 5)
                    End If

                Else
                    If i = 1 Then
                        temp(i) = tapsgrid(4, 1)
                        temp(0) = "Tap 1"
                    ElseIf i = 2 Then
                        temp(i) = tapsgrid(4, 2)
                        temp(0) = "Tap 2 or 3"
                    ElseIf i = 3 Then
                        ' In DC mode the third series takes grid column 4, the first of the paired
                        ' tap 4/5 columns.
                        temp(i) = tapsgrid(4, 4)
                        If cboOutputType.Text <> "T4 Out, T5 12v" Then
                            temp(0) = "Tap 4 or 5"
                        Else
                            temp(0) = "Tap 4"
                        End If

                    End If

                End If
                table.Rows.Add(temp)
            Next
        Else
            For i = 1 To numtaps
                For j = 0 To temp.Length - 1
                    temp(j) = ""
                Next
                If cboInputType.Text <> "DC" Then
                    temp(0) = "Tap " & i
                    If i = 1 Then
                        temp(i) = tapsgrid(5, 1)
                    ElseIf i = 2 Then
                        temp(i) = tapsgrid(5, 2)
                    ElseIf i = 3 Then
                        temp(i) = tapsgrid(5, 3)
                    ElseIf i = 4 Then
                        temp(i) = tapsgrid(5, 4)
                    ElseIf i = 5 Then
                        temp(i) = tapsgrid(5, 5)
                    End If
                Else
                    If i = 1 Then
                        temp(i) = tapsgrid(5, 1)
                        temp(0) = "Tap 1"
                    ElseIf i = 2 Then
                        temp(i) = tapsgrid(5, 2)
                        temp(0) = "Tap 2 or 3"
                    ElseIf i = 3 Then
                        temp(i) = tapsgrid(5, 4)
                        If cboOutputType.Text <> "T4 Out, T5 12v" Then
                            temp(0) = "Tap 4 or 5"
                        Else
                            temp(0) = "Tap 4"
                        End If

                    End If

                End If
                table.Rows.Add(temp)
            Next

        End If
        ' Series k is bound to the column "Tap k+1", or to "Tap 4 or 5" for the third series under
        ' DC, with one series per configured tap. "Demand" is passed only for the first series.
        demandview = table.DefaultView
        ChartDemand.BindSeries(0, demandview, "Tap 1", "Demand", System.Drawing.Color.DodgerBlue, 0)

        If numtaps >= 2 Then
            ChartDemand.BindSeries(1, demandview, "Tap 2", Color.DarkViolet)
        End If

        If numtaps >= 3 Then
            If cboInputType.Text <> "DC" Then
                ChartDemand.BindSeries(2, demandview, "Tap 3", Color.DarkGoldenrod)
            Else
                ChartDemand.BindSeries(2, demandview, "Tap 4 or 5", Color.DarkGoldenrod)
            End If
        End If

        If numtaps >= 4 Then
            ChartDemand.BindSeries(3, demandview, "Tap 4", Color.DarkCyan)
        End If
        If numtaps = 5 Then
            ChartDemand.BindSeries(4, demandview, "Tap 5", Color.DarkOliveGreen)
        End If

    End Sub
#End Region

#Region "Read from EE Method"

    ''' <summary>
    ''' Loads every control from the memory image with refreshes off, ReadingFromEE on and GUID
    ''' auto-update off, so the change events raised by setting combo texts neither write back,
    ''' redraw nor renew the GUID. The voltage is selected before the HP, so the voltage handler's
    ''' HP-list rebuild happens before the HP text is set. Whether the load succeeds or fails, the
    ''' flags end as EnableUIUpdates True, ReadingFromEE False and GUIDAutoUpdateAllowed True.
    ''' Failures are rethrown as CustomerConfigException.
    ''' </summary>
    Protected Overrides Sub ReadFromEE()
        Const boolTrue As Boolean = True
        Try
            EE.GUIDAutoUpdateAllowed = False
            Me.EnableUIUpdates = False
            ReadingFromEE = True


            ' Operating Mode
            cboMode.Items.Clear()
            cboMode.Items.Add("Discrete Speeds")
            ' Variable Speed is offered only when an App whose licence allows it is set. With only
            ' one mode, the combo is selected and hidden. With two, it is enabled unless
            ' DisableInteraction was called, and EE's OpMode picks the entry.
            If Not Me.App Is Nothing AndAlso Me.App.AllowProgramVSpd_X13 = True Then cboMode.Items.Add("Variable Speed")
            If cboMode.Items.Count > 1 AndAlso Me._interactionDisabled = False Then
                cboMode.Enabled = True
            Else
                cboMode.Enabled = False
            End If
            lblMode.Visible = True
            cboMode.Visible = True
            If cboMode.Items.Count = 1 Then
                cboMode.SelectedIndex = 0
                lblMode.Visible = False
                cboMode.Visible = False
            Else
                If EE.OpMode = ECM_Objects.UserMemory.OperatingMode.Discrete_Speed Then
                    cboMode.SelectedIndex = cboMode.Items.IndexOf("Discrete Speeds")
                ElseIf EE.OpMode = ECM_Objects.UserMemory.OperatingMode.Variable_Speed Then
                    cboMode.SelectedIndex = cboMode.Items.IndexOf("Variable Speed")
                End If
            End If

            ' Number of Taps

            Dim ctr As Integer
            ' Linear search for the tap count. If no item equals EE.Taps, the loop leaves ctr at
            ' Items.Count, which is turned into -1 so the combo shows no selection instead of
            ' indexing past the end.
            For ctr = 0 To cboNumTaps.Items.Count - 1
                If cboNumTaps.Items(ctr) = EE.Taps Then Exit For
            Next
            If ctr > cboNumTaps.Items.Count - 1 Then ctr = -1
            cboNumTaps.SelectedIndex = ctr

            ' Operating Voltage for Motors used with this Program
            For ctr = 0 To cboPgmVolts.Items.Count - 1
                If CStr(cboPgmVolts.Items(ctr)) = EE.ProgramExpectedVoltage Then Exit For
            Next
            If ctr > cboPgmVolts.Items.Count - 1 Then ctr = -1
            cboPgmVolts.SelectedIndex = ctr

            ' Horsepower
            Select Case EE.Horsepower
                Case Is = ECM_Objects.UserMemory.HP.One
                    cboHP.Text = "1"
                Case Is = ECM_Objects.UserMemory.HP.ThreeQuarters
                    cboHP.Text = "3/4"
                Case Is = ECM_Objects.UserMemory.HP.OneHalf
                    cboHP.Text = "1/2"
                Case Is = ECM_Objects.UserMemory.HP.OneThird
                    cboHP.Text = "1/3"
            End Select

            ' Rotation Direction
            Select Case EE.Rotation(CType(1, ECM_Objects.UserMemory.Tap))
                Case Is = ECM_Objects.UserMemory.Rotation_Direction.CW
                    cboRotDir.Text = "CW"
                Case Is = ECM_Objects.UserMemory.Rotation_Direction.CCW
                    cboRotDir.Text = "CCW"
            End Select

            ' Input Type
            Select Case EE.ControlPowerSource
                Case Is = ECM_Objects.UserMemory.Ctl_Voltage.AC
                    cboInputType.Text = "AC"
                Case Is = ECM_Objects.UserMemory.Ctl_Voltage.DC
                    cboInputType.Text = "DC"
            End Select

            ' Output Type
            Select Case EE.OutputState
                Case Is = ECM_Objects.UserMemory.Output_Mode.RPM_Out
                    cboOutputType.Text = "T4 Out, T5 12v"
                Case Is = ECM_Objects.UserMemory.Output_Mode.None
                    cboOutputType.Text = "None"
            End Select

            'v8 addition

            'Braking Option
            Select Case EE.BrakingOption
                Case Is = True
                    cboBraking.Text = "Yes"
                Case Is = False
                    cboBraking.Text = "No"
            End Select

            ' MaxOffDelay steps shown in seconds, e.g. 6 steps as "45.00".
            txtMaxOffDelay.Text = Format(m_EE.MaxOffDelay * 7.5, "0.00")

            Dim v As Integer
            Dim slewtime As Single
            Dim slewtype As ECM_Objects.UserMemory.Slew_Rate
            Dim tap As ECM_Objects.UserMemory.Tap

            ' Every iteration selects SpeedSet1, so all five columns show tap 1's on and off
            ' slews, and the two slew boxes show the same values.
            For v = 1 To 5
                Select Case v
                    Case 1
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet1
                    Case 2
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet1
                    Case 3
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet1
                    Case 4
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet1
                    Case 5
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet1
                End Select
                slewtype = EE.SlewOn(tap)
                slewtime = GetSlewTime(slewtype)
                tapsgrid(1, v) = Format(slewtime, "0.00")
                If v = 1 Then
                    txtOnSlew.Text = Format(slewtime, "0.00")
                End If
                slewtype = EE.SlewOff(tap)
                slewtime = GetSlewTime(slewtype)

                tapsgrid(2, v) = Format(slewtime, "0.00")
                If v = 1 Then
                    txtOffSlew.Text = Format(slewtime, "0.00")
                End If
            Next

            For v = 1 To 5
                Select Case v
                    Case 1
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet1
                    Case 2
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet2
                    Case 3
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet3
                    Case 4
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet4
                    Case 5
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet5
                End Select
                ' Off delays are copied as RptOffDelay reports them, without formatting. The next
                ' refresh keeps each one only if it matches an entry of the off-delay list exactly
                ' and its stored code is in the accepted set; otherwise the cell becomes "0" or
                ' "???".
                tapsgrid(3, v) = m_EE.RptOffDelay(tap)
            Next

            Dim tempdouble As Double
            For v = 1 To 5
                Select Case v
                    Case 1
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet1
                    Case 2
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet2
                    Case 3
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet3
                    Case 4
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet4
                    Case 5
                        tap = ECM_Objects.UserMemory.Tap.SpeedSet5
                End Select

                ' A zero demand leaves both cells blank, so the refresh and the chart skip that
                ' tap. Otherwise torque and percent come from demand/255; e.g. demand 128 with a
                ' full output of 40 gives 20.08 and 50.20.
                If Convert.ToSingle(EE.Demand(tap)) <> 0 Then
                    tempdouble = EE.Demand(tap) / 255.0
                    'update torque to real torque based on horsepower and percent output. 

                    Select Case cboHP.Text
                        Case Is = "1"
                            ThisHP = ECM_Objects.UserMemory.HP.One
                        Case Is = "3/4"
                            ThisHP = ECM_Objects.UserMemory.HP.ThreeQuarters
                        Case Is = "1/2"
                            ThisHP = ECM_Objects.UserMemory.HP.OneHalf
                        Case Is = "1/3"
                            ThisHP = ECM_Objects.UserMemory.HP.OneThird
                        Case Else
                            ThisHP = ECM_Objects.UserMemory.HP.None
                    End Select

                    tapsgrid(4, v) = Format((tempdouble * App.GetFullOutputTorque(ThisHP, EE.MotorProductType)), "0.00")
                    'also update pct to match converted torque.
                    tapsgrid(5, v) = Format((tempdouble * 100), "0.00")
                Else
                    tapsgrid(4, v) = ""
                    tapsgrid(5, v) = ""
                End If
            Next
            ' Row 6 gets each tap's stored rotation; a value other than CW or CCW leaves the cell
            ' as it was.
            If EE.Rotation(CType(1, ECM_Objects.UserMemory.Tap)) = ECM_Objects.UserMemory.Rotation_Direction.CCW Then
                tapsgrid(6, 1) = "CCW"
            ElseIf EE.Rotation(CType(1, ECM_Objects.UserMemory.Tap)) = ECM_Objects.UserMemory.Rotation_Direction.CW Then
                tapsgrid(6, 1) = "CW"
            End If

            If EE.Rotation(CType(2, ECM_Objects.UserMemory.Tap)) = ECM_Objects.UserMemory.Rotation_Direction.CCW Then
                tapsgrid(6, 2) = "CCW"
            ElseIf EE.Rotation(CType(2, ECM_Objects.UserMemory.Tap)) = ECM_Objects.UserMemory.Rotation_Direction.CW Then
                tapsgrid(6, 2) = "CW"
            End If

            If EE.Rotation(CType(3, ECM_Objects.UserMemory.Tap)) = ECM_Objects.UserMemory.Rotation_Direction.CCW Then
                tapsgrid(6, 3) = "CCW"
            ElseIf EE.Rotation(CType(3, ECM_Objects.UserMemory.Tap)) = ECM_Objects.UserMemory.Rotation_Direction.CW Then
                tapsgrid(6, 3) = "CW"
            End If

            If EE.Rotation(CType(4, ECM_Objects.UserMemory.Tap)) = ECM_Objects.UserMemory.Rotation_Direction.CCW Then
                tapsgrid(6, 4) = "CCW"
            ElseIf EE.Rotation(CType(4, ECM_Objects.UserMemory.Tap)) = ECM_Objects.UserMemory.Rotation_Direction.CW Then
                tapsgrid(6, 4) = "CW"
            End If

            If EE.Rotation(CType(5, ECM_Objects.UserMemory.Tap)) = ECM_Objects.UserMemory.Rotation_Direction.CCW Then
                tapsgrid(6, 5) = "CCW"
            ElseIf EE.Rotation(CType(5, ECM_Objects.UserMemory.Tap)) = ECM_Objects.UserMemory.Rotation_Direction.CW Then
                tapsgrid(6, 5) = "CW"
            End If

            ' Setting this text can raise the low-speed handler, which writes the same flag back;
            ' with refreshes off, it does not redraw.
            If CType(EE, ECM_Objects.UserMemoryX13).LowSpeedLimitFlag Then
                Me.cboLowSpdLim.Text = "400 RPM"
            Else
                Me.cboLowSpdLim.Text = "600 RPM"
            End If


            Me.EnableUIUpdates = True
            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = True

            'End of V8 addition

        Catch ex As Exception
            ' The same flags are restored on failure, so a bad image does not leave the form with
            ' refreshes disabled or with handlers skipping their writes.
            Me.EnableUIUpdates = True
            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = True
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

#End Region

#Region "Help text behaviors - GotFocus"

    ''' <summary>
    ''' Each GotFocus handler in this region copies the focused control's tooltip into the help box,
    ''' so the help text follows keyboard and mouse focus.
    ''' </summary>
    Private Sub cboMode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMode.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboMode)
    End Sub

    Private Sub cboHP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHP.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboHP)
    End Sub

    Private Sub cboNumTaps_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNumTaps.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboNumTaps)
    End Sub

    Private Sub cboRotDir_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRotDir.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboRotDir)
    End Sub

    Private Sub cboInputType_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInputType.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboInputType)
    End Sub

    Private Sub cboOutputType_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOutputType.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboOutputType)
    End Sub

    Private Sub txtOnSlew_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnSlew.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(txtOnSlew)
    End Sub

    Private Sub txtOffSlew_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOffSlew.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(txtOffSlew)
    End Sub

    Private Sub txtMaxOffDelay_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxOffDelay.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(txtMaxOffDelay)
    End Sub

    Private Sub cboPgmVolts_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboPgmVolts)
    End Sub

    Private Sub cboBraking_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBraking.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboBraking)
    End Sub

#End Region

#Region "Help text behaviors - AfterRowColChange"
    ''' <summary>
    ''' Column indexes of tapsgrid: 0 holds the row captions, and 1 to 5 hold the taps.
    ''' </summary>
    Private Enum GridCols
        Hdr = 0
        T1 = 1
        T2 = 2
        T3 = 3
        T4 = 4
        T5 = 5
        Footer = 6
    End Enum

    ''' <summary>
    ''' Row indexes of tapsgrid; they match the captions written in UpdateUIForDiscreteSpeedMode and
    ''' the literal row numbers used across this class.
    ''' </summary>
    Private Enum GridRows
        Hdr = 0
        OnSlew = 1
        OffSlew = 2
        OffDelay = 3
        Torque = 4
        PctFullOutput = 5
        RotDir = 6
        Footer = 7
    End Enum

    ''' <summary>
    ''' Shows help for the top row of the newly selected range; the header row and any other row
    ''' clear the box. The torque figures in the text are fixed strings, not values read from
    ''' GetFullOutputTorque.
    ''' </summary>
    Private Sub tapsgrid_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles tapsgrid.AfterRowColChange
        Dim newrange As C1.Win.C1FlexGrid.CellRange = e.NewRange

        Select Case CType(newrange.TopRow, GridRows)
            Case GridRows.OffDelay
                txtHelp.Text = "Off delay is the time that the motor will continue running at the specified torque after receiving an off command."
            Case GridRows.OffSlew
                txtHelp.Text = "Off slew is the time the motor takes to ramp down from full torque."
            Case GridRows.OnSlew
                txtHelp.Text = "On slew is the time the motor takes to ramp up to full torque."
            Case GridRows.PctFullOutput
                txtHelp.Text = "Percent of full output torque given the specified horsepower.  Full output torque is:" & vbCrLf & _
                    "1 HP: 80 oz-ft" & vbCrLf & _
                    "3/4 HP: 60 oz-ft" & vbCrLf & _
                    "1/2 HP: 40 oz-ft" & vbCrLf & _
                    "1/3 HP: 27 oz-ft"
            Case GridRows.RotDir
                txtHelp.Text = "Choose direction as clockwise or counter-clockwise, viewing the motor from the control end (opposite the shaft end)."
            Case GridRows.Torque
                txtHelp.Text = "Operating torque.  Valid torque ranges are:" & vbCrLf & _
                    "1 HP: 0 - 80 oz-ft" & vbCrLf & _
                    "3/4 HP: 0 - 60 oz-ft" & vbCrLf & _
                    "1/2 HP: 0 - 40 oz-ft" & vbCrLf & _
                    "1/3 HP: 0 - 27 oz-ft"
            Case Else
                txtHelp.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' When the grid gains focus with no current cell, it selects the first visible data row among
    ''' 1 to 6 in column 1; that is row 3, Off Delay, when the slew rows are hidden. The help
    ''' handler is then called directly with that cell, so the help box is filled even if selecting
    ''' raised no event.
    ''' </summary>
    Private Sub tapsgrid_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tapsgrid.GotFocus
        Dim oldrange As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(-1, -1)
        Dim newrange As C1.Win.C1FlexGrid.CellRange
        If tapsgrid.Row = -1 Or tapsgrid.Col = -1 Then
            Dim row As Integer
            For row = 1 To 6
                If tapsgrid.Rows(row).Visible Then Exit For
            Next

            tapsgrid.Row = row
            tapsgrid.Col = 1
            newrange = tapsgrid.GetCellRange(row, 1)
        Else
            newrange = tapsgrid.GetCellRange(tapsgrid.Row, tapsgrid.Col)
        End If
        Call tapsgrid_AfterRowColChange(tapsgrid, New C1.Win.C1FlexGrid.RangeEventArgs(oldrange, newrange))

    End Sub

#End Region


    ''' <summary>
    ''' Write-only; passes the text straight to the motor type label.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            Me.lblMotorType.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only; shows the image in PictureBox1.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeImage() As Image
        Set(ByVal value As Image)
            Me.PictureBox1.Image = value
        End Set
    End Property
End Class
