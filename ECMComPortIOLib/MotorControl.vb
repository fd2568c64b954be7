Imports ECM_Objects
Imports ProductTypes = ECM_Objects.UserMemory.ProductTypes

''' <summary>
''' Runs one motor for an airflow session through a CommManager in passthrough mode, in the
''' protocol family the motor answers to.
''' </summary>
Public Class MotorControl

    ''' <summary>
    ''' Protected so that MotorControlTM can send its own commands through the same connection.
    ''' </summary>
    Protected ReadOnly m_Comm As CommManager
    ''' <summary>
    ''' The protocol family that the motor reported. CreateInstance sets it after construction.
    ''' Every command goes out in this family, and the value 0 makes Send refuse to transmit.
    ''' </summary>
    Protected m_Family As Integer
    ''' <summary>
    ''' Either the type the motor reported or, when the motor could not be identified, the fallback
    ''' type the caller gave.
    ''' </summary>
    Private m_ProductType As ProductTypes = ProductTypes.UnknownProductType
    Private m_Identified As Boolean

    ''' <summary>
    ''' Instances come from CreateInstance, which fills in the family and the product type after
    ''' this constructor runs.
    ''' </summary>
    Protected Sub New(ByVal comm As CommManager)
        m_Comm = comm
    End Sub

    ''' <summary>
    ''' Connects (if needed), identifies the motor and returns its controller: a MotorControlTM for
    ''' motors on the V2 protocol, else a MotorControl. productType stands when the motor cannot be
    ''' identified. Throws CommException when the programming interface module does not answer.
    ''' </summary>
    Public Shared Function CreateInstance(ByVal comm As CommManager, ByVal productType As ProductTypes) As MotorControl
        ' An existing connection is reused. A connect is tried only when there is none, and the
        ' following check throws if that attempt failed.
        If Not comm.Connected Then comm.ConnectToPI(True, False)
        If Not comm.Connected Then Throw New ECM_Toolbox_Exception_Lib.CommException(comm.ErrorMessage)
        Dim found As ProductTypes
        ' The identified type is kept only when it is known. Otherwise the caller's productType
        ' stands in (see below).
        comm.DetermineMPT(found, 0, 0, True)
        ' Passthrough is entered only when it is not already active, so calling CreateInstance
        ' again on the same CommManager does not enter it twice.
        If Not comm.PassthroughModeActive Then comm.EnterPIPassthroughMode(True, True)
        ' The family is asked for once passthrough is active. It decides both the subclass and the
        ' framing of every later command.
        Dim family As Integer = comm.RequestCommunicationProtocolVersion(0)

        ' Only family V2 gets MotorControlTM. ClimateTalk, V1, 0 and any other value get the base
        ' class.
        Dim mc As MotorControl = If(family = CommManager.V2, New MotorControlTM(comm), New MotorControl(comm))
        mc.m_Family = family
        mc.m_Identified = found <> ProductTypes.UnknownProductType
        ' For example, if no motor answers and the caller passes ECM2_5, MotorProductType is
        ' ECM2_5 and IsMotorIdentified is False.
        mc.m_ProductType = If(mc.m_Identified, found, productType)
        Return mc
    End Function

    Public ReadOnly Property MotorProductType() As ProductTypes
        Get
            Return m_ProductType
        End Get
    End Property

    Public ReadOnly Property IsMotorIdentified() As Boolean
        Get
            Return m_Identified
        End Get
    End Property

    ''' <summary>
    ''' When the motor was not identified, this reflects the caller's fallback type rather than the
    ''' motor.
    ''' </summary>
    Public ReadOnly Property Is2P5Motor() As Boolean
        Get
            Return m_ProductType = ProductTypes.ECM2_5 OrElse m_ProductType = ProductTypes.ECM_2P5_3P5
        End Get
    End Property

    Public ReadOnly Property Protocol() As CommManager.MotorProtocols
        Get
            ' A family of 0 or any unlisted value maps to Unknown.
            Select Case m_Family
                Case CommManager.V1 : Return CommManager.MotorProtocols.Single_Wire
                Case CommManager.V2 : Return CommManager.MotorProtocols.Five_Wire
                Case CommManager.ClimateTalkProtocol : Return CommManager.MotorProtocols.ProgrammableHVAC
                Case Else : Return CommManager.MotorProtocols.Unknown
            End Select
        End Get
    End Property

    Protected Function Send(ByVal command As Protocol_V2.t_commands, ParamArray data() As Byte) As Boolean
        ' With no known family nothing is sent. The caller gets False, the same result as a
        ' command the motor did not acknowledge.
        If m_Family = 0 Then Return False
        Return m_Comm.Acknowledged(m_Family, 0, command, data)
    End Function

    Private Shared Function ToByte(ByVal value As Double) As Byte
        ' Int rounds toward negative infinity before the value is clamped to 0..255. For example,
        ' -0.5 gives -1 and then 0, and 300.7 gives 300 and then 255.
        Return CByte(Math.Max(0, Math.Min(255, Int(value))))
    End Function

    ''' <summary>Puts the motor in a known state: stopped, no demand.</summary>
    Public Function Initialize() As Boolean
        ' AndAlso skips the torque demand when the stop is not acknowledged.
        Return StopMotor() AndAlso SetTorqueDemand(0)
    End Function

    Public Function SetRotation(ByVal direction As CommManager.RotDirs) As Boolean
        Return Send(Protocol_V2.t_commands.CMD_SET_ROTATION, CByte(direction))
    End Function

    ''' <summary>The motor takes the cutback speed in units of 256/22 rpm.</summary>
    Public Function SetCutbackSpeed(ByVal speed As Short) As Boolean
        ' For example, 1000 rpm gives 1000 × 22 / 256 = 85.94, which is sent as 85. Speeds above
        ' about 2967 rpm send 255, and negative speeds send 0.
        Return Send(Protocol_V2.t_commands.CMD_SET_CUTBACK_SPEED, ToByte(speed * 22 / 256))
    End Function

    Public Function SetCutbackSlope(ByVal slope As UserVariable.PercentCutBackSlope) As Boolean
        Return Send(Protocol_V2.t_commands.CMD_SET_CUTBACK_SLOPE, CByte(slope))
    End Function

    Public Function SetMaxAirFlow(ByVal cfm As Short) As Boolean
        Return Send(Protocol_V2.t_commands.CMD_SET_MAX_AIRFLOW, CommManager.WordBytes(cfm))
    End Function

    ''' <summary>Four constants as the V2 blower-constant packet carries them: (A1-1)·255, A2·255, log2(1/A3)/2·4096 (high, low), A4·255/2.</summary>
    Public Function SetBlowerConstants(ByVal a1 As Single, ByVal a2 As Single, ByVal a3 As Single, ByVal a4 As Single) As Boolean
        ' Zero or a negative a3 returns False without sending anything.
        If a3 <= 0 Then Return False ' log2(1/A3) has no value to send
        ' For example, a3 = 0.25 gives log2(4) / 2 × 4096 = 4096, which is sent as 16, 0. An a3
        ' above 1 makes k3 negative and sends its two's-complement bytes; a3 = 4 gives -4096,
        ' which is sent as 240, 0. Only the low 16 bits of k3 go out.
        Dim k3 As Integer = CInt(Int(Math.Log(1 / a3) / Math.Log(2) / 2 * 4096))
        ' Adding 0.5 makes ToByte's floor round to the nearest value. For example, a1 = 1.5 gives
        ' 127.5 + 0.5 = 128.
        Return Send(Protocol_V2.t_commands.CMD_SET_BLOWER_CONSTANTS, ToByte((a1 - 1) * 255 + 0.5), ToByte(a2 * 255 + 0.5),
                    CByte((k3 >> 8) And 255), CByte(k3 And 255), ToByte(a4 * 255 / 2 + 0.5))
    End Function

    ''' <summary>Seven constants (CCFM2) as IEEE singles.</summary>
    Public Function SetBlowerConstants(ByVal a0 As Single, ByVal a1 As Single, ByVal a2 As Single, ByVal a3 As Single, ByVal a4 As Single,
                                       ByVal a5 As Single, ByVal a6 As Single, ByVal productType As String) As Boolean
        Dim data As New List(Of Byte)
        ' Seven singles at four bytes each make a 28-byte payload, in BitConverter's machine byte
        ' order, ordered a0 through a6.
        For Each a As Single In New Single() {a0, a1, a2, a3, a4, a5, a6}
            data.AddRange(BitConverter.GetBytes(a))
        Next
        Return Send(Protocol_V2.t_commands.CMD_SET_BLOWER_CONSTANTS_7, data.ToArray())
    End Function

    ''' <summary>Torque demand in percent; the motor takes tenths of a percent.</summary>
    Public Function SetTorqueDemand(ByVal percent As Single) As Boolean
        ' For example, 12.5 % is sent as 125. CInt rounds half to even, so 12.25 % gives 122.5 and
        ' is sent as 122.
        Return Send(Protocol_V2.t_commands.CMD_SET_TORQUE_DEMAND, CommManager.WordBytes(CInt(percent * 10)))
    End Function

    Public Function SetAirFlowDemand(ByVal cfm As Short) As Boolean
        Return Send(Protocol_V2.t_commands.CMD_SET_AIRFLOW_DEMAND, CommManager.WordBytes(cfm))
    End Function

    Public Function SetSpeedDemand(ByVal rpm As Integer) As Boolean
        Return Send(Protocol_V2.t_commands.CMD_SET_SPEED_DEMAND, CommManager.WordBytes(rpm))
    End Function

    Public Function SetSpeedLoopConstants(ByVal proportional As Byte, ByVal integral As Byte, ByVal derivative As Byte) As Boolean
        Return Send(Protocol_V2.t_commands.CMD_SET_SPEED_LOOP, proportional, integral, derivative)
    End Function

    Public Function StartMotor() As Boolean
        ' ClimateTalk motors start through the run/stop command with a run byte. The other
        ' families use the dedicated start command.
        If m_Family = CommManager.ClimateTalkProtocol Then Return Send(Protocol_V2.t_commands.CMD_RUN_STOP, CByte(CommManager.RunStop.RunSpeed1))
        Return Send(Protocol_V2.t_commands.CMD_START_MOTOR)
    End Function

    Public Function StopMotor() As Boolean
        ' The stop follows the same family split as StartMotor.
        If m_Family = CommManager.ClimateTalkProtocol Then Return Send(Protocol_V2.t_commands.CMD_RUN_STOP, CByte(CommManager.RunStop.Stop))
        Return Send(Protocol_V2.t_commands.CMD_STOP_MOTOR)
    End Function

    ''' <summary>Status flags: 16 cutback speed reached, 1 cutback temperature reached.</summary>
    Public Function RequestStatus() As Integer
        Dim d() As Byte = m_Comm.MotorCommand(m_Family, 0, Protocol_V2.t_commands.CMD_GET_STATUS)
        ' Only the first reply byte is used. No reply or an empty reply gives 0, which reads the
        ' same as no flags set.
        Return If(d Is Nothing OrElse d.Length = 0, 0, d(0))
    End Function

    Public Function RequestSpeed() As Integer
        Return m_Comm.WordRequest(m_Family, 0, Protocol_V2.t_commands.CMD_GET_SPEED)
    End Function

    Public Function RequestTorque() As Double
        ' Converts tenths of a percent to percent. For example, a reply of 125 gives 12.5.
        Return m_Comm.WordRequest(m_Family, 0, Protocol_V2.t_commands.CMD_GET_TORQUE) / 10.0R
    End Function

    Public Function RequestMultReadings() As CommManager.MultipleReadings
        Return m_Comm.Readings(m_Family, 0)
    End Function

    Public Function RequestControllerRevision() As Integer
        Return m_Comm.WordRequest(m_Family, 0, Protocol_V2.t_commands.CMD_GET_CONTROLLER_REVISION)
    End Function

    Public Function RequestControllerType() As Integer
        Return m_Comm.WordRequest(m_Family, 0, Protocol_V2.t_commands.CMD_GET_CONTROLLER_TYPE)
    End Function

    Public Function RequestSerialNumber() As String
        Return m_Comm.SerialNumber(m_Family, 0)
    End Function

    Public Function IsRBCECMMotor(ByVal revision As String, ByVal serial As String, ByVal type As String) As Boolean
        Return m_Comm.IsRBCECMMotor(m_Family, 0, revision, serial, type)
    End Function

End Class

''' <summary>A motor on the V2 protocol, which may take the seven CCFM2 constants.</summary>
Public Class MotorControlTM
    Inherits MotorControl

    ''' <summary>
    ''' Friend, so within this library only CreateInstance constructs it, after the motor reports
    ''' family V2.
    ''' </summary>
    Friend Sub New(ByVal comm As CommManager)
        MyBase.New(comm)
    End Sub

    Public Function IsCCFM2Supported() As Boolean
        Dim d() As Byte = m_Comm.MotorCommand(m_Family, 0, Protocol_V2.t_commands.CMD_GET_CCFM2_SUPPORT)
        ' Support is reported only by a nonzero first reply byte. No reply counts as unsupported.
        Return d IsNot Nothing AndAlso d.Length > 0 AndAlso d(0) <> 0
    End Function

End Class
