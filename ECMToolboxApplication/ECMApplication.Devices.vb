Imports ECM_ComPort_IO_Lib
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports LogClass = ComPortLogControl.ComPortLogControl.LogClass

Partial Public Class ECMApplication

    Private WithEvents m_ComPort As CommManager

    ''' <summary>
    ''' Registers itself as ECM_Objects.Globals.App and makes the link to the motor on the port
    ''' the settings name.
    ''' </summary>
    Public Sub New()
        ECM_Objects.Globals.App = Me
        m_ComPort = New CommManager(CInt(Settings("COMMPORT")))
    End Sub

    ''' <summary>The link to the programming module and the motor; its status lines go to LogControl.</summary>
    Public ReadOnly Property ComPort As CommManager
        Get
            Return m_ComPort
        End Get
    End Property

    ''' <summary>Settings copied from one screen to paste into another.</summary>
    Public ReadOnly Property Clipboard As New Clip_Board()

    ''' <summary>The serial log window, where there is one (internal and lab users).</summary>
    Public Property LogControl As ComPortLogControl.ComPortLogControl

    ''' <summary>Writes an information line to the serial log window, where there is one.</summary>
    Public Sub Log(ByVal message As String)
        If LogControl IsNot Nothing Then LogControl.Log(LogClass.Information, message)
    End Sub

    Private Sub m_ComPort_OnStatus(ByVal sender As CommManager, ByVal logclass As LogClass, ByVal status As String) Handles m_ComPort.OnStatus
        If LogControl IsNot Nothing Then LogControl.Log(logclass, status)
    End Sub

    Private Sub m_ComPort_OnErrorStatus(ByVal sender As CommManager, ByVal errorstatus As String, ByVal outbuf() As Byte) Handles m_ComPort.OnErrorStatus
        If LogControl IsNot Nothing Then LogControl.Log(LogClass.Status, errorstatus)
    End Sub

    ''' <summary>
    ''' Full output torque in oz-ft of a motor of this horsepower (1200 or 1800 rpm winding); 0 for
    ''' a horsepower not set. The table is the same for every product type.
    ''' </summary>
    Public Function GetFullOutputTorque(ByVal horsepower As HP, ByVal productType As ProductTypes) As Single
        Select Case horsepower
            Case HP.One, HP.HP_1, HP.hp_1, HP.HP_One_Low, HP.One_TwelveHundred, HP.Def_OneHP, HP.HP_100_SP_NM, HP.OneUpTo1200
                Return 80
            Case HP.HP_One_High, HP.one_1800, HP.OneUpTo1800
                Return 51
            Case HP.threeFourths_LongStack
                Return 64
            Case HP.ThreeQuarters, HP.ThreeQuarter, HP.threeFourths, HP.HP_0_75, HP.HP_ThreeQtrs_Low, HP.ThreeQtr_TwelveHundred,
                 HP.hpPoint75, HP.Def_Three_Fourth, HP.HP_075_SP_NM, HP.ThreeQuarterUpTo1200
                Return 60
            Case HP.HP_ThreeQtrs_High, HP.threeFourths_1800, HP.Three_Quarters_1800RPM
                Return 38
            Case HP.OneHalf, HP.HP_0_5, HP.HP_OneHalf_Low, HP.Half_TwelveHundred, HP.hpPoint5, HP.Def_HP, HP.HP_050_SP_NM, HP.HalfUpTo1200
                Return 40
            Case HP.HP_OneHalf_High, HP.oneHalf_1800, HP.One_Half_1800RPM, HP.Half_EighteenHundred_New, HP.hpPoint5_1800,
                 HP.Def_HP_Hi_Spd, HP.HP_050_2_SP_NM, HP.HalfUpTo1800
                Return 25.5
            Case HP.OneThird, HP.HP_0_33, HP.HP_OneThird_Low, HP.Third_TwelveHundred, HP.hpPoint3, HP.Def_One_Third, HP.HP_033_SP_NM, HP.ThirdUpTo1200
                Return 27
            Case HP.HP_OneThird_High, HP.oneThird_1800, HP.One_Third_1800RPM, HP.Third_EighteenHundred_New, HP.hpPoint3_1800,
                 HP.Def_One_Third_Hi_Spd, HP.HP_033_2_SP_NM, HP.ThirdUpTo1800
                Return 17
            Case Else
                Return 0
        End Select
    End Function

End Class
