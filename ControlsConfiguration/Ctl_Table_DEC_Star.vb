' Shows and edits a grid of per-tap demands held in a UserMemoryDECStar object. Assigning EE
' stamps the fixed grid labels once, then refreshes every cell from the memory object. Each
' committed cell edit is checked in ValidateEdit, written back by WriteDemandToEE or
' WriteKMultiplierToEE, and then followed by a full refresh. Demands move between stored counts
' and display units through ProperDemand and ConvertDemand. In AltKMultipliers mode the first two
' columns instead hold multipliers stored as counts of 1/128. EnableUIUpdates stops nested
' refreshes, and ReadingFromEE stops write-backs while it is set.
Imports System.ComponentModel
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ECM_Toolbox_Exception_Lib

Partial Public Class Ctl_Table_DEC_Star

#Region "Private Members"
    Private Const PCT_FORMAT As String = "0.00"   ' Percent format will be "0.00"
    Private Const VAL_FORMAT As String = "0"      ' Value format will be "0"

    ''' <summary>
    ''' Grid column indexes, which must match the grid's column layout. When AltKMultipliers is on,
    ''' Min_AltK2SpdLo holds the K2SpdLo multiplier and Max_KEm holds KEm; the other columns always
    ''' hold demands.
    ''' </summary>
    Private Enum GridCols
        Hdr = 0
        Min_AltK2SpdLo
        Max_KEm
        Cool
        HP
        BU
        Footer
    End Enum

    ''' <summary>
    ''' Grid row indexes. TA to TD are editable demand rows that map to taps. TVspd and TTstat are
    ''' locked rows that show tap assignments.
    ''' </summary>
    Private Enum GridRows
        Hdr = 0
        TA
        TB
        TC
        TD
        TVspd
        TTstat
        Footer
    End Enum

    ''' <summary>
    ''' While set, WriteDemandToEE and WriteKMultiplierToEE return without writing anything.
    ''' </summary>
    Private ReadingFromEE As Boolean = False
    ''' <summary>
    ''' Cleared while the grid is being filled, so UpdateUserInterface exits at once if it is
    ''' reached again during a refresh or during SetUIDefaults.
    ''' </summary>
    Private EnableUIUpdates As Boolean = True
    ''' <summary>
    ''' Keeps SetUIDefaults to a single run, because it adds the named grid styles.
    ''' </summary>
    Private UIInitialized As Boolean = False
    Private WithEvents m_EE As UserMemoryDECStar
    Private InitMMap As Boolean = True

#End Region

#Region "Public interface"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Setting EE ignores Nothing. For a real object the order is: store it, run the one-time
    ''' defaults, read, then refresh with the object's own OpMode. The refresh needs the styles and
    ''' labels from SetUIDefaults to be in place first.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property EE() As UserMemoryDECStar
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemoryDECStar)
            If value IsNot Nothing Then ' in case some idiot sets us to nothing
                m_EE = value
                If Not UIInitialized Then SetUIDefaults()
                ReadFromEE()
                UpdateUserInterface(EE.OpMode) 'Update object with current values.
            End If
        End Set
    End Property

#End Region

#Region "Private Members"

    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return (m_EE IsNot Nothing)
        End Get
    End Property


    ''' <summary>
    ''' Chooses AirflowDemandMax in airflow regulation and DemandMax otherwise, then converts it
    ''' from EnglishMetric into the display units. Convert.ToInt16 rounds to the nearest whole
    ''' number, with halves going to the even neighbour.
    ''' </summary>
    Private ReadOnly Property UserEntryDemandMax() As Short
        Get
            'EE.DemandMax has the max torque/airflow value in the current units coversion.
            Dim demandMax As Short
            If EE.RegMode = RegulationMode.Airflow Then
                demandMax = EE.AirflowDemandMax()
            Else
                demandMax = EE.DemandMax()
            End If
            Return Convert.ToInt16(CSng(EE.ConvertDemand(demandMax, UnitsType.EnglishMetric, EE.DemandUnits)))
        End Get
    End Property


    Private ReadOnly Property MinValidDemand() As Short
        Get
            Return Convert.ToInt16(CSng(EE.ConvertDemand(EE.DemandFloor(), UnitsType.EnglishMetric, EE.DemandUnits)))
        End Get
    End Property

    ''' <summary>
    ''' Unlike UserEntryDemandMax, this always uses DemandMax, whatever the regulation mode.
    ''' </summary>
    Private ReadOnly Property MaxValidDemand() As Short
        Get
            Return Convert.ToInt16(CSng(EE.ConvertDemand(EE.DemandMax(), UnitsType.EnglishMetric, EE.DemandUnits)))
        End Get
    End Property


    ''' <summary>
    ''' Returns an empty string when the units are not recognised, or when EnglishMetric or SI units
    ''' are paired with a regulation mode other than airflow or torque.
    ''' </summary>
    Private ReadOnly Property DemandUnitsString() As String
        Get
            Select Case EE.DemandUnits
                Case UnitsType.Percent
                    Return "%"
                Case UnitsType.EnglishMetric
                    If EE.RegMode = RegulationMode.Airflow Then
                        Return "ft^3/min"
                    ElseIf EE.RegMode = RegulationMode.Torque Then
                        Return "oz-ft"
                    End If
                Case UnitsType.SI
                    If EE.RegMode = RegulationMode.Airflow Then
                        Return "m^3/hr"
                    ElseIf EE.RegMode = RegulationMode.Torque Then
                        Return "Nm"
                    End If
            End Select
            Return String.Empty
        End Get
    End Property


#End Region

#Region "User interaction"

    Public Event HelpTextChanged(ByVal helpText As String)

    ''' <summary>
    ''' Accepts 0 up to UserEntryDemandMax inclusive. On failure it shows a message box, so the
    ''' caller only has to cancel the edit.
    ''' </summary>
    Private Function IsValidDemand(ByVal demandInDispUnits As Short) As Boolean
        ' Note that demands in program memory (governors) are pre-reversed by
        ' definition, so we don't have to worry about byte reversal.
        Dim maxDemand As Short = UserEntryDemandMax()
        If demandInDispUnits < 0 OrElse demandInDispUnits > maxDemand Then
            MsgBox(String.Format("Demand value must be in the range 0 to {0}", maxDemand), MsgBoxStyle.OkOnly, "Input Error")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Only cells in rows up to TD and columns Min_AltK2SpdLo to BU are checked; edits anywhere
    ''' else are accepted unchanged. Text that is not numeric cancels the edit, which keeps the
    ''' editor open.
    ''' </summary>
    Private Sub tapsgrid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles tapsgrid.ValidateEdit
        Dim s As String = tapsgrid.Editor.Text
        If (e.Row < GridRows.Hdr OrElse e.Row > GridRows.TD OrElse e.Col <= GridCols.Hdr OrElse e.Col > GridCols.BU) Then
            e.Cancel = False
            Exit Sub
        End If

        If Not IsNumeric(s) Then
            MsgBox("Demand value must be numeric.", MsgBoxStyle.OkOnly, "Input Error")
            e.Cancel = True
            Exit Sub
        End If

        Dim demand As Double = Double.Parse(s)
        ' In multiplier mode the first two columns accept any value from 0 to 2, including
        ' fractions. Every other demand cell goes through the demand range check.
        If EE.AltKMultipliers AndAlso e.Col = GridCols.Min_AltK2SpdLo Then
            If demand < 0 OrElse demand > 2 Then
                MsgBox("K2SpdLo value must be in the range 0 to 2", MsgBoxStyle.OkOnly, "Input Error")
                e.Cancel = True
            End If
        ElseIf EE.AltKMultipliers AndAlso e.Col = GridCols.Max_KEm Then
            If demand < 0 OrElse demand > 2 Then
                MsgBox("KEm value must be in the range 0 to 2", MsgBoxStyle.OkOnly, "Input Error")
                e.Cancel = True
            End If
        ElseIf Not IsValidDemand(CShort(Math.Max(Short.MinValue, Math.Min(Short.MaxValue, demand)))) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' After the write, the whole grid is refreshed from EE so the cell shows the stored, rounded
    ''' value. For example, a multiplier entered as 1.234 is stored as 158 and redisplayed as 1.23.
    ''' </summary>
    Private Sub tapsgrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit
        'Write the demand into EE().
        If EE.AltKMultipliers Then
            WriteKMultiplierToEE(e.Row, e.Col)
        Else
            WriteDemandToEE(e.Row, e.Col)
        End If

        'Update object with current values.
        UpdateUserInterface(EE.OpMode)
    End Sub

    ''' <summary>
    ''' Turns off grid editing and disables the four text boxes. Nothing in this class turns them
    ''' back on.
    ''' </summary>
    Public Sub DisableInteraction()
        tapsgrid.AllowEditing = False
        txtMaxDemandUnits.Enabled = False
        txtMaxDemandValue.Enabled = False
        txtRangeUnits.Enabled = False
        txtValueRange.Enabled = False
    End Sub

