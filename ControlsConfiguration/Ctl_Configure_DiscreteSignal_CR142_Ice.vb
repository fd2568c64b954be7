' Edits the per-tap speed, on and off slew time and rotation direction held in a
' UserMemoryCR142ICE memory image, using a FlexGrid with one column per tap, and charts the
' programmed speeds as bars. The expected voltage and the input-voltage combo decide which tap
' columns are visible. The tap-count combo, through EE.TapActive, decides which visible columns
' are editable and which are cleared and locked. Data flows from the EE setter through ReadFromEE
' and UpdateUserInterface into the grid. Grid edits are checked in tapsgrid_ValidateEdit, which
' only raises flags; tapsgrid_AfterEdit then writes the flagged kinds of value back to memory and
' redraws. The ReadingFromEE flag is shared state that stops the write methods from running while
' the combos are being loaded.
Option Explicit On
Option Strict On

Imports C1.Win.C1Chart
Imports C1.Win.C1FlexGrid

Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ECM_Toolbox_Exception_Lib

Public Class Ctl_Configure_DiscreteSignal_CR142_Ice

    ''' <summary>
    ''' Memory image that every read, write and redraw goes through. Initialize fills it with a
    ''' default instance, and the EE setter replaces it, so the code that calls EE unguarded does
    ''' not see Nothing.
    ''' </summary>
    Private WithEvents m_EE As ECM_Objects.UserMemoryCR142ICE


#Region " Constant Declarations "
    Private Const SP_FORMAT As String = "0"
    ''' <summary>
    ''' Lowest accepted non-zero speed. A speed of 0 is accepted even though it is below this value.
    ''' </summary>
    Private Const MinSpeed As Single = 200 'RPM
    Private Const MaxSpeed As Single = 1200 'RPM
    ''' <summary>
    ''' Upper speed limit when EE.SpeedRange is High_Speed_Motor; MaxSpeedForMotor chooses between
    ''' this and MaxSpeed.
    ''' </summary>
    Private Const MaxSpeedForHSMotor As Single = 1800 'RPM

    Private MinSpeedDifference As Double = 0.004
    Private MinSpeedDifferenceMultiplier As Double = 1 + MinSpeedDifference
    Private m_ZALVOLORUser As Boolean = False

#End Region ' " Constant Declarations "

#Region " Private Member Variables "
    ''' <summary>
    ''' True only while ReadFromEE pushes memory values into the combos. Combo events fire during
    ''' that time, and the flag makes cboNumTaps_SelectedValueChanged and the three Write methods
    ''' skip their writes, so half-loaded grid contents are not written back to memory.
    ''' </summary>
    Private ReadingFromEE As Boolean = False
    ''' <summary>
    ''' Turned off while SetUIDefaults and ReadFromEE set up controls, and turned back on
    ''' afterwards.
    ''' </summary>
    Private EnableUIUpdates As Boolean
    ''' <summary>
    ''' The three *Updated flags are set by tapsgrid_ValidateEdit for the row being edited.
    ''' tapsgrid_AfterEdit reads and resets them, so only the kind of value that changed is written
    ''' to memory.
    ''' </summary>
    Private SpeedUpdated As Boolean = False
    Private SlewUpdated As Boolean = False
    Private RotDirUpdated As Boolean = False
    ''' <summary>
    ''' Tap count taken from cboNumTaps. UpdateUserInterface and UpdateChart use this field, while
    ''' the Write methods parse their own copy from the combo text.
    ''' </summary>
    Private numtaps As Integer = 0
    Private UIInitialized As Boolean = False
#End Region ' " Private Members "

#Region " Private Enumerations "
    ''' <summary>
    ''' Grid column indexes. A tap column sits one to the right of its Tap value, so column ColNo is
    ''' tap ColNo - 1 throughout (T0 is tap 0, T3 is tap 3), and column 0 holds the row labels.
    ''' </summary>
    Private Enum GridCols As Integer
        Hdr = 0
        T0
        T1
        T2
        T3
        T4
        T5
        T6
        T7
        T8
        Footer
    End Enum

    ''' <summary>
    ''' Grid row indexes. Row 0 holds the column headers, and each later row holds one setting for
    ''' every tap.
    ''' </summary>
    Private Enum GridRows As Integer
        Hdr = 0
        OnSlew
        OffSlew
        Speed
        RotDir
        Footer
    End Enum

#End Region ' " Private Enumeration "

#Region " Construction "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs after InitializeComponent because it styles and fills the designer-created grid and
        ' combos.
        Initialize()
    End Sub

#End Region ' " Construction "

