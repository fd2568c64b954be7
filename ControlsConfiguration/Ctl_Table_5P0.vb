' Shows a UserMemory5P0 object's per-tap demand table in a C1FlexGrid and writes user edits back
' to it. Assigning EE applies the grid defaults once, then refreshes the whole view. Each edit
' passes ValidateEdit and is written back by AfterEdit through one of two paths: the demand path
' (display units to metric to stored form) or the K-multiplier path (value × 128). A full refresh
' follows, so the grid shows what was actually stored. Rows A–D hold demands, the two lower rows
' show locked tap assignments, and AltKMultipliers switches the first two columns between Min/Max
' and K2SpdLo/KEm.
Imports System.ComponentModel
Imports ECM_Objects
Imports C1.Win.C1FlexGrid

Public Class Ctl_Table_5P0

#Region " Constants "

    Private Const PCT_FORMAT As String = "0.00"
    Private Const VAL_FORMAT As String = "0"

#End Region

#Region " EE Property "

    ''' <summary>
    ''' Hidden from the designer so it is never serialized. A Nothing assignment is ignored, so the
    ''' previous object and view stay in place. A real object sets up grid styles and labels once,
    ''' then loads and redraws everything for the object's current operating mode.
    ''' </summary>
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property EE() As ECM_Objects.UserMemory5P0
        Get
            Return m_EE
        End Get
        Set(ByVal value As ECM_Objects.UserMemory5P0)
            If (value IsNot Nothing) Then
                m_EE = value
                If Not UIInitialized Then SetUIDefaults()
                ReadFromEE()
                UpdateUserInterface(EE.OpMode)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shared by every method below. Nothing until EE is first set, and most members dereference it
    ''' without checking.
    ''' </summary>
    Private WithEvents m_EE As ECM_Objects.UserMemory5P0

    ''' <summary>
    ''' Lets UpdateUserInterface skip refreshing before any object has been assigned.
    ''' </summary>
    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return Me.m_EE IsNot Nothing
        End Get
    End Property

#End Region

