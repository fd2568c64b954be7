Imports System.ComponentModel

Namespace ZALVOLOR.Controls

    ''' <summary>
    ''' A splitter that hides ControlToHide when its grip is clicked and shows it again on the next click.
    ''' </summary>
    <Designer(GetType(CollapsibleSplitterDesigner))>
    Public Class ZALVOLORSplitter : Inherits Splitter

        ''' <summary>
        ''' The longest extent of the grip strip in pixels. GripBounds shrinks it to the splitter's
        ''' own length when that is shorter.
        ''' </summary>
        Private Const GRIP_LENGTH As Integer = 90
        ''' <summary>
        ''' ToggleState does nothing while this is Nothing, so clicking the grip has no effect until
        ''' a control is assigned.
        ''' </summary>
        Private m_ControlToHide As Control
        Private m_BorderStyle3D As Border3DStyle = Border3DStyle.Flat
        Private m_ExpandParentForm As Boolean
        ''' <summary>
        ''' Collapsing and Expanding hold only during ToggleState. Outside it the state is Collapsed
        ''' or Expanded, which is what IsCollapsed reads.
        ''' </summary>
        Private m_State As SplitterState = SplitterState.Expanded

        Public Property ControlToHide() As Control
            Get
                Return m_ControlToHide
            End Get
            Set(ByVal value As Control)
                m_ControlToHide = value
            End Set
        End Property

        Public Property BorderStyle3D() As Border3DStyle
            Get
                Return m_BorderStyle3D
            End Get
            Set(ByVal value As Border3DStyle)
                m_BorderStyle3D = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' When True the parent form shrinks by the hidden control's size on collapse and grows back on expand.
        ''' </summary>
        Public Property ExpandParentForm() As Boolean
            Get
                Return m_ExpandParentForm
            End Get
            Set(ByVal value As Boolean)
                m_ExpandParentForm = value
            End Set
        End Property

        Public Property IsCollapsed() As Boolean
            Get
                Return m_State = SplitterState.Collapsed
            End Get
            Set(ByVal value As Boolean)
                ' Setting the current state does nothing. Otherwise it toggles once, which itself
                ' does nothing without ControlToHide.
                If value <> IsCollapsed Then ToggleState()
            End Set
        End Property

        Private ReadOnly Property IsVertical() As Boolean
            Get
                ' Top, Bottom, Fill and None all count as horizontal.
                Return Dock = DockStyle.Left OrElse Dock = DockStyle.Right
            End Get
        End Property

        Private ReadOnly Property GripBounds() As Rectangle
            Get
                ' For example, docked Left, 6 wide and 300 tall, h is 90 and the grip is (0, 105,
                ' 6, 90). At 60 tall the grip fills the splitter at (0, 0, 6, 60).
                If IsVertical Then
                    Dim h As Integer = Math.Min(GRIP_LENGTH, Height)
                    Return New Rectangle(0, (Height - h) \ 2, Width, h)
                End If
                Dim w As Integer = Math.Min(GRIP_LENGTH, Width)
                Return New Rectangle((Width - w) \ 2, 0, w, Height)
            End Get
        End Property

        Private Sub ToggleState()
            If m_ControlToHide Is Nothing Then Exit Sub
            ' The direction comes from the hidden control's visibility, not from m_State, so a
            ' control hidden by other code is shown again on the next click.
            Dim collapsing As Boolean = m_ControlToHide.Visible
            m_State = If(collapsing, SplitterState.Collapsing, SplitterState.Expanding)
            ' The size is read from the control whether it is visible or not. A 200-wide control
            ' beside a Left splitter gives delta -200 on collapse and 200 on expand.
            Dim delta As Integer = If(IsVertical, m_ControlToHide.Width, m_ControlToHide.Height)
            If collapsing Then delta = -delta
            m_ControlToHide.Visible = Not collapsing
            Dim frm As Form = FindForm()
            If m_ExpandParentForm AndAlso frm IsNot Nothing Then
                ' Changes width for a vertical splitter and height otherwise. If no form is found,
                ' the size is left alone.
                If IsVertical Then frm.Width += delta Else frm.Height += delta
            End If
            m_State = If(collapsing, SplitterState.Collapsed, SplitterState.Expanded)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            ' While collapsed, a left click anywhere toggles. The base handling, which starts a
            ' drag, is skipped while collapsed and for clicks on the grip.
            If e.Button = MouseButtons.Left AndAlso (IsCollapsed OrElse GripBounds.Contains(e.Location)) Then
                ToggleState()
            ElseIf Not IsCollapsed Then
                MyBase.OnMouseDown(e)
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            ' The hand cursor marks exactly where OnMouseDown would toggle.
            Cursor = If(IsCollapsed OrElse GripBounds.Contains(e.Location), Cursors.Hand, DefaultCursor)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, m_BorderStyle3D)
            Dim grip As Rectangle = GripBounds
            ControlPaint.DrawBorder3D(e.Graphics, grip, Border3DStyle.RaisedInner)
            ' Arrow points the way the hidden control will move on the next click.
            Dim c As New System.Drawing.Point(grip.X + grip.Width \ 2, grip.Y + grip.Height \ 2)
            ' Docked Left and expanded, toward is -1, so the tip sits 2 pixels left of centre with
            ' the base 2 pixels right. When collapsed, the Xor flips it to point right.
            Dim toward As Integer = If((Dock = DockStyle.Left OrElse Dock = DockStyle.Top) Xor IsCollapsed, -1, 1)
            Dim pts() As System.Drawing.Point
            If IsVertical Then
                pts = {New System.Drawing.Point(c.X + toward * 2, c.Y), New System.Drawing.Point(c.X - toward * 2, c.Y - 4), New System.Drawing.Point(c.X - toward * 2, c.Y + 4)}
            Else
                ' Horizontal docks use the same 8-pixel-wide triangle turned on its side, with the
                ' tip at c.Y + toward × 2.
                pts = {New System.Drawing.Point(c.X, c.Y + toward * 2), New System.Drawing.Point(c.X - 4, c.Y - toward * 2), New System.Drawing.Point(c.X + 4, c.Y - toward * 2)}
            End If
            e.Graphics.FillPolygon(SystemBrushes.ControlDarkDark, pts)
        End Sub

    End Class

End Namespace
