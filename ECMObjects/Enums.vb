' Enumerations of ECM_Objects, with the constants their callers use; aliases of one setting share a value.

Partial Public Class Class3P0
    ''' <summary>
    ''' Each member carries its own code from 0 to 3. A variable of this type that is never assigned
    ''' holds 0, which is BlackBOx1, because an enum's default value is 0.
    ''' </summary>
    Public Enum BlakBoxtypes
        BlackBOx1 = 0
        BlackBOx2 = 1
        BlackBox2A = 2
        BlackBox3 = 3
    End Enum

End Class

Partial Public Class ECMErrorMessage
    ''' <summary>
    ''' The five icons have distinct codes from 0 to 4. An unset ErrorMessageIcon reads as
    ''' CriticalIcon, since 0 is the enum default.
    ''' </summary>
    Public Enum ErrorMessageIcon
        CriticalIcon = 0
        Exclamation = 1
        Question = 2
        Warning = 3
        InfoIcon = 4
    End Enum

End Class

Partial Public Class ECM_Archive_Field
    Public Enum ArchiveFieldValueTypes
        SerialNumber = 0
        ''' <summary>
        ''' The brackets let the Visual Basic keyword Date serve as a member name. SerialNumber is
        ''' 0, so it is the default for an unassigned field of this type.
        ''' </summary>
        [date] = 1
    End Enum

End Class

Partial Public Class ECM_Model
    ''' <summary>
    ''' All eleven codes from 0 to 10 are distinct, with no aliases. DELETED (1) and Delete (2) are
    ''' different values, and so are PUBLISHED (5) and Pub (7), so a test against one never matches
    ''' the other. An unset PubState is CURRENT.
    ''' </summary>
    Public Enum PubState
        CURRENT = 0
        DELETED = 1
        Delete = 2
        InWork = 3
        Obsolete = 4
        PUBLISHED = 5
        Pending = 6
        Pub = 7
        RestrictedActive = 8
        Undefined = 9
        Unpub = 10
    End Enum

End Class

Partial Public Class MemoryChangeInfo
    ''' <summary>
    ''' The codes do not grow with the width of the type. Unk_Size sits at 3 between Int32 (2) and
    ''' type_Uint16 (4), and type_byte is 6, so comparing codes with &lt; or &gt; does not order the
    ''' types by size.
    ''' </summary>
    Public Enum mem_type
        Int16 = 0
        Int24 = 1
        Int32 = 2
        Unk_Size = 3
        type_Uint16 = 4
        type_Uint32 = 5
        type_byte = 6
        type_string = 7
    End Enum

End Class

