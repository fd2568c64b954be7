Imports ECM_Objects

Partial Public Class CommManager

    ''' <summary>Reads byteCount bytes of the motor's memory (all of memory's size when 0) from the offset on into memory.</summary>
    Public Function ReadUserMemory(ByVal memory As MemoryImage, Optional ByRef errorMessage As String = "",
                                   Optional ByVal offsetLow As Double = 0, Optional ByVal offsetHigh As Double = 0,
                                   Optional ByVal byteCount As Integer = 0) As Boolean
        ' A byteCount of 0 means the image's whole user-memory size, and the bytes land in memory
        ' from index 0 on, whatever the offset.
        If byteCount = 0 Then byteCount = memory.UserMemoryBytesToReadWrite
        ' Each Double half is rounded to an integer before combining, so offsetHigh 1 and
        ' offsetLow 16 give 1 * 256 + 16 = 272.
        Dim data() As Byte = ReadMemory(CInt(offsetHigh) * 256 + CInt(offsetLow), byteCount)
        If data Is Nothing Then
            ' AddError appends, so the message handed back may also hold errors left from earlier
            ' calls.
            errorMessage = m_ErrorMessage
            Return False
        End If
        For i As Integer = 0 To data.Length - 1
            memory.ByteValueAt(i) = data(i)
        Next
        Return True
    End Function

    Public Function WriteUserMemory(ByVal memory As MemoryImage, ByVal offsetLow As Double, ByVal offsetHigh As Double, ByVal byteCount As Integer) As Boolean
        ' byteCount 0 gives an empty array, so WriteMemory sends nothing and reports success.
        Dim data(byteCount - 1) As Byte
        For i As Integer = 0 To byteCount - 1
            data(i) = memory.ByteValueAt(i)
        Next
        Return WriteMemory(CInt(offsetHigh) * 256 + CInt(offsetLow), data)
    End Function

    ''' <summary>The memory map and BlaKBox diagnostics type the motor reports in its hardware information.</summary>
    Public Function RequestMemoryMapType(ByRef mapType As Integer, ByRef blakBoxType As Double, ByVal logTraffic As Boolean) As Boolean
        ' Logging is switched off only for this request, then forced back on whatever it was
        ' before.
        m_LogTraffic = logTraffic
        Dim d() As Byte = MotorCommand(V2, 0, Protocol_V2.t_commands.CMD_GET_HARDWARE_INFO)
        m_LogTraffic = True
        ' The reply data must reach index 43; a short or missing reply leaves mapType and
        ' blakBoxType unchanged.
        If d Is Nothing OrElse d.Length < 44 Then Return False
        mapType = d(9)
        blakBoxType = d(43)
        Return True
    End Function

End Class
