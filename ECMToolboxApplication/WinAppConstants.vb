''' <summary>
''' Names shared by the diagnostic grids: the columns of a grid row (label, value, parameter name)
''' and the parameter names of the black-box totals.
''' </summary>
Public Module WinAppConstants

    ''' <summary>
    ''' Column indexes are zero-based, so the label sits in column 0, ahead of the value at 1 and
    ''' the parameter name at 2.
    ''' </summary>
    Public Const COL_VALUE As Integer = 1
    Public Const COL_PARAMETER_ID As Integer = 2

    ''' <summary>
    ''' Each PARAM_ID string is the exact parameter name matched against the COL_PARAMETER_ID
    ''' column. The strings do not follow the constant names, so copy each one as written and do not
    ''' derive it.
    ''' </summary>
    Public Const PARAM_ID_TOTAL_TIME_POWERED As String = "eeTime_pwrd_L"
    Public Const PARAM_ID_TOTAL_RUN_TIME As String = "eeTime_run_L"
    ''' <summary>
    ''' The over-100% and over-60% totals use band-style names, while the over-80% total uses a
    ''' time-style name.
    ''' </summary>
    Public Const PARAM_ID_TOTAL_TIME_OVER_100_PERCENT_POWER As String = "eeTiminband1_L"
    Public Const PARAM_ID_TOTAL_TIME_OVER_80_PERCENT_POWER As String = "eeTime_p80_L"
    Public Const PARAM_ID_TOTAL_TIME_OVER_60_PERCENT_POWER As String = "eeTiminband2_L"
    Public Const PARAM_ID_TOTAL_TIME_IN_CUTBACK_TEMP_REGION As String = "eeTime_cutb_L"
    ' Temperature and input power cutback share one parameter; the product decides which it counts.
    Public Const PARAM_ID_TOTAL_TIME_IN_CUTBACK_TEMP As String = "eeTime_tcutb_L"
    Public Const PARAM_ID_TOTAL_TIME_IN_CUTBACK_INPUT_POWER As String = "eeTime_tcutb_L"
    ''' <summary>
    ''' A count of events is stored under a parameter whose name starts with eeTime_.
    ''' </summary>
    Public Const PARAM_ID_TOTAL_MODULE_TRIP_EVENTS As String = "eeTime_mxtmp_L"
    Public Const PARAM_ID_TOTAL_GOOD_STARTS As String = "eeRun_Cycles_L"
    ''' <summary>
    ''' The counts with and without the _L suffix are two different parameters, not aliases.
    ''' </summary>
    Public Const PARAM_ID_TOTAL_OUT_OF_POSITION_EVENTS As String = "eeOOP_count"
    Public Const PARAM_ID_TOTAL_OUT_OF_POSITION_EVENTS_LATCHED As String = "eeOOP_count_L"
    Public Const PARAM_ID_TOTAL_TIMES_THROUGH_INITIALIZATION As String = "eeReset_count_L"
    Public Const PARAM_ID_TOTAL_STALL_EVENTS As String = "eeStall_count_L"
    Public Const PARAM_ID_TOTAL_OSCILLATOR_STOP_EVENTS As String = "eeOsc_count"
    Public Const PARAM_ID_TOTAL_UNDERLOAD_LOCKOUTS As String = "eeLockout_count"
    Public Const PARAM_ID_TOTAL_COMM_NAKS As String = "eeNak_count_L"
    Public Const PARAM_ID_TOTAL_WINDOW_WATCHDOG_SHUTDOWNS As String = "eeWwdg_count_L"
    Public Const PARAM_ID_THERMAL_SHOCK_COUNT As String = "eeThm_shock_L"
    Public Const PARAM_ID_OPEN_PHASE_DETECT_COUNT As String = "eeOpenP_count"
    Public Const PARAM_ID_REVERSE_START_ATTEMPT_COUNT As String = "eeRev_count"
    ''' <summary>
    ''' Slot n reads eeLast_time{n}_L for n from 0 to 3.
    ''' </summary>
    Public Const PARAM_ID_SLOT0_DP_TIMESTAMP As String = "eeLast_time0_L"
    Public Const PARAM_ID_SLOT1_DP_TIMESTAMP As String = "eeLast_time1_L"
    Public Const PARAM_ID_SLOT2_DP_TIMESTAMP As String = "eeLast_time2_L"
    Public Const PARAM_ID_SLOT3_DP_TIMESTAMP As String = "eeLast_time3_L"

End Module