Partial Public Class MotorTypeConstants
    Public Enum ProductType
        ''' <summary>
        ''' Motor_2P3 is the only member, so every unassigned ProductType here is Motor_2P3. Any
        ''' other stored integer has no name, and ToString on it gives the digits rather than a
        ''' member name.
        ''' </summary>
        Motor_2P3 = 0
    End Enum

End Class

''' <summary>
''' The codes follow the sort order of the names, not the length of the delay. Minutes_1 is 0,
''' Minutes_2 is 2, Seconds_0 is 4 and Seconds_90 is 8, so comparing codes does not compare
''' durations. Minutes_1 and Minutes_1_b are separate codes (0 and 1), and so are the other _b, _c
''' and _d pairs.
''' </summary>
Public Enum OffDelayValues
    Minutes_1 = 0
    Minutes_1_b = 1
    Minutes_2 = 2
    Minutes_2_d = 3
    Seconds_0 = 4
    Seconds_30 = 5
    Seconds_45 = 6
    Seconds_45_b = 7
    Seconds_90 = 8
    Seconds_90_c = 9
End Enum

''' <summary>
''' These are the same sixteen rates as UserMemory.Slew_Rate, but the codes follow the sort order of
''' the names rather than rising with the rate. Casting between the two enums therefore changes the
''' rate: s3_8 is 8 here, and Slew_Rate reads 8 as SLEW_79_9. Slew_Rate.SLEW_3_8 is 0, which is
''' s106_5 here.
''' </summary>
Public Enum X13_Slew_Rate
    s106_5 = 0
    s119_8 = 1
    s136_9 = 2
    s13_0 = 3
    s159_7 = 4
    s191_7 = 5
    s25_9 = 6
    s35_5 = 7
    s3_8 = 8
    s45_6 = 9
    s53_2 = 10
    s59_9 = 11
    s68_5 = 12
    s79_9 = 13
    s87_1 = 14
    s95_8 = 15
End Enum


Partial Public Class Profile
    Public Enum Profile_Heat_Pump_Run_Mode
        ''' <summary>
        ''' Full_Value is 0, so it is the run mode an unassigned field holds.
        ''' </summary>
        Full_Value = 0
        Slew_Rate_To_Full_Backup_Demand_Then_Slew_to_Selected_Demand_Level = 1
    End Enum

    ''' <summary>
    ''' These codes are not the ones Profile_Slew_Rate_Mode uses for the same screens. Cool is 0
    ''' here but 1 there, and Heat is 3 here but 8 there, so casting one enum to the other does not
    ''' keep the mode.
    ''' </summary>
    Public Enum Profile_Mode
        Cool = 0
        Cool_HP = 1
        Emergency = 2
        Heat = 3
        Heat_Pump = 4
    End Enum

    ''' <summary>
    ''' Only the codes 0, 1 and 3 are named, and OffDelay and Off_Delay share 1. Value 2 has no
    ''' name, so [Enum].IsDefined(GetType(Profile_Run), 2) is False and ToString on it gives "2".
    ''' </summary>
    Public Enum Profile_Run
        ' First is the pre-run and Second the short run, under either name.
        First = 0
        OffDelay = 1
        Off_Delay = 1
        PreRun = 0
        Pre_Run = 0
        Second = 3
        ShortRun = 3
        Short_Run = 3
    End Enum

    ''' <summary>
    ''' Only 1, 4, 8, 9 and 11 are named. An unassigned field holds 0, which has no name here. [On]
    ''' is bracketed because On is a keyword, and it shares 1 with Cool, COOL_MODE and
    ''' Cool_Slew_Rate.
    ''' </summary>
    Public Enum Profile_Slew_Rate_Mode
        ' One slot per slew setting under each screen's name: Cool (COOL_MODE, Cool_Slew_Rate, DEC Star's On), Emergency (EM), Heat, HeatPump (HP, HP_Slew_Rate), Induced (Off, Off_Slew_Rate).
        COOL_MODE = 1
        Cool = 1
        Cool_Slew_Rate = 1
        EM = 4
        Emergency = 4
        Emergency_Slew_Rate = 4
        HP = 9
        HP_Slew_Rate = 9
        Heat = 8
        HeatPump = 9
        Heat_Slew_Rate = 8
        Induced = 11
        Off = 11
        Off_Slew_Rate = 11
        [On] = 1
    End Enum

    Public Enum Profile_Type
        ' A to F are the six profiles at indexes 0 to 5, as the 5P0 and DEC Star profile lists and grids use them, under each screen's and analyzer's names.
        A = 0
        B = 1
        C = 2
        ''' <summary>
        ''' The mode names land on the letter slots: Cool is slot A (0), Remote is D (3), Heat and
        ''' Heatpump are E (4), and EM, Emer and Emergency_Heat are F (5). A stored 4 can therefore
        ''' print as E, Heat or Heatpump, because ToString picks any one of the names that share a
        ''' value.
        ''' </summary>
        Cool = 0
        D = 3
        E = 4
        EM = 5
        Emer = 5
        Emergency_Heat = 5
        F = 5
        Heat = 4
        Heatpump = 4
        Op_B = 1
        Op_C = 2
        Op_D = 3
        Profile_A = 0
        Profile_B = 1
        Profile_C = 2
        Profile_D = 3
        Remote = 3
        Selectable_A = 0
        Selectable_B = 1
        Selectable_C = 2
    End Enum

End Class

Partial Public Class SecondaryUserMemory
    ''' <summary>
    ''' The four slots are numbered 0 to 3, matching the digit in each name. Slot0 is the default.
    ''' </summary>
    Public Enum DataPointSlots
        Slot0 = 0
        Slot1 = 1
        Slot2 = 2
        Slot3 = 3
    End Enum

    ''' <summary>
    ''' The codes are this enum's own and follow the sort order of the names, not the fraction of
    ''' horsepower. OneThirdFull is 6 here while UserMemory.HP.OneThird is 65, so casting between
    ''' the two HP enums does not keep the rating.
    ''' </summary>
    Public Enum HP
        FifteenFull = 0
        OneFifthFull = 1
        OneHalfFull = 2
        OneQuartoFull = 3
        OneQuartoFullMaxNS = 4
        OneSixthFull = 5
        OneThirdFull = 6
        OneThirdFullMaxNS = 7
        TenthFull = 8
        ThreePointSevenFull = 9
        ThreeQuartoFull = 10
        ThreeQuartoFullMaxNS = 11
        TwentiethFull = 12
        TwoHundrethsFull = 13
    End Enum

    ''' <summary>
    ''' Diagnostic is 0 and None is 1, so a ReadType that is never assigned reads as Diagnostic, not
    ''' None.
    ''' </summary>
    Public Enum ReadType
        Diagnostic = 0
        None = 1
        ProgramMemory = 2
    End Enum

End Class

Partial Public Class UnitConverter
    Public Enum AirflowUnit
        CFM = 0
    End Enum

    ''' <summary>
    ''' Air_Flow and Airflow share 0, so either spelling compares equal to the other.
    ''' </summary>
    Public Enum MeasurementType
        Air_Flow = 0
        Airflow = 0
        Torque = 1
    End Enum

    Public Enum TorqueUnit
        ''' <summary>
        ''' PercentMaxValue is 8, the same number as UnitOfMeasure.Percent, so casting it to
        ''' UnitOfMeasure lands on Percent.
        ''' </summary>
        PercentMaxValue = 8
    End Enum

    ''' <summary>
    ''' Spellings of one unit carry separate codes here. N_m is 5 and NewtonMeters is 6, ftlb is 13
    ''' and lbft is 14, CFM is 1 and ft3_per_min is 18, and Percent is 8 and PercentPct is 21. A
    ''' check against one of these codes does not match its twin. The default is ActualAirflow (0).
    ''' </summary>
    Public Enum UnitOfMeasure
        ActualAirflow = 0
        CFM = 1
        English = 2
        L_s = 3
        NA = 4
        N_m = 5
        NewtonMeters = 6
        OZF_IN = 7
        Percent = 8
        RefTorque = 9
        SI = 10
        TorquePercent = 11
        cmm = 12
        ftlb = 13
        lbft = 14
        lpm = 15
        lps = 16
        ozIn = 17
        ft3_per_min = 18
        oz_ft = 19
        InchesWC = 20
        PercentPct = 21
    End Enum

End Class

Partial Public Class UserMemory
    Public Enum ActiveLevel
        ''' <summary>
        ''' Active is the only member, at 0, so it is also the default.
        ''' </summary>
        Active = 0
    End Enum

    ''' <summary>
    ''' The fourteen codes from 0 to 13 are all distinct. BACKUP (1) and Back (2) differ, and so do
    ''' NORMAL (7), NormalGroup6 (10) and Normal_Min_Max (11). [On] is bracketed as a keyword. Every
    ''' member has an explicit value, so reordering the lines does not change any stored code.
    ''' </summary>
    Public Enum Alternate_W_Mode
        Alternate_W_Between_Cool_and_HP_Tap_Select = 0
        BACKUP = 1
        Back = 2
        CombHPCool = 3
        HP_COOL_DELAY = 4
        Heat_Pump_Cool_Delay_Mode = 5
        HeatpumpCool = 6
        NORMAL = 7
        No_Alternate_W = 8
        No_Fault_Tolerant_Changeover_Control = 9
        NormalGroup6 = 10
        Normal_Min_Max = 11
        [On] = 12
        Proportional = 13
    End Enum

    Public Enum BlaKBoxTypes
        ''' <summary>
        ''' This enum is separate from Class3P0.BlakBoxtypes even though the names differ only in
        ''' case. Its only member, Legacy, has the same number (0) as BlackBOx1 there.
        ''' </summary>
        Legacy = 0
    End Enum

    ''' <summary>
    ''' The letter names and the Const_ names have different codes. A is 0 but Const_A is 10, and A0
    ''' is 1 but Const_a0 is 14. All 29 codes from 0 to 28 are distinct.
    ''' </summary>
    Public Enum ConstantLetter
        A = 0
        A0 = 1
        A1 = 2
        A2 = 3
        A3 = 4
        A4 = 5
        A5 = 6
        A6 = 7
        B = 8
        C = 9
        Const_A = 10
        Const_B = 11
        Const_C = 12
        Const_D = 13
        Const_a0 = 14
        Const_a1 = 15
        Const_a2 = 16
        Const_a3 = 17
        Const_a4 = 18
        Const_a5 = 19
        Const_a6 = 20
        D = 21
        E = 22
        F = 23
        Four = 24
        One = 25
        Three = 26
        Two = 27
        Z = 28
    End Enum

    Public Enum Ctl_Voltage
        ' The endura Pro screen writes AC_Power/DC_Power and shows them again as AC/DC; the MPT 2.8
        ' screen writes Pwr_24VAC/Pwr_12VDC and its print reads them as AC/DC.
        AC = 0
        AC_Power = 0
        DC = 2
        DC_Power = 2
        Pwr_12VDC = 2
        Pwr_24VAC = 0
        ''' <summary>
        ''' VAC (6) and VDC (7) are codes of their own, not aliases of AC (0) and DC (2). Values 1,
        ''' 3, 4 and 5 have no name.
        ''' </summary>
        VAC = 6
        VDC = 7
    End Enum

    ''' <summary>
    ''' Only LineVoltage and Line_Voltage share a code (4); Line is 3. Both is 0 but Both_Voltages
    ''' is 1. The 24-volt names Ctl_Voltage_24 (2), VAC_24 (7), _24_Volt (10) and V_24 (11) are four
    ''' separate codes. The leading underscores are there because an identifier cannot begin with a
    ''' digit.
    ''' </summary>
    Public Enum Ctl_Voltage_Level
        Both = 0
        Both_Voltages = 1
        Ctl_Voltage_24 = 2
        Line = 3
        LineVoltage = 4
        Line_Voltage = 4
        Line_Free = 5
        Low_Voltage = 6
        VAC_24 = 7
        Volts_24_or_lower = 8
        _12_Volt = 9
        _24_Volt = 10
        V_24 = 11
    End Enum

    ''' <summary>
    ''' All twenty-four codes from 0 to 23 are distinct. Fan (7), FanAdj (8) and
    ''' Fan_Demand_Adjust_Factor (9) are three different values, as are the HP, HPmpAdj and HeatPump
    ''' names, so a match must use the exact member.
    ''' </summary>
    Public Enum Demand_Adjust_Factor
        BK_AdjFactor = 0
        BackUpHeat = 1
        BattAdj = 2
        Cool_Demand_Adjust_Factor = 3
        Cool_HiHum_Demand_Adjust_Factor = 4
        Cool_LoHum_Demand_Adjust_Factor = 5
        Emergency_Demand_Adjust_Factor = 6
        Fan = 7
        FanAdj = 8
        Fan_Demand_Adjust_Factor = 9
        G_AdjFactor = 10
        HP_Demand_Adjust_Factor = 11
        HPmpAdj = 12
        HeatPump = 13
        HighHeating = 14
        HumAdjHigh = 15
        HumAdjNorm = 16
        NormalHeating = 17
        T_AdjFactor = 18
        VentSpeed = 19
        VspdAdj = 20
        W2_AdjFactor = 21
        YH_AdjFactor = 22
        Y_AdjFactor = 23
    End Enum

    ''' <summary>
    ''' The six levels have distinct codes from 0 to 5. High is 2 and Low is 3, so the codes do not
    ''' rank the levels.
    ''' </summary>
    Public Enum Demand_Level
        Demand_Level_1 = 0
        Demand_Level_2 = 1
        High = 2
        Low = 3
        MaxFactor = 4
        MinFactor = 5
    End Enum

    Public Enum Demand_Mode
        ' The 5P0 and DEC Star table columns (Min_AltK2SpdLo, Max_KEm, Cool, HP, BU; OZ_*) and the analyzers' names of the same entries share a value.
        All_Cooling_Demand = 0
        All_Heat_Demand = 1
        BU = 3
        Backup_Demand = 3
        Cool = 0
        Emergency_Demand = 5
        HP = 7
        ''' <summary>
        ''' Low_Speed_1_Cooling_Demand shares 7 with HP and the heat-pump names. In a Select Case
        ''' that lists it and HP in separate Case clauses, only the first matching clause runs.
        ''' Codes 2, 4 and 6 have no name.
        ''' </summary>
        Low_Speed_1_Cooling_Demand = 7
        Max_KEm = 5
        Min_AltK2SpdLo = 1
        OZ_BACKUP = 3
        OZ_COOL = 0
        OZ_HEATPUMP = 7
        OZ_MAX_KEM = 5
        OZ_MIN_ALTK2SPDLO = 1
        TstatBackup = 3
        TstatCool = 0
        TstatHeatpump = 7
        TstatKEM = 5
        TstatKLow = 1
        VSpdComb = 3
        VSpdHPCoolMax = 7
        VSpdHPCoolMin = 0
        VSpdMax = 5
        VSpdMin = 1
    End Enum

    ''' <summary>
    ''' KD, KI and KP are 0, 1 and 2, so KD is the default for an unassigned value.
    ''' </summary>
    Public Enum FeedbackConstantLetter
        KD = 0
        KI = 1
        KP = 2
    End Enum

    ''' <summary>
    ''' ICM1_TAP (2) and ICM_1 (4) are different codes, as are ICM2_OR_ALL_TAP (3) and ICM_2 (5).
    ''' Disabled is 0, so an unset Field_Select_Tap is disabled.
    ''' </summary>
    Public Enum Field_Select_Tap
        Disabled = 0
        EnableFieldSelectTaps = 1
        ICM1_TAP = 2
        ICM2_OR_ALL_TAP = 3
        ICM_1 = 4
        ICM_2 = 5
        Standard_Field_Select = 6
        Tap_Field_Select = 7
        VspdCool = 8
        VspdHP = 9
    End Enum

    Public Enum Function_Mode
        ' Profile field select: 0 sends Y calls to profile E (Cool_HP, Cooling, CoolFnc, Standard), 1 sends W calls to it (Heat, Heating, HeatFnc, NonStandard).
        ' O line: the screens' Cool (COOL, Cooling_Mode) is 0 and Heat Pump (HEAT_PUMP, Heat_Pump_Mode) is 1.
        COOL = 0
        CoolFnc = 0
        Cool_HP = 0
        Cooling = 0
        Cooling_Mode = 0
        HEAT_PUMP = 1
        Heat = 1
        HeatFnc = 1
        Heat_Pump_Mode = 1
        Heating = 1
        NonStandard = 1
        Standard = 0
    End Enum

    Public Enum HP
        ' The Explorer i10's 1200 RPM horsepowers are 0 to 4 (1/5, 1/3, 1/2, 3/4, 1 as its list orders them) and its
        ' 1800 RPM ones above 6, as its PWM panel takes Horsepower > 6 for an 1800 RPM motor.
        ' The endura Pro screen writes the _TwelveHundred/_EighteenHundred_New names and shows them again as its Def_ and _SP_NM ones.
        CR34_0_045 = 0
        ''' <summary>
        ''' Each Def_ name shares its code with an _SP_NM name and a Hundred name. For example,
        ''' Def_HP, HP_050_SP_NM and Half_TwelveHundred are all 47, Def_HP_Hi_Spd, HP_050_2_SP_NM
        ''' and Half_EighteenHundred_New are all 46, and Def_OneHP, HP_100_SP_NM and
        ''' One_TwelveHundred are all 73.
        ''' </summary>
        Def_HP = 47
        Def_HP_Hi_Spd = 46
        Def_OneHP = 73
        Def_One_Third = 81
        Def_One_Third_Hi_Spd = 80
        Def_Three_Fourth = 82
        EPA = 7
        EPF = 8
        EPM = 9
        EPN = 10
        EPP = 11
        HP3900 = 12
        HP_033_2_SP_NM = 80
        HP_033_SP_NM = 81
        HP_050_2_SP_NM = 46
        HP_050_SP_NM = 47
        HP_075_SP_NM = 82
        HP_0_33 = 18
        HP_0_5 = 19
        HP_0_75 = 20
        HP_1 = 21
        HP1 = 21
        HP_100_SP_NM = 73
        HP_1_2 = 23
        ''' <summary>
        ''' The 1200 RPM codes run 0 to 4 and the 1800 RPM codes run 25 to 34. For example,
        ''' HP_1_OVER_3_1200 is 1, which passes no Horsepower &gt; 6 test, while HP_1_OVER_3_1800 is
        ''' 29, which does.
        ''' </summary>
        HP_1_OVER_1_1200 = 4
        HP_1_OVER_1_1800 = 25
        HP_1_OVER_2_1200 = 2
        HP_1_OVER_2_1800 = 27
        HP_1_OVER_3_1200 = 1
        HP_1_OVER_3_1800 = 29
        HP_1_OVER_5_1200 = 0
        HP_1_OVER_5_1800 = 31
        ''' <summary>
        ''' HP_34, HP_3_4 and HP3_4 all hold 32, and HP_1 and HP1 both hold 21. The codes 5, 6, 13
        ''' to 17, 22, 24, 26, 28, 30 and 33 have no name, so a loop from 0 to 148 meets values that
        ''' ToString prints as digits.
        ''' </summary>
        HP_34 = 32
        HP_3_4 = 32
        HP3_4 = 32
        HP_3_OVER_4_1200 = 3
        HP_3_OVER_4_1800 = 34
        HP_NotSet = 35
        HP_OneHalf_High = 36
        HP_OneHalf_Low = 37
        HP_OneThird_High = 38
        HP_OneThird_Low = 39
        HP_One_High = 40
        HP_One_Low = 41
        HP_ThreeQtrs_High = 42
        HP_ThreeQtrs_Low = 43
        HalfUpTo1200 = 44
        HalfUpTo1800 = 45
        Half_EighteenHundred_New = 46
        Half_TwelveHundred = 47
        Horsepower_1 = 48
        Horsepower_1over2 = 49
        Horsepower_1over3 = 50
        Horsepower_1over5 = 51
        Horsepower_3over4 = 52
        Horsepower_N1over2 = 53
        Horsepower_N1over3 = 54
        Horsepower_N1over5 = 55
        Horsepower_N3over4 = 56
        None = 57
        NotSet = 58
        One = 59
        OneExtraSpecial = 60
        OneFifteenth = 61
        OneHalf = 62
        One_Half = 62
        OneSpecial = 63
        OneTenth = 64
        OneThird = 65
        One_Third = 65
        OneThirdSpecial = 66
        OneUpTo1200 = 67
        OneUpTo1800 = 68
        One_Fifth = 69
        oneFifth = 69
        One_Fifth_1800RPM = 70
        One_Half_1800RPM = 71
        One_Third_1800RPM = 72
        One_TwelveHundred = 73
        QuarterHP = 74
        SyMax_i56 = 75
        THREEQ_G_B = 76
        ThirdUpTo1200 = 77
        ThirdUpTo1800 = 78
        ThirdUpTo1800SpecialCE = 79
        Third_EighteenHundred_New = 80
        Third_TwelveHundred = 81
        ThreeQtr_TwelveHundred = 82
        ThreeQuarter = 83
        ThreeQuarterShortStack = 84
        ThreeQuarterSpecial = 85
        ThreeQuarterUpTo1200 = 86
        ThreeQuarters = 87
        Three_Quarters = 87
        ThreeQuaterSpecial = 88
        Three_Quarters_1800RPM = 89
        UnavHP10 = 90
        Unknown = 91
        VAR_HP_1_2 = 92
        VAR_HP_1_3 = 93
        VAR_HP_3_4 = 94
        _3_4_HD_42__650937U = 95
        hpPoint3 = 96
        hpPoint3_1800 = 97
        hpPoint5 = 98
        hpPoint5_1800 = 99
        hpPoint75 = 100
        hpQuarter = 101
        hp_10 = 102
        lorrovex_10 = 103
        lorrovex_15 = 104
        oneEight = 105
        oneEight_1800 = 106
        oneHalf_1800 = 107
        oneQuarter = 108
        oneQuarter_1800 = 109
        oneSixth = 110
        oneThird_1800 = 111
        oneThird_CE_Only = 112
        one_1800 = 113
        one_HiTorque = 114
        threeFourths = 115
        threeFourths_1800 = 116
        threeFourths_LongStack = 117
        Five_Eigth = 118
        Five_Eigth_1800RPM = 119
        HALF_G_B = 120
        HP_1_10 = 121
        HP_1_15 = 122
        HP_1_20 = 123
        HP_1_2_Special = 124
        HP_1_3 = 125
        HP_1_3_Special = 126
        HP_1_4 = 127
        HP_1_4_B_Special = 128
        HP_1_5 = 129
        HP1_5 = 129
        HP_1_5_Special = 130
        HP_1_6 = 131
        HP_1_8 = 132
        HP_1_8_A = 133
        HP_1_8_A_Special = 134
        HP_3_4_ExtraSpecial = 135
        HP_3_4_Special = 136
        HP_3_7 = 137
        Horsepower_1over40 = 138
        Horsepower_N1over40 = 139
        Not_Programmed = 140
        _030_Inline = 141
        _040_Inline = 142
        _050_Inline = 143
        _060_Inline = 144
        _071_Belt_Drive = 145
        _090_Belt_Drive = 146
        _090_Belt_Drive_LoSpeed = 147
        _115_Inline = 148
    End Enum

    Public Enum Line_Master_Mode
        ' Master and Non-Master as the G line lists give them; G used for zone control is Module_Selectable (Zoning).
        MASTER_MODE = 0
        Master = 0
        Module_Selectable = 2
        NON_MASTER_MODE = 1
        NonMaster = 1
        Non_Master = 1
        Zoning = 2
    End Enum

    Public Enum MotorVoltageType
        ' v120 to v460 follow the nameplate voltage list, which the airflow form stores as its index + 1.
        Voltage230Unknown = 0
        v120 = 1
        v240 = 2
        v277 = 3
        v460 = 4
        ''' <summary>
        ''' _460 (5) and _575 (6) are codes separate from v460 (4), so a test for v460 does not
        ''' match _460.
        ''' </summary>
        _460 = 5
        _575 = 6
    End Enum

    ''' <summary>
    ''' Only KComb and K_Comb (10) and KFan and K_Fan (11) are aliases. Comb is 1,
    ''' Combination_Factor is 2 and KComb is 10, which are three different values for similar names.
    ''' </summary>
    Public Enum Multiplier_K_Factor
        Air = 0
        Comb = 1
        Combination_Factor = 2
        DeHum = 3
        EM = 4
        Emerg = 5
        Emergency_Factor = 6
        Fan_Factor = 7
        Hum = 8
        Humidity_Factor = 9
        KComb = 10
        K_Comb = 10
        KFan = 11
        K_Fan = 11
        K_2SpdHi = 12
        K_2SpdLo = 13
        K_DeHum = 14
        K_Emerg = 15
        Low_Speed_1_Cooling_Factor = 16
        Low_Speed_2_Cooling_Factor = 17
        TwoSpdHi = 18
        TwoSpdLo = 19
        Y1Y2 = 20
        YlineOnly = 21
    End Enum

    ''' <summary>
    ''' The thirteen codes from 0 to 12 are distinct. Cool (0), CoolZone (1) and K_Cool (9) do not
    ''' compare equal, and the Emerg, HP and Heat families are split the same way.
    ''' </summary>
    Public Enum Multiplier_K_Zone
        Cool = 0
        CoolZone = 1
        EM = 2
        Emerg = 3
        EmergencyZone = 4
        Heat = 5
        HeatPump = 6
        HeatPumpZone = 7
        HeatZone = 8
        K_Cool = 9
        K_Emerg = 10
        K_HP = 11
        K_Heat = 12
    End Enum

    Public Enum Off_Delay
        ''' <summary>
        ''' Each member's code equals its numeric suffix, from 0 to 15. These are separate from the
        ''' top-level OffDelayValues codes.
        ''' </summary>
        OffDelay0 = 0
        OffDelay1 = 1
        OffDelay2 = 2
        OffDelay3 = 3
        OffDelay4 = 4
        OffDelay5 = 5
        OffDelay6 = 6
        OffDelay7 = 7
        OffDelay8 = 8
        OffDelay9 = 9
        OffDelay10 = 10
        OffDelay11 = 11
        OffDelay12 = 12
        OffDelay13 = 13
        OffDelay14 = 14
        OffDelay15 = 15
    End Enum

    Public Enum OperatingMode
        ' The MPT 2.8 screen writes 0 (PWM_Eff) for variable speed, 1 (Variable_Speed) for discrete speeds and 5 for no run.
        ' The SyMAX i56 screen writes DiscreteTap and Default_Curve for the modes it reads back as DiscreteSpeed and NoRun.
        ' Its signal types PWM, 0-10Vdc, 4-20mA are written as UserSpecified_Curve, _PWM, _Freq and read back as PWM, ANALOG,
        ' FrequencyDemand, each one of the variable-speed modes (PID_Follower, variableSpeed, PID_Leader) it shows as such.
        AUTO_SWITCH = 0
        AutoSwitch = 0
        Analog = 1
        ApplicationMode = 5
        Autoswitch_PWM_EVRALIX = 2
        Blower_Only = 3
        CT_Mode = 4
        Cab = 6
        Clockwise = 7
        Consistent = 8
        Constant_Speed_Mode_Active = 9
        Current = 5
        CustomerDefined = 5
        DTH = 10
        Default_Curve = 5
        DigitalSerialInterface = 12
        DisSpeeds = 13
        Discrete = 14
        DiscreteSpeed = 15
        Discrete_Speed = 15
        DiscreteSpeedMode = 16
        DiscreteSpeeds = 17
        Discrete_Speeds = 17
        DiscreteTap = 15
        Discrete_Speed_Mode_Active = 19
        DontCare = 5
        EP = 20
        EVRALIX = 21
        EVRALIX_Control = 22
        Emergency = 23
        FanOnly = 24
        KTSSystemMode = 5
        MOTOR_TEST = 25
        Manual = 26
        ModeFastIdle = 27
        ModeIsochronous = 5
        ModeNormal = 28
        ModePWM = 29
        ModeTorqueControl = 30
        ModeVoltageControl = 31
        ''' <summary>
        ''' Code 5 has many names, including every "no run" and "not set" spelling. An OperatingMode
        ''' that is never assigned holds 0, though, which is AUTO_SWITCH, AutoSwitch and PWM_Eff,
        ''' not 5. The codes 11, 18, 41, 54 to 56, 62, 68 and 71 have no name.
        ''' </summary>
        NONE = 5
        NO_RUN_MODE = 32
        Nidec = 33
        NoRun = 5
        No_Run = 34
        Normal = 5
        NotConstantSpeed = 5
        NotDefined = 5
        NotSet = 5
        Not_Programmed = 5
        OFF = 35
        OFF_MODE = 5
        OffOnly = 36
        OpNotSet = 5
        OperatorInterface = 37
        POT = 38
        POT_DS = 39
        PWMEnable = 40
        PWM_Eff = 0
        PulseWidthModulated = 42
        Serial = 43
        SpecPWM = 44
        SpecTorque = 45
        SpeedTrq = 46
        Stall = 47
        TSTAT_CONTROLLED = 48
        Tap = 49
        Thermostat = 50
        Tstat = 51
        TstatManual = 52
        Undefined = 53
        ''' <summary>
        ''' Because PWM, PID_Follower and UserSpecified_Curve are all 69, and FrequencyDemand,
        ''' PID_Leader and UserSpecified_Freq are all 70, a Select Case with separate Case clauses
        ''' for two of these runs only the first. ToString may print any of the shared names.
        ''' </summary>
        UserSpecified_Curve = 69
        UserSpecified_Freq = 70
        UserSpecified_PWM = 1
        VRelay = 57
        VSPD_EN_3P0 = 58
        VSPD_NO_EN_3P0 = 59
        VSpd = 60
        VarSpeed = 61
        VariableSpeed = 1
        Variable_Speed = 1
        VariableSpeedRegulation = 63
        Variable_With_Enable = 64
        Variable_Without_Enable = 65
        VspeedManual = 66
        neither_operating_mode_is_active = 5
        zero = 5
        DiscreteInput = 67
        Discrete_Input = 67
        FrequencyDemand = 70
        PID_Follower = 69
        PID_Leader = 70
        PWM = 69
        SerialInput = 72
        Serial_Input = 72
        Speed = 73
        Torque = 74
    End Enum

    Public Enum Output_Mode
        ' Codes follow the order of each product's output list: DEC Star's Dis…EON_Blink (the 5P0's Off and 2.3 blink take its codes),
        ' the 3P0's Off, RPM_MODE, Blink_Code; the 59 and the 42fr/MPT 2.9 editors name the same codes.
        ' The Explorer i10's report speed No/Yes are its aux output Off/RPM Mode; the SyMAX i56's Off/RPM are its list's 0/1.
        ' The endura Pro screen writes Output_TAP4/Disabled and shows them again as OneTap_Sec/NoTaps.
        Blink = 2
        Blink_Code = 2
        Blink_Mode = 2
        CS1042 = 1
        Configured = 4
        Constant = 5
        Control_Mode = 6
        [Default] = 7
        Dis = 0
        Disabled = 9
        Discrete = 10
        Dual_MODE = 0
        EON_Blink = 6
        Flow_Mode = 13
        Legacy_Blink = 5
        ''' <summary>
        ''' The Limit pairs share codes 1, 2 and 3. Code 1 is also RPM_MODE, CS1042 and
        ''' Speed_Output, and code 2 is also the Blink names, so the stored value alone does not
        ''' show which product's name was meant.
        ''' </summary>
        Limit_OverSpeed = 1
        Limit_over_Speed = 1
        Limit_OverUnderSpeed = 3
        Limit_over_under_Speed = 3
        Limit_UnderSpeed = 2
        Limit_under_Speed = 2
        LoadModulationSpeed = 18
        LocalPower = 19
        M0_to_5V = 20
        M0_to_75mV = 21
        Mode_2p3_Blink = 5
        MotorSpeed = 0
        None = 24
        ''' <summary>
        ''' Code 0 is Off, Dis, Dual_MODE, MotorSpeed, Open_Collector_Output and Tachometer_Input,
        ''' and it is also the default. Not every code up to 58 is named; for instance 8, 11 and 12
        ''' have none.
        ''' </summary>
        Off = 0
        On_During_Adjust = 26
        Open_Collector_Output = 0
        OutputMode_Disabled = 28
        OutputMode_Tach = 29
        Output_TAP4 = 30
        PWM_Out = 31
        Pulse_AutoEnabled_NonActive = 32
        Pulse_Disabled = 33
        Pulse_Enabled_Active = 34
        Pulse_Enabled_NonActive = 35
        RPM = 4
        RPM_MODE = 1
        RPM_Out = 38
        Report_Speed = 39
        Serial_TX_Only = 4
        Speed_Output = 1
        SystemMaxMode = 42
        Tach_Out = 43
        Tachometer_Input = 0
        Voltage_Out = 45
        eHall = 46
        eOFF = 47
        eTach = 48
        High_Range = 49
        Low_Range = 50
        NoTaps = 9
        OneTap_Sec = 30
        Constant_Output = 53
        Data = 54
        Pulse_HiLine = 55
        Word = 56
        Discrete_Speeds = 57
        Dynamic_Output = 58
    End Enum

    ''' <summary>
    ''' Only FullOff and Full_Off (3) and FullOn and Full_On (4) are aliases. Every other code from
    ''' 0 to 38 has one name, and First is the default.
    ''' </summary>
    Public Enum PWMDemandLevel
        First = 0
        Fixed_1 = 1
        FullDemand = 2
        FullOff = 3
        Full_Off = 3
        FullOn = 4
        Full_On = 4
        FullOnDemand = 5
        FullOutput = 6
        HV = 7
        High = 8
        LV = 9
        LimitDmd1 = 10
        LimitDmd2 = 11
        Low = 12
        MAX = 13
        MAX_AIR_DEMAND = 14
        MIN = 15
        MaxDemand = 16
        Max_Point = 17
        MinDemand = 18
        MinMaxSpeedDemand = 19
        Min_Point = 20
        OFF_AIR_DEMAND = 21
        Off0 = 22
        OffAtInvertedMaxDemand = 23
        OffDemand = 24
        OffSpeedDemand = 25
        OnAtMaxDemand = 26
        OutOfDemand = 27
        PartialWindow = 28
        Second = 29
        SpeedRangeLowerBound = 30
        SpeedRangeUpperBound = 31
        TurnOff = 32
        Variable_Max = 33
        Variable_Speed_Off = 34
        cMaximum = 35
        cMinimum = 36
        ePWM_HiSpeed = 37
        ePWM_LowSpeed = 38
    End Enum

    Public Enum PWM_Frequency_Range
        ' Every product's frequency list has the low range at index 0 and the high range at 1.
        HZ_UP_TO_100 = 0
        HZ_UP_TO_110 = 1
        ''' <summary>
        ''' Codes follow the list index, not the frequency. Hertz_60_Hz is 0 and Hertz_50_Hz is 1,
        ''' so the higher code carries the lower frequency name.
        ''' </summary>
        Hertz_50_Hz = 1
        Hertz_60_Hz = 0
        High = 1
        Low = 0
        Range_66_58_107_7HZ = 1
        Range_66_58_93_2HZ = 0
        high_70_110 = 1
        low_70_93 = 0
    End Enum

    Public Enum ProductType
        ''' <summary>
        ''' Unknown is the only member and the default (0).
        ''' </summary>
        Unknown = 0
    End Enum

    Public Enum ProductTypes
        All = 0
        ''' <summary>
        ''' All_OutdoorPremium takes the value of CR142R, which is 21, even though CR142R is
        ''' declared later. LCDiagnostics and Explorer_i10 also hold 21, so a test for Explorer_i10
        ''' is also true for a CR142R value.
        ''' </summary>
        All_OutdoorPremium = CR142R
        Aux1 = 2
        AuxX13 = 3
        BC034 = 4
        BG1_12A = 5
        BG1_21A = 6
        BK91 = 7
        BK92 = 8
        BLDC_Commercial = 9
        BigBlock = 10
        BigBlock_B22 = 11
        BigFrog20 = 12
        Buffalo = 13
        CD14 = 14
        CD15 = 15
        CF3 = 16
        CF35 = 17
        CLV_ENDURA = 18
        CLV_ENDURA_PRO = 19
        CM_3P = 20
        CR142R = 21
        CR142_ICE = 22
        CR_142_ICE = 22
        CR142_LORROVEX = 23
        CR_142_Lorrovex = 23
        ''' <summary>
        ''' CR59 is 26, the same as CR59_ICE and CR_59_HRV_ICE, while CR_59 is 24 and CR59_3_0 is
        ''' 25. The spellings with and without an underscore compare differently.
        ''' </summary>
        CR59 = 26
        CR_59 = 24
        CR59_3_0 = 25
        CR59_ICE = 26
        CR59_LORROVEX = 27
        CR_59_Arctic = 28
        CR_59_HRV_ICE = 26
        CTKOBX = 30
        ComfortNXT = 31
        DC3Phase = 32
        DECStar = 33
        DEC_STAR = 33
        DECStarZH = 34
        DEC_STAR_EVRALIX = 35
        DEC_Star_protocol_EVRALIX = 36
        DPMPT = 37
        Decimal59_H = 38
        Dynamics3Phase = 39
        ECM = 40
        ECM1100 = 41
        ECM1200 = 42
        ECM13 = 43
        ECM142R = 44
        ECM_142R = 44
        ECM1_5 = 45
        ECM2P3_IPM = 46
        ECM2_3 = 47
        ECM2_5 = 48
        ECM3 = 49
        ECM5_5 = 50
        ECMC = 51
        ECMI = 52
        ECMPWR = 53
        ECMSIX100SRC060A = 54
        ECMSIXSX = 55
        ECMSRPM_BLDC = 56
        ECMSupply = 57
        ECMUV = 58
        ECM_2P3 = 59
        ECM_2P5_3P5 = 60
        ECM_CRENDURAPRO_2_0a = 61
        ECM_CRENDURAPRO_2_0a_V18 = 62
        ECM_CRENDURA_2_0a = 63
        ECM_DB = 64
        ECM_HD = 65
        ECM_HV = 66
        ECM_Modbus = 67
        ECM_PLUS = 68
        ECM_PLUSmkII = 69
        ECM_PSC = 70
        ECM_Select = 71
        ECM_Variable = 72
        ECM_adv_fan = 73
        ECM_adv_fan_II = 74
        ECM_adv_mv_mm_II = 75
        ECM_adv_pquseries_II = 76
        ECM_adv_pump_II = 77
        ECM_adv_valve = 78
        ECM_adv_valve_II = 79
        ECMtr = 80
        ECWPM = 81
        ENMDet = 82
        EONLite = 83
        EON_C = 84
        EonC = 84
        EON_Plus = 85
        ESP = 86
        Eagle_T609 = 87
        EcmC142ICE = 88
        EcmC142R = 89
        EcmC59H = 90
        EcmC59ICE = 91
        EcmDscStar = 92
        EcmEonC = 93
        EcmK = 94
        EcmP_adv_1 = 95
        EcmX = 96
        ''' <summary>
        ''' Edge shares 0 with All, FH_16_Turtle and Commander. A ProductTypes field left at its
        ''' default therefore equals all four, and ToString may print any one of them.
        ''' </summary>
        Edge = 0
        Endura = 98
        EnduraOne = 99
        EnduraPro = 100
        Endura_Pro = 100
        Endura_42fr = 101
        Epic = 102
        Evap = 103
        FENVOVEL = 104
        FENVOVEL_GE = 105
        FENVOVEL_Unconfigured = 106
        FH_16_Turtle = 0
        FH_16_Xterior = 108
        FH_18 = 109
        FURNACE = 110
        Falcon = 111
        FalconHD = 112
        Franklin_Open_Loop_Control_Board_Pro_MPTL_Format = 113
        GAMUT = 114
        GECM = 115
        GS10_AC = 116
        GS10_DC = 117
        GS12 = 118
        GS4_AC = 119
        GS4_DC = 120
        G_xXi_AC = 121
        GandalfET = 122
        GenI_Endura = 123
        GenericPumpMotor = 124
        HIGH_TORQUE = 125
        HTPRO = 126
        HVAC_ECM2_5Tr = 127
        HVAC_ECMT = 128
        HYBRID_PRO = 129
        Hydrofoil = 130
        ICM_2_0 = 131
        ICM_2_1_PSC2 = 132
        ICM_42FR = 133
        INTEGRATED_HEAT = 134
        INTEGRATED_IAQ_PAR = 135
        Ice142 = 136
        Interrogations2 = 137
        Intruder = 138
        Invertor = 139
        LCDiagnostics = CR142R
        LECM = 141
        LabTest59 = 142
        LeapFrog_Select = 143
        ''' <summary>
        ''' Leapfrog is 181, which is also PRP4600HpnAmpMPT, not the next code after LeapFrog_Select
        ''' (143).
        ''' </summary>
        Leapfrog = 181
        Lincoln = 145
        LuxTract = 146
        Lux_DL300 = 147
        MARS = 148
        MCM = 149
        MODMCM = 150
        ''' <summary>
        ''' MPT_28 and MPT_2_8 hold 99, the same code as EnduraOne.
        ''' </summary>
        MPT_28 = 99
        MPT_2_8 = 99
        MPT_29 = 152
        MPT_Large_Dual_Slope = 153
        MPT_Large_Single_Slope = 154
        MPT_Liquid_Primary_Closed_Loop_Board_Pro = 155
        MPT_Liquid_Primary_Open_Loop_Board_Pro = 156
        MPT_Liquid_Secondary_Open_Loop_Board_Pro = 157
        MULTIPLEX = 158
        MotorCapacitor = 159
        MultiAxis = 160
        Nivek = 161
        NoCommModule = 162
        NoProductSet = 163
        No_Product_Type = 164
        None = 165
        NotSelected = 166
        Null = 167
        ODP_1K = 168
        ODP_2K = 169
        OldECM = 170
        PC = 171
        PH2P3 = 172
        PHX13 = 173
        PIKA = 174
        PM = 175
        PM908 = 176
        PQ = 177
        PQ_adv_1 = 178
        PQ_adv_Pump = 179
        PQ_adv_fan = 180
        PRP4600HpnAmpMPT = 181
        PSC = 182
        PSC_5 = 183
        PSC_Blower = 184
        PSC_Ctr_142A = 185
        PSC_Ctr_142B = 186
        PSC_FENVOVEL = 187
        PSCtl_142A = 188
        PSCtl_142B = 189
        PermanentSplitCapacitor = 190
        RabbitET = 191
        RabbitHighSpeed = 192
        RatchetSpaceHeater = 193
        Regal = 194
        Roadfan = 195
        SMD_1K = 196
        SMD_2K = 197
        SPA = 200
        Sen13 = 199
        SpaECM = 200
        SupplyBLDC = 201
        SyMAX_i56 = 202
        SyMaxI56 = 202
        TAO_DL2000 = 203
        TRAC_4x4_Brighton = 204
        TacomaEv = 205
        ThinkTank3 = 206
        Three_Point_Zero = 207
        Trunk_Air = 208
        UNKNOWN = 209
        UV = 210
        Unconfigured = 211
        UnknownProductType = 212
        UserScan = 213
        VARIABLE_SPEED = 214
        VENTVAR_VANE_UNIT = 215
        VIT = 216
        VS0250 = 217
        VS0350 = 218
        VS0450 = 219
        VS0500 = 220
        VS0800 = 221
        VS1HighEndController = 222
        VS3 = 223
        VSP = 224
        VSP3 = 225
        VSP5 = 226
        Vectran19 = 227
        Viper = 228
        X13 = 229
        X13Commercial = 230
        X13_Commercial = 230
        X13CommercialMAC = 231
        X13LowEndController = 232
        X13MultiSpeed = 233
        X13R = 234
        X13SingleSpeed = 235
        X25 = 236
        X2_142R = 237
        X2_142R_XM = 238
        XH11 = 239
        XP10 = 240
        aspiratorPump = 241
        eBlakBox = 242
        endura_DD = 243
        endura_ICM1 = 244
        endura_ICM1_DL = 245
        endura_Pool = 246
        generic_254class = 247
        iMND3 = 248
        ice59VacumPump = 249
        meta = 250
        multipulse = 251
        ''' <summary>
        ''' stdX13_3_0 takes 49, the value of ECM3, and stdX13_5_0 takes 80, the value of ECMtr.
        ''' This leaves 252 and 254 without a name.
        ''' </summary>
        stdX13_3_0 = 49
        stdX13_42fr = 253
        stdX13_5_0 = 80
        stdX13_5_9 = 255
        stdX13_5_9_CR_ICE = 256
        tX1_ECM = 257
        thinkTank = 258
        ''' <summary>
        ''' Each name in this block reuses an earlier code unless its value is new. BG1_DECSTAR is
        ''' DECStar (33), CMC_DECSTAR_Lite is DEC_STAR_EVRALIX (35), CR142_Arctic is CR142_LORROVEX
        ''' (23), CR142_GAS is CR142_ICE (22), CRD is CR59_3_0 (25) and CRD3 is ThinkTank3 (206).
        ''' </summary>
        BG1_DECSTAR = 33
        CMC_DECSTAR_Lite = 35
        CR142_Arctic = 23
        CR142_GAS = 22
        CRD = 25
        CRD3 = 206
        Commander = 0
        ECM_3P0 = 266
        ECM_59 = 267
        ECM_5P0 = 268
        ECM_CR142 = 269
        ECM_CR142_5000_000 = 270
        ECM_CR59_ICE = 271
        ECM_CR59_LORROVEX = 272
        Explorer_i10 = 21
        Explorer_i13 = 274
        Explorer_i13_HV = 275
        ''' <summary>
        ''' Explorer_i20 shares 104 with FENVOVEL, and MPT_35 and MPT_3_5 share 83 with EONLite.
        ''' </summary>
        Explorer_i20 = 104
        MBT_MPT29 = 277
        MPT_35 = 83
        MPT_3_5 = 83
        SYMAXi_56E_WithEE = 279
        SYMAXi_56E_WithHall = 280
        SYMAXi_5_6E = 281
        caps1 = 282
        AC_AI_MOTOR_CONTROLLER = 283
        AI_MOTOR_CONTROLLER = 284
        BLDC_AI_MOTOR_CONTROLLER = 285
        Cassini = 286
        Other_Series = 287
        PWM_SERVO_CONTROLLER = 288
        QA = 289
        SMU_Package = 290
        TrueCoat = 291
        VSSC_Package = 292
        ''' <summary>
        ''' ICM is 59, the value of ECM_2P3.
        ''' </summary>
        ICM = 59
    End Enum

    ''' <summary>
    ''' PWMDemandLevel1 (0) and PWMDemandLevel2 (29) hold the same numbers as PWMDemandLevel.First
    ''' and PWMDemandLevel.Second, so a cast between the two enums keeps those two levels.
    ''' </summary>
    Public Enum R4_Application
        PWMDemandLevel1 = 0
        PWMDemandLevel2 = 29
    End Enum

    Public Enum RegulationMode
        ' eTorque, ePower and eSpeed are the FENVOVEL's regulation codes, in the order its screen reads them.
        AirFlowSensing = 0
        Airflow = 1
        Airflow_CFM = 2
        CFM = 3
        CFM_Mode = 4
        CONSTANT_CFM_MODE = 5
        CONSTANT_SPEED_MODE = 6
        CONSTANT_TORQUE_MODE = 7
        Flow = 8
        Pressure = 9
        RegulateToAirflow = 10
        RegulateToTorque = 11
        SP0 = 12
        Speed = 13
        SpeedCFM = 14
        SpeedRegulation = 15
        TORQUE_MODE = 16
        TP0 = 17
        Torque = 18
        TorqueRegulation = 19
        Torque_ftlb = 20
        OZFT = 21
        Standard = 22
        VSpd = 23
        ''' <summary>
        ''' The FENVOVEL codes overlap the first three members. eTorque shares 0 with
        ''' AirFlowSensing, ePower shares 1 with Airflow, and eSpeed shares 2 with Airflow_CFM.
        ''' Codes 24 to 26 have no name.
        ''' </summary>
        ePower = 1
        eSpeed = 2
        eTorque = 0
        Direct = 27
        ExternalInput = 28
        Power = 29
        Regulated = 30
        Reg_99_11HP = 31
        Reg_95_25HP = 32
        Reg_90_25Hp = 33
        Reg_50_25HP = 34
        Reg_45_25HP = 35
    End Enum

    Public Enum RelayState
        ''' <summary>
        ''' TStat is the only member and the default (0).
        ''' </summary>
        TStat = 0
    End Enum

    Public Enum Rotation_Direction
        ''' <summary>
        ''' The clockwise names all share 0 and the counter-clockwise names all share 1. These match
        ''' SessionInfo.DirectionOfRotationOptions, so a cast between the two keeps the direction.
        ''' CW_Lo (2), ReverseRotation (8) and NormalRotation (11) are codes of their own.
        ''' </summary>
        CCW = 1
        CW = 0
        CW_Lo = 2
        ClockWise = 0
        CounterClockWise = 1
        CounterClowkwise = 1
        Direction_CCW = 1
        Direction_CW = 0
        ReverseRotation = 8
        eClockwise = 0
        eCounterClockwise = 1
        NormalRotation = 11
    End Enum

    Public Enum Slew_Rate
        ' The sixteen rates of the motor's four-bit slew code, 3.8 s to 191.7 s, under each product's names:
        ' Slew_3_8s…Slew_191_7s, SR_3_8…SR_191_7, Slow/Sr1…Sr14/Fast, S0…S15, SLEW_3_8…, Seconds_3_8…, Seconds_3_8_0…Seconds_191_7_15,
        ' T3_5…T3818, Fastest_8_4ms…Slowest_191_7ms, ToMilliseconds250…ToMilliseconds14_, Rate1…Rate16, Slew_Rate_0…15 and
        ' LookupInput/Table01…Table15, each in its screen's or analyzer's list order. The variable-speed names Slew_RPM_p_Step0…15
        ' and slew_rate_3_2…slew_rate_163_8 are the same sixteen codes. DEC Star's None, Quarter, Half, Full are 0 to 3.
        ' Same (the off slew as the on slew) is 0.
        ' The profile slews are indexes of their lists: Off, Fifteen_seconds, Thirty_seconds, One_second (0, 15, 30, 60) and Same_as_On, s60.
        EighthGear_83_5ms = 8
        EleventhGear_113_2ms = 11
        Fast = 15
        Fastest_8_4ms = 0
        Fifteen_seconds = 1
        FifthGear_56_5ms = 5
        FirstGear_19_5ms = 1
        FourteenthGear_175_7ms = 14
        FourthGear_49_4ms = 4
        LookupInput = 0
        NinthGear_91_5ms = 9
        Quarter = 1
        Rate1 = 0
        Rate10 = 9
        Rate11 = 10
        Rate12 = 11
        Rate13 = 12
        Rate14 = 13
        Rate15 = 14
        Rate16 = 15
        Rate2 = 1
        Rate3 = 2
        Rate4 = 3
        Rate5 = 4
        Rate6 = 5
        Rate7 = 6
        Rate8 = 7
        Rate9 = 8
        ''' <summary>
        ''' Each product's name for one rate holds the same code. For example, 4 is S4, Sr4, Rate5,
        ''' Table04, SLEW_45_6, SR_45_6, Seconds_45_6_4, Slew_45_6s, T456, FourthGear_49_4ms,
        ''' Slew_RPM_p_Step4, Slew_Rate_4 and slew_rate_39_0.
        ''' </summary>
        S0 = 0
        S1 = 1
        S10 = 10
        S11 = 11
        S12 = 12
        S13 = 13
        S14 = 14
        S15 = 15
        S2 = 2
        S3 = 3
        S4 = 4
        S5 = 5
        S6 = 6
        S7 = 7
        S8 = 8
        S9 = 9
        SLEW_106_5 = 11
        SLEW_119_8 = 12
        SLEW_13 = 1
        SLEW_136_9 = 13
        SLEW_159_7 = 14
        SLEW_191_7 = 15
        SLEW_25_9 = 2
        SLEW_35_5 = 3
        SLEW_3_8 = 0
        SLEW_45_6 = 4
        SLEW_53_2 = 5
        SLEW_59_9 = 6
        SLEW_68_5 = 7
        SLEW_79_9 = 8
        SLEW_87_1 = 9
        SLEW_95_8 = 10
        SR_106_5 = 11
        SR_119_8 = 12
        SR_136_9 = 13
        SR_13_0 = 1
        SR_159_7 = 14
        SR_191_7 = 15
        SR_25_9 = 2
        SR_35_5 = 3
        SR_3_8 = 0
        SR_45_6 = 4
        SR_53_2 = 5
        SR_59_9 = 6
        SR_68_5 = 7
        SR_79_9 = 8
        SR_87_1 = 9
        SR_95_8 = 10
        SecondGear_30_7ms = 2
        Seconds_106_5 = 11
        Seconds_106_5_11 = 11
        Seconds_119_8 = 12
        Seconds_119_8_12 = 12
        Seconds_136_9 = 13
        Seconds_136_9_13 = 13
        Seconds_13_0 = 1
        Seconds_13_1 = 1
        Seconds_159_7 = 14
        Seconds_159_7_14 = 14
        Seconds_191_7 = 15
        Seconds_191_7_15 = 15
        Seconds_25_9 = 2
        Seconds_25_9_2 = 2
        Seconds_35_5 = 3
        Seconds_35_5_3 = 3
        Seconds_3_8 = 0
        Seconds_3_8_0 = 0
        Seconds_45_6 = 4
        Seconds_45_6_4 = 4
        Seconds_53_2 = 5
        Seconds_53_2_5 = 5
        Seconds_59_9 = 6
        Seconds_59_9_6 = 6
        Seconds_68_5 = 7
        Seconds_68_5_7 = 7
        Seconds_79_9 = 8
        Seconds_79_9_8 = 8
        Seconds_87_1 = 9
        Seconds_87_1_9 = 9
        Seconds_95_8 = 10
        Seconds_95_8_10 = 10
        SeventhGear_74_2ms = 7
        SixthGear_64_2ms = 6
        Slew_106_5s = 11
        Slew_119_8s = 12
        Slew_136_9s = 13
        Slew_13_0 = 1
        Slew_13_0s = 1
        Slew_159_7s = 14
        Slew_191_7s = 15
        Slew_25_9s = 2
        Slew_35_5s = 3
        Slew_3_8s = 0
        Slew_45_6s = 4
        Slew_53_2s = 5
        Slew_59_9s = 6
        Slew_68_5s = 7
        Slew_79_9s = 8
        Slew_87_1s = 9
        Slew_95_8s = 10
        Slew_RPM_p_Step0 = 0
        Slew_RPM_p_Step08 = 8
        Slew_RPM_p_Step1 = 1
        Slew_RPM_p_Step10 = 10
        Slew_RPM_p_Step11 = 11
        Slew_RPM_p_Step12 = 12
        Slew_RPM_p_Step13 = 13
        Slew_RPM_p_Step14 = 14
        Slew_RPM_p_Step15 = 15
        Slew_RPM_p_Step2 = 2
        Slew_RPM_p_Step3 = 3
        Slew_RPM_p_Step4 = 4
        Slew_RPM_p_Step5 = 5
        Slew_RPM_p_Step6 = 6
        Slew_RPM_p_Step7 = 7
        Slew_RPM_p_Step9 = 9
        Slew_Rate_0 = 0
        Slew_Rate_1 = 1
        Slew_Rate_10 = 10
        Slew_Rate_11 = 11
        Slew_Rate_12 = 12
        Slew_Rate_13 = 13
        Slew_Rate_14 = 14
        Slew_Rate_15 = 15
        Slew_Rate_2 = 2
        Slew_Rate_3 = 3
        Slew_Rate_4 = 4
        Slew_Rate_5 = 5
        Slew_Rate_6 = 6
        Slew_Rate_7 = 7
        Slew_Rate_8 = 8
        Slew_Rate_9 = 9
        Slow = 0
        Slowest_191_7ms = 15
        Sr1 = 1
        Sr10 = 10
        Sr11 = 11
        Sr12 = 12
        Sr13 = 13
        Sr14 = 14
        Sr2 = 2
        Sr3 = 3
        Sr4 = 4
        Sr5 = 5
        Sr6 = 6
        Sr7 = 7
        Sr8 = 8
        Sr9 = 9
        T1000 = 7
        T1263 = 8
        T13 = 1
        T1411 = 9
        T1563 = 10
        T1745 = 11
        T1951 = 12
        T2381 = 13
        T26 = 2
        T2872 = 14
        T328 = 3
        T3818 = 15
        T3_5 = 0
        T456 = 4
        T656 = 5
        T812 = 6
        Table01 = 1
        Table02 = 2
        Table03 = 3
        Table04 = 4
        Table05 = 5
        Table06 = 6
        Table07 = 7
        Table08 = 8
        Table09 = 9
        Table10 = 10
        Table11 = 11
        Table12 = 12
        Table13 = 13
        Table14 = 14
        Table15 = 15
        TenthGear_101_2ms = 10
        ThirdGear_40_5ms = 3
        ThirteenthGear_148_3ms = 13
        ''' <summary>
        ''' In the numbered ToMilliseconds names the code is one more than the number.
        ''' ToMilliseconds1_ is 2 and ToMilliseconds14_ is 15, while ToMilliseconds250 is 0 and
        ''' ToMilliseconds500_ is 1.
        ''' </summary>
        ToMilliseconds10_ = 11
        ToMilliseconds11_ = 12
        ToMilliseconds12_ = 13
        ToMilliseconds13_ = 14
        ToMilliseconds14_ = 15
        ToMilliseconds1_ = 2
        ToMilliseconds250 = 0
        ToMilliseconds2_ = 3
        ToMilliseconds3_ = 4
        ToMilliseconds4_ = 5
        ToMilliseconds500_ = 1
        ToMilliseconds5_ = 6
        ToMilliseconds6_ = 7
        ToMilliseconds7_ = 8
        ToMilliseconds8_ = 9
        ToMilliseconds9_ = 10
        TwelfthGear_128_4ms = 12
        slew_rate_102_4 = 12
        slew_rate_117_0 = 13
        slew_rate_11_1 = 1
        slew_rate_136_5 = 14
        slew_rate_163_8 = 15
        slew_rate_22_1 = 2
        slew_rate_30_3 = 3
        slew_rate_39_0 = 4
        slew_rate_3_2 = 0
        slew_rate_45_5 = 5
        slew_rate_51_2 = 6
        slew_rate_58_5 = 7
        slew_rate_68_3 = 8
        slew_rate_74_5 = 9
        slew_rate_81_9 = 10
        slew_rate_91_0 = 11
        ''' <summary>
        ''' The DEC Star and profile-slew names reuse the low codes of the four-bit rates. Quarter
        ''' and Fifteen_seconds are 1, like SLEW_13, and One_second and Full are 3, like SLEW_35_5.
        ''' The number alone does not tell these readings apart, and ToString may print any of the
        ''' names that share it.
        ''' </summary>
        Full = 3
        Half = 2
        None = 0
        Off = 0
        One_second = 3
        Same = 0
        Same_as_On = 0
        Thirty_seconds = 2
        s60 = 1
    End Enum

    ''' <summary>
    ''' HighSpeed and High_Speed share 2, but High is 1 and High_Speed_Motor is 3. Low is 4 while
    ''' LowSpeed is 8.
    ''' </summary>
    Public Enum Speed_Range
        Bipolar = 0
        High = 1
        High_Speed = 2
        HighSpeed = 2
        High_Speed_Motor = 3
        Low = 4
        Normal_Speed = 5
        Regular_Speed_Motor = 6
        SingleTone = 7
        LowSpeed = 8
        HighSpeedRange60 = 9
    End Enum

    Public Enum Tap
        ''' <summary>
        ''' Tap numbers 1 to 8 carry every letter, digit and Speed spelling. For example, A, TA,
        ''' TapA, Tap_A, One, Tap1, TAP_1, Speed1 and SpeedSet1 are all 1, and Off, T0, Tap0 and
        ''' motorstart are 0. TapF is 27, not 6. The special taps run 20 to 30, and 9 to 19 have no
        ''' name.
        ''' </summary>
        A = 1
        AllTaps = 20
        B = 2
        C = 3
        ColdWeatherTap1 = 21
        ColdWeatherTap2 = 22
        ColdWeatherTap3 = 23
        ColdWeatherTap4 = 24
        D = 4
        Five = 5
        Four = 4
        HV_DL_Speed1 = 1
        HV_DL_Speed2 = 2
        HV_DL_Speed3 = 3
        LevelOtrHV = 25
        LvSpeed1 = 1
        LvSpeed2 = 2
        LvSpeed3 = 3
        LvSpeed4 = 4
        LvSpeed5 = 5
        NotSet = 26
        Off = 0
        One = 1
        Speed1 = 1
        Speed2 = 2
        Speed3 = 3
        Speed4 = 4
        Speed5 = 5
        Speed6 = 6
        SpeedSet1 = 1
        SpeedSet2 = 2
        SpeedSet3 = 3
        SpeedSet4 = 4
        SpeedSet5 = 5
        T0 = 0
        T1 = 1
        T2 = 2
        T3 = 3
        T4 = 4
        T5 = 5
        T6 = 6
        T7 = 7
        T8 = 8
        TA = 1
        TAP_1 = 1
        Tap1 = 1
        TAP_2 = 2
        Tap2 = 2
        TAP_3 = 3
        Tap3 = 3
        TAP_4 = 4
        Tap4 = 4
        TAP_5 = 5
        Tap5 = 5
        TB = 2
        TC = 3
        TD = 4
        Tap0 = 0
        Tap_0 = 0
        Tap6 = 6
        Tap7 = 7
        Tap8 = 8
        TapA = 1
        Tap_A = 1
        TapB = 2
        Tap_B = 2
        TapC = 3
        Tap_C = 3
        TapD = 4
        Tap_D = 4
        TapF = 27
        Tap_V = 28
        Tap_Vb = 29
        Tap_Vc = 30
        Three = 3
        Two = 2
        motorstart = 0
    End Enum

    Public Enum TapSource
        X10 = 0
    End Enum

    Public Enum TapState
        ' An active (Undefined) tap is 0, an unused tap 1 and an output tap 2, as the X13 and Endura Pro screens test them; the SyMAX i56 fills as enabled the taps it writes as Active.
        Activated = 0
        Active = 0
        ActiveTap = 0
        ''' <summary>
        ''' Codes 6, 12, 14 and 15 have no name. Inactive (7), Off (10) and disabled (17) are
        ''' separate from Unused (1). An unset TapState is 0, which is Active, Enabled and
        ''' Undefined.
        ''' </summary>
        ActiveWithoutSignal = 3
        Configurable = 4
        Deleted = 5
        Enabled = 0
        Inactive = 7
        Locked = 8
        MotorControl = 9
        Off = 10
        [On] = 11
        Output = 2
        Output12VDCCtlTap = 13
        Undefined = 0
        Unused = 1
        Used = 16
        disabled = 17
    End Enum

    Public Enum Test_Mode
        ' Codes follow the test-mode list: unused (Normal), 70% torque (Torque70), AuxOut=Blink, freeze (Torque68).
        Blink = 2
        No_test_mode_selected = 0
        Normal = 0
        Freeze_in_place = 3
        ''' <summary>
        ''' Seventy_Percent_allowed_Torque and Torque70 share 1, and Freeze_in_place and Torque68
        ''' share 3. An unset Test_Mode is 0, which is Normal and No_test_mode_selected.
        ''' </summary>
        Seventy_Percent_allowed_Torque = 1
        Torque68 = 3
        Torque70 = 1
    End Enum

    Public Enum Timeout_Mode
        ''' <summary>
        ''' Disable is 0, so timeouts read as disabled until Enable (1) is stored.
        ''' </summary>
        Disable = 0
        Enable = 1
    End Enum

    Public Enum UnitsType
        ''' <summary>
        ''' CFM (20) and CFM_uS (8) are different codes, and so are CMH (16) and CMH_uS (3), and
        ''' NewtonMeter (40) and NewtonMeters (41). The English names share 1, the metric names
        ''' share 2, and PERCENT and Percentage share the default 0. Codes 9, 23, 35 and 38 have no
        ''' name.
        ''' </summary>
        CFM = 20
        CFM_uS = 8
        CMH = 16
        CMH_uS = 3
        CurrentUnits = 4
        DISPLACEMENT = 5
        DegF = 6
        Disp = 7
        ENGLISH = 1
        Eng_Units = 1
        EnglishMetric = 10
        Float = 11
        Foot_lb = 12
        Hz = 13
        Imperial = 14
        Internal = 15
        METRIC = 2
        NativeUnits = 17
        Normal = 18
        OZ_FT = 19
        PERCENT = 0
        PWM = 21
        Pct_Full_Scale = 22
        Percentage = 0
        RPM_100 = 24
        SAE = 25
        SI = 26
        SpecifyPercent = 27
        SpecifyTorque = 28
        SpeedInPctOfFull = 29
        StandardOrEnglish = 30
        Torque = 31
        TorqueInOzIn = 32
        TorqueOrAirflow = 33
        count = 34
        englishUnits = 1
        inNewton = 36
        inOzFT = 37
        metricUnits = 2
        Metric_Units = 2
        ptScale = 39
        NewtonMeter = 40
        NewtonMeters = 41
        TorqueUnits = 42
        inBytes = 43
        System = 44
    End Enum

End Class

Partial Public Class UserMemoryLeapfrog
    Public Enum BlowerTypes
        ''' <summary>
        ''' sSF is the only member and the default (0).
        ''' </summary>
        sSF = 0
    End Enum

    Public Enum CFMRatings
        ''' <summary>
        ''' x50 is the only member and the default (0).
        ''' </summary>
        x50 = 0
    End Enum

End Class

Partial Public Class UserMemory_MPT_29
    Public Enum TapLimit
        ''' <summary>
        ''' MinLimit is 0 and MaxLimit is 1, so a value can serve as an index into a two-element
        ''' min/max pair.
        ''' </summary>
        MinLimit = 0
        MaxLimit = 1
    End Enum

End Class

Namespace ZALVOLOR.Airflow
    Partial Public Class Optimization
        Public Enum CalculationModeOptions
            ''' <summary>
            ''' Four distinct modes from 0 to 3. CalculateA0A2A4 is the default.
            ''' </summary>
            CalculateA0A2A4 = 0
            CalculateBothConstants = 1
            Manual_CCFM = 2
            Manual_Chi_Squared = 3
        End Enum

        Public Enum SolutionMethodOptions
            ''' <summary>
            ''' NonLinearRegression is 0, so it is the method an unassigned option holds.
            ''' </summary>
            NonLinearRegression = 0
            Powell = 1
        End Enum

    End Class
End Namespace

Namespace ZALVOLOR.Airflow
    Partial Public Class OptimizationInput
        Public Enum PointsTypeOptions
            ''' <summary>
            ''' Torque is 0 and so the default. Map is 2 here but 5 in
            ''' SessionStep.OperatingModeOptions, so casting one to the other does not keep Map.
            ''' </summary>
            Torque = 0
            Airflow = 1
            Map = 2
            FlatLine = 3
        End Enum

    End Class
End Namespace

Namespace ZALVOLOR.Airflow
    Partial Public Class Point
        Public Enum WeightOptions
            ''' <summary>
            ''' High is 0 and Normal is 2, so a WeightOptions value never assigned holds High, not
            ''' Normal.
            ''' </summary>
            High = 0
            Low = 1
            Normal = 2
            Group = 3
        End Enum

    End Class
End Namespace

Namespace ZALVOLOR.Airflow
    Partial Public Class SessionInfo
        Public Enum CutbackSlopeOptions
            ''' <summary>
            ''' Two naming families each cover every code from 0 to 23, and each code has exactly
            ''' one Slope_ name. For example, 0 is L, c00_to_the_hundredth and Slope_16ms1, and 9 is
            ''' d05_to_the_tenth and Slope_128ms1. The Slope_ numbers do not rise with the code:
            ''' Slope_32ms1 is 1 and Slope_4ms1 is 3.
            ''' </summary>
            L = 0
            c00_to_the_hundredth = 0
            c01_to_the_hundredth = 1
            c02_to_the_hundredth = 2
            c03_to_the_tenth = 3
            c04_to_the_hundredth = 4
            c05_to_the_hundredth = 5
            c06_to_the_hundredth = 6
            c07_to_the_tenth = 7
            c08_to_the_hundredth = 8
            c10_to_the_hundredth = 10
            c11_to_the_tenth = 11
            c12_to_the_tenth = 12
            c18_to_the_hundredth = 18
            c20_to_the_hundredth = 20
            c21_to_the_hundredth = 21
            c22_to_the_hundredth = 22
            d05_to_the_tenth = 9
            d100_to_the_hundredth = 23
            d13_to_the_hundredth = 13
            d14_to_the_hundredth = 14
            d15_to_the_hundredth = 15
            d16_to_the_hundredth = 16
            d17_to_the_hundredth = 17
            d19_to_the_hundredth = 19
            Slope_128ms1 = 9
            Slope_12ms1 = 19
            Slope_16ms1 = 0
            Slope_20ms1 = 12
            Slope_250ms1 = 11
            Slope_256ms1 = 10
            Slope_2ms1 = 4
            Slope_30ms1 = 14
            Slope_31ms1 = 15
            Slope_32ms1 = 1
            Slope_35ms1 = 13
            Slope_3ms1 = 5
            Slope_44ms1 = 16
            Slope_4ms1 = 3
            Slope_5ms1 = 17
            Slope_60ms1 = 18
            Slope_64ms1 = 2
            Slope_6ms1 = 6
            Slope_73ms1 = 20
            Slope_7ms1 = 7
            Slope_8ms1 = 8
            Slope_93ms1 = 22
            Slope_94ms1 = 21
            Slope_95ms1 = 23
        End Enum

        Public Enum DirectionOfRotationOptions
            Clockwise = 0
            CW = 0
            CounterClockwise = 1
        End Enum

        Public Enum HorsepowerOptions
            ' The form stores the HP its combo's label stands for (frmAirflowCalc.Horsepower) and looks the label up by these.
            One = UserMemory.HP.One
            OneHalf = UserMemory.HP.OneHalf
            OneThird = UserMemory.HP.OneThird
            ThreeQuarter = UserMemory.HP.threeFourths
            Between_1_And_3 = UserMemory.HP.One
            Less_Than_1_4 = UserMemory.HP.OneFifteenth
            One_Fifth = UserMemory.HP.OneFifteenth
            ''' <summary>
            ''' The literal values do not follow UserMemory.HP. Cast to it, 7 reads as EPA, 9 as
            ''' EPM, 20 as HP_0_75 and 21 as HP_1, and 16 has no name there.
            ''' </summary>
            One_Fifth_Special = 7
            One_Half = UserMemory.HP.OneHalf
            One_Half_Above_1200_RPM = UserMemory.HP.oneHalf_1800
            One_Point_Eight = 9
            One_Quarter = UserMemory.HP.oneQuarter
            One_Sixth = UserMemory.HP.oneSixth
            One_Special = UserMemory.HP.one_1800
            One_Tenth = UserMemory.HP.OneTenth
            One_Third = UserMemory.HP.OneThird
            One_Third_CE = UserMemory.HP.oneThird_CE_Only
            One_Third_Special = UserMemory.HP.oneThird_1800
            Other_Motor = 16
            Three_Quarter = UserMemory.HP.threeFourths
            Three_Quarter_New = UserMemory.HP.threeFourths_1800
            Three_Quarter_Long_Stack = UserMemory.HP.threeFourths_LongStack
            ''' <summary>
            ''' One_1200 is one_HiTorque (114). Three_4th_1050 and Three_Quarter_Long_Stack both
            ''' hold threeFourths_LongStack (117).
            ''' </summary>
            One_1200 = UserMemory.HP.one_HiTorque
            One_2000 = 20
            One_3rd_2700 = 21
            Three_4th_1050 = UserMemory.HP.threeFourths_LongStack
            One_Eighth = UserMemory.HP.oneEight
            One_Eighth_Special = UserMemory.HP.oneEight_1800
            One_Quarter_Special = UserMemory.HP.oneQuarter_1800
        End Enum

        Public Enum VoltageOptions
            ' The form stores the MotorVoltageType of the nameplate voltage chosen (0 before one is).
            Voltage230Unknown = UserMemory.MotorVoltageType.Voltage230Unknown
            ''' <summary>
            ''' The names differ in voltage but take MotorVoltageType's codes, so v115 is v120 (1)
            ''' and v230 is v240 (2). A cast between the two enums keeps the choice.
            ''' </summary>
            v115 = UserMemory.MotorVoltageType.v120
            v230 = UserMemory.MotorVoltageType.v240
            v277 = UserMemory.MotorVoltageType.v277
            v460 = UserMemory.MotorVoltageType.v460
        End Enum

    End Class
End Namespace

Namespace ZALVOLOR.Airflow
    Partial Public Class SessionStep
        Public Enum OperatingModeOptions
            ''' <summary>
            ''' Code 0 covers the torque names together with CFM, PreAirflowMode and
            ''' MotorAdjustmentMode. Code 1 is Airflow, AirflowMode and CCFM, CFM_RPM is 2 and Map
            ''' is 5. Codes 3 and 4 have no name.
            ''' </summary>
            ConstantTorque = 0
            Torque = 0
            Torque_Setpoint = 0
            Airflow = 1
            AirflowMode = 1
            CFM = 0
            CCFM = 1
            CFM_RPM = 2
            PreAirflowMode = 0
            MotorAdjustmentMode = 0
            Map = 5
        End Enum

    End Class
End Namespace

''' <summary>The operating-mode bits a program of the older model file format maps its mode to when it is opened.</summary>
Public Module ECM_Enumerations
    ''' <summary>
    ''' Each constant is a distinct power of two from &amp;H1 to &amp;H100, nine single bits, so
    ''' they combine with Or and are tested with And. For example, vbTstat Or vbSerialCommand is
    ''' &amp;H104 (260), and (&amp;H104 And vbPWM_0_10V) is 0.
    ''' </summary>
    Public Const vbPWM_Heat_Cool_Program As Integer = &H1
    Public Const vbPWM_H_T_ As Integer = &H2
    Public Const vbTstat As Integer = &H4
    Public Const vbPWM_PSC_HC_Program As Integer = &H8
    Public Const vbPWM_Cool_Only As Integer = &H10
    Public Const vbNoRun_Program As Integer = &H20
    Public Const vbPWM_0_10V As Integer = &H40
    Public Const vbPWM_4_20mA As Integer = &H80
    Public Const vbSerialCommand As Integer = &H100
End Module
