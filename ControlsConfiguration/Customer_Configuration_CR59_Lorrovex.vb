' Edits the customer configuration of a two-tap motor memory image. A grid holds speed, percent of
' full output and rotation direction for the no-signal tap and tap 1, combo boxes hold horsepower,
' programmed voltage, mode and tap count, and a bar chart plots the programmed speeds. Assigning
' EE runs ReadFromEE, which fills the controls from the image with refreshes and write-backs held
' off, and then UpdateUserInterface, which restyles the grid, writes the grid speeds back as
' quantized demands and redraws the chart. User edits flow the other way: ValidateEdit checks and
' formats a cell and raises a flag, AfterEdit refreshes and writes whatever was flagged, and the
' combo handlers write their values straight into the image. The shared flags EnableUIUpdates and
' ReadingFromEE, together with the image's GUID auto-update switch, keep refreshes from
' re-entering and keep loads from writing back.
Option Explicit On

Imports ECM_Objects
Imports ECM_Toolbox_Application
Imports ECM_Toolbox_Exception_Lib


Public Class Customer_Configuration_CR59_Lorrovex

    Inherits CustomerConfigurationBase

#Region "Constants"
    ''' <summary>
    ''' Format for speeds in the grid: whole RPM, so a validated entry of 1234.7 is shown as 1235.
    ''' </summary>
    Private Const SP_FORMAT As String = "0"
    ''' <summary>
    ''' Format for percent of full output: one decimal place, so 38.769 is shown as 38.8.
    ''' </summary>
    Private Const PCT_FORMAT As String = "0.0"

    ''' <summary>
    ''' True only while ReadFromEE is loading controls. WriteDemandsToEE and the tap-count handler
    ''' skip writing demands while it is set, so control changes fired by the load are not written
    ''' back to the image.
    ''' </summary>
    Private ReadingFromEE As Boolean = False

    ''' <summary>
    ''' Re-entry guard for UpdateUserInterface. It starts False and only becomes True at the end of
    ''' SetUIDefaults, so no refresh can run before the grid styles exist.
    ''' </summary>
    Private EnableUIUpdates As Boolean

    ''' <summary>
    ''' Grid column indexes: 0 is the label column, 1 is the no-signal tap (tap index 0) and 2 is
    ''' tap 1. Column index minus one gives the tap index used with EE. The column count is set to
    ''' 3, so Footer is one past the last real column.
    ''' </summary>
    Private Enum GridCols As Integer
        Hdr = 0
        T0 = 1
        T1 = 2
        Footer = 3
    End Enum
    ''' <summary>
    ''' Grid row indexes. ValidateOpPoints uses the literal values 1 and 3 for Speed and RotDir.
    ''' </summary>
    Private Enum GridRows As Integer
        Hdr = 0
        Speed = 1
        PctFullOutput = 2
        RotDir = 3
        Footer = 4
    End Enum

    ' Parameters related to negative torque controls on customer config
    Private Const nvBscale As Integer = 3
    Private Const nvBshift As Integer = 2

#End Region

#Region "Constructors and Initialization"

    ''' <summary>
    ''' The valid speed range. ValidateEdit rejects speeds outside it, and the percent conversions,
    ''' the help text and the chart's initial axis all use it.
    ''' </summary>
    Private MinSpeed As Single = 500
    Private MaxSpeed As Single = 1800
    ''' <summary>
    ''' Field initializers run in declaration order, so this uses the values above: (1800 - 500) /
    ''' 100 = 13 RPM per percent.
    ''' </summary>
    Private PercentStep As Double = (MaxSpeed - MinSpeed) / 100

    Private MinSpeedDifference As Double = 0.004

    ''' <summary>
    ''' With the value above this is 1 + 0.004 = 1.004.
    ''' </summary>
    Private MinSpeedDifferenceMultiplier As Double = 1 + MinSpeedDifference

    ''' <summary>
    ''' Unlike the public constructor, this one assigns EE without first calling InitializeComponent
    ''' or SetUIDefaults.
    ''' </summary>
    Private Sub New()
        EE = New UserMemoryCR59Lorrovex("")

    End Sub

    ''' <summary>
    ''' Order matters here. SetUIDefaults must create the "Locked" and "MyList2" styles and turn on
    ''' EnableUIUpdates before the EE assignment. That assignment triggers ReadFromEE and a full
    ''' refresh, which apply those styles.
    ''' </summary>
    Public Sub New(ByVal memoryMap As UserMemoryCR59Lorrovex, ByVal ecmApp As ECMApplication)

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Set up defaults for UI
        SetUIDefaults()

        App = ecmApp

        ' Clears any designer-defined series, so the BindSeries calls in UpdateChart start from an
        ' empty chart.
        ConfigureChart()

        'Add any initialization after the InitializeComponent() call.
        EE = memoryMap

    End Sub

    ''' <summary>
    ''' Reads return the typed field, so base-class code that uses EE sees the same
    ''' UserMemoryCR59Lorrovex image that this form edits.
    ''' </summary>
    Public Overrides Property EE() As UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal Value As UserMemory)
            ' Nothing is ignored and the current image is kept. Any type other than
            ' UserMemoryCR59Lorrovex fails the cast. Each assignment reloads all controls from the
            ' new image and refreshes.
            If Not Value Is Nothing Then
                m_EE = CType(Value, UserMemoryCR59Lorrovex)
                ReadFromEE()
                UpdateUserInterface(True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Backing store for EE. Only the EE setter assigns it, through a cast that fails for any other
    ''' UserMemory type.
    ''' </summary>
    Protected m_EE As UserMemoryCR59Lorrovex = Nothing

#End Region

#Region " Disable UI marker "

    ''' <summary>
    ''' Set all cells to read only.
    ''' </summary>
    ''' <remarks></remarks>
    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal Value As Boolean)

        End Set

    End Property

    ''' <summary>
    ''' Disables every input. The grid stays enabled but stops accepting edits, so it can still be
    ''' viewed.
    ''' </summary>
    Public Overrides Sub DisableInteraction()
        cboHP.Enabled = False
        cboMode.Enabled = False
        cboNumStages.Enabled = False
        cboNumTaps.Enabled = False
        cboPgmVolts.Enabled = False
        gbSpeedPref.Enabled = False
        rbSpecPct.Enabled = False
        rbSpecSpeed.Enabled = False

        tapsgrid.AllowEditing = False

        txtHelp.Enabled = False

    End Sub

    ''' <summary>
    ''' Brackets its work with EnableUIUpdates = False/True. Setting True at the end is what allows
    ''' the first refresh.
    ''' </summary>
    Private Sub SetUIDefaults()
        EnableUIUpdates = False

        ' "Locked" is a copy of "Normal" with a different background. It only changes how a cell
        ' looks; whether it can be edited is set separately through the row and column
        ' AllowEditing flags in UpdateUIForDiscreteSpeedMode.
        tapsgrid.Styles.Add("Locked", tapsgrid.Styles("Normal")).BackColor = Color.LightSteelBlue
        ' SetCellAsCombo2 gives this style its combo list. Every rotation cell shares this one
        ' style object.
        tapsgrid.Styles.Add("MyList2")

        EnableUIUpdates = True

    End Sub


#End Region

#Region "Update User Interface"
    ''' <summary>
    ''' Runs only when EnableUIUpdates is True. Steps: rebuild grid layout and styles, write grid
    ''' speeds to EE, then redraw the chart. The chart must come last, because it reads the demands
    ''' that were just written.
    ''' </summary>
    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As UserMemory.OperatingMode = UserMemory.OperatingMode.KTSSystemMode)

        Dim AutoUpdateFlag As Boolean
        If EnableUIUpdates Then

            ' To avoid recursion/infinite loop
            EnableUIUpdates = False

            ' to avoid unnecessary guid changes
            If Not EE Is Nothing Then
                ' The auto-update setting is saved and turned off for the whole refresh, then
                ' restored. So, for example, in cboPgmVolts_SelectedValueChanged a new GUID is
                ' only issued while this flag is on.
                AutoUpdateFlag = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False
            End If
            ' Load UI
            UpdateUIForDiscreteSpeedMode()
            WriteDemandsToEE()
            UpdateChart()

            ' If any of the three steps above throws, execution never reaches this line or the
            ' restore below, and later refresh calls do nothing.
            EnableUIUpdates = True

            ' restore GUID autoupdate 
            If Not EE Is Nothing Then EE.GUIDAutoUpdateAllowed = AutoUpdateFlag

        End If

    End Sub

    ''' <summary>
    ''' Forces the image into discrete-speed mode on every refresh. The grid uses three columns, so
    ''' each loop below visits tap indexes 0 and 1 only.
    ''' </summary>
    Private Sub UpdateUIForDiscreteSpeedMode()
        EE.OpMode = UserMemory.OperatingMode.DiscreteSpeedMode
        Try
            lblNumTaps.Visible = True
            cboNumTaps.Visible = True
            gbSpeedPref.Visible = False
            tapsgrid.Visible = True
            Dim rowidx As Integer  ' used to index thru gridrows, used to set up rows
            Dim colidx As Integer   '   Gridcols, used to set up columns
            Dim lastTapIdx As Integer
            ' The tap count comes from the combo text when it is numeric. Otherwise it falls back
            ' to EE.Taps, and the combo text is filled in only when that count is positive.
            If IsNumeric(cboNumTaps.Text) Then
                lastTapIdx = Convert.ToInt16(cboNumTaps.Text)
            Else
                lastTapIdx = EE.Taps
                If lastTapIdx > 0 Then
                    cboNumTaps.Text = lastTapIdx.ToString
                End If
            End If


            tapsgrid.Cols.Count = 3
            tapsgrid.Cols(GridCols.Hdr).AllowEditing = False
            tapsgrid.Cols(GridCols.Hdr).Width = 100
            tapsgrid.Cols(GridCols.T0).Width = 80
            tapsgrid.Cols(GridCols.T1).Width = 80


            tapsgrid.Rows(GridRows.Hdr).AllowEditing = False

            tapsgrid(GridRows.Hdr, GridCols.Hdr) = "Parameters"
            tapsgrid(GridRows.Hdr, GridCols.T0) = "No Signal"
            tapsgrid(GridRows.Hdr, GridCols.T1) = "Tap 1"


            tapsgrid.Cols(GridCols.T1).Visible = True  ' can be used if there is only one tap.
            tapsgrid(GridRows.Speed, GridCols.Hdr) = "Speed (RPM)"
            tapsgrid(GridRows.PctFullOutput, GridCols.Hdr) = "% of Full Output (%)"
            tapsgrid(GridRows.RotDir, GridCols.Hdr) = "Rot. Dir."

            ' The percent row is hidden, but it keeps its value, style and editability, so only
            ' speed is edited in the grid.
            tapsgrid.Rows(GridRows.PctFullOutput).Visible() = False
            tapsgrid.Rows(GridRows.RotDir).Visible() = True

            '' Clean Up Settings for removed tap.
            ''  When Deleting the tab, the value is retained here until
            '' it is either deleted or is re-used.
            If Not IsNothing(EE) Then
                ' Deleted taps are cleared in the image before any styling. A removed tap's stored
                ' settings stay in the image until this reset happens.
                For colidx = 1 To tapsgrid.Cols.Count - 1
                    If EE.TapActive(colidx - 1, lastTapIdx) = ECM_Objects.UserMemory.TapState.Deleted Then
                        ClearEETapSpecificSettings(colidx - 1)
                    End If
                Next
            End If

            ' Active tap columns become editable cells, with a rotation combo. Whichever of Speed
            ' or Percent is not the selected input gets the locked look. Deleted columns are
            ' blanked and locked. Any other tap state leaves a column as it was.
            For colidx = 1 To tapsgrid.Cols.Count - 1
                If EE.TapActive(colidx - 1, lastTapIdx) = ECM_Objects.UserMemory.TapState.Active Then
                    For rowidx = 1 To tapsgrid.Rows.Count - 1
                        SetCellStyleToNormal(rowidx, colidx)
                        If rowidx = GridRows.RotDir Then  ' Special Case -- Add Rot Dir combo
                            Dim tmpList As String = "CCW|CW"
                            ' The current text is read before the combo style is applied and then
                            ' written back. An empty cell gets "CCW", so a new tap starts
                            ' counter-clockwise.
                            Dim tmpVal As String = CType(tapsgrid(rowidx, colidx), String)
                            SetCellAsCombo2(rowidx, colidx, tmpList)
                            ' Careful order--default to CCW if Rotation Direction not yet set, i.e., "" 
                            If tmpVal <> "" Then
                                tapsgrid(rowidx, colidx) = tmpVal
                            Else
                                tapsgrid(rowidx, colidx) = "CCW"
                            End If

                            ' ********* THIS IS TO ALLOW USER TO SET/ENTER THE VALUE*********************
                        ElseIf (rowidx = GridRows.Speed And Not rbSpecSpeed.Checked) Then
                            ' Speed gets the locked look when percent is the selected input. The
                            ' Percent branch below mirrors this.
                            SetCellStyleToLocked(rowidx, colidx)
                        ElseIf (rowidx = GridRows.PctFullOutput And rbSpecSpeed.Checked) Then
                            SetCellStyleToLocked(rowidx, colidx)
                        End If
                    Next rowidx
                ElseIf EE.TapActive(colidx - 1, lastTapIdx) = ECM_Objects.UserMemory.TapState.Deleted Then
                    For rowidx = 1 To tapsgrid.Rows.Count - 1
                        ' Blanking the cells means the next WriteDemandsToEE reads a non-numeric
                        ' speed, and that stores demand 0 for this tap.
                        tapsgrid(rowidx, colidx) = ""       ' Display with zero after set the flag.  Brings up dialogue box if not done
                        SetCellStyleToLocked(rowidx, colidx)
                    Next rowidx
                End If
            Next colidx

            ' Column editing is enabled only for active taps and disabled for deleted ones.
            ' Columns in any other state keep their previous setting.
            For colidx = 1 To tapsgrid.Cols.Count - 1
                If EE.TapActive(colidx - 1, lastTapIdx) = ECM_Objects.UserMemory.TapState.Active Then
                    tapsgrid.Cols(colidx).AllowEditing = True
                End If
            Next colidx

            For colidx = 1 To tapsgrid.Cols.Count - 1
                If EE.TapActive(colidx - 1, lastTapIdx) = ECM_Objects.UserMemory.TapState.Deleted Then
                    tapsgrid.Cols(colidx).AllowEditing = False
                End If
            Next

            ' Every data row is opened first. The branch below then closes the row that is not the
            ' selected input, mirroring the locked styling above.
            For rowidx = 1 To tapsgrid.Rows.Count - 1
                tapsgrid.Rows(rowidx).AllowEditing = True
            Next rowidx

            ' Disable option to change the field which controls the value
            ' This option remained enabled in a previous version of the code.
            If rbSpecSpeed.Checked Then
                tapsgrid.Rows(GridRows.PctFullOutput).AllowEditing = False
            Else
                tapsgrid.Rows(GridRows.Speed).AllowEditing = False
            End If

            tapsgrid.Refresh()
        Catch ex As Exception
            ' Wraps any grid or image failure in the form's own exception type. The original
            ' exception is kept as the inner exception.
            Throw New CustomerConfigException("Customer Configuration Update User Interface Error", ex)
        End Try


    End Sub

    ''' <summary>
    ''' Whatever the selection, the image is set to discrete-speed, constant-speed operation, and
    ''' the screen is then refreshed.
    ''' </summary>
    Private Sub cboMode_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMode.SelectedValueChanged
        EE.OpMode = UserMemory.OperatingMode.DiscreteSpeedMode
        EE.Constant_Speed_Mode = True
        UpdateUserInterface(True)
    End Sub

    Private Sub cboPgmVolts_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPgmVolts.SelectedValueChanged
        EE.ProgramExpectedVoltage(True, "") = cboPgmVolts.Text
        ' During ReadFromEE the auto-update flag is off, so loading the saved voltage into the
        ' combo does not issue a new GUID. A new GUID is issued only when the user picks a
        ' voltage.
        If EE.GUIDAutoUpdateAllowed = True Then
            EE.GUID_ee = Guid.NewGuid()
        End If

    End Sub

    ''' <summary>
    ''' Only the texts "1/10" and "1/15" change Horsepower. Any other text leaves the image's value
    ''' as it was. ReadFromEE maps the same two values back into this text.
    ''' </summary>
    Private Sub cboHP_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHP.SelectedValueChanged
        Dim tmpTaps As Integer
        If IsNumeric(cboNumTaps.Text) Then
            tmpTaps = Integer.Parse(cboNumTaps.Text)
        End If

        Select Case cboHP.Text
            Case "1/10"
                EE.Horsepower = UserMemory.HP.lorrovex_10
            Case "1/15"
                EE.Horsepower = UserMemory.HP.lorrovex_15
        End Select

    End Sub

