' Presents and edits the customer configuration held in an Endura memory image (UserMemoryEndura)
' through combo boxes, text boxes, a C1FlexGrid of per-tap settings and a C1Chart of tap demands.
' Assigning EE runs ReadFromEE, which copies the image into the controls while ReadingFromEE is
' set and EnableUIUpdates is cleared, and then UpdateUserInterface, which lays out the screen for
' the chosen mode and redraws the chart. Combo and text box events write single settings straight
' into EE. Grid edits go through ValidateEdit and AfterEdit into WriteTorquesToEE,
' WriteOffDelaysToEE and WriteSlewsToEE, which round the entered values to the stored codes. The
' torque and percent-of-full-output rows are kept consistent through App.GetFullOutputTorque for
' the horsepower picked in cboHP.
Imports C1.Win.C1Chart
Imports C1.Win.C1FlexGrid
Imports ECM_Objects
Imports ECM_Toolbox_Application
Imports ECM_Toolbox_Exception_Lib

Public Class Customer_Configuration_Endura
    Inherits CustomerConfigurationBase

#Region "MEMBERS"


    ''' <summary>
    ''' Two-decimal format used for torque cells and also for the slew times shown in the grid and
    ''' text boxes.
    ''' </summary>
    Private Const TQ_FORMAT As String = "0.00"
    Private Const PCT_FORMAT As String = "0.00"
    ''' <summary>
    ''' Re-entrancy guard for UpdateUserInterface. While it is False, nested calls from event
    ''' handlers that fire during a layout pass do nothing, and ReadFromEE keeps it False while it
    ''' fills the controls.
    ''' </summary>
    Private EnableUIUpdates As Boolean
    ''' <summary>
    ''' Set by tapsgrid_ValidateEdit when a torque or percent cell passes validation.
    ''' tapsgrid_AfterEdit reads it to decide whether the demands must be rewritten, then resets it.
    ''' </summary>
    Private TorqueUpdated As Boolean = False
    ''' <summary>
    ''' True only while ReadFromEE runs. The write-back paths (WriteSlewsToEE, WriteTorquesToEE and
    ''' the rotation re-application in the combo handlers) check it, so loading the image does not
    ''' overwrite it with half-filled control values.
    ''' </summary>
    Private ReadingFromEE As Boolean = False
    Private DelayFactors() As Integer = New Integer(15) _
         {0, 5, 7, 9, 12, _
          15, 20, 27, 36, 47, _
          63, 83, 110, 145, _
          193, 255}
    Private MaxDemand As Short
    ''' <summary>
    ''' Tap count parsed from cboNumTaps by UpdateUIForDiscreteSpeedMode. UpdateChart later uses it
    ''' to size its rows and series, so it keeps the previous value when the combo text is not
    ''' numeric.
    ''' </summary>
    Private numtaps As Integer
    ''' <summary>
    ''' Scratch horsepower value that several methods set from cboHP.Text before calling
    ''' App.GetFullOutputTorque. ConfigureChart reads whatever value the last of them left.
    ''' </summary>
    Private ThisHP As UserMemory.HP

#End Region

    ''' <summary>
    ''' Grid column indices: column 0 holds the row captions, and columns 1 to 5 line up with taps 1
    ''' to 5, which is why loops pass the column number straight into CType(i, UserMemory.Tap).
    ''' </summary>
    Private Enum GridCols
        Hdr
        T1
        T2
        T3
        T4
        T5
        Footer
    End Enum
    ''' <summary>
    ''' Grid row indices used as tapsgrid(row, col). Row 0 holds the tap headers, rows 1 to 6 hold
    ''' one parameter each, and the literal row numbers used elsewhere (1, 2, 3, 4, 5, 6) match
    ''' these members.
    ''' </summary>
    Private Enum GridRows
        Hdr
        OnSlew
        OffSlew
        OffDelay
        Torque
        PctFullOutput
        RotDir
        Footer 'last row
    End Enum

    Private Sub New()
        EE = New UserMemoryEndura("")
    End Sub

    ''' <summary>
    ''' App is assigned before EE because the EE setter immediately runs ReadFromEE and
    ''' UpdateUserInterface, and both use Me.App for the mode list and for full-output torque
    ''' lookups.
    ''' </summary>
    Public Sub New(ByVal EE As UserMemoryEndura, _
                   ByVal app As ECMApplication)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        SetUIDefaults()

        ' The 400/600 RPM low-speed-limit selector is shown only when the application license
        ' allows the lower minimum speed for this motor family.
        If app.License.AllowLowerMinRPM_Endura Then
            lblLowSpdLim.Visible = True
            cboLowSpdLim.Visible = True
        Else
            lblLowSpdLim.Visible = False
            cboLowSpdLim.Visible = False
        End If

        Me.App = app

        Me.EE = EE


    End Sub

    Protected m_EE As UserMemoryEndura = Nothing
    ''' <summary>
    ''' The setter ignores Nothing, so the previous image stays bound. Any other value is cast to
    ''' UserMemoryEndura, which raises InvalidCastException for other memory types. The controls are
    ''' then reloaded from the new image before the layout is refreshed.
    ''' </summary>
    Public Overrides Property EE() As UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory)
            If value Is Nothing = False Then
                m_EE = CType(value, UserMemoryEndura)
                Me.ReadFromEE()
                Me.UpdateUserInterface()
            End If
        End Set
    End Property

    Private _interactionDisabled As Boolean = False
    ''' <summary>
    ''' Locks every editable control and the grid. _interactionDisabled is also recorded because
    ''' UpdateUIForDiscreteSpeedMode and ReadFromEE would otherwise re-enable cboInputType and
    ''' cboMode on their next pass.
    ''' </summary>
    Public Overrides Sub DisableInteraction()
        _interactionDisabled = True
        cboBraking.Enabled = False
        cboHP.Enabled = False
        cboInputType.Enabled = False
        cboMode.Enabled = False
        cboNumTaps.Enabled = False
        cboOutputType.Enabled = False
        cboPgmVolts.Enabled = False
        cboReportSpeedOutput.Enabled = False
        cboRotDir.Enabled = False
        rbSpecPct.Enabled = False
        rbSpecTq.Enabled = False
        tapsgrid.AllowEditing = False
        txtHelp.Enabled = False
        txtMaxOffDelay.Enabled = False
        txtOffSlew.Enabled = False
        txtOnSlew.Enabled = False
        cboLowSpdLim.Enabled = False
    End Sub


#Region " UserInterface "

    ''' <summary>
    ''' Runs once from the constructor and creates the grid styles that the cell helpers rely on.
    ''' "Locked" is a copy of "Normal" with a light steel blue background and marks cells whose
    ''' values are derived or fixed.
    ''' </summary>
    Private Sub SetUIDefaults()
        Me.EnableUIUpdates = False

        tapsgrid.Styles.Add("Locked", tapsgrid.Styles("Normal")).BackColor = Color.LightSteelBlue

        ' MyList is the base of the combo cell styles. SetCellAsCombo makes one copy of it per
        ' list, so each cell keeps its own drop-down.
        Dim cs As CellStyle = tapsgrid.Styles.Add("MyList")


        Me.EnableUIUpdates = True
    End Sub
    ''' <summary>
    ''' Refreshes the layout for the current mode. It clears EnableUIUpdates for the duration, so
    ''' handlers triggered by the text changes made here re-enter as no-ops. It also saves and
    ''' suspends EE.GUIDAutoUpdateAllowed, and the Finally block restores both even if the layout
    ''' throws.
    ''' </summary>
    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As UserMemory.OperatingMode = UserMemory.OperatingMode.DontCare)
        'Save state and disable if required
        Dim GUIDFlag As Boolean
        If EnableUIUpdates Then
            EnableUIUpdates = False
            If EE Is Nothing = False Then
                GUIDFlag = Me.EE.GUIDAutoUpdateAllowed
                Me.EE.GUIDAutoUpdateAllowed = False
            End If

            Try
                ' The low-speed-limit combo is re-synchronised from the stored flag on every pass,
                ' so the displayed text always follows the image and not the last selection.
                If CType(Me.EE, UserMemoryEndura).LowSpeedLimitFlag Then
                    cboLowSpdLim.Text = "400 RPM"
                Else
                    cboLowSpdLim.Text = "600 RPM"
                End If

                ' Only "Discrete Speeds" gets the tap grid. Every other mode text, including "No
                ' Run" and an empty selection, falls through to the layout that hides the tap
                ' controls.
                Select Case cboMode.Text
                    Case "Discrete Speeds"
                        Me.UpdateUIForDiscreteSpeedMode()
                    Case Else
                        Me.UpdateUIForVariableSpeedMode()
                End Select

            Finally
                EnableUIUpdates = True
                If EE Is Nothing = False Then
                    Me.EE.GUIDAutoUpdateAllowed = GUIDFlag
                End If
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Hides the tap count, input/output type, slew, off-delay, torque-preference and grid
    ''' controls. The horsepower selector is not touched.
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
    ''' Builds the discrete-speed layout in a fixed order: force the input/output types implied by
    ''' the tap count, label the grid, clear the settings of taps that are not configurable, style
    ''' and fill each configurable column, set the edit permissions, derive the torque or percent
    ''' row and redraw the chart. Any exception is wrapped in CustomerConfigException.
    ''' </summary>
    Private Sub UpdateUIForDiscreteSpeedMode()
        Dim i As Int16
        Dim j As Int16
        Dim ComboList As String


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
            lblInputType.Visible = True
            cboInputType.Visible = True
            lblOutputType.Visible = False
            lblInTypeExpl.Visible = True


            ' If the combo text is not numeric the field keeps its previous value, so all the
            ' tap-state checks below use the last valid count.
            If IsNumeric(cboNumTaps.Text) Then numtaps = Convert.ToInt16(cboNumTaps.Text)

            ' With more than three taps the input must be AC. The handler is called directly so
            ' EE.ControlPowerSource is written now; its own call to UpdateUserInterface returns at
            ' once because EnableUIUpdates is False during this pass.
            If numtaps > 3 Then
                cboInputType.Text = "AC"
                cboInputType_SelectedValueChanged(cboInputType, New EventArgs())
                cboInputType.Refresh()
                cboInputType.Enabled = False
                lblInTypeExpl.Visible = True
            Else
                If Not _interactionDisabled Then cboInputType.Enabled = True
                lblInTypeExpl.Visible = False
            End If


            ' The output is forced to "None" for four or five taps, or for three taps on DC input.
            ' As above, the handler writes EE.OutputState and its nested UpdateUserInterface call
            ' is a no-op.
            If numtaps > 3 Or (numtaps = 3 And cboInputType.Text = "DC") Then
                cboOutputType.Text = "None"
                cboOutputType_SelectedValueChanged(cboOutputType, New EventArgs())
                cboOutputType.Refresh()
                cboOutputType.Enabled = False
            End If

            tapsgrid.Cols(0).AllowEditing = False
            tapsgrid.Cols(0).Width = 150

            tapsgrid.Rows(0).AllowEditing = False

            tapsgrid(0, 1) = "Parameters"
            ' On DC input the taps are shown in pairs: column 2 is headed "Tap 2 or 3" and column
            ' 4 "Tap 4 or 5", with columns 3 and 5 left blank. When the output is configured as
            ' "T4 Out, T5 12v", taps 4 and 5 keep separate headers.
            If cboInputType.Text <> "DC" Then 'Display 5 column format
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

            tapsgrid(1, 0) = "On Slew (secs)"
            tapsgrid(2, 0) = "Off Slew (secs)"
            tapsgrid(3, 0) = "Off Delay (secs)"
            tapsgrid(4, 0) = "Torque (oz-ft)"
            tapsgrid(5, 0) = "" & ChrW(37) & " of Full Output (" & ChrW(37) & ")"
            tapsgrid(6, 0) = "Rot. Dir."

            ' ExpandedGrid, from the base class, decides whether the on-slew, off-slew and
            ' rotation rows and the matching text boxes are shown. Their values are written the
            ' same way either way.
            If Me.ExpandedGrid Then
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

