' Holds one marker on a chart: its Coordinate, label, colour, drawing style, selection and enabled
' state, the Airflow weight it carries and a description. It also carries flags for whether its
' weight may be set, whether it may be enabled or disabled, and whether it may be deleted. The
' constructor builds a fresh Coordinate from the given X and Y and attaches a handler to that
' Coordinate's change event. Width turns the current style into a marker size.
Imports System.Drawing.Drawing2D
Imports ECM_Objects.ZALVOLOR

Public Class Point

    Public Enum StyleOptions
        None
        Dot
        HollowCircle
        FilledCircle
        HollowTriangleUp
        FilledTriangleUp
        HollowSquare
        FilledSquare
        HollowDiamond
        FilledDiamond
        DownTrianglePoint
        ' Names the airflow form uses: data points, the motor's operating point (blinking
        ' between outline and filled), and None for a point that shows only its selection.
        CirclePoint = FilledCircle
        ''' <summary>
        ''' Diamond and DrawnOnly share FilledDiamond's value, so they are indistinguishable from it
        ''' when compared or selected on.
        ''' </summary>
        Diamond = FilledDiamond
        DrawnOnly = FilledDiamond
        ''' <summary>
        ''' AddSelectionIndicatorOnly equals None and MotorOpPointOutline equals HollowSquare, so
        ''' Width sizes both as 10.
        ''' </summary>
        AddSelectionIndicatorOnly = None
        MotorOpPointOutline = HollowSquare
        MotorOpPointInline = FilledSquare
    End Enum
    Public Event ObjectChanged(sender As Point)

    ''' <summary>
    ''' WithEvents lets this field hold the Coordinate that New wires up; a different Coordinate
    ''' assigned through Coord does not get Coord_ObjectChanged attached.
    ''' </summary>
    Private WithEvents m_Coord As Coordinate
    Public Property Coord() As Coordinate
        Get
            Coord = m_Coord
        End Get
        Set
            m_Coord = Value
        End Set
    End Property

    Private m_label As String
    Public Property Label() As String
        Get
            Label = m_label
        End Get
        Set
            m_label = Value
        End Set
    End Property

    Private m_color As Color = Color.Black
    Public Property Color() As Color
        Get
            Color = m_color
        End Get
        Set
            m_color = Value
        End Set
    End Property
    Private m_style As StyleOptions = StyleOptions.Dot
    Public Property Style() As StyleOptions
        Get
            Style = m_style
        End Get
        Set
            m_style = Value
        End Set
    End Property
    Private m_selected As Boolean = False
    Public Property Selected() As Boolean
        Get
            Selected = m_selected
        End Get
        Set
            m_selected = Value
        End Set
    End Property
    Private m_selectable As Boolean = True
    Public Property Selectable() As Boolean
        Get
            Selectable = m_selectable
        End Get
        Set
            m_selectable = Value
        End Set
    End Property
    Private m_visible As Boolean = True
    Public Property Visible() As Boolean
        Get
            Visible = m_visible
        End Get
        Set
            m_visible = Value
        End Set
    End Property
    Private m_enabled As Boolean = True
    Public Property Enabled() As Boolean
        Get
            Enabled = m_enabled
        End Get
        Set
            m_enabled = Value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to the Group weight from the Airflow point options.
    ''' </summary>
    Private m_weight As Airflow.Point.WeightOptions = Airflow.Point.WeightOptions.Group
    Public Property Weight() As Airflow.Point.WeightOptions
        Get
            Weight = m_weight
        End Get
        Set
            m_weight = Value
        End Set
    End Property
    Private m_description As String = ""
    Public Property Description() As String
        Get
            Description = m_description
        End Get
        Set
            m_description = Value
        End Set
    End Property
    Public ReadOnly Property Width As Integer
        Get
            ' The starting 2 is always replaced, since Case Else covers every style the other
            ' cases miss.
            Dim w As Integer = 2
            Select Case Style
                ' Dot gives 6. Each filled shape gives 12, so CirclePoint and MotorOpPointInline
                ' give 12. Every hollow shape, None and DownTrianglePoint give 10.
                Case StyleOptions.Dot
                    w = 6
                Case StyleOptions.FilledCircle, _
                     StyleOptions.FilledTriangleUp, _
                     StyleOptions.FilledSquare, _
                     StyleOptions.FilledDiamond
                    w = 12
                Case Else
                    w = 10
            End Select

            Width = w
        End Get
    End Property

    ''' <summary>
    ''' These permission flags default to True, and this class only stores them.
    ''' </summary>
    Private m_allowSetWeight As Boolean = True
    Public Property AllowSetWeight() As Boolean
        Get
            Return m_allowSetWeight
        End Get
        Set(ByVal value As Boolean)
            m_allowSetWeight = value
        End Set
    End Property

    Private m_allowEnableDisable As Boolean = True
    Public Property AllowEnableDisable() As Boolean
        Get
            Return m_allowEnableDisable
        End Get
        Set(ByVal value As Boolean)
            m_allowEnableDisable = value
        End Set
    End Property

    Private m_allowDelete As Boolean = True
    Public Property AllowDelete() As Boolean
        Get
            Return m_allowDelete
        End Get
        Set(ByVal value As Boolean)
            m_allowDelete = value
        End Set
    End Property

    ''' <summary>
    ''' Style defaults to Dot when omitted; Label stays Nothing while Description starts as an empty
    ''' string.
    ''' </summary>
    Sub New(ByVal x As Single, _
            ByVal y As Single, _
            ByVal color As Color, _
            Optional ByVal style As StyleOptions = StyleOptions.Dot)

        m_Coord = New Coordinate(x, y)

        m_color = color
        m_style = style

        ' Attaching after the Coordinate is built means the events raised inside its constructor
        ' never reach this handler.
        AddHandler m_Coord.ObjectChanged, AddressOf Coord_ObjectChanged
    End Sub

    Private Sub Coord_ObjectChanged(sender As Coordinate)
    End Sub

End Class