#End Region

#Region "Format Conversions"

#Region "SpeedInRPM"
    ''' <summary>
    ''' Rejects values that the Tap enum does not define. Tap_1 reads tap 1's demand, and every
    ''' other defined value reads Tap_0's demand. The stored demand then goes to whichever overload
    ''' matches its type.
    ''' </summary>
    Private Function SpeedInRPM(ByVal TapNo As ECM_Objects.UserMemory.Tap) As Integer
        If Not ECM_Objects.UserMemory.Tap.IsDefined(GetType(ECM_Objects.UserMemory.Tap), TapNo) Then Throw New ArgumentOutOfRangeException("TapNo")
        Select Case TapNo
            Case ECM_Objects.UserMemory.Tap.Tap_1
                Return SpeedInRPM(EE.Demand(ECM_Objects.UserMemory.Tap.Tap_1))
            Case Else
                Return SpeedInRPM(EE.Demand(ECM_Objects.UserMemory.Tap.Tap_0))
        End Select
    End Function

    ''' <summary>
    ''' Looks up the PWM demand for the level, then converts it with the overload that matches its
    ''' type.
    ''' </summary>
    Private Function SpeedInRPM(ByVal DemandLevel As ECM_Objects.UserMemory.PWMDemandLevel) As Integer
        Return SpeedInRPM(EE.PWMDemand(DemandLevel))
    End Function

    ''' <summary>
    ''' Converts a stored demand to RPM. The "/" operator always divides in floating point, and
    ''' Math.Round defaults to rounding halves to even. Example: 115 / 4 * 256 / 22 * 3 = 1003.64,
    ''' which rounds to 1004.
    ''' </summary>
    Private Function SpeedInRPM(ByVal speed As Short) As Integer
        Return Math.Round(speed / 4 * 256 / 22 * 3)
    End Function

    ''' <summary>
    ''' Percent is converted linearly through ValueFromPercent. There is no range check.
    ''' </summary>
    Private Function SpeedInRPM(ByVal PercentOfFullOutput As Double) As Integer
        Return ValueFromPercent(PercentOfFullOutput)
    End Function
#End Region

#Region "Other conversions"

    ''' <summary>
    ''' Inverse of the demand-to-RPM conversion. Because the result is rounded, a round trip only
    ''' lands on certain speeds. Example: 1000 / 3 * 22 / 256 * 4 = 114.58, stored as 115, which
    ''' reads back as 1004 RPM. WriteDemandsToEE writes that 1004 back into the grid.
    ''' </summary>
    Private Function SpeedInByte(ByVal SpeedInRPM As Integer) As Short
        Return Math.Round(SpeedInRPM / 3 * 22 / 256 * 4)
    End Function

    Private Function SpeedInPct(ByVal SpeedInRPM As Integer) As Single
        Return PercentFromValue(SpeedInRPM)
    End Function

    ''' <summary>
    ''' Values at or below MinSpeed give 0. Nothing caps the top. Example: (1004 - 500) / 13 =
    ''' 38.77, and MaxSpeed gives exactly 100.
    ''' </summary>
    Private Function PercentFromValue(ByVal Value As Integer) As Single
        If Value - MinSpeed > 0 Then
            Return (Value - MinSpeed) / PercentStep
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Linear inverse of PercentFromValue. CInt rounds halves to even. Example: 38.8 * 13 + 500 =
    ''' 1004.4, which becomes 1004.
    ''' </summary>
    Private Function ValueFromPercent(ByVal Percent As Double) As Integer
        Return CInt(Percent * PercentStep + MinSpeed)
    End Function

