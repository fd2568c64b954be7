Partial Public Class UserMemory

    ''' <summary>Full scale of an internal demand value (the image holds demands as 0..FullScale).</summary>
    Public Const FullScale As Double = 65535
    ''' <summary>Speed of one speed-byte step, in rpm.</summary>
    Private Const RpmPerSpeedByte As Double = 10
    ''' <summary>Input power of one power-byte step, in watts.</summary>
    Private Const WattsPerPowerByte As Double = 10

    Public Property Label As LabelInfo = New LabelInfo(False)
    Public Property LabelDistributor As LabelInfo = New LabelInfo(True)
    Public Property LabelReplacement As LabelInfo = New LabelInfo(True)
    Public Property ArchiveInfo As New ECM_Archive_Info
    Public Property Profiles As New ProfileCollection

    ''' <summary>High limit rates offered for the cutback (labels of HiLimRateSlopes).</summary>
    Public ReadOnly Property HiLimRates As Object()
        Get
            Return HiLimRateSlopes.Select(Function(s) CObj(s.ToString("0.0"))).ToArray()
        End Get
    End Property

    ''' <summary>Cutback slopes the motor can store, in percent torque per 100 rpm.</summary>
    Public ReadOnly Property HiLimRateSlopes As Double()
        Get
            Return {0.5, 1.0, 1.5, 2.0, 3.0, 4.0, 6.0, 8.0}
        End Get
    End Property

#Region " Archive fields "

    Public Property ArchiveInfoFieldKey(i As Integer) As String
        Get
            Return ArchiveInfo.FieldKey(i)
        End Get
        Set(value As String)
            ArchiveInfo.FieldKey(i) = value
        End Set
    End Property

    Public Property ArchiveInfoFieldName(i As Integer) As String
        Get
            Return ArchiveInfo.FieldName(i)
        End Get
        Set(value As String)
            ArchiveInfo.FieldName(i) = value
        End Set
    End Property

    Public Property ArchiveInfoFieldSize(i As Integer) As Integer
        Get
            Return ArchiveInfo.FieldSize(i)
        End Get
        Set(value As Integer)
            ArchiveInfo.FieldSize(i) = value
        End Set
    End Property

    Public Property ArchiveInfoFieldStartingLocation(i As Integer) As Integer
        Get
            Return ArchiveInfo.FieldStartingLocation(i)
        End Get
        Set(value As Integer)
            ArchiveInfo.FieldStartingLocation(i) = value
        End Set
    End Property

    Public Property ArchiveInfoFieldType(i As Integer) As ECM_Archive_Field.ArchiveFieldValueTypes
        Get
            Return ArchiveInfo.FieldType(i)
        End Get
        Set(value As ECM_Archive_Field.ArchiveFieldValueTypes)
            ArchiveInfo.FieldType(i) = value
        End Set
    End Property

    Public Property ArchiveInfoFieldValue(i As Integer, j As Integer) As String
        Get
            Return ArchiveInfo.FieldValue(i, j)
        End Get
        Set(value As String)
            ArchiveInfo.FieldValue(i, j) = value
        End Set
    End Property

#End Region

#Region " Lines through two points "

    Public Shared Function GetSlope(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Double
        Return (y2 - y1) / (x2 - x1)
    End Function

    Public Shared Function GetYAxisIntercept(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Double
        Return y1 - GetSlope(x1, y1, x2, y2) * x1
    End Function

    ''' <summary>Y-axis intercept of the line from (x1, 0) to (x2, y2).</summary>
    Public Shared Function GetYIntercept(x1 As Double, x2 As Double, y2 As Double) As Double
        Return GetYAxisIntercept(x1, 0, x2, y2)
    End Function

    ''' <summary>Y at x3 on the line through (x1, y1) and (x2, y2).</summary>
    Public Shared Function GetIntercetion(x1 As Double, y1 As Double, x2 As Double, y2 As Double, x3 As Double) As Double
        Return y1 + GetSlope(x1, y1, x2, y2) * (x3 - x1)
    End Function

    ''' <summary>X at y3 on the line through (x1, y1) and (x2, y2).</summary>
    Public Shared Function GetXAxisIntercept(x1 As Double, y1 As Double, x2 As Double, y2 As Double, y3 As Double) As Double
        Return x1 + (y3 - y1) / GetSlope(x1, y1, x2, y2)
    End Function

