' Configures a discrete-signal motor program: a grid with one column per tap holds each tap's
' speed in RPM and its rotation direction, and a chart plots those speeds. The input voltage
' reported by EE decides which tap columns are shown: Tap1, Tap3 and Tap4 when it starts with
' "460", otherwise Tap0, Tap6 and Tap7. The tap count in cboNumTaps decides, through EE.TapActive,
' which shown taps are Active or Locked. Assigning EE loads the combos from memory and rebuilds
' the grid. Grid edits are checked in ValidateEdit, flagged, and written to EE in AfterEdit, after
' which the grid and chart are redrawn from EE.
Imports ECM_Toolbox_Exception_Lib
Imports ECM_Objects

Public Class Ctl_Configure_DiscreteSignal_CR142_Lorrovex

#Region "   Constatnts"
    ''' <summary>
    ''' Grid column indexes. A column's index minus one is the UserMemory.Tap value it edits, so T0
    ''' at 1 is Tap0 and T4 at 5 is Tap4; columns 3 and 6 have no name here.
    ''' </summary>
    Private Enum GridCols
        Hdr = 0
        T0 = 1
        T1 = 2
        T3 = 4
        T4 = 5
        T6 = 7
        T7 = 8
        Footer = 9
    End Enum
    ''' <summary>
    ''' Row 0 holds labels, row 1 speeds in RPM and row 2 rotation direction; GetMaxSpeed and
    ''' UpdateUserInterface also use 1 and 2 directly.
    ''' </summary>
    Private Enum GridRows
        Hdr = 0
        Speed = 1
        RotDir = 2
        Footer = 3
    End Enum
    ''' <summary>
    ''' Speeds are shown as whole numbers, so 750.6 displays as 751.
    ''' </summary>
    Private Const SP_FORMAT As String = "0"
    ''' <summary>
    ''' Allowed RPM range for an edited speed; the upper bound is MaxSpeedForHSMotor instead when EE
    ''' reports the high speed range.
    ''' </summary>
    Private Const MinSpeed As Integer = 300
    Private Const MaxSpeed As Integer = 1200
    Private Const MaxSpeedForHSMotor As Integer = 1800
    Private MinSpeedDifference As Double = 0.004
    ''' <summary>
    ''' Instance initializers run in declaration order, so this is 1.004 with the value above.
    ''' </summary>
    Private MinSpeedDifferenceMultiplier As Double = 1 + Me.MinSpeedDifference
#End Region

#Region "   Variables"
    Private WithEvents m_EE As UserMemoryCR142Lorrovex

    ''' <summary>
    ''' ReadingFromEE blocks writes to EE while ReadFromEE sets the combos. SpeedUpdated and
    ''' RotDirUpdated carry the row that ValidateEdit accepted over to AfterEdit.
    ''' </summary>
    Private _
        ReadingFromEE As Boolean = False, _
        EnableUIUpdates As Boolean, _
        SpeedUpdated As Boolean = False, _
        RotDirUpdated As Boolean = False

    ''' <summary>
    ''' Tap count last parsed from cboNumTaps; passed to EE.TapActive to decide which taps are
    ''' Active or Locked.
    ''' </summary>
    Private numtaps As Integer = 0
    Private UIInitialized As Boolean = False        'True when the UI has been initialized the first time.
#End Region

