''' <summary>
''' The memory map of a product's user memory: every parameter with its offset and size in the image, one
''' table row each (ID, Parameter, Offset_Dec, Parameter_Size B/W/L/A, GUI_Lab, Parameter_Description).
''' </summary>
Partial Public Class EEMap

    Public Class Parameter
        Public Property ID As Integer
        Public Property Name As String
        Public Property Offset As Integer
        ''' <summary>B = byte, W = word, L = 4-byte real, A = 16 ASCII characters.</summary>
        Public Property Size As String
        Public Property Count As Integer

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

        Public Function OffsetOf(index As Integer) As Integer
            Return Offset + (index Mod Count) * Width
        End Function
    End Class

    Private Shared ReadOnly s_Maps As New Dictionary(Of Type, EEMap)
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
        m_Table.PrimaryKey = {m_Table.Columns("ID")}
        _MapType = Array.IndexOf(MapTypes, t.Name)
        Dim offset As Integer = 0
        For Each entry As String In ParametersOf(t)
            Dim f() As String = entry.Split(":"c)
            Dim p As New Parameter With {.ID = m_Params.Count + 1, .Name = f(0), .Offset = offset, .Size = f(1), .Count = CInt(f(2))}
            m_Params(p.Name) = p
            offset += p.Width * p.Count
            m_Table.Rows.Add(p.ID, p.Name, p.Offset, p.Size, "Y", f(0).Replace("_", " "))
        Next
        _Size = offset
    End Sub

    Default Public ReadOnly Property Item(name As String) As Parameter
        Get
            Return m_Params(name)
        End Get
    End Property

    Public Function OffsetOf(name As String, index As Integer) As Integer
        Return m_Params(name).OffsetOf(index)
    End Function

    Public ReadOnly Property EETable As DataTable
        Get
            Return m_Table
        End Get
    End Property

    Public Function GetRowForID(id As Object) As DataRow
        Return m_Table.Rows.Find(CInt(id))
    End Function

    Public Function GetParameterForID(id As Object) As String
        Dim r As DataRow = GetRowForID(id)
        Return If(r Is Nothing, Nothing, CStr(r("Parameter")))
    End Function

    ''' <summary>Name of the parameter whose bytes hold the offset, or Nothing.</summary>
    Public Function GetParameterForOffset(offset As Integer) As String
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
        If parameter Is Nothing OrElse Not m_Params.TryGetValue(parameter, p) Then Return ""
        Return String.Format("{0}: offset {1}, {2} value(s) of {3} byte(s).", p.Name.Replace("_", " "), p.Offset, p.Count, p.Width)
    End Function

End Class