#End Region

#End Region

#Region " Chart "

    ''' <summary>
    ''' Sets the chart's fixed appearance once, at construction. The Y-axis range set here (400 to
    ''' 1900) is replaced by the range in UpdateChart.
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
            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.InsideLabels
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTitle = "Speed (RPM)"
            .ToolTip.Enabled = True
        End With

        With ChartDemand.ChartArea
            .AxisY.Max = MaxSpeed + 100
            .AxisY.Min = MinSpeed - 100
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside  ' changed default from inside
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside  ' changed default from inside
            .AxisY.UnitMajor = 100  ' limited range of speeds--make axes closer together
            .AxisY.UnitMinor = 50
            .AxisY2.Visible = False
            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside  ' changed default from inside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside  ' changed default from inside
            .AxisX.UnitMajor = 1  ' There are only 2 stages
            .AxisX.UnitMinor = 0  ' Make all ticks major--none is minor
        End With

        ' Starts with no series. UpdateChart binds series 0 and, when there is a second tap,
        ' series 1.
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()

        ChartDemand.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Builds one table row per shown tap, with the speed in that tap's own column and an empty
    ''' string in the other, so each bar falls in its own group. The tap 1 row is added only when a
    ''' tap-count item after the first is selected.
    ''' </summary>
    Private Sub UpdateChart()

        Dim _datatable As New DataTable("DemandsSpecified")
        Dim result As Object()
        ' The array holds GridCols.T1 + 1 = 3 entries and is indexed with the GridCols values, one
        ' per table column.
        ReDim result(GridCols.T1)

        _datatable.Columns.Add("Demand", System.Type.GetType("System.String"))
        _datatable.Columns.Add("No Signal", System.Type.GetType("System.String"))
        _datatable.Columns.Add("Tap 1", System.Type.GetType("System.String"))

        result(GridCols.Hdr) = "No Signal"
        result(GridCols.T0) = SpeedInRPM(ECM_Objects.UserMemory.Tap.Tap_0)
        result(GridCols.T1) = String.Empty
        _datatable.Rows.Add(result)


        If cboNumTaps.SelectedIndex > 0 Then
            result(GridCols.Hdr) = "Tap 1"
            result(GridCols.T0) = String.Empty
            result(GridCols.T1) = SpeedInRPM(ECM_Objects.UserMemory.Tap.Tap_1)


            _datatable.Rows.Add(result)


        End If

        With ChartDemand.ChartArea
            .AxisY.Min = 0
            ' Tap 1's speed counts toward the axis maximum even when only one tap is shown. The
            ' tap-count handler zeroes that demand when the first item is picked, so it then adds
            ' 0. Example: demands 115 and 0 give Max = 1004 + 100 = 1104.
            .AxisY.Max = Math.Max(SpeedInRPM(ECM_Objects.UserMemory.Tap.Tap_0), SpeedInRPM(ECM_Objects.UserMemory.Tap.Tap_1)) + 100
        End With

        Dim _DefaultView As DataView = _datatable.DefaultView

        ' Series 0 plots the "No Signal" column against the "Demand" labels. Series 1 is bound or
        ' removed below, matching the rows added above.
        ChartDemand.BindSeries(0, _DefaultView, "No Signal", "Demand", Color.DodgerBlue, 0)

        If cboNumTaps.SelectedIndex > 0 Then
            ChartDemand.BindSeries(1, _DefaultView, "Tap 1", Color.DarkViolet)

        Else
            If ChartDemand.SeriesCount > 1 Then
                ChartDemand.RemoveSeries(1)
            End If

        End If

    End Sub