#Region "   Constructors"
    ''' <summary>
    ''' Designer components must exist before Initialize, because SetUIDefaults writes to the grid
    ''' and combos.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.Initialize()
    End Sub

    '   Initialize() -- Called from the Constructor to take care of items specific to this Control.
    Private Sub Initialize()
        ' A default memory object lets SetUIDefaults run before a caller assigns one through the
        ' EE property.
        m_EE = New UserMemoryCR142Lorrovex("")
        Me.SetUIDefaults()
    End Sub

    ''' <summary>
    ''' Resets the chart to an XY plot with fixed axis styling and removes all series, so
    ''' UpdateChart can bind fresh ones on every redraw.
    ''' </summary>
    Private Sub ConfigureChart()
        Me.ChartDemand.SuspendLayout()
        With Me.ChartDemand
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.XYPlot
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisTitle = "Programmed Speed"
            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTitle = "Speed (RPM)"
            .ToolTip.Enabled = True
        End With
        With Me.ChartDemand.ChartArea
            ' The top of the Y axis follows the highest active speed in the grid, e.g. 900 when
            ' the taps hold 600 and 900.
            .AxisY.Max = GetMaxSpeed()
            .AxisY.Min = 100
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.UnitMajor = 500
            .AxisY.UnitMinor = 100
            .AxisY2.Visible = False

            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.UnitMajor = 0.5
            .AxisX.UnitMinor = 0
        End With

        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()
        Me.ChartDemand.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Scans each visible column whose tap is Active for the current tap count and returns the
    ''' largest whole-number speed in row 1. Empty or non-numeric cells are skipped, and 0 is
    ''' returned when no cell qualifies.
    ''' </summary>
    Private Function GetMaxSpeed() As Double
        Dim thisspeed As Integer
        Dim maxSp As Integer = 0
        Dim tapIndex As UserMemory.Tap
        Dim i As Integer
        For i = 1 To Me.tapsgrid.Cols.Count - 1
            If Me.tapsgrid.Cols(i).Visible AndAlso Me.EE.TapActive(CType(i - 1, UserMemory.Tap), Me.numtaps) = UserMemory.TapState.Active Then
                tapIndex = CType(i - 1, UserMemory.Tap)

                If Not IsNothing(Me.tapsgrid.Item(1, i)) And IsNumeric(Me.tapsgrid.Item(1, i)) Then
                    thisspeed = Convert.ToInt32(Me.tapsgrid.Item(1, i))
                    If thisspeed > maxSp Then
                        maxSp = thisspeed
                    End If
                End If
            End If
        Next
        Return CDbl(maxSp)
    End Function

    ''' <summary>
    ''' Builds a table with a Demand label column and one string column per tap. It then adds one
    ''' row per tap in which only that tap's own column carries its speed, so each series gets one
    ''' point. Example with 460 V and two taps: first row "Tap 1" holds the Tap1 column's speed with
    ''' Tap 2 empty; second row "Tap 2" holds the Tap3 column's speed with Tap 1 empty.
    ''' </summary>
    Private Sub UpdateChart()
        Dim dt As DataTable = New DataTable("DemandsSpecified")
        ConfigureChart()

        ' Index 0 holds the label and indexes 1 to numtaps hold speeds.
        Dim rowValues(Me.numtaps) As Object
        Dim i, j As Integer
        dt.Columns.Add("Demand", System.Type.GetType("System.String"))
        For i = 1 To Me.numtaps
            dt.Columns.Add("Tap " & i, System.Type.GetType("System.String"))
        Next
        For j = 1 To Me.numtaps
            ' The same array is reused for every row, so it is cleared first.
            For i = 0 To rowValues.Length - 1
                rowValues(i) = String.Empty     'Clear the row values
            Next
            rowValues(0) = "Tap " & j
            ' Uses the same voltage test as UpdateUserInterface, so chart taps 1 to 3 map to the
            ' visible columns: Tap1, Tap3 and Tap4 for 460, otherwise Tap0, Tap6 and Tap7.
            If Me.EE.ProgramExpectedVoltage(True).StartsWith("460") Then
                If j = 1 Then
                    rowValues(j) = Me.tapsgrid.Item(GridRows.Speed, GridCols.T1)
                ElseIf j = 2 Then
                    rowValues(j) = Me.tapsgrid.Item(GridRows.Speed, GridCols.T3)
                ElseIf j = 3 Then
                    rowValues(j) = Me.tapsgrid.Item(GridRows.Speed, GridCols.T4)
                End If
            Else
                If j = 1 Then
                    rowValues(j) = Me.tapsgrid.Item(GridRows.Speed, GridCols.T0)
                ElseIf j = 2 Then
                    rowValues(j) = Me.tapsgrid.Item(GridRows.Speed, GridCols.T6)
                ElseIf j = 3 Then
                    rowValues(j) = Me.tapsgrid.Item(GridRows.Speed, GridCols.T7)
                End If
            End If
            dt.Rows.Add(rowValues)
        Next

        Dim dv As DataView = dt.DefaultView

        ' Series 0 is bound with the Demand column for labels; series 1 and 2 are added only when
        ' the tap count reaches 2 and 3.
        Me.ChartDemand.BindSeries(0, dv, "Tap 1", "Demand", System.Drawing.Color.DodgerBlue, 0)
        If Me.numtaps >= 2 Then
            Me.ChartDemand.BindSeries(1, dv, "Tap 2", System.Drawing.Color.DarkViolet)
        End If
        If Me.numtaps = 3 Then
            Me.ChartDemand.BindSeries(2, dv, "Tap 3", System.Drawing.Color.DarkGoldenrod)
        End If

    End Sub

