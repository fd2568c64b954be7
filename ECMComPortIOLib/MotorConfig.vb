Imports ECM_Objects

''' <summary>Reads the connected motor's configuration.</summary>
Public Class MotorConfig

    Private ReadOnly m_Comm As CommManager

    Public Sub New(ByVal comm As CommManager)
        m_Comm = comm
    End Sub

    ''' <summary>Sets productType to the connected motor's and returns its memory as read; Nothing if it cannot be read.</summary>
    Public Function ReadFromMotor(ByRef productType As UserMemory.ProductTypes) As UserMemory
        m_Comm.DetermineMPT(productType, 0, 0, True)
        If productType = UserMemory.ProductTypes.UnknownProductType Then Return Nothing
        Dim memory As UserMemory = Globals.NewUserMemory(productType)
        If memory Is Nothing OrElse Not m_Comm.ReadUserMemory(memory) Then Return Nothing
        Return memory
    End Function

End Class