#End Region

#Region "Composite UI state updates"

    ''' <summary>
    ''' Stamps the UI with the values that will never change according to different configurations.
    ''' </summary>
    Private Sub SetUIDefaults()
        EnableUIUpdates = False
        ' Each style is created from the grid's Normal style and differs only in back colour.
        ' SetRowLock and SetColumnLock look these styles up by name, so they can only run after
        ' this point.
        tapsgrid.Styles.Add("Locked", tapsgrid.Styles("Normal")).BackColor = Color.LightSteelBlue
        tapsgrid.Styles.Add("Unlocked", tapsgrid.Styles("Normal")).BackColor = Color.White

        'Set taps grid message values.
        tapsgrid.Item(GridRows.TA, GridCols.Hdr) = "A"
        tapsgrid.Item(GridRows.TB, GridCols.Hdr) = "B"
        tapsgrid.Item(GridRows.TC, GridCols.Hdr) = "C"
        tapsgrid.Item(GridRows.TD, GridCols.Hdr) = "D"
        tapsgrid.Item(GridRows.TVspd, GridCols.Hdr) = "VSpd Tap"
        tapsgrid.Item(GridRows.TTstat, GridCols.Hdr) = "Tstat Tap"

        'VSpd Tap.
        SetRowLock(GridRows.TVspd, GridRows.TVspd, True)
        tapsgrid.Item(GridRows.TVspd, GridCols.Min_AltK2SpdLo) = "Cool"
        tapsgrid.Item(GridRows.TVspd, GridCols.Max_KEm) = "Cool"
        tapsgrid.Item(GridRows.TVspd, GridCols.Cool) = ""
        tapsgrid.Item(GridRows.TVspd, GridCols.HP) = ""
        tapsgrid.Item(GridRows.TVspd, GridCols.BU) = "Heat"

        'Tstat Tap.
        SetRowLock(GridRows.TTstat, GridRows.TTstat, True)
        tapsgrid.Item(GridRows.TTstat, GridCols.Min_AltK2SpdLo) = ""
        tapsgrid.Item(GridRows.TTstat, GridCols.Max_KEm) = ""
        tapsgrid.Item(GridRows.TTstat, GridCols.Cool) = "Cool"
        tapsgrid.Item(GridRows.TTstat, GridCols.HP) = "Cool"
        tapsgrid.Item(GridRows.TTstat, GridCols.BU) = "Heat"

        EnableUIUpdates = True
        UIInitialized = True
    End Sub

    ''' <summary>
    ''' Rejects integers that are not a defined Tap value. Otherwise it resets that tap's demand to
    ''' 0 and its rotation to clockwise.
    ''' </summary>
    Private Sub ClearEETapSpecificSettings(ByVal tapnum As Integer)
        If Not [Enum].IsDefined(GetType(Tap), tapnum) Then
            Throw New ArgumentOutOfRangeException("thistap")
        End If
        Dim thistap As Tap = CType(tapnum, Tap)
        EE.Demand(thistap) = 0
        EE.Rotation(CType(tapnum, Tap)) = Rotation_Direction.Clockwise
    End Sub

    ''' <summary>
    ''' With the default NotDefined mode, both tap rows and the grid stay visible. Tstat hides the
    ''' VSpd row, VRelay hides the Tstat row, and OffOnly hides the whole grid. Any exception is
    ''' wrapped in CustomerConfigException.
    ''' </summary>
    Public Sub UpdateUserInterface(Optional ByVal objOpMode As OperatingMode = OperatingMode.NotDefined)
        If Not EEIsSet OrElse Not EnableUIUpdates Then Exit Sub

        EnableUIUpdates = False

        Dim SaveUpdates As Boolean ' Original value False is initialized in if statement below.
        If EE IsNot Nothing Then
            ' GUIDAutoUpdateAllowed is switched off for the whole refresh and then restored to its
            ' previous value, so a caller that had it off keeps it off.
            SaveUpdates = EE.GUIDAutoUpdateAllowed()
            EE.GUIDAutoUpdateAllowed() = False
        End If
        Try
            'Show and hide the Vspd row.
            If objOpMode = ECM_Objects.UserMemory.OperatingMode.Tstat Then
                tapsgrid.Rows(GridRows.TVspd).Visible = False
            Else
                tapsgrid.Rows(GridRows.TVspd).Visible = True
            End If

            'Show and hide the thermostat row.
            If objOpMode = ECM_Objects.UserMemory.OperatingMode.VRelay Then
                tapsgrid.Rows(GridRows.TTstat).Visible = False
            Else
                tapsgrid.Rows(GridRows.TTstat).Visible = True
            End If

            'Show and hide the tap grid.
            If objOpMode = ECM_Objects.UserMemory.OperatingMode.OffOnly Then
                tapsgrid.Visible = False
            Else
                tapsgrid.Visible = True
            End If

            ' The first two column headers change with AltKMultipliers, to match how
            ' UpdateTableValues formats those columns.
            If EE.AltKMultipliers Then
                tapsgrid.Item(GridRows.Hdr, GridCols.Min_AltK2SpdLo) = "K2SpdLo"
                tapsgrid.Item(GridRows.Hdr, GridCols.Max_KEm) = "KEm"
            Else
                tapsgrid.Item(GridRows.Hdr, GridCols.Min_AltK2SpdLo) = "Min"
                tapsgrid.Item(GridRows.Hdr, GridCols.Max_KEm) = "Max"
            End If

            ' Labels come first, then demand cells, then tap-assignment rows. Each step reads its
            ' values straight from EE.
            UpdateMaxDemandLabel()
            UpdateValueRangeLabel()
            UpdateTableValues()
            UpdateTableTapValues()

        Catch ex As Exception

            Throw New CustomerConfigException("Customer Configuration Update User Interface Error", ex)

        End Try

        EnableUIUpdates = True

        If EE IsNot Nothing Then
            EE.GUIDAutoUpdateAllowed() = SaveUpdates
        End If

    End Sub

    ''' <summary>
    ''' Updates all values on the tap grib and based on the tap.
    ''' </summary>
    ''' <remarks>This should be called anytime the operating mode or T_Stat tap is changed.</remarks>
    Private Sub UpdateTableTapValues()
        'Show and hide the Tap labels and Vspd.
        tapsgrid.Item(GridRows.TVspd, GridCols.Min_AltK2SpdLo) = EE.MinVSpdTap
        tapsgrid.Item(GridRows.TVspd, GridCols.HP) = EE.HeatPumpVSpdTap
        tapsgrid.Item(GridRows.TVspd, GridCols.BU) = EE.BackupVSpdTap
        tapsgrid.Item(GridRows.TVspd, GridCols.Max_KEm) = EE.MaxVSpdTap
        tapsgrid.Item(GridRows.TVspd, GridCols.Cool) = EE.CoolVSpdTap

        'Show and hide Tap labels and T-Stat.
        tapsgrid.Item(GridRows.TTstat, GridCols.BU) = EE.BackupTstatTap
        tapsgrid.Item(GridRows.TTstat, GridCols.Min_AltK2SpdLo) = EE.MinTstatTap
        tapsgrid.Item(GridRows.TTstat, GridCols.Max_KEm) = EE.MaxTstatTap
        tapsgrid.Item(GridRows.TTstat, GridCols.HP) = EE.HeatPumpTstatTap
        tapsgrid.Item(GridRows.TTstat, GridCols.Cool) = EE.CoolTstatTap
    End Sub

    ''' <summary>
    ''' Fills the 4x5 block of rows TA to TD and columns Min_AltK2SpdLo to BU. Demands are converted
    ''' to display units, with up to two decimals under torque regulation and whole numbers
    ''' otherwise. Multiplier cells show the raw count divided by 128; for example, 192 is shown as
    ''' "1.5".
    ''' </summary>
    Private Sub UpdateTableValues()
        Dim demand As Short

        For col As GridCols = GridCols.Min_AltK2SpdLo To GridCols.BU
            For row As GridRows = GridRows.TA To GridRows.TD
                demand = EE.Demand(TableRowToTap(row), TableColToDemandMode(col))

                If Not EE.AltKMultipliers OrElse (col <> GridCols.Min_AltK2SpdLo AndAlso col <> GridCols.Max_KEm) Then
                    If EE.RegMode() = RegulationMode.Torque Then
                        tapsgrid.Item(row, col) = DemandInDisplay(demand).ToString("0.##")
                    Else
                        tapsgrid.Item(row, col) = DemandInDisplay(demand).ToString("0")
                    End If
                Else
                    tapsgrid.Item(row, col) = (demand / 128.0F).ToString("0.##")
                End If
            Next
        Next
    End Sub

    Private Sub UpdateMaxDemandLabel()
        ' This relies on an implicit Short-to-String conversion of the display-unit maximum.
        txtMaxDemandValue.Text = UserEntryDemandMax()
        If EE.RegMode = RegulationMode.Airflow Then
            lblMaxDemand.Text = "Max Airflow Demand:"
        Else
            lblMaxDemand.Text = "Max Torque Demand:"
        End If
        txtMaxDemandUnits.Text = DemandUnitsString()
    End Sub

    Private Sub UpdateValueRangeLabel()
        ' Uses the same maximum that IsValidDemand enforces, so the displayed range matches
        ' validation.
        txtValueRange.Text = String.Format("0 - {0}", UserEntryDemandMax())
        txtRangeUnits.Text = DemandUnitsString()
    End Sub

    ''' <summary>
    ''' Turns a stored count into its proper value with ProperDemand, then converts that from
    ''' EnglishMetric into the selected display units.
    ''' </summary>
    Private Function DemandInDisplay(ByVal demandInByte As Short) As Double
        Dim demandInProperFormat As Double = EE.ProperDemand(demandInByte)
        Return EE.ConvertDemand(demandInProperFormat, UnitsType.EnglishMetric, EE.DemandUnits)
    End Function

    ''' <summary>
    ''' The reverse of DemandInDisplay: display units are converted to EnglishMetric, then to a
    ''' stored count.
    ''' </summary>
    Private Function DemandInByte(ByVal demandInDisp As Double) As Short
        Dim demandInEnglishMetric As Double = EE.ConvertDemand(demandInDisp, EE.DemandUnits, UnitsType.EnglishMetric)
        Return EE.ProperDemandInByte(demandInEnglishMetric, False)
    End Function

    ''' <summary>
    ''' Only the four demand rows map to taps. Any other row throws InvalidEnumArgumentException, so
    ''' callers must stay within TA to TD.
    ''' </summary>
    Private Function TableRowToTap(ByVal row As GridRows) As Tap
        Select Case row
            Case GridRows.TA
                Return Tap.TA
            Case GridRows.TB
                Return Tap.TB
            Case GridRows.TC
                Return Tap.TC
            Case GridRows.TD
                Return Tap.TD
            Case Else
                Throw New System.ComponentModel.InvalidEnumArgumentException
        End Select
    End Function

    ''' <summary>
    ''' Only the five data columns have a demand mode. The header and footer columns throw.
    ''' </summary>
    Private Function TableColToDemandMode(ByVal col As GridCols) As Demand_Mode
        Select Case col
            Case GridCols.Min_AltK2SpdLo
                Return Demand_Mode.OZ_MIN_ALTK2SPDLO
            Case GridCols.Max_KEm
                Return Demand_Mode.OZ_MAX_KEM
            Case GridCols.Cool
                Return Demand_Mode.OZ_COOL
            Case GridCols.HP
                Return Demand_Mode.OZ_HEATPUMP
            Case GridCols.BU
                Return Demand_Mode.OZ_BACKUP
            Case Else
                Throw New System.ComponentModel.InvalidEnumArgumentException
        End Select
    End Function

    ''' <summary>
    ''' Sets appropriate style and locks some cells in the Custom Table Range.
    ''' </summary>
    ''' <param name="col1">First column to lock or unlock.</param>
    ''' <param name="col2">Last column to lock or unlock.</param>
    ''' <param name="lock">Lock or unlock the cells.</param>
    Private Sub SetColumnLock(ByVal col1 As Integer, ByVal col2 As Integer, ByVal lock As Boolean)
        ' An empty range (col1 > col2) does nothing. Both ends are inclusive.
        If col1 > col2 Then Exit Sub
        For c As Integer = col1 To col2
            If lock Then
                tapsgrid.Cols.Item(c).AllowEditing = False
                tapsgrid.Cols.Item(c).Style = tapsgrid.Styles("Locked")
            Else
                tapsgrid.Cols.Item(c).AllowEditing = True
                tapsgrid.Cols.Item(c).Style = tapsgrid.Styles("Unlocked")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets appropriate style and locks some cells in the Custom Table Range.
    ''' </summary>
    ''' <param name="row1">First row to lock or unlock.</param>
    ''' <param name="row2">Last row to lock or unlock.</param>
    ''' <param name="lock">Lock or unlock the cells.</param>
    Private Sub SetRowLock(ByVal row1 As Integer, ByVal row2 As Integer, ByVal lock As Boolean)
        If row1 > row2 Then Exit Sub
        For r As Integer = row1 To row2
            If lock Then
                tapsgrid.Rows.Item(r).AllowEditing = False
                tapsgrid.Rows.Item(r).Style = tapsgrid.Styles("Locked")
            Else
                tapsgrid.Rows.Item(r).AllowEditing = True
                tapsgrid.Rows.Item(r).Style = tapsgrid.Styles("Unlocked")
            End If
        Next
    End Sub

#End Region

#Region "Read and write raw data from EE"

    ''' <summary>
    ''' GUIDAutoUpdateAllowed, EnableUIUpdates and ReadingFromEE are saved or set, then restored. A
    ''' failure is wrapped in CustomerConfigException.
    ''' </summary>
    Private Sub ReadFromEE()
        Dim SaveUpdates As Boolean = EE.GUIDAutoUpdateAllowed
        Try
            EE.GUIDAutoUpdateAllowed = False
            EnableUIUpdates = False
            ReadingFromEE = True

            EnableUIUpdates = True
            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = SaveUpdates
        Catch ex As Exception
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The cell text is parsed back, negatives are raised to 0, and the result is stored as a count
    ''' through DemandInByte. The upper limit was already enforced by ValidateEdit.
    ''' </summary>
    Private Sub WriteDemandToEE(ByVal row As GridRows, ByVal col As GridCols)
        If ReadingFromEE Then Exit Sub
        Dim demand As Double = Double.Parse(tapsgrid.Item(row, col).ToString())
        'Confirm the demand between the min and max being displayed.
        If demand < 0 Then demand = 0
        EE.Demand(TableRowToTap(row), TableColToDemandMode(col)) = DemandInByte(demand)
    End Sub

    ''' <summary>
    ''' In multiplier mode the Cool, HP and BU columns still hold ordinary demands, so they go to
    ''' WriteDemandToEE. Only the first two columns are treated as multipliers.
    ''' </summary>
    Private Sub WriteKMultiplierToEE(ByVal row As GridRows, ByVal col As GridCols)
        If ReadingFromEE Then Exit Sub
        Dim demand As Double = Double.Parse(tapsgrid.Item(row, col).ToString())
        If col = GridCols.Cool OrElse col = GridCols.HP OrElse col = GridCols.BU Then
            WriteDemandToEE(row, col)
        Else
            'Confirm the demand is between the min and max being displayed.
            If demand < 0 Then
                demand = 0
            ElseIf demand > 2 Then
                demand = 2
            End If

            ' The multiplier is stored as a fixed-point count of 1/128 steps, rounded to nearest.
            ' For example, 1.5 gives 1.5 * 128 = 192.
            Dim EEValue As Short = Convert.ToInt16(demand * 128)
            ' A multiplier of exactly 2 gives 256, which is capped at 255, so the largest stored
            ' value shows as 1.99.
            If EEValue = 256 Then EEValue = 255

            EE.Demand(TableRowToTap(row), TableColToDemandMode(col)) = EEValue
        End If
    End Sub

    ''' <summary>
    ''' Raises HelpTextChanged with text that names the top-left row and column of the new
    ''' selection.
    ''' </summary>
    Private Sub OnTapsGridSelChanged(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles tapsgrid.AfterSelChange
        Dim s As String = String.Format("TODO: Help Text: Row {0} Col {1}", e.NewRange.r1, e.NewRange.c1)
        RaiseEvent HelpTextChanged(s)
    End Sub

    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Passes on the tooltip text of the control that was entered. DirectCast throws
        ' InvalidCastException if sender is not a Control.
        RaiseEvent HelpTextChanged(_toolTips.GetToolTip(DirectCast(sender, Control)))
    End Sub

#End Region

End Class
