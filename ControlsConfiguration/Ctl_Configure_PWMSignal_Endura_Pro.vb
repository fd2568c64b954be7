' Edits the PWM signal map of an Endura Pro user memory object, meaning its minimum, on and
' maximum duty cycles and its minimum and maximum demand, and draws the result as a two-region
' area chart. UpdateUserInterface fills the text boxes from EE and then redraws the chart from
' those boxes. Each editable box captures its value on Enter and is checked on Validating against
' that value. On Validated, StoreValues writes all boxes back into EE and UpdateUserInterface
' reloads them, so the display shows what EE actually holds. The _IsLoading flag and the per-box
' cancelled flags are the state shared across these handlers.
Option Explicit On
Option Infer Off
Imports ECM_Objects

Public Class Ctl_Configure_PWMSignal_Endura_Pro
    Inherits UserControl
    Private Original_MinDutyCycle As Double
    Private Original_MinDemand As Double
    Private Original_MaxDemand As Double
    ''' <summary>
    ''' Backing object for EE, created in Initialize at run time so the boxes have data before a
    ''' caller assigns one.
    ''' </summary>
    Private WithEvents m_EE As ECM_Objects.UserMemoryEnduraPro
    ''' <summary>
    ''' True only while the EE setter repopulates the boxes; StoreValues does nothing while it is
    ''' set.
    ''' </summary>
    Friend _IsLoading As Boolean = False
    ''' <summary>
    ''' Two-decimal format used for the duty-cycle percentages shown in txtMinDC and txtOnDC.
    ''' </summary>
    Const PCT_FORMAT As String = "0.00"
    Const SP_FORMAT As String = "0"
    ''' <summary>
    ''' Fixed right end of the map. It is the x2 argument of the intercept calls, the last chart
    ''' point and the value shown in txtMaxDC.
    ''' </summary>
    Private MaxDutyCycle As Double = 100
    Private InitMMap As Boolean = True 'Auto Map Mode.

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent, because Initialize fills text boxes that
        ' InitializeComponent creates.
        Initialize()
    End Sub

    ''' <summary>
    ''' Value each box held when focus last entered it. Validating compares against this, so an
    ''' unchanged value is not rechecked.
    ''' </summary>
    Dim _MinDemandPreviousValue As Double
    Dim _MaxDemandPreviousValue As Double
    Dim _OnDCPreviousValue As Double
    Dim _MinDCPreviousValue As Double
    ''' <summary>
    ''' Set when a box's Validating rejects input. The next Enter then skips recapturing, so the
    ''' previous value stays the one from before the rejected edit.
    ''' </summary>
    Dim _MinDemandCancelled As Boolean = False
    Dim _MaxDemandCancelled As Boolean = False
    Dim _OnDCCancelled As Boolean = False
    Dim _MinDCCancelled As Boolean = False

    'EE property.
    Public Property EE() As ECM_Objects.UserMemoryEnduraPro
        Get
            Return m_EE
        End Get
        Set(ByVal Value As ECM_Objects.UserMemoryEnduraPro)
            ' A Nothing assignment is ignored and the current object is kept.
            If Not Value Is Nothing Then
                _IsLoading = True
                m_EE = Value
                Me.UpdateUserInterface()

                _IsLoading = False
            End If
        End Set
    End Property

    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal Value As Boolean)
            InitMMap = Value
        End Set
    End Property

    Private ReadOnly Property Mode() As UserMemory.RegulationMode
        Get
            Return CType(Me.EE, UserMemory).RegMode
        End Get
    End Property

    ''' <summary>
    ''' Double.TryParse leaves the previous value at 0 when the text does not parse.
    ''' </summary>
    Private Sub txtMinDemand_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinDemand.Enter
        If _MinDemandCancelled Then
            _MinDemandCancelled = False
            Exit Sub
        End If

        _MinDemandPreviousValue = 0
        Double.TryParse(Me.txtMinDemand.Text.Trim, _MinDemandPreviousValue)
    End Sub
    Private Sub txtMinDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDemand.Validating
        ' Only this box's text is checked with IsNumeric; the other three boxes are converted
        ' directly.
        If Not IsNumeric(txtMinDemand.Text) Then
            MessageBox.Show("Min demand must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        Dim MinDC As Double = Convert.ToDouble(Me.txtMinDC.Text)
        Dim OnDC As Double = Convert.ToDouble(Me.txtOnDC.Text)
        Dim MinDemand As Double = Convert.ToDouble(Me.txtMinDemand.Text)
        Dim MaxDemand As Double = Convert.ToDouble(Me.txtMaxDemand.Text)
        ' Range checks run only when the value differs from the one captured on Enter.
        If _MinDemandPreviousValue <> MinDemand Then
            ' Only negatives are rejected, so a min demand of 0 passes.
            If MinDemand < 0 Then
                MessageBox.Show("Min demand must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDemandCancelled = True
                e.Cancel = True
            ElseIf MinDemand >= MaxDemand - (MaxDemand * 0.004) Then
                MessageBox.Show("Min demand must be less than max demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDemandCancelled = True
                e.Cancel = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' StoreValues writes every box into EE, then UpdateUserInterface reloads them, so the text
    ''' shows the byte-quantized stored values.
    ''' </summary>
    Private Sub txtMinDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDemand.Validated
        StoreValues()
        UpdateUserInterface()
    End Sub
    Private Sub txtMaxDemand_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaxDemand.Enter
        If _MaxDemandCancelled Then
            _MaxDemandCancelled = False
            Exit Sub
        End If

        _MaxDemandPreviousValue = 0
        Double.TryParse(Me.txtMaxDemand.Text.Trim, _MaxDemandPreviousValue)
    End Sub
    Private Sub txtMaxDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxDemand.Validating
        If Not IsNumeric(txtMaxDemand.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MaxDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        Dim MinDemand As Double = Convert.ToDouble(Me.txtMinDemand.Text)
        Dim MaxDemand As Double = Convert.ToDouble(Me.txtMaxDemand.Text)
        Dim MinDC As Double = Convert.ToDouble(Me.txtMinDC.Text)

        If _MaxDemandPreviousValue <> MaxDemand Then
            ' The ceiling is DemandMaxPWM converted from SI into the current display units. The
            ' same expression is computed again for the message.
            If MaxDemand > m_EE.ConvertDemand(CType(m_EE.DemandMaxPWM, Double), UserMemory.UnitsType.SI, CType(Me.EE, ECM_Objects.UserMemory).DemandUnits) Then
                MessageBox.Show("Max demand must be a number <= " & m_EE.ConvertDemand(CType(m_EE.DemandMaxPWM, Double), UserMemory.UnitsType.SI, CType(Me.EE, ECM_Objects.UserMemory).DemandUnits).ToString, "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MaxDemandCancelled = True
                e.Cancel = True
                Exit Sub
            End If
            If MinDemand >= MaxDemand - (MaxDemand * 0.004) Then
                MessageBox.Show("Max demand must be greater than min demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MaxDemandCancelled = True
                e.Cancel = True
                Exit Sub
            End If
            ' If the line from (MinDC, MinDemand) to (MaxDutyCycle, MaxDemand) gives a negative
            ' GetYAxisIntercept result, txtMinDC is replaced using GetXAxisIntercept. That happens
            ' before Validated, so StoreValues picks up the new text.
            If GetYAxisIntercept(MinDC, MinDemand, MaxDutyCycle, MaxDemand) < 0 Then
                Dim x As Double = GetXAxisIntercept(0, 0, 100, MaxDemand, MinDemand)
                Me.txtMinDC.Text = x.ToString
            End If
        End If
    End Sub
    Private Sub txtMaxDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxDemand.Validated
        StoreValues()
        UpdateUserInterface()
    End Sub
    Private Sub txtMinDC_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinDC.Enter
        If _MinDCCancelled Then
            _MinDCCancelled = False
            Exit Sub
        End If

        _MinDCPreviousValue = 0
        Double.TryParse(Me.txtMinDC.Text.Trim, _MinDCPreviousValue)
    End Sub
    Private Sub txtMinDC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDC.Validating
        If Not IsNumeric(txtMinDC.Text) Then
            MessageBox.Show("Min duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        Dim OnDC As Double = Convert.ToDouble(Me.txtOnDC.Text)
        Dim MinDC As Double = Convert.ToDouble(Me.txtMinDC.Text)
        Dim MinDemand As Double = Convert.ToDouble(Me.txtMinDemand.Text)
        Dim MaxDemand As Double = Convert.ToDouble(Me.txtMaxDemand.Text)

        ' An unchanged min duty cycle skips every check below.
        If _MinDCPreviousValue <> MinDC Then
            If MinDC < 0 Then
                MessageBox.Show("Min duty cycle must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If
            ' With on duty cycle 50 the limit is 50 - 0.2 = 49.8, so a min duty cycle of 49.8 or
            ' more is rejected.
            If MinDC >= OnDC - (OnDC * 0.004) Then
                MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            'This check will add demand checks.
            If GetYAxisIntercept(MinDC, MinDemand, MaxDutyCycle, MaxDemand) < 0 AndAlso MinDemand >= 0 Then

                ' CType from Double to Integer rounds to the nearest integer, with halves going to
                ' even, so 12.5 becomes 12 and 13.5 becomes 14.
                Dim NewMinDemand As Integer = CType(GetYIntercept(MinDC, MaxDutyCycle, MaxDemand), Integer)
                Dim NewMaxDemand As Integer = CType(GetYIntercept(MaxDutyCycle, MinDC, MinDemand), Integer)
                Dim AllowMinDemand As Boolean = True
                Dim AllowMaxDemand As Boolean = True
                ' Both offers are withdrawn when min demand already violates the 0.4% gap. The min
                ' offer is also withdrawn for a negative candidate, and the max offer when its
                ' candidate rounds to 0.
                If MinDemand >= MaxDemand - (MaxDemand * 0.004) Then
                    AllowMinDemand = False
                End If
                If (NewMinDemand < 0) Then
                    AllowMinDemand = False
                End If
                If (MinDemand >= MaxDemand - (MaxDemand * 0.004)) Then
                    AllowMaxDemand = False
                End If
                If NewMaxDemand = 0 Then
                    AllowMaxDemand = False
                End If

                ' The dialog opens if either candidate is allowed. AdjustDemand is attached only
                ' for the modal dialog's lifetime and is detached before Dispose.
                If (AllowMaxDemand Or AllowMinDemand) Then
                    Dim fDemandAdj As New frmDemandAdj
                    fDemandAdj.MinDemand = NewMinDemand
                    fDemandAdj.AllowMinDemand = AllowMinDemand
                    fDemandAdj.MaxDemand = NewMaxDemand
                    fDemandAdj.AllowMaxDemand = AllowMaxDemand
                    AddHandler fDemandAdj.OnSelection, AddressOf AdjustDemand
                    fDemandAdj.ShowDialog()
                    RemoveHandler fDemandAdj.OnSelection, AddressOf AdjustDemand
                    fDemandAdj.Dispose()
                Else
                    ' With nothing to offer, the box is reset to EE's stored turn-off point and
                    ' focus is held.
                    MessageBox.Show("Min duty cycle puts min and max demand values out of spec.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Me.txtMinDC.Text = Format(Me.EE.TurnOffPointAsPercent, PCT_FORMAT)
                    _MinDCCancelled = True
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
    Private Sub txtMinDC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDC.Validated
        StoreValues()
        UpdateUserInterface()
    End Sub
    Private Sub txtOnDC_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOnDC.Enter
        If _OnDCCancelled Then
            _OnDCCancelled = False
            Exit Sub
        End If

        _OnDCPreviousValue = 0
        Double.TryParse(Me.txtOnDC.Text.Trim, _OnDCPreviousValue)
    End Sub
    Private Sub txtOnDC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOnDC.Validating
        If Not IsNumeric(txtOnDC.Text) Then
            MessageBox.Show("On duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        Dim OnDC As Double = Convert.ToDouble(Me.txtOnDC.Text)
        Dim MinDC As Double = Convert.ToDouble(Me.txtMinDC.Text)

        If _OnDCPreviousValue <> OnDC Then
            ' On duty cycle has an upper bound of 100. Its only lower bound is the gap check
            ' against min duty cycle.
            If OnDC > 100 Then
                MessageBox.Show("On duty cycle must not be greater than 100%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _OnDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If
            ' Same 0.4% rule as in txtMinDC_Validating, checked from the on-duty-cycle side.
            If MinDC >= OnDC - (OnDC * 0.004) Then
                MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _OnDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub
    Private Sub txtOnDC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDC.Validated
        StoreValues()
        UpdateUserInterface()
    End Sub
    ''' <summary>
    ''' Disables all eight boxes, including the display-only ones; nothing shown here enables them
    ''' again.
    ''' </summary>
    Public Sub DisableInteraction()
        Me.txtMaxDC.Enabled = False
        Me.txtMaxDemand.Enabled = False
        Me.txtMinDC.Enabled = False
        Me.txtMinDemand.Enabled = False
        Me.txtOffDC.Enabled = False
        Me.txtOffSpeed.Enabled = False
        Me.txtOnDC.Enabled = False
        Me.txtOnDemand.Enabled = False
    End Sub
    ''' <summary>
    ''' Rebuilds the chart entirely from the text boxes, not from EE, so the boxes must already be
    ''' filled. This is why UpdateUserInterface calls it last.
    ''' </summary>
    Private Sub UpdateChart()
        With Me.ChartDemand
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisTitle = "Duty Cycle"
            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Inside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Inside
            .YAxisTitle = "Torque (oz-ft)"
            .ToolTip.Enabled = True

            With ChartDemand.ChartArea
                ' Pressure mode scales the Y axis to DemandMax and Flow mode to AirflowDemandMax,
                ' both converted from SI. Any other mode leaves the axis maximum as it was.
                If CType(Me.m_EE, UserMemory).RegMode = UserMemory.RegulationMode.Pressure Then
                    .AxisY.Max = m_EE.ConvertDemand(CType(Me.m_EE.DemandMax, Double), UserMemory.UnitsType.SI, CType(Me.m_EE, UserMemory).DemandUnits)
                ElseIf CType(Me.m_EE, UserMemory).RegMode = UserMemory.RegulationMode.Flow Then
                    .AxisY.Max = m_EE.ConvertDemand(CType(Me.m_EE.AirflowDemandMax, Double), UserMemory.UnitsType.SI, CType(Me.m_EE, UserMemory).DemandUnits)
                End If
                .AxisY.Min = 0
                .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Inside
                .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Inside
                .AxisY.Origin = 0
                .AxisY2.Visible = False
                .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Inside
                .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Inside
                .AxisX.Origin = 0
                .AxisX.Min = 0
                .AxisX.Max = 100
            End With

            ' Clearing first keeps repeated redraws from stacking series. The Off polygon (pta)
            ' spans MinDC to OnDC, rising from MinDemand to OnDemand.
            ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Clear()

            'Create points for the chart.
            Dim pta As PointF() = {New PointF(Convert.ToSingle(Me.txtMinDC.Text), 0), _
                                    New PointF(Convert.ToSingle(Me.txtMinDC.Text), Convert.ToSingle(Me.txtMinDemand.Text)), _
                                    New PointF(Convert.ToSingle(Me.txtOnDC.Text), Convert.ToSingle(Me.txtOnDemand.Text)), _
                                    New PointF(Convert.ToSingle(Me.txtOnDC.Text), 0)}


            ' The On polygon runs from OnDC at OnDemand to MaxDutyCycle at MaxDemand, closed down
            ' to 0 at both ends.
            Dim ptb As PointF() = {New PointF(Convert.ToSingle(Me.txtOnDC.Text), 0), _
                                    New PointF(Convert.ToSingle(Me.txtOnDC.Text), Convert.ToSingle(Me.txtOnDemand.Text)), _
                                    New PointF(CType(Me.MaxDutyCycle, Single), Convert.ToSingle(Me.txtMaxDemand.Text)), _
                                    New PointF(CType(Me.MaxDutyCycle, Single), 0)}

            Dim offSeries As New C1.Win.C1Chart.ChartDataSeries()
            Dim onSeries As New C1.Win.C1Chart.ChartDataSeries()

            offSeries.PointData.CopyDataIn(pta)
            onSeries.PointData.CopyDataIn(ptb)

            Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(offSeries)
            ' Indexes 0 and 1 match the order of the two Add calls after the Clear.
            Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.Color1 = Color.SteelBlue
            Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
            Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).Label = "Off"

            Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(onSeries)
            Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.Color1 = Color.RoyalBlue
            Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
            Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).Label = "On"

        End With

    End Sub
    ''' <summary>
    ''' Maps a 0 to 255 value to percent, so 128 gives 50.196 and 255 gives 100.
    ''' </summary>
    Private Function ValueAsPct(ByVal Value As Int16) As Double
        Return (Value / 255) * 100
    End Function
    ' Get values from the text boxes and store them.
    Public Sub StoreValues()
        If Not _IsLoading Then
            ' Duty-cycle percent is scaled to 0 to 255. For example 25% gives 63.75, which CType
            ' rounds to 64.
            EE.PWMTurnOffPoint = CType(Convert.ToSingle(Me.txtMinDC.Text) / 100 * 255, System.Int16)
            EE.PWMTurnOnPoint = CType(Convert.ToSingle(Me.txtOnDC.Text) / 100 * 255, System.Int16)

            ' The stored minimum is not the typed min demand. It is the GetYAxisIntercept result
            ' for the line from (MinDC, MinDemand) to (MaxDutyCycle, MaxDemand), converted by
            ' DemandInByte.
            Dim MinDemand As Int16 = DemandInByte(GetYAxisIntercept(Convert.ToDouble(Me.txtMinDC.Text), Convert.ToDouble(Me.txtMinDemand.Text), MaxDutyCycle, Convert.ToDouble(Me.txtMaxDemand.Text)))
            ' Halves round away from zero, so 12.5 becomes 13. Convert.ToInt16 then throws
            ' OverflowException above 32767.
            Dim MaxDemand As Double = Math.Round(Convert.ToDouble(Me.txtMaxDemand.Text), 0, MidpointRounding.AwayFromZero)
            Dim iMaxDemand As Int16 = DemandInByte(Convert.ToInt16(MaxDemand))
            EE.PWMDemand(UserMemoryEnduraPro.PWMDemandLevel.Min) = MinDemand
            EE.PWMDemand(UserMemoryEnduraPro.PWMDemandLevel.Max) = iMaxDemand
        End If
    End Sub
    'Update all user interface controls.
    Public Sub UpdateUserInterface()
        ' The demand and off-duty-cycle texts come straight from EE's properties. Only the two
        ' editable duty cycles are formatted with PCT_FORMAT.
        Me.txtMinDemand.Text = Me.EE.MinDemand
        Me.txtOnDemand.Text = Me.EE.OnDemand
        Me.txtMaxDemand.Text = Me.EE.MaxDemand
        Me.txtOffDC.Text = Me.EE.OffDutyCycle
        Me.txtMinDC.Text = Format(Me.EE.TurnOffPointAsPercent, PCT_FORMAT)
        Me.txtOnDC.Text = Format(Me.EE.TurnOnPointAsPercent, PCT_FORMAT)
        ' The max duty cycle always shows the fixed MaxDutyCycle, not a value read from EE.
        Me.txtMaxDC.Text = Me.MaxDutyCycle
        ' All four unit labels share the same string, which depends on DemandUnits and RegMode.
        Me.lblLBSpeedUnits1.Text = Me.DemandUnitsString
        Me.lblLBSpeedUnitsOff.Text = Me.DemandUnitsString
        Me.lblLBSpeedUnitsOn.Text = Me.DemandUnitsString
        Me.lblUBSpeedUnits1.Text = Me.DemandUnitsString

        UpdateChart()
    End Sub
    ''' <summary>
    ''' Handles the adjustment dialog's selection. A min or max choice copies that candidate into
    ''' its demand box, and any other choice restores txtMinDC from EE. These assignments run inside
    ''' txtMinDC_Validating, so the changed demand box is not validated then.
    ''' </summary>
    Private Sub AdjustDemand(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)

        Select Case e
            Case frmDemandAdj.AdjustType.MinDemand
                Me.txtMinDemand.Text = CType(sender, frmDemandAdj).MinDemand.ToString
            Case frmDemandAdj.AdjustType.MaxDemand
                Me.txtMaxDemand.Text = CType(sender, frmDemandAdj).MaxDemand.ToString
            Case Else
                Me.txtMinDC.Text = Format(Me.EE.TurnOffPointAsPercent, PCT_FORMAT)
        End Select
    End Sub
    Private Sub AdjustDemandInv(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)

        Select Case e
            Case frmDemandAdj.AdjustType.MinDemand
                Me.txtMaxDemand.Text = CType(sender, frmDemandAdj).MinDemand.ToString
            Case frmDemandAdj.AdjustType.MaxDemand
                Me.txtMinDC.Text = CType(sender, frmDemandAdj).MaxDemand.ToString
            Case Else
                Me.txtMinDemand.Text = Me.EE.MinDemand
        End Select
    End Sub
    Private Sub Initialize()
        ' Skips creating a data object and filling the boxes when the form designer hosts the
        ' control.
        If System.ComponentModel.LicenseManager.UsageMode <> System.ComponentModel.LicenseUsageMode.Designtime Then
            m_EE = New ECM_Objects.UserMemoryEnduraPro("")
            Me.UpdateUserInterface()
        End If
    End Sub

    Private ReadOnly Property DemandUnitsString() As String
        Get
            ' Labels follow both unit type and regulation mode. Unmatched combinations fall
            ' through to an empty string.
            Select Case CType(Me.EE, UserMemory).DemandUnits
                Case UserMemory.UnitsType.Percent
                    Return "%"
                Case UserMemory.UnitsType.SI
                    If CType(Me.EE, UserMemory).RegMode = UserMemory.RegulationMode.Flow Then
                        Return "ft^3/min"
                    ElseIf CType(Me.EE, UserMemory).RegMode = UserMemory.RegulationMode.Pressure Then
                        Return "oz-ft"
                    End If
                Case UserMemory.UnitsType.System
                    If CType(Me.EE, UserMemory).RegMode = UserMemory.RegulationMode.Flow Then
                        Return "m^3/hr"
                    ElseIf CType(Me.EE, UserMemory).RegMode = UserMemory.RegulationMode.Pressure Then
                        Return "Nm"
                    End If
            End Select
            Return String.Empty
        End Get
    End Property
    Private Function DemandInByte(ByVal demandInDisp As Double) As Int16
        ' Converts the display-unit demand to SI through ConvertDemandPWM, then rounds to Int16
        ' with halves to even. The result goes to ProperDemandInByte for the stored form.
        Dim demandAsSingle As Single = CType(Me.EE.ConvertDemandPWM(demandInDisp, CType(Me.EE, UserMemory).DemandUnits, UserMemory.UnitsType.SI), Single)
        Return Me.EE.ProperDemandInByte(Convert.ToInt16(demandAsSingle))
    End Function

    'Return line equation y = mx+b - convert to linebasedoncoordinates.
    Private Function GetIntercetion(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double) As Double
        ' Passes straight through to the shared UserMemory helper of the same name.
        Return ECM_Objects.UserMemory.GetIntercetion(x1, y1, x2, y2, x3)
    End Function
    ''' <summary>
    ''' These wrappers pass their arguments unchanged to the shared UserMemory line helpers, so the
    ''' control's map geometry matches theirs.
    ''' </summary>
    Private Function GetYAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return ECM_Objects.UserMemory.GetYAxisIntercept(x1, y1, x2, y2)
    End Function
    Private Function GetYIntercept(ByVal x1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return ECM_Objects.UserMemory.GetYIntercept(x1, x2, y2)
    End Function
    Private Function GetXAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal y3 As Double) As Double
        Return ECM_Objects.UserMemory.GetXAxisIntercept(x1, y1, x2, y2, y3)
    End Function
    Private Function GetSlope(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return ECM_Objects.UserMemory.GetSlope(x1, y1, x2, y2)
    End Function

End Class