#Region "setup EE taps"
            ' Taps that serve as motor control or output have their stored settings reset by
            ' ClearEETapSpecificSettings. On DC input, tap 3 is spared when tap 2 is configurable
            ' and tap 5 when tap 4 is configurable, because those taps share a grid column with
            ' their partner.
            If IsNothing(EE) = False Then 'An EE file opened
                For i = 1 To 5
                    If EE.TapActive(CType(i, UserMemory.Tap), numtaps) = UserMemory.TapState.MotorControl Or EE.TapActive(CType(i, UserMemory.Tap), numtaps) = UserMemory.TapState.Output Then
                        If cboInputType.Text = "AC" Then
                            ClearEETapSpecificSettings(i)
                        Else
                            If Not (((i = 3) And (EE.TapActive(CType(2, UserMemory.Tap), numtaps) = UserMemory.TapState.Configurable)) Or _
                                  ((i = 5) And (EE.TapActive(CType(4, UserMemory.Tap), numtaps) = UserMemory.TapState.Configurable))) Then
                                ClearEETapSpecificSettings(i)
                            End If
                        End If
                    End If
                Next
            End If

#End Region


            'restrict off delay values based on maxOffDelay value
            Dim k As Int16 = CType(m_EE, UserMemoryX13).MaxOffDelay

            ' MaxOffDelay is a stored count, where the text box shows count × 7.5 s. A count below
            ' 205 offers the list ending at 120 s, and a larger one drops 13 and adds 200. For
            ' example, a count of 16 (120 s) gets "0|13|30|45|60|90|120".
            If k < 205 Then
                ComboList = "0|13|30|45|60|90|120"
            Else
                ComboList = "0|30|45|60|90|120|200"
            End If

            ' Each configurable column has its styles reset and any "Output"/"+12v" placeholder
            ' text removed, then each row is set up. Row 3 (off delay) becomes a combo or is
            ' locked, row 6 (rotation) is locked and mirrors cboRotDir, and rows 1 and 2 are
            ' locked and mirror the slew text boxes. One of rows 4 and 5 is locked, depending on
            ' whether torque or percent is being specified.
            For i = 1 To (tapsgrid.Cols.Count - 1)
                If EE.TapActive(CType(i, UserMemory.Tap), numtaps) = UserMemory.TapState.Configurable Then
                    For j = 1 To (tapsgrid.Rows.Count - 1)
                        SetCellStyleToNormal(j, i)
                        If Convert.ToString(tapsgrid(j, i)) = "+12v" Or Convert.ToString(tapsgrid(j, i)) = "Output" Then
                            tapsgrid(j, i) = ""
                        End If

                        If j = 3 Then
                            Dim thetext As String = CStr(tapsgrid(j, i))
                            ' A zero MaxOffDelay allows no off delay, so the cell is taken out of
                            ' combo mode, forced to 0.000 and locked.
                            If k = 0 Then
                                SetCellAsNotCombo(j, i)
                                tapsgrid(j, i) = "0.000"
                                SetCellStyleToLocked(j, i)
                            Else
                                ' Only the stored off-delay codes listed here get the plain
                                ' drop-down. Any other code shows "???", which is appended to the
                                ' list so it stays a valid choice until the user picks a real
                                ' value.
                                If CType(m_EE, UserMemoryX13).OffDelay(CType(i, UserMemory.Tap)) <> 0 AndAlso
                                   CType(m_EE, UserMemoryX13).OffDelay(CType(i, UserMemory.Tap)) <> 1 AndAlso
                                   CType(m_EE, UserMemoryX13).OffDelay(CType(i, UserMemory.Tap)) <> 2 AndAlso
                                    CType(m_EE, UserMemoryX13).OffDelay(CType(i, UserMemory.Tap)) <> 3 AndAlso
                                    CType(m_EE, UserMemoryX13).OffDelay(CType(i, UserMemory.Tap)) <> 5 AndAlso
                                    CType(m_EE, UserMemoryX13).OffDelay(CType(i, UserMemory.Tap)) <> 6 AndAlso
                                    CType(m_EE, UserMemoryX13).OffDelay(CType(i, UserMemory.Tap)) <> 7 AndAlso
                                    CType(m_EE, UserMemoryX13).OffDelay(CType(i, UserMemory.Tap)) <> 8 AndAlso
                                    CType(m_EE, UserMemoryX13).OffDelay(CType(i, UserMemory.Tap)) <> 10 AndAlso
                                    CType(m_EE, UserMemoryX13).OffDelay(CType(i, UserMemory.Tap)) <> 11 Then
                                    SetCellAsCombo(j, i, ComboList & "|???")
                                    tapsgrid(j, i) = "???"
                                Else
                                    SetCellAsCombo(j, i, ComboList)
                                    'check to set the cell's datavalue from ee
                                    If InStr("|" & ComboList & "|", "|" & thetext & "|") <> 0 Then
                                        tapsgrid(j, i) = thetext
                                    Else
                                        tapsgrid(j, i) = "0"
                                    End If

                                End If

                            End If
                        ElseIf j = 6 Then
                            SetCellStyleToLocked(j, i)
                            If cboRotDir.Text <> "" Then
                                If cboRotDir.Text = "CCW" Then
                                    tapsgrid(j, i) = "CCW"
                                Else
                                    tapsgrid(j, i) = "CW"
                                End If
                            End If
                        ElseIf j = 1 Then
                            SetCellStyleToLocked(j, i)
                            tapsgrid(j, i) = txtOnSlew.Text
                        ElseIf j = 2 Then
                            SetCellStyleToLocked(j, i)
                            tapsgrid(j, i) = txtOffSlew.Text
                        ElseIf ((j = 4) And (rbSpecTq.Checked = False)) Then
                            SetCellStyleToLocked(j, i)
                        ElseIf ((j = 5) And (rbSpecTq.Checked = True)) Then
                            SetCellStyleToLocked(j, i)
                        End If

                    Next
                ElseIf EE.TapActive(CType(i, UserMemory.Tap), numtaps) = UserMemory.TapState.MotorControl Then 'set column to locked
                    For j = 1 To (tapsgrid.Rows.Count - 1)
                        tapsgrid(j, i) = ""
                        SetCellStyleToLocked(j, i)
                    Next
                ElseIf EE.TapActive(CType(i, UserMemory.Tap), numtaps) = UserMemory.TapState.Output Then 'set column to locked and "Output" and r+12v cells
                    For j = 1 To (tapsgrid.Rows.Count - 1)
                        tapsgrid(j, 4) = "Output"
                        tapsgrid(j, 5) = "+12v"
                        SetCellStyleToLocked(j, i)
                    Next
                End If
            Next i

            'set allow editing true for row cells to be edited
            For i = 1 To (tapsgrid.Cols.Count - 1)
                ' Editing is granted per column to configurable taps and withdrawn from
                ' motor-control and output taps. Rows are then opened as a whole, and one of the
                ' torque/percent rows is closed, so only the chosen representation can be typed
                ' in.
                If EE.TapActive(CType(i, UserMemory.Tap), numtaps) = UserMemory.TapState.Configurable Then
                    tapsgrid.Cols(i).AllowEditing = True
                End If
            Next

            'set all taps but non-configurable to non-editing
            For i = 1 To (tapsgrid.Cols.Count - 1)
                If EE.TapActive(CType(i, UserMemory.Tap), numtaps) = UserMemory.TapState.MotorControl Or EE.TapActive(CType(i, UserMemory.Tap), numtaps) = UserMemory.TapState.Output Then
                    tapsgrid.Cols(i).AllowEditing = False
                End If
            Next

            'set all rows to allowediting=true
            For i = 1 To (tapsgrid.Rows.Count - 1)
                tapsgrid.Rows(i).AllowEditing = True
            Next i

            If rbSpecTq.Checked Then
                tapsgrid.Rows(5).AllowEditing = False
            Else
                tapsgrid.Rows(4).AllowEditing = False
            End If

            ' With a zero maximum off delay, the off-delay row is read-only for every column,
            ' matching the locked 0.000 cells set above.
            If k = 0 Then
                tapsgrid.Rows(3).AllowEditing = False
            End If

