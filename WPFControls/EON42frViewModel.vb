' Binds a WPF configuration screen to one UserMemory42fr object, turning its enum, byte and
' unit-based fields into display strings, percentages and converted numbers, and writing edits
' back to it. Most setters write to EE, raise PropertyChanged for themselves and for each derived
' property that reads the same field, then raise MemoryChanged so an owner can react. Two tables
' are rebuilt from EE on demand: the discrete tap rows in DiscreteDemandCollection, whose item
' edits come back through OnDemandItemPropertyChanged, and the PWM demand line split into
' OffCollection and OnCollection. The PWM setters keep a 0.4% gap between points, mirror
' everything when InvertedSignal is set, and open frmDemandAdj when an edit would push the line
' below zero. The two-argument constructor runs the parameterless one first, then swaps in the
' real memory and detects inversion before the PWM table is built.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports ECM_Objects

''' <summary>
''' Holds almost no state of its own: nearly every property reads and writes EE directly, so
''' replacing EE through its setter changes what every getter returns.
''' </summary>
Public Class Eon42frViewModel
    Implements INotifyPropertyChanged
    Private Const SPEED_THRESHOLD As Integer = 1484

    ''' <summary>
    ''' Only Copy42fr and Paste42fr use the application object; it stays Nothing after the
    ''' parameterless constructor, which turns both into no-ops.
    ''' </summary>
    Private _App As ECM_Toolbox_Application.ECMApplication
    Private _EE As ECM_Objects.UserMemory42fr
    Private _ZALVOLORUser As Boolean
    ''' <summary>
    ''' Never modified in place; MotorTypeImageSource replaces the whole bitmap and raises
    ''' MotorTypeImage.
    ''' </summary>
    Private _MotorTypeImage As New System.Windows.Media.Imaging.BitmapImage
    Private _MotorTypeLabel As String
    Private _VisibilityDiscrete As Visibility
    Private _VisibilityPWM As Visibility
    Private _VisibilityMult As Visibility
    ''' <summary>
    ''' Chooses which rows UpdateDiscreteDemandTable builds; it is reloaded from EE.Taps whenever EE
    ''' or SignalVoltage is assigned.
    ''' </summary>
    Private _NumTap As Integer
    ''' <summary>
    ''' Kept outside EE; when true, duty cycles are read as (255 - point) and the two PWM demand
    ''' slots swap roles between min and max.
    ''' </summary>
    Private _InvertedSignal As Boolean
    Private _OnDemand As Double
    ''' <summary>
    ''' WithEvents ties CollectionChanged to OnDemandCollectionChanged, and assigning a new
    ''' collection through DiscreteDemandCollection moves that binding to the new instance.
    ''' </summary>
    Private WithEvents _DiscreteDemandCollection As New ObservableCollection(Of DiscreteDemand)
    ''' <summary>
    ''' The two PWM segments share the on point: Off runs from the turn-off point to it, On runs
    ''' from it to the max duty cycle.
    ''' </summary>
    Private _OffCollection As New ObservableCollection(Of PWMDemand)
    Private _OnCollection As New ObservableCollection(Of PWMDemand)
    ''' <summary>
    ''' Only a local value with its own notification; it is not EE.DemandUnits, which the
    ''' PercentUnits, EnglishUnits and MetricUnits setters change.
    ''' </summary>
    Private _DemandUnits As Integer
    ''' <summary>
    ''' Index of the tap whose slew rates OnSlew and OffSlew read and write.
    ''' </summary>
    Private _Tap As Integer

    ''' <summary>
    ''' Builds on a fresh memory object so the collections and tap count are filled before any
    ''' caller-supplied memory arrives.
    ''' </summary>
    Public Sub New()
        ' Goes through the EE setter, which also sets NumTap and so fills the discrete table
        ' before the explicit rebuild below.
        EE = New ECM_Objects.UserMemory42fr("")
        NumTap = EE.Taps
        UpdateDiscreteDemandTable()
        UpdatePWMDemandTable()
    End Sub

    ''' <summary>
    ''' Used with a loaded memory; App is stored first so Copy42fr and Paste42fr work, then the
    ''' memory replaces the one built by the parameterless constructor.
    ''' </summary>
    Public Sub New(p_EE As ECM_Objects.UserMemory42fr, p_App As ECM_Toolbox_Application.ECMApplication)
        ' Must run first: it creates the memory, collections and tap table that the rest of this
        ' constructor and the EE setter rely on.
        Me.New()
        App = p_App
        ' The EE setter resets NumTap from the new memory and rebuilds the discrete table, so that
        ' table already reflects p_EE here.
        EE = p_EE
        ' MinDemand is read here while the flag is still false, so a line that falls from duty 0
        ' to duty 100 shows up as min above max and marks the stored signal as inverted.
        If MinDemand > MaxDemand Then
            ' Writes the field instead of the property so the LV and HV demand slots are not
            ' swapped; the memory already holds them in inverted order.
            _InvertedSignal = True
            RaisePropertyChanged("InvertedSignal")
            RaisePropertyChanged("OffDutyCycle")
            RaisePropertyChanged("MinDutyCycle")
            RaisePropertyChanged("OnDutyCycle")
            RaisePropertyChanged("MaxDutyCycle")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("OnDemand")
            RaisePropertyChanged("MaxDemand")

        End If
        ' Rebuilt after the inversion check because every PWM point depends on InvertedSignal.
        UpdatePWMDemandTable()
    End Sub

#Region "Property Declarations"
    '********** TAB // GENERAL INFORMATION **********
#Region "General Information"
    ''' <summary>
    ''' Like EnglishUnits and MetricUnits, this is true only when EE.DemandUnits equals its own enum
    ''' value, so the three act as one radio group.
    ''' </summary>
    Public Property PercentUnits As Boolean
        Get
            If EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Percent Then Return True Else Return False
        End Get
        Set(value As Boolean)
            ' Assigning False changes nothing in EE but still raises the notifications, rebuilds
            ' both tables and raises MemoryChanged.
            If value = True Then EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Percent
            RaisePropertyChanged("PercentUnits")
            RaisePropertyChanged("UnitString")
            RaisePropertyChanged("MaxAirflowUnitString")
            RaisePropertyChanged("MaxAirFlow")
            RaisePropertyChanged("MultAuxOutBlink")
            RaisePropertyChanged("BlinkUnitString")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("OnDemand")
            RaisePropertyChanged("MaxDemand")
            ' Both tables are rebuilt because their demand values are shown in the selected units.
            UpdateDiscreteDemandTable()
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    Public Property EnglishUnits As Boolean
        Get
            If EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.English Then Return True Else Return False
        End Get
        Set(value As Boolean)
            If value = True Then EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.English
            RaisePropertyChanged("EnglishUnits")
            RaisePropertyChanged("UnitString")
            RaisePropertyChanged("MaxAirflowUnitString")
            RaisePropertyChanged("MaxAirFlow")
            RaisePropertyChanged("MultAuxOutBlink")
            RaisePropertyChanged("BlinkUnitString")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("OnDemand")
            RaisePropertyChanged("MaxDemand")
            UpdateDiscreteDemandTable()
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    Public Property MetricUnits As Boolean
        Get
            If EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Metric Then Return True Else Return False
        End Get
        Set(value As Boolean)
            If value = True Then EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Metric
            RaisePropertyChanged("MetricUnits")
            RaisePropertyChanged("UnitString")
            RaisePropertyChanged("MaxAirflowUnitString")
            RaisePropertyChanged("MaxAirFlow")
            RaisePropertyChanged("MultAuxOutBlink")
            RaisePropertyChanged("BlinkUnitString")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("OnDemand")
            RaisePropertyChanged("MaxDemand")
            UpdateDiscreteDemandTable()
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    ''' <summary>
    ''' English picks its unit from the regulation mode. Metric gives m^3/hr for airflow, RPM for
    ''' speed and Nm for torque. "Units" is returned only when English meets a regulation mode not
    ''' listed here.
    ''' </summary>
    Public ReadOnly Property UnitString As String
        Get
            Select Case EE.DemandUnits
                Case ECM_Objects.UserMemory.UnitsType.English
                    If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Speed Then Return "RPM"
                    If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then Return "oz-ft"
                    If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Flow Then Return "ft^3/min"
                Case ECM_Objects.UserMemory.UnitsType.Metric
                    If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Flow Then Return "m^3/hr"
                    If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Speed Then Return "RPM"
                    Return "Nm"
                Case ECM_Objects.UserMemory.UnitsType.Percent
                    Return "%"
            End Select
            ' Reached only when English is paired with a regulation mode not handled above,
            ' because the Metric and Percent branches always return.
            Return "Units"
        End Get
    End Property
    ''' <summary>
    ''' Only Flow mode with Metric units gives m^3/hr; every other combination, including Percent
    ''' and non-flow modes, gives ft^3/min.
    ''' </summary>
    Public ReadOnly Property MaxAirflowUnitString As String
        Get
            If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Flow Then
                If EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.English Then
                    Return "ft^3/min"
                ElseIf EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Metric Then
                    Return "m^3/hr"
                Else
                    Return "ft^3/min"
                End If
            End If
            Return "ft^3/min"
        End Get
    End Property
    ''' <summary>
    ''' In Flow mode the airflow abbreviations are used; otherwise UnitString is reused, so Speed in
    ''' English units gives "RPM/blink".
    ''' </summary>
    Public ReadOnly Property BlinkUnitString As String
        Get
            If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Flow Then
                If EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.English Then
                    Return "CFM/blink"
                ElseIf EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Metric Then
                    Return "CMH/blink"
                Else
                    Return "%/blink"
                End If
            End If
            Return UnitString & "/blink"
        End Get
    End Property
    ''' <summary>
    ''' Any operating mode other than the three listed, including NoRun, is shown as "No Run".
    ''' </summary>
    Public Property OpMode As String
        Get
            Select Case EE.OpMode
                Case ECM_Objects.UserMemory.OperatingMode.Discrete
                    Return "Discrete Speeds"
                Case ECM_Objects.UserMemory.OperatingMode.VariableSpeed
                    Return "Variable Speed"
                Case ECM_Objects.UserMemory.OperatingMode.AutoSwitch
                    Return "Autoswitch"
                Case Else
                    Return "No Run"
            End Select
        End Get
        Set(value As String)
            ' Each branch rebuilds only the table its mode shows; Autoswitch rebuilds both.
            Select Case value
                Case "Discrete Speeds"
                    EE.OpMode = ECM_Objects.UserMemory.OperatingMode.Discrete
                    UpdateDiscreteDemandTable()
                Case "Variable Speed"
                    EE.OpMode = ECM_Objects.UserMemory.OperatingMode.VariableSpeed
                    UpdatePWMDemandTable()
                Case "Autoswitch"
                    EE.OpMode = ECM_Objects.UserMemory.OperatingMode.AutoSwitch
                    UpdateDiscreteDemandTable()
                    UpdatePWMDemandTable()
                ' Any string that matches none of the cases, not only "No Run", sets NoRun.
                Case Else
                    EE.OpMode = ECM_Objects.UserMemory.OperatingMode.NoRun
            End Select
            RaisePropertyChanged("OpMode")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    ''' <summary>
    ''' The strings must match the getter and setter exactly, since both compare on the text.
    ''' </summary>
    Public ReadOnly Property OpModeOptions As String()
        Get
            Dim s(3) As String
            s(0) = "No Run"
            s(1) = "Discrete Speeds"
            s(2) = "Variable Speed"
            s(3) = "Autoswitch"
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Any stored voltage text that starts with "2" is shown as "208-240/277v"; everything else is
    ''' shown as "120v".
    ''' </summary>
    Public Property Voltage As String
        Get
            ' When the overload called with False returns an empty string, the overload without an
            ' argument is read instead.
            If EE.ProgramExpectedVoltage(False) = "" Then
                If EE.ProgramExpectedVoltage.StartsWith("2") Then Return "208-240/277v" Else Return "120v"
            Else
                If EE.ProgramExpectedVoltage(False).StartsWith("2") Then Return "208-240/277v" Else Return "120v"
            End If
        End Get
        Set(value As String)
            ' The chosen display string itself, for example "120v", is stored, and the getter
            ' later reads it back by its first character.
            EE.ProgramExpectedVoltage(False) = value
            RaisePropertyChanged("Voltage")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    Public ReadOnly Property VoltageOptions As String()
        Get
            Dim s(1) As String
            s(0) = "120v"
            s(1) = "208-240/277v"
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Maps each HP enum value to a fixed label; any value not listed throws
    ''' InvalidEnumArgumentException.
    ''' </summary>
    Public Property Horsepower As String
        Get
            Select Case EE.Horsepower
                Case ECM_Objects.UserMemory.HP.EPM
                    Return "1/15"
                Case ECM_Objects.UserMemory.HP.EPF
                    Return "1/8"
                Case ECM_Objects.UserMemory.HP.EPN
                    Return "1/8 (Up to 1800 RPM)"
                Case ECM_Objects.UserMemory.HP.EPP
                    Return "1/4"
                Case ECM_Objects.UserMemory.HP.EPA
                    Return "1/4 (Up to 1800 RPM)"
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
        End Get
        Set(value As String)
            ' Stores the position of the current high-limit rate in the old rate list so it can be
            ' reapplied once the horsepower, and so the list, has changed.
            Dim tmp As Integer = Me.HiLimitRate
            Select Case value
                Case "1/15"
                    EE.Horsepower = ECM_Objects.UserMemory.HP.EPM
                Case "1/8"
                    EE.Horsepower = ECM_Objects.UserMemory.HP.EPF
                Case "1/8 (Up to 1800 RPM)"
                    EE.Horsepower = ECM_Objects.UserMemory.HP.EPN
                Case "1/4"
                    EE.Horsepower = ECM_Objects.UserMemory.HP.EPP
                Case "1/4 (Up to 1800 RPM)"
                    EE.Horsepower = ECM_Objects.UserMemory.HP.EPA
                Case Else
                    ' An unknown label throws before EE is written, so nothing changes.
                    Throw New InvalidEnumArgumentException
            End Select
            RaisePropertyChanged("Horsepower")
            'max demand changes with horsepower, so raise property changed.
            RaisePropertyChanged("MaxDemand")
            'hilimitrate options change with horsepower
            RaisePropertyChanged("HiLimitRateOptions")
            ' Reapplies the saved index to the new HiLimRateSlopes list: index 2 picks the third
            ' slope of the new horsepower, and an index of -1 is ignored by the setter.
            Me.HiLimitRate = tmp
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    Public ReadOnly Property HorsepowerOptions As String()
        Get
            Dim s(4) As String
            s(0) = "1/15"
            s(1) = "1/8"
            s(2) = "1/8 (Up to 1800 RPM)"
            s(3) = "1/4"
            s(4) = "1/4 (Up to 1800 RPM)"
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Reads the mode from EE.RegMode, while the setter writes the speed and CFM flags; "Torque" is
    ''' the case where both flags are cleared.
    ''' </summary>
    Public Property RegMode As String
        Get
            If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Speed Then
                Return "Speed"
            ElseIf EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
                Return "Torque"
            ElseIf EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Flow Then
                Return "Airflow"
            Else
                Throw New InvalidEnumArgumentException
            End If
        End Get
        Set(value As String)
            ' "Speed" sets the speed flag and leaves SpeedRange untouched; only the Airflow and
            ' Torque branches reset it.
            If value = "Speed" Then
                EE.Constant_Speed_Mode = True
                EE.Constant_CFM_Mode = False
            ElseIf value = "Airflow" Then
                EE.Constant_Speed_Mode = 0
                EE.Constant_CFM_Mode = True
                'discrete speeds demand units are always 0-max rpm
                'CFM is always 0 - max cfm.
                EE.SpeedRange = 0
            Else
                ' Any text other than "Speed" or "Airflow", including "Torque", clears both flags.
                EE.Constant_Speed_Mode = 0
                EE.Constant_CFM_Mode = 0
                'discrete speeds demand units are always 0-max rpm
                'CFM is always 0 - max cfm.
                EE.SpeedRange = 0
            End If
            ' The unit strings, blink units and demand values depend on the regulation mode, so
            ' all of them are refreshed.
            RaisePropertyChanged("RegMode")
            RaisePropertyChanged("UnitString")
            RaisePropertyChanged("MaxAirflowUnitString")
            RaisePropertyChanged("MultAuxOutBlink")
            RaisePropertyChanged("BlinkUnitString")
            RaisePropertyChanged("AirflowGroupVisibility")
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("OnDemand")
            RaisePropertyChanged("MaxDemand")
            ' Only the discrete table is rebuilt here; the PWM table is not.
            UpdateDiscreteDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    Public ReadOnly Property RegModeOptions As String()
        Get
            Dim s(2) As String
            s(0) = "Torque"
            s(1) = "Speed"
            s(2) = "Airflow"
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Shows EE.BrakingOption as "Yes" or "No".
    ''' </summary>
    Public Property BrakeEnabled As String
        Get
            If EE.BrakingOption = True Then Return "Yes" Else Return "No"
        End Get
        Set(value As String)
            ' Any text other than "Yes" turns braking off.
            If value = "Yes" Then EE.BrakingOption = True Else EE.BrakingOption = False
            RaisePropertyChanged("BrakeEnabled")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    Public ReadOnly Property BrakeEnabledOptions As String()
        Get
            Dim s(1) As String
            s(0) = "Yes"
            s(1) = "No"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The three visibility properties only hold what the owner assigns; nothing in this class
    ''' derives them from EE.
    ''' </summary>
    Public Property VisibilityDiscrete As Visibility
        Get
            Return _VisibilityDiscrete
        End Get
        Set(value As Visibility)
            _VisibilityDiscrete = value
            RaisePropertyChanged("VisibilityDiscrete")
        End Set
    End Property
    Public Property VisibilityPWM As Visibility
        Get
            Return _VisibilityPWM
        End Get
        Set(value As Visibility)
            _VisibilityPWM = value
            RaisePropertyChanged("VisibilityPWM")
        End Set
    End Property

    Public Property VisibilityMult As Visibility
        Get
            Return _VisibilityMult
        End Get
        Set(value As Visibility)
            _VisibilityMult = value
            RaisePropertyChanged("VisibilityMult")
        End Set
    End Property

#End Region 'general info
#Region "PWM table"
    ''' <summary>
    ''' Replaced wholesale only from outside; UpdatePWMDemandTable clears and refills whichever
    ''' instance is current.
    ''' </summary>
    Public Property OffCollection As ObservableCollection(Of PWMDemand)
        Get
            Return _OffCollection
        End Get
        Set(value As ObservableCollection(Of PWMDemand))
            _OffCollection = value
            RaisePropertyChanged("OffCollection")
        End Set
    End Property
    Public Property OnCollection As ObservableCollection(Of PWMDemand)
        Get
            Return _OnCollection
        End Get
        Set(value As ObservableCollection(Of PWMDemand))
            _OnCollection = value
            RaisePropertyChanged("OnCollection")
        End Set
    End Property
    ''' <summary>
    ''' Shows the turn-off threshold with at most two decimals and a direction sign: 20.392 gives
    ''' "&lt;20.39", or "&gt;20.39" when inverted.
    ''' </summary>
    Public ReadOnly Property OffDutyCycle As String
        Get
            If Me.InvertedSignal Then Return ">" & Me.MinDutyCycle.ToString("0.##") Else Return "<" & Me.MinDutyCycle.ToString("0.##")
        End Get
    End Property
    ''' <summary>
    ''' Scales the byte turn-off point to a percentage: 51 gives 51*100/255 = 20, or
    ''' (255-51)*100/255 = 80 when inverted.
    ''' </summary>
    Public Property MinDutyCycle As Double
        Get
            If Me.InvertedSignal Then Return ((255 - EE.PWMTurnOffPoint) * 100) / 255 Else Return (EE.PWMTurnOffPoint * 100) / 255
        End Get
        Set(value As Double)
            ' Zero and 100 pass this check; only input outside 0 to 100 is refused.
            If value < 0 OrElse value > 100 Then
                ' Returns before any write, so EE keeps its old turn-off point.
                MessageBox.Show("Min duty cycle must be between 0 and 100 percent.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                Exit Property
            End If
            ' Inverted input must lie above the on duty cycle, because the axis is mirrored.
            If Me.InvertedSignal Then
                ' The gap is 0.4% of the on duty cycle: with on at 50, a min of 50.2 or less is
                ' refused.
                If value <= Me.OnDutyCycle + (Me.OnDutyCycle * 0.004) Then
                    MessageBox.Show("Min duty cycle must be greater than on duty cycle by 0.4%.", "ECM Toolbox - Input Error")
                    Exit Property
                End If
                ' Reverses the inverted getter: 80 gives (100-80)*255/100 = 51.
                EE.PWMTurnOffPoint = ((100 - value) * 255) / 100
                ' If the line read at duty 100 falls below zero with the new point, the LV demand
                ' slot is zeroed and MinDemand is refreshed.
                If UserMemory.GetIntercetion(value, MinDemand, MaxDutyCycle, MaxDemand, 100) < 0 Then
                    EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.LV) = 0
                    RaisePropertyChanged("MinDemand")
                End If
            Else
                ' With on at 50, a min of 49.8 or more is refused.
                If value >= (Me.OnDutyCycle - (Me.OnDutyCycle * 0.004)) Then
                    MessageBox.Show("Min duty cycle must be less than on duty cycle by 0.4%.", "ECM Toolbox - Input Error")
                    Exit Property
                End If
                ' A negative result means the line through the new min point and the max point
                ' would fall below zero, so one of the demands has to move.
                If UserMemory.GetYAxisIntercept(value, MinDemand, MaxDutyCycle, MaxDemand) < 0 Then
                    ' dmd is the demand the line would need at the new min duty, and dutyAtMaxDmd
                    ' is the other value the dialog offers; the dialog shows both so the user can
                    ' pick one.
                    Dim dmd As Double = UserMemory.GetYIntercept(value, MaxDutyCycle, MaxDemand)
                    Dim dutyAtMaxDmd As Double = UserMemory.GetYIntercept(MaxDutyCycle, value, MinDemand)
                    'determine if ok to adjust demand point
                    Dim adjustMinDmd As Boolean = True
                    Dim adjustMaxDmd As Boolean = True
                    ' The min demand cannot be moved to within 0.4% of the max: with MaxDemand
                    ' 1000, any dmd above 996 is refused, and so is any negative dmd.
                    If dmd > (MaxDemand - (MaxDemand * 0.004)) Then
                        adjustMinDmd = False
                    End If
                    If dmd < 0 Then adjustMinDmd = False
                    ' The max-side choice is refused when it falls below MinDemand plus 0.4% of
                    ' itself, or when it is exactly zero.
                    If dutyAtMaxDmd < (MinDemand + (dutyAtMaxDmd * 0.004)) Then adjustMaxDmd = False
                    If dutyAtMaxDmd = 0 Then adjustMaxDmd = False
                    If (adjustMaxDmd Or adjustMinDmd) Then
                        ' The dialog gets both candidate values and a flag for each, so it can
                        ' disable a choice that would break the rules above.
                        Dim f As New frmDemandAdj
                        f.MinDemand = dmd
                        f.AllowMinDemand = adjustMinDmd
                        f.MaxDemand = dutyAtMaxDmd
                        f.AllowMaxDemand = adjustMaxDmd
                        ' The user's choice comes back through AdjustDemand, which feeds it to the
                        ' MinDemand or MaxDemand setter.
                        AddHandler f.OnSelection, AddressOf AdjustDemand
                        Dim tmp As Short = EE.PWMTurnOffPoint
                        ' The new turn-off point is written before the dialog opens, so the
                        ' setters that AdjustDemand calls work against the new duty cycle.
                        EE.PWMTurnOffPoint = (value * 255) / 100
                        Dim result As Boolean? = f.ShowDialog
                        ' On cancel the saved byte is restored and the setter returns before any
                        ' notification or table rebuild.
                        If result = False Then
                            'abort
                            'reset turn off point to original value before prompting user 
                            EE.PWMTurnOffPoint = tmp
                            Exit Property
                        End If
                    Else
                        ' When neither adjustment is allowed, the change is refused outright and
                        ' EE is left as it was.
                        MessageBox.Show("Min duty puts min and max demand values out of spec.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                        Exit Property
                    End If
                Else
                    ' The simple case: the line stays above zero, so only the turn-off point
                    ' changes.
                    EE.PWMTurnOffPoint = (value * 255) / 100
                End If
            End If
            ' MinDemand, MaxDemand and OnDemand are all read off the line through the turn-off
            ' point, so each is refreshed along with the table.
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
    ''' Handles the user's pick in the non-inverted dialog, sending the chosen value through the
    ''' matching property setter so it is checked and stored like any other edit.
    ''' </summary>
    Private Sub AdjustDemand(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)
        Dim f As frmDemandAdj = CType(sender, frmDemandAdj)
        Select Case e
            Case frmDemandAdj.AdjustType.MinDemand
                MinDemand = f.MinDemand
            Case frmDemandAdj.AdjustType.MaxDemand
                MaxDemand = f.MaxDemand
        End Select
    End Sub

    ''' <summary>
    ''' Same scaling as MinDutyCycle, applied to the turn-on point.
    ''' </summary>
    Public Property OnDutyCycle As Double
        Get
            If Me.InvertedSignal Then
                Return ((255 - EE.PWMTurnOnPoint) * 100) / 255
            Else
                Return (EE.PWMTurnOnPoint * 100) / 255
            End If
        End Get
        Set(value As Double)
            ' Unlike MinDutyCycle, this setter has no 0 to 100 range check; it checks only the gap
            ' to the min duty cycle.
            If Me.InvertedSignal Then
                ' With MinDutyCycle at 80, any on value above 79.68 is refused.
                If value > Me.MinDutyCycle - (Me.MinDutyCycle * 0.004) Then
                    MessageBox.Show("On duty cycle must be less than min duty cycle by 0.4%.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                Else
                    EE.PWMTurnOnPoint = ((100 - value) * 255) / 100
                End If
            Else
                ' With on at 50, a min duty of more than 49.8 causes the refusal.
                If Me.MinDutyCycle > value - (value * 0.004) Then
                    MessageBox.Show("Min duty cycle must be less than on duty cycle by 0.4%.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                Else
                    EE.PWMTurnOnPoint = (value * 255) / 100
                End If
            End If
            ' These run even after a refusal, so a bound control reads the unchanged value back.
            RaisePropertyChanged("OnDutyCycle")
            RaisePropertyChanged("OnDemand")
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    ''' <summary>
    ''' The far end of the duty axis: 100 normally and 0 when inverted, which is what mirrors the
    ''' demand line.
    ''' </summary>
    Public ReadOnly Property MaxDutyCycle As Double
        Get
            If Me.InvertedSignal Then
                Return 0
            Else
                Return 100
            End If
        End Get
    End Property
    ''' <summary>
    ''' The memory stores the demand at each end of the 0 to 100 duty axis; MinDemand is read off
    ''' the line between them at the current min duty cycle.
    ''' </summary>
    Public Property MinDemand As Double
        Get
            If Me.InvertedSignal Then
                ' Inverted: the LV slot is the demand at duty 100 and the max demand sits at duty
                ' 0.
                Return Me.GetIntersection(100, EE.ProperDemand(EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.LV)), Me.MaxDutyCycle, Me.MaxDemand, Me.MinDutyCycle)
            Else
                ' Not inverted: the HV slot is the demand at duty 0 and the max demand sits at
                ' duty 100.
                Return Me.GetIntersection(0, EE.ProperDemand(EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.HV)), Me.MaxDutyCycle, Me.MaxDemand, Me.MinDutyCycle)
            End If
        End Get
        Set(value As Double)
            ' Runs before validation, with the new value and the current MinDemand.
            EE.UpdateSpeedRange(value, MinDemand)
            ' Negative input is refused before either signal branch runs.
            If value < 0 Then
                MessageBox.Show("Min demand cannot be negative.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                Exit Property
            Else
                ' An inverted branch that stores nothing leaves through Exit Property; the others
                ' go on to the notifications and table refresh at the end of this setter.
                If Me.InvertedSignal Then
                    ' The demand the line would have at duty 100, which is what the LV slot stores
                    ' in inverted mode.
                    Dim y_int As Double = UserMemory.GetIntercetion(Me.MinDutyCycle, value, Me.MaxDutyCycle, Me.MaxDemand, 100)
                    ' With MaxDemand 1000, any value of 996 or more is refused.
                    If value >= (Me.MaxDemand - (Me.MaxDemand * 0.004)) Then
                        MessageBox.Show("Min demand must be less than max demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                        Exit Property
                    ElseIf y_int < 0 Then
                        ' The two candidate corrections that the dialog labels below call "Max.
                        ' Demand" and "Min. Duty Cycle".
                        Dim dtyCycle As Double = UserMemory.GetYAxisIntercept(Me.MaxDutyCycle, 0, Me.MinDutyCycle, value)
                        Dim dmdAtMaxDtyCycle As Double = UserMemory.GetXAxisIntercept(0, Me.MaxDemand, Me.MaxDutyCycle, 0, value)

                        Dim adjustMinDemand As Boolean = True
                        Dim adjustMaxDemand As Boolean = True
                        ' The max-demand choice is refused when it would not stay 0.4% above the
                        ' new min, or when it exceeds EE.DemandMax; the duty choice is refused
                        ' when it falls within 0.4% of the on duty cycle.
                        If value >= (dtyCycle - (dtyCycle * 0.004)) Then adjustMinDemand = False

                        If dtyCycle > EE.DemandMax Then adjustMinDemand = False
                        If dmdAtMaxDtyCycle < (Me.OnDutyCycle + (Me.OnDutyCycle * 0.004)) Then adjustMaxDemand = False
                        If (adjustMaxDemand Or adjustMinDemand) Then
                            Dim f As New frmDemandAdj
                            ' Relabels the dialog, so its MinDemand slot carries a max demand and
                            ' its MaxDemand slot carries a min duty cycle; AdjustDemandInv routes
                            ' them to match.
                            f.ChangedValue = "Min. Demand"
                            f.MinDemandText = "Max. Demand"
                            f.MaxDemandText = "Min. Duty Cycle"
                            f.MinDemand = dtyCycle
                            f.AllowMinDemand = adjustMinDemand
                            f.MaxDemand = dmdAtMaxDtyCycle
                            f.AllowMaxDemand = adjustMaxDemand
                            AddHandler f.OnSelection, AddressOf AdjustDemandInv
                            Dim result As Boolean? = f.ShowDialog
                            'aborted, so don't go on and reset back to origional data, do nothing.
                            If result = True Then
                                ' Computed after the dialog because the handler may already have
                                ' changed MaxDemand or MinDutyCycle, and the stored endpoint must
                                ' fit the adjusted line.
                                EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.LV) = EE.ProperDemandInByte(GetIntersection(Me.MinDutyCycle, value, Me.MaxDutyCycle, Me.MaxDemand, 100))
                            Else
                                Exit Property
                            End If
                        Else
                            MessageBox.Show("Min demand puts min duty and max demand values out of spec.", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                            Exit Property
                        End If
                    Else
                        ' The line stays above zero, so only the LV endpoint is rewritten.
                        EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.LV) = EE.ProperDemandInByte(GetIntersection(Me.MinDutyCycle, value, Me.MaxDutyCycle, Me.MaxDemand, 100))
                    End If
                Else
                    ' With MaxDemand 1000, a min demand of 996 or more is refused.
                    If value >= (Me.MaxDemand - (Me.MaxDemand * 0.004)) Then
                        MessageBox.Show("Min demand must be less than max demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                        Exit Property
                    Else
                        'if min demand out of bounds...change min dtycycle
                        Dim dtyCycle As Double = UserMemory.GetYAxisIntercept(Me.MinDutyCycle, value, Me.MaxDutyCycle, Me.MaxDemand)
                        ' A negative result means the new min point would send the line below zero
                        ' at duty 0, so the turn-off point is moved through the MinDutyCycle
                        ' setter before the demand is stored.
                        If dtyCycle < 0 Then
                            'put back into bounds
                            Me.MinDutyCycle = ECM_Objects.UserMemory.GetXAxisIntercept(0, 0, 100, Me.MaxDemand, value)
                        End If
                        'set demand to value obove
                        Dim tmp As Double = GetIntersection(Me.MinDutyCycle, value, Me.MaxDutyCycle, Me.MaxDemand, 0)
                        ' The stored HV slot is the demand extended back to duty 0, computed from
                        ' the min duty cycle after any move above.
                        EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.HV) = EE.ProperDemandInByte(tmp)
                    End If
                End If
            End If
            ' MinDutyCycle is refreshed too, because the non-inverted branch can move it.
            RaisePropertyChanged("MinDemand")
            RaisePropertyChanged("MinDutyCycle")
            RaisePropertyChanged("OnDemand")
            UpdatePWMDemandTable()
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    ''' <summary>
    ''' Routes the inverted dialog's relabeled slots: the MinDemand slot goes to MaxDemand and the
    ''' MaxDemand slot goes to MinDutyCycle.
    ''' </summary>
    Private Sub AdjustDemandInv(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)
        Dim f As frmDemandAdj = CType(sender, frmDemandAdj)
        Select Case e
            Case frmDemandAdj.AdjustType.MinDemand
                MaxDemand = f.MinDemand
            Case frmDemandAdj.AdjustType.MaxDemand
                MinDutyCycle = f.MaxDemand
        End Select
    End Sub
    ''' <summary>
    ''' Reads the line through the min and max points at the on duty cycle; it has no setter and
    ''' changes only when one of those inputs changes.
    ''' </summary>
    Public ReadOnly Property OnDemand As Double
        Get
            Return Me.GetIntersection(Me.MinDutyCycle, Me.MinDemand, Me.MaxDutyCycle, Me.MaxDemand, OnDutyCycle)
        End Get
    End Property
    ''' <summary>
    ''' Inverted mode keeps the max demand in the HV slot and normal mode keeps it in the LV slot;
    ''' the InvertedSignal setter swaps the slots to keep this true.
    ''' </summary>
    Public Property MaxDemand As Double
        Get
            If Me.InvertedSignal Then
                Return EE.ProperDemand(EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.HV))
            Else
                Return EE.ProperDemand(EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.LV))
            End If
        End Get
        Set(value As Double)
            ' Runs before any validation, with the new value and the current MaxDemand.
            EE.UpdateSpeedRange(value, MaxDemand)
            If Me.InvertedSignal Then
                ' Inverted mode stores the value directly, with no gap or zero-crossing check.
                EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.HV) = EE.ProperDemandInByte(value)
            Else
                ' The 0.4% is taken from the new value: for 1000, MinDemand must be 996 or less.
                If value < (Me.MinDemand + (value * 0.004)) Then
                    MessageBox.Show("Max demand must be greater than min demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
                    Exit Property
                Else
                    ' Checks whether the line from the min point to the new max would drop below
                    ' zero at duty 0; if so, the turn-off point is moved first.
                    Dim dtyCycle As Double = GetYAxisIntercept(Me.MinDutyCycle, Me.MinDemand, Me.MaxDutyCycle, value)
                    If dtyCycle < 0 Then
                        Me.MinDutyCycle = ECM_Objects.UserMemory.GetXAxisIntercept(0, 0, 100, value, Me.MinDemand)
                    End If
                    ' The LV slot holds the demand at duty 100, which in normal mode is the max
                    ' demand itself.
                    EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.LV) = EE.ProperDemandInByte(value)
                End If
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
    ''' Flipping the flag mirrors the whole PWM graph instead of moving any point.
    ''' </summary>
    Public Property InvertedSignal As Boolean
        Get
            Return _InvertedSignal
        End Get
        Set(value As Boolean)
            ' Assigning the current value does nothing, so the slots are never swapped twice.
            If value <> _InvertedSignal Then
                _InvertedSignal = value
                ' The slots are swapped so MaxDemand, which reads HV when inverted and LV
                ' otherwise, keeps its value, and the duty-0 endpoint becomes the duty-100
                ' endpoint of the mirrored line.
                Dim tmp As Short = EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.LV)
                EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.LV) = EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.HV)
                EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.HV) = tmp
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
            End If
        End Set
    End Property
#End Region 'PWM table
#Region "Load Info"
    ''' <summary>
    ''' Changing the control voltage changes EE.Taps and the list of allowed tap counts.
    ''' </summary>
    Public Property SignalVoltage As Integer
        Get
            Return EE.ProgramExpectedInputVoltage
        End Get
        Set(value As Integer)
            ' Written before NumTap is reloaded, because EE.Taps depends on it.
            EE.ProgramExpectedInputVoltage = value
            'update numtaps since based on supply voltage
            Me.NumTap = EE.Taps
            'update demand table...
            UpdateDiscreteDemandTable()
            RaisePropertyChanged("SignalVoltage")
            ' Raised so a bound list reloads the tap counts allowed for the new voltage.
            RaisePropertyChanged("NumTapChoices")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    ''' <summary>
    ''' No range check: a count that no branch of UpdateDiscreteDemandTable handles leaves the table
    ''' empty for that voltage.
    ''' </summary>
    Public Property NumTap As Integer
        Get
            Return _NumTap
        End Get
        Set(value As Integer)
            _NumTap = value
            UpdateDiscreteDemandTable()
            RaisePropertyChanged("NumTap")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    ''' <summary>
    ''' Not linked to EE: this is a separate value that nothing else in the class reads.
    ''' </summary>
    Public Property DemandUnits As Integer
        Get
            Return _DemandUnits
        End Get
        Set(value As Integer)
            _DemandUnits = value
            RaisePropertyChanged("DemandUnits")
        End Set
    End Property
    ''' <summary>
    ''' Sets one direction for the PWM input and for every tap entry; any value other than CW or CCW
    ''' changes nothing but still raises the notifications.
    ''' </summary>
    Public Property RotationDirection As Integer
        Get
            Return EE.PWMRotation
        End Get
        Set(value As Integer)
            Select Case value
                Case ECM_Objects.UserMemory.Rotation_Direction.CW
                    EE.PWMRotation = ECM_Objects.UserMemory.Rotation_Direction.CW
                    Dim i As Integer
                    ' Indexes 0 through 12, so thirteen per-tap entries are written.
                    For i = 0 To 12
                        EE.Rotation(i) = ECM_Objects.UserMemory.Rotation_Direction.CW
                    Next
                Case ECM_Objects.UserMemory.Rotation_Direction.CCW
                    EE.PWMRotation = ECM_Objects.UserMemory.Rotation_Direction.CCW
                    Dim i As Integer
                    For i = 0 To 12
                        EE.Rotation(i) = ECM_Objects.UserMemory.Rotation_Direction.CCW
                    Next
            End Select
            RaisePropertyChanged("RotationDirection")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    ''' <summary>
    ''' The enum is returned as its number, so 0 and 1 line up with the order of
    ''' SignalFrequencyChoices.
    ''' </summary>
    Public Property SignalFrequency As Integer
        Get
            Return Convert.ToInt16(EE.PWMFrequencyRange)
        End Get
        Set(value As Integer)
            ' Only 0 and 1 are mapped; other values leave the range unchanged.
            Select Case value
                Case 0
                    EE.PWMFrequencyRange = ECM_Objects.UserMemory.PWM_Frequency_Range.Low
                Case 1
                    EE.PWMFrequencyRange = ECM_Objects.UserMemory.PWM_Frequency_Range.High
            End Select
            RaisePropertyChanged("SignalFrequency")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    ''' <summary>
    ''' Display names only; the numeric SignalVoltage value is what selects the tap list and table
    ''' layout.
    ''' </summary>
    Public ReadOnly Property SignalVoltageChoices As String()
        Get
            Dim s(2) As String
            s(0) = "Line Voltage"
            s(1) = "24VAC"
            s(2) = "Both"
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Case 1 allows 1 to 5 taps and case 0 allows 0 to 3, the same counts the two tap-count
    ''' branches of UpdateDiscreteDemandTable handle; case 2 offers only 8.
    ''' </summary>
    Public ReadOnly Property NumTapChoices As Integer()
        Get
            Select Case Me.SignalVoltage
                Case 1
                    Dim s(4) As Integer
                    s(0) = 1
                    s(1) = 2
                    s(2) = 3
                    s(3) = 4
                    s(4) = 5
                    Return s
                Case 0
                    Dim s(3) As Integer
                    s(0) = 0
                    s(1) = 1
                    s(2) = 2
                    s(3) = 3
                    Return s
                Case 2
                    Dim s(0) As Integer
                    s(0) = 8
                    Return s
                Case Else
                    ' Any other voltage value throws, so an unknown stored value breaks the
                    ' binding rather than showing an empty list.
                    Throw New InvalidEnumArgumentException
            End Select
        End Get
    End Property
    Public ReadOnly Property RotationDirectionChoices As String()
        Get
            Dim s(1) As String
            s(0) = "CW"
            s(1) = "CCW"
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Index 0 is the Low range and index 1 the High range, to match the SignalFrequency setter.
    ''' </summary>
    Public ReadOnly Property SignalFrequencyChoices As String()
        Get
            Dim s(1) As String
            s(0) = "66.58 - 93.2 Hz"
            s(1) = "66.58 - 107.7 Hz"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' A fixed list of strings; no property in this class stores the chosen delay.
    ''' </summary>
    Public ReadOnly Property OffDelayChoices As String()
        Get
            Dim s(6) As String
            s(0) = "0"
            s(1) = "13"
            s(2) = "30"
            s(3) = "45"
            s(4) = "60"
            s(5) = "90"
            s(6) = "120"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Passes EE's stored value through unchanged, with no unit conversion.
    ''' </summary>
    Public Property HiLimitSpeed As Integer
        Get
            Return EE.MultHiLimitSpeed(False)
        End Get
        Set(value As Integer)
            EE.MultHiLimitSpeed(False) = value
            RaisePropertyChanged("HiLimitSpeed")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    ''' <summary>
    ''' The list comes from EE and changes with horsepower, which is why the Horsepower setter
    ''' raises this name.
    ''' </summary>
    Public ReadOnly Property HiLimitRateOptions As String()
        Get
            Return EE.HiLimRates
        End Get
    End Property

    ''' <summary>
    ''' Returns the position of the stored rate in HiLimRateSlopes: with slopes a, b, c and b
    ''' stored, it returns 1; -1 if the stored rate is not in the list.
    ''' </summary>
    Public Property HiLimitRate As Integer
        Get
            Dim i As Integer = 0
            For Each j As Integer In EE.HiLimRateSlopes
                If EE.MultHiLimitRate = j Then
                    Return i
                End If
                i += 1
            Next
            Return -1
        End Get
        Set(value As Integer)
            ' A negative index, which a list control sends when nothing is selected, is ignored.
            If value >= 0 Then
                EE.MultHiLimitRate = EE.HiLimRateSlopes(value)
                RaisePropertyChanged("HiLimitRate")
                RaiseEvent MemoryChanged(EE)
            End If
        End Set
    End Property
    ''' <summary>
    ''' An output mode not listed is shown as an empty string.
    ''' </summary>
    Public Property OutputState As String
        Get
            Select Case EE.OutputState
                Case ECM_Objects.UserMemory.Output_Mode.Off
                    Return "Off"
                Case ECM_Objects.UserMemory.Output_Mode.Blink
                    Return "Blink Mode"
                Case ECM_Objects.UserMemory.Output_Mode.RPM
                    Return "RPM Mode"
            End Select
            Return ""
        End Get
        Set(value As String)
            ' Unknown text leaves the mode unchanged but still raises the notifications.
            Select Case value
                Case "Off"
                    EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Off
                Case "Blink Mode"
                    EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Blink
                Case "RPM Mode"
                    EE.OutputState = ECM_Objects.UserMemory.Output_Mode.RPM
            End Select
            RaisePropertyChanged("OutputState")
            ' The blink-rate row is shown only in Blink mode, so it is refreshed with the mode.
            RaisePropertyChanged("BlinkRateVisibility")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    Public ReadOnly Property OutputStateOptions As String()
        Get
            Dim s(2) As String
            s(0) = "Off"
            s(1) = "Blink Mode"
            s(2) = "RPM Mode"
            Return s
        End Get
    End Property
    ''' <summary>
    ''' The three coefficients are also set together by OutputPreset.
    ''' </summary>
    Public Property FeedbackCoeffP As Short
        Get
            Return EE.FeedbackCoeffP
        End Get
        Set(value As Short)
            EE.FeedbackCoeffP = value
            RaisePropertyChanged("FeedbackCoeffP")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    Public Property FeedbackCoeffI As Short
        Get
            Return EE.FeedbackCoeffI
        End Get
        Set(value As Short)
            EE.FeedbackCoeffI = value
            RaisePropertyChanged("FeedbackCoeffI")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    Public Property FeedbackCoeffD As Short
        Get
            Return EE.FeedbackCoeffD
        End Get
        Set(value As Short)
            EE.FeedbackCoeffD = value
            RaisePropertyChanged("FeedbackCoeffD")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    ''' <summary>
    ''' Only the exact set 32, 32, 48 counts as normal; any other mix, custom values included, is
    ''' shown as the light-load preset.
    ''' </summary>
    Public Property OutputPreset As String
        Get
            If EE.FeedbackCoeffP = 32 And EE.FeedbackCoeffI = 32 And EE.FeedbackCoeffD = 48 Then
                Return "Normal loads, standard response"
            Else
                Return "Light loads, slow response"
            End If
        End Get
        Set(value As String)
            ' Assigns through the coefficient properties, so each value also raises its own
            ' notification and MemoryChanged before the preset ones.
            If value = "Normal loads, standard response" Then
                Me.FeedbackCoeffP = 32
                Me.FeedbackCoeffI = 32
                Me.FeedbackCoeffD = 48
            Else
                Me.FeedbackCoeffP = 16
                Me.FeedbackCoeffI = 64
                Me.FeedbackCoeffD = 0
            End If
            RaisePropertyChanged("OutputPreset")
            RaisePropertyChanged("FeedbackCoeffP")
            RaisePropertyChanged("FeedbackCoeffI")
            RaisePropertyChanged("FeedbackCoeffD")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    Public ReadOnly Property OutputPresetOptions As String()
        Get
            Dim s(1) As String
            s(0) = "Normal loads, standard response"
            s(1) = "Light loads, slow response"
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Collapsed, not Hidden, so the row takes no layout space outside Blink mode.
    ''' </summary>
    Public ReadOnly Property BlinkRateVisibility As Visibility
        Get
            If EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Blink Then Return Windows.Visibility.Visible Else Return Windows.Visibility.Collapsed
        End Get
    End Property
    ''' <summary>The tap chart's points: tap name (Item1) and demand (Item2) of each row.</summary>
    Public ReadOnly Property DemandChartData As List(Of Tuple(Of String, Double))
        Get
            ' Builds a new list on each read, so the chart refreshes only when DemandChartData is
            ' raised, which UpdateDiscreteDemandTable does.
            Return DiscreteDemandCollection.Select(Function(d) Tuple.Create(d.DisplayName, d.Demand)).ToList()
        End Get
    End Property
    ''' <summary>
    ''' The field is WithEvents, so a new collection assigned here gets the collection-changed
    ''' handler without an explicit AddHandler.
    ''' </summary>
    Public Property DiscreteDemandCollection As ObservableCollection(Of DiscreteDemand)
        Get
            Return _DiscreteDemandCollection
        End Get
        Set(value As ObservableCollection(Of DiscreteDemand))
            _DiscreteDemandCollection = value
            RaisePropertyChanged("DiscreteDemandCollection")
        End Set
    End Property

    ''' <summary>
    ''' Stored in English units; shown in the current demand units, rounded to two decimals.
    ''' </summary>
    Public Property MultAuxOutBlink As Double
        Get
            Return Math.Round(EE.ConvertDemand(CSng(EE.MultAuxOutBlink(False)), ECM_Objects.UserMemory.UnitsType.English, EE.DemandUnits), 2)
        End Get
        Set(value As Double)
            ' Converted back to English units before storing, the reverse of the getter.
            EE.MultAuxOutBlink(False) = EE.ConvertDemand(CSng(value), EE.DemandUnits, ECM_Objects.UserMemory.UnitsType.English)
            RaisePropertyChanged("MultAuxOutBlink")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    ''' <summary>
    ''' Hidden rather than Collapsed, so the airflow group keeps its layout space outside Flow mode.
    ''' </summary>
    Public ReadOnly Property AirflowGroupVisibility As System.Windows.Visibility
        Get
            If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Flow Then
                Return Windows.Visibility.Visible
            Else
                Return Windows.Visibility.Hidden
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stored in English units and converted only for Metric display; Percent and English show the
    ''' stored number.
    ''' </summary>
    Public Property MaxAirFlow As Integer
        Get
            If EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Metric Then
                Return CInt(EE.ConvertDemand(CSng(EE.AirflowDemandMax), ECM_Objects.UserMemory.UnitsType.English, ECM_Objects.UserMemory.UnitsType.Metric))
            Else
                Return CSng(EE.AirflowDemandMax)
            End If
        End Get
        Set(value As Integer)
            If EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Metric Then
                ' Metric input is converted back to English units before storing, as the getter
                ' expects.
                EE.AirflowDemandMax = CInt(EE.ConvertDemand(CSng(value), ECM_Objects.UserMemory.UnitsType.Metric, ECM_Objects.UserMemory.UnitsType.English))
            Else
                EE.AirflowDemandMax = CInt(value)
            End If
            RaisePropertyChanged("MaxAirFlow")
            RaisePropertyChanged("MultAuxOutBlink")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    ''' <summary>
    ''' A1 to A4 map to the airflow constants A to D in order.
    ''' </summary>
    Public Property A1Value As Double
        Get
            Return EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A)
        End Get
        Set(value As Double)
            EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A) = value
            RaisePropertyChanged("A1Value")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property A2Value As Double
        Get
            Return EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.B)
        End Get
        Set(value As Double)
            EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.B) = value
            RaisePropertyChanged("A2Value")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property A3Value As Double
        Get
            Return EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.C)
        End Get
        Set(value As Double)
            EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.C) = value
            RaisePropertyChanged("A3Value")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    Public Property A4Value As Double
        Get
            Return EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.D)
        End Get
        Set(value As Double)
            ' Unlike A1 to A3, the value is narrowed to Single before it is stored.
            EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.D) = CSng(value)
            RaisePropertyChanged("A4Value")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property

    ''' <summary>
    ''' Copies the four airflow constants and the maximum airflow to the application clipboard.
    ''' </summary>
    Public Sub Copy42fr()
        If App IsNot Nothing Then
            Dim Clipboard As ECM_Objects.Clip_Board = App.Clipboard
            Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.A) = EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A)
            Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.B) = EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.B)
            Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.C) = EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.C)
            Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.D) = EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.D)
            Clipboard.AirFlowDemandMax = EE.AirflowDemandMax
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when no application is set or the clipboard is empty.
    ''' </summary>
    Public Sub Paste42fr()
        If App IsNot Nothing Then
            Dim Clipboard As ECM_Objects.Clip_Board = App.Clipboard
            If Not Clipboard.IsEmpty Then
                EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.A) = Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.A)
                EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.B) = Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.B)
                EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.C) = Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.C)
                EE.DemandConstant_Airflow(ECM_Objects.UserMemory.ConstantLetter.D) = Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.D)
                EE.AirflowDemandMax = Clipboard.AirFlowDemandMax
                ' The clipboard is cleared after use, so one copy can be pasted only once.
                Clipboard.Clear()
                Clipboard = Nothing
                ' Re-reads the pasted values through the properties so each raises its
                ' notification and MemoryChanged.
                ReadConstantAirflowFromEE()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pushes EE's airflow values back through the public setters, refreshing the bound fields and
    ''' writing the same values back to EE.
    ''' </summary>
    Private Sub ReadConstantAirflowFromEE()
        Dim s4 As Single = CSng(EE.ConvertDemand(EE.DemandMax, UserMemory.UnitsType.English, EE.DemandUnits))
        ' The demand maximum is converted to the display units and formatted with no decimals
        ' before the MaxAirFlow setter converts it back for storage.
        MaxAirFlow = s4.ToString("F0")
        A1Value = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A)
        A2Value = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.B)
        A3Value = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.C)
        A4Value = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.D)
    End Sub
#End Region 'load info
#Region "Slew Tab"
    ''' <summary>
    ''' Sixteen rates whose positions 0 to 15 match Slew_RPM_p_Step0 to Step15 in the four slew
    ''' properties.
    ''' </summary>
    Public ReadOnly Property SlewChoices As Double()
        Get
            Dim d(15) As Double
            d(0) = 3.2
            d(1) = 11.1
            d(2) = 22.1
            d(3) = 30.3
            d(4) = 39I
            d(5) = 45.5
            d(6) = 51.2
            d(7) = 58.5
            d(8) = 68.3
            d(9) = 74.5
            d(10) = 81.9
            d(11) = 91I
            d(12) = 102.4
            d(13) = 117I
            d(14) = 136.5
            d(15) = 163.8
            Return d
        End Get
    End Property
    ''' <summary>
    ''' Changing the tap raises only Tap; a view must re-read OnSlew and OffSlew to see the new
    ''' tap's rates.
    ''' </summary>
    Public Property Tap As Integer
        Get
            Return _Tap
        End Get
        Set(value As Integer)
            _Tap = value
            RaisePropertyChanged("Tap")
        End Set
    End Property
    ''' <summary>
    ''' Reads the turn-on rate of the tap chosen by Tap; an enum value outside the sixteen steps
    ''' throws.
    ''' </summary>
    Public Property OnSlew As Double
        Get
            Select Case EE.SlewOn(Me.Tap)
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step0
                    Return 3.2
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step1
                    Return 11.1
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step2
                    Return 22.1
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step3
                    Return 30.3
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step4
                    Return 39I
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step5
                    Return 45.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step6
                    Return 51.2
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step7
                    Return 58.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step08
                    Return 68.3
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step9
                    Return 74.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step10
                    Return 81.9
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step11
                    Return 91I
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step12
                    Return 102.4
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step13
                    Return 117I
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step14
                    Return 136.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step15
                    Return 163.8
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
        End Get
        Set(value As Double)
            ' Select Case on a Double needs an exact match, so the value must come from
            ' SlewChoices; anything else, such as 3.25, throws.
            Select Case value
                Case 3.2
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step0
                Case 11.1
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step1
                Case 22.1
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step2
                Case 30.3
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step3
                Case 39I
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step4
                Case 45.5
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step5
                Case 51.2
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step6
                Case 58.5
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step7
                Case 68.3
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step08
                Case 74.5
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step9
                Case 81.9
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step10
                Case 91I
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step11
                Case 102.4
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step12
                Case 117I
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step13
                Case 136.5
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step14
                Case 163.8
                    EE.SlewOn(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step15
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
            RaisePropertyChanged("OnSlew")
        End Set
    End Property
    ''' <summary>
    ''' Same mapping as OnSlew, for the turn-off rate of the selected tap.
    ''' </summary>
    Public Property OffSlew As Double
        Get
            Select Case EE.SlewOff(Me.Tap)
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step0
                    Return 3.2
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step1
                    Return 11.1
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step2
                    Return 22.1
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step3
                    Return 30.3
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step4
                    Return 39I
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step5
                    Return 45.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step6
                    Return 51.2
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step7
                    Return 58.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step08
                    Return 68.3
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step9
                    Return 74.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step10
                    Return 81.9
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step11
                    Return 91I
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step12
                    Return 102.4
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step13
                    Return 117I
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step14
                    Return 136.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step15
                    Return 163.8
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
        End Get
        Set(value As Double)
            Select Case value
                Case 3.2
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step0
                Case 11.1
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step1
                Case 22.1
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step2
                Case 30.3
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step3
                Case 39I
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step4
                Case 45.5
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step5
                Case 51.2
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step6
                Case 58.5
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step7
                Case 68.3
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step08
                Case 74.5
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step9
                Case 81.9
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step10
                Case 91I
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step11
                Case 102.4
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step12
                Case 117I
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step13
                Case 136.5
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step14
                Case 163.8
                    EE.SlewOff(Me.Tap) = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step15
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
            RaisePropertyChanged("OffSlew")
        End Set
    End Property
    ''' <summary>
    ''' A single rate not tied to Tap, with the same sixteen-step mapping as the per-tap rates.
    ''' </summary>
    Public Property VspOnSlew As Double
        Get
            Select Case EE.VspSlewOn
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step0
                    Return 3.2
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step1
                    Return 11.1
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step2
                    Return 22.1
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step3
                    Return 30.3
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step4
                    Return 39I
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step5
                    Return 45.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step6
                    Return 51.2
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step7
                    Return 58.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step08
                    Return 68.3
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step9
                    Return 74.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step10
                    Return 81.9
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step11
                    Return 91I
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step12
                    Return 102.4
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step13
                    Return 117I
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step14
                    Return 136.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step15
                    Return 163.8
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
        End Get
        Set(value As Double)
            Select Case value
                Case 3.2
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step0
                Case 11.1
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step1
                Case 22.1
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step2
                Case 30.3
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step3
                Case 39I
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step4
                Case 45.5
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step5
                Case 51.2
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step6
                Case 58.5
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step7
                Case 68.3
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step08
                Case 74.5
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step9
                Case 81.9
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step10
                Case 91I
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step11
                Case 102.4
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step12
                Case 117I
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step13
                Case 136.5
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step14
                Case 163.8
                    EE.VspSlewOn = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step15
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
            RaisePropertyChanged("VspOnSlew")
        End Set
    End Property
    ''' <summary>
    ''' Turn-off counterpart of VspOnSlew, with the same mapping.
    ''' </summary>
    Public Property VspOffSlew As Double
        Get
            Select Case EE.VspSlewOff
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step0
                    Return 3.2
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step1
                    Return 11.1
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step2
                    Return 22.1
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step3
                    Return 30.3
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step4
                    Return 39I
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step5
                    Return 45.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step6
                    Return 51.2
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step7
                    Return 58.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step08
                    Return 68.3
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step9
                    Return 74.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step10
                    Return 81.9
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step11
                    Return 91I
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step12
                    Return 102.4
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step13
                    Return 117I
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step14
                    Return 136.5
                Case ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step15
                    Return 163.8
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
        End Get
        Set(value As Double)
            Select Case value
                Case 3.2
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step0
                Case 11.1
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step1
                Case 22.1
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step2
                Case 30.3
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step3
                Case 39I
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step4
                Case 45.5
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step5
                Case 51.2
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step6
                Case 58.5
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step7
                Case 68.3
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step08
                Case 74.5
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step9
                Case 81.9
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step10
                Case 91I
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step11
                Case 102.4
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step12
                Case 117I
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step13
                Case 136.5
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step14
                Case 163.8
                    EE.VspSlewOff = ECM_Objects.UserMemory.Slew_Rate.Slew_RPM_p_Step15
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
            RaisePropertyChanged("VspOffSlew")
        End Set
    End Property
