''' <summary>
''' The memory map of a product's user memory: every parameter with its offset and size in the image, one
''' table row each (ID, Parameter, Offset_Dec, Parameter_Size B/W/L/A, GUI_Lab, Parameter_Description). The Lab
''' editors' columns (Parameter_Default and its _1_4, _1_2, _1_3, _3_4 horsepower variants, Units, External_Min_Value,
''' External_Max_Value, Internal_Min_Value, Internal_Max_Value) are there too, null in every row as no map here holds them.
''' </summary>
Partial Public Class EEMap

    ''' <summary>
    ''' One map entry, whose bytes run from Offset for Width times Count bytes; diagnostic aliases
    ''' in the map point at the same instance rather than a copy.
    ''' </summary>
    Public Class Parameter
        Public Property ID As Integer
        Public Property Name As String
        Public Property Offset As Integer
        ''' <summary>B = byte, W = word, L = 4-byte real, A = 16 ASCII characters.</summary>
        Public Property Size As String
        Public Property Count As Integer

        ''' <summary>
        ''' Any size letter other than B, W or L takes 16 bytes, so an unknown letter is laid out
        ''' like an A string.
        ''' </summary>
        Public ReadOnly Property Width As Integer
            Get
                Select Case Size
                    Case "B" : Return 1
                    Case "W" : Return 2
                    Case "L" : Return 4
                    Case Else : Return 16
                End Select
            End Get
        End Property

        ''' <summary>
        ''' The index wraps by Count: with Offset 10, Size W and Count 4, index 5 gives 5 Mod 4 = 1
        ''' and 10 + 1 * 2 = 12. A Count of 0 raises DivideByZeroException, and a negative index
        ''' leaves a negative remainder, which lands before Offset.
        ''' </summary>
        Public Function OffsetOf(index As Integer) As Integer
            Return Offset + (index Mod Count) * Width
        End Function
    End Class

    ''' <summary>
    ''' Holds one map per memory type, built on first request and then shared by every caller, so
    ''' its table and parameters are common to all images of that type.
    ''' </summary>
    Private Shared ReadOnly s_Maps As New Dictionary(Of Type, EEMap)
    ''' <summary>
    ''' Case-insensitive, so names that differ only in case are one key; it holds both the real
    ''' parameters and the diagnostic aliases.
    ''' </summary>
    Private ReadOnly m_Params As New Dictionary(Of String, Parameter)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly m_Table As New DataTable("EEMap")

    Public ReadOnly Property Size As Integer
    Public ReadOnly Property MapType As Integer

    Public Shared Function ForType(t As Type) As EEMap
        SyncLock s_Maps
            If Not s_Maps.ContainsKey(t) Then s_Maps(t) = New EEMap(t)
            Return s_Maps(t)
        End SyncLock
    End Function

    Private Sub New(t As Type)
        m_Table.Columns.Add("ID", GetType(Integer))
        m_Table.Columns.Add("Parameter", GetType(String))
        m_Table.Columns.Add("Offset_Dec", GetType(Integer))
        m_Table.Columns.Add("Parameter_Size", GetType(String))
        m_Table.Columns.Add("GUI_Lab", GetType(String))
        m_Table.Columns.Add("Parameter_Description", GetType(String))
        For Each name As String In {"Parameter_Default", "Parameter_Default_1_4", "Parameter_Default_1_2", "Parameter_Default_1_3", "Parameter_Default_3_4",
                                    "Units", "External_Min_Value", "External_Max_Value", "Internal_Min_Value", "Internal_Max_Value"}
            m_Table.Columns.Add(name, GetType(String))
        Next
        ' The ID key is what lets GetRowForID find a row with Rows.Find.
        m_Table.PrimaryKey = {m_Table.Columns("ID")}
        ' Array.IndexOf gives -1 when the type's name is not in MapTypes.
        _MapType = Array.IndexOf(MapTypes, t.Name)
        Dim offset As Integer = 0
        ' Each entry is name:size:count, and parameters are laid end to end: entries "A:W:2" then
        ' "B:L:1" put A at 0 (4 bytes) and B at 4, making Size 8.
        For Each entry As String In ParametersOf(t)
            Dim f() As String = entry.Split(":"c)
            ' The ID comes from the dictionary's count, so a repeated name replaces the earlier
            ' parameter and reuses its ID, and the row add then fails on the primary key.
            Dim p As New Parameter With {.ID = m_Params.Count + 1, .Name = f(0), .Offset = offset, .Size = f(1), .Count = CInt(f(2))}
            m_Params(p.Name) = p
            offset += p.Width * p.Count
            m_Table.Rows.Add(p.ID, p.Name, p.Offset, p.Size, "Y", f(0).Replace("_", " "))
        Next
        _Size = offset
        ' Aliases are added only after the loop, so they neither shift the count-based IDs nor add
        ' rows. An alias whose target is absent is skipped, and an alias equal to a real name
        ' replaces that name in lookups.
        For Each entry As String In DiagnosticNames.Split(";"c)
            Dim f() As String = entry.Split("="c)
            If m_Params.ContainsKey(f(1)) Then
                For Each name As String In f(0).Split(","c)
                    m_Params(name) = m_Params(f(1))
                Next
            End If
        Next
    End Sub

    ''' <summary>The diagnostic screen's names (names=parameter), each with the ID of the parameter whose value its row shows.</summary>
    Private Const DiagnosticNames As String = "eeTime_pwrd_L=TotalTimePowered;eeTime_run_L=TotalRunTime;eeTiminband1_L=TotalTimeOver100PctPower;" &
        "eeTime_p80_L=TotalTimeOver80PctPower;eeTiminband2_L=TotalTimeOver60PctPower;eeTime_cutb_L=TotalTimeInCutbackRegion;" &
        "eeTime_tcutb_L=TotalTimeInCutbackTemperature;eeRun_Cycles_L=TotalGoodStarts;eeOOP_count,eeOOP_count_L=TotalOutOfPositionEvents;" &
        "eeReset_count_L=TotalTimesThruInitialization;eeStall_count_L=TotalStallEvents;eeOsc_count=TotalOscillatorStopEvents;" &
        "eeLockout_count=TotalULLockouts;eeNak_count_L=TotalBadSerialPackets;eeWwdg_count_L=TotalWindowWatchdogShutdownEvents;" &
        "eeThm_shock_L=ThermalShockCount;eeOpenP_count=OpenPhaseDetectCount;eeRev_count=ReverseStartAttemptCount;" &
        "eeMax_temp=TemperatureMaxRecorded;eeTime_mxtmp_L=TemperatureMaxRecordedTime;eeMin_temp=TemperatureMinRecorded;" &
        "eeTime_mntmp_L=TemperatureMinRecordedTime;eeMax_busV=BusVoltageMaxRecorded;eeTime_mxbusv_L=BusVoltageMaxRecordedTime;" &
        "eeProgBy=LastProgrammedBy;eeMfrDate0=ControlManufacturedDate;eeMotrFixt=TestCellNumberMotor;eeContFixt=TestCellNumberControl;" &
        "eeICT_Fixt=TestCellNumberICT;eeTestCount=TestCountMotor;eePassmarks,eePassmarksNew=PassMarks;eePassmarksNew_0=PassedBurnIn;" &
        "eePassmarksNew_1=PassedControlTestInitialRead;eePassmarksNew_2=PassedControlTestHipot;eePassmarksNew_3=PassedMotorTestInitialRead;" &
        "eePassmarksNew_4=PassedMotorTestAfterBurnIn;eePassmarksNew_5=PassedCustomerInitialRead;eePassmarksNew_6=BurnedIn;" &
        "eePassmarksNew_7=PassedMotorTestHipot;eeUL_fault=ULFault;" &
        "eeLast_pout_0,eeLast_pout_1,eeLast_pout_2,eeLast_pout_3=ShaftWattsLastDataPoint;" &
        "eeLast_busV_0,eeLast_busV_1,eeLast_busV_2,eeLast_busV_3=BusVoltageLastDataPoint;" &
        "eeLast_temp_0,eeLast_temp_1,eeLast_temp_2,eeLast_temp_3=TemperatureLastDataPoint;" &
        "eeLast_torque_0,eeLast_torque_1,eeLast_torque_2,eeLast_torque_3=DemandLastDataPoint;" &
        "eeLast_time0_L,eeLast_time1_L,eeLast_time2_L,eeLast_time3_L=TimestampLastDataPoint"

    ''' <summary>ID of the parameter of that name, 0 when the map has none.</summary>
    Public Function IDOf(name As String) As Integer
        Dim p As Parameter = Nothing
        ' A null or unknown name gives 0, and an alias gives its target's ID.
        Return If(name IsNot Nothing AndAlso m_Params.TryGetValue(name, p), p.ID, 0)
    End Function

    Default Public ReadOnly Property Item(name As String) As Parameter
        Get
            ' Unlike IDOf, an unknown name throws KeyNotFoundException here.
            Return m_Params(name)
        End Get
    End Property

    Public Function OffsetOf(name As String, index As Integer) As Integer
        Return m_Params(name).OffsetOf(index)
    End Function

    Public ReadOnly Property EETable As DataTable
        Get
            ' This is the live cached table, shared by every image of this type, not a copy.
            Return m_Table
        End Get
    End Property

    Public Function GetRowForID(id As Object) As DataRow
        ' Returns Nothing when no row has that ID; id must convert to Integer.
        Return m_Table.Rows.Find(CInt(id))
    End Function

    Public Function GetParameterForID(id As Object) As String
        Dim r As DataRow = GetRowForID(id)
        Return If(r Is Nothing, Nothing, CStr(r("Parameter")))
    End Function

    ''' <summary>Name of the parameter whose bytes hold the offset, or Nothing.</summary>
    Public Function GetParameterForOffset(offset As Integer) As String
        ' An alias shares its target's Parameter, so the name returned is always one from
        ' ParametersOf. An offset at or beyond Size matches nothing.
        For Each p As Parameter In m_Params.Values
            If offset >= p.Offset AndAlso offset < p.Offset + p.Width * p.Count Then Return p.Name
        Next
        Return Nothing
    End Function

    Public Function OffsetOfParameter(parameter As String) As String
        Return m_Params(parameter).Offset.ToString()
    End Function

    Public Function ParameterHelpText(parameter As String) As String
        Dim p As Parameter = Nothing
        ' Gives "" rather than throwing, for example "Fan Speed: offset 8, 1 value(s) of 2
        ' byte(s)." for a W parameter named Fan_Speed.
        If parameter Is Nothing OrElse Not m_Params.TryGetValue(parameter, p) Then Return ""
        Return String.Format("{0}: offset {1}, {2} value(s) of {3} byte(s).", p.Name.Replace("_", " "), p.Offset, p.Count, p.Width)
    End Function

End Class