#Region "Discrete Speeds"
            'Discrete Speeds
            If IsNumeric(cboNumTaps.Text) Then
                ' Recomputes the derived row for each tap from the one the user edits. In torque
                ' mode, percent = torque / full torque × 100; otherwise, torque = full torque ×
                ' percent / 100. For example, with a full output torque of 40, a torque of 10
                ' gives 25.00. A full torque of 0 leaves the percent cell unchanged rather than
                ' divide by zero.
                For i = 1 To 5

                    Select Case cboHP.Text
                        Case "1 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.HP_One_Low
                        Case "3/4 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.HP_ThreeQtrs_Low
                        Case "1/2 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.HP_OneHalf_Low
                        Case "1/3 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.HP_OneThird_Low
                        Case "1 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.HP_One_High
                        Case "3/4 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.HP_ThreeQtrs_High
                        Case "1/2 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.HP_OneHalf_High
                        Case "1/3 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.HP_OneThird_High
                        Case Else
                            ThisHP = UserMemory.HP.HP_NotSet
                    End Select

                    If rbSpecTq.Checked Then
                        If IsNumeric(tapsgrid(GridRows.Torque, i)) And (Me.App.GetFullOutputTorque(ThisHP, EE.MotorProductType) <> 0.0F) Then
                            tapsgrid(GridRows.PctFullOutput, i) = Format(tapsgrid(GridRows.Torque, i) / (Me.App.GetFullOutputTorque(ThisHP, EE.MotorProductType)) * 100, TQ_FORMAT)
                        End If
                    Else
                        If IsNumeric(tapsgrid(GridRows.PctFullOutput, i)) Then
                            tapsgrid(GridRows.Torque, i) = Format(Me.App.GetFullOutputTorque(ThisHP, EE.MotorProductType) * (Convert.ToSingle(tapsgrid(GridRows.PctFullOutput, i)) / 100.0), TQ_FORMAT)
                        End If
                    End If

                Next i
            End If