#Region " Common Properties "

    '
    ' Short to keep comparisons qick
    '
    Private ReadOnly Property UserEntryDemandMax() As Short
        Get
            ' Airflow regulation uses its own ceiling; torque and other modes use DemandMax. The
            ' metric value is converted to the current display units, so the same limit reads
            ' differently in percent, metric or SI.
            Dim maxDemand As Short
            If Me.EE.RegMode = UserMemory.RegulationMode.Airflow Then
                maxDemand = Me.EE.AirflowDemandMax
            Else
                maxDemand = Me.EE.DemandMax
            End If
            ' Convert.ToInt16 throws OverflowException if the converted value falls outside the
            ' Short range.
            Return Convert.ToInt16(Me.EE.ConvertDemand(maxDemand, UserMemory.UnitsType.Metric, Me.EE.DemandUnits))
        End Get
    End Property

    ''' <summary>
    ''' The stored floor, converted from metric into whichever display units are selected.
    ''' </summary>
    Private ReadOnly Property MinValidDemand() As Double    ' in Display Demand Units
        Get
            Return CDbl(Me.EE.ConvertDemand(Me.EE.DemandFloor, UserMemory.UnitsType.Metric, Me.EE.DemandUnits))
        End Get
    End Property

    Private ReadOnly Property MaxValidDemand() As Double    ' in Display Demand Units
        Get
            Return CDbl(Me.EE.ConvertDemand(Me.EE.DemandMax, UserMemory.UnitsType.Metric, Me.EE.DemandUnits))
        End Get
    End Property

    Private ReadOnly Property DemandUnitsString() As String
        Get
            ' The unit text depends on both the unit system and the regulation mode, so changing
            ' either must be followed by a refresh.
            Select Case Me.EE.DemandUnits
                Case UserMemory.UnitsType.Percent : Return "%"
                Case UserMemory.UnitsType.Metric
                    If Me.EE.RegMode = UserMemory.RegulationMode.Airflow Then
                        Return "ft^3/min"
                    ElseIf Me.EE.RegMode = UserMemory.RegulationMode.Torque Then
                        Return "oz-ft"
                    End If
                Case UserMemory.UnitsType.SI
                    If Me.EE.RegMode = UserMemory.RegulationMode.Airflow Then
                        Return "m^3/hr"
                    ElseIf Me.EE.RegMode = UserMemory.RegulationMode.Torque Then
                        Return "Nm"
                    End If
            End Select
            ' Reached for Metric or SI under a regulation mode other than airflow or torque, and
            ' for any other unit type; the unit boxes are then left blank.
            Return String.Empty
        End Get
    End Property

#End Region

#Region " Member Variables "

    ''' <summary>
    ''' While True, WriteDemandToEE and WriteKMultiplierToEE return at once without touching the
    ''' object.
    ''' </summary>
    Private ReadingFromEE As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard: UpdateUserInterface does nothing while this is False, and SetUIDefaults
    ''' and the refresh itself clear it while they rewrite cells.
    ''' </summary>
    Private EnableUIUpdates As Boolean = True
    ''' <summary>
    ''' Makes SetUIDefaults run only on the first EE assignment, so the named styles are added just
    ''' once.
    ''' </summary>
    Private UIInitialized As Boolean = False
    Private InitMMap As Boolean = True

#End Region

#Region " Grid Enumerations "

    ''' <summary>
    ''' Row 0 is the header. Rows 1–4 map to taps A–D through TableRowToTap. Rows 5 and 6 are locked
    ''' display rows for the variable-speed and thermostat tap assignments and have no tap mapping.
    ''' </summary>
    Private Enum GridRows
        Hdr = 0
        TA = 1
        TB = 2
        TC = 3
        TD = 4
        TVspd = 5
        TTstat = 6
        Footer = 7
    End Enum

    ''' <summary>
    ''' Columns 1–5 map one-to-one onto UserMemory.Demand_Mode through TableColToDemandMode. Columns
    ''' 1 and 2 hold multipliers instead of demands when AltKMultipliers is set.
    ''' </summary>
    Private Enum GridCols
        Hdr = 0
        Min_AltK2SpdLo = 1 'ChSpd "Min" When Not "KMultipliers"
        Max_KEm = 2 'ChSPd "Max" When Not "KMultipliers"
        Cool = 3 'Vspd And Tstat
        HP = 4 'Vspd And Tstat
        BU = 5 'Vspd And Tstat
        Footer = 6
    End Enum

#End Region

#Region " Help Text Changed Event "

    ''' <summary>
    ''' Raised with text describing the selected cell or the control that just got focus.
    ''' </summary>
    Public Event HelpTextChanged(ByVal helpText As String)

#End Region


