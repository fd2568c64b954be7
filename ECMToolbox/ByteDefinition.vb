' A user control for editing one byte of a message definition. The byte type combo switches
' between an argument picker panel and a value panel, and the value panel shows either a text box
' or a formula button. Mode decides which byte types the dropdown offers, and that list is rebuilt
' each time the dropdown opens. Formulas go through the expression builder and are stored in the
' hidden value text box. The close button sets DeleteMe and raises CloseByte for the owner to act
' on.
Imports ZALVOLOR.MacroObjects
Public Class ByteDefinition

    ''' <summary>
    ''' Flat is the default, and in that case the Paint handler draws no border.
    ''' </summary>
    Private _borderStyle As Border3DStyle = Border3DStyle.Flat
    ''' <summary>
    ''' Raised only by the close button, after DeleteMe has been set, so a handler already sees
    ''' DeleteMe as True.
    ''' </summary>
    Public Event CloseByte(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Public Properties "
    Private _arguments As ZALVOLOR.MacroObjects.NamedValueCollection
    Public Property Arguments() As ZALVOLOR.MacroObjects.NamedValueCollection

        Get
            Return _arguments
        End Get
        Set(ByVal value As ZALVOLOR.MacroObjects.NamedValueCollection)

            ' The new collection is enumerated at once, so it must not be Nothing; For Each over
            ' Nothing throws.
            _arguments = Value
            ' Clearing first keeps the combo in step with the current collection, so assigning
            ' again replaces the names instead of appending to them.
            Me.cmbArgs.Items.Clear()

            For Each a As NamedValue In _arguments
                Me.cmbArgs.Items.Add(a.Name)
            Next a
        End Set
    End Property

    Public Property BorderStyle3D() As Border3DStyle
        Get
            Return _borderStyle
        End Get
        Set(ByVal value As Border3DStyle)

            _borderStyle = Value
            ' Invalidate triggers Paint, which redraws the border in the new style.
            Me.Invalidate()
        End Set
    End Property

    Private _deleteMe As Boolean
    ''' <summary>
    ''' Gets or sets a flag that asserts whether Me can be deleted.
    ''' </summary>
    ''' <value></value>
    Public Property DeleteMe() As Boolean
        Get
            Return _deleteMe
        End Get
        Set(ByVal value As Boolean)

            _deleteMe = Value
        End Set
    End Property

    Private _canDelete As Boolean
    ''' <summary>
    ''' Gets or sets a flag the asserts whether Me can be deleted.
    ''' </summary>
    ''' <value></value>
    Public Property CanDelete() As Boolean
        Get
            Return _canDelete
        End Get
        Set(ByVal value As Boolean)

            _canDelete = Value
            ' Tying the button to this flag means that while CanDelete is False, the user cannot
            ' set DeleteMe or raise CloseByte through the close button.
            Me.btnClose.Enabled = Value
        End Set
    End Property

    Public Enum CommandMode
        Send
        Receive
        Generic
    End Enum
    ''' <summary>
    ''' Defaults to Send, the first enum member; it is read only by the byte type DropDown handler.
    ''' </summary>
    Private _commandMode As CommandMode
    ''' <summary>
    ''' Gets or sets a value that defines how a message is used.
    ''' </summary>
    ''' <value></value>
    Public Property Mode() As CommandMode
        Get
            Return _commandMode
        End Get
        Set(ByVal value As CommandMode)
            _commandMode = Value
        End Set
    End Property

#End Region

#Region " Private Methods "

    Private Sub cmbByteType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbByteType.SelectedIndexChanged

        ' The layout is chosen from the displayed text. "Argument" shows the argument panel,
        ' "Formula" shows the value panel with the formula button, and any other type shows the
        ' value panel with the text box.
        If Me.cmbByteType.Text = "Argument" Then
            Me.pnlArg.Visible = True
            Me.pnlValue.Visible = False
        Else

            If Me.cmbByteType.Text = "Formula" Then
                Me.pnlArg.Visible = False
                Me.pnlValue.Visible = True
                Me.txtByteValue.Visible = False
                Me.btnFormula.Visible = True
                ' The hidden txtByteValue still carries the formula, since btnFormula reads it and
                ' writes it back, so clearing it here starts a new formula empty.
                Me.txtByteValue.Text = ""
                Me.cmbArgs.Text = ""
            Else
                Me.pnlValue.Visible = True
                Me.pnlArg.Visible = False
                Me.btnFormula.Visible = False
                Me.txtByteValue.Visible = True
            End If
        End If

    End Sub

    Private Sub ByteDefinition_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Both checks test the same condition, so any non-Flat style gets all four sides drawn and
        ' Flat gets none.
        If _borderStyle <> Border3DStyle.Flat Then
            ControlPaint.DrawBorder3D(e.Graphics, Me.ClientRectangle, _borderStyle, Border3DSide.Left)
            ControlPaint.DrawBorder3D(e.Graphics, Me.ClientRectangle, _borderStyle, Border3DSide.Right)
        End If

        If _borderStyle <> Border3DStyle.Flat Then
            ControlPaint.DrawBorder3D(e.Graphics, Me.ClientRectangle, _borderStyle, Border3DSide.Top)
            ControlPaint.DrawBorder3D(e.Graphics, Me.ClientRectangle, _borderStyle, Border3DSide.Bottom)
        End If

    End Sub
#End Region

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DeleteMe = True
        RaiseEvent CloseByte(sender, e)
    End Sub

    Private Sub btnFormula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormula.Click
        Dim f As New frmExpressionBuilder

        ' The builder is seeded with the current text and the argument collection. The result is
        ' written back only on OK, so Cancel leaves the previous value. Dispose is needed because
        ' a form shown with ShowDialog is not disposed on close.
        f.Expression = Me.txtByteValue.Text
        f.Args = Me.Arguments
        f.Text = "Expression Builder - Byte " & Me.txtBytePOS.Text
        If f.ShowDialog() = DialogResult.OK Then
            Me.txtByteValue.Text = f.Expression
        End If
        f.Dispose()
    End Sub

    Private Sub cmbByteType_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbByteType.DropDown
        Me.cmbByteType.Items.Clear()

        ' Send offers Formula. Receive and Generic share the other branch, which offers "Receive
        ' Value" and "Ignore" instead. Both lists begin with Constant and Argument and end with
        ' the same four entries.
        If Me.Mode = CommandMode.Send Then
            Me.cmbByteType.Items.Add("Constant")
            Me.cmbByteType.Items.Add("Argument")
            Me.cmbByteType.Items.Add("Formula")
            Me.cmbByteType.Items.Add("CLV1")
            Me.cmbByteType.Items.Add("CHV1")
            Me.cmbByteType.Items.Add("CLFletcher")
            Me.cmbByteType.Items.Add("CHFletcher")

        Else
            Me.cmbByteType.Items.Add("Constant")
            Me.cmbByteType.Items.Add("Argument")
            Me.cmbByteType.Items.Add("Receive Value")
            Me.cmbByteType.Items.Add("Ignore")
            Me.cmbByteType.Items.Add("CLV1")
            Me.cmbByteType.Items.Add("CHV1")
            Me.cmbByteType.Items.Add("CLFletcher")
            Me.cmbByteType.Items.Add("CHFletcher")
        End If

    End Sub
End Class
