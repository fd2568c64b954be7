''' <summary>
''' The hover box of the graph's points: a child control sized to fit ToolTipText.
''' </summary>
Public Class GraphToolTip
    Inherits Control

    ''' <summary>
    ''' Padding on every side: the control is 6 pixels wider and taller than the measured text.
    ''' </summary>
    Private Const TEXT_MARGIN As Integer = 3
    Private m_ToolTipText As String = ""

    Public Sub New()
        BackColor = SystemColors.Info
        ForeColor = SystemColors.InfoText
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
    End Sub

    Public Property ToolTipText() As String
        Get
            Return m_ToolTipText
        End Get
        Set(ByVal value As String)
            m_ToolTipText = value
            ' The size uses the Font current at assignment. A later Font change does not resize
            ' the box until the text is set again.
            Dim textSize As Size = TextRenderer.MeasureText(value, Font)
            Size = New Size(textSize.Width + 2 * TEXT_MARGIN, textSize.Height + 2 * TEXT_MARGIN)
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        e.Graphics.Clear(BackColor)
        ' Width minus 1 and Height minus 1 keep the border inside the control, since DrawRectangle
        ' also paints the right and bottom edge pixels.
        e.Graphics.DrawRectangle(SystemPens.InfoText, 0, 0, Width - 1, Height - 1)
        TextRenderer.DrawText(e.Graphics, m_ToolTipText, Font, New System.Drawing.Point(TEXT_MARGIN, TEXT_MARGIN), ForeColor)
    End Sub
End Class