#End Region

#Region " Grid Cell Updates "

    Private Sub SetCellAsCombo(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        Dim s As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("MyList")
        s.ComboList = list
        Dim r As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        r.Style = s

    End Sub

    ''' <summary>
    ''' Because "MyList2" is one shared style, setting ComboList changes the list for every cell
    ''' that already uses it. Both rotation cells use the same list, so this does not conflict.
    ''' </summary>
    Private Sub SetCellAsCombo2(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        Dim s As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("MyList2")
        s.ComboList = list
        Dim r As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)

        r.Style = s
    End Sub


    Private Sub SetCellAsNotCombo(ByVal row As Integer, ByVal col As Integer)
        Dim s As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("Normal")
        Dim r As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        r.Style = s

    End Sub

    ''' <summary>
    ''' Changes appearance only. Editing is controlled by the row and column AllowEditing flags.
    ''' </summary>
    Private Sub SetCellStyleToLocked(ByVal row As Integer, ByVal col As Integer)
        Dim r As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        r.Style = tapsgrid.Styles("Locked")
    End Sub

    Private Sub SetCellStyleToNormal(ByVal row As Integer, ByVal col As Integer)
        Dim r As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        r.Style = tapsgrid.Styles("Normal")
    End Sub

#End Region

#Region "Delete Tap Specific Settings from EE"

    ''' <summary>
    ''' Set EE file settings so that the selected tap is off.
    ''' </summary>
    ''' <param name="tapnum"></param>
    ''' <remarks></remarks>
    Private Sub ClearEETapSpecificSettings(ByVal tapnum As ECM_Objects.UserMemory.Tap)
        ' Values the Tap enum does not define throw. Tap_0 and Tap_1 are reset to
        ' counter-clockwise rotation, zero demand and zero off delay. Any other defined value
        ' changes nothing.
        If Not ECM_Objects.UserMemory.Tap.IsDefined(GetType(ECM_Objects.UserMemory.Tap), tapnum) Then Throw New ArgumentOutOfRangeException("tapnum")

        Select Case tapnum
            Case ECM_Objects.UserMemory.Tap.Tap_0
                EE.Rotation(ECM_Objects.UserMemory.Tap.Tap_0) = ECM_Objects.UserMemory.Rotation_Direction.Direction_CCW
                EE.Demand(ECM_Objects.UserMemory.Tap.Tap_0) = 0
                CType(EE, UserMemoryCR59Lorrovex).OffDelay(ECM_Objects.UserMemory.Tap.Tap_0) = 0
            Case ECM_Objects.UserMemory.Tap.Tap_1
                EE.Rotation(ECM_Objects.UserMemory.Tap.Tap_1) = ECM_Objects.UserMemory.Rotation_Direction.Direction_CCW
                EE.Demand(ECM_Objects.UserMemory.Tap.Tap_1) = 0
                CType(EE, UserMemoryCR59Lorrovex).OffDelay(ECM_Objects.UserMemory.Tap.Tap_1) = 0
        End Select

    End Sub


#End Region

#Region "Update User Interface TapUp/TapsDown"
    Private Sub cboNumTaps_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNumTaps.SelectedValueChanged

        ' The first tap-count item means a single tap, so tap 1's demand is zeroed. This also
        ' happens while ReadFromEE sets the selection, because the zeroing does not check
        ' ReadingFromEE.
        If cboNumTaps.SelectedIndex = 0 Then
            EE.Demand(ECM_Objects.UserMemory.Tap.Tap_1) = 0
        End If


        ' During ReadFromEE this refresh does nothing, because EnableUIUpdates is False, and the
        ' write below is skipped. So a load only changes the combo, apart from the zeroing above.
        UpdateUserInterface(True)
        If ReadingFromEE = False Then WriteDemandsToEE()
    End Sub

#Region " Command button button "


    ''' <summary>
    ''' A refresh is enough here: UpdateUIForDiscreteSpeedMode reads this radio button to decide
    ''' which row is locked and which is editable.
    ''' </summary>
    Private Sub rbSpecspeed_CheckedChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSpecSpeed.CheckedChanged
        UpdateUserInterface(True)

    End Sub

#End Region


    Private Sub tapsgrid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles tapsgrid.ValidateEdit
        ' The value is taken from the editor, because the cell still holds its old value at this
        ' point. Cells outside the label row, the three data rows and the two tap columns are
        ' accepted unchecked.
        Dim _content As String = tapsgrid.Editor.Text
        Dim row As Integer = e.Row
        Dim col As Integer = e.Col

        ' e.cancel = false indicates change to form content
        If row < GridRows.Hdr Or row > GridRows.RotDir Or col < GridCols.Hdr Or col > GridCols.T1 Then
            e.Cancel = False
            Exit Sub
        End If

        ' Valid numeric entries are reformatted in the editor, so the formatted text is what the
        ' cell stores. Each case raises a flag that tapsgrid_AfterEdit acts on. Rotation cells
        ' come from a combo, so they are not checked.
        Select Case row
            Case GridRows.PctFullOutput
                If Not IsNumeric(_content) Then
                    MsgBox("Percent of full output must be numeric.", , "Input Error")
                    e.Cancel = True
                Else
                    tapsgrid.Editor.Text = Format(Convert.ToSingle(_content), PCT_FORMAT)
                    SpeedUpdated = True

                End If
            Case GridRows.Speed
                If Not IsNumeric(_content) Then
                    MsgBox("Speed must be numeric.", , "Input Error")
                    e.Cancel = True
                Else
                    ' The range check uses the value as typed. Later, the conversion to a stored
                    ' demand and back can shift it by a few RPM.
                    Dim spd As Double = Double.Parse(_content)
                    If spd < MinSpeed Or spd > MaxSpeed Then
                        MsgBox("Speed must be between " & MinSpeed & " RPM and " & MaxSpeed & " RPM.", , "Input Error")
                        e.Cancel = True
                    Else
                        tapsgrid.Editor.Text = Format(spd, SP_FORMAT)
                        SpeedUpdated = True
                    End If
                End If
            Case GridRows.RotDir
                RotationUpdated = True
        End Select

    End Sub

    ''' <summary>
    ''' Moving focus to another control makes the focused control run its validation. When cboHP has
    ''' focus it cannot be the target, so focus goes to cboNumTaps instead.
    ''' </summary>
    Public Sub ForceValidation()
        ' Hack so validation occurs on TEXT Boxes.

        If Me.ActiveControl Is cboHP Then
            Me.ActiveControl = cboNumTaps
        Else
            Me.ActiveControl = cboPgmVolts
        End If

    End Sub


    ''' <summary>
    ''' Set by tapsgrid_ValidateEdit and cleared by tapsgrid_AfterEdit once the matching value has
    ''' been written to EE.
    ''' </summary>
    Dim SpeedUpdated As Boolean = False
    Dim RotationUpdated As Boolean = False

    ''' <summary>
    ''' The refresh already writes the demands. The second write only runs after a speed or percent
    ''' edit, and it re-converts values that are already quantized, which keeps them the same (1004
    ''' to 115 to 1004). Rotation reaches the image only through WriteRotationDirectionToEE, after a
    ''' rotation edit.
    ''' </summary>
    Private Sub tapsgrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit

        UpdateUserInterface(True)

        If SpeedUpdated = True Then
            WriteDemandsToEE()
            SpeedUpdated = False
        End If
        If RotationUpdated = True Then
            WriteRotationDirectionToEE()
            RotationUpdated = False

        End If

        ' Runs last, so it compares the cells as they stand after the round trips above.
        ValidateOpPoints()
    End Sub

    ''' <summary>
    ''' Provide warning if operating points are the same, but allow to proceed.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ValidateOpPoints()
        ' Runs only when the tap-count text is "2". Cells (1, x) are the Speed row and cells (3,
        ' x) the RotDir row of columns T0 and T1. The message is a warning only; nothing is
        ' undone.
        Dim lastTapIdx As Int16
        If IsNumeric(cboNumTaps.Text) Then
            lastTapIdx = Convert.ToInt16(cboNumTaps.Text)
        End If
        ' Validate Speed and Rotation Direction.   
        If lastTapIdx = 2 Then
            If tapsgrid(1, 1) IsNot "" And tapsgrid(1, 2) IsNot "" Then
                If Object.Equals(tapsgrid(1, 1), tapsgrid(1, 2)) Then
                    If Object.Equals(tapsgrid(3, 1), tapsgrid(3, 2)) Then
                        System.Windows.Forms.MessageBox.Show(
                         "The Speed and Rotation Direction values for Speed 1 and 2 are Identical." +
                         vbCrLf + "Consider changing one of the values. If you do not change them, those values will be saved.", "Operating Points are Identical", Windows.Forms.MessageBoxButtons.OK,
                         Windows.Forms.MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End If

    End Sub





    Protected Overrides Sub ReadFromEE()
        Try
            ' These three switches, set before any control changes, stop the combo and radio
            ' handlers fired by the load from issuing GUIDs, refreshing or writing demands back.
            EE.GUIDAutoUpdateAllowed = False
            EnableUIUpdates = False

            ReadingFromEE = True

            ' Only discrete-speed mode selects a combo item. Any other mode leaves the combo as it
            ' was.
            If EE.OpMode = ECM_Objects.UserMemory.OperatingMode.DiscreteSpeedMode Then
                cboMode.SelectedIndex = cboMode.Items.IndexOf("Discrete Speeds")
            End If

            Dim i As Integer

            ' Picks the first item whose text contains the stored voltage, ignoring case. When no
            ' item matches, the loop ends with i equal to Count, and that becomes -1, which clears
            ' the selection.
            For i = 0 To cboPgmVolts.Items.Count - 1
                If cboPgmVolts.Items(i).ToString.ToLower.IndexOf(EE.ProgramExpectedVoltage(True, "").ToString.ToLower) <> -1 Then Exit For
            Next
            If i > cboPgmVolts.Items.Count - 1 Then
                i = -1
            End If
            cboPgmVolts.SelectedIndex = i

            Select Case EE.Horsepower
                Case ECM_Objects.UserMemory.HP.lorrovex_15
                    cboHP.Text = "1/15"
                Case ECM_Objects.UserMemory.HP.lorrovex_10
                    cboHP.Text = "1/10"

            End Select

            ' Same search pattern for the tap count, comparing each item as a number with EE.Taps.
            ' No match gives -1.
            For i = 0 To cboNumTaps.Items.Count - 1
                If CShort(cboNumTaps.Items(i)) = EE.Taps Then Exit For
            Next
            If i > cboNumTaps.Items.Count - 1 Then
                i = -1
            End If
            cboNumTaps.SelectedIndex = i

            Dim SpeedInRPM As Integer
            tapsgrid.Cols.Count = 3
            ' Demand 0 shows as blank cells, the same way WriteDemandsToEE stores a blank cell as
            ' 0. Other demands fill both rows. Example: demand 115 shows as "1004" and "38.8".
            For i = 0 To 1
                If Convert.ToSingle(EE.Demand(i)) = 0 Then
                    tapsgrid(GridRows.Speed, i + 1) = String.Empty
                    tapsgrid(GridRows.PctFullOutput, i + 1) = String.Empty

                Else
                    SpeedInRPM = Me.SpeedInRPM(EE.Demand(i))
                    tapsgrid(GridRows.Speed, i + 1) = Format(SpeedInRPM, SP_FORMAT)
                    tapsgrid(GridRows.PctFullOutput, i + 1) = Format(Me.SpeedInPct(SpeedInRPM), PCT_FORMAT)
                End If
            Next

            ' Tap 0's rotation is always loaded. Tap 1's rotation is loaded only when that tap is
            ' active for the stored tap count; otherwise its cell keeps its previous text.
            If EE.Rotation(ECM_Objects.UserMemory.Tap.Tap_0) = ECM_Objects.UserMemory.Rotation_Direction.Direction_CW Then
                tapsgrid(GridRows.RotDir, 1) = "CW"

            Else
                tapsgrid(GridRows.RotDir, 1) = "CCW"
            End If
            If EE.TapActive(ECM_Objects.UserMemory.Tap.Tap_1, EE.Taps) = ECM_Objects.UserMemory.TapState.Active Then
                If EE.Rotation(ECM_Objects.UserMemory.Tap.Tap_1) = ECM_Objects.UserMemory.Rotation_Direction.Direction_CW Then
                    tapsgrid(GridRows.RotDir, 2) = "CW"

                Else
                    tapsgrid(GridRows.RotDir, 2) = "CCW"
                End If
            End If

            EnableUIUpdates = True

            ReadingFromEE = False

            ' ReadingFromEE is already False here, so this refresh writes the freshly loaded grid
            ' speeds back as demands. It runs with GUID auto-update still off, and the line below
            ' then turns it on, whatever its value was before the load.
            UpdateUserInterface(True)
            EE.GUIDAutoUpdateAllowed = True

        Catch ex As Exception
            ' If anything throws, ReadingFromEE and EnableUIUpdates keep the values set above. The
            ' cause stays available as the inner exception.
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try

    End Sub


    ''' <summary>
    ''' Turns each grid speed into a stored demand and rewrites the cell with the speed that demand
    ''' reads back as. Nothing is written while ReadingFromEE is True.
    ''' </summary>
    Private Sub WriteDemandsToEE()
        Dim i As Integer
        Dim SpeedInRPM As Integer

        ' A missing or non-numeric tap count counts as 0.
        Dim tapcount As Integer = 0
        If IsNumeric(cboNumTaps.Text) Then
            tapcount = Integer.Parse(cboNumTaps.Text)
        End If

        If Not ReadingFromEE Then
            If Not IsNothing(Me.EE) Then EE.Constant_Speed_Mode = True

            For i = 0 To 1   ' Don't set the demand if deleted
                ' With a count of 0, only tap index 0 is written and tap 1 is zeroed. With a count
                ' of 1 or more, both indexes are written from the grid.
                If tapcount >= i Then
                    If IsNumeric(tapsgrid(GridRows.Speed, i + 1)) Then
                        SpeedInRPM = CInt(tapsgrid(GridRows.Speed, i + 1))
                        EE.Demand(i) = Me.SpeedInByte(SpeedInRPM)

                        ' Shows the user the speed the stored demand really gives. Example: an
                        ' entry of 1000 becomes 1004.
                        tapsgrid(GridRows.Speed, i + 1) = Format(Me.SpeedInRPM(EE.Demand(i)), SP_FORMAT)
                    Else
                        ' A blank or non-numeric speed stores 0, which ReadFromEE later shows as
                        ' blank cells.
                        EE.Demand(i) = 0
                    End If
                Else
                    EE.Demand(i) = 0
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the rotation direction to EE. If a corresponding tap is inactive, set rotation to CCW.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteRotationDirectionToEE()
        Dim i As Integer
        Dim RotDir As ECM_Objects.UserMemory.Rotation_Direction

        Dim tapSelectedIdx As Integer
        If IsNumeric(cboNumTaps.Text) Then
            tapSelectedIdx = Integer.Parse(cboNumTaps.Text)
        End If

        Dim tmpDir As String
        ' Blank or unrecognized rotation text counts as CCW. Taps that are not active for the
        ' current count are forced to CCW, whatever their cell shows.
        For i = 0 To 1
            tmpDir = CType(tapsgrid(GridRows.RotDir, i + 1), String)
            Select Case tmpDir
                Case "CCW"
                    RotDir = ECM_Objects.UserMemory.Rotation_Direction.Direction_CCW
                Case "CW"
                    RotDir = ECM_Objects.UserMemory.Rotation_Direction.Direction_CW
                Case Else
                    RotDir = ECM_Objects.UserMemory.Rotation_Direction.Direction_CCW
            End Select
            If EE.TapActive(i, tapSelectedIdx) = ECM_Objects.UserMemory.TapState.Active Then
                EE.Rotation(i) = RotDir
            Else
                EE.Rotation(i) = ECM_Objects.UserMemory.Rotation_Direction.Direction_CCW
            End If

        Next
    End Sub

#End Region

    ''' <summary>
    ''' This handler and the two after it copy the control's tooltip into the help box, so help also
    ''' appears when a control gets focus from the keyboard.
    ''' </summary>
    Private Sub cboHP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHP.GotFocus

        txtHelp.Text = ToolTip1.GetToolTip(cboHP)

    End Sub

    Private Sub cboNumTaps_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNumTaps.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboNumTaps)
    End Sub

    Private Sub cboPgmVolts_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.GotFocus

        txtHelp.Text = ToolTip1.GetToolTip(cboPgmVolts)
    End Sub

    ''' <summary>
    ''' Help text depends only on the top row of the new selection. The label row and any other row
    ''' clear the help box.
    ''' </summary>
    Private Sub tapsgrid_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles tapsgrid.AfterRowColChange
        Dim r As C1.Win.C1FlexGrid.CellRange = e.NewRange

        Select Case r.TopRow
            Case GridRows.PctFullOutput
                txtHelp.Text = "Percent of full output speed.  Full output speed is: " & MaxSpeed & " RPM."
            Case GridRows.RotDir
                txtHelp.Text = "Choose direction as clockwise or counter-clockwise, viewing the motor from the control end (opposite the shaft end)."
            Case GridRows.Speed
                txtHelp.Text = "Operating speed.  Valid speed ranges are: " & MinSpeed & " - " & MaxSpeed & " RPM."
                txtHelp.Text &= vbCrLf & "Values entered may be automatically changed to better align with the motor resolution."
            Case Else

                txtHelp.Text = ""

        End Select
    End Sub