#End Region ' slew tab
#End Region 'prop declarations

    'Private function will call shared method in EE (where the device specific computations occur).
    Private Function GetIntersection(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double) As Double
        Return UserMemory.GetIntercetion(x1, y1, x2, y2, x3)
    End Function
    Private Function GetYAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return UserMemory.GetYAxisIntercept(x1, y1, x2, y2)
    End Function
    ''' <summary>
    ''' Rebuilds the two segments from the current points; the on point is added to both lists so
    ''' the segments meet.
    ''' </summary>
    Private Sub UpdatePWMDemandTable()
        OffCollection.Clear()
        OnCollection.Clear()
        ' Each point is read from EE at this moment, so this must run after any change to a duty
        ' cycle, demand or the inversion flag.
        OffCollection.Add(New PWMDemand(Me.MinDutyCycle, Me.MinDemand))
        OffCollection.Add(New PWMDemand(Me.OnDutyCycle, Me.OnDemand))
        OnCollection.Add(New PWMDemand(Me.OnDutyCycle, Me.OnDemand))
        OnCollection.Add(New PWMDemand(Me.MaxDutyCycle, Me.MaxDemand))
    End Sub
    ''' <summary>
    ''' Rebuilds the tap rows for the current voltage and tap count, and zeroes the stored demand of
    ''' taps that fall outside the chosen count.
    ''' </summary>
    Private Sub UpdateDiscreteDemandTable()
        ' Clearing and each Add raise CollectionChanged, which attaches the item handler to the
        ' rows present at that moment.
        DiscreteDemandCollection.Clear()
        Select Case Me.SignalVoltage
            Case ECM_Objects.UserMemory.Ctl_Voltage_Level.VAC_24
                Select Case Me.NumTap
                    ' Zero taps: only the off row is shown and the demands at integer indexes 1
                    ' through 8 are zeroed.
                    Case 0
                        ' 0
                        DiscreteDemandCollection.Add(New DiscreteDemand("Off Speed", EE, ECM_Objects.UserMemory.Tap.LevelOtrHV))
                        Dim i As Integer
                        For i = 1 To 8
                            EE.Demand(i) = 0
                        Next
                    ' One tap: indexes 1 to 5 and 7 to 8 are zeroed and the Speed 1 row is shown.
                    Case 1
                        ' 1 RUN
                        DiscreteDemandCollection.Add(New DiscreteDemand("Off Speed", EE, ECM_Objects.UserMemory.Tap.LevelOtrHV))
                        Dim i As Integer
                        For i = 1 To 5
                            EE.Demand(i) = 0
                        Next
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 1", EE, ECM_Objects.UserMemory.Tap.Speed1))
                        Dim j As Integer
                        For j = 7 To 8
                            EE.Demand(j) = 0
                        Next
                    ' Two taps: indexes 1 to 5 and Speed3 are zeroed.
                    Case 2
                        ' 2 SPEED
                        DiscreteDemandCollection.Add(New DiscreteDemand("Off Speed", EE, ECM_Objects.UserMemory.Tap.LevelOtrHV))
                        Dim i As Integer
                        For i = 1 To 5
                            EE.Demand(i) = 0
                        Next
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 1", EE, ECM_Objects.UserMemory.Tap.Speed1))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 2", EE, ECM_Objects.UserMemory.Tap.Speed2))
                        EE.Demand(ECM_Objects.UserMemory.Tap.Speed3) = 0
                    ' Three taps: indexes 1 to 5 are zeroed before the three speed rows are shown.
                    Case 3
                        ' 3 SPEED
                        DiscreteDemandCollection.Add(New DiscreteDemand("Off Speed", EE, ECM_Objects.UserMemory.Tap.LevelOtrHV))
                        Dim i As Integer
                        For i = 1 To 5
                            EE.Demand(i) = 0
                        Next
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 1", EE, ECM_Objects.UserMemory.Tap.Speed1))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 2", EE, ECM_Objects.UserMemory.Tap.Speed2))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 3", EE, ECM_Objects.UserMemory.Tap.Speed3))
                End Select
            ' Line voltage zeroes the off demand and every speed tap above the chosen count, up to
            ' Speed6.
            Case ECM_Objects.UserMemory.Ctl_Voltage_Level.Line_Voltage
                Select Case Me.NumTap
                    Case 1
                        DiscreteDemandCollection.Add(New DiscreteDemand("Off Speed", EE, ECM_Objects.UserMemory.Tap.LevelOtrHV))
                        EE.Demand(ECM_Objects.UserMemory.Tap.LevelOtrHV) = 0
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 1", EE, ECM_Objects.UserMemory.Tap.Speed1))
                        Dim i As Integer
                        ' The loop runs over the Tap enum's numeric range, so it relies on Speed2
                        ' to Speed6 being consecutive values.
                        For i = ECM_Objects.UserMemory.Tap.Speed2 To ECM_Objects.UserMemory.Tap.Speed6
                            EE.Demand(i) = 0
                        Next
                    Case 2
                        DiscreteDemandCollection.Add(New DiscreteDemand("Off Speed", EE, ECM_Objects.UserMemory.Tap.LevelOtrHV))
                        EE.Demand(ECM_Objects.UserMemory.Tap.LevelOtrHV) = 0
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 1", EE, ECM_Objects.UserMemory.Tap.Speed1))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 2", EE, ECM_Objects.UserMemory.Tap.Speed2))
                        Dim i As Integer
                        For i = ECM_Objects.UserMemory.Tap.Speed3 To ECM_Objects.UserMemory.Tap.Speed6
                            EE.Demand(i) = 0
                        Next
                    Case 3
                        DiscreteDemandCollection.Add(New DiscreteDemand("Off Speed", EE, ECM_Objects.UserMemory.Tap.LevelOtrHV))
                        EE.Demand(ECM_Objects.UserMemory.Tap.LevelOtrHV) = 0
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 1", EE, ECM_Objects.UserMemory.Tap.Speed1))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 2", EE, ECM_Objects.UserMemory.Tap.Speed2))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 3", EE, ECM_Objects.UserMemory.Tap.Speed3))
                        Dim i As Integer
                        For i = ECM_Objects.UserMemory.Tap.Speed4 To ECM_Objects.UserMemory.Tap.Speed6
                            EE.Demand(i) = 0
                        Next
                    Case 4
                        DiscreteDemandCollection.Add(New DiscreteDemand("Off Speed", EE, ECM_Objects.UserMemory.Tap.LevelOtrHV))
                        EE.Demand(ECM_Objects.UserMemory.Tap.LevelOtrHV) = 0
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 1", EE, ECM_Objects.UserMemory.Tap.Speed1))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 2", EE, ECM_Objects.UserMemory.Tap.Speed2))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 3", EE, ECM_Objects.UserMemory.Tap.Speed3))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 4", EE, ECM_Objects.UserMemory.Tap.Speed4))
                        Dim i As Integer
                        For i = ECM_Objects.UserMemory.Tap.Speed5 To ECM_Objects.UserMemory.Tap.Speed6
                            EE.Demand(i) = 0
                        Next
                    Case 5
                        DiscreteDemandCollection.Add(New DiscreteDemand("Off Speed", EE, ECM_Objects.UserMemory.Tap.LevelOtrHV))
                        EE.Demand(ECM_Objects.UserMemory.Tap.LevelOtrHV) = 0
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 1", EE, ECM_Objects.UserMemory.Tap.Speed1))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 2", EE, ECM_Objects.UserMemory.Tap.Speed2))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 3", EE, ECM_Objects.UserMemory.Tap.Speed3))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 4", EE, ECM_Objects.UserMemory.Tap.Speed4))
                        DiscreteDemandCollection.Add(New DiscreteDemand("Speed 5", EE, ECM_Objects.UserMemory.Tap.Speed5))
                        EE.Demand(ECM_Objects.UserMemory.Tap.Speed6) = 0
                End Select
            ' Both voltages: all nine rows are shown whatever NumTap holds, and no demand is
            ' zeroed.
            Case ECM_Objects.UserMemory.Ctl_Voltage_Level.Both
                DiscreteDemandCollection.Add(New DiscreteDemand("Off Speed", EE, ECM_Objects.UserMemory.Tap.LevelOtrHV))
                DiscreteDemandCollection.Add(New DiscreteDemand("LV Speed 1", EE, ECM_Objects.UserMemory.Tap.LvSpeed1))
                DiscreteDemandCollection.Add(New DiscreteDemand("LV Speed 2", EE, ECM_Objects.UserMemory.Tap.LvSpeed2))
                DiscreteDemandCollection.Add(New DiscreteDemand("LV Speed 3", EE, ECM_Objects.UserMemory.Tap.LvSpeed3))
                DiscreteDemandCollection.Add(New DiscreteDemand("LV Speed 4", EE, ECM_Objects.UserMemory.Tap.LvSpeed4))
                DiscreteDemandCollection.Add(New DiscreteDemand("LV Speed 5", EE, ECM_Objects.UserMemory.Tap.LvSpeed5))
                DiscreteDemandCollection.Add(New DiscreteDemand("HV Speed 1", EE, ECM_Objects.UserMemory.Tap.HV_DL_Speed1))
                DiscreteDemandCollection.Add(New DiscreteDemand("HV Speed 2", EE, ECM_Objects.UserMemory.Tap.HV_DL_Speed2))
                DiscreteDemandCollection.Add(New DiscreteDemand("HV Speed 3", EE, ECM_Objects.UserMemory.Tap.HV_DL_Speed3))
            ' An unknown voltage throws after the collection has already been cleared.
            Case Else
                Throw New InvalidEnumArgumentException
        End Select
        ' Raised after the rebuild so the grid and the chart, which is derived from the rows,
        ' refresh together.
        RaisePropertyChanged("DiscreteDemandCollection")
        RaisePropertyChanged("DemandChartData")
    End Sub
    ''' <summary>
    ''' Used only by Copy42fr and Paste42fr.
    ''' </summary>
    Public Property App As ECM_Toolbox_Application.ECMApplication
        Get
            Return _App
        End Get
        Set(value As ECM_Toolbox_Application.ECMApplication)
            _App = value
            RaisePropertyChanged("App")
        End Set
    End Property

    ''' <summary>
    ''' Replacing the memory resets NumTap from it, which rebuilds the discrete table, then raises
    ''' MemoryChanged.
    ''' </summary>
    Public Property EE As ECM_Objects.UserMemory42fr
        Get
            Return _EE
        End Get
        Set(value As ECM_Objects.UserMemory42fr)
            ' Nothing is ignored, so the view model always keeps a memory object once constructed.
            If value Is Nothing Then Exit Property
            _EE = value
            ' Assigns through NumTap, so the tap table is rebuilt for the new memory.
            NumTap = _EE.Taps
            RaisePropertyChanged("EE")
            RaiseEvent MemoryChanged(EE)
        End Set
    End Property
    ''' <summary>
    ''' Stored without any change notification.
    ''' </summary>
    Public Property ZALVOLORUser As Boolean
        Get
            Return _ZALVOLORUser
        End Get
        Set(value As Boolean)
            _ZALVOLORUser = value
        End Set
    End Property
    Public Property MotorTypeLabel As String
        Get
            Return _MotorTypeLabel
        End Get
        Set(value As String)
            _MotorTypeLabel = value
            RaisePropertyChanged("MotorTypeLabel")
        End Set
    End Property
    Public ReadOnly Property MotorTypeImage As System.Windows.Media.Imaging.BitmapImage
        Get
            Return _MotorTypeImage
        End Get
    End Property
    ''' <summary>
    ''' Builds a new bitmap rather than changing the old one, because a BitmapImage's properties can
    ''' only be set between BeginInit and EndInit.
    ''' </summary>
    Public WriteOnly Property MotorTypeImageSource As String
        Set(value As String)
            ' The Uri(String) constructor needs an absolute URI; a relative path throws
            ' UriFormatException.
            Dim myUriSource As New Uri(value)
            _MotorTypeImage = New System.Windows.Media.Imaging.BitmapImage
            _MotorTypeImage.BeginInit()
            _MotorTypeImage.UriSource = myUriSource
            ' Decoded at 100 by 100 pixels.
            _MotorTypeImage.DecodePixelWidth = 100
            _MotorTypeImage.DecodePixelHeight = 100
            _MotorTypeImage.EndInit()
            RaisePropertyChanged("MotorTypeImage")
        End Set
    End Property
    ''' <summary>
    ''' Each change attaches OnDemandItemPropertyChanged to every row present at that moment, so an
    ''' edit to a row's demand reaches the view model.
    ''' </summary>
    Private Sub OnDemandCollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _DiscreteDemandCollection.CollectionChanged
        For Each item As DiscreteDemand In _DiscreteDemandCollection
            AddHandler item.PropertyChanged, AddressOf OnDemandItemPropertyChanged
        Next
    End Sub
    ''' <summary>
    ''' Runs after any property of a row changes, rebuilding both tables from EE and raising
    ''' MemoryChanged.
    ''' </summary>
    Private Sub OnDemandItemPropertyChanged()
        UpdateDiscreteDemandTable()
        UpdatePWMDemandTable()
        RaiseEvent MemoryChanged(EE)
    End Sub
    ''' <summary>
    ''' Raised after a change is written to the memory, with the memory itself as the argument.
    ''' </summary>
    Public Event MemoryChanged(ByVal EE As ECM_Objects.UserMemory)
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Builds new event args from the given name; callers must pass the exact property name for a
    ''' binding to refresh.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal name As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(name))
    End Sub
End Class