#End Region

#Region " Demand units "

    ''' <summary>Horsepower of the HP setting, read from the setting's name (OneThird, One_Half, ThreeQuarter, ...).</summary>
    Protected Function HorsepowerValue() As Double
        Dim n As String = Horsepower.ToString().ToLowerInvariant().Replace("_", "")
        For Each kv As KeyValuePair(Of String, Double) In {
            New KeyValuePair(Of String, Double)("threequart", 0.75), New KeyValuePair(Of String, Double)("three4th", 0.75),
            New KeyValuePair(Of String, Double)("third", 1 / 3), New KeyValuePair(Of String, Double)("half", 0.5),
            New KeyValuePair(Of String, Double)("quart", 0.25), New KeyValuePair(Of String, Double)("fifth", 0.2),
            New KeyValuePair(Of String, Double)("sixth", 1 / 6), New KeyValuePair(Of String, Double)("eighth", 0.125),
            New KeyValuePair(Of String, Double)("tenth", 0.1), New KeyValuePair(Of String, Double)("one", 1)}
            If n.Contains(kv.Key) Then Return kv.Value
        Next
        Return 0.5
    End Function

    ''' <summary>Rated output torque in oz-ft: horsepower at 1050 rpm (1 hp = 5252 lb-ft·rpm).</summary>
    Public Overridable Function GetFullOutputTorque() As Double
        Return HorsepowerValue() * 5252 / 1050 * 16
    End Function

    ''' <summary>Full output in internal units.</summary>
    Public Overridable Function GetFullOutput() As Double
        Return FullScale
    End Function

    ''' <summary>Demand of the internal full scale in a unit (torque in oz-ft, airflow in CFM).</summary>
    Private Function UnitsAtFullScale(units As UnitsType) As Double
        Select Case units
            Case UnitsType.PERCENT, UnitsType.Percentage, UnitsType.Pct_Full_Scale, UnitsType.SpecifyPercent, UnitsType.SpeedInPctOfFull, UnitsType.ptScale
                Return 100
            Case UnitsType.OZ_FT, UnitsType.inOzFT, UnitsType.Torque, UnitsType.TorqueUnits, UnitsType.SpecifyTorque, UnitsType.ENGLISH, UnitsType.Imperial,
                 UnitsType.englishUnits, UnitsType.StandardOrEnglish, UnitsType.SAE, UnitsType.Eng_Units
                Return If(IsAirflowMode(), AirflowDemandMax, If(RegMode = RegulationMode.Speed, GetMaxSpeed, GetFullOutputTorque()))
            Case UnitsType.TorqueInOzIn : Return GetFullOutputTorque() * 12
            Case UnitsType.Foot_lb : Return GetFullOutputTorque() / 16
            Case UnitsType.NewtonMeter, UnitsType.NewtonMeters, UnitsType.inNewton, UnitsType.METRIC, UnitsType.SI, UnitsType.metricUnits, UnitsType.Metric_Units
                Return If(IsAirflowMode(), AirflowDemandMax * 1.699, GetFullOutputTorque() * 0.0847386)
            Case UnitsType.CFM, UnitsType.CFM_uS : Return AirflowDemandMax
            Case UnitsType.CMH, UnitsType.CMH_uS : Return AirflowDemandMax * 1.699
            Case UnitsType.RPM_100 : Return GetMaxSpeed / 100
            Case UnitsType.inBytes, UnitsType.PWM : Return 255
            Case Else : Return FullScale
        End Select
    End Function

    Private Function IsAirflowMode() As Boolean
        Dim r As String = RegMode.ToString().ToLowerInvariant()
        Return r.Contains("cfm") OrElse r.Contains("airflow") OrElse r.Contains("flow")
    End Function

    ''' <summary>Converts a demand of a memory image of the given regulation mode; maxSpeed is the speed of RPM_100 full scale.</summary>
    Public Shared Function ConvertDemand_Shared(value As Double, fromUnits As UnitsType, toUnits As UnitsType, maxSpeed As Double, regMode As RegulationMode) As Double
        Dim m As New UserMemory5P0("")
        m.RegMode = regMode
        m.AirflowDemandMax = maxSpeed
        Return m.ConvertDemand(value, fromUnits, toUnits)
    End Function

    ''' <summary>Converts a demand between units through the internal full scale.</summary>
    Public Function ConvertDemand(value As Double, fromUnits As UnitsType, toUnits As UnitsType) As Double
        If fromUnits = toUnits Then Return value
        Dim f As Double = UnitsAtFullScale(fromUnits)
        Return If(f = 0, 0, value / f * UnitsAtFullScale(toUnits))
    End Function

    Public Function ConvertDemandPWM(value As Double, fromUnits As UnitsType, toUnits As UnitsType) As Double
        Return ConvertDemand(value, fromUnits, toUnits)
    End Function

    ''' <summary>Demand of a demand byte (0..255) in engineering units (rpm, torque or airflow, as the regulation mode).</summary>
    Public Function ProperDemand(demandByte As Double) As Double
        Return demandByte * UnitsAtFullScale(UnitsType.Eng_Units) / 255
    End Function

    ''' <summary>Demand byte of a demand in engineering units; limited to 1..255 unless zero is allowed.</summary>
    Public Function ProperDemandInByte(demand As Double, Optional allowZero As Boolean = True) As Byte
        Dim f As Double = UnitsAtFullScale(UnitsType.Eng_Units)
        Dim b As Double = If(f = 0, 0, Math.Round(demand * 255 / f))
        Return CByte(Math.Max(If(allowZero, 0, 1), Math.Min(255, b)))
    End Function

    Public Function ProperPWMDemandInByte(demand As Double) As Byte
        Return ProperDemandInByte(demand)
    End Function

    Public Function ProperLimitInByte(rpm As Double) As Byte
        Return SpeedInByte(rpm)
    End Function

    ''' <summary>Demand (internal) of a byte value, as the regulation mode stores it.</summary>
    Public Function DemandFromByteValueByRegMode(value As Double) As Double
        Return If(IsAirflowMode(), ProperDemand(value), value * RpmPerSpeedByte)
    End Function

    Public Function LimitFromByteValueByRegMode(value As Double) As Double
        Return SpeedInRPM(value)
    End Function

    Public Function SpeedInRPM(speedByte As Double, Optional rpmPerStep As Double = RpmPerSpeedByte) As Integer
        Return CInt(Math.Round(speedByte * rpmPerStep))
    End Function

    Public Function SpeedInByte(rpm As Double) As Byte
        Return CByte(Math.Max(0, Math.Min(255, Math.Round(rpm / RpmPerSpeedByte))))
    End Function

    ''' <summary>Speed word of discrete demands: rpm times 8.</summary>
    Public Function DiscreteSpeedInWord(rpm As Double) As Integer
        Return CInt(rpm * 8)
    End Function

    Public Function DiscreteSpeedInRPM(word As Double) As Double
        Return word / 8
    End Function

    Public Function TorqueInByte(torquePercent As Double) As Byte
        Return CByte(Math.Max(0, Math.Min(255, Math.Round(torquePercent * 255 / 100))))
    End Function

    Public Function DemandInTorqueUnits(demandByte As Double) As Double
        Return demandByte * 100 / 255
    End Function

    Public Function PowerInByte(watts As Double) As Byte
        Return CByte(Math.Max(0, Math.Min(255, Math.Round(watts / WattsPerPowerByte))))
    End Function

    Public Function DemandInPowerUnits(powerByte As Double) As Double
        Return powerByte * WattsPerPowerByte
    End Function

    ''' <summary>Aux output blink demand: the multiplier's blink value, or the given default when none is stored.</summary>
    Public Function CalcMultAuxOutBlink(defaultValue As Double) As Double
        Return If(MultAuxOutBlink = 0, defaultValue, MultAuxOutBlink)
    End Function

    ''' <summary>Sets the speed range (and the rescue speed within it) for a speed.</summary>
    Public Sub UpdateSpeedRange(speed As Double, rescueSpeed As Double)
        SpeedRange = If(Math.Max(speed, SpeedInRPM(rescueSpeed)) > 1200, Speed_Range.High, Speed_Range.Low)
    End Sub

    Public ReadOnly Property GetMaxSpeed As Double
        Get
            Return 255 * RpmPerSpeedByte
        End Get
    End Property

    Public Function GetMaxTorque() As Double
        Return GetFullOutputTorque()
    End Function

    Public Function GetFullOutputAirflow() As Double
        Return AirflowDemandMax
    End Function

    ''' <summary>Lowest airflow the motor regulates: a tenth of the maximum.</summary>
    Public Function GetMinimumOutputAirflow() As Double
        Return AirflowDemandMax / 10
    End Function

    Public ReadOnly Property GetFieldAdjustableTaps As Boolean
        Get
            Return FieldAdjustableTaps
        End Get
    End Property

    Public Sub SetFieldAdjustableTaps(value As Boolean)
        FieldAdjustableTaps = value
    End Sub

    Public Function GetHighLimitRates() As Object()
        Return HiLimRates
    End Function

    ''' <summary>The slew times in seconds of codes 0 to 15 (S0…S15), "|"-separated: the screen picks a code by its position.</summary>
    Public Function GetSlewRates() As String
        Return String.Join("|", {3.2F, 11.1F, 22.1F, 30.3F, 39.0F, 45.5F, 51.2F, 58.5F, 68.3F, 74.5F, 81.9F, 91.0F, 102.4F, 117.0F, 136.5F, 163.8F}.Select(Function(t) CStr(t)))
    End Function

    Public Function GetOffDelays() As String
        Return String.Join("|", [Enum].GetNames(GetType(OffDelayValues)))
    End Function

    ''' <summary>Summary of the program for reports.</summary>
    Public Function GetMotorInfo() As String
        Return String.Format("Product: {0}{1}Firmware: {2}{1}Horsepower: {3}{1}Operating mode: {4}{1}Regulation mode: {5}{1}",
                             MotorProductType, vbCrLf, Firmware, Horsepower, OpMode, RegMode)
    End Function

    ''' <summary>A program may go to another product when that product is overridden in the model or is the product itself.</summary>
    Public Function OKToCrossProgram(productType As ProductTypes, modelOverrides As String()) As Boolean
        Return productType = MotorProductType OrElse (modelOverrides IsNot Nothing AndAlso modelOverrides.Contains(productType.ToString()))
    End Function

    Public Sub CopyMemoryProperties(other As UserMemory)
        vEE = other.vEE
    End Sub

    ''' <summary>Label text in a form that can be stored in files: Base64 of UTF-8.</summary>
    Public Shared Function Encode(text As String) As String
        Return Convert.ToBase64String(Global.System.Text.Encoding.UTF8.GetBytes(text))
    End Function

    Public Shared Function Decode(text As String) As String
        Return Global.System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(text))
    End Function

#End Region

#Region " Report readings "

    ' What the tap screens (X13, endura, endura Pro, MPT 2.8) show of the image, read as their reports print it.

    Public ReadOnly Property RptNumOfTaps As Integer
        Get
            Return Taps
        End Get
    End Property

    ''' <summary>The horsepower as the tap screens name it (X13 and MPT 2.8 "1/2", endura and endura Pro "1/2 (Up to 1200 RPM)"), of the values they write and read.</summary>
    Public ReadOnly Property RptHorsepower As String
        Get
            Select Case Horsepower
                Case HP.One, HP.HP_1 : Return "1"
                Case HP.ThreeQuarters, HP.HP_0_75 : Return "3/4"
                Case HP.OneHalf, HP.HP_0_5 : Return "1/2"
                Case HP.OneThird, HP.HP_0_33 : Return "1/3"
                Case HP.HP_One_High : Return "1 (Up to 1800 RPM)"
                Case HP.HP_ThreeQtrs_High : Return "3/4 (Up to 1800 RPM)"
                Case HP.HP_OneHalf_High, HP.Half_EighteenHundred_New : Return "1/2 (Up to 1800 RPM)"
                Case HP.HP_OneThird_High, HP.Third_EighteenHundred_New : Return "1/3 (Up to 1800 RPM)"
                Case HP.HP_One_Low, HP.One_TwelveHundred : Return "1 (Up to 1200 RPM)"
                Case HP.HP_ThreeQtrs_Low, HP.ThreeQtr_TwelveHundred : Return "3/4 (Up to 1200 RPM)"
                Case HP.HP_OneHalf_Low, HP.Half_TwelveHundred : Return "1/2 (Up to 1200 RPM)"
                Case HP.HP_OneThird_Low, HP.Third_TwelveHundred : Return "1/3 (Up to 1200 RPM)"
                Case Else : Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property RptDirOfRotation As String
        Get
            Return If(Rotation(Tap.Tap1) = Rotation_Direction.CCW, "CCW", If(Rotation(Tap.Tap1) = Rotation_Direction.CW, "CW", ""))
        End Get
    End Property

    Public ReadOnly Property RptInputType As String
        Get
            Select Case ControlPowerSource
                Case Ctl_Voltage.AC, Ctl_Voltage.VAC : Return "AC"
                Case Ctl_Voltage.DC, Ctl_Voltage.VDC : Return "DC"
                Case Else : Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property RptOutputType As String
        Get
            Select Case OutputState
                Case Output_Mode.RPM_Out, Output_Mode.Output_TAP4, Output_Mode.Configured, Output_Mode.LocalPower : Return "T4 Out, T5 12v"
                Case Output_Mode.None, Output_Mode.Disabled, Output_Mode.Default : Return "None"
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary>A tap's demand as torque of the horsepower's full output (the application's table), "" for no demand.</summary>
    Public ReadOnly Property RptTorque(tap As Object) As String
        Get
            Return If(Demand(tap) = 0, "", Format(Demand(tap) / 255 * Globals.App.GetFullOutputTorque(Horsepower, MotorProductType), "0.00"))
        End Get
    End Property

    Public ReadOnly Property RptPctFullOutput(tap As Object) As String
        Get
            Return If(Demand(tap) = 0, "", Format(Demand(tap) / 255 * 100, "0.00"))
        End Get
    End Property

    ''' <summary>The screens' off delay steps (the X13 screen's table): a delay factor above n of them is stored as code n.</summary>
    Protected Shared ReadOnly OffDelaySteps As Double() = {0, 5, 8, 10, 12, 15, 21, 31, 41, 47, 63, 83, 110, 145, 193}

    ''' <summary>The on delay steps (codes 0 to 7).</summary>
    Protected Overridable ReadOnly Property OnDelaySteps As Double()
        Get
            Return {0, 10, 21, 31, 41, 50, 63}
        End Get
    End Property

    ''' <summary>The delays in seconds the screen offers at this Max. Off Delay.</summary>
    Protected Overridable Function DelayChoices() As String()
        Return If(MaxOffDelay < 205, {"0", "13", "30", "45", "60", "90", "120"}, {"0", "30", "45", "60", "90", "120", "200"})
    End Function

    ''' <summary>The delay factor of a delay in seconds (MaxOffDelay counts 7.5 s).</summary>
    Protected Overridable Function DelayFactor(seconds As Double) As Double
        Return seconds * 2048 / MaxOffDelay / 60
    End Function

    ''' <summary>The offered delay the screen stores as the code, or "???" as the screens show a code none of them stores.</summary>
    Private Function DelayReading(code As Double, steps As Double()) As String
        Return If(DelayChoices().FirstOrDefault(Function(s) steps.Count(Function(t) DelayFactor(CDbl(s)) > t) = code), "???")
    End Function

    Public ReadOnly Property RptOffDelay(tap As Object) As String
        Get
            Return DelayReading(OffDelay(tap), OffDelaySteps)
        End Get
    End Property

    Public ReadOnly Property RptOnDelay(tap As Object) As String
        Get
            Return DelayReading(OnDelay(tap), OnDelaySteps)
        End Get
    End Property

#End Region

End Class

Partial Public Class UserMemoryEnduraPro

    ' The endura Pro screen offers shorter delays below a Max. Off Delay of 29 and of 50, and floors the delay factor.
    Protected Overrides Function DelayChoices() As String()
        If MaxOffDelay < 29 Then Return {"0", "3", "7", "15", "23", "27"}
        If MaxOffDelay < 50 Then Return {"0", "8", "16", "25", "40", "52", "60"}
        Return MyBase.DelayChoices()
    End Function

    Protected Overrides Function DelayFactor(seconds As Double) As Double
        Return Math.Floor(MyBase.DelayFactor(seconds))
    End Function

End Class

Partial Public Class UserMemory_MPT_28

    ' The MPT 2.8 screen offers one list, scales seconds by 4 / 0.1 / MaxOffDelay and stores on delays on the off delay steps.
    Protected Overrides ReadOnly Property OnDelaySteps As Double()
        Get
            Return OffDelaySteps
        End Get
    End Property

    Protected Overrides Function DelayChoices() As String()
        Return {"0", "13", "30", "45", "60", "90", "120"}
    End Function

    Protected Overrides Function DelayFactor(seconds As Double) As Double
        Return seconds * 4 / 0.1 / MaxOffDelay
    End Function

End Class

Partial Public Class UserMemorySyMAXi56

    ''' <summary>The SyMAX i56 screen shows the horsepower as a number ("0.5 HP").</summary>
    Public Shadows ReadOnly Property RptHorsepower As Double
        Get
            Return HorsepowerValue()
        End Get
    End Property

End Class

Partial Public Class UserMemory5P0

    ''' <summary>Copies each profile's run demands from the image into Profiles (one profile, or all).</summary>
    Public Sub CopyEEToProfiles(Optional profileName As String = "")
        For Each t As Profile.Profile_Type In [Enum].GetValues(GetType(Profile.Profile_Type))
            If profileName <> "" AndAlso t.ToString() <> profileName Then Continue For
            For Each r As Profile.Profile_Run In [Enum].GetValues(GetType(Profile.Profile_Run))
                Profiles(t).Run(r).Demand = ProfileDemand(t, r)
                Profiles(t).Run(r).Time = ProfileTime(t, r)
            Next
        Next
    End Sub

    Public Sub CopyProfilesToEE(Optional profileName As String = "")
        For Each t As Profile.Profile_Type In [Enum].GetValues(GetType(Profile.Profile_Type))
            If profileName <> "" AndAlso t.ToString() <> profileName Then Continue For
            For Each r As Profile.Profile_Run In [Enum].GetValues(GetType(Profile.Profile_Run))
                ProfileDemand(t, r) = Profiles(t).Run(r).Demand
                ProfileTime(t, r) = Profiles(t).Run(r).Time
            Next
        Next
    End Sub

End Class

Partial Public Class SecondaryUserMemory

    ''' <summary>ID of a diagnostic parameter in the map, 0 if the image has no such parameter.</summary>
    Public Function GetIDForParameter(name As String) As Integer
        Return EEMap.IDOf(name)
    End Function

    ''' <summary>Internal users see every value; others only those the image holds.</summary>
    Public Function DisplayInDiagnosticGUI(id As Object, internalUser As Boolean) As Boolean
        Return internalUser OrElse CInt(id) > 0
    End Function

    Public Function AllowReset(internalUser As Boolean) As Boolean
        Return internalUser
    End Function

    ''' <summary>Clears the recorded diagnostics (internal users only).</summary>
    Public Sub ResetDiagnostics(internalUser As Boolean)
        If internalUser Then Array.Clear(m_EE, 0, m_EE.Length)
    End Sub

    ''' <summary>The bits of a value, most significant first (16 digits).</summary>
    Public Shared Function DecToBin(value As Short) As String
        Return Convert.ToString(value, 2).PadLeft(16, "0"c)
    End Function

    ''' <summary>Production group of a control: prefix, revision, type and index joined.</summary>
    Public Function LookupGroup(prefix As String, controlRev As Object, controlType As Object, index As Integer) As String
        Return String.Format("{0}{1}-{2}-{3}", prefix, controlType, controlRev, Group(index))
    End Function

End Class