#Region " Focus "
    Private Sub tapsgrid_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tapsgrid.GotFocus
        Dim r1 As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(-1, -1)
        Dim c As Int32
        Dim r2 As C1.Win.C1FlexGrid.CellRange
        ' With no current cell, the cursor goes to the first visible data row in column 2. If none
        ' of rows 1 to 3 is visible, the loop ends with c = 4.
        If tapsgrid.Row = -1 Or tapsgrid.Col = -1 Then
            For c = 1 To GridRows.RotDir
                If tapsgrid.Rows(c).Visible Then Exit For
            Next
            tapsgrid.Row = c
            tapsgrid.Col = 2

            r2 = tapsgrid.GetCellRange(c, 2)
        Else
            r2 = tapsgrid.GetCellRange(tapsgrid.Row, tapsgrid.Col)
        End If

        ' Calls the row/column handler directly, with an empty old range, so help appears as soon
        ' as the grid gets focus.
        tapsgrid_AfterRowColChange(tapsgrid, New C1.Win.C1FlexGrid.RangeEventArgs(r1, r2))

    End Sub

    '' probably not necessary now
    Private Sub txtLBSpeed1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtHelp.Text = "Minimum Speed: " & MinSpeed & " RPM"
    End Sub

    Private Sub txtUBSpeed1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtHelp.Text = "Maximum Speed: " & MaxSpeed & " RPM"


    End Sub

    ''' <summary>
    ''' IndexOf returns -1 when the item is missing, so if there is no "Variable Speed" item this
    ''' branch also runs whenever nothing is selected.
    ''' </summary>
    Private Sub cboMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMode.SelectedIndexChanged
        If cboMode.SelectedIndex = cboMode.Items.IndexOf("Variable Speed") Then
            txtHelp.Text = "1) Frequency range from 40 to 150 Hertz" & vbCrLf & _
                            "2) No multiples of 50 or 60 Hertz" & vbCrLf & _
                            "3) No signals between 50 and 60 Hertz" & vbCrLf & _
                            "4) PWM input turns on at 10% duty cycle and off at 5% duty cycle for stable on / off operation" & vbCrLf & _
                            "5) Output to PWM input is scalable to provide minimum output at turn on threshold and maximum output at 100% duty cycle (DC input)" & vbCrLf & _
                             "6) PWM input voltage level should be in the range of 15V to 30V"
        Else
            txtHelp.Text = ""
        End If
    End Sub

    Private Sub cboRotDir1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtHelp.Text = "Choose direction as clockwise or counter-clockwise, viewing the motor from the control end (opposite the shaft end)."
    End Sub

    Private Sub txtOffDC_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtHelp.Text = "1) Frequency range from 40 to 150 Hertz" & vbCrLf & _
                            "2) No multiples of 50 or 60 Hertz" & vbCrLf & _
                            "3) No signals between 50 and 60 Hertz" & vbCrLf & _
                            "4) PWM input turns on at 10% duty cycle and off at 5% duty cycle for stable on / off operation" & vbCrLf & _
                            "5) Output to PWM input is scalable to provide minimum output at turn on threshold and maximum output at 100% duty cycle (DC input)" & vbCrLf & _
                             "6) PWM input voltage level should be in the range of 15V to 30V"
    End Sub

    Private Sub txtOffSpeed_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtHelp.Text = "1) Frequency range from 40 to 150 Hertz" & vbCrLf & _
                            "2) No multiples of 50 or 60 Hertz" & vbCrLf & _
                            "3) No signals between 50 and 60 Hertz" & vbCrLf & _
                            "4) PWM input turns on at 10% duty cycle and off at 5% duty cycle for stable on / off operation" & vbCrLf & _
                            "5) Output to PWM input is scalable to provide minimum output at turn on threshold and maximum output at 100% duty cycle (DC input)" & vbCrLf & _
                             "6) PWM input voltage level should be in the range of 15V to 30V"
    End Sub

    Private Sub txtUBDC1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtHelp.Text = "1) Frequency range from 40 to 150 Hertz" & vbCrLf & _
                            "2) No multiples of 50 or 60 Hertz" & vbCrLf & _
                            "3) No signals between 50 and 60 Hertz" & vbCrLf & _
                            "4) PWM input turns on at 10% duty cycle and off at 5% duty cycle for stable on / off operation" & vbCrLf & _
                            "5) Output to PWM input is scalable to provide minimum output at turn on threshold and maximum output at 100% duty cycle (DC input)" & vbCrLf & _
                             "6) PWM input voltage level should be in the range of 15V to 30V"
    End Sub

    Private Sub txtLBDC1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtHelp.Text = "1) Frequency range from 40 to 150 Hertz" & vbCrLf & _
                            "2) No multiples of 50 or 60 Hertz" & vbCrLf & _
                            "3) No signals between 50 and 60 Hertz" & vbCrLf & _
                            "4) PWM input turns on at 10% duty cycle and off at 5% duty cycle for stable on / off operation" & vbCrLf & _
                            "5) Output to PWM input is scalable to provide minimum output at turn on threshold and maximum output at 100% duty cycle (DC input)" & vbCrLf & _
                             "6) PWM input voltage level should be in the range of 15V to 30V"
    End Sub

#End Region

#Region "Model Image and Name"
    ''' <summary>
    ''' Passes the text straight to the motor-type label. There is no getter.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal Value As String)
            lblMotorType.Text = Value

        End Set
    End Property

    ''' <summary>
    ''' Sets the picture box's image. The form does not keep its own reference to it.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeImage() As System.Drawing.Image
        Set(ByVal Value As System.Drawing.Image)
            Me.PictureBox1.Image = Value

        End Set
    End Property

#End Region

End Class 
    