#End Region

#Region "   Form-specific Properties"
    ''' <summary>
    ''' Assigning a non-null memory object loads the combos from it, then rebuilds the grid, chart
    ''' and tap list. Assigning Nothing is ignored and keeps the current object.
    ''' </summary>
    Public Property EE() As UserMemoryCR142Lorrovex
        Get
            Return Me.m_EE
        End Get
        Set(ByVal Value As UserMemoryCR142Lorrovex)
            If Not Value Is Nothing Then
                Me.m_EE = Value
                ' SetUIDefaults already runs in the constructor and sets UIInitialized, so this
                ' branch is skipped after normal construction.
                If Not UIInitialized Then
                    SetUIDefaults()
                End If

                ' The combos are set from memory before the grid is rebuilt from that same memory.
                ReadFromEE()

                UpdateUserInterface()
                UpdateAvailableTaps()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set by DisableInteraction. UpdateAvailableTaps checks it so that refreshing the tap list
    ''' does not re-enable the combo.
    ''' </summary>
    Private _interactionDisabled As Boolean = False


    ' Setting this flag to true will cause the initial demand to be Max Speed on power up
    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal value As Boolean)
            InitMMap = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to True and is cleared by ReadFromEE through BlankMap.
    ''' </summary>
    Dim InitMMap As Boolean = True

    ''' <summary>
    ''' Makes the control read-only: cboInputVoltage and the grid stay locked, and the flag keeps
    ''' UpdateAvailableTaps from enabling cboNumTaps again.
    ''' </summary>
    Public Sub DisableInteraction()
        Me._interactionDisabled = True
        Me.cboInputVoltage.Enabled = False
        Me.cboNumTaps.Enabled = False
        Me.tapsgrid.AllowEditing = False
    End Sub
#End Region

#Region "   Form control event handlers"
    Private Sub Ctl_Configure_DiscreteSignal_CR142_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Non-numeric text leaves numtaps unchanged. The grid is rebuilt for the new count, and
    ''' demands are written only outside ReadFromEE, so loading values does not overwrite memory
    ''' mid-load.
    ''' </summary>
    Private Sub cboNumTaps_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNumTaps.SelectedValueChanged
        If IsNumeric(Me.cboNumTaps.Text) Then
            Me.numtaps = Convert.ToInt16(Me.cboNumTaps.Text)
        End If
        Me.UpdateUserInterface()

        If Not ReadingFromEE Then
            WriteDemandsToEE()
        End If
    End Sub

    ''' <summary>
    ''' 1800 RPM for the high speed range, otherwise 1200; ValidateEdit uses it as the upper bound.
    ''' </summary>
    Private ReadOnly Property MaxSpeedForMotor() As Integer
        Get
            If Me.EE.SpeedRange = UserMemory.Speed_Range.High_Speed Then
                Return MaxSpeedForHSMotor
            Else
                Return MaxSpeed
            End If
        End Get
    End Property

    ''' <summary>
    ''' Runs before the grid commits an edit. It rejects bad speeds by cancelling and only flags
    ''' accepted changes, leaving the write to AfterEdit once the cell holds the new value.
    ''' </summary>
    Private Sub tapsgrid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles tapsgrid.ValidateEdit
        Dim tapvalue As UserMemory.Tap
        Dim newValue As String = Me.tapsgrid.Editor.Text
        Dim r As Integer = e.Row
        Dim c As Integer = e.Col

        ' Cells outside rows 0 to 2 and columns 0 to 8 pass unchecked.
        If r < 0 Or r > 2 Or c < 0 Or c > 8 Then
            e.Cancel = False
            Exit Sub
        End If

        ' Maps the edited column to its tap with the same voltage split used to show columns; any
        ' other column leaves tapvalue at its default.
        If Me.EE.ProgramExpectedVoltage(True).StartsWith("460") Then
            Select Case c
                Case 2
                    tapvalue = UserMemory.Tap.Tap1
                Case 4
                    tapvalue = UserMemory.Tap.Tap3
                Case 5
                    tapvalue = UserMemory.Tap.Tap4
            End Select
        Else
            Select Case c
                Case 1
                    tapvalue = UserMemory.Tap.Tap0
                Case 7
                    tapvalue = UserMemory.Tap.Tap6
                Case 8
                    tapvalue = UserMemory.Tap.Tap7
            End Select
        End If

        Select Case r
            Case GridRows.Speed
                If Not IsNumeric(newValue) Then
                    MsgBox("Speed must be numeric.", , "Input Error")
                    e.Cancel = True
                    Exit Sub
                End If
                ' Example: 1500 is rejected for a normal speed motor (maximum 1200) but accepted
                ' for high speed (maximum 1800); 250 is always below the 300 minimum.
                Dim dspeed As Double = Double.Parse(newValue)
                If dspeed < MinSpeed Or dspeed > Me.MaxSpeedForMotor Then
                    MsgBox("Speed must be between " & MinSpeed & " RPM and " & Me.MaxSpeedForMotor & " RPM.", , "Input Error")
                    e.Cancel = True
                    Exit Sub
                End If
                ' Passes the new RPM and the tap's currently stored speed to EE before the cell
                ' changes.
                Me.EE.UpdateSpeedRange(dspeed, Me.SpeedInRPM(CInt(tapvalue)))
                ' Rewrites the editor text as a whole number, so 850.4 is committed as 850.
                Me.tapsgrid.Editor.Text = Format(dspeed, SP_FORMAT)
                Me.SpeedUpdated = True
            Case GridRows.RotDir
                ' Rotation is only flagged here; WriteRotationDirectionToEE stores any text other
                ' than CW as CCW.
                Me.RotDirUpdated = True
        End Select

    End Sub

    ''' <summary>
    ''' Writes only what ValidateEdit flagged and resets each flag, then redraws from EE so the grid
    ''' shows the value actually stored.
    ''' </summary>
    Private Sub tapsgrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit
        If Me.SpeedUpdated Then
            WriteDemandsToEE()
            Me.SpeedUpdated = False
        End If
        If Me.RotDirUpdated Then
            WriteRotationDirectionToEE()
            Me.RotDirUpdated = False
        End If
        Me.UpdateUserInterface()
    End Sub

#End Region

#Region "   Form management routines (other than property or control event handlers)"

    ''' <summary>
    ''' Applies the shared MyList style. Because the style is shared, setting its ComboList changes
    ''' the list for every cell already using it.
    ''' </summary>
    Private Sub SetCellAsCombo(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        Dim s As C1.Win.C1FlexGrid.CellStyle = Me.tapsgrid.Styles("MyList")
        Dim r As C1.Win.C1FlexGrid.CellRange
        s.ComboList = list
        r = Me.tapsgrid.GetCellRange(row, col)
        r.Style = s
    End Sub

    ''' <summary>
    ''' Same as SetCellAsCombo but with MyList2, which UpdateUserInterface uses for the rotation
    ''' cells.
    ''' </summary>
    Private Sub SetCellAsCombo2(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        Dim s As C1.Win.C1FlexGrid.CellStyle = Me.tapsgrid.Styles("MyList2")
        Dim r As C1.Win.C1FlexGrid.CellRange
        s.ComboList = list
        r = Me.tapsgrid.GetCellRange(row, col)
        r.Style = s
    End Sub

    ''' <summary>
    ''' Returns a cell to the Normal style, dropping any combo list it had.
    ''' </summary>
    Private Sub SetCellAsNotCombo(ByVal row As Integer, ByVal col As Integer)
        Dim s As C1.Win.C1FlexGrid.CellStyle = Me.tapsgrid.Styles("Normal")
        Dim r As C1.Win.C1FlexGrid.CellRange
        r = Me.tapsgrid.GetCellRange(row, col)
        r.Style = s
    End Sub

    ''' <summary>
    ''' Locked is the LightSteelBlue copy of Normal that SetUIDefaults creates.
    ''' </summary>
    Private Sub SetCellStyleToLocked(ByVal row As Integer, ByVal col As Integer)
        Dim tmpCr As C1.Win.C1FlexGrid.CellRange = Me.tapsgrid.GetCellRange(row, col)
        tmpCr.Style = Me.tapsgrid.Styles("Locked")
    End Sub

    Private Sub SetCellStyleToNormal(ByVal row As Integer, ByVal col As Integer)
        Dim tmpCr As C1.Win.C1FlexGrid.CellRange = Me.tapsgrid.GetCellRange(row, col)
        tmpCr.Style = Me.tapsgrid.Styles("Normal")
    End Sub

    ''' <summary>
    ''' Creates the grid styles that the other helpers look up by name, so it must run before
    ''' UpdateUserInterface. It then sets the combos from EE and builds the grid.
    ''' </summary>
    Private Sub SetUIDefaults()                 'Called from the Constructor and when the EE object is first set.
        Me.EnableUIUpdates = False
        ' Locked copies Normal and changes only the background.
        Me.tapsgrid.Styles.Add("Locked", Me.tapsgrid.Styles("Normal")).BackColor = Color.LightSteelBlue
        Me.tapsgrid.Styles.Add("MyList")
        Me.tapsgrid.Styles.Add("MyList2")
        Me.EnableUIUpdates = True

        'Select normal speed range by default so user selects high if motor requires it.
        Me.EE.SpeedRange = UserMemory.Speed_Range.Normal_Speed

        ' Input voltage levels other than these two leave the combo text as it was.
        Select Case Me.EE.ProgramExpectedInputVoltage
            Case UserMemory.Ctl_Voltage_Level.Line_Voltage
                Me.cboInputVoltage.Text = "Line Voltage"
            Case UserMemory.Ctl_Voltage_Level.V_24
                Me.cboInputVoltage.Text = "24 V"
        End Select
        'Set Tap Number field
        Me.cboNumTaps.Text = Me.EE.Taps.ToString

        'Initialize the UI by calling UpdateUserInterface  
        Me.UIInitialized = True
        ' UIInitialized is set before this call, so later EE assignments skip this method.
        Me.UpdateUserInterface()
        Me.UpdateAvailableTaps()
    End Sub

    ''' <summary>
    ''' Erases a tap's stored settings, setting demand to 0 and rotation to CCW. Tap numbers not
    ''' defined in UserMemory.Tap throw before anything is written.
    ''' </summary>
    Private Sub ClearEETapSpecificSettings(ByVal tapnum As Integer)
        If Not [Enum].IsDefined(GetType(ECM_Objects.UserMemory.Tap), tapnum) Then
            Throw New ArgumentOutOfRangeException("thistap")
        End If
        Dim thistap As UserMemory.Tap = CType(tapnum, UserMemory.Tap)

        Me.EE.Demand(thistap) = 0
        Me.EE.Rotation(thistap) = UserMemory.Rotation_Direction.CCW
    End Sub

    ''' <summary>
    ''' Converts a tap's stored demand to RPM through EE.SpeedInRPM; tap numbers outside
    ''' UserMemory.Tap throw.
    ''' </summary>
    Private Function SpeedInRPM(ByVal TapNo As Integer) As Integer
        If Not [Enum].IsDefined(GetType(ECM_Objects.UserMemory.Tap), TapNo) Then
            Throw New ArgumentOutOfRangeException("TapNo")
        End If
        Dim thistap As UserMemory.Tap = CType(TapNo, UserMemory.Tap)

        Dim thespeed As Integer = EE.SpeedInRPM(Me.EE.Demand(thistap))

        Return thespeed
    End Function

    ''' <summary>
    ''' The list always holds 1, 2 and 3, so the combo is enabled unless DisableInteraction has run.
    ''' The selection is then reset to EE's stored tap count.
    ''' </summary>
    Private Sub UpdateAvailableTaps()
        Me.cboNumTaps.Items.Clear()
        Me.cboNumTaps.Items.Add(1)
        Me.cboNumTaps.Items.Add(2)
        Me.cboNumTaps.Items.Add(3)
        If Me.cboNumTaps.Items.Count > 1 AndAlso Not Me._interactionDisabled Then
            Me.cboNumTaps.Enabled = True
        Else
            Me.cboNumTaps.Enabled = False
        End If
        Me.cboNumTaps.Text = Me.EE.Taps().ToString
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from EE in a fixed order: labels and column visibility, erasing memory for
    ''' Locked taps, styling, editability, then speeds and directions from memory, and finally the
    ''' chart. Any failure is rethrown as a CustomerConfigException that wraps the original.
    ''' </summary>
    Private Sub UpdateUserInterface()
        Try
            'disable tab off of the first column and set column width to 150
            Me.tapsgrid.Cols(GridCols.Hdr).AllowEditing = False
            Me.tapsgrid.Cols(GridCols.Hdr).Width = 150
            Me.tapsgrid.Rows(GridRows.Hdr).AllowEditing = False

            Me.tapsgrid.Item(GridRows.Hdr, GridCols.Hdr) = "Parameters"

            ' Only the three columns for the current voltage are visible, and the later loops act
            ' only on visible columns.
            If Me.EE.ProgramExpectedVoltage(True).StartsWith("460") Then
                Me.tapsgrid.Cols(GridCols.T0).Visible = False
                Me.tapsgrid.Cols(GridCols.T1).Visible = True
                Me.tapsgrid.Cols(GridCols.T3).Visible = True
                Me.tapsgrid.Cols(GridCols.T4).Visible = True
                Me.tapsgrid.Cols(GridCols.T6).Visible = False
                Me.tapsgrid.Cols(GridCols.T7).Visible = False
            Else
                Me.tapsgrid.Cols(GridCols.T0).Visible = True
                Me.tapsgrid.Cols(GridCols.T1).Visible = False
                Me.tapsgrid.Cols(GridCols.T3).Visible = False
                Me.tapsgrid.Cols(GridCols.T4).Visible = False
                Me.tapsgrid.Cols(GridCols.T6).Visible = True
                Me.tapsgrid.Cols(GridCols.T7).Visible = True
            End If
            Me.tapsgrid.Item(GridRows.Speed, GridCols.Hdr) = "Speed (RPM)"
            Me.tapsgrid.Item(GridRows.RotDir, GridCols.Hdr) = "Rot. Dir."

            Dim i, tapSpeed As Integer, thetap As UserMemory.Tap

            If Not IsNothing(Me.EE) Then
                ' Visible Locked taps lose their demand and rotation in EE, so lowering the tap
                ' count discards the settings of taps that become Locked.
                For i = 1 To 8
                    If Me.tapsgrid.Cols(i).Visible AndAlso Me.EE.TapActive(CType(i - 1, UserMemory.Tap), Me.numtaps) = UserMemory.TapState.Locked Then
                        ClearEETapSpecificSettings(i - 1)
                    End If
                Next
            End If

            Dim j As Integer

            For j = 1 To Me.tapsgrid.Cols.Count - 1
                If Me.tapsgrid.Cols(j).Visible Then
                    If Me.EE.TapActive(CType(j - 1, UserMemory.Tap), Me.numtaps) = UserMemory.TapState.Active Then
                        For i = 1 To Me.tapsgrid.Rows.Count - 1
                            SetCellStyleToNormal(i, j)
                            ' Row 2 becomes a CCW|CW list. An empty cell shows CCW until the EE
                            ' values are loaded further down.
                            If i = 2 Then
                                Dim list As String = "CCW|CW"
                                Dim tempvalue As String = Me.tapsgrid.Item(i, j)
                                SetCellAsCombo2(i, j, list)
                                If tempvalue <> "" Then
                                    Me.tapsgrid.Item(i, j) = tempvalue
                                Else
                                    Me.tapsgrid.Item(i, j) = "CCW"
                                End If
                            End If
                        Next
                    ElseIf Me.EE.TapActive(CType(j - 1, UserMemory.Tap), Me.numtaps) = UserMemory.TapState.Locked Then
                        ' Locked columns are blanked and shaded.
                        For i = 1 To Me.tapsgrid.Rows.Count - 1
                            Me.tapsgrid.Item(i, j) = ""
                            SetCellStyleToLocked(i, j)
                        Next
                    End If
                End If
            Next

            ' Editing is turned on for visible Active columns and off for hidden or Locked ones; a
            ' column in neither state keeps its setting.
            For j = 1 To Me.tapsgrid.Cols.Count - 1
                If Me.tapsgrid.Cols(j).Visible Then
                    If Me.EE.TapActive(CType(j - 1, UserMemory.Tap), Me.numtaps) = UserMemory.TapState.Active Then
                        Me.tapsgrid.Cols(j).AllowEditing = True
                    End If
                End If
            Next
            For j = 1 To Me.tapsgrid.Cols.Count - 1
                If Not Me.tapsgrid.Cols(j).Visible OrElse Me.EE.TapActive(CType(j - 1, UserMemory.Tap), Me.numtaps) = UserMemory.TapState.Locked Then
                    Me.tapsgrid.Cols(j).AllowEditing = False
                End If
            Next


            ' Data rows allow editing; the column settings above decide which cells can actually
            ' be edited.
            For j = 1 To Me.tapsgrid.Rows.Count - 1
                Me.tapsgrid.Rows(j).AllowEditing = True
            Next

            For j = 1 To Me.tapsgrid.Cols.Count - 1
                If Me.tapsgrid.Cols(j).Visible AndAlso Me.EE.TapActive(CType(j - 1, UserMemory.Tap), Me.numtaps) = UserMemory.TapState.Active Then
                    thetap = CType(j - 1, UserMemory.Tap)
                    ' A demand of 0 means no speed is stored and shows as an empty cell; any other
                    ' value is shown in RPM as a whole number.
                    If Convert.ToSingle(Me.EE.Demand(thetap)) <> 0 Then
                        tapSpeed = Me.SpeedInRPM(thetap)
                        Me.tapsgrid.Item(GridRows.Speed, j) = Format(tapSpeed, SP_FORMAT)
                    Else
                        Me.tapsgrid.Item(GridRows.Speed, j) = String.Empty
                    End If

                    ' A stored rotation that is neither CCW nor CW leaves the cell as it was.
                    If Me.EE.Rotation(thetap) = UserMemory.Rotation_Direction.CCW Then
                        Me.tapsgrid.Item(GridRows.RotDir, j) = "CCW"
                    ElseIf Me.EE.Rotation(thetap) = UserMemory.Rotation_Direction.CW Then
                        Me.tapsgrid.Item(GridRows.RotDir, j) = "CW"
                    End If

                End If
            Next

            Me.tapsgrid.Refresh()
            UpdateChart()

        Catch ex As Exception
            Throw New CustomerConfigException("Customer Configuration Update User Interface Error", ex)
        End Try

    End Sub

