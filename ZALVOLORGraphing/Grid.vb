' Stores the look of a chart grid: a style of lines, dots or crosshairs, a colour and a visibility
' flag. None is the default style, and the setters only store values.
Imports System.Drawing.Drawing2D

Public Class Grid
    Public Event ObjectChanged(sender As Grid)
    Public Enum StyleOptions
        None
        SolidLines
        DashedLines
        DottedLines
        Dots
        Crosshairs
        ''' <summary>
        ''' LinesWithAxis has the same value as SolidLines, so code comparing styles cannot tell the
        ''' two apart.
        ''' </summary>
        LinesWithAxis = SolidLines
    End Enum
    Public Const CrosshairWidth As Single = 4
    ''' <summary>
    ''' ReadOnly fixes only the array reference; the two elements can still be changed through it.
    ''' </summary>
    Public ReadOnly DottedLinePenStyle() As Single = {1, 10}
    Public ReadOnly DashedLinePenStyle() As Single = {5, 10}

    Private m_style As StyleOptions = StyleOptions.None
    Private m_color As Color = Color.Black
    Private m_visible As Boolean = True


    Public Property Style() As StyleOptions
        Get
            Style = m_style
        End Get
        Set
            m_style = Value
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
    Public Property Visible As Boolean
        Get
            Visible = m_visible
        End Get
        Set(value As Boolean)
            m_visible = value
        End Set
    End Property


End Class
