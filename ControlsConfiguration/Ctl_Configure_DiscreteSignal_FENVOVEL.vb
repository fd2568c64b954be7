' A user control edits up to three taps in a grid (a demand, its percent of full output, and a
' rotation direction) and charts the percents, keeping the grid in step with a UserMemoryFENVOVEL
' object. When EE is assigned, ReadFromEE copies the stored values into the grid.
' UpdateUserInterface then sets styles and editability and fills in whichever demand row is
' derived, and UpdateChart redraws the bars. When a cell is edited, ValidateEdit checks and clamps
' the input and raises a flag. AfterEdit then refreshes the grid and, based on those flags, writes
' demands or rotations back to EE. The methods share the fields numtaps, SpecDemand and
' ReadingFromEE.
Imports ECM_Toolbox_Exception_Lib
Imports ECM_Objects

Public Class Ctl_Configure_DiscreteSignal_FENVOVEL

    ''' <summary>
    ''' Initialize creates a placeholder here, and the EE setter only replaces it with a non-Nothing
    ''' value, so code that reads EE has an object from construction on.
    ''' </summary>
    Private WithEvents m_EE As UserMemoryFENVOVEL
    ''' <summary>
    ''' The "0" format rounds to a whole number, so displayed percents and demands never show
    ''' decimals.
    ''' </summary>
    Private Const PCT_FORMAT As String = "0"
    Private Const VAL_FORMAT As String = "0"
    ''' <summary>
    ''' These bounds feed ValidateSpeed, ValidateTorque and ValidatePower; their messages give the
    ''' units as RPM, oz-in and Watts.
    ''' </summary>
    Const MinSpeed As Short = 1000
    Const MaxSpeed As Short = 8500
    Const MinTorque As Short = 0
    Const MaxTorque As Short = 30
    Const MinPower As Short = 0
    Const MaxPower As Short = 135
    ''' <summary>
    ''' This is True while ReadFromEE runs; both Write methods skip their work while it is set.
    ''' </summary>
    Private ReadingFromEE As Boolean = False
    Dim EnableUIUpdates As Boolean
    ''' <summary>
    ''' ValidateEdit sets these flags and AfterEdit consumes and clears them, so at most one write
    ''' pass runs per edit.
    ''' </summary>
    Dim DemandUpdated As Boolean = False
    Dim RotDirUpdated As Boolean = False
    ''' <summary>
    ''' This is read from the combo only when its text is numeric; otherwise the last value is kept.
    ''' It drives TapActive and the number of chart rows.
    ''' </summary>
    Dim numtaps As Short = 1
    ''' <summary>
    ''' Initialize runs SetUIDefaults, which sets this flag, so the EE setter does not add the grid
    ''' styles a second time.
    ''' </summary>
    Dim UIInitialized As Boolean = False
    Dim InitMMap As Boolean = True

    ''' <summary>
    ''' When True, the user types the Demand row and the percent row is derived from it; when False,
    ''' the percent row is typed and Demand is derived.
    ''' </summary>
    Dim SpecDemand As Boolean = True
    ''' <summary>
    ''' Enum values double as grid row indexes: Hdr 0, Demand 1, DemandPct 2, RotDir 3.
    ''' </summary>
    Private Enum GridRows
        Hdr
        Demand
        DemandPct
        RotDir
        Footer
    End Enum

    ''' <summary>
    ''' T0 to T2 are grid columns 1 to 3; the code everywhere uses column minus one as the tap
    ''' index.
    ''' </summary>
    Private Enum GridCols
        Hdr
        T0
        T1
        T2
        Footer
    End Enum

    ''' <summary>
    ''' InitializeComponent must run first because Initialize, through SetUIDefaults, uses tapsgrid
    ''' and cboNumTaps.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Initialize()
    End Sub

    Public Property EE() As UserMemoryFENVOVEL
        Get
            EE = m_EE
        End Get
        Set(ByVal Value As UserMemoryFENVOVEL)
            'Me user control tolerates anulable types.
            If Value IsNot Nothing Then
                ' Assigning Nothing is ignored and the previous object stays bound.
                m_EE = Value
                If Not UIInitialized Then
                    SetUIDefaults()
                End If
                ' Each assignment reloads the grid and chart from the new object.
                ReadFromEE()
            End If
        End Set
    End Property

    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal value As Boolean)
            ' ReadFromEE also clears this after loading.
            InitMMap = value
        End Set
    End Property

    Public Property SpecifyDemand() As Boolean
        Get
            Return SpecDemand
        End Get
        Set(ByVal value As Boolean)
            SpecDemand = value
            ' Re-running the refresh flips which demand row is locked and recomputes the derived
            ' row at once.
            UpdateUserInterface()
        End Set
    End Property

    ''' <summary>
    ''' Only the grid-wide editing switch is turned off; UpdateUserInterface changes row and column
    ''' settings but never this one.
    ''' </summary>
    Public Sub DisableInteraction()
        cboNumTaps.Enabled = False
        tapsgrid.AllowEditing = False
    End Sub

    Private Sub Ctl_Configure_DiscreteSignal_FENVOVEL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cboNumTaps_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNumTaps.SelectedIndexChanged
        ' UpdateUserInterface re-reads numtaps from the combo text, so changing the tap count
        ' re-styles the columns and the chart.
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Clamps to MinSpeed..MaxSpeed and warns, e.g. 900 becomes 1000 and 9000 becomes 8500; values
    ''' inside the range come back unchanged.
    ''' </summary>
    Private Function ValidateSpeed(ByVal ValueToValidate As Integer) As Integer
        If ValueToValidate < MinSpeed Then
            ValueToValidate = CDbl(MinSpeed)
            MsgBox("Speed must be at least " + Format(MinSpeed, VAL_FORMAT) + " RPM.", vbOKOnly, "Input Error")
        End If

        If ValueToValidate > MaxSpeed Then
            ValueToValidate = CDbl(MaxSpeed)
            MsgBox("Speed cannot be greater than" + Format(MaxSpeed, VAL_FORMAT) + " RPM.", vbOKOnly, "Input Error")
        End If
        Return ValueToValidate
    End Function

    ''' <summary>
    ''' Same clamping for torque, e.g. 40 becomes 30 with a warning.
    ''' </summary>
    Private Function ValidateTorque(ByVal ValueToValidate As Integer) As Integer
        If ValueToValidate < MinTorque Then
            ValueToValidate = CDbl(MinTorque)
            MsgBox("Torque must be at least " + Format(MinTorque, VAL_FORMAT) + " oz-in.", vbOKOnly, "Input Error")
        End If

        If ValueToValidate > MaxTorque Then
            ValueToValidate = CDbl(MaxTorque)
            MsgBox("Torque cannot be greater than" + Format(MaxTorque, VAL_FORMAT) + " oz-in.", vbOKOnly, "Input Error")
        End If
        Return ValueToValidate
    End Function

    ''' <summary>
    ''' Same clamping for power, e.g. -5 becomes 0 and 200 becomes 135.
    ''' </summary>
    Private Function ValidatePower(ByVal ValueToValidate As Integer) As Integer
        If ValueToValidate < MinPower Then
            ValueToValidate = CDbl(MinPower)

            MsgBox("Power must be at least " + Format(MinPower, VAL_FORMAT) + " Watts.", vbOKOnly, "Input Error")
        End If

        If ValueToValidate > MaxPower Then
            ValueToValidate = CDbl(MaxPower)
            MsgBox("Power cannot be greater than" + Format(MaxPower, VAL_FORMAT) + " Watts.", vbOKOnly, "Input Error")
        End If
        Return ValueToValidate
    End Function

    Private Function ValidatePercent(ByVal ValueToValidate As Short) As Boolean
        ' The result is computed before the clamping below, so the caller gets only a pass or
        ' fail; the clamped local value is discarded. For example, 120 shows a message and returns
        ' False.
        Dim InRange As Boolean = ValueToValidate >= 0 AndAlso ValueToValidate <= 100
        If ValueToValidate < 0 Then
            ValueToValidate = 0
            MsgBox("Power must be at least 0 %.", vbOKOnly, "Input Error")
        End If


        If ValueToValidate > 100 Then
            ValueToValidate = 100
            MsgBox("Power cannot be greater than" + Format(100, VAL_FORMAT) + " %.", vbOKOnly, "Input Error")
        End If

        Return InRange
    End Function


    ''' <summary>
    ''' Checks each typed value before the grid accepts it. Demand is parsed, clamped to the current
    ''' regulation mode's range and written back to the editor, and a flag is set for AfterEdit.
    ''' </summary>
    Private Sub tapsgrid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles tapsgrid.ValidateEdit

        'Update notes:
        'Improved parsing of user input
        Dim str As String
        Dim row As Integer
        Dim col As Integer
        Dim DemandValidated As Boolean
        Dim DemandValue As Integer
        'Demand must be validated based on the regulation mode.

        str = tapsgrid.Editor.Text
        row = e.Row 'Row being edited
        col = e.Col 'Column being edited

        ' Cells outside rows 0 to 3 or columns 0 to 3 are accepted without any check.
        If row < 0 Or row > 3 Or col < 0 Or col > 3 Then
            e.Cancel = False
            Exit Sub
        End If

        Select Case col
            Case GridCols.T0

            Case GridCols.T1

            Case GridCols.T2

        End Select
        'Current code assumes user is entering information into a column with an
        'Active tap...this code does not verify this 'fact'.
        Select Case row 'Validate based on what row is selected
            Case GridRows.Demand   'Demand row
                If Not IsNumeric(str) Then
                    MsgBox("Demand must be numeric.", vbOKOnly, "Input Error")
                    e.Cancel = True
                    Exit Sub
                End If
                ' If RegMode matches none of the three cases, DemandValidated stays False and the
                ' edit is cancelled.
                Select Case EE.RegMode
                    Case UserMemoryFENVOVEL.RegulationMode.Power
                        'Display power...
                        DemandValue = ValidatePower(Convert.ToInt32(Convert.ToDouble(str)))
                        DemandValidated = True
                    Case UserMemoryFENVOVEL.RegulationMode.Speed
                        DemandValue = ValidateSpeed(Convert.ToInt32(Convert.ToDouble(str)))
                        DemandValidated = True
                    Case UserMemoryFENVOVEL.RegulationMode.Torque
                        DemandValue = ValidateTorque(Convert.ToInt32(Convert.ToDouble(str)))
                        DemandValidated = True
                End Select
                If Not DemandValidated Then
                    e.Cancel = True
                Else
                    ' Writing the clamped value back to the editor makes the grid store it instead
                    ' of the raw text.
                    tapsgrid.Editor.Text = Format(DemandValue, VAL_FORMAT)
                    DemandUpdated = True
                End If

            Case GridRows.DemandPct    'Demand Percentage Row
                If Not IsNumeric(str) Then
                    MsgBox("Demand must be numeric.", vbOKOnly, "Input Error")
                    e.Cancel = True
                    Exit Sub
                End If
                ' Text outside the Int16 range makes Convert.ToInt16 throw here, before
                ' ValidatePercent runs.
                If Not (ValidatePercent(Convert.ToInt16(Convert.ToDouble(str)))) Then
                    e.Cancel = True
                Else
                    tapsgrid.Editor.Text = Format(Convert.ToInt16(Convert.ToDouble(str)), PCT_FORMAT)
                    DemandUpdated = True
                End If
            Case GridRows.RotDir
                ' The rotation cell is a CCW/CW combo, so no text check is done; only the write
                ' flag is set.
                RotDirUpdated = True
        End Select
    End Sub

    ''' <summary>
    ''' The refresh runs before the writes. In percent mode it converts the typed percent into the
    ''' Demand row, and WriteDemandsToEE reads only that row.
    ''' </summary>
    Private Sub tapsgrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit
        'Update notes: Values should push to EE, and scaling should propogate throughout 
        'the rest of the grid.
        'The code does not need to raed the values from the EE.

        UpdateUserInterface()

        If DemandUpdated Then
            WriteDemandsToEE()
            DemandUpdated = False
        End If
        If RotDirUpdated Then
            WriteRotationDirectionToEE()
            RotDirUpdated = False
        End If

    End Sub


    ''' <summary>
    ''' The named style is shared, so setting its ComboList changes the list for every cell that
    ''' uses "MyList"; the last list set applies to all of them.
    ''' </summary>
    Private Sub SetCellAsCombo(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        Dim stl As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("MyList")
        stl.ComboList = list
        Dim rg As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        rg.Style = stl

    End Sub
    ''' <summary>
    ''' Used for the rotation row; like MyList, every cell using "MyList2" shares one list.
    ''' </summary>
    Private Sub SetCellAsCombo2(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        Dim stl As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("MyList2")
        stl.ComboList = list
        Dim rg As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        rg.Style = stl
    End Sub
    Private Sub SetCellAsNotCombo(ByVal row As Integer, ByVal col As Integer)
        Dim stl As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("Normal")
        Dim rg As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        rg.Style = stl
    End Sub
    ''' <summary>
    ''' "Locked" is a copy of Normal with a LightSteelBlue background, created in SetUIDefaults.
    ''' </summary>
    Private Sub SetCellStyleToLocked(ByVal row As Integer, ByVal col As Integer)
        Dim rg As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        rg.Style = tapsgrid.Styles("Locked")

    End Sub
    Private Sub SetCellStyleToNormal(ByVal row As Integer, ByVal col As Integer)
        Dim rg As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        rg.Style = tapsgrid.Styles("Normal")

    End Sub

    ''' <summary>
    ''' Registers the custom styles and sets EE's speed range to Low before any conversion. It also
    ''' seeds the tap count from EE and then runs the first refresh.
    ''' </summary>
    Private Sub SetUIDefaults()
        EnableUIUpdates = False

        tapsgrid.Styles.Add("Locked", tapsgrid.Styles("Normal")).BackColor = Color.LightSteelBlue
        tapsgrid.Styles.Add("MyList")
        tapsgrid.Styles.Add("MyList2")

        EnableUIUpdates = True
        EE.SpeedRange = UserMemoryFENVOVEL.Speed_Range.Low
        ' EE.Taps is converted implicitly to text for the combo.
        cboNumTaps.Text = EE.Taps
        UIInitialized = True
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Rejects tap numbers that are not defined in the Tap enum. Otherwise it resets that tap's
    ''' demand to 0 and its rotation to counterclockwise.
    ''' </summary>
    Private Sub ClearEETapSpecificSettings(ByVal tapnum As Integer)
        With EE
            If Not System.Enum.IsDefined(GetType(UserMemoryFENVOVEL.Tap), tapnum) Then
                Throw New ArgumentOutOfRangeException("thistap")
            End If
            Dim thistap As UserMemoryFENVOVEL.Tap = tapnum
            .Demand(thistap) = 0
            .Rotation(tapnum) = UserMemoryFENVOVEL.Rotation_Direction.Counterclockwise
        End With

    End Sub

    ''' <summary>
    ''' Rebuilds labels, cell styles and editability, and fills in the derived demand row. The code
    ''' treats columns whose TapActive result is Inactive as the editable ones, and blanks and locks
    ''' those reported Active. Any exception is wrapped in CustomerConfigException with the original
    ''' as inner exception.
    ''' </summary>
    Private Sub UpdateUserInterface()
        Dim col As Integer
        Dim row As Integer

        Dim demand As Integer

        Dim demandPct As Single
        Try
            'The UI here can not tolerate Nulls in Tap configuration properties
            'unless the taps are not actived.

            tapsgrid.Cols(GridCols.Hdr).AllowEditing = False
            tapsgrid.Cols(GridCols.Hdr).Width = 150
            tapsgrid.Rows(GridRows.Hdr).AllowEditing = False
            tapsgrid(GridRows.Hdr, GridCols.Hdr) = "Parameters"

            tapsgrid.Cols(GridCols.T0).Visible = True 'Taps headers are always visible
            tapsgrid.Cols(GridCols.T1).Visible = True 'Taps headers are always visible
            tapsgrid.Cols(GridCols.T2).Visible = True 'Taps headers are always visible

            'Adjust the demand label to reflect the current regulation mode of the ECM
            Select Case EE.RegMode
                Case UserMemoryFENVOVEL.RegulationMode.Power
                    tapsgrid(GridRows.Demand, GridCols.Hdr) = "Power (Watts)"
                Case UserMemoryFENVOVEL.RegulationMode.Speed
                    tapsgrid(GridRows.Demand, GridCols.Hdr) = "Speed (RPM)"
                Case UserMemoryFENVOVEL.RegulationMode.Torque
                    tapsgrid(GridRows.Demand, GridCols.Hdr) = "Torque (oz-in)"
            End Select
            tapsgrid(GridRows.DemandPct, GridCols.Hdr) = "% of Full Output (%)"
            tapsgrid.Rows(GridRows.DemandPct).AllowEditing = False

            tapsgrid(GridRows.RotDir, GridCols.Hdr) = "Rot. Dir."

            'First configure rotation and clear out parameters
            'if taps are shutOFF...set to their defaults.
            If IsNumeric(cboNumTaps.Text) Then
                ' If the combo text is not numeric, the previous numtaps stays in use.
                numtaps = cboNumTaps.Text
            End If

            ' This clearing writes to EE on every refresh, including refreshes started from
            ' ReadFromEE; ReadingFromEE guards only the two Write methods.
            If Not IsNothing(EE) Then
                'iterate through the columns
                For col = GridCols.T0 To GridCols.T2 'Visible columns
                    If tapsgrid.Cols(col).Visible Then
                        If EE.TapActive(col - 1, numtaps) = UserMemoryFENVOVEL.TapState.Active Then
                            ClearEETapSpecificSettings(col - 1)
                        End If
                    End If
                Next
            End If

            'Now set up the grid
            For col = GridCols.T0 To tapsgrid.Cols.Count - 1
                If tapsgrid.Cols(col).Visible Then
                    If EE.TapActive(col - 1, numtaps) = UserMemoryFENVOVEL.TapState.Inactive Then
                        'Set the cells as editable,
                        'visible and pull values from the EE.
                        For row = 1 To tapsgrid.Rows.Count - 1
                            SetCellStyleToNormal(row, col)
                            If row = GridRows.RotDir Then
                                'this row should be a combo box
                                Dim list As String = "CCW|CW"
                                ' Existing text is kept after the style changes, and an empty cell
                                ' defaults to "CCW".
                                Dim data As String = tapsgrid(row, col)
                                SetCellAsCombo2(row, col, list)
                                If data <> "" Then
                                    tapsgrid(row, col) = data
                                Else
                                    tapsgrid(row, col) = "CCW"
                                End If


                            ElseIf row = GridRows.Demand And Not SpecDemand Then
                                ' Whichever demand row is derived gets the Locked look: Demand
                                ' when percent is typed, and percent when Demand is typed.
                                SetCellStyleToLocked(row, col)
                            ElseIf row = GridRows.DemandPct And SpecDemand Then
                                SetCellStyleToLocked(row, col)
                            End If
                        Next

                    ElseIf EE.TapActive(col - 1, numtaps) = UserMemoryFENVOVEL.TapState.Active Then
                        'Set values as non editable, values become "inactive"
                        For row = 1 To tapsgrid.Rows.Count - 1
                            ' Columns reported Active lose their values so they cannot be charted
                            ' or written.
                            tapsgrid(row, col) = ""
                            SetCellStyleToLocked(row, col)
                        Next
                    End If 'Tap is active/inactive

                End If
            Next 'For col = 1

            ' Columns are switched on or off here; rows are set below, and the derived row is
            ' switched off again afterward.
            For col = GridCols.T0 To tapsgrid.Cols.Count - 1
                If tapsgrid.Cols(col).Visible Then
                    If EE.TapActive(col - 1, numtaps) = UserMemoryFENVOVEL.TapState.Inactive Then
                        tapsgrid.Cols(col).AllowEditing = True
                    End If
                End If
            Next

            For col = GridCols.T0 To tapsgrid.Cols.Count - 1
                If Not tapsgrid.Cols(col).Visible Then
                    tapsgrid.Cols(col).AllowEditing = False
                ElseIf EE.TapActive(col - 1, numtaps) = UserMemoryFENVOVEL.TapState.Active Then
                    tapsgrid.Cols(col).AllowEditing = False
                End If
            Next
            For row = 1 To tapsgrid.Rows.Count - 1
                tapsgrid.Rows(row).AllowEditing = True
            Next
            ' After every row is enabled, only the derived row is locked.
            If SpecDemand Then

                tapsgrid.Rows(GridRows.DemandPct).AllowEditing = False
            Else
                tapsgrid.Rows(GridRows.Demand).AllowEditing = False
            End If
            ' Converts between the two demand rows for each editable column. For example, in
            ' Demand mode a value that EE turns into byte 128 gives 128/255*100 = 50.2, shown as
            ' "50". In percent mode, 50 gives 127.5, which rounds to 128 before EE converts it to
            ' units.
            For col = GridCols.T0 To tapsgrid.Cols.Count - 1
                Dim tap As Integer
                If tapsgrid.Cols(col).Visible AndAlso EE.TapActive(col - 1, numtaps) = UserMemoryFENVOVEL.TapState.Inactive Then
                    tap = col - 1
                    If SpecDemand Then
                        If IsNumeric(tapsgrid(GridRows.Demand, col)) Then
                            ' Convert.ToInt32 parses the cell's text, such as "1500".
                            demand = Convert.ToInt32(tapsgrid(GridRows.Demand, col))
                            Select Case EE.RegMode
                                Case UserMemoryFENVOVEL.RegulationMode.Power
                                    demand = EE.PowerInByte(demand)
                                Case UserMemoryFENVOVEL.RegulationMode.Speed
                                    demand = EE.SpeedInByte(demand)
                                Case UserMemoryFENVOVEL.RegulationMode.Torque
                                    demand = EE.TorqueInByte(demand)
                            End Select
                            demandPct = ValueAsPct(demand)
                            tapsgrid(GridRows.DemandPct, col) = Format(demandPct, PCT_FORMAT)
                        Else
                            ' A non-numeric source cell blanks both demand rows so no stale
                            ' derived value remains.
                            tapsgrid(GridRows.Demand, col) = ""
                            tapsgrid(GridRows.DemandPct, col) = ""
                        End If
                    Else
                        If IsNumeric(tapsgrid(GridRows.DemandPct, col)) Then
                            demandPct = Convert.ToInt16(tapsgrid(GridRows.DemandPct, col))
                            demand = ValueFromPct(demandPct)
                            Select Case EE.RegMode
                                Case UserMemoryFENVOVEL.RegulationMode.Power
                                    demand = EE.DemandInPowerUnits(demand)
                                Case UserMemoryFENVOVEL.RegulationMode.Speed
                                    demand = EE.SpeedInRPM(demand)
                                Case UserMemoryFENVOVEL.RegulationMode.Torque
                                    demand = EE.DemandInTorqueUnits(demand)
                            End Select
                            tapsgrid(GridRows.Demand, col) = Format(demand, VAL_FORMAT)
                        Else
                            tapsgrid(GridRows.Demand, col) = ""
                            tapsgrid(GridRows.DemandPct, col) = ""
                        End If
                    End If
                Else
                    tapsgrid(GridRows.Demand, col) = ""
                    tapsgrid(GridRows.DemandPct, col) = ""
                End If
            Next
            tapsgrid.Refresh()
            ' The chart is rebuilt from the percent row just written, so it must come after the
            ' grid is filled.
            UpdateChart()
        Catch ex As Exception
            Throw New CustomerConfigException("Customer Configuration Update User Interface Error", ex)
        End Try

    End Sub

    ''' <summary>
    ''' A placeholder EE built from "" lets the grid and styles be set up before a caller supplies a
    ''' real object.
    ''' </summary>
    Private Sub Initialize()
        m_EE = New UserMemoryFENVOVEL("")
        SetUIDefaults()
    End Sub


    ''' <summary>
    ''' The stored byte spans 0 to 255, with 255 as 100%; for example, 51 gives 20.
    ''' </summary>
    Private Function ValueAsPct(ByVal Value As Short) As Single
        ValueAsPct = ((Value / 255) * 100)
    End Function

    ''' <summary>
    ''' The inverse of ValueAsPct. Conversion to Short rounds half to even, so 10% gives 25.5, which
    ''' becomes 26.
    ''' </summary>
    Private Function ValueFromPct(ByVal Pct As Single) As Short
        ValueFromPct = ((Pct / 100) * 255)
    End Function


    ''' <summary>
    ''' Resets the bar chart each time it is drawn. The Y axis is fixed at 0 to 105 so a 100% bar
    ''' fits, and the previous series are removed before new ones are bound.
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
            .YAxisTitle = "Demand (% of Full Output)"
            .ToolTip.Enabled = True

            With ChartDemand.ChartArea
                .AxisY.Max = 105
                .AxisY.Min = 0
                .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
                .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
                .AxisY.UnitMajor = 10
                .AxisY.UnitMinor = 5
                .AxisY2.Visible = False

                .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
                .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside

                .AxisX.UnitMajor = 1 / 2
                .AxisX.UnitMinor = 0
            End With

            ' Delete the series from the previous chart
            ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()
        End With

        ChartDemand.ResumeLayout()

    End Sub



    ''' <summary>
    ''' Builds one table row per tap up to numtaps, each with its percent in its own tap column,
    ''' then binds one series per tap. For example, with two taps the rows are "Tap 1" [p1, "", ""]
    ''' and "Tap 2" ["", p2, ""].
    ''' </summary>
    Private Sub UpdateChart()

        Dim dtb As New DataTable("DemandsSpecified")
        Dim row(3) As Object
        ConfigureChart()

        dtb.Columns.Add("Demand", Type.GetType("System.String"))
        dtb.Columns.Add("Tap 1", Type.GetType("System.String"))
        dtb.Columns.Add("Tap 2", Type.GetType("System.String"))
        dtb.Columns.Add("Tap 3", Type.GetType("System.String"))

        Dim tap As Short
        For tap = 1 To numtaps
            row(0) = "Tap " & tap
            ' Row index tap equals grid column tap, since T0 is column 1.
            row(tap) = tapsgrid(GridRows.DemandPct, tap)
            ' Rows.Add copies the array's values into a new row, so clearing the array afterward
            ' does not change rows already added.
            dtb.Rows.Add(row)
            row(1) = ""
            row(2) = ""
            row(3) = ""
        Next

        Dim dv As DataView = dtb.DefaultView
        ' Series 0 also supplies the "Demand" column as labels; series 1 and 2 are added only when
        ' that many taps are in use.
        ChartDemand.BindSeries(0, dv, "Tap 1", "Demand", Drawing.Color.DodgerBlue, 0)

        If numtaps >= 2 Then ChartDemand.BindSeries(1, dv, "Tap 2", Drawing.Color.DarkViolet)
        If numtaps = 3 Then ChartDemand.BindSeries(2, dv, "Tap 3", Drawing.Color.DarkGoldenrod)

    End Sub

    ''' <summary>
    ''' Copies all three taps from EE into the grid. GUID auto-updates and both Write methods are
    ''' suspended while it runs, and the original auto-update setting is restored on success and on
    ''' failure.
    ''' </summary>
    Private Sub ReadFromEE()
        Dim demand As Integer

        Dim demandPct As Single

        Dim tap As Integer
        Dim thistap As UserMemoryFENVOVEL.Tap
        'Make sure UI updates get disabled while reading from the EE.
        Dim initialAutoUpdate As Boolean = EE.GUIDAutoUpdateAllowed
        Try
            EE.GUIDAutoUpdateAllowed = False
            EnableUIUpdates = False
            ReadingFromEE = True

            cboNumTaps.Text = EE.Taps
            'Configure rotation and demand data in the GUI
            For tap = 1 To 3
                ' Loop values 1 to 3 equal GridCols T0 to T2, so each column maps to Tap1 to Tap3.
                Select Case tap
                    Case GridCols.T0
                        thistap = UserMemoryFENVOVEL.Tap.Tap1
                    Case GridCols.T1
                        thistap = UserMemoryFENVOVEL.Tap.Tap2
                    Case GridCols.T2
                        thistap = UserMemoryFENVOVEL.Tap.Tap3
                End Select
                ' A stored demand of zero is treated as unset and shown as blank cells.
                If Convert.ToSingle(EE.Demand(thistap)) <> 0 Then
                    Select Case EE.RegMode
                        Case UserMemoryFENVOVEL.RegulationMode.Power
                            demand = EE.DemandInPowerUnits(EE.Demand(thistap))
                        Case UserMemoryFENVOVEL.RegulationMode.Speed
                            demand = EE.SpeedInRPM(EE.Demand(thistap))
                        Case UserMemoryFENVOVEL.RegulationMode.Torque
                            demand = EE.DemandInTorqueUnits(EE.Demand(thistap))
                    End Select
                    tapsgrid(GridRows.Demand, tap) = Format(demand, VAL_FORMAT)

                    demandPct = ValueAsPct(EE.Demand(thistap))
                    tapsgrid(GridRows.DemandPct, tap) = Format(demandPct, PCT_FORMAT)
                Else
                    tapsgrid(GridRows.Demand, tap) = ""
                    tapsgrid(GridRows.DemandPct, tap) = ""
                End If
                ' A rotation value that is neither direction leaves the cell's current text
                ' unchanged.
                If EE.Rotation(thistap) = UserMemoryFENVOVEL.Rotation_Direction.Counterclockwise Then
                    tapsgrid(GridRows.RotDir, tap) = "CCW"
                ElseIf EE.Rotation(thistap) = UserMemoryFENVOVEL.Rotation_Direction.Clockwise Then
                    tapsgrid(GridRows.RotDir, tap) = "CW"
                End If
            Next

            EnableUIUpdates = True
            ReadingFromEE = False
            BlankMap = False ' Set this was read back from the EEMap
            ' The refresh runs after ReadingFromEE is cleared, so any derived values it computes
            ' reflect the freshly loaded cells.
            UpdateUserInterface()

            UpdateChart()
            'Restore auto updates
            EE.GUIDAutoUpdateAllowed = initialAutoUpdate
        Catch ex As Exception
            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = initialAutoUpdate
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes each tap's Demand cell to EE as a byte and then reloads the cell from that byte. The
    ''' grid therefore shows the value after the round trip through byte precision, which can differ
    ''' slightly from the typed number.
    ''' </summary>
    Private Sub WriteDemandsToEE()
        Dim demand As Integer

        Dim demandPct As Single
        Dim tap As Integer
        Dim tapnum As Integer
        Dim thistap As UserMemoryFENVOVEL.Tap
        ' This local shadows the field and stays 0 if the combo text is not numeric.
        Dim numtaps As Integer
        'Make sure values are specified only if the customer selected the tap
        If IsNumeric(cboNumTaps.Text) Then
            numtaps = cboNumTaps.Text
        End If
        If Not ReadingFromEE Then
            For tap = GridCols.T0 To tapsgrid.Cols.Count - 1
                tapnum = tap - 1

                ' Make sure this is actually a tap enumerator
                If Not System.Enum.IsDefined(GetType(UserMemoryFENVOVEL.Tap), tapnum) Then
                    ' Any grid column past the last Tap value causes this throw, so the number of
                    ' grid columns must match the Tap enum.
                    Throw New ArgumentOutOfRangeException("thistap")
                End If
                thistap = tapnum
                If tapsgrid.Cols(tap).Visible AndAlso EE.TapActive(tap - 1, numtaps) = UserMemoryFENVOVEL.TapState.Inactive Then
                    If IsNumeric(tapsgrid(GridRows.Demand, tap)) Then
                        demand = Convert.ToInt32(tapsgrid(GridRows.Demand, tap))
                        Select Case EE.RegMode
                            Case UserMemoryFENVOVEL.RegulationMode.Power
                                EE.Demand(thistap) = EE.PowerInByte(demand)
                            Case UserMemoryFENVOVEL.RegulationMode.Speed
                                EE.Demand(thistap) = EE.SpeedInByte(demand)
                            Case UserMemoryFENVOVEL.RegulationMode.Torque
                                EE.Demand(thistap) = EE.TorqueInByte(demand)
                        End Select
                    Else
                        ' Non-numeric text and non-editable columns both store a demand of 0,
                        ' which reads back as blank.
                        EE.Demand(thistap) = 0
                    End If
                Else
                    EE.Demand(thistap) = 0
                End If

                If Convert.ToSingle(EE.Demand(thistap)) <> 0 Then
                    Select Case EE.RegMode
                        Case UserMemoryFENVOVEL.RegulationMode.Power
                            demand = EE.DemandInPowerUnits(EE.Demand(thistap))
                        Case UserMemoryFENVOVEL.RegulationMode.Speed
                            demand = EE.SpeedInRPM(EE.Demand(thistap))
                        Case UserMemoryFENVOVEL.RegulationMode.Torque
                            demand = EE.DemandInTorqueUnits(EE.Demand(thistap))
                    End Select
                    tapsgrid(GridRows.Demand, tap) = Format(demand, VAL_FORMAT)

                    demandPct = ValueAsPct(EE.Demand(thistap))
                    tapsgrid(GridRows.DemandPct, tap) = Format(demandPct, PCT_FORMAT)
                Else
                    tapsgrid(GridRows.Demand, tap) = ""
                    tapsgrid(GridRows.DemandPct, tap) = ""
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Writes each editable column's combo text to EE. "CW" becomes Clockwise, any other text
    ''' becomes Counterclockwise, and non-editable columns are reset to Counterclockwise.
    ''' </summary>
    Private Sub WriteRotationDirectionToEE()
        Dim rot As UserMemoryFENVOVEL.Rotation_Direction

        Dim tap As UserMemoryFENVOVEL.Tap
        Dim col As Integer
        ' This local shadows the field and stays 0 if the combo text is not numeric.
        Dim numtaps As Integer
        If IsNumeric(cboNumTaps.Text) Then
            numtaps = cboNumTaps.Text
        End If
        If Not ReadingFromEE Then
            For col = GridCols.T0 To tapsgrid.Cols.Count - 1
                tap = col - 1
                If tapsgrid.Cols(col).Visible AndAlso EE.TapActive(col - 1, numtaps) = UserMemoryFENVOVEL.TapState.Inactive Then
                    Select Case DirectCast(tapsgrid(GridRows.RotDir, col), String)
                        Case "CCW"
                            rot = UserMemoryFENVOVEL.Rotation_Direction.Counterclockwise
                        Case "CW"
                            rot = UserMemoryFENVOVEL.Rotation_Direction.Clockwise
                        Case Else
                            rot = UserMemoryFENVOVEL.Rotation_Direction.Counterclockwise
                    End Select
                    EE.Rotation(tap) = rot
                Else
                    EE.Rotation(tap) = UserMemoryFENVOVEL.Rotation_Direction.Counterclockwise
                End If
            Next
        End If

    End Sub

End Class