#End Region

#Region "   Functions to read / write to the EE Object"
    ''' <summary>
    ''' Copies the input voltage and tap count from EE into the combos. GUID auto-update is switched
    ''' off and ReadingFromEE is set for the duration, so combo handlers do not write back. Both are
    ''' restored on success and on failure, and failures are rethrown as CustomerConfigException.
    ''' </summary>
    Private Sub ReadFromEE()
        Dim enabledAutoUpdateFlagInitialValue As Boolean
        enabledAutoUpdateFlagInitialValue = Me.EE.GUIDAutoUpdateAllowed
        Try
            Me.EE.GUIDAutoUpdateAllowed = False
            Me.EnableUIUpdates = False
            Me.ReadingFromEE = True

            Select Case Me.EE.ProgramExpectedInputVoltage
                Case UserMemory.Ctl_Voltage_Level.Line_Voltage
                    Me.cboInputVoltage.Text = "Line Voltage"
                Case UserMemory.Ctl_Voltage_Level.V_24
                    Me.cboInputVoltage.Text = "24 V"
            End Select
            Me.cboNumTaps.Text = Me.EE.Taps.ToString

            Me.EnableUIUpdates = True
            Me.ReadingFromEE = False
            ' Clears InitMMap once memory has been read.
            Me.BlankMap = False

            Me.EE.GUIDAutoUpdateAllowed = enabledAutoUpdateFlagInitialValue
        Catch ex As Exception
            Me.EnableUIUpdates = True
            Me.ReadingFromEE = False
            Me.EE.GUIDAutoUpdateAllowed = enabledAutoUpdateFlagInitialValue
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores each visible Active tap's grid speed in EE as a demand converted by EE.SpeedInByte,
    ''' and zeroes every other tap. It does nothing while ReadingFromEE is set. The tap count is
    ''' reparsed from the combo text into a local, which stays 0 if the text is not numeric.
    ''' </summary>
    Private Sub WriteDemandsToEE()
        Dim numtaps As Integer, cols, i As Integer, thedemand As Integer, ct As Integer, thetap As UserMemory.Tap

        If IsNumeric(Me.cboNumTaps.Text) Then
            numtaps = Integer.Parse(Me.cboNumTaps.Text)
        End If

        If Not Me.ReadingFromEE Then
            If Not IsNothing(Me.m_EE) Then
                ' Writing demands puts the memory object into constant speed mode.
                Me.m_EE.Constant_Speed_Mode = True
            End If

            For cols = 1 To Me.tapsgrid.Cols.Count - 1
                ct = cols - 1
                ' Every grid column past the label column must map to a defined tap; a column
                ' without one throws before the remaining demands are written.
                If Not [Enum].IsDefined(GetType(UserMemory.Tap), ct) Then
                    Throw New ArgumentOutOfRangeException("thistap")
                End If
                thetap = CType(ct, UserMemory.Tap)

                If Me.tapsgrid.Cols(cols).Visible AndAlso Me.EE.TapActive(CType(cols - 1, UserMemory.Tap), numtaps) = UserMemory.TapState.Active Then
                    If IsNumeric(Me.tapsgrid.Item(GridRows.Speed, cols)) Then
                        thedemand = Convert.ToInt32(Me.tapsgrid.Item(GridRows.Speed, cols))
                        Me.EE.Demand(thetap) = EE.SpeedInByte(thedemand)
                        ' The cell is rewritten with the RPM read back from the stored byte, so
                        ' the grid shows the speed after conversion rather than the typed value.
                        Me.tapsgrid.Item(GridRows.Speed, cols) = Format(Me.SpeedInRPM(ct), SP_FORMAT)
                    Else
                        Me.EE.Demand(thetap) = 0
                    End If
                Else
                    Me.EE.Demand(thetap) = 0
                End If
            Next

            ' At 460 V, Tap2 mirrors Tap1 and Tap5 mirrors Tap4, but only when the source demand
            ' is nonzero; otherwise they keep the zero written in the loop, since their columns
            ' are hidden.
            If Me.EE.ProgramExpectedVoltage(True).StartsWith("460") Then
                If Me.EE.Demand(UserMemory.Tap.Tap1) > 0 Then
                    Me.EE.Demand(UserMemory.Tap.Tap2) = Me.EE.Demand(UserMemory.Tap.Tap1)
                End If
                If Me.EE.Demand(UserMemory.Tap.Tap4) > 0 Then
                    Me.EE.Demand(UserMemory.Tap.Tap5) = Me.EE.Demand(UserMemory.Tap.Tap4)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores each visible Active tap's rotation from row 2 and sets every other tap to CCW; any
    ''' text other than CW, including empty, is stored as CCW. It does nothing while ReadingFromEE
    ''' is set.
    ''' </summary>
    Private Sub WriteRotationDirectionToEE()
        Dim numtaps As Integer, i As Integer, rotdirect As UserMemory.Rotation_Direction, thetap As UserMemory.Tap

        If IsNumeric(Me.cboNumTaps.Text) Then
            numtaps = Integer.Parse(Me.cboNumTaps.Text)
        End If

        If Not Me.ReadingFromEE Then
            For i = 1 To Me.tapsgrid.Cols.Count - 1
                thetap = CType(i - 1, UserMemory.Tap)
                If Me.tapsgrid.Cols(i).Visible AndAlso Me.EE.TapActive(CType(i - 1, UserMemory.Tap), numtaps) = UserMemory.TapState.Active Then
                    Dim theval As String = Me.tapsgrid.Item(GridRows.RotDir, i)
                    Select Case theval
                        Case "CCW"
                            rotdirect = UserMemory.Rotation_Direction.CCW
                        Case "CW"
                            rotdirect = UserMemory.Rotation_Direction.CW
                        Case Else
                            rotdirect = UserMemory.Rotation_Direction.CCW
                    End Select
                    Me.EE.Rotation(thetap) = rotdirect
                Else
                    Me.EE.Rotation(thetap) = UserMemory.Rotation_Direction.CCW
                End If
            Next

            ' At 460 V, Tap2 and Tap5 always copy the directions of Tap1 and Tap4, whatever those
            ' directions are.
            If Me.EE.ProgramExpectedVoltage(True).StartsWith("460") Then
                Me.EE.Rotation(UserMemory.Tap.Tap2) = Me.EE.Rotation(UserMemory.Tap.Tap1)
                Me.EE.Rotation(UserMemory.Tap.Tap5) = Me.EE.Rotation(UserMemory.Tap.Tap4)
            End If
        End If
    End Sub
#End Region

End Class
