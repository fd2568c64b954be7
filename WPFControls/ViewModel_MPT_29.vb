' Binds one motor's user-memory image (EE) to a WPF configuration screen. Each property reads or
' writes EE, turning stored bytes, words and enum codes into display strings, units and
' percentages. After an edit it raises PropertyChanged for every property whose shown value
' depends on it, plus MemoryChanged so the host can react. Discrete tap demands appear as rows in
' DiscreteDemandCollection, and the PWM demand curve appears as two line segments in OffCollection
' and OnCollection; UpdateDiscreteDemandTable and UpdatePWMDemandTable rebuild them after each
' edit that moves them. The PWM setters validate input, warn through message boxes and can open
' frmDemandAdj to resolve conflicting endpoints.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports Microsoft.VisualBasic.CompilerServices

''' <summary>
''' PropertyChanged is raised with property names as plain strings, so each string must match a
''' public property name exactly or the bound control does not refresh.
''' </summary>
Public Class ViewModel_MPT_29
    Implements INotifyPropertyChanged

#Region "Constants"
    Private Const SPEED_THRESHOLD As Integer = 1484
#End Region

#Region "Private variables"
    ''' <summary>
    ''' Holds the permission flags that decide which option lists are offered, and the shared
    ''' Clipboard used by CopyMPT_29 and PasteMPT_29. It stays Nothing when the parameterless
    ''' constructor is used.
    ''' </summary>
    Private _App As ECM_Toolbox_Application.ECMApplication
    ''' <summary>
    ''' The memory image that nearly every property reads and writes. It is replaced only through
    ''' the EE setter, which ignores Nothing.
    ''' </summary>
    Private _EE As ECM_Objects.UserMemory_MPT_29
    Private _ZALVOLORUser As Boolean

    Private _MotorTypeImage As New BitmapImage

    Private _MotorTypeLabel As String

    ''' <summary>
    ''' These are set by the host and only stored and announced here; no code in this class reads
    ''' them.
    ''' </summary>
    Private _VisibilityDiscrete, _VisibilityPWM, _VisibilityMult As Visibility

    Private _NumTap As Integer
    Private _InvertedSignal As Boolean
    Private _OnDemand As Double
    ''' <summary>
    ''' WithEvents lets OnDemandCollectionChanged handle this collection's CollectionChanged.
    ''' Assigning a new collection through the DiscreteDemandCollection setter moves that Handles
    ''' subscription to the new object, so item handlers keep being attached.
    ''' </summary>
    Private WithEvents _DiscreteDemandCollection As New ObservableCollection(Of DiscreteDemand_MPT_29)
    ''' <summary>
    ''' Off and On segments each hold two points and share the turn-on point (OnDutyCycle,
    ''' OnDemand), so together they draw one continuous line from the minimum point to the maximum
    ''' point.
    ''' </summary>
    Private _OffCollection As New ObservableCollection(Of PWMDemand_MPT_29)
    Private _OnCollection As New ObservableCollection(Of PWMDemand_MPT_29)

    ''' <summary>
    ''' Kept only in this field and separate from EE.DemandUnits. Unit-dependent getters such as
    ''' UnitString and ChartMaximum read EE.DemandUnits, not this value.
    ''' </summary>
    Private _DemandUnits As Integer
    ''' <summary>
    ''' Starts Visible. The RegMode setter hides it for Speed and shows it again for Airflow and
    ''' Torque.
    ''' </summary>
    Private _DemandUnitsVisibility As Visibility = Windows.Visibility.Visible
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised after edits that change EE, carrying the same EE instance so the host can save or
    ''' refresh from it. Purely visual setters such as the visibility and label properties do not
    ''' raise it.
    ''' </summary>
    Public Event MemoryChanged(ByVal EE As ECM_Objects.UserMemory)
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Builds a blank memory image from an empty string and leaves App unset. Because of this,
    ''' CopyMPT_29 and PasteMPT_29 do nothing, since both first check that App is not Nothing.
    ''' </summary>
    Public Sub New()
        EE = New ECM_Objects.UserMemory_MPT_29("")
        NumTap = EE.Taps
        ' Both tables are built here so that bound grids and charts have rows before the first
        ' edit.
        UpdateDiscreteDemandTable()
        UpdatePWMDemandTable()
    End Sub

    Public Sub New(ByVal p_EE As ECM_Objects.UserMemory_MPT_29, ByVal p_App As ECM_Toolbox_Application.ECMApplication)
        ' App is assigned before EE, and EE's setter sets NumTap, which already rebuilds the tap
        ' table once before the explicit rebuild below.
        App = p_App
        EE = p_EE
        NumTap = EE.Taps
        ' At this point _InvertedSignal is still False, so MinDemand and MaxDemand are read with
        ' the non-inverted formulas. If the minimum comes out larger than the maximum, the stored
        ' curve is treated as inverted. The field is set directly rather than through
        ' InvertedSignal so that the stored Low and High levels are not swapped, because they are
        ' already in inverted order.
        If MinDemand > MaxDemand Then
            _InvertedSignal = True

            RaisePropertyChanged("InvertedSignal")
            RaisePropertyChanged("OffDutyCycle")
            RaisePropertyChanged("MinDutyCycle")
            RaisePropertyChanged("OnDutyCycle")
            RaisePropertyChanged("MaxDutyCycle")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("OnDemand")
            RaisePropertyChanged("MaxDemand")

            UpdatePWMDemandTable()
        End If
        UpdateDiscreteDemandTable()
        UpdatePWMDemandTable()
    End Sub
#End Region

#Region "Control Properties"
#Region "Regulation Group"
    ''' <summary>
    ''' PercentUnits, EnglishUnits and MetricUnits act like a radio group over EE.DemandUnits, whose
    ''' getters test for 0, 1 and 2. A setter writes only when passed True. A False call, as from
    ''' the button being deselected, still raises the notifications and rebuilds both tables, since
    ''' every displayed demand depends on the units.
    ''' </summary>
    Public Property PercentUnits() As Boolean
        Get
            Return EE.DemandUnits = 0
        End Get
        Set(ByVal value As Boolean)
            If value Then
                EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Percent
            End If
            RaisePropertyChanged("PercentUnits")
            RaisePropertyChanged("UnitString")
            RaisePropertyChanged("MultAuxOutBlink")
            RaisePropertyChanged("BlinkUnitString")
            RaisePropertyChanged("ChartMaximum")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("OnDemand")
            RaisePropertyChanged("MaxDemand")

            ' Both tables are rebuilt because the displayed tap demands and PWM curve points are
            ' expressed in the chosen units.
            UpdateDiscreteDemandTable()
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property EnglishUnits() As Boolean
        Get
            Return EE.DemandUnits = 1
        End Get
        Set(ByVal value As Boolean)
            If value Then
                EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.English
            End If
            RaisePropertyChanged("EnglishUnits")
            RaisePropertyChanged("UnitString")
            RaisePropertyChanged("MultAuxOutBlink")
            RaisePropertyChanged("BlinkUnitString")
            RaisePropertyChanged("ChartMaximum")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("OnDemand")
            RaisePropertyChanged("MaxDemand")

            UpdateDiscreteDemandTable()
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property MetricUnits() As Boolean
        Get
            Return EE.DemandUnits = 2
        End Get
        Set(ByVal value As Boolean)
            If value Then
                EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Metric
            End If
            RaisePropertyChanged("MetricUnits")
            RaisePropertyChanged("UnitString")
            RaisePropertyChanged("MultAuxOutBlink")
            RaisePropertyChanged("BlinkUnitString")
            RaisePropertyChanged("ChartMaximum")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("OnDemand")
            RaisePropertyChanged("MaxDemand")

            UpdateDiscreteDemandTable()
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property DemandUnitsVisibility() As Visibility
        Get
            Return _DemandUnitsVisibility
        End Get
        Set(ByVal value As Visibility)
            _DemandUnitsVisibility = value
            RaisePropertyChanged("DemandUnitsVisibility")
        End Set
    End Property

    ''' <summary>
    ''' Returns the string used for the discrete data grid and scale
    ''' </summary>
    Public ReadOnly Property UnitString() As String
        Get
            ' English gives RPM, oz-ft or ft^3/min by regulation mode. Metric gives m^3/hr for
            ' airflow, RPM for speed and Nm for anything else. Percent gives "%". An English unit
            ' with any other regulation mode falls out of the Select and returns "Units".
            Select Case EE.DemandUnits
                Case ECM_Objects.UserMemory.UnitsType.English
                    If EE.RegMode = RegulationMode.SpeedRegulation Then
                        Return "RPM"
                    ElseIf EE.RegMode = RegulationMode.TorqueRegulation Then
                        Return "oz-ft"
                    ElseIf EE.RegMode = RegulationMode.Airflow Then
                        Return "ft^3/min"
                    End If
                Case ECM_Objects.UserMemory.UnitsType.Metric
                    If EE.RegMode = RegulationMode.Airflow Then
                        Return "m^3/hr"
                    ElseIf EE.RegMode = RegulationMode.SpeedRegulation Then
                        Return "RPM"
                    Else
                        Return "Nm"
                    End If
                Case ECM_Objects.UserMemory.UnitsType.Percent
                    Return "%"
            End Select
            Return "Units"
        End Get
    End Property

    ''' <summary>
    ''' Returns the string used for the max air flow setting which is constant.
    ''' </summary>
    Public ReadOnly Property MaxAirflowUnitString() As String
        Get
            ' Gives a metric unit only when the mode is Airflow and the units are Metric; every
            ' other combination returns ft^3/min.
            If EE.RegMode = RegulationMode.Airflow Then
                If (EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.English) Then
                    Return "ft^3/min"
                ElseIf (EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Metric) Then
                    Return "m^3/hr"
                Else
                    Return "ft^3/min" 'this is shouldn't happen
                End If
            Else
                Return "ft^3/min"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the string used for the available output state in the data table
    ''' </summary>
    Public ReadOnly Property BlinkUnitString() As String
        Get
            If EE.RegMode = RegulationMode.Airflow Then
                If (EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.English) Then
                    Return "CFM/blink"
                ElseIf (EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Metric) Then
                    Return "CMH/blink"
                Else
                    Return "%/blink" 'this is shouldn't happen
                End If
            Else
                ' For speed and torque the blink unit is UnitString with "/blink" appended, for
                ' example "RPM/blink" in speed regulation or "%/blink" in percent units.
                Return UnitString & "/blink"
            End If
        End Get
    End Property

#Region "Configuration Page"
    Public Property OpMode() As String
        Get
            ' Any operating mode other than the two named ones is shown as "No Run".
            Select Case EE.OpMode
                Case ECM_Objects.UserMemory.OperatingMode.DisSpeeds
                    Return "Discrete Speeds"
                Case ECM_Objects.UserMemory.OperatingMode.VarSpeed
                    Return "Variable Speed"
                Case Else
                    Return "No Run"
            End Select
        End Get
        Set(ByVal value As String)

            ' The incoming strings must match OpModeOptions exactly; any string that is not one of
            ' the two run modes stores OperatingMode.None.
            Select Case value
                Case "Discrete Speeds"
                    EE.OpMode = ECM_Objects.UserMemory.OperatingMode.DisSpeeds
                    UpdateDiscreteDemandTable()
                Case "Variable Speed"
                    EE.OpMode = ECM_Objects.UserMemory.OperatingMode.VarSpeed
                    ' Entering variable speed writes Byte.MinValue (0) into the byte named _nvSpd0
                    ' before the PWM chart points are recomputed.
                    EE.ByteValueAt("_nvSpd0") = Byte.MinValue
                    UpdatePWMDemandTable()
                Case Else
                    EE.OpMode = ECM_Objects.UserMemory.OperatingMode.None
            End Select
            RaisePropertyChanged("OpMode")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    ''' <summary>
    ''' The three-entry list is offered only when App.AllowProgramVSpd_MPT_29 is set; otherwise the
    ''' list has no variable-speed entry.
    ''' </summary>
    Public ReadOnly Property OpModeOptions() As String()
        Get
            'Hide Variable speed when not ZALVOLOR or Engineer
            If App.AllowProgramVSpd_MPT_29 Then
                Dim choices() As String = {"No Run", "Discrete Speeds", "Variable Speed"}
                Return choices
            Else
                Dim choices() As String = {"No Run", "Discrete Speeds"}
                Return choices
            End If
        End Get
    End Property

    Public Property Voltage() As String
        Get
            ' Only the first two characters of the stored expected-voltage text are checked. "27"
            ' maps to "277v", and every other prefix is shown as "115v/230v".
            Select Case EE.ProgramExpectedVoltage(True, "").Substring(0, 2)
                Case "27"
                    Return "277v"
            End Select
            Return "115v/230v"
        End Get
        Set(ByVal value As String)
            ' The chosen display string is passed unchanged to ProgramExpectedVoltage, so it must
            ' be one of the VoltageOptions texts.
            EE.ProgramExpectedVoltage(True, "") = value
            RaisePropertyChanged("Voltage")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public ReadOnly Property VoltageOptions() As String()
        Get
            Dim choices() As String = {"115v/230v", "277v"}
            Return choices
        End Get
    End Property

    Public Property Horsepower() As String
        Get
            ' The getter returns the only supported rating and does not read EE.
            Return "1/4"
        End Get
        Set(ByVal value As String)
            ' Any value other than "1/4" throws InvalidEnumArgumentException before EE is touched
            ' or any notification is raised.
            Select Case value
                Case "1/4"
                    EE.Horsepower = ECM_Objects.UserMemory.HP.QuarterHP
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
            RaisePropertyChanged("Horsepower")
            RaisePropertyChanged("MaxDemand")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public ReadOnly Property HorsepowerOptions() As String()
        Get
            Dim choices() As String = {"1/4"}
            Return choices
        End Get
    End Property
#End Region
#End Region

#Region "Drive Mode"
    Public Property RegMode() As String
        Get
            ' Any regulation mode other than these three throws InvalidEnumArgumentException, and
            ' so does any binding or caller that reads RegMode, such as ChartMaximum.
            If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.SpeedRegulation Then
                Return "Speed"
            ElseIf EE.RegMode = ECM_Objects.UserMemory.RegulationMode.TorqueRegulation Then
                Return "Torque"
            ElseIf EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
                Return "Airflow"
            End If
            Throw New InvalidEnumArgumentException
        End Get
        Set(ByVal Value As String)
            ' Speed mode first pulls the PWM curve into 400 to 1800 RPM if either end lies outside
            ' it. Each of taps 0 to 3 is then brought within its limits, and the separately
            ' handled Tap4 is capped. Finally the units selector is hidden.
            If value = "Speed" Then
                EE.Constant_Speed_Mode = True
                If MinDemand < 400 OrElse MaxDemand > 1800 Then
                    MinDemand = 400
                    MaxDemand = 1800
                End If

                ' For each tap, the max limit is capped at 1804 RPM, the min limit is lowered to
                ' the max limit if it lies above it, and a nonzero demand is clamped into [min,
                ' max]. For example, a 1900 RPM demand with limits 500 and 1804 becomes 1804.
                For t As UserMemory.Tap = UserMemory.Tap.Tap0 To UserMemory.Tap.Tap3

                    Dim decValue As Double = EE.DiscreteSpeedInRPM(EE.Demand(t))
                    Dim minThreshold As Double = EE.LimitFromByteValueByRegMode(EE.DemandLimit(t, UserMemory_MPT_29.TapLimit.MinLimit))
                    Dim maxThreshold As Double = EE.LimitFromByteValueByRegMode(EE.DemandLimit(t, UserMemory_MPT_29.TapLimit.MaxLimit))

                    ' The cap is written back to EE as a limit byte and also applied to the local
                    ' threshold, so the clamps below use the capped value.
                    If maxThreshold > 1804 Then
                        EE.DemandLimit(t, UserMemory_MPT_29.TapLimit.MaxLimit) = CByte(EE.ProperLimitInByte(1804))
                        maxThreshold = 1804
                    End If

                    ' Copying the raw max-limit byte into the min limit guarantees min is not
                    ' above max before the demand is clamped.
                    If maxThreshold < minThreshold Then
                        EE.DemandLimit(t, UserMemory_MPT_29.TapLimit.MinLimit) = EE.DemandLimit(t, UserMemory_MPT_29.TapLimit.MaxLimit)
                        minThreshold = maxThreshold
                    End If

                    ' A zero demand is left untouched, so taps without a set speed stay at zero
                    ' instead of being raised to the minimum limit.
                    If decValue > 0 Then
                        If decValue > maxThreshold Then
                            EE.Demand(t) = EE.DiscreteSpeedInWord(CInt(maxThreshold))
                        ElseIf decValue < minThreshold Then
                            EE.Demand(t) = EE.DiscreteSpeedInWord(CInt(minThreshold))
                        End If
                    End If
                Next

                ' Tap4 has no limit pair here; only its 1804 RPM ceiling is enforced.
                If EE.DiscreteSpeedInRPM(EE.Demand(UserMemory.Tap.Tap4)) > 1804 Then
                    EE.Demand(UserMemory.Tap.Tap4) = EE.DiscreteSpeedInWord(1804)
                End If
                DemandUnitsVisibility = Windows.Visibility.Hidden
            ElseIf value = "Airflow" Then
                EE.Constant_CFM_Mode = True
                For t As UserMemory.Tap = ECM_Objects.UserMemory.Tap.Tap0 To ECM_Objects.UserMemory.Tap.Tap3
                    ' In airflow and torque modes the tap demand word carries its byte value
                    ' shifted left three bits, so shifting right by three recovers it. For
                    ' example, a stored word of 800 reads as byte 100.
                    Dim decValue As Double = EE.DemandFromByteValueByRegMode(EE.Demand(t) >> 3)
                    Dim minThreshold As Double = EE.LimitFromByteValueByRegMode(EE.DemandLimit(t, ECM_Objects.UserMemory_MPT_29.TapLimit.MinLimit))
                    Dim maxThreshold As Double = EE.LimitFromByteValueByRegMode(EE.DemandLimit(t, ECM_Objects.UserMemory_MPT_29.TapLimit.MaxLimit))

                    If maxThreshold < minThreshold Then
                        EE.DemandLimit(t, ECM_Objects.UserMemory_MPT_29.TapLimit.MinLimit) = EE.DemandLimit(t, ECM_Objects.UserMemory_MPT_29.TapLimit.MaxLimit)
                        minThreshold = maxThreshold
                    End If

                    If decValue > 0 Then
                        If decValue > maxThreshold Then
                            ' The clamped limit is converted back to a byte and shifted left three
                            ' bits to restore the word layout, so byte 100 is stored as 800.
                            EE.Demand(t) = CType(EE.ProperLimitInByte(maxThreshold) << 3, Short)
                        ElseIf decValue < minThreshold Then
                            EE.Demand(t) = CType(EE.ProperLimitInByte(minThreshold) << 3, Short)
                        End If
                    End If
                Next
                DemandUnitsVisibility = Windows.Visibility.Visible
            Else
                ' Any other string, including "Torque", clears both mode flags and clamps the taps
                ' the same way as airflow mode, without the 1804 cap.
                EE.Constant_Speed_Mode = False
                EE.Constant_CFM_Mode = False
                For t As UserMemory.Tap = ECM_Objects.UserMemory.Tap.Tap0 To ECM_Objects.UserMemory.Tap.Tap3
                    Dim decValue As Double = EE.DemandFromByteValueByRegMode(EE.Demand(t) >> 3)
                    Dim minThreshold As Double = EE.LimitFromByteValueByRegMode(EE.DemandLimit(t, ECM_Objects.UserMemory_MPT_29.TapLimit.MinLimit))
                    Dim maxThreshold As Double = EE.LimitFromByteValueByRegMode(EE.DemandLimit(t, ECM_Objects.UserMemory_MPT_29.TapLimit.MaxLimit))

                    If maxThreshold < minThreshold Then
                        EE.DemandLimit(t, ECM_Objects.UserMemory_MPT_29.TapLimit.MinLimit) = EE.DemandLimit(t, ECM_Objects.UserMemory_MPT_29.TapLimit.MaxLimit)
                        minThreshold = maxThreshold
                    End If

                    If decValue > 0 Then
                        If decValue > maxThreshold Then
                            EE.Demand(t) = CType(EE.ProperLimitInByte(maxThreshold) << 3, Short)
                        ElseIf decValue < minThreshold Then
                            EE.Demand(t) = CType(EE.ProperLimitInByte(minThreshold) << 3, Short)
                        End If
                    End If
                Next
                DemandUnitsVisibility = Windows.Visibility.Visible
            End If

            RaisePropertyChanged("RegMode")
            RaisePropertyChanged("UnitString")
            RaisePropertyChanged("ChartMaximum")
            RaisePropertyChanged("MultAuxOutBlink")
            RaisePropertyChanged("BlinkUnitString")
            RaisePropertyChanged("AirflowGroupVisibility")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("OnDemand")
            RaisePropertyChanged("MaxDemand")

            ' Only the discrete table is rebuilt here; in the speed branch the MinDemand and
            ' MaxDemand setters rebuild the PWM table themselves when they run.
            UpdateDiscreteDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public ReadOnly Property RegModeOptions() As String()
        Get
            'Hide airflow mode when not ZALVOLOR or Engineer
            If App.AllowAirflowFunctions_MPT_29 Then
                Dim choices() As String = {"Torque", "Speed", "Airflow"}
                Return choices
            Else
                Dim choices() As String = {"Torque", "Speed"}
                Return choices
            End If
        End Get
    End Property

    ''' <summary>
    ''' For the Multipliers page, determines the chart max depending on units
    ''' </summary>
    Public ReadOnly Property ChartMaximum() As Integer
        Get
            ' The selection goes through the RegMode string property. Speed uses a fixed 1800,
            ' torque uses 14 in English, 2 in metric and 100 otherwise, and airflow uses
            ' MaxAirFlow in the current units.
            Select Case RegMode
                Case "Speed"
                    Return 1800
                Case "Torque"
                    Select Case EE.DemandUnits
                        Case ECM_Objects.UserMemory.UnitsType.English
                            Return 14
                        Case ECM_Objects.UserMemory.UnitsType.Metric
                            Return 2
                        Case Else
                            Return 100
                    End Select
                Case "Airflow"
                    Return Me.MaxAirFlow
                Case Else
                    Return 100
            End Select
        End Get
    End Property
#End Region

#Region "Demand Adjust"
#Region "Discrete Demands"
    Public Property VisibilityDiscrete() As Visibility
        Get
            Return _VisibilityDiscrete
        End Get
        Set(ByVal value As Visibility)
            _VisibilityDiscrete = value
            RaisePropertyChanged("VisibilityDiscrete")
        End Set
    End Property

    Public Property VisibilityPWM() As Visibility
        Get
            Return _VisibilityPWM
        End Get
        Set(ByVal value As Visibility)
            _VisibilityPWM = value
            RaisePropertyChanged("VisibilityPWM")
        End Set
    End Property

    Public Property VisibilityMult() As Visibility
        Get
            Return _VisibilityMult
        End Get
        Set(ByVal value As Visibility)
            _VisibilityMult = value
            RaisePropertyChanged("VisibilityMult")
        End Set
    End Property
#End Region

#Region "PWM Demands"
    Public Property OffCollection() As ObservableCollection(Of PWMDemand_MPT_29)
        Get
            ' The instance is cleared and refilled by UpdatePWMDemandTable rather than replaced,
            ' so bindings to it stay valid.
            Return _OffCollection
        End Get
        Set(ByVal value As ObservableCollection(Of PWMDemand_MPT_29))
            _OffCollection = value
            RaisePropertyChanged("OffCollection")
        End Set
    End Property

    Public Property OnCollection() As ObservableCollection(Of PWMDemand_MPT_29)
        Get
            Return _OnCollection
        End Get
        Set(ByVal value As ObservableCollection(Of PWMDemand_MPT_29))
            _OnCollection = value
            RaisePropertyChanged("OnCollection")
        End Set
    End Property

    Public ReadOnly Property OffDutyCycle() As String
        Get
            ' The prefix points toward the off side of the threshold, which flips with the signal.
            ' For example, a non-inverted 20% off point reads "<20.00", and an inverted one reads
            ' ">20.00".
            If InvertedSignal Then
                Return ">" & MinDutyCycle.ToString("F2", Globalization.CultureInfo.CurrentCulture)
            Else
                Return "<" & MinDutyCycle.ToString("F2", Globalization.CultureInfo.CurrentCulture)
            End If
        End Get
    End Property

    Public Property MinDutyCycle() As Double
        Get
            ' PWMTurnOffPoint is a byte-scale value from 0 to 255, and / is floating division. A
            ' stored 51 reads as 20% when normal, and as (255 - 51) * 100 / 255 = 80% when
            ' inverted.
            If InvertedSignal Then
                Return (255 - CType(EE.PWMTurnOffPoint, Integer)) * 100 / 255
            Else
                Return CType(EE.PWMTurnOffPoint, Integer) * 100 / 255
            End If
        End Get
        Set(ByVal value As Double)
            ' Out-of-range input only shows an error, but the notifications and the table rebuild
            ' at the end of the setter still run.
            If value < 0 OrElse value > 100 Then
                MessageBox.Show("Min duty cycle must be between 0 and 100 percent.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
            ElseIf InvertedSignal Then
                ' In inverted mode the off threshold must sit above the on threshold by more than
                ' 0.4% of it. For example, with on at 50%, values up to 50.2 are rejected.
                If value <= OnDutyCycle + (OnDutyCycle * 0.004) Then 'allowable range between signals
                    MessageBox.Show("Min duty cycle must be greater than on duty cycle by " & String.Format(Globalization.CultureInfo.CurrentCulture, "{0:F1}", 0.4) & "%.", "ECM Toolbox - Input Error")
                Else
                    ' Stored as the complement on the byte scale. For example, 80% gives (100 -
                    ' 80) * 255 / 100 = 51, which the getter reads back as 80%.
                    EE.PWMTurnOffPoint = CShort((100 - value) * 255 / 100)
                    ' If the demand at 100% duty on the line through the new minimum point and the
                    ' maximum point comes out negative, the High demand level is set to zero.
                    If UserMemory.GetIntercetion(value, MinDemand, MaxDutyCycle, MaxDemand, 100) < 0 Then
                        EE.PWMDemand(UserMemory.PWMDemandLevel.High) = 0
                    End If
                End If
            Else
                ' Starting at Yes means the change proceeds unless a warning dialog below is shown
                ' and answered No.
                Dim result As MessageBoxResult = MessageBoxResult.Yes
                If value >= OnDutyCycle - (OnDutyCycle * 0.004) Then 'allowable range between signals
                    result = MessageBox.Show("Placing the on and off thresholds too close together may result in unpredictable on/off transitions. Would you like to continue with this setting?", "User Input Warning", MessageBoxButton.YesNo, MessageBoxImage.Warning)
                End If
                If result <> MessageBoxResult.No Then
                    ' A zero off point gets its own confirmation, and a No here also cancels the
                    ' change.
                    If value = 0 Then
                        result = MessageBox.Show("A minimum duty cycle of zero will prevent the motor from turning off. Would you like to continue with this setting?", "User Input Warning", MessageBoxButton.YesNo, MessageBoxImage.Warning)
                    End If
                    If result <> MessageBoxResult.No Then
                        ' When EE.GetYAxisIntercept for the new minimum point and the maximum
                        ' point, rounded to two places, is negative, the change cannot simply be
                        ' stored. The user is offered a changed min demand or max demand instead.
                        If Math.Round(EE.GetYAxisIntercept(value, MinDemand, MaxDutyCycle, MaxDemand), 2) < 0 Then
                            'if the demand max value is negative, prompt the user for a change
                            Dim OffMinDemandValue As Double = EE.GetYIntercept(value, MaxDutyCycle, MaxDemand)
                            ' OnMinDutyCycleValue is the alternative offered for max demand, and
                            ' OffMinDemandValue is the alternative offered for min demand. Each is
                            ' taken from EE.GetYIntercept using the new off point and one existing
                            ' endpoint.
                            Dim OnMinDutyCycleValue As Double = EE.GetYIntercept(MaxDutyCycle, value, MinDemand)
                            Dim minDemandFlag As Boolean = True
                            Dim minDutyCycleFlag As Boolean = True

                            ' A min-demand alternative is disallowed if it is negative or not at
                            ' least 0.4% below max demand. A max-demand alternative is disallowed
                            ' if it is zero or not far enough above min demand.
                            If OffMinDemandValue > (MaxDemand - (MaxDemand * 0.004)) Then minDemandFlag = False
                            If OffMinDemandValue < 0 Then minDemandFlag = False
                            If OnMinDutyCycleValue < (MinDemand + (OnMinDutyCycleValue * 0.004)) Then minDutyCycleFlag = False
                            If OnMinDutyCycleValue = 0 Then minDutyCycleFlag = False 'allowable range between signals

                            ' The dialog is offered only if at least one of the two alternatives
                            ' is allowed.
                            If minDutyCycleFlag = False AndAlso minDemandFlag = False Then
                                MessageBox.Show("Min duty puts min and max demand values out of spec.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                            Else
                                ' frmDemandAdj shows both alternatives and reports the user's pick
                                ' through OnSelection, which AdjustDemand handles.
                                Dim Temp = New frmDemandAdj()

                                Temp.MinDemand = OffMinDemandValue
                                Temp.AllowMinDemand = minDemandFlag
                                Temp.MaxDemand = OnMinDutyCycleValue
                                Temp.AllowMaxDemand = minDutyCycleFlag

                                AddHandler Temp.OnSelection, AddressOf AdjustDemand

                                ' The new off point is written before the dialog opens, so that
                                ' the MinDemand or MaxDemand setter run by AdjustDemand computes
                                ' against it.
                                Dim savePWMTurnOffPoint = EE.PWMTurnOffPoint
                                EE.PWMTurnOffPoint = CShort(value * 255 / 100)

                                Dim res = Temp.ShowDialog

                                ' If the dialog does not return True, the saved off point is
                                ' restored and the earlier curve is kept.
                                If Not res Then
                                    EE.PWMTurnOffPoint = savePWMTurnOffPoint
                                End If
                            End If
                        Else
                            ' Non-inverted storage scales percent to the byte range, and CType
                            ' rounds half to even. For example, 50% gives 127.5, which is stored
                            ' as 128 and reads back as 50.20%.
                            EE.PWMTurnOffPoint = CType(value * 255 / 100, Short)
                        End If
                    End If
                End If
            End If
            ' These run on every path, including rejected input, so the bound controls snap back
            ' to the stored values.
            RaisePropertyChanged("MinDutyCycle")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("MaxDemand")
            RaisePropertyChanged("OffDutyCycle")
            RaisePropertyChanged("OnDemand")
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    ''' <summary>
    ''' Handles the choice from the non-inverted min-duty dialog. Each choice assigns the
    ''' corresponding demand through its own setter, with that setter's validation and rebuild.
    ''' </summary>
    Private Sub AdjustDemand(sender As Object, e As frmDemandAdj.AdjustType)
        Select Case e
            Case frmDemandAdj.AdjustType.MinDemand
                MinDemand = CType(sender, frmDemandAdj).MinDemand
            Case frmDemandAdj.AdjustType.MaxDemand
                MaxDemand = CType(sender, frmDemandAdj).MaxDemand
        End Select
    End Sub

    Public Property OnDutyCycle() As Double
        Get
            If InvertedSignal Then
                ' Uses the same byte-to-percent mapping as MinDutyCycle, complemented when
                ' inverted.
                Return (255 - CType(EE.PWMTurnOnPoint, Integer)) * 100 / 255
            Else
                Return CType(EE.PWMTurnOnPoint, Integer) * 100 / 255
            End If
        End Get
        Set(ByVal value As Double)
            If value < 0 OrElse value > 100 Then
                MessageBox.Show("On duty cycle must be between 0 and 100 percent.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
            ElseIf InvertedSignal Then
                Dim result As MessageBoxResult = MessageBoxResult.Yes
                ' Inverted mode only warns when the on point comes within 0.4% of the off point.
                ' For example, with off at 80%, on values from 79.68 upward ask for confirmation.
                If value >= MinDutyCycle - (MinDutyCycle * 0.004) Then 'allowable range between signals
                    result = MessageBox.Show("Placing the on and off thresholds too close together may result in unpredictable on/off transitions. Would you like to continue with this setting?", "User Input Warning", MessageBoxButton.YesNo, MessageBoxImage.Warning)
                End If
                If result <> MessageBoxResult.No Then
                    EE.PWMTurnOnPoint = CShort((100 - value) * 255 / 100)
                End If
            Else
                Dim result As MessageBoxResult = MessageBoxResult.Yes
                ' Non-inverted mode warns when the off point is not at least 0.4% below the new on
                ' point. For example, on at 50% warns if off is above 49.8.
                If MinDutyCycle > value - (value * 0.004) Then 'allowable range between signals
                    result = MessageBox.Show("Placing the on and off thresholds too close together may result in unpredictable on/off transitions. Would you like to continue with this setting?", "User Input Warning", MessageBoxButton.YesNo, MessageBoxImage.Warning)
                End If
                If result <> MessageBoxResult.No Then
                    EE.PWMTurnOnPoint = CType(value * 255 / 100, Short)
                End If
            End If
            RaisePropertyChanged("OnDutyCycle")
            RaisePropertyChanged("OnDemand")
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public ReadOnly Property MaxDutyCycle() As Double
        Get
            ' The maximum point of the curve sits at 0% duty when inverted and at 100% otherwise.
            If InvertedSignal Then Return 0 Else Return 100
        End Get
    End Property

    Public Property MinDemand() As Double
        Get
            Dim returnValue As Double
            If InvertedSignal Then
                ' The stored demand level is the curve's value at the duty end opposite
                ' MaxDutyCycle: High at 100% when inverted, Low at 0% otherwise. MinDemand is that
                ' line evaluated at MinDutyCycle.
                returnValue = GetIntersection(100, EE.DemandFromByteValueByRegMode(EE.PWMDemand(UserMemory.PWMDemandLevel.High)), MaxDutyCycle, MaxDemand, MinDutyCycle)
            Else
                returnValue = GetIntersection(0, EE.DemandFromByteValueByRegMode(EE.PWMDemand(UserMemory.PWMDemandLevel.Low)), MaxDutyCycle, MaxDemand, MinDutyCycle)
            End If
            ' Speed demands are shown as whole RPM; other modes keep fractions.
            If (EE.RegMode = RegulationMode.SpeedRegulation) Then Return Math.Round(returnValue)
            Return returnValue
        End Get
        Set(ByVal value As Double)
            ' A negative value only shows an error; the trailing notifications still refresh the
            ' controls.
            If value < 0 Then
                MessageBox.Show("Min demand cannot be negative.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
            ElseIf InvertedSignal Then
                ' Gives the High level that the new minimum would imply, at 100% duty in inverted
                ' mode. A negative result means the requested minimum cannot be reached with the
                ' current points.
                Dim intsecValue As Double = UserMemory.GetIntercetion(MinDutyCycle, value, MaxDutyCycle, MaxDemand, 100)
                ' Example: with max demand 1000, any min of 996 or more is rejected.
                If (value >= MaxDemand - MaxDemand * 0.004) Then 'allowable difference between max and min demand
                    MessageBox.Show("Min demand must be less than max demand by " & String.Format(Globalization.CultureInfo.CurrentCulture, "{0:F1}", 0.4) & "%.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                ElseIf (EE.RegMode = RegulationMode.SpeedRegulation AndAlso value < 400) Then
                    MessageBox.Show("Min demand cannot be less than 400 RPM", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                    ' The minimum is not just rejected but set to 400 RPM, by storing the High
                    ' level that yields 400 at MinDutyCycle.
                    EE.PWMDemand(UserMemory.PWMDemandLevel.High) = EE.ProperPWMDemandInByte(GetIntersection(MinDutyCycle, 400, MaxDutyCycle, MaxDemand, 100))
                ElseIf intsecValue < 0 Then
                    ' OffMinDutyCycleValue is offered as a new max demand, and OnMaxDemandValue is
                    ' offered as a new min duty cycle. The flags below disable either one that
                    ' would break the 0.4% spacing or exceed EE.DemandMaxValue.
                    Dim OffMinDutyCycleValue As Double = EE.GetYAxisIntercept(100, 0, MinDutyCycle, value)
                    Dim OnMaxDemandValue As Double = EE.GetXAxisIntercept(0, MaxDemand, 100, 0, value)

                    Dim OffMinDutyCycleFlag As Boolean = True
                    Dim OnMaxDemandFlag As Boolean = True

                    If value >= OffMinDutyCycleValue - (OffMinDutyCycleValue * 0.004) Then OffMinDutyCycleFlag = False
                    If OffMinDutyCycleValue > EE.DemandMaxValue Then OffMinDutyCycleFlag = False
                    If OnMaxDemandValue < OnDutyCycle + (OnDutyCycle * 0.004) Then OnMaxDemandFlag = False

                    If OffMinDutyCycleFlag = False AndAlso OnMaxDemandFlag = False Then
                        MessageBox.Show("Min demand puts min duty and max demand values out of spec.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                    Else
                        Dim tmpSender = New frmDemandAdj()
                        ' The dialog's two slots are relabelled for inverted mode, so
                        ' AdjustDemandInv maps them to max demand and min duty cycle.
                        tmpSender.ChangedValue = "Min. Demand"
                        tmpSender.MinDemandText = "Max. Demand"
                        tmpSender.MaxDemandText = "Min. Duty Cycle"

                        tmpSender.MinDemand = OffMinDutyCycleValue
                        tmpSender.AllowMinDemand = OffMinDutyCycleFlag
                        tmpSender.MaxDemand = OnMaxDemandValue
                        tmpSender.AllowMaxDemand = OnMaxDemandFlag

                        AddHandler tmpSender.OnSelection, AddressOf AdjustDemandInv

                        Dim res = tmpSender.ShowDialog

                        ' The requested minimum is stored only after the dialog returns True, by
                        ' which time AdjustDemandInv has already moved the chosen endpoint.
                        If res Then
                            EE.PWMDemand(UserMemory.PWMDemandLevel.High) = EE.ProperPWMDemandInByte(GetIntersection(MinDutyCycle, value, MaxDutyCycle, MaxDemand, 100))
                        End If
                    End If
                Else
                    EE.PWMDemand(UserMemory.PWMDemandLevel.High) = EE.ProperPWMDemandInByte(GetIntersection(MinDutyCycle, value, MaxDutyCycle, MaxDemand, 100))
                End If
            ElseIf value >= MaxDemand - (MaxDemand * 0.004) Then 'allowable difference between max/min demand
                MessageBox.Show("Min demand must be less than max demand by " & String.Format(Globalization.CultureInfo.CurrentCulture, "{0:F1}", 0.4) & "%.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
            ElseIf EE.RegMode = RegulationMode.SpeedRegulation AndAlso value < 400 Then
                MessageBox.Show("Min demand cannot be less than 400 RPM", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                ' As in the inverted branch, a speed minimum below 400 is replaced by 400, here by
                ' adjusting the Low level at 0% duty.
                EE.PWMDemand(UserMemory.PWMDemandLevel.Low) = EE.ProperPWMDemandInByte(GetIntersection(MinDutyCycle, 400, MaxDutyCycle, MaxDemand, 0))
            Else
                ' If the new minimum point and the maximum point give a negative result from
                ' EE.GetYAxisIntercept, MinDutyCycle is first moved to the x-axis result through
                ' its own setter, which may show dialogs. The Low level is then computed from the
                ' moved off point.
                If EE.GetYAxisIntercept(MinDutyCycle, value, MaxDutyCycle, MaxDemand) < 0 Then
                    MinDutyCycle = EE.GetXAxisIntercept(0, 0, 100, MaxDemand, value)
                End If
                ' The line through the minimum and maximum points is evaluated at 0% duty to get
                ' the stored Low level.
                Dim intersectionValue As Double = GetIntersection(MinDutyCycle, value, MaxDutyCycle, MaxDemand, 0)
                EE.PWMDemand(UserMemory.PWMDemandLevel.Low) = EE.ProperPWMDemandInByte(intersectionValue)
            End If
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("MinDutyCycle")
            RaisePropertyChanged("OnDemand")
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    ''' <summary>
    ''' The dialog's MinDemand slot was labelled "Max. Demand" and its MaxDemand slot "Min. Duty
    ''' Cycle", so the values are routed to MaxDemand and MinDutyCycle.
    ''' </summary>
    Private Sub AdjustDemandInv(sender As Object, e As frmDemandAdj.AdjustType)
        Select Case e
            Case frmDemandAdj.AdjustType.MinDemand
                MaxDemand = CType(sender, frmDemandAdj).MinDemand
            Case frmDemandAdj.AdjustType.MaxDemand
                MinDutyCycle = CType(sender, frmDemandAdj).MaxDemand
        End Select
    End Sub

    Public ReadOnly Property OnDemand() As Double
        Get
            ' Not stored in EE: it is derived each time from the line between the minimum and
            ' maximum points, evaluated at OnDutyCycle.
            Dim value As Double = GetIntersection(MinDutyCycle, MinDemand, MaxDutyCycle, MaxDemand, OnDutyCycle)
            If (EE.RegMode = RegulationMode.SpeedRegulation) Then
                Return Math.Round(value)
            End If
            Return value
        End Get
    End Property

    Public Property MaxDemand() As Double
        Get
            Dim returnValue As Double
            If InvertedSignal Then
                ' When inverted, the maximum demand sits at 0% duty and is held in the Low level;
                ' otherwise it is held in High.
                returnValue = EE.DemandFromByteValueByRegMode(EE.PWMDemand(UserMemory.PWMDemandLevel.Low))
            Else
                returnValue = EE.DemandFromByteValueByRegMode(EE.PWMDemand(UserMemory.PWMDemandLevel.High))
            End If

            If (EE.RegMode = RegulationMode.SpeedRegulation) Then
                Return Math.Round(returnValue)
            End If
            Return returnValue
        End Get
        Set(ByVal value As Double)
            ' The converted byte is computed before validation. The branches below overwrite it
            ' when the input is rejected or capped, and the final value is written to whichever
            ' level currently holds the maximum.
            Dim newValue As Double = EE.ProperPWMDemandInByte(value)
            Dim result As Double = GetYAxisIntercept(MinDutyCycle, MinDemand, MaxDutyCycle, value)
            ' The max must exceed the min by 0.4% of the new max. For example, with min 1000, a
            ' max of 1003 is rejected because 1000 + 4.012 is larger, and the current max is kept.
            If value < MinDemand + (value * 0.004) Then 'allowable difference between max/min demand
                MessageBox.Show("Max demand must be greater than min demand by " & String.Format(Globalization.CultureInfo.CurrentCulture, "{0:F1}", 0.4) & "%.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                newValue = EE.ProperPWMDemandInByte(MaxDemand)
            ElseIf EE.RegMode = RegulationMode.TorqueRegulation AndAlso value > EE.DemandFromByteValueByRegMode(255) Then
                MessageBox.Show(String.Format("Max demand cannot be greater than {0:N2}", EE.DemandFromByteValueByRegMode(255)), "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                ' Torque demand is capped at the largest byte, 255, and the message shows what
                ' that byte converts to in the current units.
                newValue = 255
            ElseIf EE.RegMode = RegulationMode.SpeedRegulation AndAlso value > 1804 Then
                MessageBox.Show("Max demand cannot be greater than 1804 RPM", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                newValue = EE.ProperPWMDemandInByte(1804)
            ElseIf result < 0 Then
                ' A negative result from GetYAxisIntercept for the new max moves MinDutyCycle
                ' through its setter before the new max is stored.
                MinDutyCycle = EE.GetXAxisIntercept(0, 0, 100, value, MinDemand)
            End If
            If InvertedSignal Then
                EE.PWMDemand(UserMemory.PWMDemandLevel.Low) = CType(newValue, Short)
            Else
                EE.PWMDemand(UserMemory.PWMDemandLevel.High) = CType(newValue, Short)
            End If
            RaisePropertyChanged("MaxDemand")
            RaisePropertyChanged("MinDutyCycle")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("OnDemand")
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    ''' <summary>
    ''' Make this a the property of the class which the regmode or oppustesignal setting adjusts.
    ''' </summary>
    Public Property InvertedSignal() As Boolean
        Get
            Return _InvertedSignal
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change proceeds. Swapping the Low and High levels keeps the demand
            ' values on the curve while the duty-cycle mapping flips.
            If value = _InvertedSignal Then Exit Property
            _InvertedSignal = value

            'invert the additive signal
            Dim tmp = EE.PWMDemand(UserMemory.PWMDemandLevel.Low)
            EE.PWMDemand(UserMemory.PWMDemandLevel.Low) = EE.PWMDemand(UserMemory.PWMDemandLevel.High)
            EE.PWMDemand(UserMemory.PWMDemandLevel.High) = tmp
            RaisePropertyChanged("InvertedSignal")
            RaisePropertyChanged("OffDutyCycle")
            RaisePropertyChanged("MinDutyCycle")
            RaisePropertyChanged("OnDutyCycle")
            RaisePropertyChanged("MaxDutyCycle")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("OnDemand")
            RaisePropertyChanged("MaxDemand")
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
#End Region
#End Region

#Region "Discrete Demand Options"
    ''' <summary>
    ''' The count includes the "No Signal" row. Setting it rebuilds the tap table, which zeroes the
    ''' demands of taps beyond the count.
    ''' </summary>
    Public Property NumTap() As Integer
        Get
            Return _NumTap
        End Get
        Set(ByVal value As Integer)
            _NumTap = value
            UpdateDiscreteDemandTable()
            RaisePropertyChanged("NumTap")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property DemandUnits() As Integer
        Get
            Return _DemandUnits
        End Get
        Set(ByVal value As Integer)
            _DemandUnits = value
            RaisePropertyChanged("DemandUnits")
            RaisePropertyChanged("ChartMaximum")
        End Set
    End Property

    ''' <summary>
    ''' The integer is cast directly to the rotation enum, so it is expected to be a valid index
    ''' into RotationDirectionChoices.
    ''' </summary>
    Public Property PWMRotationDirection() As Integer
        Get
            Return CInt(EE.PWMRotation)
        End Get
        Set(ByVal value As Integer)
            EE.PWMRotation = CType(value, UserMemory.Rotation_Direction)
            RaisePropertyChanged("PWMRotationDirection")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property DiscreteRotationDirection() As Integer
        Get
            ' Only Tap0 is read, because the setter writes the same direction to taps 0 to 4.
            Return EE.Rotation(UserMemory.Tap.Tap0)
        End Get
        Set(ByVal value As Integer)
            For Index = 0 To 4
                EE.Rotation(CType(Index, UserMemory.Tap)) = value
            Next
            RaisePropertyChanged("DiscreteRotationDirection")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public ReadOnly Property NumTapChoices() As Integer()
        Get
            ' With field-adjustable taps the fifth choice is removed; the FieldAdjustable setter
            ' lowers a count of 5 to 4 so it stays in this list.
            If FieldAdjustable Then
                Dim choices() As Integer = {1, 2, 3, 4}
                Return choices
            Else
                Dim choices() As Integer = {1, 2, 3, 4, 5}
                Return choices
            End If
        End Get
    End Property

    Public ReadOnly Property RotationDirectionChoices() As String()
        Get
            Dim choices() As String = {"CW", "CCW"}
            Return choices
        End Get
    End Property

    Public Property HiLimitSpeed() As Integer
        Get
            Return EE.MultipliersHighLimitSpeed(False)
        End Get
        Set(ByVal value As Integer)
            ' The argument False is passed through to EE in both directions, here and in the
            ' getter.
            EE.MultipliersHighLimitSpeed(False) = CType(value, Short)
            RaisePropertyChanged("HiLimitSpeed")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public ReadOnly Property HiLimitRateOptions() As String()
        Get
            Return EE.GetHighLimitRates()
        End Get
    End Property

    Public Property HiLimitRate() As Integer
        Get
            ' Returns the position of the stored rate among EE.HiLimRateSlopes, or -1 when it
            ' matches none. For example, if it equals the third slope, the result is 2.
            Dim index As Integer = 0
            For Each value In EE.HiLimRateSlopes
                If EE.MultipliersHighLimitRate = value Then
                    Return index
                End If
                index += 1
            Next
            Return -1
        End Get
        Set(ByVal value As Integer)
            ' The setter indexes HiLimRateSlopes directly, so it expects an index taken from
            ' HiLimitRateOptions.
            EE.MultipliersHighLimitRate = CShort(EE.HiLimRateSlopes(value))
            RaisePropertyChanged("HiLimitRate")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property OutputState() As String
        Get
            Select Case EE.OutputState
                Case UserMemory.Output_Mode.Off
                    Return "Off"
                Case UserMemory.Output_Mode.Blink_Mode
                    Return "Blink Mode"
                Case UserMemory.Output_Mode.RPM_Mode
                    Return "RPM Mode"
                Case UserMemory.Output_Mode.On_During_Adjust
                    Return "On During Adjust Mode"
                Case Else
                    Return ""
            End Select
        End Get
        Set(ByVal value As String)
            ' An unrecognised string leaves EE.OutputState unchanged, but the notifications and
            ' MemoryChanged still fire.
            Select Case value
                Case "Off"
                    EE.OutputState = UserMemory.Output_Mode.Off
                Case "Blink Mode"
                    EE.OutputState = UserMemory.Output_Mode.Blink_Mode
                Case "RPM Mode"
                    EE.OutputState = UserMemory.Output_Mode.RPM_Mode
                Case "On During Adjust Mode"
                    EE.OutputState = UserMemory.Output_Mode.On_During_Adjust
            End Select
            RaisePropertyChanged("OutputState")
            ' The tooltip and the blink-rate row both depend on the output state, so they are
            ' refreshed with it.
            RaisePropertyChanged("OutputTooltip")
            RaisePropertyChanged("BlinkRateVisibility")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public ReadOnly Property OutputStateOptions() As String()
        Get
            ' "Off" and "On During Adjust Mode" are always offered; blink and RPM modes are added
            ' only when App permits them.
            Dim Options As New List(Of String)(New String() {"Off", "On During Adjust Mode"})
            If App.AllowProgramOutputBlink_MPT_29 Then Options.Add("Blink Mode")
            If App.AllowProgramOutputRPM_MPT_29 Then Options.Add("RPM Mode")
            Return Options.ToArray
        End Get
    End Property

    Public ReadOnly Property OutputTooltip() As String
        Get
            Select Case EE.OutputState
                Case UserMemory.Output_Mode.Off
                    Return "No output"
                Case UserMemory.Output_Mode.Blink_Mode
                    Return "The output channel alternates between measuring demand and RPM. The number of demand pulses per unit are determined from the setting below."
                Case UserMemory.Output_Mode.RPM_Mode
                    Return "Provides a pulse train containing 36 pulses/revolution (60 pulses/sec @ 100 RPM). The minimum number of pulses that should be used to determine RPM is six."
                Case UserMemory.Output_Mode.On_During_Adjust
                    Return "While the unit is being adjusted, the output channel is enabled." & vbNewLine & "If constant torque regulation mode, it provides a PWM signal with its duty cycle indicating percent torque demand. The frequency is 70Hz." & vbNewLine & "If constant speed regulation mode, it provides a pulse train containing 36 pulses/revolution (60 pulses/sec @ 100 RPM). The minimum number of pulses that should be used to determine RPM is six."
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property BlinkRateVisibility() As Visibility
        Get
            If EE.OutputState = UserMemory.Output_Mode.Blink_Mode Then
                Return Visibility.Visible
            Else
                Return Visibility.Collapsed 'Prevent the stupid whitespace
            End If
        End Get
    End Property

#Region "Discrete Demands Data Table"
    Public Property DiscreteDemandCollection() As ObservableCollection(Of DiscreteDemand_MPT_29)
        Get
            Return _DiscreteDemandCollection
        End Get
        Set(ByVal value As ObservableCollection(Of DiscreteDemand_MPT_29))
            _DiscreteDemandCollection = value
            RaisePropertyChanged("DiscreteDemandCollection")
        End Set
    End Property

    Public ReadOnly Property LimitVisibility() As Visibility
        Get
            ' Hidden rather than Collapsed, so the limit columns keep their space when not shown.
            If FieldAdjustable Then
                Return Visibility.Visible
            Else
                Return Visibility.Hidden
            End If
        End Get
    End Property
#End Region
#End Region

#Region "Multipliers"
    Public Property MultAuxOutBlink() As Double
        Get
            ' Stored in English units and converted to the display units on read, then rounded to
            ' two decimals. The setter converts back before storing.
            Return Math.Round(EE.ConvertDemand(CSng(EE.MultiplierAuxOutBlink(False)), UnitsType.English, EE.DemandUnits), 2)
        End Get
        Set(ByVal value As Double)
            EE.MultiplierAuxOutBlink(False) = EE.ConvertDemand(CSng(value), EE.DemandUnits, UnitsType.English)
            RaisePropertyChanged("MultAuxOutBlink")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
#End Region
#End Region

#Region "Private functions"
    ''' <summary>
    ''' Just a wee code for readibility
    ''' </summary>
    Private Function GetIntersection(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double) As Double
        ' A thin wrapper that keeps the many curve calculations readable by calling
        ' UserMemory.GetIntercetion with unchanged arguments.
        Return UserMemory.GetIntercetion(x1, y1, x2, y2, x3)
    End Function

    Private Function GetYAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return UserMemory.GetYAxisIntercept(x1, y1, x2, y2)
    End Function

    ''' <summary>
    ''' When the chart is updated, the points need to be recalculated.
    ''' </summary>
    Private Sub UpdatePWMDemandTable()
        ' Clearing and refilling, instead of assigning new collections, keeps chart bindings
        ' attached. Every point is read back through the properties, so it reflects the current
        ' inversion and units.
        OffCollection.Clear()
        OnCollection.Clear()

        OffCollection.Add(New PWMDemand_MPT_29(MinDutyCycle, MinDemand))
        OffCollection.Add(New PWMDemand_MPT_29(OnDutyCycle, OnDemand))

        OnCollection.Add(New PWMDemand_MPT_29(OnDutyCycle, OnDemand))
        OnCollection.Add(New PWMDemand_MPT_29(MaxDutyCycle, MaxDemand))
    End Sub

    ''' <summary>
    ''' Add a new entry or remove an existing entry in the discrete demand table
    ''' </summary>
    Private Sub UpdateDiscreteDemandTable()
        ' Row 0 is "No Signal" for tap 0. Rows for taps 1 to 4 follow only while tapNum + 1 does
        ' not exceed NumTap. For example, NumTap 3 gives No Signal, Tap 1 and Tap 2, and zeroes
        ' the demands of taps 3 and 4.
        DiscreteDemandCollection.Clear()

        DiscreteDemandCollection.Add(New DiscreteDemand_MPT_29("No Signal", EE, 0))

        For tapNum As Integer = 1 To 4
            If tapNum + 1 > NumTap Then
                EE.Demand(tapNum) = 0
            Else
                ' In speed regulation a tap demand below 400 RPM is raised to 400. With
                ' field-adjustable taps, the min limit is also raised to 400 and the max limit is
                ' lifted to the min limit when it lies below it.
                If EE.RegMode = RegulationMode.SpeedRegulation Then
                    If EE.DiscreteSpeedInRPM(EE.Demand(tapNum)) < 400 Then
                        EE.Demand(tapNum) = EE.DiscreteSpeedInWord(400)
                    End If
                    If EE.GetFieldAdjustableTaps Then
                        Dim lowLimitRPM As Double = EE.LimitFromByteValueByRegMode(EE.DemandLimit(tapNum, ECM_Objects.UserMemory_MPT_29.TapLimit.MinLimit))
                        If lowLimitRPM < 400 Then
                            EE.DemandLimit(tapNum, ECM_Objects.UserMemory_MPT_29.TapLimit.MinLimit) = CType(EE.ProperLimitInByte(400), Byte)
                        End If
                        If EE.DemandLimit(tapNum, ECM_Objects.UserMemory_MPT_29.TapLimit.MaxLimit) < EE.DemandLimit(tapNum, ECM_Objects.UserMemory_MPT_29.TapLimit.MinLimit) Then
                            EE.DemandLimit(tapNum, ECM_Objects.UserMemory_MPT_29.TapLimit.MaxLimit) = EE.DemandLimit(tapNum, ECM_Objects.UserMemory_MPT_29.TapLimit.MinLimit)
                        End If
                    End If
                End If
                ' The row is given EE and the tap number, so edits made in the grid go straight to
                ' the memory image.
                DiscreteDemandCollection.Add(New DiscreteDemand_MPT_29("Tap " & tapNum.ToString, EE, tapNum))
            End If
        Next

        RaisePropertyChanged("DiscreteDemandCollection")
        RaisePropertyChanged("LimitVisibility")
    End Sub
#End Region


#Region "Common Properties"

    ''' <summary>
    ''' Need a reference to the Application to determine what to show
    ''' </summary>
    Public Property App() As ECM_Toolbox_Application.ECMApplication
        Get
            Return _App
        End Get
        Set(ByVal value As ECM_Toolbox_Application.ECMApplication)
            _App = value
            RaisePropertyChanged("App")
        End Set
    End Property

    ''' <summary>
    ''' Object model in which properties are mapped to the controls
    ''' </summary>
    Public Property EE() As ECM_Objects.UserMemory_MPT_29
        Get
            Return _EE
        End Get
        Set(ByVal value As ECM_Objects.UserMemory_MPT_29)
            ' Nothing is ignored without notification. A real image also resets NumTap from its
            ' tap count, which rebuilds the discrete table.
            If Not value Is Nothing Then
                _EE = value
                NumTap = _EE.Taps
                RaisePropertyChanged("EE")
                RaiseEvent MemoryChanged(EE)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only stored here; no code in this class reads it.
    ''' </summary>
    Public Property ZALVOLORUser() As Boolean
        Get
            Return _ZALVOLORUser
        End Get
        Set(ByVal value As Boolean)
            _ZALVOLORUser = value
        End Set
    End Property

    ''' <summary>
    ''' Text for Motor Type.
    ''' </summary>
    Public Property MotorTypeLabel() As String
        Get
            Return _MotorTypeLabel
        End Get
        Set(ByVal value As String)
            _MotorTypeLabel = value
            RaisePropertyChanged("MotorTypeLabel")
        End Set
    End Property

    Public ReadOnly Property MotorTypeImage() As BitmapImage
        Get
            Return _MotorTypeImage
        End Get
    End Property

    Public WriteOnly Property MotorTypeImageSource() As String
        Set(ByVal value As String)
            ' A BitmapImage accepts only one BeginInit and EndInit pass, so a new image is
            ' built each time.
            Dim uriSource As Uri = New Uri(value)
            ' The image is decoded at 100 by 100 pixels. New Uri on a plain string expects an
            ' absolute URI and throws on a relative one.
            _MotorTypeImage = New BitmapImage
            _MotorTypeImage.BeginInit()
            _MotorTypeImage.UriSource = uriSource
            _MotorTypeImage.DecodePixelWidth = 100
            _MotorTypeImage.DecodePixelHeight = 100
            _MotorTypeImage.EndInit()
            RaisePropertyChanged("MotorTypeImage")
        End Set
    End Property

    Public ReadOnly Property Max_XAxis_TorqueValue() As Integer
        Get
            ' The full output torque is converted from English to the display units and rounded to
            ' an integer.
            Return CInt(EE.ConvertDemand(CType(EE.GetFullOutputTorque(), Single), UserMemory.UnitsType.English, EE.DemandUnits))
        End Get
    End Property

    ''' <summary>
    ''' Runs on every Clear and Add of the collection and attaches the item handler to each item
    ''' present at that moment. A later edit in any row then rebuilds both tables and raises
    ''' MemoryChanged.
    ''' </summary>
    Private Sub OnDemandCollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _DiscreteDemandCollection.CollectionChanged
        For Each discDemand As DiscreteDemand_MPT_29 In _DiscreteDemandCollection
            AddHandler discDemand.PropertyChanged, AddressOf OnDemandItemPropertyChanged
        Next
    End Sub

    Public Property FieldAdjustable() As Boolean
        Get
            Return EE.GetFieldAdjustableTaps
        End Get
        Set(ByVal value As Boolean)
            EE.SetFieldAdjustableTaps(value)
            ' Enabling field adjustment zeroes TapF's demand and lowers a tap count of 5 to 4,
            ' matching NumTapChoices.
            If value Then
                EE.Demand(ECM_Objects.UserMemory.Tap.TapF) = 0
                If Me.NumTap = 5 Then
                    Me.NumTap = 4
                End If
            End If
            RaisePropertyChanged("FieldAdjustable")
            RaisePropertyChanged("NumTapChoices")
            RaisePropertyChanged("LimitVisibility")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    ''' <summary>
    ''' Declared without parameters; VB's relaxed delegate conversion lets it handle
    ''' PropertyChanged.
    ''' </summary>
    Private Sub OnDemandItemPropertyChanged()
        UpdateDiscreteDemandTable()
        UpdatePWMDemandTable()
        RaiseEvent MemoryChanged(EE)
    End Sub


#End Region

#Region "INotifyPropertyChanged Members"
    Protected Sub RaisePropertyChanged(ByVal name As String)
        ' The one place where PropertyChanged is raised, with this instance as the sender.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub
#End Region

    Public ReadOnly Property AirflowGroupVisibility() As Visibility
        Get
            ' Hidden rather than Collapsed, so the airflow group keeps its layout space in other
            ' modes.
            If EE.RegMode = RegulationMode.Airflow Then
                Return Visibility.Visible
            Else
                Return Visibility.Hidden
            End If
        End Get
    End Property

    Public Property MaxAirFlow() As Integer
        Get
            ' EE stores the airflow maximum in English units; metric display converts on read and
            ' converts back on write.
            If (EE.DemandUnits = UnitsType.Metric) Then
                ' Convert to metric
                Return CInt(EE.ConvertDemand(CType(EE.AirflowDemandMax, Single), UnitsType.English, UnitsType.Metric))
            End If
            Return EE.AirflowDemandMax
        End Get
        Set(ByVal value As Integer)
            If (EE.DemandUnits = UnitsType.Metric) Then
                ' Convert back to English for storage
                EE.AirflowDemandMax = CType(EE.ConvertDemand(CType(value, Single), UnitsType.Metric, UnitsType.English), Short)
            Else
                EE.AirflowDemandMax = CType(value, Short)
            End If
            RaisePropertyChanged("MaxAirFlow")
            RaisePropertyChanged("MultAuxOutBlink")
            RaisePropertyChanged("ChartMaximum")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property A1Value() As Double
        Get
            ' A1 to A4 pass False to DemandConstant_Airflow and store the value without
            ' conversion.
            Return EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A1, False)
        End Get
        Set(ByVal value As Double)
            EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A1, False) = value
            RaisePropertyChanged("A1Value")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property A2Value() As Double
        Get
            Return EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A2, False)
        End Get
        Set(ByVal value As Double)
            EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A2, False) = value
            RaisePropertyChanged("A2Value")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property A3Value() As Double
        Get
            Return EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A3, False)
        End Get
        Set(ByVal value As Double)
            EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A3, False) = value
            RaisePropertyChanged("A3Value")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property A4Value() As Double
        Get
            Return EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A4, False)
        End Get
        Set(ByVal value As Double)
            EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A4, False) = value
            RaisePropertyChanged("A4Value")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    ''' <summary>
    ''' Copies A1 to A4 and the raw English-unit airflow maximum into App.Clipboard, for PasteMPT_29
    ''' to apply to another view model.
    ''' </summary>
    Public Sub CopyMPT_29()
        If Not App Is Nothing Then
            With App.Clipboard
                .DemandConstant(UserMemory.ConstantLetter.A1) = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A1, False)
                .DemandConstant(UserMemory.ConstantLetter.A2) = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A2, False)
                .DemandConstant(UserMemory.ConstantLetter.A3) = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A3, False)
                .DemandConstant(UserMemory.ConstantLetter.A4) = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A4, False)
                .AirFlowDemandMax = EE.AirflowDemandMax
            End With
        End If
    End Sub

    Public Sub PasteMPT_29()
        If Not App Is Nothing Then
            With App.Clipboard
                ' Applies only a non-empty clipboard and clears it afterwards, so each copy can be
                ' pasted once.
                If Not .IsEmpty Then
                    EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A1, False) = .DemandConstant(UserMemory.ConstantLetter.A1)
                    EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A2, False) = .DemandConstant(UserMemory.ConstantLetter.A2)
                    EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A3, False) = .DemandConstant(UserMemory.ConstantLetter.A3)
                    EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A4, False) = .DemandConstant(UserMemory.ConstantLetter.A4)
                    EE.AirflowDemandMax = .AirFlowDemandMax
                    .Clear()
                    ' Re-assigns the airflow properties from EE so their setters raise
                    ' notifications and MemoryChanged for the pasted values.
                    ReadConstantAirflowFromEE()
                End If
            End With
        End If
    End Sub

    Private Sub ReadConstantAirflowFromEE()
        ' EE.DemandMaxValue is converted to the display units and then rounded through its "F0"
        ' text before going through the MaxAirFlow setter. In metric units, that setter converts
        ' the value back to English for storage.
        Dim demandValue As Single = CSng(EE.ConvertDemand(CType(EE.DemandMaxValue, Single), UserMemory.UnitsType.English, EE.DemandUnits))
        MaxAirFlow = CInt(demandValue.ToString("F0"))
        A1Value = EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A1, False)
        A2Value = EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A2, False)
        A3Value = EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A3, False)
        A4Value = EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A4, False)
    End Sub
End Class
