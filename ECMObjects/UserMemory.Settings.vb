' Product settings of the user memory images: each property reads and writes its parameter in the image (see EEMap).

Partial Public Class UserMemory
    Inherits MemoryImage

    ''' <summary>
    ''' Plain Double properties pass their own name as the key. That string must match, spelled
    ''' exactly, an entry in EEMap.ParametersOf for this class or one of its bases; here the entry
    ''' is "AirflowDemandMax:L:1". Renaming the property alone leaves the image untouched, while
    ''' editing the string points the accessor at a different entry or at none.
    ''' </summary>
    Public Property AirflowDemandMax As Double
        Get
            Return GetNumber("AirflowDemandMax")
        End Get
        Set(value As Double)
            SetNumber("AirflowDemandMax", value)
        End Set
    End Property

    ''' <summary>
    ''' Boolean properties treat any stored value other than zero as True, and their setters write
    ''' only 1 or 0. So a stored 2 reads as True and becomes 1 once it is written back, and a stored
    ''' 0.5 also reads True.
    ''' </summary>
    Public Property BrakingOption As Boolean
        Get
            Return GetNumber("BrakingOption") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("BrakingOption", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' Constant_CFM_Mode, Constant_Speed_Mode and Constant_Torque_Mode are three separate
    ''' parameters, and no setter here clears the other two. Several of them can therefore be True
    ''' at once; the CR59ICE constructor sets only the speed flag and leaves the others as the base
    ''' construction left them.
    ''' </summary>
    Public Property Constant_CFM_Mode As Boolean
        Get
            Return GetNumber("Constant_CFM_Mode") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("Constant_CFM_Mode", If(value, 1, 0))
        End Set
    End Property

    Public Property Constant_Speed_Mode As Boolean
        Get
            Return GetNumber("Constant_Speed_Mode") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("Constant_Speed_Mode", If(value, 1, 0))
        End Set
    End Property

    Public Property Constant_Torque_Mode As Boolean
        Get
            Return GetNumber("Constant_Torque_Mode") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("Constant_Torque_Mode", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' Enum properties round the stored number with CInt, which rounds .5 to even, so 2.5 gives 2
    ''' and 3.5 gives 4. The result is cast to the enum without any check, so a number that no
    ''' member names still comes back as that bare value, and a number outside the Integer range
    ''' throws OverflowException.
    ''' </summary>
    Public Property ControlPowerSource As Global.ECM_Objects.UserMemory.Ctl_Voltage
        Get
            Return CType(CInt(GetNumber("ControlPowerSource")), Global.ECM_Objects.UserMemory.Ctl_Voltage)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Ctl_Voltage)
            ' The image receives the member's numeric value, not its name, so renumbering
            ' Ctl_Voltage changes the meaning of every image already written.
            SetNumber("ControlPowerSource", CInt(value))
        End Set
    End Property

    ''' <summary>
    ''' Text parameters are passed through GetText and SetText as they are; no trimming, length
    ''' check or case change happens at this level.
    ''' </summary>
    Public Property CustomerLetters As String
        Get
            Return GetText("CustomerLetters")
        End Get
        Set(value As String)
            SetText("CustomerLetters", value)
        End Set
    End Property

    ''' <summary>
    ''' Both indexes are optional and default to Nothing, and they reach GetNumber and SetNumber
    ''' unchanged, so any meaning of an omitted index is settled there. The map gives Demand 256
    ''' entries.
    ''' </summary>
    Public Property Demand(Optional p1 As Object = Nothing, Optional p2 As Object = Nothing) As Double
        Get
            Return GetNumber("Demand", p1, p2)
        End Get
        Set(value As Double)
            SetNumber("Demand", value, p1, p2)
        End Set
    End Property

    ''' <summary>
    ''' Indexed exactly like Demand, with the same 256 entries in the map, so code that walks one
    ''' table by a (p1, p2) pair can read the other with the same pair.
    ''' </summary>
    Public Property DemandConstant_Airflow(Optional p1 As Object = Nothing, Optional p2 As Object = Nothing) As Double
        Get
            Return GetNumber("DemandConstant_Airflow", p1, p2)
        End Get
        Set(value As Double)
            SetNumber("DemandConstant_Airflow", value, p1, p2)
        End Set
    End Property

    ''' <summary>
    ''' DemandMax, MaxDemand and AirflowDemandMax are three distinct keys in the map. Writing one of
    ''' them leaves the other two unchanged, and nothing here keeps them consistent with each other.
    ''' </summary>
    Public Property DemandMax As Double
        Get
            Return GetNumber("DemandMax")
        End Get
        Set(value As Double)
            SetNumber("DemandMax", value)
        End Set
    End Property

    ''' <summary>
    ''' The CR59ICE constructor sets this to UnitsType.Eng_Units, so an image of that class starts
    ''' out in that unit until something writes another value.
    ''' </summary>
    Public Property DemandUnits As Global.ECM_Objects.UserMemory.UnitsType
        Get
            Return CType(CInt(GetNumber("DemandUnits")), Global.ECM_Objects.UserMemory.UnitsType)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.UnitsType)
            SetNumber("DemandUnits", CInt(value))
        End Set
    End Property

    Public Property Discrete_Mode_Allowed As Boolean
        Get
            Return GetNumber("Discrete_Mode_Allowed") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("Discrete_Mode_Allowed", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' FeedbackCoeffD, FeedbackCoeffI and FeedbackCoeffP are independent parameters, stored and
    ''' returned exactly as given. No sign or range check is made here, so any Double reaches
    ''' SetNumber.
    ''' </summary>
    Public Property FeedbackCoeffD As Double
        Get
            Return GetNumber("FeedbackCoeffD")
        End Get
        Set(value As Double)
            SetNumber("FeedbackCoeffD", value)
        End Set
    End Property

    Public Property FeedbackCoeffI As Double
        Get
            Return GetNumber("FeedbackCoeffI")
        End Get
        Set(value As Double)
            SetNumber("FeedbackCoeffI", value)
        End Set
    End Property

    Public Property FeedbackCoeffP As Double
        Get
            Return GetNumber("FeedbackCoeffP")
        End Get
        Set(value As Double)
            SetNumber("FeedbackCoeffP", value)
        End Set
    End Property

    ''' <summary>
    ''' Like the other flags, this one reads True for any nonzero stored value and is written back
    ''' only as 1 or 0.
    ''' </summary>
    Public Property FieldAdjustableTaps As Boolean
        Get
            Return GetNumber("FieldAdjustableTaps") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("FieldAdjustableTaps", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' This is a parameter held inside the image. The firmware argument that the constructors
    ''' receive goes to MyBase.New, not through this setter, so setting one does not set the other.
    ''' </summary>
    Public Property Firmware As String
        Get
            Return GetText("Firmware")
        End Get
        Set(value As String)
            SetText("Firmware", value)
        End Set
    End Property

    ''' <summary>
    ''' The GUID is held as text. Reading pads it on the right with '0' to 32 characters and keeps
    ''' the first 32, so a stored "1a2b" parses as those four digits followed by 28 zeros. New Guid
    ''' throws FormatException if what remains is not 32 hex digits. Writing uses format "N", which
    ''' is 32 digits with no hyphens, so a GUID written here reads back whole.
    ''' </summary>
    Public Property GUID_ee As Guid
        Get
            Return New Guid(GetText("GUID_ee").PadRight(32, "0"c).Substring(0, 32))
        End Get
        Set(value As Guid)
            SetText("GUID_ee", value.ToString("N"))
        End Set
    End Property

    Public Property GUIDAutoUpdateAllowed As Boolean
        Get
            Return GetNumber("GUIDAutoUpdateAllowed") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("GUIDAutoUpdateAllowed", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' Horsepower uses UserMemory.HP and the key "Horsepower". SecondaryUserMemory has its own HP
    ''' enum and a separate "HorsePower" key in its own list, so the two never share a stored value.
    ''' </summary>
    Public Property Horsepower As Global.ECM_Objects.UserMemory.HP
        Get
            Return CType(CInt(GetNumber("Horsepower")), Global.ECM_Objects.UserMemory.HP)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.HP)
            SetNumber("Horsepower", CInt(value))
        End Set
    End Property

    Public Property LowSpeedLimitFlag As Boolean
        Get
            Return GetNumber("LowSpeedLimitFlag") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("LowSpeedLimitFlag", If(value, 1, 0))
        End Set
    End Property

    Public Property MaxDemand As Double
        Get
            Return GetNumber("MaxDemand")
        End Get
        Set(value As Double)
            SetNumber("MaxDemand", value)
        End Set
    End Property

    ''' <summary>
    ''' CInt rounds the stored number half to even and throws OverflowException outside the Integer
    ''' range. An Integer written here goes to SetNumber with no conversion in this code.
    ''' </summary>
    Public Property MaxOffDelay As Integer
        Get
            Return CInt(GetNumber("MaxOffDelay"))
        End Get
        Set(value As Integer)
            SetNumber("MaxOffDelay", value)
        End Set
    End Property

    ''' <summary>
    ''' MinDemand and MaxDemand are separate keys, and neither setter compares against the other, so
    ''' a minimum larger than the maximum is accepted here.
    ''' </summary>
    Public Property MinDemand As Double
        Get
            Return GetNumber("MinDemand")
        End Get
        Set(value As Double)
            SetNumber("MinDemand", value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as 1 or 0 like the other flags; a nonzero value read from the image, whatever it is,
    ''' counts as set.
    ''' </summary>
    Public Property MotorOffAtZeroDC As Boolean
        Get
            Return GetNumber("MotorOffAtZeroDC") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("MotorOffAtZeroDC", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' Cast from the rounded stored number with no check against the ProductTypes members, so an
    ''' unlisted code is returned as a bare enum value.
    ''' </summary>
    Public Property MotorProductType As Global.ECM_Objects.UserMemory.ProductTypes
        Get
            Return CType(CInt(GetNumber("MotorProductType")), Global.ECM_Objects.UserMemory.ProductTypes)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.ProductTypes)
            SetNumber("MotorProductType", CInt(value))
        End Set
    End Property

    Public Property MotorVoltage As Double
        Get
            Return GetNumber("MotorVoltage")
        End Get
        Set(value As Double)
            SetNumber("MotorVoltage", value)
        End Set
    End Property

    ''' <summary>
    ''' The index is optional and the map gives this parameter 16 entries. UserMemory_MPT_29 adds
    ''' MultiplierAuxOutBlink under a different key with a required index, and both keys then exist
    ''' on an MPT_29 image.
    ''' </summary>
    Public Property MultAuxOutBlink(Optional p1 As Object = Nothing) As Double
        Get
            Return GetNumber("MultAuxOutBlink", p1)
        End Get
        Set(value As Double)
            SetNumber("MultAuxOutBlink", value, p1)
        End Set
    End Property

    ''' <summary>
    ''' MultHiLimitRate is a single value, while MultHiLimitSpeed below is a 16-entry table; the two
    ''' are read and written independently.
    ''' </summary>
    Public Property MultHiLimitRate As Double
        Get
            Return GetNumber("MultHiLimitRate")
        End Get
        Set(value As Double)
            SetNumber("MultHiLimitRate", value)
        End Set
    End Property

    Public Property MultHiLimitSpeed(Optional p1 As Object = Nothing) As Double
        Get
            Return GetNumber("MultHiLimitSpeed", p1)
        End Get
        Set(value As Double)
            SetNumber("MultHiLimitSpeed", value, p1)
        End Set
    End Property

    ''' <summary>
    ''' Rounded with CInt like the other Integer properties, so a stored value outside the Integer
    ''' range throws on read.
    ''' </summary>
    Public Property NumPulses As Integer
        Get
            Return CInt(GetNumber("NumPulses"))
        End Get
        Set(value As Integer)
            SetNumber("NumPulses", value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike Demand, the index is required here, so every caller names the element. The map gives
    ''' OffDelay 32 entries but OnDelay only 16, so one index loop does not fit both.
    ''' </summary>
    Public Property OffDelay(p1 As Object) As Double
        Get
            Return GetNumber("OffDelay", p1)
        End Get
        Set(value As Double)
            SetNumber("OffDelay", value, p1)
        End Set
    End Property

    Public Property OffDutyCycle As Double
        Get
            Return GetNumber("OffDutyCycle")
        End Get
        Set(value As Double)
            SetNumber("OffDutyCycle", value)
        End Set
    End Property

    ''' <summary>
    ''' OnDelay has 16 entries in the map, against 32 for OffDelay.
    ''' </summary>
    Public Property OnDelay(p1 As Object) As Double
        Get
            Return GetNumber("OnDelay", p1)
        End Get
        Set(value As Double)
            SetNumber("OnDelay", value, p1)
        End Set
    End Property

    ''' <summary>
    ''' OnDemand is a single value, separate from the Demand table, and nothing here copies between
    ''' them.
    ''' </summary>
    Public Property OnDemand As Double
        Get
            Return GetNumber("OnDemand")
        End Get
        Set(value As Double)
            SetNumber("OnDemand", value)
        End Set
    End Property

    ''' <summary>
    ''' OpMode, OutputState and RegMode each round and cast their own stored number, and none of
    ''' their setters touches the other two.
    ''' </summary>
    Public Property OpMode As Global.ECM_Objects.UserMemory.OperatingMode
        Get
            Return CType(CInt(GetNumber("OpMode")), Global.ECM_Objects.UserMemory.OperatingMode)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.OperatingMode)
            SetNumber("OpMode", CInt(value))
        End Set
    End Property

    Public Property OutputState As Global.ECM_Objects.UserMemory.Output_Mode
        Get
            Return CType(CInt(GetNumber("OutputState")), Global.ECM_Objects.UserMemory.Output_Mode)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Output_Mode)
            SetNumber("OutputState", CInt(value))
        End Set
    End Property

    ''' <summary>
    ''' This enum-valued parameter is separate from the text parameter ProgramExpectedVoltage below,
    ''' and setting one does not update the other.
    ''' </summary>
    Public Property ProgramExpectedInputVoltage As Global.ECM_Objects.UserMemory.Ctl_Voltage_Level
        Get
            Return CType(CInt(GetNumber("ProgramExpectedInputVoltage")), Global.ECM_Objects.UserMemory.Ctl_Voltage_Level)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Ctl_Voltage_Level)
            SetNumber("ProgramExpectedInputVoltage", CInt(value))
        End Set
    End Property

    Public Property ProgramExpectedVoltage(Optional p1 As Object = Nothing, Optional p2 As Object = Nothing) As String
        Get
            ' The arguments the screens pass choose no element: a program has one expected voltage, read and printed as one.
            Return GetText("ProgramExpectedVoltage")
        End Get
        Set(value As String)
            ' The setter drops p1 and p2 as well, so a write through any index replaces the one
            ' value that every index reads.
            SetText("ProgramExpectedVoltage", value)
        End Set
    End Property

    ''' <summary>
    ''' Each of the *_Mode_Allowed flags is its own parameter; the CR59ICE constructor sets this one
    ''' and Discrete_Mode_Allowed, and leaves Serial_Input_Mode_Allowed as the base construction
    ''' left it.
    ''' </summary>
    Public Property PWM_Mode_Allowed As Boolean
        Get
            Return GetNumber("PWM_Mode_Allowed") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("PWM_Mode_Allowed", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' The index is required, and the map gives PWMDemand 39 entries.
    ''' </summary>
    Public Property PWMDemand(p1 As Object) As Double
        Get
            Return GetNumber("PWMDemand", p1)
        End Get
        Set(value As Double)
            SetNumber("PWMDemand", value, p1)
        End Set
    End Property

    Public Property PWMFrequencyRange As Global.ECM_Objects.UserMemory.PWM_Frequency_Range
        Get
            Return CType(CInt(GetNumber("PWMFrequencyRange")), Global.ECM_Objects.UserMemory.PWM_Frequency_Range)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.PWM_Frequency_Range)
            SetNumber("PWMFrequencyRange", CInt(value))
        End Set
    End Property

    ''' <summary>
    ''' PWMRotation uses the same Rotation_Direction enum as Rotation but is a single parameter of
    ''' its own, while Rotation is a 32-entry table.
    ''' </summary>
    Public Property PWMRotation As Global.ECM_Objects.UserMemory.Rotation_Direction
        Get
            Return CType(CInt(GetNumber("PWMRotation")), Global.ECM_Objects.UserMemory.Rotation_Direction)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Rotation_Direction)
            SetNumber("PWMRotation", CInt(value))
        End Set
    End Property

    ''' <summary>
    ''' PWMTurnOffPoint and PWMTurnOnPoint are separate from TurnOffPointAsPercent and
    ''' TurnOnPointAsPercent, and nothing here converts between the two pairs or keeps them in step.
    ''' </summary>
    Public Property PWMTurnOffPoint As Double
        Get
            Return GetNumber("PWMTurnOffPoint")
        End Get
        Set(value As Double)
            SetNumber("PWMTurnOffPoint", value)
        End Set
    End Property

    Public Property PWMTurnOnPoint As Double
        Get
            Return GetNumber("PWMTurnOnPoint")
        End Get
        Set(value As Double)
            SetNumber("PWMTurnOnPoint", value)
        End Set
    End Property

    ''' <summary>
    ''' The CR59ICE constructor sets this to RegulationMode.Speed after base construction.
    ''' </summary>
    Public Property RegMode As Global.ECM_Objects.UserMemory.RegulationMode
        Get
            Return CType(CInt(GetNumber("RegMode")), Global.ECM_Objects.UserMemory.RegulationMode)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.RegulationMode)
            SetNumber("RegMode", CInt(value))
        End Set
    End Property

    Public Property RescueMode As Boolean
        Get
            Return GetNumber("RescueMode") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("RescueMode", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' RescueModeSpeed is stored whether or not the RescueMode flag is set; nothing here ties the
    ''' two together.
    ''' </summary>
    Public Property RescueModeSpeed As Double
        Get
            Return GetNumber("RescueModeSpeed")
        End Get
        Set(value As Double)
            SetNumber("RescueModeSpeed", value)
        End Set
    End Property

    ''' <summary>
    ''' The index is optional and the map gives Rotation 32 entries; the whole process of rounding
    ''' and casting applies to each element.
    ''' </summary>
    Public Property Rotation(Optional p1 As Object = Nothing) As Global.ECM_Objects.UserMemory.Rotation_Direction
        Get
            Return CType(CInt(GetNumber("Rotation", p1)), Global.ECM_Objects.UserMemory.Rotation_Direction)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Rotation_Direction)
            SetNumber("Rotation", CInt(value), p1)
        End Set
    End Property

    Public Property Serial_Input_Mode_Allowed As Boolean
        Get
            Return GetNumber("Serial_Input_Mode_Allowed") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("Serial_Input_Mode_Allowed", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' Stored as the given text with no conversion at this level. SecondaryUserMemory has a
    ''' parameter of the same name in its own list, and the two are independent.
    ''' </summary>
    Public Property SerialNumberAsBase36 As String
        Get
            Return GetText("SerialNumberAsBase36")
        End Get
        Set(value As String)
            SetText("SerialNumberAsBase36", value)
        End Set
    End Property

    ''' <summary>
    ''' SlewOff, SlewOn and SlewRate all require an index and share the Slew_Rate enum. The map
    ''' gives them 32, 32 and 15 entries, so an index that is valid for the first two need not be
    ''' valid for SlewRate.
    ''' </summary>
    Public Property SlewOff(p1 As Object) As Global.ECM_Objects.UserMemory.Slew_Rate
        Get
            Return CType(CInt(GetNumber("SlewOff", p1)), Global.ECM_Objects.UserMemory.Slew_Rate)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Slew_Rate)
            SetNumber("SlewOff", CInt(value), p1)
        End Set
    End Property

    Public Property SlewOn(p1 As Object) As Global.ECM_Objects.UserMemory.Slew_Rate
        Get
            Return CType(CInt(GetNumber("SlewOn", p1)), Global.ECM_Objects.UserMemory.Slew_Rate)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Slew_Rate)
            SetNumber("SlewOn", CInt(value), p1)
        End Set
    End Property

    Public Property SlewRate(p1 As Object) As Global.ECM_Objects.UserMemory.Slew_Rate
        Get
            Return CType(CInt(GetNumber("SlewRate", p1)), Global.ECM_Objects.UserMemory.Slew_Rate)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Slew_Rate)
            SetNumber("SlewRate", CInt(value), p1)
        End Set
    End Property

    Public Property SpeedRange As Global.ECM_Objects.UserMemory.Speed_Range
        Get
            Return CType(CInt(GetNumber("SpeedRange")), Global.ECM_Objects.UserMemory.Speed_Range)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Speed_Range)
            SetNumber("SpeedRange", CInt(value))
        End Set
    End Property

    ''' <summary>
    ''' A tap is active up to the number of speeds, unused beyond it. The screens pass the number they show, which
    ''' becomes the image's (Taps); none or 0, as the analyzers pass it or a screen with none chosen, reads the image's.
    ''' </summary>
    Public ReadOnly Property TapActive(tap As Object, Optional numtaps As Object = 0) As Global.ECM_Objects.UserMemory.TapState
        Get
            ' CInt of Nothing is 0, so an omitted or Nothing count leaves Taps alone, and so does
            ' a negative one. A positive count is written to Taps before the comparison, so merely
            ' reading this property changes the image for every later reader of Taps.
            If CInt(numtaps) > 0 Then Taps = CInt(numtaps)
            ' For example, with Taps at 5, tap 3 reads Active and tap 6 reads Unused. A tap of 0
            ' or below reads Active whenever Taps is not negative, and a non-numeric tap makes
            ' CInt throw.
            Return If(CInt(tap) <= Taps, Global.ECM_Objects.UserMemory.TapState.Active, Global.ECM_Objects.UserMemory.TapState.Unused)
        End Get
    End Property

    ''' <summary>
    ''' Taps is the bound that TapActive compares against, and TapActive may overwrite it; it is
    ''' rounded with CInt on read.
    ''' </summary>
    Public Property Taps As Integer
        Get
            Return CInt(GetNumber("Taps"))
        End Get
        Set(value As Integer)
            SetNumber("Taps", value)
        End Set
    End Property

    ''' <summary>
    ''' Stored and returned as given; nothing here limits the value to 0 through 100.
    ''' </summary>
    Public Property TurnOffPointAsPercent As Double
        Get
            Return GetNumber("TurnOffPointAsPercent")
        End Get
        Set(value As Double)
            SetNumber("TurnOffPointAsPercent", value)
        End Set
    End Property

    Public Property TurnOnPointAsPercent As Double
        Get
            Return GetNumber("TurnOnPointAsPercent")
        End Get
        Set(value As Double)
            SetNumber("TurnOnPointAsPercent", value)
        End Set
    End Property

End Class

Partial Public Class UserMemory5P0
    Inherits UserMemory

    ''' <summary>
    ''' The firmware string goes straight to UserMemory's constructor. UserMemory5P0 does no setup
    ''' of its own, so its extra parameters keep whatever base construction leaves.
    ''' </summary>
    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    ''' <summary>
    ''' The parameterless form delegates with an empty firmware string, so both forms run the same
    ''' construction path.
    ''' </summary>
    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' Both indexes are required, and the map gives AdjFactor 256 entries.
    ''' </summary>
    Public Property AdjFactor(p1 As Object, p2 As Object) As Double
        Get
            Return GetNumber("AdjFactor", p1, p2)
        End Get
        Set(value As Double)
            SetNumber("AdjFactor", value, p1, p2)
        End Set
    End Property

    ''' <summary>
    ''' AirflowConstant_CCFM2 and OriginalAirflowConstant both have 29 entries in the map, so the
    ''' same index reaches matching elements in each. Nothing here copies one table into the other.
    ''' </summary>
    Public Property AirflowConstant_CCFM2(p1 As Object) As Double
        Get
            Return GetNumber("AirflowConstant_CCFM2", p1)
        End Get
        Set(value As Double)
            SetNumber("AirflowConstant_CCFM2", value, p1)
        End Set
    End Property

    Public Property AltKMultipliers As Boolean
        Get
            Return GetNumber("AltKMultipliers") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("AltKMultipliers", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' Each tap pair (Backup, Cool, HeatPump, Max and Min, each with a Tstat and a VSpd form) is
    ''' made of separate Double parameters. Nothing here checks that a tap lies between MinTstatTap
    ''' and MaxTstatTap.
    ''' </summary>
    Public Property BackupTstatTap As Double
        Get
            Return GetNumber("BackupTstatTap")
        End Get
        Set(value As Double)
            SetNumber("BackupTstatTap", value)
        End Set
    End Property

    Public Property BackupVSpdTap As Double
        Get
            Return GetNumber("BackupVSpdTap")
        End Get
        Set(value As Double)
            SetNumber("BackupVSpdTap", value)
        End Set
    End Property

    ''' <summary>
    ''' Held as a Double like the other numeric settings, so any comparison of versions is up to the
    ''' caller.
    ''' </summary>
    Public Property CCFM_Version As Double
        Get
            Return GetNumber("CCFM_Version")
        End Get
        Set(value As Double)
            SetNumber("CCFM_Version", value)
        End Set
    End Property

    Public Property CoolTstatTap As Double
        Get
            Return GetNumber("CoolTstatTap")
        End Get
        Set(value As Double)
            SetNumber("CoolTstatTap", value)
        End Set
    End Property

    Public Property CoolVSpdTap As Double
        Get
            Return GetNumber("CoolVSpdTap")
        End Get
        Set(value As Double)
            SetNumber("CoolVSpdTap", value)
        End Set
    End Property

    ''' <summary>
    ''' DemandFloor is a single value and is not compared here with MinDemand or with any Demand
    ''' entry.
    ''' </summary>
    Public Property DemandFloor As Double
        Get
            Return GetNumber("DemandFloor")
        End Get
        Set(value As Double)
            SetNumber("DemandFloor", value)
        End Set
    End Property

    ''' <summary>
    ''' Emulate2P3Airflow and ImportedFrom2P3 are independent flags, and setting one does not set
    ''' the other.
    ''' </summary>
    Public Property Emulate2P3Airflow As Boolean
        Get
            Return GetNumber("Emulate2P3Airflow") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("Emulate2P3Airflow", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' Rounded and cast like the other enum properties; an unlisted stored code comes back as a
    ''' bare Field_Select_Tap value.
    ''' </summary>
    Public Property FieldSelectTaps As Global.ECM_Objects.UserMemory.Field_Select_Tap
        Get
            Return CType(CInt(GetNumber("FieldSelectTaps")), Global.ECM_Objects.UserMemory.Field_Select_Tap)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Field_Select_Tap)
            SetNumber("FieldSelectTaps", CInt(value))
        End Set
    End Property

    Public Property ForcedEMMode As Boolean
        Get
            Return GetNumber("ForcedEMMode") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("ForcedEMMode", If(value, 1, 0))
        End Set
    End Property

    Public Property HeatPumpAuxiliaryHeat As Boolean
        Get
            Return GetNumber("HeatPumpAuxiliaryHeat") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("HeatPumpAuxiliaryHeat", If(value, 1, 0))
        End Set
    End Property

    Public Property HeatPumpTstatTap As Double
        Get
            Return GetNumber("HeatPumpTstatTap")
        End Get
        Set(value As Double)
            SetNumber("HeatPumpTstatTap", value)
        End Set
    End Property

    Public Property HeatPumpVSpdTap As Double
        Get
            Return GetNumber("HeatPumpVSpdTap")
        End Get
        Set(value As Double)
            SetNumber("HeatPumpVSpdTap", value)
        End Set
    End Property

    Public Property ImportedFrom2P3 As Boolean
        Get
            Return GetNumber("ImportedFrom2P3") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("ImportedFrom2P3", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' The key keeps the property's lower-case spelling "isInverted" and must match the map
    ''' exactly. UserMemorySyMAXi56's AnalogInverted is a different parameter.
    ''' </summary>
    Public Property isInverted As Boolean
        Get
            Return GetNumber("isInverted") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("isInverted", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' LineG and LineO use different enums, Line_Master_Mode and Function_Mode. LineO shares
    ''' Function_Mode with ProfileSelectFieldMode, but the two are separate parameters.
    ''' </summary>
    Public Property LineG As Global.ECM_Objects.UserMemory.Line_Master_Mode
        Get
            Return CType(CInt(GetNumber("LineG")), Global.ECM_Objects.UserMemory.Line_Master_Mode)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Line_Master_Mode)
            SetNumber("LineG", CInt(value))
        End Set
    End Property

    Public Property LineO As Global.ECM_Objects.UserMemory.Function_Mode
        Get
            Return CType(CInt(GetNumber("LineO")), Global.ECM_Objects.UserMemory.Function_Mode)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Function_Mode)
            SetNumber("LineO", CInt(value))
        End Set
    End Property

    Public Property MaxTstatTap As Double
        Get
            Return GetNumber("MaxTstatTap")
        End Get
        Set(value As Double)
            SetNumber("MaxTstatTap", value)
        End Set
    End Property

    Public Property MaxVSpdTap As Double
        Get
            Return GetNumber("MaxVSpdTap")
        End Get
        Set(value As Double)
            SetNumber("MaxVSpdTap", value)
        End Set
    End Property

    ''' <summary>
    ''' The index is required, and the map gives MinAirFlowValue 45 entries.
    ''' </summary>
    Public Property MinAirFlowValue(p1 As Object) As Double
        Get
            Return GetNumber("MinAirFlowValue", p1)
        End Get
        Set(value As Double)
            SetNumber("MinAirFlowValue", value, p1)
        End Set
    End Property

    Public Property MinTstatTap As Double
        Get
            Return GetNumber("MinTstatTap")
        End Get
        Set(value As Double)
            SetNumber("MinTstatTap", value)
        End Set
    End Property

    Public Property MinVSpdTap As Double
        Get
            Return GetNumber("MinVSpdTap")
        End Get
        Set(value As Double)
            SetNumber("MinVSpdTap", value)
        End Set
    End Property

    Public Property MultAuxOutLoSpeed As Double
        Get
            Return GetNumber("MultAuxOutLoSpeed")
        End Get
        Set(value As Double)
            SetNumber("MultAuxOutLoSpeed", value)
        End Set
    End Property

    ''' <summary>
    ''' Despite the Mult prefix this is a flag: it is stored as 1 or 0 and reads True when nonzero.
    ''' </summary>
    Public Property MultHiLimitOsc As Boolean
        Get
            Return GetNumber("MultHiLimitOsc") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("MultHiLimitOsc", If(value, 1, 0))
        End Set
    End Property

    ''' <summary>
    ''' Both indexes of MultK are optional, with 256 entries in the map. MultKZone below takes one
    ''' required index over 13 entries.
    ''' </summary>
    Public Property MultK(Optional p1 As Object = Nothing, Optional p2 As Object = Nothing) As Double
        Get
            Return GetNumber("MultK", p1, p2)
        End Get
        Set(value As Double)
            SetNumber("MultK", value, p1, p2)
        End Set
    End Property

    Public Property MultKZone(p1 As Object) As Double
        Get
            Return GetNumber("MultKZone", p1)
        End Get
        Set(value As Double)
            SetNumber("MultKZone", value, p1)
        End Set
    End Property

    Public Property OnDemandInterpolation As Boolean
        Get
            Return GetNumber("OnDemandInterpolation") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("OnDemandInterpolation", If(value, 1, 0))
        End Set
    End Property

    Public Property OriginalAirflowConstant(p1 As Object) As Double
        Get
            Return GetNumber("OriginalAirflowConstant", p1)
        End Get
        Set(value As Double)
            SetNumber("OriginalAirflowConstant", value, p1)
        End Set
    End Property

    ''' <summary>
    ''' CShort rounds the stored number half to even and throws OverflowException outside -32768 to
    ''' 32767, so a stored 40000 fails on read. ProfileDemand and ProfileTime both take a required
    ''' pair over 256 entries each.
    ''' </summary>
    Public Property ProfileDemand(p1 As Object, p2 As Object) As Short
        Get
            Return CShort(GetNumber("ProfileDemand", p1, p2))
        End Get
        Set(value As Short)
            SetNumber("ProfileDemand", value, p1, p2)
        End Set
    End Property

    ''' <summary>
    ''' The index is required, and the map gives this parameter 5 entries.
    ''' </summary>
    Public Property ProfileHeatPumpRunMode(p1 As Object) As Double
        Get
            Return GetNumber("ProfileHeatPumpRunMode", p1)
        End Get
        Set(value As Double)
            SetNumber("ProfileHeatPumpRunMode", value, p1)
        End Set
    End Property

    Public Property ProfileSelectFieldMode As Global.ECM_Objects.UserMemory.Function_Mode
        Get
            Return CType(CInt(GetNumber("ProfileSelectFieldMode")), Global.ECM_Objects.UserMemory.Function_Mode)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Function_Mode)
            SetNumber("ProfileSelectFieldMode", CInt(value))
        End Set
    End Property

    ''' <summary>
    ''' Rounded and range-checked by CShort in the same way as ProfileDemand, so the same (p1, p2)
    ''' pair reads the matching time and demand.
    ''' </summary>
    Public Property ProfileTime(p1 As Object, p2 As Object) As Short
        Get
            Return CShort(GetNumber("ProfileTime", p1, p2))
        End Get
        Set(value As Short)
            SetNumber("ProfileTime", value, p1, p2)
        End Set
    End Property

    ''' <summary>
    ''' The stored number is rounded and cast without any check against the Test_Mode members.
    ''' </summary>
    Public Property TestMode As Global.ECM_Objects.UserMemory.Test_Mode
        Get
            Return CType(CInt(GetNumber("TestMode")), Global.ECM_Objects.UserMemory.Test_Mode)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Test_Mode)
            SetNumber("TestMode", CInt(value))
        End Set
    End Property

    Public Property VSpdAlternateW As Global.ECM_Objects.UserMemory.Alternate_W_Mode
        Get
            Return CType(CInt(GetNumber("VSpdAlternateW")), Global.ECM_Objects.UserMemory.Alternate_W_Mode)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Alternate_W_Mode)
            SetNumber("VSpdAlternateW", CInt(value))
        End Set
    End Property

    ''' <summary>
    ''' VSpdInstantOff and VSpdSlewRateOn are separate flags, and nothing here stops both from being
    ''' set.
    ''' </summary>
    Public Property VSpdInstantOff As Boolean
        Get
            Return GetNumber("VSpdInstantOff") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("VSpdInstantOff", If(value, 1, 0))
        End Set
    End Property

    Public Property VSpdSlewRateOn As Boolean
        Get
            Return GetNumber("VSpdSlewRateOn") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("VSpdSlewRateOn", If(value, 1, 0))
        End Set
    End Property

End Class

Partial Public Class UserMemoryX13
    Inherits UserMemory

    ''' <summary>
    ''' UserMemoryX13 adds no parameters, and ParametersOf has no case for it. An X13 image, and an
    ''' Endura or X13_HV image, therefore gets only UserMemory's list, while EnduraPro adds
    ''' DemandMaxPWM.
    ''' </summary>
    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

Partial Public Class SecondaryUserMemory
    Inherits MemoryImage

    ''' <summary>
    ''' SecondaryUserMemory derives from MemoryImage directly, not from UserMemory, so none of
    ''' UserMemory's properties exist on it. Even counts and pass marks here are plain Doubles with
    ''' no conversion to Integer or Boolean.
    ''' </summary>
    Public Property BlakBoxType As Double
        Get
            Return GetNumber("BlakBoxType")
        End Get
        Set(value As Double)
            SetNumber("BlakBoxType", value)
        End Set
    End Property

    Public Property BurnedIn As Double
        Get
            Return GetNumber("BurnedIn")
        End Get
        Set(value As Double)
            SetNumber("BurnedIn", value)
        End Set
    End Property

    ''' <summary>
    ''' If(p1, LastDataPointSlot) uses p1 when it is not Nothing, and otherwise uses the
    ''' LastDataPointSlot read from the image at that moment. With LastDataPointSlot at 2,
    ''' BusVoltageLastDataPoint() reads element 2 while BusVoltageLastDataPoint(0) reads element 0.
    ''' A write with no index goes to the current slot, so LastDataPointSlot must be set before such
    ''' writes.
    ''' </summary>
    Public Property BusVoltageLastDataPoint(Optional p1 As Object = Nothing) As Double
        Get
            Return GetNumber("BusVoltageLastDataPoint", If(p1, LastDataPointSlot))
        End Get
        Set(value As Double)
            SetNumber("BusVoltageLastDataPoint", value, If(p1, LastDataPointSlot))
        End Set
    End Property

    ''' <summary>
    ''' BusVoltageMaxRecorded and its time are separate parameters; writing one does not update the
    ''' other, so callers keep the pair in step.
    ''' </summary>
    Public Property BusVoltageMaxRecorded As Double
        Get
            Return GetNumber("BusVoltageMaxRecorded")
        End Get
        Set(value As Double)
            SetNumber("BusVoltageMaxRecorded", value)
        End Set
    End Property

    Public Property BusVoltageMaxRecordedTime As Double
        Get
            Return GetNumber("BusVoltageMaxRecordedTime")
        End Get
        Set(value As Double)
            SetNumber("BusVoltageMaxRecordedTime", value)
        End Set
    End Property

    ''' <summary>
    ''' The date is held as text and returned as stored; nothing here parses it.
    ''' </summary>
    Public Property ControlManufacturedDate As String
        Get
            Return GetText("ControlManufacturedDate")
        End Get
        Set(value As String)
            SetText("ControlManufacturedDate", value)
        End Set
    End Property

    ''' <summary>
    ''' Slot selection works as for BusVoltageLastDataPoint; the map gives every *LastDataPoint
    ''' table 16 entries.
    ''' </summary>
    Public Property DemandLastDataPoint(Optional p1 As Object = Nothing) As Double
        Get
            Return GetNumber("DemandLastDataPoint", If(p1, LastDataPointSlot))
        End Get
        Set(value As Double)
            SetNumber("DemandLastDataPoint", value, If(p1, LastDataPointSlot))
        End Set
    End Property

    ''' <summary>
    ''' The four ECMToolboxVersion parts are separate Doubles, and nothing here joins them into one
    ''' version value.
    ''' </summary>
    Public Property ECMToolboxVersionBuild As Double
        Get
            Return GetNumber("ECMToolboxVersionBuild")
        End Get
        Set(value As Double)
            SetNumber("ECMToolboxVersionBuild", value)
        End Set
    End Property

    Public Property ECMToolboxVersionMajor As Double
        Get
            Return GetNumber("ECMToolboxVersionMajor")
        End Get
        Set(value As Double)
            SetNumber("ECMToolboxVersionMajor", value)
        End Set
    End Property

    Public Property ECMToolboxVersionMinor As Double
        Get
            Return GetNumber("ECMToolboxVersionMinor")
        End Get
        Set(value As Double)
            SetNumber("ECMToolboxVersionMinor", value)
        End Set
    End Property

    Public Property ECMToolboxVersionRevision As Double
        Get
            Return GetNumber("ECMToolboxVersionRevision")
        End Get
        Set(value As Double)
            SetNumber("ECMToolboxVersionRevision", value)
        End Set
    End Property

    ''' <summary>
    ''' This key sits in SecondaryUserMemory's list and is separate from the Firmware parameter of
    ''' UserMemory.
    ''' </summary>
    Public Property Firmware As String
        Get
            Return GetText("Firmware")
        End Get
        Set(value As String)
            SetText("Firmware", value)
        End Set
    End Property

    ''' <summary>
    ''' A text table with a required index and 16 entries in the map.
    ''' </summary>
    Public Property Group(p1 As Object) As String
        Get
            Return GetText("Group", p1)
        End Get
        Set(value As String)
            SetText("Group", value, p1)
        End Set
    End Property

    ''' <summary>
    ''' Uses SecondaryUserMemory.HP and the key "HorsePower", capital P, which are distinct from
    ''' UserMemory.Horsepower.
    ''' </summary>
    Public Property HorsePower As Global.ECM_Objects.SecondaryUserMemory.HP
        Get
            Return CType(CInt(GetNumber("HorsePower")), Global.ECM_Objects.SecondaryUserMemory.HP)
        End Get
        Set(value As Global.ECM_Objects.SecondaryUserMemory.HP)
            SetNumber("HorsePower", CInt(value))
        End Set
    End Property

    ''' <summary>
    ''' Every *LastDataPoint property called without an index reads this afresh, so changing it
    ''' redirects all of them at once. Its value serves directly as the element index into those
    ''' 16-entry tables, and a stored value outside the Integer range makes CInt throw.
    ''' </summary>
    Public Property LastDataPointSlot As Integer
        Get
            Return CInt(GetNumber("LastDataPointSlot"))
        End Get
        Set(value As Integer)
            SetNumber("LastDataPointSlot", value)
        End Set
    End Property

    Public Property LastProgrammedBy As String
        Get
            Return GetText("LastProgrammedBy")
        End Get
        Set(value As String)
            SetText("LastProgrammedBy", value)
        End Set
    End Property

    Public Property ModuleTripLastRecordedTime As Double
        Get
            Return GetNumber("ModuleTripLastRecordedTime")
        End Get
        Set(value As Double)
            SetNumber("ModuleTripLastRecordedTime", value)
        End Set
    End Property

    Public Property OpenPhaseDetectCount As Double
        Get
            Return GetNumber("OpenPhaseDetectCount")
        End Get
        Set(value As Double)
            SetNumber("OpenPhaseDetectCount", value)
        End Set
    End Property

    ''' <summary>
    ''' The Passed* and BurnedIn values are Doubles, returned as stored; unlike UserMemory's flags,
    ''' no conversion to Boolean is made here.
    ''' </summary>
    Public Property PassedBurnIn As Double
        Get
            Return GetNumber("PassedBurnIn")
        End Get
        Set(value As Double)
            SetNumber("PassedBurnIn", value)
        End Set
    End Property

    Public Property PassedControlTestHipot As Double
        Get
            Return GetNumber("PassedControlTestHipot")
        End Get
        Set(value As Double)
            SetNumber("PassedControlTestHipot", value)
        End Set
    End Property

    Public Property PassedControlTestInitialRead As Double
        Get
            Return GetNumber("PassedControlTestInitialRead")
        End Get
        Set(value As Double)
            SetNumber("PassedControlTestInitialRead", value)
        End Set
    End Property

    Public Property PassedCustomerInitialRead As Double
        Get
            Return GetNumber("PassedCustomerInitialRead")
        End Get
        Set(value As Double)
            SetNumber("PassedCustomerInitialRead", value)
        End Set
    End Property

    Public Property PassedMotorTestAfterBurnIn As Double
        Get
            Return GetNumber("PassedMotorTestAfterBurnIn")
        End Get
        Set(value As Double)
            SetNumber("PassedMotorTestAfterBurnIn", value)
        End Set
    End Property

    Public Property PassedMotorTestHipot As Double
        Get
            Return GetNumber("PassedMotorTestHipot")
        End Get
        Set(value As Double)
            SetNumber("PassedMotorTestHipot", value)
        End Set
    End Property

    Public Property PassedMotorTestInitialRead As Double
        Get
            Return GetNumber("PassedMotorTestInitialRead")
        End Get
        Set(value As Double)
            SetNumber("PassedMotorTestInitialRead", value)
        End Set
    End Property

    Public Property PassMarks As Double
        Get
            Return GetNumber("PassMarks")
        End Get
        Set(value As Double)
            SetNumber("PassMarks", value)
        End Set
    End Property

    ''' <summary>
    ''' Event and attempt counts are Doubles set to whatever the caller writes; nothing here
    ''' increments them.
    ''' </summary>
    Public Property ReverseStartAttemptCount As Double
        Get
            Return GetNumber("ReverseStartAttemptCount")
        End Get
        Set(value As Double)
            SetNumber("ReverseStartAttemptCount", value)
        End Set
    End Property

    Public Property SerialNumberAsBase36 As String
        Get
            Return GetText("SerialNumberAsBase36")
        End Get
        Set(value As String)
            SetText("SerialNumberAsBase36", value)
        End Set
    End Property

    ''' <summary>
    ''' Slot selection works as for BusVoltageLastDataPoint, defaulting to the current
    ''' LastDataPointSlot.
    ''' </summary>
    Public Property ShaftWattsLastDataPoint(Optional p1 As Object = Nothing) As Double
        Get
            Return GetNumber("ShaftWattsLastDataPoint", If(p1, LastDataPointSlot))
        End Get
        Set(value As Double)
            SetNumber("ShaftWattsLastDataPoint", value, If(p1, LastDataPointSlot))
        End Set
    End Property

    ''' <summary>
    ''' Slot0 to Slot3 timestamps are four single parameters, separate from the 16-entry
    ''' TimestampLastDataPoint table; nothing here links the two.
    ''' </summary>
    Public Property Slot0DataPointTimestamp As Double
        Get
            Return GetNumber("Slot0DataPointTimestamp")
        End Get
        Set(value As Double)
            SetNumber("Slot0DataPointTimestamp", value)
        End Set
    End Property

    Public Property Slot1DataPointTimestamp As Double
        Get
            Return GetNumber("Slot1DataPointTimestamp")
        End Get
        Set(value As Double)
            SetNumber("Slot1DataPointTimestamp", value)
        End Set
    End Property

    Public Property Slot2DataPointTimestamp As Double
        Get
            Return GetNumber("Slot2DataPointTimestamp")
        End Get
        Set(value As Double)
            SetNumber("Slot2DataPointTimestamp", value)
        End Set
    End Property

    Public Property Slot3DataPointTimestamp As Double
        Get
            Return GetNumber("Slot3DataPointTimestamp")
        End Get
        Set(value As Double)
            SetNumber("Slot3DataPointTimestamp", value)
        End Set
    End Property

    ''' <summary>
    ''' Speed and temperature tables default to the same current slot, so, as long as
    ''' LastDataPointSlot stays unchanged, reading both with no index gives values from one slot.
    ''' </summary>
    Public Property SpeedLastDataPoint(Optional p1 As Object = Nothing) As Double
        Get
            Return GetNumber("SpeedLastDataPoint", If(p1, LastDataPointSlot))
        End Get
        Set(value As Double)
            SetNumber("SpeedLastDataPoint", value, If(p1, LastDataPointSlot))
        End Set
    End Property

    Public Property TemperatureLastDataPoint(Optional p1 As Object = Nothing) As Double
        Get
            Return GetNumber("TemperatureLastDataPoint", If(p1, LastDataPointSlot))
        End Get
        Set(value As Double)
            SetNumber("TemperatureLastDataPoint", value, If(p1, LastDataPointSlot))
        End Set
    End Property

    ''' <summary>
    ''' The recorded temperature maximum, minimum and their times are four independent parameters
    ''' with no ordering checks.
    ''' </summary>
    Public Property TemperatureMaxRecorded As Double
        Get
            Return GetNumber("TemperatureMaxRecorded")
        End Get
        Set(value As Double)
            SetNumber("TemperatureMaxRecorded", value)
        End Set
    End Property

    Public Property TemperatureMaxRecordedTime As Double
        Get
            Return GetNumber("TemperatureMaxRecordedTime")
        End Get
        Set(value As Double)
            SetNumber("TemperatureMaxRecordedTime", value)
        End Set
    End Property

    Public Property TemperatureMinRecorded As Double
        Get
            Return GetNumber("TemperatureMinRecorded")
        End Get
        Set(value As Double)
            SetNumber("TemperatureMinRecorded", value)
        End Set
    End Property

    Public Property TemperatureMinRecordedTime As Double
        Get
            Return GetNumber("TemperatureMinRecordedTime")
        End Get
        Set(value As Double)
            SetNumber("TemperatureMinRecordedTime", value)
        End Set
    End Property

    ''' <summary>
    ''' High and Low are separate parameters, and nothing here joins them into one offset.
    ''' </summary>
    Public Property TestByteStartingOffsetHigh As Double
        Get
            Return GetNumber("TestByteStartingOffsetHigh")
        End Get
        Set(value As Double)
            SetNumber("TestByteStartingOffsetHigh", value)
        End Set
    End Property

    Public Property TestByteStartingOffsetLow As Double
        Get
            Return GetNumber("TestByteStartingOffsetLow")
        End Get
        Set(value As Double)
            SetNumber("TestByteStartingOffsetLow", value)
        End Set
    End Property

    Public Property TestCellNumberControl As Double
        Get
            Return GetNumber("TestCellNumberControl")
        End Get
        Set(value As Double)
            SetNumber("TestCellNumberControl", value)
        End Set
    End Property

    Public Property TestCellNumberICT As Double
        Get
            Return GetNumber("TestCellNumberICT")
        End Get
        Set(value As Double)
            SetNumber("TestCellNumberICT", value)
        End Set
    End Property

    Public Property TestCellNumberMotor As Double
        Get
            Return GetNumber("TestCellNumberMotor")
        End Get
        Set(value As Double)
            SetNumber("TestCellNumberMotor", value)
        End Set
    End Property

    Public Property TestCountControl As Double
        Get
            Return GetNumber("TestCountControl")
        End Get
        Set(value As Double)
            SetNumber("TestCountControl", value)
        End Set
    End Property

    Public Property TestCountMotor As Double
        Get
            Return GetNumber("TestCountMotor")
        End Get
        Set(value As Double)
            SetNumber("TestCountMotor", value)
        End Set
    End Property

    Public Property ThermalShockCount As Double
        Get
            Return GetNumber("ThermalShockCount")
        End Get
        Set(value As Double)
            SetNumber("ThermalShockCount", value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to the current slot like the other *LastDataPoint tables.
    ''' </summary>
    Public Property TimestampLastDataPoint(Optional p1 As Object = Nothing) As Double
        Get
            Return GetNumber("TimestampLastDataPoint", If(p1, LastDataPointSlot))
        End Get
        Set(value As Double)
            SetNumber("TimestampLastDataPoint", value, If(p1, LastDataPointSlot))
        End Set
    End Property

    Public Property TotalBadSerialPackets As Double
        Get
            Return GetNumber("TotalBadSerialPackets")
        End Get
        Set(value As Double)
            SetNumber("TotalBadSerialPackets", value)
        End Set
    End Property

    Public Property TotalGoodStarts As Double
        Get
            Return GetNumber("TotalGoodStarts")
        End Get
        Set(value As Double)
            SetNumber("TotalGoodStarts", value)
        End Set
    End Property

    Public Property TotalModuleTripEvents As Double
        Get
            Return GetNumber("TotalModuleTripEvents")
        End Get
        Set(value As Double)
            SetNumber("TotalModuleTripEvents", value)
        End Set
    End Property

    Public Property TotalOscillatorStopEvents As Double
        Get
            Return GetNumber("TotalOscillatorStopEvents")
        End Get
        Set(value As Double)
            SetNumber("TotalOscillatorStopEvents", value)
        End Set
    End Property

    ''' <summary>
    ''' The index is required, and the map gives this parameter 16 entries.
    ''' </summary>
    Public Property TotalOutOfPositionEvents(p1 As Object) As Double
        Get
            Return GetNumber("TotalOutOfPositionEvents", p1)
        End Get
        Set(value As Double)
            SetNumber("TotalOutOfPositionEvents", value, p1)
        End Set
    End Property

    ''' <summary>
    ''' TotalRunTime and TotalRunTimeInSeconds are separate keys, and neither is derived from the
    ''' other here; the same holds for each *InSeconds pair below.
    ''' </summary>
    Public Property TotalRunTime As Double
        Get
            Return GetNumber("TotalRunTime")
        End Get
        Set(value As Double)
            SetNumber("TotalRunTime", value)
        End Set
    End Property

    Public Property TotalRunTimeInSeconds As Double
        Get
            Return GetNumber("TotalRunTimeInSeconds")
        End Get
        Set(value As Double)
            SetNumber("TotalRunTimeInSeconds", value)
        End Set
    End Property

    Public Property TotalStallEvents As Double
        Get
            Return GetNumber("TotalStallEvents")
        End Get
        Set(value As Double)
            SetNumber("TotalStallEvents", value)
        End Set
    End Property

    Public Property TotalTimeInCutbackInputPower As Double
        Get
            Return GetNumber("TotalTimeInCutbackInputPower")
        End Get
        Set(value As Double)
            SetNumber("TotalTimeInCutbackInputPower", value)
        End Set
    End Property

    Public Property TotalTimeInCutbackRegion As Double
        Get
            Return GetNumber("TotalTimeInCutbackRegion")
        End Get
        Set(value As Double)
            SetNumber("TotalTimeInCutbackRegion", value)
        End Set
    End Property

    Public Property TotalTimeInCutbackRegionInSeconds As Double
        Get
            Return GetNumber("TotalTimeInCutbackRegionInSeconds")
        End Get
        Set(value As Double)
            SetNumber("TotalTimeInCutbackRegionInSeconds", value)
        End Set
    End Property

    Public Property TotalTimeInCutbackTemperature As Double
        Get
            Return GetNumber("TotalTimeInCutbackTemperature")
        End Get
        Set(value As Double)
            SetNumber("TotalTimeInCutbackTemperature", value)
        End Set
    End Property

    Public Property TotalTimeInCutbackTemperatureInSeconds As Double
        Get
            Return GetNumber("TotalTimeInCutbackTemperatureInSeconds")
        End Get
        Set(value As Double)
            SetNumber("TotalTimeInCutbackTemperatureInSeconds", value)
        End Set
    End Property

    Public Property TotalTimeOver100PctPower As Double
        Get
            Return GetNumber("TotalTimeOver100PctPower")
        End Get
        Set(value As Double)
            SetNumber("TotalTimeOver100PctPower", value)
        End Set
    End Property

    Public Property TotalTimeOver60PctPower As Double
        Get
            Return GetNumber("TotalTimeOver60PctPower")
        End Get
        Set(value As Double)
            SetNumber("TotalTimeOver60PctPower", value)
        End Set
    End Property

    Public Property TotalTimeOver80PctPower As Double
        Get
            Return GetNumber("TotalTimeOver80PctPower")
        End Get
        Set(value As Double)
            SetNumber("TotalTimeOver80PctPower", value)
        End Set
    End Property

    Public Property TotalTimeOver80PctPowerInSeconds As Double
        Get
            Return GetNumber("TotalTimeOver80PctPowerInSeconds")
        End Get
        Set(value As Double)
            SetNumber("TotalTimeOver80PctPowerInSeconds", value)
        End Set
    End Property

    Public Property TotalTimePowered As Double
        Get
            Return GetNumber("TotalTimePowered")
        End Get
        Set(value As Double)
            SetNumber("TotalTimePowered", value)
        End Set
    End Property

    Public Property TotalTimePoweredInSeconds As Double
        Get
            Return GetNumber("TotalTimePoweredInSeconds")
        End Get
        Set(value As Double)
            SetNumber("TotalTimePoweredInSeconds", value)
        End Set
    End Property

    Public Property TotalTimesThruInitialization As Double
        Get
            Return GetNumber("TotalTimesThruInitialization")
        End Get
        Set(value As Double)
            SetNumber("TotalTimesThruInitialization", value)
        End Set
    End Property

    Public Property TotalULLockouts As Double
        Get
            Return GetNumber("TotalULLockouts")
        End Get
        Set(value As Double)
            SetNumber("TotalULLockouts", value)
        End Set
    End Property

    Public Property TotalWindowWatchdogShutdownEvents As Double
        Get
            Return GetNumber("TotalWindowWatchdogShutdownEvents")
        End Get
        Set(value As Double)
            SetNumber("TotalWindowWatchdogShutdownEvents", value)
        End Set
    End Property

    ''' <summary>
    ''' Held and returned as text.
    ''' </summary>
    Public Property ULFault As String
        Get
            Return GetText("ULFault")
        End Get
        Set(value As String)
            SetText("ULFault", value)
        End Set
    End Property

    ''' <summary>
    ''' Like the test-byte pair, High and Low are separate parameters with no combining done here.
    ''' </summary>
    Public Property UserMemoryStartingOffsetHigh As Double
        Get
            Return GetNumber("UserMemoryStartingOffsetHigh")
        End Get
        Set(value As Double)
            SetNumber("UserMemoryStartingOffsetHigh", value)
        End Set
    End Property

    Public Property UserMemoryStartingOffsetLow As Double
        Get
            Return GetNumber("UserMemoryStartingOffsetLow")
        End Get
        Set(value As Double)
            SetNumber("UserMemoryStartingOffsetLow", value)
        End Set
    End Property

End Class

Partial Public Class SecondaryUserMemory3P0
    Inherits SecondaryUserMemory

    ''' <summary>
    ''' LastDataPointSlot is inherited from SecondaryUserMemory, so these tables follow the same
    ''' default slot as the base tables.
    ''' </summary>
    Public Property FlagsLastDataPoint(Optional p1 As Object = Nothing) As Double
        Get
            Return GetNumber("FlagsLastDataPoint", If(p1, LastDataPointSlot))
        End Get
        Set(value As Double)
            SetNumber("FlagsLastDataPoint", value, If(p1, LastDataPointSlot))
        End Set
    End Property

    Public Property InputWattsLastDataPoint(Optional p1 As Object = Nothing) As Double
        Get
            Return GetNumber("InputWattsLastDataPoint", If(p1, LastDataPointSlot))
        End Get
        Set(value As Double)
            SetNumber("InputWattsLastDataPoint", value, If(p1, LastDataPointSlot))
        End Set
    End Property

    ''' <summary>
    ''' The maximum and its time are separate parameters and are not updated together.
    ''' </summary>
    Public Property InputWattsMaxRecorded As Double
        Get
            Return GetNumber("InputWattsMaxRecorded")
        End Get
        Set(value As Double)
            SetNumber("InputWattsMaxRecorded", value)
        End Set
    End Property

    Public Property InputWattsMaxRecordedTime As Double
        Get
            Return GetNumber("InputWattsMaxRecordedTime")
        End Get
        Set(value As Double)
            SetNumber("InputWattsMaxRecordedTime", value)
        End Set
    End Property

End Class

Partial Public Class SecondaryUserMemory5P0
    Inherits SecondaryUserMemory

End Class

Partial Public Class UserMemory3P0
    Inherits UserMemory

    ''' <summary>
    ''' UserMemory3P0 adds only DemandMin; its constructor does no setup beyond the base.
    ''' </summary>
    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' This key exists only on 3P0 images; on other classes no property reaches it.
    ''' </summary>
    Public Property DemandMin As Double
        Get
            Return GetNumber("DemandMin")
        End Get
        Set(value As Double)
            SetNumber("DemandMin", value)
        End Set
    End Property

End Class

Partial Public Class UserMemory42fr
    Inherits UserMemory

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' VspSlewOff and VspSlewOn are single parameters, distinct from the indexed SlewOff and SlewOn
    ''' tables inherited from UserMemory.
    ''' </summary>
    Public Property VspSlewOff As Global.ECM_Objects.UserMemory.Slew_Rate
        Get
            Return CType(CInt(GetNumber("VspSlewOff")), Global.ECM_Objects.UserMemory.Slew_Rate)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Slew_Rate)
            SetNumber("VspSlewOff", CInt(value))
        End Set
    End Property

    Public Property VspSlewOn As Global.ECM_Objects.UserMemory.Slew_Rate
        Get
            Return CType(CInt(GetNumber("VspSlewOn")), Global.ECM_Objects.UserMemory.Slew_Rate)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Slew_Rate)
            SetNumber("VspSlewOn", CInt(value))
        End Set
    End Property

End Class

Partial Public Class UserMemory59
    Inherits UserMemory

    ''' <summary>
    ''' UserMemory59 has no case in ParametersOf, so its parameters are UserMemory's alone.
    ''' </summary>
    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

Partial Public Class UserMemoryCR142ICE
    Inherits UserMemory

    ''' <summary>
    ''' With no case of its own in ParametersOf, this class gets UserMemory's list alone.
    ''' </summary>
    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

Partial Public Class UserMemoryCR142Lorrovex
    Inherits UserMemory

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

Partial Public Class UserMemoryCR59ICE
    Inherits UserMemory

    ''' <summary>A new image offers the two modes its screen lists and regulates speed in rpm, as its demand fields (500 to 1800 rpm) are given.</summary>
    Public Sub New(firmware As String)
        ' Base construction runs first, so the assignments below overwrite whatever it stored for
        ' these five parameters.
        MyBase.New(firmware)
        Discrete_Mode_Allowed = True
        PWM_Mode_Allowed = True
        Constant_Speed_Mode = True
        ' RegulationMode and UnitsType resolve without qualification because they are nested in
        ' the base class UserMemory.
        RegMode = RegulationMode.Speed
        DemandUnits = UnitsType.Eng_Units
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' EVRALIXDemand is a single value, separate from the Demand table.
    ''' </summary>
    Public Property EVRALIXDemand As Double
        Get
            Return GetNumber("EVRALIXDemand")
        End Get
        Set(value As Double)
            SetNumber("EVRALIXDemand", value)
        End Set
    End Property

    ''' <summary>
    ''' Rounded and cast like the other enums, with no check against the Timeout_Mode members.
    ''' </summary>
    Public Property EVRALIXTimeoutState As Global.ECM_Objects.UserMemory.Timeout_Mode
        Get
            Return CType(CInt(GetNumber("EVRALIXTimeoutState")), Global.ECM_Objects.UserMemory.Timeout_Mode)
        End Get
        Set(value As Global.ECM_Objects.UserMemory.Timeout_Mode)
            SetNumber("EVRALIXTimeoutState", CInt(value))
        End Set
    End Property

End Class

Partial Public Class UserMemoryCR59Lorrovex
    Inherits UserMemory

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

Partial Public Class UserMemoryDECStar
    Inherits UserMemory5P0

    ''' <summary>
    ''' UserMemoryDECStar derives from UserMemory5P0, so its image has UserMemory's parameters
    ''' followed by UserMemory5P0's.
    ''' </summary>
    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

Partial Public Class UserMemoryDECStarEVRALIX
    Inherits UserMemory5P0

    ''' <summary>
    ''' Derives from UserMemory5P0, not from UserMemoryCR59ICE, so it has none of that class's
    ''' EVRALIX properties.
    ''' </summary>
    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

Partial Public Class UserMemoryEndura
    Inherits UserMemoryX13

    ''' <summary>
    ''' Derives from UserMemoryX13 and adds nothing, so its map is UserMemory's list.
    ''' </summary>
    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

Partial Public Class UserMemoryEnduraPro
    Inherits UserMemoryX13

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' DemandMaxPWM is its own key and is independent of DemandMax.
    ''' </summary>
    Public Property DemandMaxPWM As Double
        Get
            Return GetNumber("DemandMaxPWM")
        End Get
        Set(value As Double)
            SetNumber("DemandMaxPWM", value)
        End Set
    End Property

End Class

Partial Public Class UserMemoryFENVOVEL
    Inherits UserMemory

    ''' <summary>A new image expects 120Vac, the one voltage its screen lists and always shows.</summary>
    Public Sub New(firmware As String)
        ' Base construction runs first, and the assignment then replaces the expected voltage.
        ' Because that setter ignores indexes, this one write is what every index reads.
        MyBase.New(firmware)
        ProgramExpectedVoltage = "120Vac"
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' The index is required, and the map gives 29 entries here, against 3 for FeedbackConstant.
    ''' </summary>
    Public Property DemandConstant_Power(p1 As Object) As Double
        Get
            Return GetNumber("DemandConstant_Power", p1)
        End Get
        Set(value As Double)
            SetNumber("DemandConstant_Power", value, p1)
        End Set
    End Property

    Public Property FeedbackConstant(p1 As Object) As Double
        Get
            Return GetNumber("FeedbackConstant", p1)
        End Get
        Set(value As Double)
            SetNumber("FeedbackConstant", value, p1)
        End Set
    End Property

    ''' <summary>
    ''' Rounded with CInt on read, like the other Integer properties.
    ''' </summary>
    Public Property NumPoles As Integer
        Get
            Return CInt(GetNumber("NumPoles"))
        End Get
        Set(value As Integer)
            SetNumber("NumPoles", value)
        End Set
    End Property

End Class

Partial Public Class UserMemoryLeapfrog
    Inherits UserMemory

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' BlowerType and CFM_Rating use enums nested in UserMemoryLeapfrog, not in UserMemory.
    ''' </summary>
    Public Property BlowerType As Global.ECM_Objects.UserMemoryLeapfrog.BlowerTypes
        Get
            Return CType(CInt(GetNumber("BlowerType")), Global.ECM_Objects.UserMemoryLeapfrog.BlowerTypes)
        End Get
        Set(value As Global.ECM_Objects.UserMemoryLeapfrog.BlowerTypes)
            SetNumber("BlowerType", CInt(value))
        End Set
    End Property

    Public Property CFM_Rating As Global.ECM_Objects.UserMemoryLeapfrog.CFMRatings
        Get
            Return CType(CInt(GetNumber("CFM_Rating")), Global.ECM_Objects.UserMemoryLeapfrog.CFMRatings)
        End Get
        Set(value As Global.ECM_Objects.UserMemoryLeapfrog.CFMRatings)
            SetNumber("CFM_Rating", CInt(value))
        End Set
    End Property

End Class

Partial Public Class UserMemorySpa
    Inherits UserMemory

    ''' <summary>
    ''' With no case of its own in ParametersOf, this class gets UserMemory's list alone.
    ''' </summary>
    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

Partial Public Class UserMemorySyMAXi56
    Inherits UserMemory

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' Stored as 1 or 0, separate from UserMemory5P0's isInverted.
    ''' </summary>
    Public Property AnalogInverted As Boolean
        Get
            Return GetNumber("AnalogInverted") <> 0
        End Get
        Set(value As Boolean)
            SetNumber("AnalogInverted", If(value, 1, 0))
        End Set
    End Property

End Class

Partial Public Class UserMemoryX13_HV
    Inherits UserMemoryX13

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

Partial Public Class UserMemoryXterior
    Inherits UserMemory

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' DemandMaxOriginal is a separate key, and nothing here copies DemandMax into it.
    ''' </summary>
    Public Property DemandMaxOriginal As Double
        Get
            Return GetNumber("DemandMaxOriginal")
        End Get
        Set(value As Double)
            SetNumber("DemandMaxOriginal", value)
        End Set
    End Property

End Class

Partial Public Class UserMemory_MPT_28
    Inherits UserMemory

    ''' <summary>
    ''' No properties and no ParametersOf case, so the map is UserMemory's list.
    ''' </summary>
    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

Partial Public Class UserMemory_MPT_29
    Inherits UserMemory

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' Both indexes are required, and the map gives DemandLimit 256 entries.
    ''' </summary>
    Public Property DemandLimit(p1 As Object, p2 As Object) As Double
        Get
            Return GetNumber("DemandLimit", p1, p2)
        End Get
        Set(value As Double)
            SetNumber("DemandLimit", value, p1, p2)
        End Set
    End Property

    Public Property DemandMaxValue As Double
        Get
            Return GetNumber("DemandMaxValue")
        End Get
        Set(value As Double)
            SetNumber("DemandMaxValue", value)
        End Set
    End Property

    ''' <summary>
    ''' The Multiplier* keys of MPT_29 sit beside the inherited Mult* keys; both sets are in the
    ''' map, and writing one set does not change the other.
    ''' </summary>
    Public Property MultiplierAuxOutBlink(p1 As Object) As Double
        Get
            Return GetNumber("MultiplierAuxOutBlink", p1)
        End Get
        Set(value As Double)
            SetNumber("MultiplierAuxOutBlink", value, p1)
        End Set
    End Property

    Public Property MultipliersHighLimitRate As Double
        Get
            Return GetNumber("MultipliersHighLimitRate")
        End Get
        Set(value As Double)
            SetNumber("MultipliersHighLimitRate", value)
        End Set
    End Property

    Public Property MultipliersHighLimitSpeed(p1 As Object) As Double
        Get
            Return GetNumber("MultipliersHighLimitSpeed", p1)
        End Get
        Set(value As Double)
            SetNumber("MultipliersHighLimitSpeed", value, p1)
        End Set
    End Property

End Class

Partial Public Class UserMemory_MPT_35
    Inherits UserMemory

    ''' <summary>A new image expects 120v/240v/277v, the one voltage its screen lists and always shows.</summary>
    Public Sub New(firmware As String)
        MyBase.New(firmware)
        ' The value is set after base construction and, as the setter ignores indexes, one write
        ' covers every index.
        ProgramExpectedVoltage = "120v/240v/277v"
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

Partial Public Class EEMap

    ''' <summary>
    ''' MapTypes names the same classes that are declared in this file, in the same order.
    ''' </summary>
    Private Shared ReadOnly MapTypes As String() = {"UserMemory", "UserMemory5P0", "UserMemoryX13", "SecondaryUserMemory", "SecondaryUserMemory3P0", "SecondaryUserMemory5P0", "UserMemory3P0", "UserMemory42fr", "UserMemory59", "UserMemoryCR142ICE", "UserMemoryCR142Lorrovex", "UserMemoryCR59ICE", "UserMemoryCR59Lorrovex", "UserMemoryDECStar", "UserMemoryDECStarEVRALIX", "UserMemoryEndura", "UserMemoryEnduraPro", "UserMemoryFENVOVEL", "UserMemoryLeapfrog", "UserMemorySpa", "UserMemorySyMAXi56", "UserMemoryX13_HV", "UserMemoryXterior", "UserMemory_MPT_28", "UserMemory_MPT_29", "UserMemory_MPT_35"}

    ''' <summary>
    ''' ParametersOf builds a type's parameter list by climbing from t through each BaseType until
    ''' Nothing. Each string has the form "Name:letter:count", and the name must match the key its
    ''' property passes. Unindexed properties carry a count of 1, indexed ones a larger count,
    ''' Boolean properties carry B and text properties A.
    ''' </summary>
    Private Shared Function ParametersOf(t As Type) As String()
        Dim list As New List(Of String)
        While t IsNot Nothing
            ' Matching is by t.Name only, ignoring the namespace. A renamed class, or a new one
            ' without a Case, contributes nothing, while the loop still climbs to its bases.
            Select Case t.Name
                Case "UserMemory"
                    ' Inserting at position 0 puts each base's entries ahead of those already
                    ' gathered from derived classes. For UserMemoryEnduraPro, DemandMaxPWM goes in
                    ' first, X13 adds nothing, then UserMemory's 59 entries go in front, giving 60
                    ' with DemandMaxPWM last.
                    list.InsertRange(0, {"AirflowDemandMax:L:1", "BrakingOption:B:1", "Constant_CFM_Mode:B:1", "Constant_Speed_Mode:B:1", "Constant_Torque_Mode:B:1", "ControlPowerSource:W:1", "CustomerLetters:A:1", "Demand:L:256", "DemandConstant_Airflow:L:256", "DemandMax:L:1", "DemandUnits:W:1", "Discrete_Mode_Allowed:B:1", "FeedbackCoeffD:L:1", "FeedbackCoeffI:L:1", "FeedbackCoeffP:L:1", "FieldAdjustableTaps:B:1", "Firmware:A:1", "GUID_ee:A:1", "GUIDAutoUpdateAllowed:B:1", "Horsepower:W:1", "LowSpeedLimitFlag:B:1", "MaxDemand:L:1", "MaxOffDelay:W:1", "MinDemand:L:1", "MotorOffAtZeroDC:B:1", "MotorProductType:W:1", "MotorVoltage:L:1", "MultAuxOutBlink:L:16", "MultHiLimitRate:L:1", "MultHiLimitSpeed:L:16", "NumPulses:W:1", "OffDelay:L:32", "OffDutyCycle:L:1", "OnDelay:L:16", "OnDemand:L:1", "OpMode:W:1", "OutputState:W:1", "ProgramExpectedInputVoltage:W:1", "ProgramExpectedVoltage:A:256", "PWM_Mode_Allowed:B:1", "PWMDemand:L:39", "PWMFrequencyRange:W:1", "PWMRotation:W:1", "PWMTurnOffPoint:L:1", "PWMTurnOnPoint:L:1", "RegMode:W:1", "RescueMode:B:1", "RescueModeSpeed:L:1", "Rotation:W:32", "Serial_Input_Mode_Allowed:B:1", "SerialNumberAsBase36:A:1", "SlewOff:W:32", "SlewOn:W:32", "SlewRate:W:15", "SpeedRange:W:1", "TapActive:W:256", "Taps:W:1", "TurnOffPointAsPercent:L:1", "TurnOnPointAsPercent:L:1"})
                Case "UserMemory5P0"
                    ' For UserMemoryDECStar this block runs first and UserMemory's 59 entries are
                    ' placed before these 40.
                    list.InsertRange(0, {"_nvCutNL:B:1", "_nvCfmScl:B:1", "AdjFactor:L:256", "AirflowConstant_CCFM2:L:29", "AltKMultipliers:B:1", "BackupTstatTap:L:1", "BackupVSpdTap:L:1", "CCFM_Version:L:1", "CoolTstatTap:L:1", "CoolVSpdTap:L:1", "DemandFloor:L:1", "Emulate2P3Airflow:B:1", "FieldSelectTaps:W:1", "ForcedEMMode:B:1", "HeatPumpAuxiliaryHeat:B:1", "HeatPumpTstatTap:L:1", "HeatPumpVSpdTap:L:1", "ImportedFrom2P3:B:1", "isInverted:B:1", "LineG:W:1", "LineO:W:1", "MaxTstatTap:L:1", "MaxVSpdTap:L:1", "MinAirFlowValue:L:45", "MinTstatTap:L:1", "MinVSpdTap:L:1", "MultAuxOutLoSpeed:L:1", "MultHiLimitOsc:B:1", "MultK:L:256", "MultKZone:L:13", "OnDemandInterpolation:B:1", "OriginalAirflowConstant:L:29", "ProfileDemand:W:256", "ProfileHeatPumpRunMode:L:5", "ProfileSelectFieldMode:W:1", "ProfileTime:W:256", "TestMode:W:1", "VSpdAlternateW:W:1", "VSpdInstantOff:B:1", "VSpdSlewRateOn:B:1"})
                Case "SecondaryUserMemory"
                    list.InsertRange(0, {"BlakBoxType:L:1", "BurnedIn:L:1", "BusVoltageLastDataPoint:L:16", "BusVoltageMaxRecorded:L:1", "BusVoltageMaxRecordedTime:L:1", "ControlManufacturedDate:A:1", "DemandLastDataPoint:L:16", "ECMToolboxVersionBuild:L:1", "ECMToolboxVersionMajor:L:1", "ECMToolboxVersionMinor:L:1", "ECMToolboxVersionRevision:L:1", "Firmware:A:1", "Group:A:16", "HorsePower:W:1", "LastDataPointSlot:W:1", "LastProgrammedBy:A:1", "ModuleTripLastRecordedTime:L:1", "OpenPhaseDetectCount:L:1", "PassedBurnIn:L:1", "PassedControlTestHipot:L:1", "PassedControlTestInitialRead:L:1", "PassedCustomerInitialRead:L:1", "PassedMotorTestAfterBurnIn:L:1", "PassedMotorTestHipot:L:1", "PassedMotorTestInitialRead:L:1", "PassMarks:L:1", "ReverseStartAttemptCount:L:1", "SerialNumberAsBase36:A:1", "ShaftWattsLastDataPoint:L:16", "Slot0DataPointTimestamp:L:1", "Slot1DataPointTimestamp:L:1", "Slot2DataPointTimestamp:L:1", "Slot3DataPointTimestamp:L:1", "SpeedLastDataPoint:L:16", "TemperatureLastDataPoint:L:16", "TemperatureMaxRecorded:L:1", "TemperatureMaxRecordedTime:L:1", "TemperatureMinRecorded:L:1", "TemperatureMinRecordedTime:L:1", "TestByteStartingOffsetHigh:L:1", "TestByteStartingOffsetLow:L:1", "TestCellNumberControl:L:1", "TestCellNumberICT:L:1", "TestCellNumberMotor:L:1", "TestCountControl:L:1", "TestCountMotor:L:1", "ThermalShockCount:L:1", "TimestampLastDataPoint:L:16", "TotalBadSerialPackets:L:1", "TotalGoodStarts:L:1", "TotalModuleTripEvents:L:1", "TotalOscillatorStopEvents:L:1", "TotalOutOfPositionEvents:L:16", "TotalRunTime:L:1", "TotalRunTimeInSeconds:L:1", "TotalStallEvents:L:1", "TotalTimeInCutbackInputPower:L:1", "TotalTimeInCutbackRegion:L:1", "TotalTimeInCutbackRegionInSeconds:L:1", "TotalTimeInCutbackTemperature:L:1", "TotalTimeInCutbackTemperatureInSeconds:L:1", "TotalTimeOver100PctPower:L:1", "TotalTimeOver60PctPower:L:1", "TotalTimeOver80PctPower:L:1", "TotalTimeOver80PctPowerInSeconds:L:1", "TotalTimePowered:L:1", "TotalTimePoweredInSeconds:L:1", "TotalTimesThruInitialization:L:1", "TotalULLockouts:L:1", "TotalWindowWatchdogShutdownEvents:L:1", "ULFault:A:1", "UserMemoryStartingOffsetHigh:L:1", "UserMemoryStartingOffsetLow:L:1"})
                Case "SecondaryUserMemory3P0"
                    list.InsertRange(0, {"FlagsLastDataPoint:L:16", "InputWattsLastDataPoint:L:16", "InputWattsMaxRecorded:L:1", "InputWattsMaxRecordedTime:L:1"})
                Case "UserMemory3P0"
                    ' "_nvCutNL:B:1" also appears under UserMemory5P0. The two classes are
                    ' siblings under UserMemory, so no single chain gathers both entries.
                    list.InsertRange(0, {"DemandMin:L:1", "_nvCutNL:B:1"})
                Case "UserMemory42fr"
                    list.InsertRange(0, {"VspSlewOff:W:1", "VspSlewOn:W:1"})
                Case "UserMemoryCR59ICE"
                    list.InsertRange(0, {"EVRALIXDemand:L:1", "EVRALIXTimeoutState:W:1"})
                Case "UserMemoryEnduraPro"
                    list.InsertRange(0, {"DemandMaxPWM:L:1"})
                Case "UserMemoryFENVOVEL"
                    list.InsertRange(0, {"DemandConstant_Power:L:29", "FeedbackConstant:L:3", "NumPoles:W:1"})
                Case "UserMemoryLeapfrog"
                    list.InsertRange(0, {"BlowerType:W:1", "CFM_Rating:W:1"})
                Case "UserMemorySyMAXi56"
                    list.InsertRange(0, {"_nvVspdMax:B:1", "_nvVspdMin:B:1", "AnalogInverted:B:1"})
                Case "UserMemoryXterior"
                    list.InsertRange(0, {"DemandMaxOriginal:L:1"})
                Case "UserMemory_MPT_29"
                    list.InsertRange(0, {"DemandLimit:L:256", "DemandMaxValue:L:1", "MultiplierAuxOutBlink:L:16", "MultipliersHighLimitRate:L:1", "MultipliersHighLimitSpeed:L:16"})
            End Select
            ' MemoryImage and Object match no case, so the loop ends after them with the list
            ' unchanged.
            t = t.BaseType
        End While
        ' The list comes back as a new array in base-first order, as the insertions above built
        ' it.
        Return list.ToArray()
    End Function

End Class
