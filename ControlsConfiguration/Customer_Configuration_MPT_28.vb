''' <summary>
''' A settings screen that shows one motor's stored user memory (EE, a UserMemory_MPT_28) in combo
''' boxes, text boxes, a five-tap C1FlexGrid and a bar chart, and writes user changes back into that
''' memory. Assigning EE runs ReadFromEE, which fills every control while ReadingFromEE and
''' EnableUIUpdates hold back write-backs, and then UpdateUserInterface rebuilds the grid and chart.
''' Each change handler stores its own setting in EE and calls UpdateUserInterface. Grid edits pass
''' through ValidateEdit; AfterEdit then rebuilds the grid and converts the torque, percent and
''' delay cells into EE values with WriteTorquesToEE, WriteOnDelaysToEE and WriteOffDelaysToEE.
''' Several handlers call each other directly, and EnableUIUpdates stops the nested
''' UpdateUserInterface calls from running while one redraw is already in progress.
''' </summary>
Public Class Customer_Configuration_MPT_28
    Inherits CustomerConfigurationBase

    ''' <summary>
    ''' Column indexes of tapsgrid. Column 0 holds the row captions and columns 1 to 5 hold taps 1
    ''' to 5, so a column index is also the tap number that is passed as text to GetEnumeration to
    ''' get a Tap value.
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
    ''' Row indexes of tapsgrid, from 0 to 8. ValidateEdit's range check (rows up to 7) and its
    ''' Select on Torque (5) and PctFullOutput (6) depend on these positions, so reordering the
    ''' members changes which rows are validated.
    ''' </summary>
    Private Enum GridRows
        Hdr
        OnSlew
        OffSlew
        OnDelay
        OffDelay
        Torque
        PctFullOutput
        RotDir
        Footer
    End Enum

    ''' <summary>
    ''' Torque and percent text is formatted with two decimals through these patterns, e.g. 12.3456
    ''' becomes "12.35".
    ''' </summary>
    Const TQ_FORMAT As String = "0.00"
    Const PCT_FORMAT As String = "0.00"
    ''' <summary>
    ''' Re-entrancy guard for UpdateUserInterface. While it is False the method returns at once, so
    ''' handlers that are called directly during a redraw, or that fire from control changes made
    ''' inside it, do not start a second redraw.
    ''' </summary>
    Dim EnableUIUpdates As Boolean
    ''' <summary>
    ''' Set by ValidateEdit when a torque or percent cell passes its checks. AfterEdit reads and
    ''' clears it, and only then writes the demands into EE.
    ''' </summary>
    Dim TorqueUpdated As Boolean = False
    ''' <summary>
    ''' True only while ReadFromEE runs. The change handlers and the slew and torque writers test
    ''' it, so filling the controls from EE does not write half-loaded values back into EE.
    ''' </summary>
    Dim ReadingFromEE As Boolean = False

    Dim DelayFactors() As Integer = {0, 5, 7, 9, 12, 15, 20, 27, 36, 47, 63, 83, 110, 145, 193, 255}
    Dim MaxDemand As Short
    ''' <summary>
    ''' Tap count taken from cboNumTaps. It keeps the last numeric value (0 before the first one)
    ''' and sets how many rows and series UpdateChart builds.
    ''' </summary>
    Dim numtaps As Integer
    ''' <summary>
    ''' Shared scratch value for the torque calculations. Each routine that uses it first refills it
    ''' from cboHP.Text, except ConfigureChart, which takes whatever the last of them left.
    ''' </summary>
    Dim ThisHP As ECM_Objects.UserMemory.HP
    ''' <summary>
    ''' Set by DisableInteraction so that UpdateUIForDiscreteSpeedMode does not turn cboInputType
    ''' back on when it redraws with three or fewer taps.
    ''' </summary>
    Private _interactionDisabled As Boolean = False
    ''' <summary>
    ''' Typed store behind the EE property. MaxOffDelay, OnDelay, OffDelay and the
    ''' RptOnDelay/RptOffDelay readers are reached through this field and not through the base-typed
    ''' EE.
    ''' </summary>
    Protected m_EE As ECM_Objects.UserMemory_MPT_28 = Nothing

    ''' <summary>
    ''' Parameterless form that starts from an empty MPT_28 memory. Unlike the public constructor,
    ''' it assigns no App before the EE setter runs ReadFromEE.
    ''' </summary>
    Private Sub New()
        MyBase.New()
        Me.EE = New ECM_Objects.UserMemory_MPT_28("")
    End Sub
    ''' <summary>
    ''' SetUIDefaults must follow InitializeComponent because it adds styles to tapsgrid. App is
    ''' assigned before EE because the EE setter runs ReadFromEE at once, and ReadFromEE asks App
    ''' for the Variable Speed licence and for full-output torques.
    ''' </summary>
    Public Sub New(ByVal EE As ECM_Objects.UserMemory_MPT_28, ByVal ecmApp As ECM_Toolbox_Application.ECMApplication)
        MyBase.New()
        InitializeComponent()
        SetUIDefaults()

        ' The low speed limit selector is shown only when the licence allows it. Its text is still
        ' loaded from EE's flag in either case.
        If ecmApp.License.AllowLowerMinRPM_MPT_28 = True Then
            lblLowSpdLim.Visible = True
            cboLowSpdLim.Visible = True
        Else
            lblLowSpdLim.Visible = False
            cboLowSpdLim.Visible = False
        End If

        Me.App = ecmApp
        Me.EE = EE
    End Sub

    Public Overrides Property EE() As ECM_Objects.UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As ECM_Objects.UserMemory)
            ' A Nothing value is ignored and the current memory stays in place. Any other value
            ' must be a UserMemory_MPT_28, or DirectCast throws InvalidCastException.
            If (value IsNot Nothing) Then
                m_EE = DirectCast(value, ECM_Objects.UserMemory_MPT_28)
                ' ReadFromEE has to run first so that UpdateUserInterface builds the grid from the
                ' freshly loaded combo and text values.
                ReadFromEE()
                UpdateUserInterface()
            End If
        End Set
    End Property

#Region "UI Updates"
    ''' <summary>
    ''' Locks the editing controls and the grid. _interactionDisabled keeps later redraws from
    ''' enabling cboInputType again.
    ''' </summary>
    Public Overrides Sub DisableInteraction()
        _interactionDisabled = True
        cboBraking.Enabled() = False
        cboHP.Enabled() = False
        cboInputType.Enabled() = False
        cboMode.Enabled() = False
        cboNumTaps.Enabled() = False
        cboOutputType.Enabled() = False
        cboPgmVolts.Enabled() = False
        cboReportSpeedOutput.Enabled() = False
        cboRotDir.Enabled() = False
        rbSpecPct.Enabled() = False
        rbSpecTq.Enabled() = False
        Me.tapsgrid.AllowEditing = False
        txtHelp.Enabled() = False
        txtMaxOffDelay.Enabled() = False
        txtOffSlew.Enabled() = False
        txtOnSlew.Enabled() = False
        cboLowSpdLim.Enabled() = False
    End Sub

    Private Sub SetUIDefaults()
        EnableUIUpdates = False
        ' "Locked" is a copy of "Normal" with a LightSteelBlue background. It only marks read-only
        ' or derived cells; editing itself is controlled by the row and column AllowEditing flags.
        ' "MyList", added next, is the plain base style that SetCellAsCombo copies for each combo
        ' list.
        tapsgrid.Styles.Add("Locked", tapsgrid.Styles.Item("Normal")).BackColor = System.Drawing.Color.LightSteelBlue
        'sets a cell style
        Dim s As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles.Add("MyList")
        EnableUIUpdates = True
    End Sub

#End Region

