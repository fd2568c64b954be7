' Edits three whole-number constants, Kp, Ki and Kd, through three text boxes, with each value
' kept in an Integer field. Typed text is checked in each box's Validating handler, rounded,
' checked against 0 to 65535, stored, and then ValueChanged is raised. Code that sets the Double
' properties writes the field and refreshes the box directly, with no range check and no event.
' ctlEnabled switches all three boxes together. ProductType is kept for the caller to read back.
' With Option Strict Off, the Double values can be assigned to the Integer fields implicitly.
Option Strict Off
Option Explicit On
Imports ECM_Objects
Partial Public Class K_Constants

    ''' <summary>
    ''' The stored values are whole numbers, so each Double property getter returns a value with no
    ''' fractional part.
    ''' </summary>
    Private _ConstantKi As Integer = 0
    Private _ConstantKp As Integer = 0
    Private _ConstantKd As Integer = 0
    Private _Enabled As Boolean = True
    Private m_ProductType As UserMemory.ProductTypes = UserMemory.ProductTypes.AI_MOTOR_CONTROLLER

    ''' <summary>
    ''' Minimums are Short and maximums are Integer, but both are compared against Doubles in the
    ''' handlers. 65535 is the largest value a typed entry can store.
    ''' </summary>
    Private Const Ki_MIN As Short = 0
    Private Const Ki_MAX As Integer = 65535

    Private Const Kd_MIN As Short = 0
    Private Const Kd_MAX As Integer = 65535

    Private Const Kp_MIN As Short = 0
    Private Const Kp_MAX As Integer = 65535

    ''' <summary>
    ''' ProductType is set after InitializeComponent, so the designer-created controls already exist
    ''' when the control is built.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.ProductType = UserMemory.ProductTypes.AI_MOTOR_CONTROLLER
    End Sub

    ''' <summary>
    ''' Raised only by the three Validating handlers, never by the property setters.
    ''' </summary>
    Public Event ValueChanged()
    Public Property ConstantKp() As Double
        Get
            Return (_ConstantKp)
        End Get
        Set(ByVal Value As Double)


            If IsNumeric(Value) = False Then
                MsgBox("This value must be a number." _
                        & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Exit Property
            End If

            ' The implicit Double-to-Integer conversion rounds half to even, so setting 2.5 stores
            ' 2 and the box shows "2".
            _ConstantKp = Value
            txtConstantKp.Text = _ConstantKp.ToString
        End Set
    End Property
    Public Property ConstantKi() As Double
        Get
            Return (_ConstantKi)
        End Get
        Set(ByVal Value As Double)


            If IsNumeric(Value) = False Then
                MsgBox("This value must be a number." _
                       & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Exit Property
            End If

            _ConstantKi = Value
            txtConstantKi.Text = _ConstantKi.ToString
        End Set
    End Property
    Public Property ConstantKd() As Double
        Get
            Return (_ConstantKd)
        End Get
        Set(ByVal Value As Double)

            If IsNumeric(Value) = False Then
                MsgBox("This value must be a number." _
                       & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Exit Property
            End If

            _ConstantKd = Value
            txtConstantKd.Text = _ConstantKd.ToString
        End Set
    End Property

    ''' <summary>
    ''' Enables or disables all three boxes together. While they are disabled, none of them can
    ''' raise Validating through user entry.
    ''' </summary>
    Public Property ctlEnabled() As Boolean
        Get
            Return (_Enabled)
        End Get
        Set(ByVal Value As Boolean)
            _Enabled = Value
            txtConstantKp.Enabled = _Enabled
            txtConstantKi.Enabled = _Enabled
            txtConstantKd.Enabled = _Enabled
        End Set
    End Property
    Public Property ProductType() As UserMemory.ProductTypes
        Get
            Return m_ProductType
        End Get
        Set(ByVal ProdType As UserMemory.ProductTypes)
            m_ProductType = ProdType 'retain new product type
            'Set some some vars, used for validation
            Select Case ProdType
                Case UserMemory.ProductTypes.AC_AI_MOTOR_CONTROLLER, _
                    UserMemory.ProductTypes.BLDC_AI_MOTOR_CONTROLLER, _
                    UserMemory.ProductTypes.AI_MOTOR_CONTROLLER

                Case UserMemory.ProductTypes.PWM_SERVO_CONTROLLER

            End Select
        End Set

    End Property
    ''' <summary>
    ''' Cancelling the event keeps focus in the box until the entry is valid. A rejected entry
    ''' leaves the stored value as it was, but ValueChanged still fires.
    ''' </summary>
    Private Sub txtConstantKp_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantKp.Validating
        'Need to test for an empty string. An empty string fools the IsNumeric function
        If txtConstantKp.Text <> "" Then
            'If the data entered is not numeric, provide
            '  feedback to the user. 
            If IsNumeric(txtConstantKp.Text) = False Then
                MsgBox("This value must be a number." _
                        & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, "Error: value is not a number.")
                e.Cancel = True
            Else
                ' Math.Round rounds half to even by default, so "2.5" becomes 2 and "3.5" becomes
                ' 4.
                Dim dblKp As Double = Math.Round(CDbl(txtConstantKp.Text))

                ' Zero passes either way. For example, "-0.4" rounds to -0, which equals 0 and is
                ' stored as 0. "-1" fails the lower bound and "70000" fails the upper bound.
                If dblKp <> 0 And (dblKp < Kp_MIN Or dblKp > Kp_MAX) Then
                    MsgBox("This value cannot be less than " & Kp_MIN & " or greater than " & Kp_MAX & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                    e.Cancel = True
                Else
                    _ConstantKp = dblKp
                End If
            End If
        Else
            ' An empty box is rewritten as "0" so that it and the stored value agree.
            txtConstantKp.Text = "0"
            _ConstantKp = 0
        End If
        ' Fires after every validation, whether the entry was accepted, rejected or blank, so
        ' listeners should read the properties rather than assume the value changed.
        RaiseEvent ValueChanged()
    End Sub
    ''' <summary>
    ''' Same flow as the Kp handler, using the Ki limits and field.
    ''' </summary>
    Private Sub txtConstantKi_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantKi.Validating
        'Need to test for an empty string. An empty string fools the IsNumeric function
        If txtConstantKi.Text <> "" Then
            'If the data entered is not numeric, provide
            '  feedback to the user. 
            If IsNumeric(txtConstantKi.Text) = False Then
                MsgBox("This value must be a number." _
                        & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, "Error: value is not a number.")
                e.Cancel = True
            Else
                Dim dblKi As Double = Math.Round(CDbl(txtConstantKi.Text))

                If dblKi <> 0 And (dblKi < Ki_MIN Or dblKi > Ki_MAX) Then
                    MsgBox("This value cannot be less than " & Ki_MIN & " or greater than " & Ki_MAX & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                    e.Cancel = True
                Else
                    _ConstantKi = dblKi
                End If
            End If
        Else
            txtConstantKi.Text = "0"
            _ConstantKi = 0
        End If
        RaiseEvent ValueChanged()
    End Sub
    ''' <summary>
    ''' Same flow as the Kp handler, using the Kd limits and field.
    ''' </summary>
    Private Sub txtConstantKd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantKd.Validating
        'Need to test for an empty string. An empty string fools the IsNumeric function
        If txtConstantKd.Text <> "" Then
            'If the data entered is not numeric, provide
            '  feedback to the user. 
            If IsNumeric(txtConstantKd.Text) = False Then
                MsgBox("This value must be a number." _
                        & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, "Error: value is not a number.")
                e.Cancel = True
            Else
                Dim dblKd As Double = Math.Round(CDbl(txtConstantKd.Text))

                If dblKd <> 0 And (dblKd < Kd_MIN Or dblKd > Kd_MAX) Then
                    MsgBox("This value cannot be less than " & Kd_MIN & " or greater than " & Kd_MAX & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                    e.Cancel = True
                Else
                    _ConstantKd = dblKd
                End If
            End If
        Else
            ' A blank Kd entry becomes "0", matching the stored 0 as with the other two boxes.
            txtConstantKd.Text = "0"
            _ConstantKd = 0
        End If
        RaiseEvent ValueChanged()
    End Sub

End Class