#Region " Public Properties "
    ''' <summary>
    ''' Setting a new memory image reloads the whole control. Styles are set up once, the combos are
    ''' loaded from memory, the grid is redrawn, and the tap-count list is rebuilt. Assigning
    ''' Nothing is ignored and keeps the current image.
    ''' </summary>
    Public Property EE() As UserMemoryCR142ICE
        Get
            Return m_EE
        End Get
        Set(ByVal Value As UserMemoryCR142ICE)
            If Not Value Is Nothing Then
                m_EE = Value
                If Not UIInitialized Then
                    SetUIDefaults()
                End If
                ReadFromEE()
                UpdateUserInterface()
                UpdateAvailableTaps()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing this value redraws the grid so that the slew rows are shown or hidden at once.
    ''' </summary>
    Public Property ZALVOLORUser As Boolean
        Get
            Return m_ZALVOLORUser
        End Get
        Set(ByVal Value As Boolean)
            m_ZALVOLORUser = Value
            UpdateUserInterface()
        End Set
    End Property

    ''' <summary>
    ''' Stores the value in InitMMap; ReadFromEE sets it to False after each load.
    ''' </summary>
    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal Value As Boolean)
            InitMMap = Value
        End Set
    End Property

    Private InitMMap As Boolean = True

#End Region ' " Public Properties "

#Region " Private Properties "
    ''' <summary>
    ''' Gives 1800 RPM when the memory is set to High_Speed_Motor and 1200 RPM otherwise. It bounds
    ''' both speed validation and the chart's Y axis.
    ''' </summary>
    Private ReadOnly Property MaxSpeedForMotor() As Single
        Get
            If EE.SpeedRange = ECM_Objects.UserMemory.Speed_Range.High_Speed_Motor Then
                Return MaxSpeedForHSMotor
            Else
                Return MaxSpeed
            End If
        End Get
    End Property

#End Region ' " Private Properties "

#Region " Friend Methods "
    ''' <summary>
    ''' Puts the control into a view-only state by disabling both combos and grid editing. Nothing
    ''' in this class turns editing back on.
    ''' </summary>
    Public Sub DisableInteraction()
        Me.cboInputVoltage.Enabled = False
        Me.cboNumTaps.Enabled = False
        Me.tapsgrid.AllowEditing = False
    End Sub
#End Region ' " Friend Methods "

#Region " Event Handlers "

    Private Sub Ctl_Configure_DiscreteSignal_CR142_Ice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Selected index 1 means line voltage, and any other index, including -1 for no selection,
    ''' means 24 V. The tap-count list is rebuilt before the redraw, because the allowed counts and
    ''' the visible columns both depend on the new voltage.
    ''' </summary>
    Private Sub cboInputVoltage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboInputVoltage.SelectedIndexChanged

        If cboInputVoltage.SelectedIndex = 1 Then
            EE.ProgramExpectedInputVoltage = Ctl_Voltage_Level.Line_Voltage
        Else
            EE.ProgramExpectedInputVoltage = Ctl_Voltage_Level.Ctl_Voltage_24
        End If

        UpdateAvailableTaps()
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Text that is not numeric leaves numtaps at its previous value. The grid is redrawn with the
    ''' new count first, so the slew and demand writes then see the new locked and unlocked columns;
    ''' for example, locked columns get their demand set to 0.
    ''' </summary>
    Private Sub cboNumTaps_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNumTaps.SelectedValueChanged
        If IsNumeric(Me.cboNumTaps.Text) Then
            Me.numtaps = Convert.ToInt16(Me.cboNumTaps.Text)
        End If
        UpdateUserInterface()

        If Not ReadingFromEE Then
            WriteSlewsToEE()
            WriteDemandsToEE()
        End If
    End Sub

    ''' <summary>
    ''' Validates a cell edit before the grid commits it. Cells outside the header-to-RotDir rows or
    ''' the header-to-T8 columns pass unchecked. For the Speed row, a non-numeric value, a non-zero
    ''' value under 200, or a value over MaxSpeedForMotor cancels the edit and shows a message; for
    ''' example, 150 and 1500 are rejected on a regular motor, while 0 and 1500 are accepted on a
    ''' high-speed motor.
    ''' </summary>
    Private Sub tapsgrid_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles tapsgrid.ValidateEdit
        Dim temp As String = tapsgrid.Editor.Text, selectedTap As Tap, r As Integer = e.Row, c As Integer = e.Col

        If (r < GridRows.Hdr Or r > GridRows.RotDir) Or (c < GridCols.Hdr Or c > GridCols.T8) Then
            e.Cancel = False
            Return
        End If

        ' Maps the edited column back to a Tap for the current voltage combination, using column =
        ' tap + 1. A column that is not listed leaves selectedTap at the Tap default value.
        If EE.ProgramExpectedVoltage.StartsWith("460") Then
            If EE.ProgramExpectedInputVoltage = Ctl_Voltage_Level.Line_Voltage Then
                If c = Tap.Tap_0 + 1 Then
                    selectedTap = Tap.Tap_0
                End If
            Else
                If c = Tap.Tap_1 + 1 Then
                    selectedTap = Tap.Tap_1
                ElseIf c = Tap.Tap_3 + 1 Then
                    selectedTap = Tap.Tap_3
                ElseIf c = Tap.Tap_4 + 1 Then
                    selectedTap = Tap.Tap_4
                End If
            End If
        Else
            If EE.ProgramExpectedInputVoltage = Ctl_Voltage_Level.Line_Voltage Then
                If c = Tap.Tap_0 + 1 Then
                    selectedTap = Tap.Tap_0
                ElseIf c = Tap.Tap_V + 1 Then
                    selectedTap = Tap.Tap_V
                ElseIf c = Tap.Tap_Vb + 1 Then
                    selectedTap = Tap.Tap_Vb
                ElseIf c = Tap.Tap_Vc + 1 Then
                    selectedTap = Tap.Tap_Vc
                End If
            Else
                If c = Tap.Tap_1 + 1 Then
                    selectedTap = Tap.Tap_1
                ElseIf c = Tap.Tap_2 + 1 Then
                    selectedTap = Tap.Tap_2
                ElseIf c = Tap.Tap_3 + 1 Then
                    selectedTap = Tap.Tap_3
                ElseIf c = Tap.Tap_4 + 1 Then
                    selectedTap = Tap.Tap_4
                ElseIf c = Tap.Tap_5 + 1 Then
                    selectedTap = Tap.Tap_5
                End If
            End If
        End If

        Select Case r
            Case GridRows.OnSlew, GridRows.OffSlew
                SlewUpdated = True
            Case GridRows.Speed
                If Not IsNumeric(temp) Then
                    MsgBox("Speed must be numeric.", MsgBoxStyle.OkOnly, "Input Error")
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Zero is exempt from the minimum so that a speed can be cleared, but it is
                    ' still checked against the maximum.
                    If (CDbl(temp) <> 0 AndAlso CDbl(temp) < MinSpeed) Or (CDbl(temp) > MaxSpeedForMotor) Then
                        MsgBox("Speed must be between " & MinSpeed & " RPM and " & MaxSpeedForMotor & " RPM.", MsgBoxStyle.OkOnly, "Input Error")
                        e.Cancel = True
                        Exit Sub
                    Else
                        ' Passes the new RPM together with the tap's current speed read from
                        ' memory, before WriteDemandsToEE stores the new demand.
                        EE.UpdateSpeedRange(Convert.ToDouble(temp), SpeedInRPM(selectedTap))
                        ' Rounds the entry to a whole RPM in the editor, so 850.6 is committed as
                        ' "851".
                        Me.tapsgrid.Editor.Text = Format(Convert.ToSingle(temp), SP_FORMAT)
                        SpeedUpdated = True
                    End If
                End If
            Case GridRows.RotDir
                RotDirUpdated = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs after the value is committed to the grid. Each flagged kind of value is written to
    ''' memory and its flag is cleared, so the next edit starts clean. The full redraw then replaces
    ''' the cells with values read back from memory.
    ''' </summary>
    Private Sub tapsgrid_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit
        If SpeedUpdated Then
            WriteDemandsToEE()
            SpeedUpdated = False
        End If

        If RotDirUpdated Then
            WriteRotationDirectionToEE()
            RotDirUpdated = False
        End If

        If SlewUpdated Then
            WriteSlewsToEE()
            SlewUpdated = False
        End If

        UpdateUserInterface()
    End Sub

#End Region ' " Event Handlers "

#Region " Private Methods "
    ''' <summary>
    ''' The named MyList style is one shared object. Assigning ComboList changes the list for every
    ''' cell that already uses the style, which works here because both slew rows use the same list.
    ''' </summary>
    Private Sub SetCellAsCombo(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        Dim style As C1.Win.C1FlexGrid.CellStyle
        Dim range As C1.Win.C1FlexGrid.CellRange

        style = tapsgrid.Styles("MyList")
        style.ComboList = list

        range = tapsgrid.GetCellRange(row, col)
        range.Style = style
    End Sub

    ''' <summary>
    ''' Uses a separate shared style, MyList2, so the rotation list does not overwrite the slew list
    ''' kept in MyList.
    ''' </summary>
    Private Sub SetCellAsCombo2(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        Dim style As C1.Win.C1FlexGrid.CellStyle
        Dim range As C1.Win.C1FlexGrid.CellRange

        style = tapsgrid.Styles("MyList2")
        style.ComboList = list

        range = tapsgrid.GetCellRange(row, col)
        range.Style = style
    End Sub

    Private Sub SetCellAsNotCombo(ByVal row As Integer, ByVal col As Integer)
        Dim style As C1.Win.C1FlexGrid.CellStyle
        Dim range As C1.Win.C1FlexGrid.CellRange

        style = tapsgrid.Styles("Normal")

        range = tapsgrid.GetCellRange(row, col)
        range.Style = style
    End Sub

    ''' <summary>
    ''' Locked is a copy of Normal with a light steel blue background; SetUIDefaults creates it.
    ''' </summary>
    Private Sub SetCellStyleToLocked(ByVal row As Integer, ByVal col As Integer)
        Dim range As C1.Win.C1FlexGrid.CellRange

        range = Me.tapsgrid.GetCellRange(row, col)
        range.Style = Me.tapsgrid.Styles("Locked")
    End Sub

    Private Sub SetCellStyleToNormal(ByVal row As Integer, ByVal col As Integer)
        Dim range As C1.Win.C1FlexGrid.CellRange

        range = Me.tapsgrid.GetCellRange(row, col)
        range.Style = Me.tapsgrid.Styles("Normal")
    End Sub

    ''' <summary>
    ''' Creates the custom grid styles, resets the memory to the regular speed range, and loads the
    ''' combos from memory. UIInitialized is set before the redraw so that the EE setter does not
    ''' call this again, which would add the same styles a second time.
    ''' </summary>
    Private Sub SetUIDefaults()
        EnableUIUpdates = False

        Me.tapsgrid.Styles.Add("Locked", Me.tapsgrid.Styles("Normal")).BackColor = Color.LightSteelBlue

        Me.tapsgrid.Styles.Add("MyList")
        Me.tapsgrid.Styles.Add("MyList2")

        EnableUIUpdates = True

        ' With the regular range set, MaxSpeedForMotor starts at 1200 RPM until the memory is
        ' changed.
        EE.SpeedRange = ECM_Objects.UserMemory.Speed_Range.Regular_Speed_Motor

        Select Case EE.ProgramExpectedInputVoltage
            Case Ctl_Voltage_Level.Line_Voltage
                cboInputVoltage.Text = "Line Voltage"
            Case Ctl_Voltage_Level.Ctl_Voltage_24
                cboInputVoltage.Text = "24 V"
        End Select

        Me.cboNumTaps.Text = CStr(EE.Taps)

        UIInitialized = True

        UpdateUserInterface()
        UpdateAvailableTaps()
    End Sub

    ''' <summary>
    ''' Throws ArgumentOutOfRangeException when tapnum is not a defined Tap value, and otherwise
    ''' returns without changing the memory.
    ''' </summary>
    Private Sub ClearEETapSpecificSettings(ByVal tapnum As Integer)
        If Not [Enum].IsDefined(GetType(ECM_Objects.UserMemory.Tap), tapnum) Then
            Throw New ArgumentOutOfRangeException("tapnum")
        End If

    End Sub

    ''' <summary>
    ''' Turns a slew time in seconds into a Slew_Rate by exact Single comparison. Grid text such as
    ''' "13.00" converts to 13.0F and matches. Any value not in the list, including the 0 that
    ''' WriteSlewsToEE uses for non-numeric cells, falls through to Slew_191_7.
    ''' </summary>
    Private Function GetSlewRate(ByVal SlewTime As Single) As ECM_Objects.UserMemory.Slew_Rate

        Select Case SlewTime
            Case 3.8F
                Return Slew_Rate.Slew_3_8
            Case 13.0F
                Return Slew_Rate.Slew_13_0
            Case 25.9F
                Return Slew_Rate.Slew_25_9
            Case 35.5F
                Return Slew_Rate.Slew_35_5
            Case 45.6F
                Return Slew_Rate.Slew_45_6
            Case 53.2F
                Return Slew_Rate.Slew_53_2
            Case 59.9F
                Return Slew_Rate.Slew_59_9
            Case 68.5F
                Return Slew_Rate.Slew_68_5
            Case 79.9F
                Return Slew_Rate.Slew_79_9
            Case 87.1F
                Return Slew_Rate.Slew_87_1
            Case 95.8F
                Return Slew_Rate.Slew_95_8
            Case 106.5F
                Return Slew_Rate.Slew_106_5
            Case 119.8F
                Return Slew_Rate.Slew_119_8
            Case 136.9F
                Return Slew_Rate.Slew_136_9
            Case 159.7F
                Return Slew_Rate.Slew_159_7
            Case Else
                Return Slew_Rate.Slew_191_7
        End Select

    End Function

    ''' <summary>
    ''' Inverse of GetSlewRate for all sixteen defined rates, so a value read from memory and
    ''' written back keeps its rate. An undefined rate throws InvalidEnumArgumentException.
    ''' </summary>
    Private Function GetSlewTime(ByVal SlewRate As ECM_Objects.UserMemory.Slew_Rate) As Single

        Select Case SlewRate
            Case Slew_Rate.Slew_3_8
                Return 3.8F
            Case Slew_Rate.Slew_13_0
                Return 13.0F
            Case Slew_Rate.Slew_25_9
                Return 25.9F
            Case Slew_Rate.Slew_35_5
                Return 35.5F
            Case Slew_Rate.Slew_45_6
                Return 45.6F
            Case Slew_Rate.Slew_53_2
                Return 53.2F
            Case Slew_Rate.Slew_59_9
                Return 59.9F
            Case Slew_Rate.Slew_68_5
                Return 68.5F
            Case Slew_Rate.Slew_79_9
                Return 79.9F
            Case Slew_Rate.Slew_87_1
                Return 87.1F
            Case Slew_Rate.Slew_95_8
                Return 95.8F
            Case Slew_Rate.Slew_106_5
                Return 106.5F
            Case Slew_Rate.Slew_119_8
                Return 119.8F
            Case Slew_Rate.Slew_136_9
                Return 136.9F
            Case Slew_Rate.Slew_159_7
                Return 159.7F
            Case Slew_Rate.Slew_191_7
                Return 191.7F
            Case Else
                Throw New System.ComponentModel.InvalidEnumArgumentException
        End Select
    End Function

    ''' <summary>
    ''' Reads the tap's stored demand byte and converts it to RPM through the memory object,
    ''' narrowing the result to Short. A tap number that is not a defined Tap throws.
    ''' </summary>
    Private Function SpeedInRPM(ByVal TapNo As Integer) As Short
        If Not [Enum].IsDefined(GetType(ECM_Objects.UserMemory.Tap), TapNo) Then
            Throw New ArgumentOutOfRangeException("TapNo")
        End If

        Dim selectedTap As Tap = CType(TapNo, Tap)

        Return CShort(EE.SpeedInRPM(EE.Demand(selectedTap)))
    End Function

    ''' <summary>
    ''' Rebuilds the list of allowed tap counts for the current voltage. The 460 V line-voltage case
    ''' starts with 0 to 3 and removes all but 1; the 460 V 24 V case gives 1 to 3; other
    ''' line-voltage cases give 0 to 3; other 24 V cases give 1 to 5.
    ''' </summary>
    Private Sub UpdateAvailableTaps()
        ' Update the available numbers of taps.

        Me.cboNumTaps.Items.Clear()
        If EE.ProgramExpectedInputVoltage = Ctl_Voltage_Level.Line_Voltage Then
            Me.cboNumTaps.Items.Add(0)
        End If
        Me.cboNumTaps.Items.Add(1)
        Me.cboNumTaps.Items.Add(2)
        Me.cboNumTaps.Items.Add(3)
        If EE.ProgramExpectedVoltage.StartsWith("460") Then
            If EE.ProgramExpectedInputVoltage = Ctl_Voltage_Level.Line_Voltage Then
                ' Remove matches the boxed Integer items by value, so only 1 stays in the list.
                Me.cboNumTaps.Items.Remove(0)
                Me.cboNumTaps.Items.Remove(2)
                Me.cboNumTaps.Items.Remove(3)
            End If
        Else
            If EE.ProgramExpectedInputVoltage = Ctl_Voltage_Level.Ctl_Voltage_24 Then
                Me.cboNumTaps.Items.Add(4)
                Me.cboNumTaps.Items.Add(5)
            End If
        End If

        ' A single choice, as in the 460 V line-voltage case, leaves the combo disabled.
        If Me.cboNumTaps.Items.Count > 1 Then
            Me.cboNumTaps.Enabled = True
        Else
            Me.cboNumTaps.Enabled = False
        End If
        ' Shows the count stored in memory again, because clearing the items also cleared the
        ' text.
        Me.cboNumTaps.Text = CStr(EE.Taps)
    End Sub

    ''' <summary>
    ''' Redraws the whole grid from memory. It sets the column layout for the voltage combination,
    ''' styles and locks the cells of each visible column by TapActive, fills the editable columns
    ''' from EE, then redraws the chart. Any exception is wrapped in CustomerConfigException.
    ''' </summary>
    Private Sub UpdateUserInterface()
        Dim slewtime As Single, speedrpm As Integer
        Dim tapnum As Tap
        Dim ColNo As Integer, RowNo As Integer
        Dim strCombo1 As String, strSlewOnCurrent As String, strCombo2 As String, strSlewOffCurrent As String
        Dim strCombo3 As String
        Dim Rotation As String

        Try

            Me.tapsgrid.Cols(GridCols.Hdr).AllowEditing = False
            Me.tapsgrid.Cols(GridCols.Hdr).Width = 150
            Me.tapsgrid.Rows(GridRows.Hdr).AllowEditing = False

            Me.tapsgrid(GridRows.Hdr, GridCols.Hdr) = "Parameters"
            '' column header changes dynamically with number of taps and change in voltage
            If EE.ProgramExpectedVoltage.StartsWith("460") Then
                If EE.ProgramExpectedInputVoltage = Ctl_Voltage_Level.Line_Voltage Then
                    Me.tapsgrid(GridRows.Hdr, GridCols.T0) = "Speed 1"
                    Me.tapsgrid.Cols(GridCols.T0).Visible = True
                    Me.tapsgrid.Cols(GridCols.T1).Visible = False
                    Me.tapsgrid.Cols(GridCols.T2).Visible = False
                    Me.tapsgrid.Cols(GridCols.T3).Visible = False
                    Me.tapsgrid.Cols(GridCols.T4).Visible = False
                    Me.tapsgrid.Cols(GridCols.T5).Visible = False
                    Me.tapsgrid.Cols(GridCols.T6).Visible = False
                    Me.tapsgrid.Cols(GridCols.T7).Visible = False
                    Me.tapsgrid.Cols(GridCols.T8).Visible = False
                Else
                    Me.tapsgrid(GridRows.Hdr, GridCols.T3) = "Speed 2"
                    Me.tapsgrid(GridRows.Hdr, GridCols.T4) = "Speed 3"
                    Me.tapsgrid.Cols(GridCols.T1).Visible = True
                    Me.tapsgrid.Cols(GridCols.T2).Visible = False
                    Me.tapsgrid.Cols(GridCols.T3).Visible = True
                    Me.tapsgrid.Cols(GridCols.T4).Visible = True
                    Me.tapsgrid.Cols(GridCols.T5).Visible = False
                    Me.tapsgrid.Cols(GridCols.T0).Visible = False
                    Me.tapsgrid.Cols(GridCols.T6).Visible = False
                    Me.tapsgrid.Cols(GridCols.T7).Visible = False
                    Me.tapsgrid.Cols(GridCols.T8).Visible = False
                End If
            Else
                If EE.ProgramExpectedInputVoltage = Ctl_Voltage_Level.Line_Voltage Then
                    Me.tapsgrid(GridRows.Hdr, GridCols.T0) = "Off Speed"
                    Me.tapsgrid.Cols(GridCols.T0).Visible = True
                    Me.tapsgrid.Cols(GridCols.T1).Visible = False
                    Me.tapsgrid.Cols(GridCols.T2).Visible = False
                    Me.tapsgrid.Cols(GridCols.T3).Visible = False
                    Me.tapsgrid.Cols(GridCols.T4).Visible = False
                    Me.tapsgrid.Cols(GridCols.T5).Visible = False
                    Me.tapsgrid.Cols(GridCols.T6).Visible = True
                    Me.tapsgrid.Cols(GridCols.T7).Visible = True
                    Me.tapsgrid.Cols(GridCols.T8).Visible = True
                Else
                    Me.tapsgrid(GridRows.Hdr, GridCols.T3) = "Speed 3"
                    Me.tapsgrid(GridRows.Hdr, GridCols.T4) = "Speed 4"
                    Me.tapsgrid.Cols(GridCols.T1).Visible = True
                    Me.tapsgrid.Cols(GridCols.T2).Visible = True
                    Me.tapsgrid.Cols(GridCols.T3).Visible = True
                    Me.tapsgrid.Cols(GridCols.T4).Visible = True
                    Me.tapsgrid.Cols(GridCols.T5).Visible = True
                    Me.tapsgrid.Cols(GridCols.T0).Visible = False
                    Me.tapsgrid.Cols(GridCols.T6).Visible = False
                    Me.tapsgrid.Cols(GridCols.T7).Visible = False
                    Me.tapsgrid.Cols(GridCols.T8).Visible = False
                End If
            End If
            '' end of columns
            Me.tapsgrid(GridRows.OnSlew, GridCols.Hdr) = "On Slew (secs)"
            Me.tapsgrid(GridRows.OffSlew, GridCols.Hdr) = "Off Slew (secs)"
            Me.tapsgrid(GridRows.Speed, GridCols.Hdr) = "Speed (RPM)"
            Me.tapsgrid(GridRows.RotDir, GridCols.Hdr) = "Rot. Dir."

            ' Slew rows are shown only for ZALVOLORUser. The slew cells are still filled, and still
            ' read by WriteSlewsToEE, while the rows are hidden.
            If ZALVOLORUser = True Then
                Me.tapsgrid.Rows(GridRows.OnSlew).Visible = True
                Me.tapsgrid.Rows(GridRows.OffSlew).Visible = True
            Else
                Me.tapsgrid.Rows(GridRows.OnSlew).Visible = False
                Me.tapsgrid.Rows(GridRows.OffSlew).Visible = False
            End If

            If Not IsNothing(EE) Then
                For ColNo = GridCols.T0 To GridCols.T8
                    If tapsgrid.Cols(ColNo).Visible = True Then
                        ' For each visible column in the On state, only checks that ColNo - 1 is a
                        ' defined Tap; an undefined value throws and is wrapped by the Catch
                        ' below.
                        If Me.EE.TapActive(CType(ColNo - 1, Tap), Me.numtaps) = TapState.On Then
                            ClearEETapSpecificSettings(ColNo - 1)
                        End If
                    End If
                Next ColNo
            End If

            ' Move indexes to the proper rows and columns.
            For ColNo = GridCols.T0 To (Me.tapsgrid.Cols.Count - 1)
                If Me.tapsgrid.Cols(ColNo).Visible = True Then
                    If Me.EE.TapActive(CType(ColNo - 1, Tap), Me.numtaps) = TapState.Off Then
                        ' Unlock the speed cells at different voltages
                        For RowNo = GridRows.OnSlew To (Me.tapsgrid.Rows.Count - 1)

                            SetCellStyleToNormal(RowNo, ColNo)
                            If RowNo = GridRows.RotDir Then
                                strCombo3 = "CCW|CW"
                                ' The existing cell text is saved and written back after the combo
                                ' style is applied; an empty cell gets a default of CCW, or 3.8
                                ' seconds for the slew rows.
                                Rotation = CStr(Me.tapsgrid(RowNo, ColNo))
                                SetCellAsCombo2(RowNo, ColNo, strCombo3)
                                If Rotation <> "" Then
                                    Me.tapsgrid(RowNo, ColNo) = Rotation
                                Else
                                    Me.tapsgrid(RowNo, ColNo) = "CCW"
                                End If
                            ElseIf RowNo = GridRows.OnSlew Then
                                strCombo1 = "3.8|13|25.9|35.5|45.6|53.2|59.9|68.5|79.9|87.1|95.8|106.5|119.8|136.9|159.7|191.7"
                                strSlewOnCurrent = CStr(Me.tapsgrid(RowNo, ColNo))
                                SetCellAsCombo(RowNo, ColNo, strCombo1)
                                If strSlewOnCurrent <> "" Then
                                    Me.tapsgrid(RowNo, ColNo) = strSlewOnCurrent '' On slew time
                                Else
                                    Me.tapsgrid(RowNo, ColNo) = "3.8"
                                End If
                            ElseIf RowNo = GridRows.OffSlew Then
                                strCombo2 = "3.8|13|25.9|35.5|45.6|53.2|59.9|68.5|79.9|87.1|95.8|106.5|119.8|136.9|159.7|191.7"
                                strSlewOffCurrent = CStr(Me.tapsgrid(RowNo, ColNo))
                                SetCellAsCombo(RowNo, ColNo, strCombo2)
                                If strSlewOffCurrent <> "" Then
                                    Me.tapsgrid(RowNo, ColNo) = strSlewOffCurrent
                                Else
                                    Me.tapsgrid(RowNo, ColNo) = "3.8"
                                End If
                            End If
                        Next RowNo    '' end of rows
                    ElseIf Me.EE.TapActive(CType(ColNo - 1, Tap), Me.numtaps) = TapState.On Then
                        ' Lock the speed cells at different voltages
                        For RowNo = GridRows.OnSlew To (Me.tapsgrid.Rows.Count - 1)
                            Me.tapsgrid(RowNo, ColNo) = ""
                            SetCellStyleToLocked(RowNo, ColNo)

                        Next RowNo
                    End If
                End If
            Next ColNo

            ' Column editing is allowed only for visible Off columns, and the next loop turns it
            ' off again for hidden or On columns. Rows are then opened for editing, while the
            ' header row and header column stay closed from the start of this method.
            For ColNo = GridCols.T0 To (Me.tapsgrid.Cols.Count - 1)
                If Me.tapsgrid.Cols(ColNo).Visible = True Then
                    If Me.EE.TapActive(CType(ColNo - 1, Tap), Me.numtaps) = TapState.Off Then
                        Me.tapsgrid.Cols(ColNo).AllowEditing = True
                    End If
                End If
            Next ColNo

            ' Lock unused columns.
            For ColNo = GridCols.T0 To (Me.tapsgrid.Cols.Count - 1)
                If Me.tapsgrid.Cols(ColNo).Visible = False OrElse Me.EE.TapActive(CType(ColNo - 1, Tap), Me.numtaps) = TapState.On Then
                    Me.tapsgrid.Cols(ColNo).AllowEditing = False
                End If
            Next ColNo

            ' Unlock all rows
            For RowNo = GridRows.OnSlew To (Me.tapsgrid.Rows.Count - 1)
                Me.tapsgrid.Rows(RowNo).AllowEditing = True
            Next RowNo

            ' Replaces the placeholder values with data read from memory. Slews are shown with two
            ' decimals, so a 13-second slew shows as "13.00", which GetSlewRate still matches
            ' exactly.
            For ColNo = GridCols.T0 To (Me.tapsgrid.Cols.Count - 1)
                If Me.tapsgrid.Cols(ColNo).Visible = True Then
                    If Me.EE.TapActive(CType(ColNo - 1, Tap), Me.numtaps) = TapState.Off Then
                        tapnum = CType(ColNo - 1, Tap)
                        speedrpm = SpeedInRPM(CInt(tapnum))
                        Me.tapsgrid(GridRows.Speed, ColNo) = Format(speedrpm, SP_FORMAT)
                        ' Show slew time in seconds.
                        slewtime = Me.GetSlewTime(Me.EE.SlewOn(tapnum))
                        Me.tapsgrid(GridRows.OnSlew, ColNo) = Format(slewtime, "0.00")
                        slewtime = Me.GetSlewTime(Me.EE.SlewOff(tapnum))
                        Me.tapsgrid(GridRows.OffSlew, ColNo) = Format(slewtime, "0.00")
                        If EE.Rotation(tapnum) = Rotation_Direction.CounterClowkwise Then  'CCW = 1   CW = 0
                            Me.tapsgrid(GridRows.RotDir, ColNo) = "CCW"
                        ElseIf EE.Rotation(tapnum) = Rotation_Direction.Clockwise Then
                            Me.tapsgrid(GridRows.RotDir, ColNo) = "CW"

                        End If
                    End If
                End If
            Next ColNo
            Me.tapsgrid.Refresh()

            '' Add routine for Chart
            UpdateChart()
        Catch ex As Exception
            Throw New CustomerConfigException("Customer Configuration Update User Interface Error", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the control a default memory image so that it can draw before a real image is assigned
    ''' through EE.
    ''' </summary>
    Private Sub Initialize()
        m_EE = New UserMemoryCR142ICE("")
        SetUIDefaults()
    End Sub

#Region " Chart Code "
    ''' <summary>
    ''' Resets the chart for a fresh redraw: a 2-D bar chart with a Y axis from 100 RPM to
    ''' MaxSpeedForMotor, with major ticks every 500 and minor ticks every 100, and all existing
    ''' series removed.
    ''' </summary>
    Private Sub ConfigureChart()

        Me.ChartDemand.SuspendLayout()

        With Me.ChartDemand

            '' General
            .ChartType = Chart2DTypeEnum.Bar
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False

            .XAxisTitle = "Programmed Speed"

            .YAxisLabelsStyle = TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = TickMarksEnum.Outside
            .YAxisTickMinorStyle = TickMarksEnum.Outside
            .YAxisTitle = "Speed (RPM)"

            .ToolTip.Enabled = True

        End With

        With Me.ChartDemand.ChartArea

            .AxisY.Max = MaxSpeedForMotor
            .AxisY.Min = 100
            .AxisY.TickMajor = TickMarksEnum.Outside
            .AxisY.TickMinor = TickMarksEnum.Outside
            .AxisY.UnitMajor = 500
            .AxisY.UnitMinor = 100

            .AxisY2.Visible = False

            .AxisX.TickMajor = TickMarksEnum.Outside
            .AxisX.TickMinor = TickMarksEnum.Outside
            .AxisX.UnitMajor = 0.5
            .AxisX.UnitMinor = 0

        End With

        ' Clear out all the series.
        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()

        Me.ChartDemand.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Builds a table with a Demand label column and one string column per tap. Each row fills only
    ''' its own tap's column, so every bar series has one non-empty value. For example, with 3 taps
    ''' on 460 V and 24 V, the row for Tap 2 is "Tap 2", "", the speed in column T3, "".
    ''' </summary>
    Private Sub UpdateChart()

        Dim dt As New DataTable("DemandsSpecified")

        ConfigureChart()

        If EE.ProgramExpectedVoltage.StartsWith("460") Then
            If EE.ProgramExpectedInputVoltage = Ctl_Voltage_Level.Line_Voltage Then
                ' Holds one slot for the label plus one per tap; each row clears the array before
                ' filling its single value.
                Dim rowData(numtaps) As Object            '' store the rows

                dt.Columns.Add("Demand", Type.GetType("System.String"))
                For T As Integer = 1 To numtaps
                    dt.Columns.Add("Tap " & T, Type.GetType("System.String"))
                Next

                For T As Integer = 1 To numtaps
                    For I As Integer = 0 To rowData.Length - 1
                        rowData(I) = ""
                    Next

                    rowData(0) = "Tap " & T
                    If T = 1 Then
                        rowData(T) = tapsgrid(GridRows.Speed, GridCols.T0)
                    End If
                    dt.Rows.Add(rowData)
                Next

                Dim dv As DataView = dt.DefaultView

                Me.ChartDemand.BindSeries(0, dv, "Tap 1", "Demand", Color.DodgerBlue, 0)
            Else
                Dim rowData(numtaps) As Object            '' store the rows

                dt.Columns.Add("Demand", Type.GetType("System.String"))
                For T As Integer = 1 To numtaps
                    dt.Columns.Add("Tap " & T, Type.GetType("System.String"))
                Next

                For T As Integer = 1 To numtaps
                    For I As Integer = 0 To rowData.Length - 1
                        rowData(I) = ""
                    Next

                    rowData(0) = "Tap " & T
                    If T = 1 Then
                        rowData(T) = tapsgrid(GridRows.Speed, GridCols.T1)
                    ElseIf T = 2 Then
                        rowData(T) = tapsgrid(GridRows.Speed, GridCols.T3)
                    ElseIf T = 3 Then
                        rowData(T) = tapsgrid(GridRows.Speed, GridCols.T4)
                    End If
                    dt.Rows.Add(rowData)
                Next

                Dim dv As DataView = dt.DefaultView

                Me.ChartDemand.BindSeries(0, dv, "Tap 1", "Demand", Color.DodgerBlue, 0)

                If numtaps >= 2 Then
                    Me.ChartDemand.BindSeries(1, dv, "Tap 2", Color.DarkViolet)
                End If
                If numtaps >= 3 Then
                    Me.ChartDemand.BindSeries(2, dv, "Tap 3", Color.DarkGoldenrod)
                End If
            End If
        Else
            If EE.ProgramExpectedInputVoltage = Ctl_Voltage_Level.Line_Voltage Then
                ' Line voltage on other voltages adds a Tap 0 column, so the table has numtaps + 1
                ' tap columns. Rows map Tap 0 to 3 onto the grid columns T0, T6, T7 and T8.
                Dim rowData(numtaps + 1) As Object
                dt.Columns.Add("Demand", Type.GetType("System.String"))
                For T As Integer = 1 To numtaps + 1
                    dt.Columns.Add("Tap " & (T - 1), Type.GetType("System.String"))
                Next

                For T As Integer = 1 To numtaps + 1
                    For I As Integer = 0 To rowData.Length - 1
                        rowData(I) = ""
                    Next

                    rowData(0) = "Tap " & (T - 1)
                    If T = 1 Then
                        rowData(T) = tapsgrid(GridRows.Speed, GridCols.T0)
                    ElseIf T = 2 Then
                        rowData(T) = tapsgrid(GridRows.Speed, GridCols.T6)
                    ElseIf T = 3 Then
                        rowData(T) = tapsgrid(GridRows.Speed, GridCols.T7)
                    ElseIf T = 4 Then
                        rowData(T) = tapsgrid(GridRows.Speed, GridCols.T8)
                    End If
                    dt.Rows.Add(rowData)
                Next

                Dim dv As DataView = dt.DefaultView

                Me.ChartDemand.BindSeries(0, dv, "Tap 0", "Demand", Color.DodgerBlue, 0)

                If numtaps >= 1 Then
                    Me.ChartDemand.BindSeries(1, dv, "Tap 1", Color.DarkViolet)
                End If
                If numtaps >= 2 Then
                    Me.ChartDemand.BindSeries(2, dv, "Tap 2", Color.DarkGoldenrod)
                End If
                If numtaps = 3 Then
                    Me.ChartDemand.BindSeries(3, dv, "Tap 3", Color.DarkCyan)
                End If
            Else
                Dim rowData(numtaps) As Object            '' store the rows

                dt.Columns.Add("Demand", Type.GetType("System.String"))
                For T As Integer = 1 To numtaps
                    dt.Columns.Add("Tap " & T, Type.GetType("System.String"))
                Next

                For T As Integer = 1 To numtaps
                    For I As Integer = 0 To rowData.Length - 1
                        rowData(I) = ""
                    Next

                    rowData(0) = "Tap " & T
                    ' Here tap T sits in grid column T + 1, which is GridCols.T1 through T5.
                    rowData(T) = tapsgrid(GridRows.Speed, T + 1)
                    dt.Rows.Add(rowData)
                Next

                Dim dv As DataView = dt.DefaultView

                Me.ChartDemand.BindSeries(0, dv, "Tap 1", "Demand", Color.DodgerBlue, 0)

                If numtaps >= 2 Then
                    Me.ChartDemand.BindSeries(1, dv, "Tap 2", Color.DarkViolet)
                End If
                If numtaps >= 3 Then
                    Me.ChartDemand.BindSeries(2, dv, "Tap 3", Color.DarkGoldenrod)
                End If
                If numtaps >= 4 Then
                    Me.ChartDemand.BindSeries(3, dv, "Tap 4", Color.DarkCyan)
                End If
                If numtaps = 5 Then
                    Me.ChartDemand.BindSeries(4, dv, "Tap 5", Color.DarkOliveGreen)
                End If
            End If

        End If


    End Sub

#End Region ' " Chart Code "

#Region " EE Read and Write "
    ''' <summary>
    ''' Loads the input-voltage and tap-count combos from memory. The combo events raised by this
    ''' load then rebuild the taps and redraw the grid. GUID auto-update is switched off for the
    ''' duration, and the saved setting is restored on both the success path and the error path, as
    ''' are the two flags.
    ''' </summary>
    Private Sub ReadFromEE()
        Dim AutoUpdate As Boolean = EE.GUIDAutoUpdateAllowed
        Try

            EE.GUIDAutoUpdateAllowed = False

            EnableUIUpdates = False
            ReadingFromEE = True

            Select Case EE.ProgramExpectedInputVoltage
                Case Ctl_Voltage_Level.Line_Voltage
                    Me.cboInputVoltage.Text = "Line Voltage"
                Case Ctl_Voltage_Level.Ctl_Voltage_24
                    Me.cboInputVoltage.Text = "24 V"
            End Select

            Me.cboNumTaps.Text = CStr(EE.Taps)

            EnableUIUpdates = True
            ReadingFromEE = False

            '' adding this call to keep things sync
            BlankMap = False

            EE.GUIDAutoUpdateAllowed = AutoUpdate

        Catch ex As Exception
            EnableUIUpdates = True
            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = AutoUpdate
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the grid speeds of visible Off columns into memory as demand bytes and sets every
    ''' other column's demand to 0. A non-numeric speed leaves that tap's demand unchanged. Each
    ''' written cell is then redisplayed from the stored byte, so the grid shows the RPM the byte
    ''' actually holds.
    ''' </summary>
    Private Sub WriteDemandsToEE()

        ' The local SpeedInRPM hides the function of the same name, so Me.SpeedInRPM is needed
        ' below to call the function.
        Dim TapNo As Integer, Col As Integer, SpeedInRPM As Integer, numtaps As Integer
        Dim demandTap As Tap
        If IsNumeric(Me.cboNumTaps.Text) Then
            numtaps = CInt(Me.cboNumTaps.Text)
        End If

        If ReadingFromEE = False Then
            If Not IsNothing(EE) Then
                ' This IsNothing check covers only this one assignment; the loop below uses EE
                ' without a check.
                EE.Constant_Speed_Mode = True
            End If

            For Col = GridCols.T0 To (Me.tapsgrid.Cols.Count - 1)
                TapNo = Col - 1
                demandTap = CType(TapNo, Tap)
                If Me.tapsgrid.Cols(Col).Visible = True AndAlso Me.EE.TapActive(CType(Col - 1, Tap), numtaps) = TapState.Off Then
                    If IsNumeric(tapsgrid(GridRows.Speed, Col)) Then
                        SpeedInRPM = Convert.ToInt32(tapsgrid(GridRows.Speed, Col))
                        EE.Demand(demandTap) = EE.SpeedInByte(SpeedInRPM)
                        Me.tapsgrid(GridRows.Speed, Col) = Format(Me.SpeedInRPM(TapNo), SP_FORMAT)
                    End If
                Else
                    EE.Demand(demandTap) = CByte(0)
                End If
            Next Col

            ' On 460 V with 24 V input, Tap_2 and Tap_5 have no visible column and were just set
            ' to 0. They receive copies of the non-zero demands of Tap_1 and Tap_4, so a Tap_1
            ' demand of 120 is also stored in Tap_2.
            If EE.ProgramExpectedVoltage.StartsWith("460") AndAlso EE.ProgramExpectedInputVoltage = Ctl_Voltage_Level.Ctl_Voltage_24 Then
                If EE.Demand(Tap.Tap_1) <> 0 Then
                    EE.Demand(Tap.Tap_2) = EE.Demand(Tap.Tap_1)
                End If
                If EE.Demand(Tap.Tap_4) <> 0 Then
                    EE.Demand(Tap.Tap_5) = EE.Demand(Tap.Tap_4)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes CW only for visible Off columns whose cell reads "CW". Other text, an empty cell, and
    ''' every hidden or On column are stored as counter-clockwise.
    ''' </summary>
    Private Sub WriteRotationDirectionToEE()

        Dim Col As Integer, numtaps As Integer, Rot As Rotation_Direction
        Dim rotTap As Tap
        If IsNumeric(Me.cboNumTaps.Text) Then
            numtaps = CInt(Me.cboNumTaps.Text)
        End If

        If Me.ReadingFromEE = False Then
            For Col = GridCols.T0 To (Me.tapsgrid.Cols.Count - 1)
                rotTap = CType(Col - 1, Tap)
                If Me.tapsgrid.Cols(Col).Visible = True AndAlso Me.EE.TapActive(CType(Col - 1, Tap), numtaps) = TapState.Off Then

                    Select Case DirectCast(tapsgrid(GridRows.RotDir, Col), String)
                        Case "CCW"
                            Rot = Rotation_Direction.CounterClowkwise

                        Case "CW"
                            Rot = Rotation_Direction.Clockwise

                        Case Else
                            Rot = Rotation_Direction.CounterClowkwise
                    End Select
                    EE.Rotation(rotTap) = Rot
                Else
                    EE.Rotation(rotTap) = Rotation_Direction.CounterClowkwise
                End If
            Next Col
        End If
    End Sub

    ''' <summary>
    ''' Writes the on and off slew rates of visible Off columns from the grid. Non-numeric cells
    ''' become 0, which GetSlewRate stores as Slew_191_7. Hidden and On columns receive the slew
    ''' values of a freshly built default memory image, with one new instance per such column.
    ''' </summary>
    Private Sub WriteSlewsToEE()

        Dim Col As Integer, numtaps As Integer
        Dim slewTap As UserMemory.Tap
        Dim SlewTime As Single
        Dim SlewRate As ECM_Objects.UserMemory.Slew_Rate

        If IsNumeric(Me.cboNumTaps.Text) Then
            numtaps = CInt(Me.cboNumTaps.Text)
        End If

        If Me.ReadingFromEE = False Then
            For Col = GridCols.T0 To (Me.tapsgrid.Cols.Count - 1)
                slewTap = CType(Col - 1, UserMemory.Tap)
                If Me.tapsgrid.Cols(Col).Visible = True AndAlso Me.EE.TapActive(CType(Col - 1, Tap), numtaps) = TapState.Off Then
                    If IsNumeric(Me.tapsgrid(GridRows.OnSlew, Col)) Then
                        SlewTime = CSng(Me.tapsgrid(GridRows.OnSlew, Col))
                    Else
                        SlewTime = 0
                    End If
                    SlewRate = Me.GetSlewRate(SlewTime)
                    EE.SlewOn(slewTap) = SlewRate

                    If IsNumeric(Me.tapsgrid(GridRows.OffSlew, Col)) Then
                        SlewTime = CSng(Me.tapsgrid(GridRows.OffSlew, Col))
                    Else
                        SlewTime = 0
                    End If
                    SlewRate = Me.GetSlewRate(SlewTime)
                    EE.SlewOff(slewTap) = SlewRate
                Else
                    Dim config As New ECM_Objects.UserMemoryCR142ICE("")
                    EE.SlewOn(slewTap) = config.SlewOn(slewTap)
                    EE.SlewOff(slewTap) = config.SlewOff(slewTap)
                End If
            Next Col
        End If
    End Sub
#End Region ' " EE Read and Write "

#End Region	' " Private Methods "

End Class
