' Describes one plotted line and its drawing settings. Its shape comes either from a fixed array
' of Coordinates or from a LineBuilderDelegate that maps one Single to another. The delegate is
' kept together with a parameter object, a type naming which axis is continuous, and a resolution.
' Each constructor that takes arguments fills only one of these two sources and leaves the other
' Nothing.
Imports System.Drawing.Drawing2D

Public Class Line

    Public Event ObjectChanged(sender As Line)
    Public Enum StyleOptions
        Solid
        Dotted
        Dashed
    End Enum
    Public Enum LineBuilderTypeOptions
        ContinuousX
        ContinuousY
    End Enum

    Public ReadOnly DottedLinePenStyle() As Single = {1, 10}
    Public ReadOnly DashedLinePenStyle() As Single = {5, 10}

    Private m_thickness As Integer = 1
    Private m_points() As Coordinate
    Private m_color As Color = Color.Black
    ''' <summary>
    ''' No initializer, so the style starts as Solid, the enum's zero member.
    ''' </summary>
    Private m_style As StyleOptions
    Private m_visible As Boolean = True
    Private m_enabled As Boolean = True
    Private m_lineBuilderFunctionCallback As LineBuilderDelegate = Nothing
    Private m_lineBuilderCallBackFunctionParam As Object
    Private m_lineBuilderFunctionType As LineBuilderTypeOptions = LineBuilderTypeOptions.ContinuousX
    ''' <summary>
    ''' Resolution defaults to 10, and only the property changes it, since no constructor takes it.
    ''' </summary>
    Private m_lineBuilderResolution As Integer = 10

    ''' <summary>
    ''' Signature a builder callback must match: a Single input plus an untyped object, returning a
    ''' Single.
    ''' </summary>
    Public Delegate Function LineBuilderDelegate(ByVal x As Single, ByVal param As Object) As Single

    Public Property Thickness() As Integer
        Get
            Thickness = m_thickness
        End Get
        Set
            m_thickness = Value
        End Set
    End Property
    Public Property Points() As Coordinate()
        Get
            ' Returns the stored array itself, so changing its elements changes this line's
            ' points.
            Points = m_points
        End Get
        Set
            m_points = Value
        End Set
    End Property
    Public Property Color() As Color
        Get
            Color = m_color
        End Get
        Set
            m_color = Value
        End Set
    End Property
    Public Property Style() As StyleOptions
        Get
            Style = m_style
        End Get
        Set
            m_style = Value
        End Set
    End Property
    Public Property Visible() As Boolean
        Get
            Visible = m_visible
        End Get
        Set
            m_visible = Value
        End Set
    End Property
    Public Property Enabled() As Boolean
        Get
            Enabled = m_enabled
        End Get
        Set
            m_enabled = Value
        End Set
    End Property

    Public Property LineBuilderFunctionCallback() As LineBuilderDelegate
        Get
            LineBuilderFunctionCallback = m_lineBuilderFunctionCallback
        End Get
        Set
            m_lineBuilderFunctionCallback = Value
        End Set
    End Property
    Public Property LineBuilderCallbackFunctionParam() As Object
        Get
            LineBuilderCallbackFunctionParam = m_lineBuilderCallBackFunctionParam
        End Get
        Set
            m_lineBuilderCallBackFunctionParam = Value
        End Set
    End Property
    Public Property LineBuilderFunctionType() As LineBuilderTypeOptions
        Get
            LineBuilderFunctionType = m_lineBuilderFunctionType
        End Get
        Set
            m_lineBuilderFunctionType = Value
        End Set
    End Property
    Public Property LineBuilderResolution() As Integer
        Get
            LineBuilderResolution = m_lineBuilderResolution
        End Get
        Set
            m_lineBuilderResolution = Value
        End Set
    End Property
    ''' <summary>
    ''' Leaves both Points and the builder callback Nothing, so either is supplied later through its
    ''' property.
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' Keeps the caller's array reference without copying it; the callback stays Nothing.
    ''' </summary>
    Sub New(ByVal coordinates() As Coordinate, ByVal color As Color)
        Me.m_points = coordinates
        Me.m_color = color
    End Sub
    ''' <summary>
    ''' Builds a function-defined line: Points stays Nothing, and type defaults to ContinuousX when
    ''' omitted.
    ''' </summary>
    Sub New(ByVal callbackFunction As LineBuilderDelegate, _
            ByVal param As Object, _
            ByVal color As Color, _
            Optional ByVal type As LineBuilderTypeOptions = LineBuilderTypeOptions.ContinuousX)

        m_lineBuilderFunctionCallback = callbackFunction
        m_lineBuilderCallBackFunctionParam = param
        m_color = color
        m_lineBuilderFunctionType = type
    End Sub
End Class