#End Region

            tapsgrid.Refresh()

            UpdateChart()

        Catch ex As Exception
            Throw New CustomerConfigException("Customer Configuration Update User Interface Error", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Combo styles are cached under "MyList" plus the list text, so every cell with the same list
    ''' shares one style and a different list gets its own copy derived from MyList.
    ''' </summary>
    Private Sub SetCellAsCombo(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        ' get the style of this list from the grid, made from MyList the first time
        If Not tapsgrid.Styles.Contains("MyList" & list) Then tapsgrid.Styles.Add("MyList" & list, tapsgrid.Styles("MyList")).ComboList = list
        Dim cs As CellStyle = tapsgrid.Styles("MyList" & list)

        ' assign the style to a cell range
        Dim cr As CellRange = tapsgrid.GetCellRange(row, col)
        cr.Style = cs
    End Sub
    Private Sub SetCellAsNotCombo(ByVal row As Integer, ByVal col As Integer)
        ' get the normal style from the grid
        Dim cs As CellStyle = tapsgrid.Styles("Normal")

        ' assign the style to a cell range
        Dim cr As CellRange = tapsgrid.GetCellRange(row, col)
        cr.Style = cs

    End Sub

    Private Sub SetCellStyleToLocked(ByVal row As Integer, ByVal col As Integer)

        ' assign the style to a cell range
        Dim cr As CellRange = tapsgrid.GetCellRange(row, col)
        cr.Style = tapsgrid.Styles("Locked")


    End Sub
    Private Sub SetCellStyleToNormal(ByVal row As Integer, ByVal col As Integer)

        ' assign the style to a cell range
        Dim cr As CellRange = tapsgrid.GetCellRange(row, col)
        cr.Style = tapsgrid.Styles("Normal")

    End Sub
    ''' <summary>
    ''' Resets one tap to neutral values: CCW rotation, zero demand and off delay, and slew rates
    ''' copied from tap 0. A tap number not defined in UserMemory.Tap raises
    ''' ArgumentOutOfRangeException before anything is written.
    ''' </summary>
    Private Sub ClearEETapSpecificSettings(ByVal tapnum As Integer)
        If Not [Enum].IsDefined(GetType(UserMemory.Tap), tapnum) Then
            Throw New ArgumentOutOfRangeException("tapnum")
        End If
        Dim thetap As UserMemory.Tap = CType(tapnum, UserMemory.Tap)
        EE.Rotation(thetap) = UserMemory.Rotation_Direction.CCW

        EE.Demand(thetap) = 0
        CType(m_EE, UserMemoryX13).OffDelay(thetap) = 0
        EE.SlewOff(thetap) = EE.SlewOff(CType(0, UserMemory.Tap))
        EE.SlewOn(thetap) = EE.SlewOn(CType(0, UserMemory.Tap))
    End Sub

#End Region

#Region " Events "

#Region "User Interface Events"

#Region "Drop Down and Radio Button Events"

    ''' <summary>
    ''' Writes the operating mode and sets cboReportSpeedOutput, whose own handler then sets
    ''' EE.OutputState: "Yes" for variable speed and "No" otherwise. The demand chart is shown only
    ''' in discrete mode.
    ''' </summary>
    Private Sub cboMode_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMode.SelectedValueChanged

        Select Case cboMode.Text
            Case "Discrete Speeds"
                EE.OpMode = UserMemory.OperatingMode.Discrete_Speeds
                cboReportSpeedOutput.Text = "No"
                ChartDemand.Visible = True
            Case "Variable Speed"
                EE.OpMode = UserMemory.OperatingMode.Variable_Speed
                cboReportSpeedOutput.Text = "Yes"
                ChartDemand.Visible = False
            Case Else
                EE.OpMode = UserMemory.OperatingMode.DontCare
                cboReportSpeedOutput.Text = "No"
                ChartDemand.Visible = False
        End Select

        Me.UpdateUserInterface()

    End Sub
    ''' <summary>
    ''' Maps the report-speed choice onto EE.OutputState, the same field that
    ''' cboOutputType_SelectedValueChanged sets, so whichever handler runs last decides the stored
    ''' value.
    ''' </summary>
    Private Sub cboReportSpeedOutput_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReportSpeedOutput.SelectedValueChanged

        If cboReportSpeedOutput.Text = "Yes" Then
            EE.OutputState = UserMemory.Output_Mode.Configured
        Else
            EE.OutputState = UserMemory.Output_Mode.Default
        End If

    End Sub
    Private Sub cboOutputType_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOutputType.SelectedValueChanged

        If cboOutputType.Text = "T4 Out, T5 12v" Then
            EE.OutputState = UserMemory.Output_Mode.Configured
        Else
            EE.OutputState = UserMemory.Output_Mode.Default
        End If
        UpdateUserInterface()

    End Sub

    ''' <summary>
    ''' Stores the chosen horsepower. In torque mode, it then clamps any configurable tap torque
    ''' that exceeds the new full output torque to that maximum. UpdateUserInterface recomputes the
    ''' percent row from the clamped torques before WriteTorquesToEE turns the percentages into
    ''' demands, so this order must be kept.
    ''' </summary>
    Private Sub cboHP_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHP.SelectedValueChanged
        Dim value As Integer
        Dim i As Integer

        If IsNumeric(cboNumTaps.Text) Then value = CInt(cboNumTaps.Text)

        Select Case cboHP.Text
            Case "1/3 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.HP_OneThird_Low
            Case "1/2 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.HP_OneHalf_Low
            Case "3/4 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.HP_ThreeQtrs_Low
            Case "1 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.HP_One_Low
            Case "1/3 (Up to 1800 RPM)"
                EE.Horsepower = UserMemory.HP.HP_OneThird_High
            Case "1/2 (Up to 1800 RPM)"
                EE.Horsepower = UserMemory.HP.HP_OneHalf_High
            Case "3/4 (Up to 1800 RPM)"
                EE.Horsepower = UserMemory.HP.HP_ThreeQtrs_High
            Case "1 (Up to 1800 RPM)"
                EE.Horsepower = UserMemory.HP.HP_One_High
        End Select

        'Adjust all torque taps if necessary 
        If rbSpecTq.Checked Then
            For i = 1 To 5
                If EE.TapActive(CType(i, UserMemory.Tap), value) = UserMemory.TapState.Configurable And IsNumeric(tapsgrid(4, i)) Then
                    Select Case cboHP.Text
                        Case "1 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.HP_One_Low
                        Case "3/4 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.HP_ThreeQtrs_Low
                        Case "1/2 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.HP_OneHalf_Low
                        Case "1/3 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.HP_OneThird_Low
                        Case "1 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.HP_One_High
                        Case "3/4 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.HP_ThreeQtrs_High
                        Case "1/2 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.HP_OneHalf_High
                        Case "1/3 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.HP_OneThird_High
                        Case Else
                            ThisHP = UserMemory.HP.HP_NotSet
                    End Select
                    ' The grid cell is an Object, so this comparison is late-bound and relies on
                    ' the cell holding a numeric value, which the IsNumeric check above
                    ' guarantees.
                    If tapsgrid(4, i) > Me.App.GetFullOutputTorque(ThisHP, CType(EE.MotorProductType, UserMemory.ProductType)) Then
                        tapsgrid(4, i) = Me.App.GetFullOutputTorque(ThisHP, CType(EE.MotorProductType, UserMemory.ProductType))
                    End If
                End If
            Next i
        End If


        Me.UpdateUserInterface()

        If rbSpecTq.Checked Then WriteTorquesToEE()

    End Sub
    ''' <summary>
    ''' Writes the AC/DC control power source. The text is set before the layout refresh, so the
    ''' grid headers and forced output type follow it. Rotation is then re-applied because the set
    ''' of configurable taps may have changed, except while ReadFromEE is loading.
    ''' </summary>
    Private Sub cboInputType_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboInputType.SelectedValueChanged

        Select Case cboInputType.Text
            Case "AC"
                EE.ControlPowerSource = UserMemory.Ctl_Voltage.VAC
            Case "DC"
                EE.ControlPowerSource = UserMemory.Ctl_Voltage.VDC
        End Select

        Me.UpdateUserInterface()

        'set rot dir
        If Me.ReadingFromEE = False Then cboRotDir_SelectedValueChanged(cboRotDir, New EventArgs())
    End Sub

    ''' <summary>
    ''' Rejects the 460v voltage while a 1/3 HP rating is selected and puts the combo back to the
    ''' stored voltage. Otherwise it stores the voltage, issues a new GUID only when automatic GUID
    ''' updates are allowed, and writes back the horsepower read before the voltage was assigned.
    ''' </summary>
    Private Sub cboPgmVolts_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPgmVolts.SelectedValueChanged

        'Attempt to validate the Voltage Vs Horsepower combination
        Dim objPrevHp As UserMemory.HP
        If (cboPgmVolts.Text = "460v") AndAlso cboHP.Text.StartsWith("1/3 ") Then
            System.Windows.Forms.MessageBox.Show("The current program has a Horse Power value (1/3) which is not valid for the chosen Voltage (460v)." + vbNewLine +
                                                 "Please select a valid HP value first, and then change the voltage.", "ECM Toolbox - Invalid HP and Voltage combination", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboPgmVolts.Text = EE.ProgramExpectedVoltage
            Exit Sub
        Else
            objPrevHp = Me.EE.Horsepower
            EE.ProgramExpectedVoltage = cboPgmVolts.Text
            If Me.EE.GUIDAutoUpdateAllowed Then
                Me.EE.GUID_ee = Guid.NewGuid()
            End If
            Me.EE.Horsepower = objPrevHp
        End If
    End Sub

    Private Sub cboBraking_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBraking.SelectedValueChanged
        If cboBraking.Text <> "" Then

            ' Any text other than "yes" (case-insensitive) stores False. An empty selection is
            ' skipped entirely and leaves the stored option as it was.
            EE.BrakingOption = (cboBraking.Text.ToLower = "yes")

            UpdateUserInterface()

        End If
    End Sub
    ''' <summary>
    ''' The layout is refreshed first, so the tap states and grid columns reflect the new count.
    ''' Slews, demands, off delays, rotation and the maximum off delay are then rewritten from the
    ''' grid for the new set of configurable taps. All of this is skipped during ReadFromEE.
    ''' </summary>
    Private Sub cboNumTaps_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNumTaps.SelectedValueChanged
        UpdateUserInterface()

        'set slew, torque values
        If Me.ReadingFromEE = False Then
            WriteSlewsToEE()
            WriteTorquesToEE()
            WriteOffDelaysToEE()
            cboRotDir_SelectedValueChanged(cboRotDir, New EventArgs())
            txtMaxOffDelay_Validated(txtMaxOffDelay, New EventArgs())
        End If
    End Sub
    ''' <summary>
    ''' In discrete mode, configurable taps get the chosen direction and all other taps are set to
    ''' CCW. In variable-speed mode all five taps get it. An unrecognised text counts as CCW, and
    ''' any other mode writes nothing.
    ''' </summary>
    Private Sub cboRotDir_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRotDir.SelectedValueChanged
        Dim tap As UserMemory.Tap
        Dim thetaps As Integer
        Dim rd As UserMemory.Rotation_Direction

        'set rot dir for all taps set to ccw
        If IsNumeric(cboNumTaps.Text) Then thetaps = CInt(cboNumTaps.Text)

        Select Case cboMode.Text
            Case "Discrete Speeds"
                Select Case cboRotDir.Text
                    Case "CCW"
                        rd = UserMemory.Rotation_Direction.CCW
                    Case "CW"
                        rd = UserMemory.Rotation_Direction.CW
                    Case Else
                        rd = UserMemory.Rotation_Direction.CCW
                End Select

                For i As Integer = 1 To 5
                    Select Case i
                        Case 1
                            tap = CType(1, UserMemory.Tap)
                        Case 2
                            tap = CType(2, UserMemory.Tap)
                        Case 3
                            tap = CType(3, UserMemory.Tap)
                        Case 4
                            tap = CType(4, UserMemory.Tap)
                        Case 5
                            tap = CType(5, UserMemory.Tap)
                    End Select
                    If EE.TapActive(CType(i, UserMemory.Tap), thetaps) = UserMemory.TapState.Configurable Then
                        EE.Rotation(tap) = rd
                    Else
                        EE.Rotation(tap) = UserMemory.Rotation_Direction.CCW
                    End If
                Next

            Case "Variable Speed"
                For vsTap As UserMemory.Tap = UserMemory.Tap.Tap5 To UserMemory.Tap.Tap1 Step -1
                    Select Case cboRotDir.Text
                        Case "CCW"
                            EE.Rotation(vsTap) = UserMemory.Rotation_Direction.CCW
                        Case "CW"
                            EE.Rotation(vsTap) = UserMemory.Rotation_Direction.CW
                        Case Else
                            EE.Rotation(vsTap) = UserMemory.Rotation_Direction.CCW
                    End Select
                Next
            Case Else

        End Select

        UpdateUserInterface()

    End Sub
    ''' <summary>
    ''' "400 RPM" sets the stored low-speed-limit flag and every other text clears it. CType(1,
    ''' Boolean) is True and CType(0, Boolean) is False.
    ''' </summary>
    Private Sub cboLowSpdLim_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLowSpdLim.SelectedIndexChanged

        Select Case cboLowSpdLim.Text
            Case "400 RPM"
                CType(CType(EE, UserMemoryEndura), UserMemoryX13).LowSpeedLimitFlag = CType(1, Boolean)
            Case Else
                CType(CType(EE, UserMemoryEndura), UserMemoryX13).LowSpeedLimitFlag = CType(0, Boolean)
        End Select

        UpdateUserInterface()
    End Sub
    ''' <summary>
    ''' Switching between specifying torque and percent only changes which row is locked and
    ''' derived, so a layout refresh is enough. The stored demands are not rewritten here.
    ''' </summary>
    Private Sub rbSpecTq_CheckedChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSpecTq.CheckedChanged
        UpdateUserInterface()
    End Sub

#End Region

#Region "Text Box Events"


    ''' <summary>
    ''' Accepts only numbers that are whole multiples of 7.5 between 0 and 7.5 × 255 = 1912.5 s,
    ''' because the value is stored as a count of 7.5 s steps. For example, 22.5 passes, while 10 is
    ''' refused and keeps focus in the box.
    ''' </summary>
    Private Sub txtMaxOffDelay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxOffDelay.Validating
        If Not IsNumeric(txtMaxOffDelay.Text) Then
            e.Cancel = True
            MsgBox("Entry for Max. Off Delay must be numeric.", , "Entry Error")
        Else
            If Convert.ToSingle(txtMaxOffDelay.Text) < (0) Or Convert.ToSingle(txtMaxOffDelay.Text) > (7.5 * 255) Or (Convert.ToSingle(txtMaxOffDelay.Text) Mod 7.5) <> 0 Then
                e.Cancel = True
                MsgBox("Entry for Max. Off Delay must be a multiple of 7.5 seconds and cannot be greater than 1912.5.", , "Entry Error")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Normalises the text to two decimals, or "0.00" if it is not numeric, and stores text / 7.5
    ''' as the count. For example, 120.00 stores 16. The refresh then rebuilds the off-delay
    ''' drop-downs for the new range.
    ''' </summary>
    Private Sub txtMaxOffDelay_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxOffDelay.Validated
        If IsNumeric(txtMaxOffDelay.Text) Then
            txtMaxOffDelay.Text = Format(Convert.ToSingle(txtMaxOffDelay.Text), "0.00")
        Else
            txtMaxOffDelay.Text = "0.00"
        End If
        CType(m_EE, UserMemoryX13).MaxOffDelay = Convert.ToInt16(CDbl(txtMaxOffDelay.Text) / 7.5)

        UpdateUserInterface()
    End Sub
#End Region

#Region "Grid Events"

    ''' <summary>
    ''' Cells outside rows 0 to 6 or columns 0 to 5 are accepted without checks. The slew and
    ''' off-delay rows also pass unchecked. Torque must be numeric and between 0 and the full output
    ''' torque, and percent between 0 and 100. Accepted values are reformatted in the editor and
    ''' flag TorqueUpdated for AfterEdit.
    ''' </summary>
    Private Sub tapsgrid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles tapsgrid.ValidateEdit
        Dim rowval As String = tapsgrid.Editor.Text
        Dim CurrentRow As Integer = e.Row
        Dim CurrentCol As Integer = e.Col


        If CurrentRow < 0 Or CurrentRow > 6 Or CurrentCol < 0 Or CurrentCol > 5 Then
            e.Cancel = False
        Else

            Select Case CurrentCol
                Case 1
                Case 2
                Case 3
                Case 4
                Case 5
            End Select

            Select Case CurrentRow
                Case 1
                Case 2
                Case 3
                Case 4

                    If Not IsNumeric(rowval) Then
                        MsgBox("Torque must be numeric.", , "Input Error")
                        e.Cancel = True
                    Else
                        Select Case cboHP.Text
                            Case "1 (Up to 1200 RPM)"
                                ThisHP = UserMemory.HP.HP_One_Low
                            Case "3/4 (Up to 1200 RPM)"
                                ThisHP = UserMemory.HP.HP_ThreeQtrs_Low
                            Case "1/2 (Up to 1200 RPM)"
                                ThisHP = UserMemory.HP.HP_OneHalf_Low
                            Case "1/3 (Up to 1200 RPM)"
                                ThisHP = UserMemory.HP.HP_OneThird_Low
                            Case "1 (Up to 1800 RPM)"
                                ThisHP = UserMemory.HP.HP_One_High
                            Case "3/4 (Up to 1800 RPM)"
                                ThisHP = UserMemory.HP.HP_ThreeQtrs_High
                            Case "1/2 (Up to 1800 RPM)"
                                ThisHP = UserMemory.HP.HP_OneHalf_High
                            Case "1/3 (Up to 1800 RPM)"
                                ThisHP = UserMemory.HP.HP_OneThird_High
                            Case Else
                                ThisHP = UserMemory.HP.HP_NotSet
                        End Select

                        ' A full output torque of 0 means the horsepower cannot be resolved, so
                        ' only a zero torque is accepted until a horsepower is chosen.
                        If (Me.App.GetFullOutputTorque(ThisHP, CType(EE.MotorProductType, UserMemory.ProductType)) = 0.0F) And (CDbl(rowval) <> 0) Then
                            MsgBox("Horsepower has not yet been specified.  " & vbNewLine _
                                        & "Use zero for this torque value, specify a valid horsepower," & vbNewLine _
                                        & "then return to this cell to specify the true desired torque.", , "Input Error")
                            e.Cancel = True
                        ElseIf (CDbl(rowval) < 0 Or CDbl(rowval) > Me.App.GetFullOutputTorque(ThisHP, CType(EE.MotorProductType, UserMemory.ProductType))) Then
                            MsgBox("Torque must be between 0 and " & Me.App.GetFullOutputTorque(ThisHP, CType(EE.MotorProductType, UserMemory.ProductType)) & ".", , "Input Error")
                            e.Cancel = True
                        Else
                            tapsgrid.Editor.Text = Format(Convert.ToSingle(rowval), TQ_FORMAT)
                            TorqueUpdated = True
                        End If
                    End If
                Case 5
                    If Not IsNumeric(rowval) Then
                        MsgBox("Percent of full output must be numeric.", , "Input Error")
                        e.Cancel = True
                    Else
                        If (CDbl(rowval) < 0 Or CDbl(rowval) > 100) Then
                            MsgBox("Percent of full output must be between 0 and 100.", , "Input Error")
                            e.Cancel = True
                        Else

                            tapsgrid.Editor.Text = Format(Convert.ToSingle(rowval), PCT_FORMAT)
                            TorqueUpdated = True


                        End If
                    End If

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Moves focus between cboHP and cboRotDir, so the control that had focus loses it and WinForms
    ''' runs its Validating and Validated events, committing any pending text box entry.
    ''' </summary>
    Public Sub ForceValidation()
        If Me.ActiveControl Is cboHP Then
            Me.ActiveControl = cboRotDir
        Else
            Me.ActiveControl = cboHP
        End If
    End Sub

    ''' <summary>
    ''' UpdateUserInterface must run first so the derived torque or percent row is recomputed from
    ''' the edited cell. Only then does WriteTorquesToEE turn the percent row into stored demands.
    ''' Off delays are rewritten after every edit, whichever row changed.
    ''' </summary>
    Private Sub tapsgrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit
        UpdateUserInterface()
        If TorqueUpdated Then
            WriteTorquesToEE()
            TorqueUpdated = False
        End If
        WriteOffDelaysToEE() 'Handles Off Delays
    End Sub

#End Region

#End Region

#End Region

    ''' <summary>
    ''' Converts each tap's off-delay seconds into one of sixteen stored codes. The code is chosen
    ''' by comparing seconds × 256 × 8 / MaxOffDelay / 60 against descending thresholds. For
    ''' example, 60 s with a MaxOffDelay count of 16 gives 60 × 2048 / 16 / 60 = 128, which is above
    ''' 110 and becomes code 13. Non-numeric cells store code 0.
    ''' </summary>
    Private Sub WriteOffDelaysToEE()

        For i As Int16 = 1 To 5
            Dim tapnum As UserMemory.Tap

            Select Case i
                Case 1
                    tapnum = CType(1, UserMemory.Tap)
                Case 2
                    tapnum = CType(2, UserMemory.Tap)
                Case 3
                    tapnum = CType(3, UserMemory.Tap)
                Case 4
                    tapnum = CType(4, UserMemory.Tap)
                Case 5
                    tapnum = CType(5, UserMemory.Tap)
            End Select

            If IsNumeric(CStr(tapsgrid(GridRows.OffDelay, CType(i, UserMemory.Tap)))) Then

                ' The cell is an Object, so the product is late-bound Double arithmetic. When
                ' MaxOffDelay is 0 the cell holds 0.000, the result is NaN, every comparison below
                ' fails and code 0 is stored.
                Dim value As Double = CDbl(tapsgrid(GridRows.OffDelay, i) * 256 * 8 / CType(m_EE, UserMemoryX13).MaxOffDelay / 60)

                If value > 193 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(15, UserMemory.Off_Delay)
                ElseIf value > 145 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(14, UserMemory.Off_Delay)
                ElseIf value > 110 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(13, UserMemory.Off_Delay)
                ElseIf value > 83 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(12, UserMemory.Off_Delay)
                ElseIf value > 63 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(11, UserMemory.Off_Delay)
                ElseIf value > 47 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(10, UserMemory.Off_Delay)
                ElseIf value > 41 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(9, UserMemory.Off_Delay)
                ElseIf value > 31 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(8, UserMemory.Off_Delay)
                ElseIf value > 21 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(7, UserMemory.Off_Delay)
                ElseIf value > 15 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(6, UserMemory.Off_Delay)
                ElseIf value > 12 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(5, UserMemory.Off_Delay)
                ElseIf value > 10 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(4, UserMemory.Off_Delay)
                ElseIf value > 8 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(3, UserMemory.Off_Delay)
                ElseIf value > 5 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(2, UserMemory.Off_Delay)
                ElseIf value > 0 Then
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(1, UserMemory.Off_Delay)
                Else
                    CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(0, UserMemory.Off_Delay)
                End If
            Else
                CType(m_EE, UserMemoryX13).OffDelay(tapnum) = CType(0, UserMemory.Off_Delay)
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Takes the on and off slew seconds for each configurable tap from grid rows 1 and 2 and
    ''' rounds them to the nearest supported rate. Non-configurable taps get rate 0. A non-numeric
    ''' cell counts as 0 s and so stores the 3.8 s rate. The local numtaps here is parsed afresh and
    ''' does not touch the field.
    ''' </summary>
    Private Sub WriteSlewsToEE()
        'Writes On_Slew and Off_Slew from grid cells to EE structure
        Dim slewval As UserMemory.Slew_Rate
        Dim slewtiming As Single
        Dim tapnum As UserMemory.Tap
        Dim i As Int32
        Dim numtaps As Int32

        If IsNumeric(cboNumTaps.Text) Then numtaps = CType(cboNumTaps.Text, Integer)

        If Me.ReadingFromEE = True Then
            Return
        Else
            For i = 1 To 5
                Select Case i
                    Case 1
                        tapnum = CType(1, UserMemory.Tap)
                    Case 2
                        tapnum = CType(2, UserMemory.Tap)
                    Case 3
                        tapnum = CType(3, UserMemory.Tap)
                    Case 4
                        tapnum = CType(4, UserMemory.Tap)
                    Case 5
                        tapnum = CType(5, UserMemory.Tap)
                End Select
                If EE.TapActive(CType(i, UserMemory.Tap), numtaps) = UserMemory.TapState.Configurable Then
                    If IsNumeric(tapsgrid(GridRows.OnSlew, i)) Then slewtiming = CSng(tapsgrid(GridRows.OnSlew, i)) Else slewtiming = 0
                    slewval = GetSlewRate(slewtiming)
                    EE.SlewOn(tapnum) = CType(slewval, UserMemory.Slew_Rate)

                    If IsNumeric(tapsgrid(GridRows.OffSlew, i)) Then slewtiming = CSng(tapsgrid(GridRows.OffSlew, i)) Else slewtiming = 0
                    slewval = GetSlewRate(slewtiming)
                    EE.SlewOff(tapnum) = CType(slewval, UserMemory.Slew_Rate)
                Else
                    EE.SlewOn(tapnum) = 0
                    EE.SlewOff(tapnum) = 0

                End If
            Next i
        End If


    End Sub

    ''' <summary>
    ''' Each bound lies about halfway between two neighbouring supported times: 8.4 is midway
    ''' between 3.8 and 13.0, and 30.7 is midway between 25.9 and 35.5. Any input therefore maps to
    ''' the nearest rate. For example, 10 s becomes Slew_13_0s, and negative times become Slew_3_8s.
    ''' </summary>
    Private Function GetSlewRate(ByVal SlewTime As Single) As UserMemory.Slew_Rate

        Select Case SlewTime
            Case Is < 8.4
                '3.8 sec
                Return UserMemory.Slew_Rate.Slew_3_8s
            Case Is < 19.5
                '13.0 sec
                Return UserMemory.Slew_Rate.Slew_13_0s
            Case Is < 30.7
                '25.9 sec
                Return UserMemory.Slew_Rate.Slew_25_9s
            Case Is < 40.5
                '35.5 sec
                Return UserMemory.Slew_Rate.Slew_35_5s
            Case Is < 49.4
                '45.6 sec
                Return UserMemory.Slew_Rate.Slew_45_6s
            Case Is < 56.5
                '53.2 sec
                Return UserMemory.Slew_Rate.Slew_53_2s
            Case Is < 64.2
                '59.9 sec
                Return UserMemory.Slew_Rate.Slew_59_9s
            Case Is < 74.2
                '68.5 sec
                Return UserMemory.Slew_Rate.Slew_68_5s
            Case Is < 83.5
                '79.9 sec
                Return UserMemory.Slew_Rate.Slew_79_9s
            Case Is < 91.5
                '87.1 sec
                Return UserMemory.Slew_Rate.Slew_87_1s
            Case Is < 101.2
                '95.8 sec
                Return UserMemory.Slew_Rate.Slew_95_8s
            Case Is < 113.2
                '106.5 sec
                Return UserMemory.Slew_Rate.Slew_106_5s
            Case Is < 128.4
                '119.8 sec
                Return UserMemory.Slew_Rate.Slew_119_8s
            Case Is < 148.3
                '136.9 sec
                Return UserMemory.Slew_Rate.Slew_136_9s
            Case Is < 175.7
                '159.7 sec
                Return UserMemory.Slew_Rate.Slew_159_7s
            Case Else
                '191.7 sec
                Return UserMemory.Slew_Rate.Slew_191_7s
        End Select

    End Function
    ''' <summary>
    ''' The inverse of GetSlewRate, returning the nominal seconds for each rate. A value outside
    ''' these sixteen members raises InvalidEnumArgumentException, which ReadFromEE wraps in
    ''' CustomerConfigException.
    ''' </summary>
    Private Function GetSlewTime(ByVal SlewRate As UserMemory.Slew_Rate) As Single

        Select Case SlewRate
            Case UserMemory.Slew_Rate.Slew_3_8s
                '3.8 sec
                Return 3.8
            Case UserMemory.Slew_Rate.Slew_13_0s
                '13.0 sec
                Return 13.0
            Case UserMemory.Slew_Rate.Slew_25_9s
                '25.9 sec
                Return 25.9
            Case UserMemory.Slew_Rate.Slew_35_5s
                '35.5 sec
                Return 35.5
            Case UserMemory.Slew_Rate.Slew_45_6s
                '45.6 sec
                Return 45.6
            Case UserMemory.Slew_Rate.Slew_53_2s
                '53.2 sec
                Return 53.2
            Case UserMemory.Slew_Rate.Slew_59_9s
                '59.9 sec
                Return 59.9
            Case UserMemory.Slew_Rate.Slew_68_5s
                '68.5 sec
                Return 68.5
            Case UserMemory.Slew_Rate.Slew_79_9s
                '79.9 sec
                Return 79.9
            Case UserMemory.Slew_Rate.Slew_87_1s
                '87.1 sec
                Return 87.1
            Case UserMemory.Slew_Rate.Slew_95_8s
                '95.8 sec
                Return 95.8
            Case UserMemory.Slew_Rate.Slew_106_5s
                '106.5 sec
                Return 106.5
            Case UserMemory.Slew_Rate.Slew_119_8s
                '119.8 sec
                Return 119.8
            Case UserMemory.Slew_Rate.Slew_136_9s
                '136.9 sec
                Return 136.9
            Case UserMemory.Slew_Rate.Slew_159_7s
                '159.7 sec
                Return 159.7
            Case UserMemory.Slew_Rate.Slew_191_7s
                '191.7 sec
                Return 191.7
            Case Else
                Throw New System.ComponentModel.InvalidEnumArgumentException
        End Select

    End Function

    ''' <summary>
    ''' Puts the fastest rate, 3.8 s, into every grid column and both slew text boxes, then stores
    ''' it through WriteSlewsToEE, which writes nothing while ReadingFromEE is set.
    ''' </summary>
    Private Sub SetDefaultSlews()
        Dim i As Integer
        For i = 1 To 5
            tapsgrid(GridRows.OnSlew, i) = GetSlewTime(UserMemory.Slew_Rate.Slew_3_8s)
            txtOnSlew.Text = Format(GetSlewTime(UserMemory.Slew_Rate.Slew_3_8s), TQ_FORMAT)
            tapsgrid(GridRows.OffSlew, i) = GetSlewTime(UserMemory.Slew_Rate.Slew_3_8s)
            txtOffSlew.Text = Format(GetSlewTime(UserMemory.Slew_Rate.Slew_3_8s), TQ_FORMAT)
        Next i
        WriteSlewsToEE()
    End Sub

    ''' <summary>
    ''' For each configurable tap with a numeric torque cell, stores demand = round(percent / 100 ×
    ''' 255), using the percent row even in torque mode. It then rewrites both rows from the stored
    ''' demand, so the grid shows the rounded value. For example, 50% gives 127.5, which
    ''' Convert.ToInt16 rounds to even 128, and the grid then shows 50.20%. Other taps get demand 0.
    ''' </summary>
    Private Sub WriteTorquesToEE()
        Dim tapnum As UserMemory.Tap
        Dim numtaps As Int32


        If IsNumeric(cboNumTaps.Text) Then numtaps = CType(cboNumTaps.Text, Integer)

        If Me.ReadingFromEE = False Then


            For i As Int32 = 1 To 5

                Select Case i
                    Case 1
                        tapnum = CType(1, UserMemory.Tap)
                    Case 2
                        tapnum = CType(2, UserMemory.Tap)
                    Case 3
                        tapnum = CType(3, UserMemory.Tap)
                    Case 4
                        tapnum = CType(4, UserMemory.Tap)
                    Case 5
                        tapnum = CType(5, UserMemory.Tap)
                End Select

                If EE.TapActive(CType(i, UserMemory.Tap), numtaps) = UserMemory.TapState.Configurable Then
                    If IsNumeric(tapsgrid(GridRows.Torque, i)) Then

                        Dim tq As Single = If(IsNumeric(tapsgrid(GridRows.PctFullOutput, i)), CSng(tapsgrid(GridRows.PctFullOutput, i)), 0.0F)
                        EE.Demand(tapnum) = Convert.ToInt16(tq / 100 * 255)

                        Select Case cboHP.Text
                            Case "1 (Up to 1200 RPM)"
                                ThisHP = UserMemory.HP.HP_One_Low
                            Case "3/4 (Up to 1200 RPM)"
                                ThisHP = UserMemory.HP.HP_ThreeQtrs_Low
                            Case "1/2 (Up to 1200 RPM)"
                                ThisHP = UserMemory.HP.HP_OneHalf_Low
                            Case "1/3 (Up to 1200 RPM)"
                                ThisHP = UserMemory.HP.HP_OneThird_Low
                            Case "1 (Up to 1800 RPM)"
                                ThisHP = UserMemory.HP.HP_One_High
                            Case "3/4 (Up to 1800 RPM)"
                                ThisHP = UserMemory.HP.HP_ThreeQtrs_High
                            Case "1/2 (Up to 1800 RPM)"
                                ThisHP = UserMemory.HP.HP_OneHalf_High
                            Case "1/3 (Up to 1800 RPM)"
                                ThisHP = UserMemory.HP.HP_OneThird_High
                            Case Else
                                ThisHP = UserMemory.HP.HP_NotSet
                        End Select

                        tapsgrid(GridRows.Torque, i) = Format(EE.Demand(tapnum) / (255) * Me.App.GetFullOutputTorque(ThisHP, CType(EE.MotorProductType, UserMemory.ProductType)), "0.00") 'Demand where 255 stands for max.demand and full output. 
                        tapsgrid(GridRows.PctFullOutput, i) = Format(EE.Demand(tapnum) / 255 * 100, "0.00")

                    Else
                        EE.Demand(tapnum) = 0 'Reset the value
                    End If
                Else
                    EE.Demand(tapnum) = 0
                End If
            Next
        End If


    End Sub
    ''' <summary>
    ''' Resets the chart's look for the current mode. The Y axis runs from 0 to the full output
    ''' torque for ThisHP in torque mode, or from 0 to 100 in percent mode. Existing series are
    ''' removed, so UpdateChart can bind fresh ones each time.
    ''' </summary>
    Private Sub ConfigureChart()

        'Disable chart transitions
        ChartDemand.SuspendLayout()

        With ChartDemand
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisTitle = "Programmed Speed"
            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside

            If rbSpecTq.Checked Then
                .YAxisTitle = "Torque (oz-ft)"
            Else
                .YAxisTitle = "" & ChrW(37) & " of Full Output (" & ChrW(37) & ")"
            End If

            .ToolTip.Enabled = True
        End With

        With ChartDemand.ChartArea
            If rbSpecTq.Checked Then
                .AxisY.Max = CDbl(CSng(Me.App.GetFullOutputTorque(ThisHP, CType(EE.MotorProductType, UserMemory.ProductType))))
            Else
                .AxisY.Max = 100.0
            End If
            .AxisY.Min = 0
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.UnitMajor = 10
            .AxisY.UnitMinor = 5
            .AxisY2.Visible = False

            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.UnitMajor = 0.5
            .AxisX.UnitMinor = 0

        End With

        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()

        'Enable chart transitions
        ChartDemand.ResumeLayout()

    End Sub
    ''' <summary>
    ''' Builds a small table with a "Demand" label column and one column per tap, and adds one row
    ''' per tap in which only that tap's column holds a value. Each bound series therefore shows a
    ''' single bar. dr has numtaps + 1 entries, matching the column count.
    ''' </summary>
    Private Sub UpdateChart()
        Dim tempdt As New DataTable("DemandsSpecified")
        Dim i As Int16
        Dim j As Int16
        Dim dr(numtaps) As Object
        Dim dv As DataView

        ConfigureChart()
        tempdt.Columns.Add("Demand", Type.GetType("System.String"))
        For i = 1 To numtaps
            If i <> 3 Then
                tempdt.Columns.Add("Tap " & CStr(i), Type.GetType("System.String"))
            Else
                ' On DC input the third column represents the paired taps 4/5, so it takes its
                ' name from that pair. Its values come from grid column 4, and the third series is
                ' bound to that name.
                If cboInputType.Text <> "DC" Then
                    tempdt.Columns.Add("Tap " & CStr(i), Type.GetType("System.String"))
                Else
                    tempdt.Columns.Add("Tap 4 or 5", Type.GetType("System.String"))
                End If
            End If
        Next

        If rbSpecTq.Checked Then
            For i = 1 To numtaps
                For j = 0 To dr.Length - 1
                    dr(j) = ""
                Next
                If cboInputType.Text <> "DC" Then
                    dr(0) = "Tap " & CStr(i)
                    If i = 1 Then
                        dr(i) = tapsgrid(GridRows.Torque, 1)
                    ElseIf i = 2 Then
                        dr(i) = tapsgrid(GridRows.Torque, 2)
                    ElseIf i = 3 Then
                        dr(i) = tapsgrid(GridRows.Torque, 3)
                    ElseIf i = 4 Then
                        dr(i) = tapsgrid(GridRows.Torque, 4)
                    ElseIf i = 5 Then
                        dr(i) = tapsgrid(GridRows.Torque, 5)
                    End If
                Else
                    If i = 1 Then
                        dr(i) = tapsgrid(GridRows.Torque, 1)
                        dr(0) = "Tap 1"
                    ElseIf i = 2 Then
                        dr(i) = tapsgrid(GridRows.Torque, 2)
                        dr(0) = "Tap 2 or 3"
                    ElseIf i = 3 Then
                        dr(i) = tapsgrid(GridRows.Torque, 4)
                        If cboOutputType.Text <> "T4 Out, T5 12v" Then
                            dr(0) = "Tap 4 or 5"
                        Else
                            dr(0) = "Tap 4"
                        End If
                    End If
                End If
                tempdt.Rows.Add(dr)
            Next
        Else
            For i = 1 To numtaps
                For j = 0 To dr.Length - 1
                    dr(j) = ""
                Next
                If cboInputType.Text <> "DC" Then
                    dr(0) = "Tap " & CStr(i)
                    If i = 1 Then
                        dr(i) = tapsgrid(GridRows.PctFullOutput, 1)
                    ElseIf i = 2 Then
                        dr(i) = tapsgrid(GridRows.PctFullOutput, 2)
                    ElseIf i = 3 Then
                        dr(i) = tapsgrid(GridRows.PctFullOutput, 3)
                    ElseIf i = 4 Then
                        dr(i) = tapsgrid(GridRows.PctFullOutput, 4)
                    ElseIf i = 5 Then
                        dr(i) = tapsgrid(GridRows.PctFullOutput, 5)
                    End If
                Else
                    If i = 1 Then
                        dr(i) = tapsgrid(GridRows.PctFullOutput, 1)
                        dr(0) = "Tap 1"
                    ElseIf i = 2 Then
                        dr(i) = tapsgrid(GridRows.PctFullOutput, 2)
                        dr(0) = "Tap 2 or 3"
                    ElseIf i = 3 Then
                        dr(i) = tapsgrid(GridRows.PctFullOutput, 4)
                        If cboOutputType.Text <> "T4 Out, T5 12v" Then
                            dr(0) = "Tap 4 or 5"
                        Else
                            dr(0) = "Tap 4"
                        End If
                    End If
                End If
                tempdt.Rows.Add(dr)
            Next
        End If

        dv = tempdt.DefaultView

        ChartDemand.BindSeries(0, dv, "Tap 1", "Demand", Color.DodgerBlue, 0)
        If numtaps >= 2 Then ChartDemand.BindSeries(1, dv, "Tap 2", Color.DarkViolet)
        If numtaps >= 3 Then
            If cboInputType.Text <> "DC" Then
                ChartDemand.BindSeries(2, dv, "Tap 3", Color.DarkGoldenrod)
            Else
                ChartDemand.BindSeries(2, dv, "Tap 4 or 5", Color.DarkGoldenrod)
            End If
        End If
        If numtaps >= 4 Then ChartDemand.BindSeries(3, dv, "Tap 4", Color.DarkCyan)
        If numtaps = 5 Then ChartDemand.BindSeries(4, dv, "Tap 5", Color.DarkOliveGreen)

    End Sub

    ''' <summary>
    ''' Loads every control and grid cell from the image with UI updates, write-backs and GUID
    ''' auto-update suspended. cboHP is filled before the demand loop because the torque conversion
    ''' reads cboHP.Text. On any exception the three flags are restored before the error is wrapped
    ''' in CustomerConfigException.
    ''' </summary>
    Protected Overrides Sub ReadFromEE()
        Dim hpVal As UserMemory.HP, tap As UserMemory.Tap, index As Integer
        Dim asVal As Single, tqVal As String
        Dim Resolver As Boolean = True

        Try
            Me.EE.GUIDAutoUpdateAllowed = False
            Me.EnableUIUpdates = False
            Me.ReadingFromEE = True
            cboMode.Items.Clear()
            cboMode.Items.Add("No Run")
            cboMode.Items.Add("Discrete Speeds")
            ' "Variable Speed" is offered only when the application allows variable-speed
            ' programming for this motor family. With only one mode available, the selector is
            ' hidden and index 0 is selected.
            If Not (Me.App Is Nothing) Then
                If Me.App.AllowProgramVSpd_Endura Then cboMode.Items.Add("Variable Speed")
            End If

            If cboMode.Items.Count > 1 AndAlso Not _interactionDisabled Then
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
                If EE.OpMode = UserMemory.OperatingMode.Discrete_Speeds Then
                    cboMode.SelectedItem = "Discrete Speeds"
                ElseIf EE.OpMode = UserMemory.OperatingMode.Variable_Speed Then
                    cboMode.SelectedItem = "Variable Speed"
                Else
                    cboMode.SelectedItem = "No Run"
                End If
            End If

            ' Searches for the item equal to the stored tap count. If none matches, the For loop
            ' leaves index one past the last item, which is turned into -1 so the combo shows no
            ' selection.
            For index = 0 To cboNumTaps.Items.Count - 1
                If cboNumTaps.Items(index) = EE.Taps Then
                    Exit For
                End If
            Next
            If index > (cboNumTaps.Items.Count - 1) Then index = -1
            cboNumTaps.SelectedIndex = index


            For index = 0 To cboPgmVolts.Items.Count - 1
                If cboPgmVolts.Items(index) = EE.ProgramExpectedVoltage Then
                    Exit For
                End If
            Next
            If index > (cboPgmVolts.Items.Count - 1) Then index = -1
            cboPgmVolts.SelectedIndex = index

            hpVal = EE.Horsepower
            Select Case hpVal
                Case UserMemory.HP.HP_One_High
                    cboHP.Text = "1 (Up to 1800 RPM)"
                Case UserMemory.HP.HP_ThreeQtrs_High
                    cboHP.Text = "3/4 (Up to 1800 RPM)"
                Case UserMemory.HP.HP_OneHalf_High
                    cboHP.Text = "1/2 (Up to 1800 RPM)"
                Case UserMemory.HP.HP_OneThird_High
                    cboHP.Text = "1/3 (Up to 1800 RPM)"
                Case UserMemory.HP.HP_One_Low
                    cboHP.Text = "1 (Up to 1200 RPM)"
                Case UserMemory.HP.HP_ThreeQtrs_Low
                    cboHP.Text = "3/4 (Up to 1200 RPM)"
                Case UserMemory.HP.HP_OneHalf_Low
                    cboHP.Text = "1/2 (Up to 1200 RPM)"
                Case UserMemory.HP.HP_OneThird_Low
                    cboHP.Text = "1/3 (Up to 1200 RPM)"
                Case Else
                    cboHP.Text = ""
            End Select

            ' The single rotation combo reflects tap 1's stored direction. Per-tap directions go
            ' to the grid's rotation row further down.
            Select Case EE.Rotation(UserMemory.Tap.Tap1)

                Case UserMemory.Rotation_Direction.CW
                    cboRotDir.Text = "CW"
                Case UserMemory.Rotation_Direction.CCW
                    cboRotDir.Text = "CCW"
            End Select

            Select Case EE.ControlPowerSource
                Case UserMemory.Ctl_Voltage.VAC
                    cboInputType.Text = "AC"
                Case UserMemory.Ctl_Voltage.VDC
                    cboInputType.Text = "DC"
            End Select

            Select Case EE.OutputState
                Case UserMemory.Output_Mode.Configured
                    cboOutputType.Text = "T4 Out, T5 12v"
                Case UserMemory.Output_Mode.Default
                    cboOutputType.Text = "None"
            End Select

            ' Resolver is True, so this Select matches a stored braking option of True as "Yes"
            ' and anything else as "No".
            Select Case EE.BrakingOption
                Case Resolver
                    cboBraking.Text = "Yes"
                Case Else
                    cboBraking.Text = "No"
            End Select

            ' The text box shows the stored count × 7.5 s. For example, a count of 16 displays
            ' 120.00.
            txtMaxOffDelay.Text = Format((CType(m_EE, UserMemoryX13).MaxOffDelay) * 7.5, "0.00")

            For i As Int32 = 1 To 5

                Select Case i
                    Case 1
                        tap = CType(1, UserMemory.Tap)
                    Case 2
                        tap = CType(1, UserMemory.Tap)
                    Case 3
                        tap = CType(1, UserMemory.Tap)
                    Case 4
                        tap = CType(1, UserMemory.Tap)
                    Case 5
                        tap = CType(1, UserMemory.Tap)
                End Select

                asVal = GetSlewTime(EE.SlewOn(tap))
                tapsgrid(1, i) = Format(asVal, TQ_FORMAT)
                If i = 1 Then txtOnSlew.Text = Format(asVal, TQ_FORMAT)
                asVal = GetSlewTime(EE.SlewOff(tap))
                tapsgrid(2, i) = Format(asVal, TQ_FORMAT)
                If i = 1 Then txtOffSlew.Text = Format(asVal, TQ_FORMAT)
            Next

            For i As Int32 = 1 To 5

                Select Case i
                    Case 1
                        tap = CType(1, UserMemory.Tap)
                    Case 2
                        tap = CType(2, UserMemory.Tap)
                    Case 3
                        tap = CType(3, UserMemory.Tap)
                    Case 4
                        tap = CType(4, UserMemory.Tap)
                    Case 5
                        tap = CType(5, UserMemory.Tap)
                End Select

                tapsgrid(GridRows.OffDelay, i) = CType(m_EE, UserMemoryX13).RptOffDelay(tap)


            Next

            For i As Int32 = 1 To 5
                Select Case i
                    Case 1
                        tap = CType(1, UserMemory.Tap)
                    Case 2
                        tap = CType(2, UserMemory.Tap)
                    Case 3
                        tap = CType(3, UserMemory.Tap)
                    Case 4
                        tap = CType(4, UserMemory.Tap)
                    Case 5
                        tap = CType(5, UserMemory.Tap)
                End Select

                ' A stored demand of 0 leaves both torque cells blank. Otherwise the demand is
                ' taken as a fraction of 255. For example, a demand of 51 is 0.2, shown as 20.00%
                ' and as 0.2 × the full output torque for the selected horsepower.
                If Convert.ToSingle(EE.Demand(tap)) <> 0 Then
                    tqVal = CStr(EE.Demand(tap) / (255))

                    Select Case cboHP.Text
                        Case "1 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.HP_One_Low
                        Case "3/4 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.HP_ThreeQtrs_Low
                        Case "1/2 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.HP_OneHalf_Low
                        Case "1/3 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.HP_OneThird_Low
                        Case "1 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.HP_One_High
                        Case "3/4 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.HP_ThreeQtrs_High
                        Case "1/2 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.HP_OneHalf_High
                        Case "1/3 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.HP_OneThird_High
                        Case Else
                            ThisHP = UserMemory.HP.HP_NotSet
                    End Select

                    tapsgrid(GridRows.Torque, i) = Format(Convert.ToSingle(tqVal) * Me.App.GetFullOutputTorque(ThisHP, CType(EE.MotorProductType, UserMemory.ProductType)), "0.00")
                    tapsgrid(GridRows.PctFullOutput, i) = Format(CType(tqVal, Double) * 100, "0.00")
                Else
                    tapsgrid(GridRows.Torque, i) = ""
                    tapsgrid(GridRows.PctFullOutput, i) = ""
                End If

            Next

            If EE.Rotation(UserMemory.Tap.Tap1) = UserMemory.Rotation_Direction.CCW Then
                tapsgrid(GridRows.RotDir, 1) = "CCW"
            ElseIf EE.Rotation(UserMemory.Tap.Tap1) = UserMemory.Rotation_Direction.CW Then
                tapsgrid(GridRows.RotDir, 1) = "CW"
            End If

            If EE.Rotation(UserMemory.Tap.Tap2) = UserMemory.Rotation_Direction.CCW Then
                tapsgrid(GridRows.RotDir, 2) = "CCW"
            ElseIf EE.Rotation(UserMemory.Tap.Tap2) = UserMemory.Rotation_Direction.CW Then
                tapsgrid(GridRows.RotDir, 2) = "CW"
            End If

            If EE.Rotation(UserMemory.Tap.Tap3) = UserMemory.Rotation_Direction.CCW Then
                tapsgrid(GridRows.RotDir, 3) = "CCW"
            ElseIf EE.Rotation(UserMemory.Tap.Tap3) = UserMemory.Rotation_Direction.CW Then
                tapsgrid(GridRows.RotDir, 3) = "CW"
            End If

            If EE.Rotation(UserMemory.Tap.Tap4) = UserMemory.Rotation_Direction.CCW Then
                tapsgrid(GridRows.RotDir, 4) = "CCW"
            ElseIf EE.Rotation(UserMemory.Tap.Tap4) = UserMemory.Rotation_Direction.CW Then
                tapsgrid(GridRows.RotDir, 4) = "CW"
            End If

            If EE.Rotation(UserMemory.Tap.Tap5) = UserMemory.Rotation_Direction.CCW Then
                tapsgrid(GridRows.RotDir, 5) = "CCW"
            ElseIf EE.Rotation(UserMemory.Tap.Tap5) = UserMemory.Rotation_Direction.CW Then
                tapsgrid(GridRows.RotDir, 5) = "CW"
            End If

            If CType(CType(EE, UserMemoryEndura), UserMemoryX13).LowSpeedLimitFlag Then
                cboLowSpdLim.Text = "400 RPM"
            Else
                cboLowSpdLim.Text = "600 RPM"
            End If

            Me.EnableUIUpdates = True
            Me.ReadingFromEE = False
            Me.EE.GUIDAutoUpdateAllowed = True
        Catch ex As Exception
            Me.EnableUIUpdates = True
            Me.ReadingFromEE = False
            Me.EE.GUIDAutoUpdateAllowed = True
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Each GotFocus handler copies the control's tooltip into the help box, so the help text
    ''' follows the focused control.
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

    ''' <summary>
    ''' Chooses the help text from the top row of the new selection, so any column of the same row
    ''' shows the same explanation. Header and footer rows clear the help box.
    ''' </summary>
    Private Sub tapsgrid_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles tapsgrid.AfterRowColChange
        Dim cr As CellRange = e.NewRange

        Select Case cr.TopRow
            Case GridRows.OnSlew
                txtHelp.Text = "On slew is the time the motor takes to ramp up to full torque."
            Case GridRows.OffSlew
                txtHelp.Text = "Off slew is the time the motor takes to ramp down from full torque."
            Case GridRows.OffDelay
                txtHelp.Text = "Off delay is the time that the motor will continue running at the specified torque after receiving an off command."
            Case GridRows.Torque
                txtHelp.Text = "Operating torque.  Valid torque ranges are:" & ChrW(13) & ChrW(10) & _
                        "1 HP: 80 oz-ft (1200 RPM), 51 oz-ft (1800 RPM)" & ChrW(13) & ChrW(10) & _
                        "3/4 HP: 60 oz-ft (1200 RPM), 38 oz-ft (1800 RPM)" & ChrW(13) & ChrW(10) & _
                        "1/2 HP: 40 oz-ft (1200 RPM), 25.5 oz-ft (1800 RPM)" & ChrW(13) & ChrW(10) & _
                        "1/3 HP: 27 oz-ft (1200 RPM), 17 oz-ft (1800 RPM)"
            Case GridRows.PctFullOutput
                txtHelp.Text = "Percent of full output torque given the specified horsepower.  Full output torque is:" & ChrW(13) & ChrW(10) & _
                        "1 HP: 80 oz-ft (1200 RPM), 51 oz-ft (1800 RPM)" & ChrW(13) & ChrW(10) & _
                        "3/4 HP: 60 oz-ft (1200 RPM), 38 oz-ft (1800 RPM)" & ChrW(13) & ChrW(10) & _
                        "1/2 HP: 40 oz-ft (1200 RPM), 25.5 oz-ft (1800 RPM)" & ChrW(13) & ChrW(10) & _
                        "1/3 HP: 27 oz-ft (1200 RPM), 17 oz-ft (1800 RPM)"
            Case GridRows.RotDir
                txtHelp.Text = "Choose direction as clockwise or counter-clockwise, viewing the motor from the control end (opposite the shaft end)."
            Case Else
                txtHelp.Text = ""
        End Select

    End Sub

    ''' <summary>
    ''' When the grid has no current cell, it moves to column 1 of the first visible parameter row,
    ''' searching from on slew down to rotation. The help handler is then called directly, because
    ''' entering the grid by focus alone does not raise AfterRowColChange.
    ''' </summary>
    Private Sub tapsgrid_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tapsgrid.GotFocus
        Dim prevcr As CellRange
        Dim newcr As CellRange
        Dim topRow As GridRows

        prevcr = tapsgrid.GetCellRange(-1, -1)

        If tapsgrid.Row = -1 Or tapsgrid.Col = -1 Then

            For topRow = GridRows.OnSlew To GridRows.Footer - 1
                If tapsgrid.Rows(topRow).Visible = True Then
                    Exit For
                End If
            Next
            tapsgrid.Row = topRow
            tapsgrid.Col = 1
            newcr = tapsgrid.GetCellRange(topRow, 1)
        Else
            newcr = tapsgrid.GetCellRange(tapsgrid.Row, tapsgrid.Col)
        End If
        tapsgrid_AfterRowColChange(tapsgrid, New C1.Win.C1FlexGrid.RangeEventArgs(prevcr, newcr))
    End Sub

    ''' <summary>
    ''' Write-only pass-through that sets the motor type caption shown on this screen.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            Me.lblMotorType.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only pass-through that sets the image shown in PictureBox1.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeImage() As System.Drawing.Image
        Set(ByVal value As System.Drawing.Image)
            Me.PictureBox1.Image = value
        End Set
    End Property

End Class