#Region "Component Designer Generated Code"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region " Methods and Functions "

    '
    '   Validate the value used to update data checking the valid range
    '
    '   Note: Assume demandInDispUnits is always in disp units regardless of the acutal disp untis format
    '
    Private Function IsValidDemand( _
        ByVal demandInDispUnits As Double _
        ) As Boolean

        ' Gets the upper limit in display units, matching the range text shown in txtValueRange.
        Dim max As Short = UserEntryDemandMax

        ' Both ends are inclusive. With a limit of 1200, 1200 passes and 1200.5 fails.
        If (demandInDispUnits < 0) OrElse (demandInDispUnits > max) Then
            MsgBox( _
                String.Format("Demand value must be in the range 0 to {0}", max), _
                MsgBoxStyle.OkOnly, _
                "Input Error" _
            )
            Return False
        End If
        Return True

    End Function

    '
    '   Use in validating data input into the table spead sheets
    '
    Private Sub tapsgrid_ValidateEdit( _
        ByVal sender As Object, _
        ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs _
        ) Handles tapsgrid.ValidateEdit

        ' The pending text is taken from the editor because the cell still holds its old value
        ' while validation runs.
        Dim NewValue As String = tapsgrid.Editor.Text

        ' Cells outside this block are let through unchecked.
        If (e.Row < 0 OrElse e.Row > 4) OrElse (e.Col <= 0 OrElse e.Col > 5) Then
            e.Cancel = False    ' don't care what's in banner cells
            Return
        End If
        ' Non-numeric text is rejected before parsing, so Double.Parse below only sees numeric
        ' text.
        If Not IsNumeric(NewValue) Then
            MsgBox("Demand value must be numeric.", _
                       MsgBoxStyle.OkOnly, "Input Error")
            e.Cancel = True
            Return
        End If

        ' Whether columns 1 and 2 hold multipliers or demands decides the limit applied.
        Dim demand As Double = Double.Parse(NewValue)
        ' In multiplier mode the first two columns accept 0 to 2 inclusive, matching the clamp in
        ' WriteKMultiplierToEE.
        If Me.EE.AltKMultipliers AndAlso e.Col = 1 Then
            If demand < 0 OrElse demand > 2 Then
                MsgBox("K2SpdLo value must be in the range 0 to 2", _
                           MsgBoxStyle.OkOnly, "Input Error")
                e.Cancel = True
                Return
            End If
        ElseIf Me.EE.AltKMultipliers AndAlso e.Col = 2 Then
            If demand < 0 OrElse demand > 2 Then
                MsgBox("KEm value must be in the range 0 to 2", _
                           MsgBoxStyle.OkOnly, "Input Error")
                e.Cancel = True
                Return
            End If
        Else
            ' Every other column, and every column when multipliers are off, is checked against
            ' the demand range. IsValidDemand shows its own message.
            If Not IsValidDemand(demand) Then e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Runs only after ValidateEdit accepted the value. The cell text is routed to the writer that
    ''' matches the current meaning of the column.
    ''' </summary>
    Private Sub tapsgrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit
        If Me.EE.AltKMultipliers Then
            WriteKMultiplierToEE(CType(e.Row, GridRows), CType(e.Col, GridCols))
        Else
            WriteDemandToEE(CType(e.Row, GridRows), CType(e.Col, GridCols))
        End If
        ' A full redraw replaces the typed text with the value as stored. For example, 1.21 in a K
        ' column is stored as 155 and redisplayed as 155/128 = 1.2109, shown as "1.21".
        UpdateUserInterface(Me.EE.OpMode)
    End Sub

    '
    '   Set the settings to leave this object in a neutral state
    '
    Public Sub DisableInteraction()
        ' Makes the grid read-only and disables the four range and unit boxes.
        tapsgrid.AllowEditing = False
        txtMaxDemandUnits.Enabled = False
        txtMaxDemandValue.Enabled = False
        txtRangeUnits.Enabled = False
        txtValueRange.Enabled = False
    End Sub

    Private Sub SetUIDefaults()

        ' Cleared so that no refresh runs while the header cells and lock styles are being set up.
        EnableUIUpdates = False

        ' Both styles copy "Normal" and differ only in background colour. SetRowLock and
        ' SetColumnLock look them up by these names, so they must exist before either is called.
        tapsgrid.Styles.Add("Locked", tapsgrid.Styles("Normal")).BackColor = Color.LightSteelBlue
        tapsgrid.Styles.Add("Unlocked", tapsgrid.Styles("Normal")).BackColor = Color.White

        tapsgrid(GridRows.TA, GridCols.Hdr) = "A"
        tapsgrid(GridRows.TB, GridCols.Hdr) = "B"
        tapsgrid(GridRows.TC, GridCols.Hdr) = "C"
        tapsgrid(GridRows.TD, GridCols.Hdr) = "D"
        tapsgrid(GridRows.TVspd, GridCols.Hdr) = "VSpd Tap"
        tapsgrid(GridRows.TTstat, GridCols.Hdr) = "Tstat Tap"

        ' The tap rows are locked and given placeholder labels. UpdateTableTapValues overwrites
        ' these labels with the object's tap assignments on each refresh.
        SetRowLock(GridRows.TVspd, GridRows.TVspd, True)
        tapsgrid(GridRows.TVspd, GridCols.Min_AltK2SpdLo) = "Cool"
        tapsgrid(GridRows.TVspd, GridCols.Max_KEm) = "Cool"
        tapsgrid(GridRows.TVspd, GridCols.Cool) = ""
        tapsgrid(GridRows.TVspd, GridCols.HP) = ""
        tapsgrid(GridRows.TVspd, GridCols.BU) = "Heat"

        SetRowLock(GridRows.TTstat, GridRows.TTstat, True)
        tapsgrid(GridRows.TTstat, GridCols.Min_AltK2SpdLo) = ""
        tapsgrid(GridRows.TTstat, GridCols.Max_KEm) = ""
        tapsgrid(GridRows.TTstat, GridCols.Cool) = "Cool"
        tapsgrid(GridRows.TTstat, GridCols.HP) = "Cool"
        tapsgrid(GridRows.TTstat, GridCols.BU) = "Heat"

        ' The flag goes back to True only here, so UpdateUserInterface stays inert if setup throws
        ' before this point.
        EnableUIUpdates = True
        UIInitialized = True

    End Sub

    Private Sub ClearEETapSpecificSettings(ByVal tapnum As UserMemory.Tap)

        ' Rejects integers cast to the Tap enum that are not named members, before the object is
        ' written.
        If Not System.Enum.IsDefined(GetType(UserMemory.Tap), tapnum) Then
            Throw New System.ArgumentOutOfRangeException("tapnum")
        End If

        ' Resets the tap to zero demand and the CW_Lo rotation.
        Me.EE.Demand(tapnum) = CShort(0)
        Me.EE.Rotation(tapnum) = UserMemory.Rotation_Direction.CW_Lo

    End Sub

    Public Sub UpdateUserInterface(ByVal objOpMode As UserMemory.OperatingMode)
        ' Nested calls, such as a refresh started while another refresh is running, return at once
        ' because the flag is cleared for the duration.
        If EEIsSet AndAlso Me.EnableUIUpdates Then
            Me.EnableUIUpdates = False
            Dim gs As Boolean
            If Not Me.EE Is Nothing Then
                ' The object's GUID auto-update setting is saved and switched off while the view
                ' reads from it, then restored to the saved value afterwards.
                gs = Me.EE.GUIDAutoUpdateAllowed
                Me.EE.GUIDAutoUpdateAllowed = False
            End If
            Try

                ' Each manual mode hides only what it makes irrelevant: the variable-speed row,
                ' the thermostat row, or for full Manual the whole grid.
                If objOpMode = UserMemory.OperatingMode.VspeedManual Then
                    tapsgrid.Rows(GridRows.TVspd).Visible = False
                Else
                    tapsgrid.Rows(GridRows.TVspd).Visible = True
                End If

                If objOpMode = UserMemory.OperatingMode.TstatManual Then
                    tapsgrid.Rows(GridRows.TTstat).Visible = False
                Else
                    tapsgrid.Rows(GridRows.TTstat).Visible = True
                End If

                ' Manual hides the whole grid, while the two tap-specific manual modes hide just
                ' one row.
                If objOpMode = UserMemory.OperatingMode.Manual Then
                    tapsgrid.Visible = False
                Else
                    tapsgrid.Visible = True
                End If

                ' Header text for the first two columns follows the multiplier setting, which also
                ' decides how UpdateTableValues formats those columns.
                If Me.EE.AltKMultipliers Then
                    Me.tapsgrid(GridRows.Hdr, GridCols.Min_AltK2SpdLo) = "K2SpdLo"
                    Me.tapsgrid(GridRows.Hdr, GridCols.Max_KEm) = "KEm"""
                Else
                    Me.tapsgrid(GridRows.Hdr, GridCols.Min_AltK2SpdLo) = "Min"
                    Me.tapsgrid(GridRows.Hdr, GridCols.Max_KEm) = "Max"
                End If

                ' Labels are refreshed before cells because both depend on the current units and
                ' regulation mode.
                UpdateMaxDemandLabel()
                UpdateValueRangeLabel()
                UpdateTableValues()
                UpdateTableTapValues()

            Catch ex As Exception
                Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Customer Configuration Update User Interface Error", ex)
            End Try

            Me.EnableUIUpdates = True
            If Not Me.EE Is Nothing Then
                Me.EE.GUIDAutoUpdateAllowed = gs
            End If
        End If
    End Sub

    Private Sub UpdateTableTapValues()

        ' Copies the object's tap assignments into the locked rows, replacing the placeholders
        ' from SetUIDefaults.
        tapsgrid(GridRows.TVspd, GridCols.Min_AltK2SpdLo) = Me.EE.MinVSpdTap
        tapsgrid(GridRows.TVspd, GridCols.HP) = Me.EE.HeatPumpVSpdTap
        tapsgrid(GridRows.TVspd, GridCols.BU) = Me.EE.BackupVSpdTap
        tapsgrid(GridRows.TVspd, GridCols.Max_KEm) = Me.EE.MaxVSpdTap
        tapsgrid(GridRows.TVspd, GridCols.Cool) = Me.EE.CoolVSpdTap

        tapsgrid(GridRows.TTstat, GridCols.BU) = Me.EE.BackupTstatTap
        tapsgrid(GridRows.TTstat, GridCols.Min_AltK2SpdLo) = Me.EE.MinTstatTap
        tapsgrid(GridRows.TTstat, GridCols.Max_KEm) = Me.EE.MaxTstatTap
        tapsgrid(GridRows.TTstat, GridCols.HP) = Me.EE.HeatPumpTstatTap
        tapsgrid(GridRows.TTstat, GridCols.Cool) = Me.EE.CoolTstatTap

    End Sub

    Private Sub UpdateTableValues()

        Dim demandInByte As Short
        ' Walks columns 1–5 and, within each, rows A–D: twenty cells. Do…Loop While runs each body
        ' at least once, which is fine because both ranges are non-empty.
        Dim curCol As GridCols = GridCols.Min_AltK2SpdLo

        Do
            Dim curRow As GridRows = GridRows.TA
            Dim demandInDisp As Double
            Do
                ' Each cell's stored value is fetched by its tap (from the row) and demand mode
                ' (from the column).
                demandInByte = Me.EE.Demand(Me.TableRowToTap(curRow), TableColToDemandMode(curCol))
                If Me.EE.AltKMultipliers AndAlso ( _
                  curCol = GridCols.Min_AltK2SpdLo OrElse curCol = GridCols.Max_KEm) Then
                    ' Multipliers are shown as stored value / 128 with up to two decimals. For
                    ' example, 154 gives 1.203125, shown as "1.2", and 255 gives "1.99".
                    tapsgrid(curRow, curCol) = (demandInByte / &H80).ToString("0.##")
                Else
                    ' Demands are converted from stored form to display units first.
                    demandInDisp = DemandInDisplay(demandInByte)
                    ' Torque values keep up to two decimals, while airflow and other modes are
                    ' rounded to whole numbers.
                    If Me.EE.RegMode = UserMemory.RegulationMode.Torque Then
                        tapsgrid(curRow, curCol) = demandInDisp.ToString("0.##")
                    Else
                        tapsgrid(curRow, curCol) = demandInDisp.ToString("0")
                    End If
                End If
                ' Enum arithmetic steps to the next row. The loop stops after TD, so the locked
                ' tap rows are never treated as demands.
                curRow += 1I
            Loop While curRow <= GridRows.TD
            curCol += 1I
        Loop While curCol <= GridCols.BU

    End Sub

    Private Sub UpdateMaxDemandLabel()
        ' The same limit used by IsValidDemand is shown here, so the displayed maximum and the
        ' validation always agree.
        Me.txtMaxDemandValue.Text = UserEntryDemandMax.ToString()
        If Me.EE.RegMode = UserMemory.RegulationMode.Airflow Then
            Me.lblMaxDemand.Text = "Max Airflow Demand:"
        Else
            Me.lblMaxDemand.Text = "Max Torque Demand:"
        End If
        Me.txtMaxDemandUnits.Text = DemandUnitsString
    End Sub

    Private Sub UpdateValueRangeLabel()
        ' Shows the accepted entry range, whose lower end is fixed at 0 as in IsValidDemand.
        Me.txtValueRange.Text = String.Format("0 - {0}", UserEntryDemandMax.ToString())
        Me.txtRangeUnits.Text = DemandUnitsString
    End Sub

    '
    '   Convert the demand input in byte form to the display demand unit values
    '
    Private Function DemandInDisplay(ByVal demandInByte As Short) As Double
        ' Two steps: stored form to metric through ProperDemand, then metric to the selected
        ' display units.
        Dim demandInMetric As Double = Me.EE.ProperDemand(demandInByte)
        Return Me.EE.ConvertDemand(demandInMetric, UserMemory.UnitsType.Metric, Me.EE.DemandUnits)
    End Function

    '
    '   Convert the demand input in display demand units to byte form demand value
    '
    Private Function DemandInByte(ByVal demandInDisp As Double) As Short
        ' The inverse of DemandInDisplay: display units to metric, then metric to stored form.
        Dim demandInMetric As Double = Me.EE.ConvertDemand(demandInDisp, Me.EE.DemandUnits, UserMemory.UnitsType.Metric)
        Return Me.EE.ProperDemandInByte(demandInMetric, False)
    End Function

    '
    '   Set the tap specific field information based on the given column
    '
    Private Function TableRowToTap(ByVal row As GridRows) As UserMemory.Tap
        ' Only rows A–D have a tap. Header, tap-assignment and footer rows throw, so callers must
        ' pass demand rows only.
        Select Case row
            Case GridRows.TA : Return UserMemory.Tap.TapA
            Case GridRows.TB : Return UserMemory.Tap.TapB
            Case GridRows.TC : Return UserMemory.Tap.TapC
            Case GridRows.TD : Return UserMemory.Tap.TapD
            Case Else : Throw New InvalidEnumArgumentException
        End Select
    End Function

    '
    '   Sets the Demand Mode based on the selected display column
    '
    Private Function TableColToDemandMode(ByVal col As GridCols) As UserMemory.Demand_Mode
        ' Header and footer columns throw, so only columns 1–5 may reach the object.
        Select Case col
            Case GridCols.Min_AltK2SpdLo : Return UserMemory.Demand_Mode.Min_AltK2SpdLo
            Case GridCols.Max_KEm : Return UserMemory.Demand_Mode.Max_KEm
            Case GridCols.Cool : Return UserMemory.Demand_Mode.Cool
            Case GridCols.HP : Return UserMemory.Demand_Mode.HP
            Case GridCols.BU : Return UserMemory.Demand_Mode.BU
            Case Else : Throw New InvalidEnumArgumentException
        End Select
    End Function

    Private Sub SetColumnLock(ByVal col1 As Integer, ByVal col2 As Integer, ByVal lock As Boolean)
        ' Both bounds are inclusive, and a reversed range does nothing.
        If col1 > col2 Then Exit Sub
        Dim c As Integer
        For c = col1 To col2
            If lock Then
                Me.tapsgrid.Cols(c).AllowEditing = False
                Me.tapsgrid.Cols(c).Style = Me.tapsgrid.Styles("Locked")
            Else
                Me.tapsgrid.Cols(c).AllowEditing = True
                Me.tapsgrid.Cols(c).Style = Me.tapsgrid.Styles("Unlocked")
            End If
        Next
    End Sub

    Private Sub SetRowLock(ByVal row1 As Integer, ByVal row2 As Integer, ByVal lock As Boolean)
        ' Both bounds are inclusive, and a reversed range does nothing. The "Locked" and
        ' "Unlocked" styles must already be added by SetUIDefaults.
        If row1 > row2 Then Exit Sub
        Dim r As Integer
        For r = row1 To row2
            If lock Then
                Me.tapsgrid.Rows(r).AllowEditing = False
                Me.tapsgrid.Rows(r).Style = Me.tapsgrid.Styles("Locked")
            Else
                Me.tapsgrid.Rows(r).AllowEditing = True
                Me.tapsgrid.Rows(r).Style = Me.tapsgrid.Styles("Unlocked")
            End If
        Next
    End Sub

    Private Sub ReadFromEE()

        '
        ' Disable all Updates to the GUI.ID
        '
        Dim guidAutoUpdateAllowed As Boolean = Me.EE.GUIDAutoUpdateAllowed
        ' The GUID auto-update setting is saved first, then switched off for the read and restored
        ' afterwards.
        Try
            Me.EE.GUIDAutoUpdateAllowed = False

            Me.EnableUIUpdates = False
            Me.ReadingFromEE = True
            Me.EnableUIUpdates = True
            Me.ReadingFromEE = False

            '
            ' Re-enable the GUID...
            '
            Me.EE.GUIDAutoUpdateAllowed = guidAutoUpdateAllowed

        Catch ex As Exception
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try

    End Sub

    Private Sub WriteDemandToEE( _
        ByVal row As GridRows, _
        ByVal col As GridCols _
        )

        ' Cell changes made while reading from the object are not written back.
        If Me.ReadingFromEE Then Return     ' don't do other byte settings when reading from EE

        ' The cell already holds text that passed ValidateEdit, so CDbl is expected to succeed.
        Dim demandInDisp As Double = CDbl(Me.tapsgrid(row, col).ToString())
        ' Negative values are clamped to zero before conversion.
        If demandInDisp < 0.0 Then
            demandInDisp = 0.0
        End If

        '
        ' DEMAND setting
        '
        Me.EE.Demand( _
            Me.TableRowToTap(row), _
            Me.TableColToDemandMode(col) _
        ) = Me.DemandInByte(demandInDisp)

    End Sub

    Private Sub WriteKMultiplierToEE(ByVal row As GridRows, ByVal col As GridCols)

        If Me.ReadingFromEE Then Return     ' don't do other byte settings when reading from EE

        '
        ' Demand Column
        '
        Dim demand_KEm As Double = CDbl(Me.tapsgrid(row, col).ToString())
        ' Only the two multiplier columns take the ×128 encoding and are clamped to 0–2.
        If col <> GridCols.Cool AndAlso col <> GridCols.HP AndAlso col <> GridCols.BU Then
            If demand_KEm < 0 Then
                demand_KEm = 0
            ElseIf demand_KEm > 2 Then
                demand_KEm = 2
            End If

            ' The multiplier is stored as value × 128, rounded to nearest. For example, 1.2
            ' gives 153.6, which is stored as 154. The top of the range, 2, gives 256, which
            ' is then pulled down to 255 so it fits in a byte.
            Dim iDemand_KEm As Short = Convert.ToInt16(demand_KEm * &H80)
            ' 256 is the only result that can exceed a byte once the input is clamped to 2.
            If iDemand_KEm = &H100 Then iDemand_KEm = &HFF
            Me.EE.Demand( _
                Me.TableRowToTap(row), _
                Me.TableColToDemandMode(col) _
            ) = iDemand_KEm
        ElseIf (row <> GridRows.TVspd OrElse _
                col <> GridCols.Min_AltK2SpdLo AndAlso col <> GridCols.Max_KEm) AndAlso _
               (row <> GridRows.TTstat OrElse _
                col <> GridCols.BU) Then
            WriteDemandToEE(row, col)
        End If

    End Sub

#End Region

#Region " Cell Event Handling Methods "

    Private Sub OnTapsGridSelChanged(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles tapsgrid.AfterSelChange
        ' Reports the top-left cell of the new selection.
        Dim helpText As String = String.Format("TODO: Help Text: Row {0} Col {1}", e.NewRange.r1, e.NewRange.c1)
        RaiseEvent HelpTextChanged(helpText)
    End Sub

    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Sends the tooltip of the control that gained focus as help text. The sender must be a
        ' Control, or the cast throws.
        RaiseEvent HelpTextChanged(Me._toolTips.GetToolTip(CType(sender, Control)))
    End Sub

#End Region

End Class
