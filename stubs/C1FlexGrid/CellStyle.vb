' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid): CellStyle and the grid's named Styles.

Public Class CellBorder
    Public Property Style As BorderStyleEnum
    Public Property Width As Integer = 1
    Public Property Color As Color = SystemColors.ControlDark
End Class

Public Class CellStyle
    Friend ReadOnly Dgv As DataGridViewCellStyle
    Private ReadOnly _name As String
    Private _textAlign As TextAlignEnum = TextAlignEnum.LeftCenter

    Friend Sub New(ByVal name As String, ByVal dgv As DataGridViewCellStyle)
        _name = name
        Me.Dgv = dgv
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return _name
        End Get
    End Property

    Public Property BackColor As Color
        Get
            Return Dgv.BackColor
        End Get
        Set(ByVal value As Color)
            Dgv.BackColor = value
        End Set
    End Property

    Public Property ForeColor As Color
        Get
            Return Dgv.ForeColor
        End Get
        Set(ByVal value As Color)
            Dgv.ForeColor = value
        End Set
    End Property

    Public Property Font As Font
        Get
            Return If(Dgv.Font, Control.DefaultFont)
        End Get
        Set(ByVal value As Font)
            Dgv.Font = value
        End Set
    End Property

    Public Property TextAlign As TextAlignEnum
        Get
            Return _textAlign
        End Get
        Set(ByVal value As TextAlignEnum)
            _textAlign = value
            Dim h As Integer = CInt(value) \ 3
            Dim v As Integer = CInt(value) Mod 3
            Dim map(,) As DataGridViewContentAlignment = {
                {DataGridViewContentAlignment.TopLeft, DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.BottomLeft},
                {DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter},
                {DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight}}
            Dgv.Alignment = map(h, v)
        End Set
    End Property

    Public Property ImageAlign As ImageAlignEnum
    Public Property ComboList As String = ""
    Public ReadOnly Property Border As New CellBorder

    Friend Sub CopyFrom(ByVal source As CellStyle)
        Dgv.ApplyStyle(source.Dgv)
        _textAlign = source._textAlign
        ImageAlign = source.ImageAlign
        ComboList = source.ComboList
        Border.Style = source.Border.Style
        Border.Width = source.Border.Width
        Border.Color = source.Border.Color
    End Sub

    ' Applies "Key:Value;Key:Value;" as the designer strings (ColumnInfo Style, StyleInfo) write them.
    Friend Sub Parse(ByVal text As String)
        For Each pair As KeyValuePair(Of String, String) In C1FlexGrid.SplitProperties(text)
            ' Only BackColor, ForeColor, Font, TextAlign and ComboList are applied here, and any
            ' other key in the string is skipped without error; the library's style strings also
            ' carry elements such as Border, Margins and WordWrap, which this stub never applies.
            Select Case pair.Key
                Case "BackColor"
                    BackColor = CType(TypeDescriptor.GetConverter(GetType(Color)).ConvertFromInvariantString(pair.Value), Color)
                Case "ForeColor"
                    ForeColor = CType(TypeDescriptor.GetConverter(GetType(Color)).ConvertFromInvariantString(pair.Value), Color)
                Case "Font"
                    Font = CType(TypeDescriptor.GetConverter(GetType(Font)).ConvertFromInvariantString(pair.Value), Font)
                Case "TextAlign"
                    TextAlign = CType([Enum].Parse(GetType(TextAlignEnum), pair.Value), TextAlignEnum)
                Case "ComboList"
                    ComboList = pair.Value
            End Select
        Next
    End Sub
End Class

Public Class CellStyleCollection
    Private ReadOnly _styles As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)

    Friend Sub New(ByVal normal As DataGridViewCellStyle)
        _styles.Add("Normal", New CellStyle("Normal", normal))
        Add("Fixed").BackColor = SystemColors.Control
        Add("Alternate")
        Add("Highlight")
    End Sub

    Default Public ReadOnly Property Item(ByVal name As String) As CellStyle
        Get
            Dim s As CellStyle = Nothing
            _styles.TryGetValue(name, s)
            Return s
        End Get
    End Property

    Friend ReadOnly Property Fixed As CellStyle
        Get
            Return Item("Fixed")
        End Get
    End Property

    Public Function Contains(ByVal name As String) As Boolean
        Return _styles.ContainsKey(name)
    End Function

    Public Function Add(ByVal name As String) As CellStyle
        Return Add(name, Nothing)
    End Function

    ' A name already there gives back the style that has it.
    Public Function Add(ByVal name As String, ByVal basedOn As CellStyle) As CellStyle
        Dim s As CellStyle = Item(name)
        If s Is Nothing Then
            s = New CellStyle(name, New DataGridViewCellStyle())
            If basedOn IsNot Nothing Then s.CopyFrom(basedOn)
            _styles.Add(name, s)
        End If
        Return s
    End Function
End Class
