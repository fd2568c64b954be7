Imports ECM_Objects
Imports ProductTypes = ECM_Objects.UserMemory.ProductTypes

Partial Public Class CommManager

    ''' <summary>
    ''' The module reads the connected motor's product type, controller revision and controller type.
    ''' UnknownProductType when no motor answers.
    ''' </summary>
    Public Sub DetermineMPT(ByRef productType As ProductTypes, ByRef revision As Short, ByRef controlType As Short, ByVal logTraffic As Boolean)
        m_LogTraffic = logTraffic
        Dim d() As Byte = PICommand("J"c)
        m_LogTraffic = True
        productType = ProductTypes.UnknownProductType
        If d Is Nothing OrElse d.Length < 6 Then Exit Sub
        If Word(d, 0) = &HFFFF Then
            AddError("No motor is connected to the Programming Interface Module.")
            Exit Sub
        End If
        productType = CType(Word(d, 0), ProductTypes)
        revision = CShort(Word(d, 2))
        controlType = CShort(Word(d, 4))
    End Sub

    ''' <summary>The V2 type request names the product family it asks about.</summary>
    Public Function RequestControllerTypeV2(ByVal address As Byte, ByVal productType As ProductTypes) As Integer
        Return WordRequest(V2, address, Protocol_V2.t_commands.CMD_GET_CONTROLLER_TYPE, WordBytes(productType))
    End Function

    ''' <summary>
    ''' True while a motor of the given product type (All or -1: any) is on the cable and byteCount
    ''' bytes of its memory read the same twice.
    ''' </summary>
    Public Function TestCableConnections(ByVal byteCount As Integer, ByVal productType As ProductTypes) As Boolean
        Dim found As ProductTypes
        DetermineMPT(found, 0, 0, False)
        If found = ProductTypes.UnknownProductType Then Return False
        If productType <> ProductTypes.All AndAlso productType <> CType(-1, ProductTypes) AndAlso found <> productType Then Return False
        Dim first() As Byte = ReadMemory(0, byteCount)
        Dim second() As Byte = ReadMemory(0, byteCount)
        Return first IsNot Nothing AndAlso second IsNot Nothing AndAlso first.SequenceEqual(second)
    End Function

End Class