#Region "PrivateMethods"
    'Refreshes UI 
    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = 5)
        'Display labels according to the configuration type selected
        If (EnableUIUpdates = True) Then
            ' Cleared for the whole redraw, so handlers that are triggered or called from inside
            ' it return from UpdateUserInterface without recursing.
            EnableUIUpdates = False
            Dim bGUIDautoUpdate As Boolean
            ' GUID auto-update is switched off while the redraw may write into EE (clearing taps,
            ' calling handlers) and is then restored to the value saved here.
            If (EE IsNot Nothing) Then
                bGUIDautoUpdate = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False
            End If

            ' The low speed combo is refreshed from EE's flag on every redraw, in any mode.
            If DirectCast(EE, ECM_Objects.UserMemory_MPT_28).LowSpeedLimitFlag Then
                Me.cboLowSpdLim.Text = "400 RPM"
            Else
                Me.cboLowSpdLim.Text = "600 RPM"
            End If

            ' Any mode text other than Discrete Speeds, including No Run and an empty text, takes
            ' the variable-speed layout, which only hides controls.
            Select Case cboMode.Text
                Case "Discrete Speeds"
                    UpdateUIForDiscreteSpeedMode()
                Case Else 'Variable speed or No Run
                    UpdateUIForVariableSpeedMode()
            End Select
            EnableUIUpdates = True

            If (EE IsNot Nothing) Then
                EE.GUIDAutoUpdateAllowed = bGUIDautoUpdate
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the tap-related controls and the grid. lblHP and cboHP are not touched here, so they
    ''' keep whatever visibility an earlier discrete-speed redraw gave them.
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
    ''' Rebuilds the tap grid in a fixed order: tap count and input/output rules, header captions,
    ''' row visibility, clearing of unused taps in EE, styles and combos for each cell, editing
    ''' rights, then torque/percent conversion and the chart. Later steps read what earlier ones
    ''' wrote, e.g. the conversion reads cells that were blanked for inactive taps. Any exception is
    ''' wrapped in CustomerConfigException.
    ''' </summary>
    Private Sub UpdateUIForDiscreteSpeedMode()
        Dim tapIdx As Integer, row As Integer, col As Integer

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

            ' A non-numeric tap count leaves numtaps at its previous value.
            If IsNumeric(cboNumTaps.Text) Then
                numtaps = Convert.ToInt16(cboNumTaps.Text)
            End If

            ' Four or five taps force AC input. The handler is called directly so that Pwr_24VAC
            ' is stored in EE; its own UpdateUserInterface call returns at once because
            ' EnableUIUpdates is False here.
            If numtaps > 3 Then
                cboInputType.Text = "AC"
                cboInputType_SelectedValueChanged(cboInputType, New System.EventArgs)
                cboInputType.Refresh()
                cboInputType.Enabled = False
                lblInTypeExpl.Visible = True
            Else
                ' With three or fewer taps the user may pick AC or DC, unless DisableInteraction
                ' has run.
                If Not _interactionDisabled Then cboInputType.Enabled = True
                lblInTypeExpl.Visible = False
            End If

            'Disable 4/5 output for dc input mode.
            If (numtaps > 3) Or (numtaps = 3 And cboInputType.Text = "DC") Then
                ' With four or five taps, or three taps on DC input, the output option is forced
                ' to None. The direct handler call stores Output_Mode.None in EE, and its redraw
                ' request is ignored for the same reason as above.
                cboOutputType.Text = "None"
                cboOutputType_SelectedValueChanged(cboOutputType, New System.EventArgs)
                cboOutputType.Refresh()
                cboOutputType.Enabled = False
            End If

            ' Column 0 and row 0 carry captions and are kept read-only; the later editing loops
            ' start at index 1.
            tapsgrid.Cols(GridCols.Hdr).AllowEditing = False
            tapsgrid.Cols(GridCols.Hdr).Width = 150
            tapsgrid.Rows(GridRows.Hdr).AllowEditing = False

            tapsgrid(GridRows.Hdr, GridCols.Hdr) = "Parameters"

            ' On DC input, taps share columns. Column 2 is captioned Tap 2 or 3 and column 3 is
            ' blanked. Column 4 becomes Tap 4 or 5 unless the output type is T4 Out, T5 12v, in
            ' which case columns 4 and 5 keep their own tap captions.
            If cboInputType.Text <> "DC" Then
                tapsgrid(GridRows.Hdr, GridCols.T1) = "Tap 1"
                tapsgrid(GridRows.Hdr, GridCols.T2) = "Tap 2"
                tapsgrid(GridRows.Hdr, GridCols.T3) = "Tap 3"
                tapsgrid(GridRows.Hdr, GridCols.T4) = "Tap 4"
                tapsgrid(GridRows.Hdr, GridCols.T5) = "Tap 5"
            Else
                tapsgrid(GridRows.Hdr, GridCols.T1) = "Tap 1"
                tapsgrid(GridRows.Hdr, GridCols.T2) = "Tap 2 or 3"
                tapsgrid(GridRows.Hdr, GridCols.T3) = ""
                If cboOutputType.Text <> "T4 Out, T5 12v" Then
                    tapsgrid(GridRows.Hdr, GridCols.T4) = "Tap 4 or 5"
                    tapsgrid(GridRows.Hdr, GridCols.T5) = ""
                Else
                    tapsgrid(GridRows.Hdr, GridCols.T4) = "Tap 4"
                    tapsgrid(GridRows.Hdr, GridCols.T5) = "Tap 5"
                End If

            End If
            tapsgrid(GridRows.OnSlew, GridCols.Hdr) = "On Slew (secs)" 'Motor On Slew Time
            tapsgrid(GridRows.OffSlew, GridCols.Hdr) = "Off Slew (secs)" 'Motor Off Slew Time
            tapsgrid(GridRows.OnDelay, GridCols.Hdr) = "On Delay (secs)" 'Motor On Delay
            tapsgrid(GridRows.OffDelay, GridCols.Hdr) = "Off Delay (secs)" 'Motor Off Delay
            tapsgrid(GridRows.Torque, GridCols.Hdr) = "Torque (oz-ft)"
            tapsgrid(GridRows.PctFullOutput, GridCols.Hdr) = "% of Full Output (%)" 'Percent of output as decidec by the Tap Torque and Horse Power
            tapsgrid(GridRows.RotDir, GridCols.Hdr) = "Rot. Dir." ' Rotation Direction

            ' When ExpandedGrid is False, the slew and rotation rows and the slew and max off
            ' delay fields are hidden. The hidden rows are still filled further down, and the
            ' writers still read them.
            If ExpandedGrid Then
                tapsgrid.Rows(GridRows.OffSlew).Visible = True
                tapsgrid.Rows(GridRows.OnSlew).Visible = True
                tapsgrid.Rows(GridRows.RotDir).Visible = True
                lblMaxOffDelay.Visible = True
                txtMaxOffDelay.Visible = True
                lblOnSlew.Visible = True
                lblOffSlew.Visible = True
                txtOnSlew.Visible = True
                txtOffSlew.Visible = True
            Else
                tapsgrid.Rows(GridRows.OffSlew).Visible = False
                txtOffSlew.Visible = False
                lblOffSlew.Visible = False
                tapsgrid.Rows(GridRows.OnSlew).Visible = False
                txtOnSlew.Visible = False
                lblOnSlew.Visible = False
                tapsgrid.Rows(GridRows.RotDir).Visible = False
                lblMaxOffDelay.Visible = False
                txtMaxOffDelay.Visible = False
            End If

            'Clear NON Active Taps
            If (Not IsNothing(EE)) Then
                ' Resets the EE settings of every tap that is inactive or is the 12 V output for
                ' the current tap count. On AC input each such tap is cleared. On DC input, tap 3
                ' is kept while T2 is enabled and tap 5 while T4 is enabled, because those taps
                ' share a grid column with their enabled partner.
                For tapIdx = 1 To 5
                    Dim clearTap As ECM_Objects.UserMemory.Tap = ECM_Objects.ECM_Model.GetEnumeration(Of ECM_Objects.UserMemory.Tap)(tapIdx.ToString, "")
                    If ((EE.TapActive(clearTap, numtaps) = ECM_Objects.UserMemory.TapState.Inactive) OrElse (EE.TapActive(clearTap, numtaps) = ECM_Objects.UserMemory.TapState.Output12VDCCtlTap)) Then
                        If (cboInputType.Text = "AC") Then
                            ClearEETapSpecificSettings(tapIdx)
                        ElseIf (Not (((tapIdx = 3) And (EE.TapActive(ECM_Objects.UserMemory.Tap.T2, numtaps) = ECM_Objects.UserMemory.TapState.Enabled)) Or ((tapIdx = 5) And (EE.TapActive(ECM_Objects.UserMemory.Tap.T4, numtaps) = ECM_Objects.UserMemory.TapState.Enabled)))) Then
                            ClearEETapSpecificSettings(tapIdx)
                        End If
                    End If
                Next
            End If

            'Config String
            Dim DelayMultiple As Short
            Dim DropList As String
            Dim exist As String
            ' MaxOffDelay holds the count of 7.5-second steps (see txtMaxOffDelay_Validated). A
            ' count of zero locks both delay rows below.
            DelayMultiple = m_EE.MaxOffDelay
            ' The choices offered in the delay combos. The same string also forms the style key in
            ' SetCellAsCombo.
            DropList = "0|13|30|45|60|90|120"

            'Row by row activation of grid
            For col = 1 To (tapsgrid.Cols.Count - 1)
                ' Columns map to taps by number. An enabled tap gets styled cells and delay
                ' combos, an inactive tap gets blanked locked cells, and a 12 V control tap shows
                ' the Output/+12v markers.
                Dim tempTap As ECM_Objects.UserMemory.Tap = ECM_Objects.ECM_Model.GetEnumeration(Of ECM_Objects.UserMemory.Tap)(col.ToString, "")
                If EE.TapActive(tempTap, numtaps) = ECM_Objects.UserMemory.TapState.Enabled Then
                    'if drop list, make sure to store existing value and add to dropbox
                    For row = 1 To (tapsgrid.Rows.Count - 1)
                        'Format the cell
                        Call SetCellStyleToNormal(row, col)
                        'cleanup from copy/paste
                        If ((tapsgrid(row, col).ToString() = "+12v") Or (tapsgrid(row, col).ToString() = "Output")) Then
                            ' These markers are written for a 12 V output tap. A column that is
                            ' enabled again is cleared of them here, before any cell logic reads
                            ' its text.
                            tapsgrid(row, col) = ""
                        End If
                        'proceed with cell-specific logic
                        'if combo boxes, proceed with the foll
                        If (row = GridRows.OnDelay) Then
                            ' The old cell text is read before the cell style changes, so it can
                            ' be kept if it is still one of the choices.
                            exist = tapsgrid(row, col).ToString()
                            ' With MaxOffDelay at 0 the cell becomes a plain locked "0.000". The
                            ' row's editing is switched off after the loop.
                            If (DelayMultiple = 0) Then
                                Call SetCellAsNotCombo(row, col)
                                tapsgrid(row, col) = "0.000"
                                Call SetCellStyleToLocked(row, col)
                            ElseIf ((m_EE.OnDelay(tempTap) <> 0) AndAlso (m_EE.OnDelay(tempTap) <> 1) AndAlso (m_EE.OnDelay(tempTap) <> 2) AndAlso (m_EE.OnDelay(tempTap) <> 3) AndAlso (m_EE.OnDelay(tempTap) <> 5) AndAlso (m_EE.OnDelay(tempTap) <> 6) AndAlso (m_EE.OnDelay(tempTap) <> 7) AndAlso (m_EE.OnDelay(tempTap) <> 8) AndAlso (m_EE.OnDelay(tempTap) <> 10) AndAlso (m_EE.OnDelay(tempTap) <> 11)) Then
                                'incompatible OnDelay
                                Call SetCellAsCombo(row, col, (DropList & "|???"))
                                ' When the raw OnDelay in EE is not one of 0, 1, 2, 3, 5, 6, 7, 8,
                                ' 10 or 11, "???" is added as an extra choice and shown. The
                                ' longer list also gets its own style key.
                                tapsgrid(row, col) = "???"
                            Else
                                'compatible onDelay
                                Call SetCellAsCombo(row, col, DropList)
                                ' The existing text is kept only when it is a whole entry of the
                                ' list. Otherwise the cell falls back to "0".
                                If InStr("|" & DropList & "|", "|" & exist & "|") Then
                                    ' For example, "13" matches "|13|" inside
                                    ' "|0|13|30|45|60|90|120|" and is kept, while "1", "130" or
                                    ' "???" find no whole entry and the cell shows "0".
                                    tapsgrid(row, col) = exist
                                Else
                                    tapsgrid(row, col) = "0"
                                End If
                            End If 'end if (DelayMultiple = 0) Then
                        ElseIf (row = GridRows.OffDelay) Then
                            ' Same rules as the On Delay row, checked against the raw OffDelay
                            ' code in EE.
                            exist = tapsgrid(row, col).ToString()
                            If (DelayMultiple = 0) Then
                                Call SetCellAsNotCombo(row, col)
                                tapsgrid(row, col) = "0.000"
                                Call SetCellStyleToLocked(row, col)
                            ElseIf ((m_EE.OffDelay(tempTap) <> 0) AndAlso (m_EE.OffDelay(tempTap) <> 1) AndAlso (m_EE.OffDelay(tempTap) <> 2) AndAlso (m_EE.OffDelay(tempTap) <> 3) AndAlso (m_EE.OffDelay(tempTap) <> 5) AndAlso (m_EE.OffDelay(tempTap) <> 6) AndAlso (m_EE.OffDelay(tempTap) <> 7) AndAlso (m_EE.OffDelay(tempTap) <> 8) AndAlso (m_EE.OffDelay(tempTap) <> 10) AndAlso (m_EE.OffDelay(tempTap) <> 11)) Then
                                'incompatible OffDelay
                                Call SetCellAsCombo(row, col, (DropList & "|???"))
                                tapsgrid(row, col) = "???"
                            Else
                                'compatible OffDelay
                                Call SetCellAsCombo(row, col, DropList)
                                If InStr("|" & DropList & "|", "|" & exist & "|") Then
                                    tapsgrid(row, col) = exist
                                Else
                                    tapsgrid(row, col) = "0"
                                End If
                            End If 'end if (DelayMultiple = 0) Then
                        ElseIf (row = GridRows.RotDir) Then
                            'Rotation Direction
                            Call SetCellStyleToLocked(row, col)
                            ' The rotation row mirrors cboRotDir for each enabled tap and is left
                            ' as it is while the combo is blank. Any text other than CCW shows CW.
                            If (cboRotDir.Text <> "") Then
                                If cboRotDir.Text = "CCW" Then
                                    tapsgrid(row, col) = "CCW"
                                Else
                                    tapsgrid(row, col) = "CW"
                                End If
                            End If
                        ElseIf (row = GridRows.OnSlew) Then
                            'OnSlew
                            Call SetCellStyleToLocked(row, col)
                            ' The slew rows copy the single On Slew and Off Slew text boxes, so
                            ' all enabled taps show the same slew times. WriteSlewsToEE later
                            ' reads them from these cells.
                            tapsgrid(row, col) = txtOnSlew.Text
                        ElseIf (row = GridRows.OffSlew) Then
                            'OffSlew
                            Call SetCellStyleToLocked(row, col)
                            tapsgrid(row, col) = txtOffSlew.Text
                        ElseIf (row = GridRows.Torque) And (rbSpecTq.Checked = False) Then  'Torque
                            ' Whichever of torque and percent is derived from the other is styled
                            ' as locked: torque in percent mode, and percent in torque mode.
                            Call SetCellStyleToLocked(row, col)
                        ElseIf (row = GridRows.PctFullOutput) And (rbSpecTq.Checked = True) Then 'Pct PowerOutput
                            Call SetCellStyleToLocked(row, col)
                        End If
                    Next

                ElseIf (EE.TapActive(tempTap, numtaps) = ECM_Objects.UserMemory.TapState.Inactive) Then
                    'if drop list, make sure to clear any existing value
                    For row = 1 To (tapsgrid.Rows.Count - 1)
                        ' Inactive taps lose all their grid values. The conversion loop below then
                        ' skips them because their cells are not numeric.
                        tapsgrid(row, col) = ""
                        Call SetCellStyleToLocked(row, col)
                    Next
                ElseIf (EE.TapActive(tempTap, numtaps) = ECM_Objects.UserMemory.TapState.Output12VDCCtlTap) Then
                    'if drop list, make sure to clear any existing value
                    For row = 1 To (tapsgrid.Rows.Count - 1)
                        ' The markers go into the tap 4 and tap 5 columns on every row, whichever
                        ' column reached this branch, but only the current column's cells are
                        ' styled as locked.
                        tapsgrid(row, GridCols.T4) = "Output"
                        tapsgrid(row, GridCols.T5) = "+12v"
                        Call SetCellStyleToLocked(row, col)
                    Next
                End If
            Next col

            'Allow the user to edit the taps columns (tap1 ...tap5) if it is enabled 
            For col = 1 To (tapsgrid.Cols.Count - 1)
                ' Editing is allowed for columns of enabled taps and taken away from inactive and
                ' 12 V output taps. A column in any other state keeps its previous setting.
                If (EE.TapActive(ECM_Objects.ECM_Model.GetEnumeration(Of ECM_Objects.UserMemory.Tap)(col.ToString, ""), numtaps) = ECM_Objects.UserMemory.TapState.Enabled) Then
                    tapsgrid.Cols(col).AllowEditing = True
                End If
            Next col
            'Make sure user cannot edit the tap1 ...tap5 columns if the tap 12Vout is active
            For col = 1 To (tapsgrid.Cols.Count - 1)
                Dim tempTap As ECM_Objects.UserMemory.Tap = ECM_Objects.ECM_Model.GetEnumeration(Of ECM_Objects.UserMemory.Tap)(col.ToString, "")
                If (EE.TapActive(tempTap, numtaps) = ECM_Objects.UserMemory.TapState.Inactive) Or (EE.TapActive(tempTap, numtaps) = ECM_Objects.UserMemory.TapState.Output12VDCCtlTap) Then
                    tapsgrid.Cols(col).AllowEditing = False
                End If
            Next col

            'End of grid logic.  enable all rows for editing
            For row = 1 To (tapsgrid.Rows.Count - 1)
                ' All data rows are opened first. Then the derived row and, with MaxOffDelay at 0,
                ' both delay rows are closed again, so the row and column flags together decide
                ' what can be typed.
                tapsgrid.Rows(row).AllowEditing = True
            Next row
            'make sure the generated values are not able to be overwritten
            If rbSpecTq.Checked Then
                tapsgrid.Rows(GridRows.PctFullOutput).AllowEditing = False
            Else
                tapsgrid.Rows(GridRows.Torque).AllowEditing = False
            End If
            'disable entry into the delay cells if the max off delay is 0
            If (DelayMultiple = 0) Then
                tapsgrid.Rows(GridRows.OnDelay).AllowEditing = False
                tapsgrid.Rows(GridRows.OffDelay).AllowEditing = False
            End If

            ' Recomputes the derived row for all five columns from cboHP's full-output torque. In
            ' torque mode, pct = torque / full × 100. In percent mode, torque = full × pct / 100.
            ' For example, with a full-output torque of 40, 10 oz-ft gives 25.00% and 25% gives
            ' 10.00 oz-ft.
            If IsNumeric(cboNumTaps.Text) Then
                For tapIdx = 1 To 5
                    Select Case cboHP.Text
                        Case "1"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_1
                        Case "3/4"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_0_75
                        Case "1/2"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_0_5
                        Case "1/3"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_0_33
                        Case Else
                            ThisHP = ECM_Objects.UserMemory.HP.NotSet
                    End Select

                    If rbSpecTq.Checked Then
                        ' The percent is skipped when the full-output torque is 0, which
                        ' ValidateEdit treats as horsepower not yet chosen. This keeps the
                        ' division from being by zero.
                        If (IsNumeric(tapsgrid(GridRows.Torque, tapIdx)) And (App.GetFullOutputTorque(ThisHP, EE.MotorProductType) <> 0)) Then
                            tapsgrid(GridRows.PctFullOutput, tapIdx) = Format((Convert.ToDouble(tapsgrid(GridRows.Torque, tapIdx)) / App.GetFullOutputTorque(ThisHP, EE.MotorProductType)) * 100, PCT_FORMAT)
                        End If
                    Else
                        If IsNumeric(tapsgrid(GridRows.PctFullOutput, tapIdx)) Then
                            tapsgrid(GridRows.Torque, tapIdx) = Format(App.GetFullOutputTorque(ThisHP, EE.MotorProductType) * (Convert.ToSingle(tapsgrid(GridRows.PctFullOutput, tapIdx)) / 100.0), TQ_FORMAT)
                        End If
                    End If
                Next
            End If

            tapsgrid.Refresh()
            ' The chart reads the torque or percent rows, so it must be rebuilt after the
            ' conversion above.
            UpdateChart()

        Catch myException As Exception
            ' Any failure in the redraw reaches the caller as a CustomerConfigException with the
            ' original as its inner exception.
            Throw (New ECM_Toolbox_Exception_Lib.CustomerConfigException("Customer Configuration Update User Interface Error", myException))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the horsepower list for the programmed voltage, where 460v drops 1/3, and reselects
    ''' EE.Horsepower. Clearing the items also clears the selection, so an unset horsepower, or one
    ''' missing from the list (IndexOf gives -1), leaves nothing selected.
    ''' </summary>
    Private Sub UpdateAvailableHPs()
        cboHP.Items.Clear()
        cboHP.Items.Add("1/3")
        cboHP.Items.Add("1/2")
        cboHP.Items.Add("3/4")
        cboHP.Items.Add("1")

        If cboPgmVolts.Text = "460v" Then
            cboHP.Items.Remove("1/3")
        End If

        Select Case EE.Horsepower
            Case ECM_Objects.UserMemory.HP.HP_1
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1")
            Case ECM_Objects.UserMemory.HP.HP_0_75
                cboHP.SelectedIndex = cboHP.Items.IndexOf("3/4")
            Case ECM_Objects.UserMemory.HP.HP_0_5
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/2")
            Case ECM_Objects.UserMemory.HP.HP_0_33
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/3")
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' MyList is the base of the combo cell styles. Each list gets its own copy of it, so every
    ''' delay cell keeps the list it was given.
    ''' </summary>
    Private Sub SetCellAsCombo(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        'creates a style for the given list the first time, based on MyList
        If Not tapsgrid.Styles.Contains("MyList" & list) Then tapsgrid.Styles.Add("MyList" & list, tapsgrid.Styles("MyList")).ComboList = list
        ' For example, DropList and DropList followed by "|???" give two separate styles. Giving
        ' one cell the "???" choice therefore leaves the lists of the other delay cells unchanged.
        Dim s As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("MyList" & list)
        'set the cell range
        Dim range As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        'set the range with the style
        range.Style = s
    End Sub

    ''' <summary>
    ''' Puts the cell back to the Normal style, which has no combo list, so a former delay combo
    ''' becomes a plain text cell.
    ''' </summary>
    Private Sub SetCellAsNotCombo(ByVal row As Integer, ByVal col As Integer)
        'creates a style
        Dim s As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("Normal")
        'set the cell range
        Dim range As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        'set the range with the style
        range.Style = s
    End Sub

    ''' <summary>
    ''' Changes only how the cell looks. Whether it can be edited comes from the row and column
    ''' AllowEditing flags.
    ''' </summary>
    Private Sub SetCellStyleToLocked(ByVal row As Integer, ByVal col As Integer)
        Dim range As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        range.Style = tapsgrid.Styles("Locked")
    End Sub

    Private Sub SetCellStyleToNormal(ByVal row As Integer, ByVal col As Integer)
        Dim range As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        range.Style = tapsgrid.Styles("Normal")
    End Sub

    ''' <summary>
    ''' Resets one tap's EE settings to neutral values: CCW rotation, zero demand, zero on and off
    ''' delays, and the slew rates stored under Tap.NotSet. tapnum must be a defined Tap value, or
    ''' ArgumentOutOfRangeException is thrown before anything is written.
    ''' </summary>
    Private Sub ClearEETapSpecificSettings(ByVal tapnum As Integer)
        If Not [Enum].IsDefined(GetType(ECM_Objects.UserMemory.Tap), tapnum) Then
            Throw New ArgumentOutOfRangeException("tapnum")
        End If

        Dim tap As ECM_Objects.UserMemory.Tap = ECM_Objects.ECM_Model.GetEnumeration(Of ECM_Objects.UserMemory.Tap)(tapnum.ToString(), "")

        EE.Rotation(tap) = ECM_Objects.UserMemory.Rotation_Direction.CCW
        EE.Demand(tap) = 0
        m_EE.OnDelay(tap) = 0
        m_EE.OffDelay(tap) = 0
        EE.SlewOff(tap) = EE.SlewOff(ECM_Objects.UserMemory.Tap.NotSet)
        EE.SlewOn(tap) = EE.SlewOn(ECM_Objects.UserMemory.Tap.NotSet)
    End Sub

#End Region

#Region "PrivateEventHandlers"
    ''' <summary>
    ''' Stores the mode as raw OpMode 1, 0 or 5, sets the report-speed combo to match, and shows the
    ''' demand chart only for Discrete Speeds. The redraw at the end then picks the matching layout.
    ''' </summary>
    Private Sub cboMode_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMode.SelectedValueChanged
        Select Case cboMode.Text
            Case "Discrete Speeds"
                EE.OpMode = 1
                cboReportSpeedOutput.Text = "No"
                ChartDemand.Visible = True
            Case "Variable Speed"
                EE.OpMode = 0
                cboReportSpeedOutput.Text = "Yes"
                ChartDemand.Visible = False
            Case Else 'No Run
                EE.OpMode = 5 'Not used in reality.
                cboReportSpeedOutput.Text = "No"
                ChartDemand.Visible = False
        End Select
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Yes maps to the LocalPower output and anything else to None. cboOutputType writes the same
    ''' EE field, so whichever handler runs last decides the value.
    ''' </summary>
    Private Sub cboReportSpeedOutput_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReportSpeedOutput.SelectedValueChanged
        If cboReportSpeedOutput.Text = "Yes" Then
            EE.OutputState = ECM_Objects.UserMemory.Output_Mode.LocalPower
        Else
            EE.OutputState = ECM_Objects.UserMemory.Output_Mode.None
        End If
    End Sub

    ''' <summary>
    ''' T4 Out, T5 12v maps to LocalPower and anything else to None. The redraw then updates the
    ''' grid captions and chart labels for taps 4 and 5.
    ''' </summary>
    Private Sub cboOutputType_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOutputType.SelectedValueChanged
        If cboOutputType.Text = "T4 Out, T5 12v" Then
            EE.OutputState = ECM_Objects.UserMemory.Output_Mode.LocalPower
        Else
            EE.OutputState = ECM_Objects.UserMemory.Output_Mode.None
        End If
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Order matters: the horsepower is stored, torques above the new full-output torque are
    ''' clamped in the grid, UpdateUserInterface recomputes the percentages from them, and
    ''' WriteTorquesToEE stores the resulting demands. For example, if the full-output torque drops
    ''' from 40 to 27, a 35 oz-ft tap is cut to 27, which is 100%.
    ''' </summary>
    Private Sub cboHP_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHP.SelectedValueChanged
        Dim currentNumTaps As Integer

        ' A non-numeric tap count leaves 0, which is passed to TapActive as it is.
        If IsNumeric(cboNumTaps.Text) Then
            currentNumTaps = Integer.Parse(cboNumTaps.Text)
        End If

        'The motor angular velocity is set in the ECM Configuration screen
        Select Case cboHP.Text
            Case "1/3"
                EE.Horsepower = ECM_Objects.UserMemory.HP.HP_0_33
            Case "1/2"
                EE.Horsepower = ECM_Objects.UserMemory.HP.HP_0_5
            Case "3/4"
                EE.Horsepower = ECM_Objects.UserMemory.HP.HP_0_75
            Case "1"
                EE.Horsepower = ECM_Objects.UserMemory.HP.HP_1

        End Select

        'If the torque preference is set to torque, at HP change, make sure the torques specified are not above the new HP's capacity.
        If (rbSpecTq.Checked = True) Then
            For tapnum As Integer = 1 To 5
                If (EE.TapActive(ECM_Objects.ECM_Model.GetEnumeration(Of ECM_Objects.UserMemory.Tap)(tapnum.ToString, ""), currentNumTaps) = ECM_Objects.UserMemory.TapState.Enabled) And (IsNumeric(tapsgrid(GridRows.Torque, tapnum))) Then
                    Select Case cboHP.Text
                        Case "1"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_1
                        Case "3/4"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_0_75
                        Case "1/2"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_0_5
                        Case "1/3"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_0_33
                        Case Else
                            ThisHP = ECM_Objects.UserMemory.HP.NotSet
                    End Select

                    If Convert.ToDouble(tapsgrid(GridRows.Torque, tapnum)) > App.GetFullOutputTorque(ThisHP, EE.MotorProductType) Then
                        ' The clamped value goes into the cell as a number, not as formatted text.
                        ' WriteTorquesToEE, run below in this same torque mode, rewrites it with
                        ' TQ_FORMAT.
                        tapsgrid(GridRows.Torque, tapnum) = App.GetFullOutputTorque(ThisHP, EE.MotorProductType)
                    End If
                End If

            Next tapnum
        End If

        UpdateUserInterface()

        'Write to ee from torque to ensure update
        If (rbSpecTq.Checked = True) Then
            WriteTorquesToEE()
        End If

    End Sub

    ''' <summary>
    ''' Only AC and DC are stored; any other text leaves ControlPowerSource unchanged. Outside
    ''' ReadFromEE the rotation handler runs again, so tap rotations are reapplied for the new
    ''' active-tap layout.
    ''' </summary>
    Private Sub cboInputType_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboInputType.SelectedValueChanged
        Select Case cboInputType.Text
            Case "AC"
                EE.ControlPowerSource = ECM_Objects.UserMemory.Ctl_Voltage.Pwr_24VAC
            Case "DC"
                EE.ControlPowerSource = ECM_Objects.UserMemory.Ctl_Voltage.Pwr_12VDC
        End Select
        UpdateUserInterface()
        If Not ReadingFromEE Then
            cboRotDir_SelectedValueChanged(cboRotDir, New System.EventArgs) ' Enforces Guaranteed Direction of Rotation
        End If
    End Sub

    Private Sub cboPgmVolts_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPgmVolts.SelectedValueChanged
        Dim oldHP As ECM_Objects.UserMemory.HP

        ' Choosing 460v while 1/3 HP is selected is refused before anything is written, and the
        ' combo goes back to the voltage stored in EE.
        If (cboPgmVolts.Text = "460v") _
          AndAlso cboHP.Text = "1/3" Then
            MessageBox.Show("The current program has a Horse Power value (1/3) which is not valid for the chosen Voltage (460v)." & vbCrLf & _
                            "Please select a valid HP value first, and then change the voltage.", "ECM Toolbox - Invalid HP and Voltage combination", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboPgmVolts.Text = EE.ProgramExpectedVoltage(True, "")
            Exit Sub
        End If

        ' Horsepower is saved before the voltage is stored and written back afterwards, so EE
        ' keeps the same horsepower whatever the voltage setter does to it.
        oldHP = EE.Horsepower
        EE.ProgramExpectedVoltage(True, "") = cboPgmVolts.Text
        ' A new GUID marks the memory as changed, but only when auto-update is allowed.
        If EE.GUIDAutoUpdateAllowed Then EE.GUID_ee = Guid.NewGuid
        EE.Horsepower = oldHP

        UpdateAvailableHPs()

        ' Outside ReadFromEE, every setting handler runs again in this order so that EE and the
        ' grid agree with the new voltage. During loading the controls are filled one at a time
        ' and this replay is skipped.
        If Not ReadingFromEE Then
            cboMode_SelectedValueChanged(sender, e)
            cboHP_SelectedValueChanged(sender, e)
            cboNumTaps_SelectedValueChanged(sender, e)
            cboRotDir_SelectedValueChanged(sender, e)
            cboInputType_SelectedValueChanged(sender, e)
            cboBraking_SelectedValueChanged(sender, e)
            cboReportSpeedOutput_SelectedValueChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' A blank combo is ignored. Yes, in any letter case, turns braking on; any other text turns it
    ''' off.
    ''' </summary>
    Private Sub cboBraking_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBraking.SelectedValueChanged
        If (cboBraking.Text = "") Then Exit Sub
        EE.BrakingOption = (cboBraking.Text.ToLower() = "yes")
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' The grid is rebuilt first so that taps which are no longer active are blanked and locked.
    ''' The writers then store slews, torques and delays from that grid, and blank cells become zero
    ''' or the default slew. Finally the rotation and max off delay handlers apply their values
    ''' again for the new set of taps.
    ''' </summary>
    Private Sub cboNumTaps_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNumTaps.SelectedValueChanged
        UpdateUserInterface()

        'Clear on delay,off delay, torque pcts, and Torques. (Lettuce be aware the user is doing his thang!)
        If Not ReadingFromEE Then
            WriteSlewsToEE()
            WriteTorquesToEE()
            WriteOnDelaysToEE()
            WriteOffDelaysToEE()
            cboRotDir_SelectedValueChanged(cboRotDir, New System.EventArgs) 'Enforce guarantee direction restrictions defined by UnGuaranteed Directions.
            txtMaxOffDelay_Validated(txtMaxOffDelay, New System.EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' In Discrete Speeds, enabled taps take the chosen direction and all other taps CCW. In
    ''' Variable Speed, all five taps take it. A blank or unknown direction counts as CCW. In No Run
    ''' nothing is written, but the grid is still redrawn.
    ''' </summary>
    Private Sub cboRotDir_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRotDir.SelectedValueChanged
        Dim tapnum As ECM_Objects.UserMemory.Tap

        Dim currentNumTaps As Integer
        If IsNumeric(cboNumTaps.Text) Then currentNumTaps = Integer.Parse(cboNumTaps.Text)
        Select Case cboMode.Text
            Case "Discrete Speeds"
                Dim defaultRotation As ECM_Objects.UserMemory.Rotation_Direction
                Select Case cboRotDir.Text
                    Case "CCW"
                        defaultRotation = ECM_Objects.UserMemory.Rotation_Direction.CCW
                    Case "CW"
                        defaultRotation = ECM_Objects.UserMemory.Rotation_Direction.CW
                    Case Else
                        defaultRotation = ECM_Objects.UserMemory.Rotation_Direction.CCW
                End Select
                For intCount As Integer = 1 To 5
                    Select Case intCount
                        Case 1
                            tapnum = ECM_Objects.UserMemory.Tap.T1
                        Case 2
                            tapnum = ECM_Objects.UserMemory.Tap.T2
                        Case 3
                            tapnum = ECM_Objects.UserMemory.Tap.T3
                        Case 4
                            tapnum = ECM_Objects.UserMemory.Tap.T4
                        Case 5
                            tapnum = ECM_Objects.UserMemory.Tap.T5
                    End Select

                    'Update the direction of rotation for all taps.
                    If (EE.TapActive(ECM_Objects.ECM_Model.GetEnumeration(Of ECM_Objects.UserMemory.Tap)(intCount.ToString, ""), currentNumTaps) = ECM_Objects.UserMemory.TapState.Enabled) Then
                        EE.Rotation(tapnum) = defaultRotation
                    Else
                        EE.Rotation(tapnum) = ECM_Objects.UserMemory.Rotation_Direction.CCW
                    End If
                Next intCount
            Case "Variable Speed"
                For intCount As Integer = 5 To 1 Step -1
                    Select Case cboRotDir.Text
                        Case "CCW"
                            EE.Rotation(ECM_Objects.ECM_Model.GetEnumeration(Of ECM_Objects.UserMemory.Tap)(intCount.ToString, "")) = ECM_Objects.UserMemory.Rotation_Direction.CCW
                        Case "CW"
                            EE.Rotation(ECM_Objects.ECM_Model.GetEnumeration(Of ECM_Objects.UserMemory.Tap)(intCount.ToString, "")) = ECM_Objects.UserMemory.Rotation_Direction.CW
                        Case Else
                            EE.Rotation(ECM_Objects.ECM_Model.GetEnumeration(Of ECM_Objects.UserMemory.Tap)(intCount.ToString, "")) = ECM_Objects.UserMemory.Rotation_Direction.CCW
                    End Select
                Next intCount
        End Select

        UpdateUserInterface()

    End Sub

    ''' <summary>
    ''' Only 400 RPM sets the flag; any other text clears it.
    ''' </summary>
    Private Sub cboLowSpdLim_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboLowSpdLim.SelectedIndexChanged
        Select Case cboLowSpdLim.Text
            Case "400 RPM"
                DirectCast(EE, ECM_Objects.UserMemory_MPT_28).LowSpeedLimitFlag = True
            Case Else
                DirectCast(EE, ECM_Objects.UserMemory_MPT_28).LowSpeedLimitFlag = False
        End Select

        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Switching between torque and percent input changes which row is locked and derived, and also
    ''' the chart's axis title and maximum.
    ''' </summary>
    Private Sub rbSpecTq_CheckedChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSpecTq.CheckedChanged
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Cancelling keeps focus in the box until the entry is a number from 0 to 1912.5 in steps of
    ''' 7.5, where 1912.5 is 255 steps. For example, 30 passes (4 steps), while 31 fails because 31
    ''' Mod 7.5 is 1.
    ''' </summary>
    Private Sub txtMaxOffDelay_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxOffDelay.Validating
        If IsNumeric(txtMaxOffDelay.Text) = False Then
            e.Cancel = True
            MsgBox("Entry for Max. Off Delay must be numeric.", 0, "Entry Error")
        Else
            If (Convert.ToSingle(txtMaxOffDelay.Text) < 0) Or (Convert.ToSingle(txtMaxOffDelay.Text) > 1912.5) Or (Convert.ToSingle(txtMaxOffDelay.Text) Mod 7.5 <> 0) Then
                e.Cancel = True
                MsgBox("Entry for Max. Off Delay must be a multiple of 7.5 seconds and cannot be greater than 1912.5.", 0, "Entry Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also called directly from the tap-count handler, so it must cope with text that never passed
    ''' Validating. A non-numeric text becomes "0.00", which locks both delay rows.
    ''' </summary>
    Private Sub txtMaxOffDelay_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaxOffDelay.Validated
        If IsNumeric(txtMaxOffDelay.Text) Then
            txtMaxOffDelay.Text = Format(Convert.ToSingle(txtMaxOffDelay.Text), "0.00")
        Else
            txtMaxOffDelay.Text = "0.00"
        End If

        ' Stores the delay as a count of 7.5-second steps, e.g. "30.00" becomes 4. Convert.ToInt16
        ' rounds to the nearest step (to the even one on a tie), so a value that is not a multiple
        ' is stored rounded.
        m_EE.MaxOffDelay = Convert.ToInt16(Convert.ToDouble(txtMaxOffDelay.Text) / 7.5)

        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Checks the editor text before the grid commits it. Only the Torque and PctFullOutput rows
    ''' are checked. Cancelling keeps the editor open with a message, and accepted values are
    ''' rewritten with two decimals and flagged for AfterEdit.
    ''' </summary>
    Private Sub tapsgrid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles tapsgrid.ValidateEdit
        Dim MyString As String = tapsgrid.Editor.Text
        Dim ctr As Single
        Dim col As Integer
        Dim row As Integer
        Dim Torque As Single

        row = e.Row
        col = e.Col
        'Do not VALIDATE on row and column selection zero
        If (row < 0) Or (row > 7) Or (col < 0) Or (col > 5) Then
            e.Cancel = False
            Exit Sub
        End If

        'There are only entries validated for columns, when row is 5 or 6
        Select Case row
            Case GridRows.Torque
                If (IsNumeric(MyString) = False) Then
                    MsgBox("Torque must be numeric.", 0, "Input Error")
                    e.Cancel = True
                    Exit Sub
                End If
                Select Case cboHP.Text
                    Case "1"
                        ThisHP = ECM_Objects.UserMemory.HP.HP_1
                    Case "3/4"
                        ThisHP = ECM_Objects.UserMemory.HP.HP_0_75
                    Case "1/2"
                        ThisHP = ECM_Objects.UserMemory.HP.HP_0_5
                    Case "1/3"
                        ThisHP = ECM_Objects.UserMemory.HP.HP_0_33
                    Case Else
                        ThisHP = ECM_Objects.UserMemory.HP.NotSet
                End Select

                Torque = Convert.ToSingle(MyString)
                'Validate that the HP has been checked when entering Torque...
                If ((App.GetFullOutputTorque(ThisHP, EE.MotorProductType) = 0) And (Torque <> 0)) Then
                    MsgBox("Horsepower has not yet been specified.  " & vbCr & vbLf & _
                           "Use zero for this torque value, specify a valid horsepower," & vbCr & vbLf & _
                           "then return to this cell to specify the true desired torque.", 0, "Input Error")
                    e.Cancel = True
                    Exit Sub
                    'end of horsepower validation
                End If
                ' For example, with a full-output torque of 40, the values 0 and 40 are accepted
                ' while -1 and 40.01 are rejected.
                If ((Torque < 0) Or (Torque > (App.GetFullOutputTorque(ThisHP, EE.MotorProductType)))) Then
                    MsgBox("Torque must be between 0 and " & CStr(App.GetFullOutputTorque(ThisHP, EE.MotorProductType)) & ".", 0, "Input Error")
                    e.Cancel = True
                    Exit Sub
                End If
                ' The reformatted text is what the grid commits, so the cell holds "12.50" rather
                ' than "12.5".
                tapsgrid.Editor.Text = Format(Convert.ToSingle(MyString), TQ_FORMAT)
                TorqueUpdated = True
            Case GridRows.PctFullOutput
                If (IsNumeric(MyString) = False) Then
                    MsgBox("Percent of full output must be numeric.", 0, "Input Error")
                    e.Cancel = True
                    Exit Sub
                End If
                ctr = Convert.ToSingle(MyString)
                If ((ctr < 0) Or (ctr > 100)) Then
                    MsgBox("Percent of full output must be between 0 and 100.", 0, "Input Error")
                    e.Cancel = True
                    Exit Sub
                End If
                tapsgrid.Editor.Text = Format(Convert.ToSingle(MyString), PCT_FORMAT)
                TorqueUpdated = True
        End Select
    End Sub

    ''' <summary>
    ''' Moving focus between cboHP and cboRotDir makes the control that loses focus raise Validating
    ''' and Validated, which commits an entry still being typed, such as in txtMaxOffDelay. The
    ''' target alternates so focus always changes.
    ''' </summary>
    Public Sub ForceValidation()
        'This is a tricky one... wiht validation events.. say disabled items caught in tabindex, and readonly grids.. so this simple (ugly) little hack was put in place
        If ActiveControl Is cboHP Then
            ActiveControl = cboRotDir
        Else
            ActiveControl = cboHP
        End If
    End Sub

    ''' <summary>
    ''' The redraw runs first so the derived torque or percent cell reflects the edit. Demands are
    ''' written only after a torque or percent edit, but both delay rows are written after any edit.
    ''' </summary>
    Private Sub tapsgrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit
        UpdateUserInterface()
        If (TorqueUpdated = True) Then
            WriteTorquesToEE()
            TorqueUpdated = False
        End If
        WriteOnDelaysToEE()
        WriteOffDelaysToEE()
    End Sub

    ''' <summary>
    ''' Turns each grid On Delay in seconds into a code from 0 to 15 stored in EE. It first computes
    ''' factor = seconds × 4 / 0.1 / MaxOffDelay and then picks the code from the thresholds. For
    ''' example, 13 s with MaxOffDelay 8 (60 s) gives 65, which is above 63, so code 11. A blank
    ''' cell or "???" stores 0.
    ''' </summary>
    Private Sub WriteOnDelaysToEE()
        Dim tapnum As ECM_Objects.UserMemory.Tap
        Dim TapCount As Int16

        For TapCount = 1 To 5
            Select Case TapCount
                Case 1
                    tapnum = ECM_Objects.UserMemory.Tap.T1
                Case 2
                    tapnum = ECM_Objects.UserMemory.Tap.T2
                Case 3
                    tapnum = ECM_Objects.UserMemory.Tap.T3
                Case 4
                    tapnum = ECM_Objects.UserMemory.Tap.T4
                Case 5
                    tapnum = ECM_Objects.UserMemory.Tap.T5
            End Select
            If IsNumeric(DirectCast(Me.tapsgrid(GridRows.OnDelay, TapCount), String)) = True Then
                ' CInt rounds the cell to a whole number first, while WriteOffDelaysToEE keeps any
                ' fraction.
                Dim OnDelay As Double = ((CInt(Me.tapsgrid(GridRows.OnDelay, TapCount)) * 4) / 0.1) / m_EE.MaxOffDelay

                If (OnDelay > 193) Then
                    Me.m_EE.OnDelay(tapnum) = 15
                ElseIf (OnDelay > 145) Then
                    Me.m_EE.OnDelay(tapnum) = 14
                ElseIf (OnDelay > 110) Then
                    Me.m_EE.OnDelay(tapnum) = 13
                ElseIf (OnDelay > 83) Then
                    Me.m_EE.OnDelay(tapnum) = 12
                ElseIf (OnDelay > 63) Then
                    Me.m_EE.OnDelay(tapnum) = 11
                ElseIf (OnDelay > 47) Then
                    Me.m_EE.OnDelay(tapnum) = 10
                ElseIf (OnDelay > 41) Then
                    Me.m_EE.OnDelay(tapnum) = 9
                ElseIf (OnDelay > 31) Then
                    Me.m_EE.OnDelay(tapnum) = 8
                ElseIf (OnDelay > 21) Then
                    Me.m_EE.OnDelay(tapnum) = 7
                ElseIf (OnDelay > 15) Then
                    Me.m_EE.OnDelay(tapnum) = 6
                ElseIf (OnDelay > 12) Then
                    Me.m_EE.OnDelay(tapnum) = 5
                ElseIf (OnDelay > 10) Then
                    Me.m_EE.OnDelay(tapnum) = 4
                ElseIf (OnDelay > 8) Then
                    Me.m_EE.OnDelay(tapnum) = 3
                ElseIf (OnDelay > 5) Then
                    Me.m_EE.OnDelay(tapnum) = 2
                ElseIf (OnDelay > 0) Then
                    Me.m_EE.OnDelay(tapnum) = 1
                Else
                    Me.m_EE.OnDelay(tapnum) = 0
                End If
            Else
                Me.m_EE.OnDelay(tapnum) = 0
            End If
        Next TapCount
    End Sub

    ''' <summary>
    ''' Same conversion and thresholds as WriteOnDelaysToEE, using the Off Delay row, for all five
    ''' taps whether enabled or not.
    ''' </summary>
    Private Sub WriteOffDelaysToEE()
        Dim tapnum As ECM_Objects.UserMemory.Tap
        Dim TapCount As Int16
        '      Timer_Value = ( Delay_Factor ) x ( MOD ( BL_EE ) ) x ( .1 Sec )  -- BL_EE = MaxOffDelay
        'So, Delay_factor = (Timer_Value/.1 Sec)/(MOD( BL_EE))
        For TapCount = 1 To 5
            Select Case TapCount
                Case 1
                    tapnum = ECM_Objects.UserMemory.Tap.T1
                Case 2
                    tapnum = ECM_Objects.UserMemory.Tap.T2
                Case 3
                    tapnum = ECM_Objects.UserMemory.Tap.T3
                Case 4
                    tapnum = ECM_Objects.UserMemory.Tap.T4
                Case 5
                    tapnum = ECM_Objects.UserMemory.Tap.T5
            End Select
            If IsNumeric(DirectCast(Me.tapsgrid(GridRows.OffDelay, TapCount), String)) = True Then

                ' For example, 45 s with MaxOffDelay 8 gives 45 × 4 / 0.1 / 8 = 225, which is
                ' above 193, so code 15. 13 s with MaxOffDelay 16 gives 32.5, so code 8.
                Dim OffDelay As Double = Convert.ToDouble(Me.tapsgrid(GridRows.OffDelay, TapCount)) * 4 / 0.1 / m_EE.MaxOffDelay

                If (OffDelay > 193) Then
                    Me.m_EE.OffDelay(tapnum) = 15
                ElseIf (OffDelay > 145) Then
                    Me.m_EE.OffDelay(tapnum) = 14
                ElseIf (OffDelay > 110) Then
                    Me.m_EE.OffDelay(tapnum) = 13
                ElseIf (OffDelay > 83) Then
                    Me.m_EE.OffDelay(tapnum) = 12
                ElseIf (OffDelay > 63) Then
                    Me.m_EE.OffDelay(tapnum) = 11
                ElseIf (OffDelay > 47) Then
                    Me.m_EE.OffDelay(tapnum) = 10
                ElseIf (OffDelay > 41) Then
                    Me.m_EE.OffDelay(tapnum) = 9
                ElseIf (OffDelay > 31) Then
                    Me.m_EE.OffDelay(tapnum) = 8
                ElseIf (OffDelay > 21) Then
                    Me.m_EE.OffDelay(tapnum) = 7
                ElseIf (OffDelay > 15) Then
                    Me.m_EE.OffDelay(tapnum) = 6
                ElseIf (OffDelay > 12) Then
                    Me.m_EE.OffDelay(tapnum) = 5
                ElseIf (OffDelay > 10) Then
                    Me.m_EE.OffDelay(tapnum) = 4
                ElseIf (OffDelay > 8) Then
                    Me.m_EE.OffDelay(tapnum) = 3
                ElseIf (OffDelay > 5) Then
                    Me.m_EE.OffDelay(tapnum) = 2
                ElseIf (OffDelay > 0) Then
                    Me.m_EE.OffDelay(tapnum) = 1
                Else
                    Me.m_EE.OffDelay(tapnum) = 0
                End If
            Else
                Me.m_EE.OffDelay(tapnum) = 0
            End If
        Next TapCount
    End Sub

    ''' <summary>
    ''' For each enabled tap, reads the On and Off Slew cells and stores the nearest listed rate; a
    ''' blank cell counts as 0 and so gives SR_3_8. Taps that are not enabled get SR_3_8 for both.
    ''' Nothing is written while ReadingFromEE is set.
    ''' </summary>
    Private Sub WriteSlewsToEE()
        Dim TapCount As Integer
        Dim SlewRate As ECM_Objects.UserMemory.Slew_Rate
        Dim SlewTime As Single
        Dim tapnum As ECM_Objects.UserMemory.Tap
        Dim currentNumTaps As Integer

        If IsNumeric(cboNumTaps.Text) Then currentNumTaps = Convert.ToInt32(cboNumTaps.Text)

        If Not ReadingFromEE Then
            For TapCount = 1 To 5
                Select Case TapCount
                    Case 1
                        tapnum = ECM_Objects.UserMemory.Tap.T1
                    Case 2
                        tapnum = ECM_Objects.UserMemory.Tap.T2
                    Case 3
                        tapnum = ECM_Objects.UserMemory.Tap.T3
                    Case 4
                        tapnum = ECM_Objects.UserMemory.Tap.T4
                    Case 5
                        tapnum = ECM_Objects.UserMemory.Tap.T5
                End Select
                'Only write if the tap is enabled
                If EE.TapActive(ECM_Objects.ECM_Model.GetEnumeration(Of ECM_Objects.UserMemory.Tap)(TapCount.ToString, ""), currentNumTaps) = ECM_Objects.UserMemory.TapState.Enabled Then
                    'Onslew -- Determine Slew  rate from ms time
                    If (IsNumeric(tapsgrid(GridRows.OnSlew, TapCount))) Then
                        SlewTime = Convert.ToSingle(tapsgrid(GridRows.OnSlew, TapCount))
                    Else
                        SlewTime = 0
                    End If
                    ' The grid times are turned into a listed rate here, so EE always receives one
                    ' of GetSlewRate's sixteen values.
                    SlewRate = GetSlewRate(SlewTime)
                    EE.SlewOn(tapnum) = SlewRate

                    'OffSlew -- Determine Slew  rate from ms time
                    If (IsNumeric(tapsgrid(GridRows.OffSlew, TapCount))) Then
                        SlewTime = Convert.ToSingle(tapsgrid(GridRows.OffSlew, TapCount))
                    Else
                        SlewTime = 0
                    End If
                    SlewRate = GetSlewRate(SlewTime)
                    EE.SlewOff(tapnum) = SlewRate
                Else
                    EE.SlewOn(tapnum) = ECM_Objects.UserMemory.Slew_Rate.SR_3_8
                    EE.SlewOff(tapnum) = ECM_Objects.UserMemory.Slew_Rate.SR_3_8
                End If
            Next TapCount
        End If
    End Sub

    ''' <summary>
    ''' Picks the listed slew rate whose time is nearest. Each bound lies about halfway between two
    ''' neighbouring times from GetSlewTime, e.g. 3.8 and 13.0 give 8.4. So 10 returns SR_13_0, 200
    ''' returns SR_191_7, and any negative time returns SR_3_8.
    ''' </summary>
    Private Function GetSlewRate(ByVal SlewTime As Single) As ECM_Objects.UserMemory.Slew_Rate
        Select Case SlewTime
            Case Is < 8.4!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_3_8
            Case Is < 19.5!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_13_0
            Case Is < 30.7!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_25_9
            Case Is < 40.5!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_35_5
            Case Is < 49.4!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_45_6
            Case Is < 56.5!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_53_2
            Case Is < 64.2!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_59_9
            Case Is < 74.2!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_68_5
            Case Is < 83.5!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_79_9
            Case Is < 91.5!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_87_1
            Case Is < 101.2!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_95_8
            Case Is < 113.2!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_106_5
            Case Is < 128.4!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_119_8
            Case Is < 148.3!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_136_9
            Case Is < 175.7!
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_159_7
            Case Else
                GetSlewRate = ECM_Objects.UserMemory.Slew_Rate.SR_191_7
        End Select
    End Function

    ''' <summary>
    ''' Reverse of GetSlewRate for the sixteen listed rates. Any other rate value throws
    ''' InvalidEnumArgumentException, which ReadFromEE wraps in CustomerConfigException.
    ''' </summary>
    Private Function GetSlewTime(ByVal SlewRate As ECM_Objects.UserMemory.Slew_Rate) As Single
        Select Case SlewRate
            Case ECM_Objects.UserMemory.Slew_Rate.SR_3_8
                GetSlewTime = 3.8
            Case ECM_Objects.UserMemory.Slew_Rate.SR_13_0
                GetSlewTime = 13.0
            Case ECM_Objects.UserMemory.Slew_Rate.SR_25_9
                GetSlewTime = 25.9
            Case ECM_Objects.UserMemory.Slew_Rate.SR_35_5
                GetSlewTime = 35.5
            Case ECM_Objects.UserMemory.Slew_Rate.SR_45_6
                GetSlewTime = 45.6
            Case ECM_Objects.UserMemory.Slew_Rate.SR_53_2
                GetSlewTime = 53.2
            Case ECM_Objects.UserMemory.Slew_Rate.SR_59_9
                GetSlewTime = 59.9
            Case ECM_Objects.UserMemory.Slew_Rate.SR_68_5
                GetSlewTime = 68.5
            Case ECM_Objects.UserMemory.Slew_Rate.SR_79_9
                GetSlewTime = 79.9
            Case ECM_Objects.UserMemory.Slew_Rate.SR_87_1
                GetSlewTime = 87.1
            Case ECM_Objects.UserMemory.Slew_Rate.SR_95_8
                GetSlewTime = 95.8
            Case ECM_Objects.UserMemory.Slew_Rate.SR_106_5
                GetSlewTime = 106.5
            Case ECM_Objects.UserMemory.Slew_Rate.SR_119_8
                GetSlewTime = 119.8
            Case ECM_Objects.UserMemory.Slew_Rate.SR_136_9
                GetSlewTime = 136.9
            Case ECM_Objects.UserMemory.Slew_Rate.SR_159_7
                GetSlewTime = 159.7
            Case ECM_Objects.UserMemory.Slew_Rate.SR_191_7
                GetSlewTime = 191.7
            Case Else
                Throw New System.ComponentModel.InvalidEnumArgumentException()
        End Select
    End Function

    ''' <summary>
    ''' Fills every slew cell and both text boxes with the shortest time (shown as 3.80) and stores
    ''' it through WriteSlewsToEE, which writes nothing while ReadingFromEE is set.
    ''' </summary>
    Private Sub SetDefaultSlews()
        Dim TapCount As Integer
        For TapCount = 1 To 5
            tapsgrid(GridRows.OnSlew, TapCount) = GetSlewTime(ECM_Objects.UserMemory.Slew_Rate.SR_3_8)
            txtOnSlew.Text = Format(GetSlewTime(ECM_Objects.UserMemory.Slew_Rate.SR_3_8), "0.00")
            tapsgrid(GridRows.OffSlew, TapCount) = GetSlewTime(ECM_Objects.UserMemory.Slew_Rate.SR_3_8)
            txtOffSlew.Text = Format(GetSlewTime(ECM_Objects.UserMemory.Slew_Rate.SR_3_8), "0.00")
        Next TapCount
        WriteSlewsToEE()
    End Sub

    ''' <summary>
    ''' Stores each enabled tap's Demand as percent × 255 / 100, rounded. It then rewrites both grid
    ''' cells from the stored value, so they show what EE really holds. For example, 50% gives
    ''' 127.5, which rounds to 128 and reads back as 50.20%. Taps that are not enabled, or have a
    ''' blank torque cell, get Demand 0.
    ''' </summary>
    Private Sub WriteTorquesToEE()
        Dim TapCount As Integer
        'Percentage of power output is stored in slater format to the user's memory
        Dim tapnum As ECM_Objects.UserMemory.Tap
        Dim Percent As Single
        Dim currentNumTaps As Integer
        If IsNumeric(cboNumTaps.Text) Then currentNumTaps = Convert.ToInt32(cboNumTaps.Text)

        If Not ReadingFromEE Then
            For TapCount = 1 To 5
                Select Case TapCount
                    Case 1
                        tapnum = ECM_Objects.UserMemory.Tap.T1
                    Case 2
                        tapnum = ECM_Objects.UserMemory.Tap.T2
                    Case 3
                        tapnum = ECM_Objects.UserMemory.Tap.T3
                    Case 4
                        tapnum = ECM_Objects.UserMemory.Tap.T4
                    Case 5
                        tapnum = ECM_Objects.UserMemory.Tap.T5
                End Select
                'Only write torque to EE if the tap is enabled
                If EE.TapActive(ECM_Objects.ECM_Model.GetEnumeration(Of ECM_Objects.UserMemory.Tap)(TapCount.ToString, ""), currentNumTaps) = ECM_Objects.UserMemory.TapState.Enabled Then
                    ' The test is on the torque cell but the value comes from the percent cell, so
                    ' UpdateUserInterface must have filled both rows before this runs.
                    If (IsNumeric(tapsgrid(GridRows.Torque, TapCount))) Then
                        Percent = Convert.ToSingle(tapsgrid(GridRows.PctFullOutput, TapCount))
                        '% To slater-bucket conversions
                        EE.Demand(tapnum) = Convert.ToInt16((Percent / 100) * 255)
                        'Recalculates necessary  values into others (Updates OZft and Pct to be accurate to the bits scale factors (254 vs 255)
                        Select Case cboHP.Text
                            Case "1"
                                ThisHP = ECM_Objects.UserMemory.HP.HP_1
                            Case "3/4"
                                ThisHP = ECM_Objects.UserMemory.HP.HP_0_75
                            Case "1/2"
                                ThisHP = ECM_Objects.UserMemory.HP.HP_0_5
                            Case "1/3"
                                ThisHP = ECM_Objects.UserMemory.HP.HP_0_33
                            Case Else
                                ThisHP = ECM_Objects.UserMemory.HP.NotSet
                        End Select
                        ' Torque is recomputed from the stored demand. With a full-output torque
                        ' of 40, a typed 20 (50%) therefore comes back as 20.08.
                        tapsgrid(GridRows.Torque, TapCount) = Format(EE.Demand(tapnum) / 255.0 * App.GetFullOutputTorque(ThisHP, EE.MotorProductType), TQ_FORMAT)
                        tapsgrid(GridRows.PctFullOutput, TapCount) = Format((EE.Demand(tapnum) / 255.0) * 100.0, PCT_FORMAT)
                    Else
                        EE.Demand(tapnum) = Convert.ToInt16(0)
                    End If
                Else
                    EE.Demand(tapnum) = Convert.ToInt16(0) 'Wipe out Old Torque values... Hopefully to a value of zero....
                End If
            Next TapCount
        End If
    End Sub

    ''' <summary>
    ''' The Y axis ends at ThisHP's full-output torque in torque mode, or at 100 in percent mode.
    ''' All series are removed so that UpdateChart can bind fresh ones each time.
    ''' </summary>
    Private Sub ConfigureChart()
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
                .YAxisTitle = "% of Full Output (%)"
            End If

            .ToolTip.Enabled = True 'Tooltip format points v.s. rows
        End With

        With ChartDemand.ChartArea
            If rbSpecTq.Checked Then
                .AxisY.Max = Me.App.GetFullOutputTorque(ThisHP, EE.MotorProductType)
            Else
                .AxisY.Max = 100
            End If
            .AxisY.Min = 0
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.UnitMajor = 10.0
            .AxisY.UnitMinor = 5.0

            .AxisY2.Visible = False

            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.UnitMajor = 0.5
            .AxisX.UnitMinor = 0
        End With

        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()

        ChartDemand.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Builds a table with a Demand label column and one column per tap, then one row per tap that
    ''' has a value only in its own column, and binds one bar series per column. On DC input the
    ''' third column and row stand for taps 4 or 5 and read grid column 4. Because four or five taps
    ''' force AC input in the redraw, DC charts have at most three tap columns.
    ''' </summary>
    Private Sub UpdateChart()
        Dim tbl As DataTable = New DataTable("DemandsSpecified")
        Dim tap As Integer
        Dim col As Integer
        ' vals has numtaps + 1 slots: slot 0 is the row label and slot n is tap n's value. For
        ' example, with three taps the row for tap 2 is label, "", value, "".
        Dim vals(numtaps) As Object

        ConfigureChart()
        tbl.Columns.Add("Demand", System.Type.GetType("System.String"))

        ' Column names must match the names that BindSeries uses below, including "Tap 4 or 5" for
        ' the third column on DC input.
        For tap = 1 To numtaps
            If (tap <> 3) Then
                tbl.Columns.Add("Tap " & tap, System.Type.GetType("System.String"))
            Else
                If (cboInputType.Text <> "DC") Then
                    tbl.Columns.Add("Tap " & tap, System.Type.GetType("System.String"))
                Else
                    tbl.Columns.Add("Tap 4 or 5", System.Type.GetType("System.String"))
                End If
            End If
        Next

        If rbSpecTq.Checked Then
            For tap = 1 To numtaps
                For col = 0 To (vals.Length - 1)
                    vals(col) = ""
                Next

                If cboInputType.Text <> "DC" Then
                    vals(0) = "Tap " & tap
                    If tap = 1 Then
                        vals(tap) = Me.tapsgrid(GridRows.Torque, 1)
                    ElseIf tap = 2 Then
                        vals(tap) = Me.tapsgrid(GridRows.Torque, 2)
                    ElseIf tap = 3 Then
                        vals(tap) = Me.tapsgrid(GridRows.Torque, 3)
                    ElseIf tap = 4 Then
                        vals(tap) = Me.tapsgrid(GridRows.Torque, 4)
                    ElseIf tap = 5 Then
                        vals(tap) = Me.tapsgrid(GridRows.Torque, 5)
                    End If
                Else
                    If tap = 1 Then
                        vals(tap) = Me.tapsgrid(GridRows.Torque, 1)
                        vals(0) = "Tap 1"
                    ElseIf tap = 2 Then
                        vals(tap) = Me.tapsgrid(GridRows.Torque, 2)
                        vals(0) = "Tap 2 or 3"
                    ElseIf tap = 3 Then
                        ' On DC input the third row shows grid column 4, the shared tap 4 or 5
                        ' column, and not column 3, whose caption is blank.
                        vals(tap) = Me.tapsgrid(GridRows.Torque, 4)
                        If (cboOutputType.Text <> "T4 Out, T5 12v") Then
                            vals(0) = "Tap 4 or 5"
                        Else
                            vals(0) = "Tap 4"
                        End If
                    End If
                End If
                tbl.Rows.Add(vals)
            Next
        Else
            For tap = 1 To numtaps
                For col = 0 To (vals.Length - 1)
                    vals(col) = ""
                Next

                If cboInputType.Text <> "DC" Then
                    vals(0) = "Tap " & tap
                    If tap = 1 Then
                        vals(tap) = Me.tapsgrid(GridRows.PctFullOutput, 1)
                    ElseIf tap = 2 Then
                        vals(tap) = Me.tapsgrid(GridRows.PctFullOutput, 2)
                    ElseIf tap = 3 Then
                        vals(tap) = Me.tapsgrid(GridRows.PctFullOutput, 3)
                    ElseIf tap = 4 Then
                        vals(tap) = Me.tapsgrid(GridRows.PctFullOutput, 4)
                    ElseIf tap = 5 Then
                        vals(tap) = Me.tapsgrid(GridRows.PctFullOutput, 5)
                    End If
                Else
                    If tap = 1 Then
                        vals(tap) = Me.tapsgrid(GridRows.PctFullOutput, 1)
                        vals(0) = "Tap 1"
                    ElseIf tap = 2 Then
                        vals(tap) = Me.tapsgrid(GridRows.PctFullOutput, 2)
                        vals(0) = "Tap 2 or 3"
                    ElseIf tap = 3 Then
                        vals(tap) = Me.tapsgrid(GridRows.PctFullOutput, 4)
                        If (cboOutputType.Text <> "T4 Out, T5 12v") Then
                            vals(0) = "Tap 4 or 5"
                        Else
                            vals(0) = "Tap 4"
                        End If
                    End If
                End If
                tbl.Rows.Add(vals)
            Next
        End If

        Dim demandView As DataView = tbl.DefaultView
        ChartDemand.BindSeries(0, demandView, "Tap 1", "Demand", Drawing.Color.DodgerBlue, 0)

        If numtaps >= 2 Then
            ' The number of series follows numtaps. The third series binds to whichever name the
            ' third column was given above.
            ChartDemand.BindSeries(1, demandView, "Tap 2", Drawing.Color.DarkViolet)
        End If
        If numtaps >= 3 Then
            If cboInputType.Text <> "DC" Then
                ChartDemand.BindSeries(2, demandView, "Tap 3", Drawing.Color.DarkGoldenrod)
            Else
                ChartDemand.BindSeries(2, demandView, "Tap 4 or 5", Drawing.Color.DarkGoldenrod)
            End If
        End If
        If numtaps >= 4 Then
            ChartDemand.BindSeries(3, demandView, "Tap 4", Drawing.Color.DarkCyan)
        End If
        If numtaps = 5 Then
            ChartDemand.BindSeries(4, demandView, "Tap 5", Drawing.Color.DarkOliveGreen)
        End If

    End Sub

    'Reads from Non-Volatile Memory and Updates the User Interface
    Protected Overrides Sub ReadFromEE()
        ' Loads every control and grid cell from EE without writing back. The order matters:
        ' cboHP.Text is set before the demand loop, which converts Demand into torque through the
        ' horsepower shown in cboHP.
        Dim TapCount As Integer
        Dim SlewTime As Single
        Dim DemandString As String
        Dim Demand As Double
        Dim tapnum As ECM_Objects.UserMemory.Tap
        Dim i As Integer
        Const LOCAL_POWER As Boolean = True

        Try
            ' ReadingFromEE stops the change handlers from writing slews, torques, delays and
            ' rotation back into EE. Without it, setting each combo's text below would do those
            ' writes while the values are only half loaded. Both flags are reset at the end of
            ' the Try block, or in the Catch block when loading fails.
            EE.GUIDAutoUpdateAllowed = False
            EnableUIUpdates = False
            ReadingFromEE = True
            ' Variable Speed is offered only when App exists and its licence check allows it.
            cboMode.Items.Clear()
            cboMode.Items.Add("No Run")
            cboMode.Items.Add("Discrete Speeds")

            'Only add run mode if enabled
            If (Not (App Is Nothing) AndAlso App.AllowProgramVSpd_MPT_28() = True) Then
                cboMode.Items.Add("Variable Speed")
            End If

            ' The mode is chosen from EE.OpMode: Variable_Speed selects Discrete Speeds, PWM_Eff
            ' selects Variable Speed, and anything else selects No Run. If the wanted entry was
            ' not added, IndexOf gives -1 and nothing is selected.
            lblMode.Visible = True
            cboMode.Visible = True
            If cboMode.Items.Count = 1 Then
                cboMode.SelectedIndex = 0 'No Run
                lblMode.Visible = False
                cboMode.Visible = False
            ElseIf EE.OpMode = ECM_Objects.UserMemory.OperatingMode.Variable_Speed Then
                cboMode.SelectedIndex = cboMode.Items.IndexOf("Discrete Speeds")
            ElseIf EE.OpMode = ECM_Objects.UserMemory.OperatingMode.PWM_Eff Then
                cboMode.SelectedIndex = cboMode.Items.IndexOf("Variable Speed")
            Else
                cboMode.SelectedIndex = cboMode.Items.IndexOf("No Run")
            End If

            ' Selects the tap-count entry whose text equals EE.Taps. If none matches, the loop
            ' ends with i equal to the item count and the selection becomes -1 (none).
            For i = 0 To cboNumTaps.Items.Count - 1
                If cboNumTaps.Items.Item(i).ToString.Equals(EE.Taps.ToString) Then Exit For
            Next i
            If i > cboNumTaps.Items.Count - 1 Then i = -1
            cboNumTaps.SelectedIndex = i

            ' Same search for the programmed voltage entry.
            For i = 0 To cboPgmVolts.Items.Count - 1
                If cboPgmVolts.Items.Item(i).ToString.Equals(EE.ProgramExpectedVoltage(LOCAL_POWER, "")) Then Exit For
            Next i
            If i > cboPgmVolts.Items.Count - 1 Then i = -1
            cboPgmVolts.SelectedIndex = i

            ' A horsepower outside the four known values leaves cboHP's text as it was.
            Select Case EE.Horsepower
                Case ECM_Objects.UserMemory.HP.HP_1
                    cboHP.Text = "1"
                Case ECM_Objects.UserMemory.HP.HP_0_75
                    cboHP.Text = "3/4"
                Case ECM_Objects.UserMemory.HP.HP_0_5
                    cboHP.Text = "1/2"
                Case ECM_Objects.UserMemory.HP.HP_0_33
                    cboHP.Text = "1/3"
                Case Else
            End Select

            ' Raw rotation 0 shows CW and 1 shows CCW. The combo follows tap 1 only; any other
            ' value leaves it unchanged.
            Select Case EE.Rotation(ECM_Objects.UserMemory.Tap.T1)
                Case 0
                    cboRotDir.Text = "CW"
                Case 1
                    cboRotDir.Text = "CCW"
            End Select

            ' Power source, output mode and braking each set their combo only for the values
            ' listed, so any other stored value keeps the combo's previous text.
            Select Case EE.ControlPowerSource
                Case ECM_Objects.UserMemory.Ctl_Voltage.Pwr_24VAC
                    cboInputType.Text = "AC"
                Case ECM_Objects.UserMemory.Ctl_Voltage.Pwr_12VDC
                    cboInputType.Text = "DC"
            End Select

            Select Case EE.OutputState
                Case ECM_Objects.UserMemory.Output_Mode.LocalPower
                    cboOutputType.Text = "T4 Out, T5 12v"
                Case ECM_Objects.UserMemory.Output_Mode.None
                    cboOutputType.Text = "None"
            End Select

            Select Case EE.BrakingOption
                Case True
                    cboBraking.Text = "Yes"
                Case False
                    cboBraking.Text = "No"
            End Select

            'Update Max. Off Delay
            txtMaxOffDelay.Text = Format(m_EE.MaxOffDelay * 7.5, "0.00")

            ' The slew text boxes take the first column's times. GetSlewTime throws for an unknown
            ' rate, which ends the load through the Catch block.
            For TapCount = 1 To 5
                Select Case TapCount
                    Case 1
                        tapnum = ECM_Objects.UserMemory.Tap.T1
                    Case 2
                        tapnum = ECM_Objects.UserMemory.Tap.T1
                    Case 3
                        tapnum = ECM_Objects.UserMemory.Tap.T1
                    Case 4
                        tapnum = ECM_Objects.UserMemory.Tap.T1
                    Case 5
                        tapnum = ECM_Objects.UserMemory.Tap.T1
                End Select
                'On Slew
                SlewTime = GetSlewTime(EE.SlewOn(tapnum))
                tapsgrid(GridRows.OnSlew, TapCount) = Format(SlewTime, "0.00")
                If (TapCount = 1) Then txtOnSlew.Text = Format(SlewTime, "0.00")
                'Off Slew
                SlewTime = GetSlewTime(EE.SlewOff(tapnum))
                tapsgrid(GridRows.OffSlew, TapCount) = Format(SlewTime, "0.00")
                If (TapCount = 1) Then txtOffSlew.Text = Format(SlewTime, "0.00")
            Next TapCount

            ' Delay cells get display values from RptOnDelay and RptOffDelay. The later redraw
            ' keeps a value only when it is a whole entry of the delay list, and otherwise shows
            ' "0" or "???".
            For TapCount = 1 To 5
                Select Case TapCount
                    Case 1
                        tapnum = ECM_Objects.UserMemory.Tap.T1
                    Case 2
                        tapnum = ECM_Objects.UserMemory.Tap.T2
                    Case 3
                        tapnum = ECM_Objects.UserMemory.Tap.T3
                    Case 4
                        tapnum = ECM_Objects.UserMemory.Tap.T4
                    Case 5
                        tapnum = ECM_Objects.UserMemory.Tap.T5
                End Select
                'On Delay
                tapsgrid(GridRows.OnDelay, TapCount) = m_EE.RptOnDelay(tapnum)
                'OffDelay
                tapsgrid(GridRows.OffDelay, TapCount) = m_EE.RptOffDelay(tapnum)
            Next TapCount

            ' A Demand of 0 shows blank torque and percent cells; otherwise the fraction Demand /
            ' 255 gives both. For example, Demand 128 gives 0.50196…, shown as 50.20% and, with a
            ' full-output torque of 40, as 20.08 oz-ft.
            For TapCount = 1 To 5
                Select Case TapCount
                    Case 1
                        tapnum = ECM_Objects.UserMemory.Tap.T1
                    Case 2
                        tapnum = ECM_Objects.UserMemory.Tap.T2
                    Case 3
                        tapnum = ECM_Objects.UserMemory.Tap.T3
                    Case 4
                        tapnum = ECM_Objects.UserMemory.Tap.T4
                    Case 5
                        tapnum = ECM_Objects.UserMemory.Tap.T5
                End Select
                If Convert.ToSingle(EE.Demand(tapnum)) <> 0 Then
                    Demand = EE.Demand(tapnum) / 255
                    DemandString = (Demand).ToString()

                    'Torque
                    Select Case cboHP.Text
                        Case "1"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_1
                        Case "3/4"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_0_75
                        Case "1/2"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_0_5
                        Case "1/3"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_0_33
                        Case Else
                            ThisHP = ECM_Objects.UserMemory.HP.NotSet
                    End Select
                    tapsgrid(GridRows.Torque, TapCount) = Format(Convert.ToSingle(DemandString) * App.GetFullOutputTorque(ThisHP, EE.MotorProductType), TQ_FORMAT)
                    tapsgrid(GridRows.PctFullOutput, TapCount) = Format(Convert.ToDouble(DemandString) * 100.0, PCT_FORMAT)
                Else
                    tapsgrid(GridRows.Torque, TapCount) = ""
                    tapsgrid(GridRows.PctFullOutput, TapCount) = ""
                End If
            Next TapCount

            'Rotation direction (T1 ...T5)
            If (EE.Rotation(ECM_Objects.UserMemory.Tap.T1) = ECM_Objects.UserMemory.Rotation_Direction.CCW) Then
                ' Each rotation cell is filled from its own tap in EE. A value that is neither CCW
                ' nor CW leaves the cell as it was.
                Me.tapsgrid(GridRows.RotDir, 1) = "CCW"
            ElseIf (EE.Rotation(ECM_Objects.UserMemory.Tap.T1) = ECM_Objects.UserMemory.Rotation_Direction.CW) Then
                Me.tapsgrid(GridRows.RotDir, 1) = "CW"
            End If
            If (EE.Rotation(ECM_Objects.UserMemory.Tap.T2) = ECM_Objects.UserMemory.Rotation_Direction.CCW) Then
                Me.tapsgrid(GridRows.RotDir, 2) = "CCW"
            ElseIf (EE.Rotation(ECM_Objects.UserMemory.Tap.T2) = ECM_Objects.UserMemory.Rotation_Direction.CW) Then
                Me.tapsgrid(GridRows.RotDir, 2) = "CW"
            End If
            If (EE.Rotation(ECM_Objects.UserMemory.Tap.T3) = ECM_Objects.UserMemory.Rotation_Direction.CCW) Then
                Me.tapsgrid(GridRows.RotDir, 3) = "CCW"
            ElseIf (EE.Rotation(ECM_Objects.UserMemory.Tap.T3) = ECM_Objects.UserMemory.Rotation_Direction.CW) Then
                Me.tapsgrid(GridRows.RotDir, 3) = "CW"
            End If
            If (EE.Rotation(ECM_Objects.UserMemory.Tap.T4) = ECM_Objects.UserMemory.Rotation_Direction.CCW) Then
                Me.tapsgrid(GridRows.RotDir, 4) = "CCW"
            ElseIf (EE.Rotation(ECM_Objects.UserMemory.Tap.T4) = ECM_Objects.UserMemory.Rotation_Direction.CW) Then
                Me.tapsgrid(GridRows.RotDir, 4) = "CW"
            End If
            If (EE.Rotation(ECM_Objects.UserMemory.Tap.T5) = ECM_Objects.UserMemory.Rotation_Direction.CCW) Then
                Me.tapsgrid(GridRows.RotDir, 5) = "CCW"
            ElseIf (EE.Rotation(ECM_Objects.UserMemory.Tap.T5) = ECM_Objects.UserMemory.Rotation_Direction.CW) Then
                Me.tapsgrid(GridRows.RotDir, 5) = "CW"
            End If

            If DirectCast(EE, ECM_Objects.UserMemory_MPT_28).LowSpeedLimitFlag Then
                Me.cboLowSpdLim.Text = "400 RPM"
            Else
                Me.cboLowSpdLim.Text = "600 RPM"
            End If


            ' The flags are restored here on success and in the Catch block before rethrowing.
            ' GUIDAutoUpdateAllowed is set to True in both places, not to the value it had before
            ' loading.
            EnableUIUpdates = True
            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = True
        Catch myException As Exception
            EnableUIUpdates = True
            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = True
            Throw (New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", myException))
        End Try

    End Sub

    ''' <summary>
    ''' Each focus handler shows the focused control's tooltip text in the help box.
    ''' </summary>
    Private Sub cboMode_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMode.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboMode)
    End Sub
    Private Sub cboHP_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHP.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboHP)
    End Sub

    Private Sub cboNumTaps_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNumTaps.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboNumTaps)
    End Sub
    Private Sub cboRotDir_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRotDir.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboRotDir)
    End Sub

    Private Sub cboInputType_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboInputType.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboInputType)
    End Sub
    Private Sub cboOutputType_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOutputType.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboOutputType)
    End Sub
    Private Sub txtOnSlew_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOnSlew.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(txtOnSlew)
    End Sub

    Private Sub txtOffSlew_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOffSlew.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(txtOffSlew)
    End Sub
    Private Sub txtMaxOffDelay_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaxOffDelay.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(txtMaxOffDelay)
    End Sub

    Private Sub cboPgmVolts_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPgmVolts.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboPgmVolts)
    End Sub

    Private Sub cboBraking_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBraking.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboBraking)
    End Sub

    ''' <summary>
    ''' Shows help text for the row of the newly selected cell. Only the top row of the new range is
    ''' used.
    ''' </summary>
    Private Sub tapsgrid_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles tapsgrid.AfterRowColChange
        Dim newRange As C1.Win.C1FlexGrid.CellRange = e.NewRange 'we only use the Top row for now since we cant select multiple cells.
        Select Case newRange.TopRow
            Case GridRows.OffDelay
                txtHelp.Text = "Off delay is the time that the motor will continue running at the specified torque after receiving an off command."
            Case GridRows.OffSlew
                txtHelp.Text = "Off slew is the time the motor takes to ramp down from full torque."
            Case GridRows.OnSlew
                txtHelp.Text = "On slew is the time the motor takes to ramp up to full torque."
            Case GridRows.PctFullOutput
                ' These torque figures are fixed text and are not read from GetFullOutputTorque.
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
    ''' When the grid gets focus with no current cell, the first visible data row from On Slew down
    ''' and the Tap 1 column become current. The help handler is then called directly with the
    ''' chosen cell. If no data row is visible, the loop ends with s equal to Footer.
    ''' </summary>
    Private Sub tapsgrid_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tapsgrid.GotFocus
        ' if nothing selected (ie coming from tabbing), select on the top visible row
        Dim s As Integer ' start (temp var)
        ' GetCellRange(-1, -1) serves as the empty previous range in the event built below.
        Dim oldRange As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(-1, -1)

        Dim newRange As C1.Win.C1FlexGrid.CellRange
        If tapsgrid.Row = -1 Or tapsgrid.Col = -1 Then
            ' find the first visible row
            For s = GridRows.OnSlew To GridRows.Footer - 1
                If tapsgrid.Rows(s).Visible Then Exit For
            Next
            tapsgrid.Row = s
            tapsgrid.Col = GridCols.T1
            newRange = tapsgrid.GetCellRange(s, GridCols.T1)
        Else
            newRange = tapsgrid.GetCellRange(tapsgrid.Row, tapsgrid.Col)
        End If

        tapsgrid_AfterRowColChange(tapsgrid, New C1.Win.C1FlexGrid.RangeEventArgs(oldRange, newRange))
    End Sub

#End Region

    ''' <summary>
    ''' Write-only overrides that put the motor caption and picture supplied by the caller into this
    ''' screen's label and picture box.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            lblMotorType.Text = value
        End Set
    End Property

    Public Overrides WriteOnly Property MotorTypeImage() As Image
        Set(ByVal value As Image)
            PictureBox1.Image = value
        End Set
    End Property
End Class
