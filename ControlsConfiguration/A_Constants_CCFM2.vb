' Lets the user edit seven coefficients, A0 to A6, where each coefficient has two boxes: an
' integer box the user types into and a second box showing the scaled real value. When an integer
' box is validated, its handler checks that the text is numeric and between 0 and 65535. It then
' turns the number through Half.ToHalf and the scale factor into a real value and assigns the
' matching property. Each setter rounds that value through RoundToNearestHalf, stores it, and
' rewrites both boxes from the stored result, so the field and its two boxes stay in step. Every
' validation ends by raising ValueChanged. Tooltips set at construction also serve as help text,
' sent out through HelpTextChanged when a control is entered.
Option Explicit On

Imports EcmMath.ZALVOLOR.Math

''' <summary>
''' The getters return the Double fields unchanged. The fields are written only by the property
''' setters, so any stored value has already been through the rounding in the setter.
''' </summary>
Public Class A_Constants_CCFM2

#Region " Fields "

    ''' <summary>
    ''' Starts as True, but the constructor does not push it to the boxes. The boxes follow this
    ''' field only after ctlEnabled is assigned.
    ''' </summary>
    Private _Enabled As Boolean = True

    ''' <summary>
    ''' Raised at the end of every Validating handler, including when the entry was rejected and
    ''' reset to "0" and when the box was blank. The property setters never raise it, so setting
    ''' ConstantA0 through ConstantA6 from code sends no notification.
    ''' </summary>
    Public Event ValueChanged()

    ''' <summary>
    ''' Each field holds a real value equal to what RoundToNearestHalf returned, multiplied by
    ''' SCALE_FACTOR. The fields start at 0, but the boxes stay as the designer left them until a
    ''' setter or a Validating handler runs.
    ''' </summary>
    Private _ConstantA0 As Double = 0
    Private _ConstantA1 As Double = 0
    Private _ConstantA2 As Double = 0
    Private _ConstantA3 As Double = 0
    Private _ConstantA4 As Double = 0
    Private _ConstantA5 As Double = 0
    Private _ConstantA6 As Double = 0

    ''' <summary>
    ''' 2 ^ 15 = 32768. The setters divide by this before rounding and multiply by it afterwards,
    ''' and the Validating handlers multiply by it after Half.ToHalf, so stored value = decoded
    ''' value × 32768.
    ''' </summary>
    Private Const SCALE_FACTOR As Double = 2 ^ 15

    ''' <summary>
    ''' The integer boxes accept 0 to 65535, which is the full UInt16 range, because the text is
    ''' later converted to UInt16 before Half.ToHalf.
    ''' </summary>
    Private Const DEC_MIN As Double = 0
    Private Const DEC_MAX As Double = UInt16.MaxValue

    ''' <summary>
    ''' These are ReadOnly rather than Const because CDbl(Half.MaxValue) is not a constant
    ''' expression. They use the same 2 ^ 15 factor as the fields and only feed the tooltips of the
    ''' txtOld boxes.
    ''' </summary>
    Private ReadOnly HALF_MIN As Double = CDbl(-Half.MaxValue) * 2 ^ 15
    Private ReadOnly HALF_MAX As Double = CDbl(Half.MaxValue) * 2 ^ 15

#End Region ' Fields

#Region " Events "

    ''' <summary>
    ''' Carries the tooltip text of the control that was entered; OnControlEnter raises it.
    ''' </summary>
    Public Event HelpTextChanged(ByVal helpText As String)

#End Region ' Events

#Region " Constructors "

    ''' <summary>
    ''' InitializeComponent must run first, because it creates the text boxes and _toolTips that
    ''' SetControlTooltips uses. In the other order those references would still be Nothing.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetControlTooltips()

    End Sub ' New

#End Region ' Constructors

#Region " Properties "

    '<obsolete> This property is now stored in the ECU
    Public Property ConstantA0() As Double
        Get
            Return Me._ConstantA0
        End Get
        Set(ByVal Value As Double)
            ' limit this to only numbers
            If IsNumeric(Value) Then
                ' Divides by 32768, rounds through RoundToNearestHalf, then multiplies back. For
                ' example, Value = 98304 passes 3 to RoundToNearestHalf, and the field becomes its
                ' result × 32768.
                Me._ConstantA0 = CDbl(AirflowHelper.RoundToNearestHalf(Value / SCALE_FACTOR)) * SCALE_FACTOR
                ' Works from the stored field, not from Value, so the integer box shows
                ' Half.GetBits of the value actually kept. This is the text the Validating handler
                ' reads back later.
                Me.txtConstantA0.Text = Half.GetBits(AirflowHelper.RoundToNearestHalf(Me._ConstantA0 / SCALE_FACTOR)).ToString()
                ' Shows the stored real value with default Double formatting in the current
                ' culture.
                Me.txtOldConstantA0.Text = Me._ConstantA0.ToString
            Else
                ' Reports the error and leaves the field and both boxes unchanged.
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
            End If

        End Set
    End Property

    '<obsolete> This property is now stored in the ECU
    Public Property ConstantA1() As Double
        Get
            Return Me._ConstantA1
        End Get
        Set(ByVal Value As Double)
            ' limit this to only numbers
            If IsNumeric(Value) Then
                ' Same divide, round and multiply steps as ConstantA0, applied to A1 and its two
                ' boxes.
                Me._ConstantA1 = CDbl(AirflowHelper.RoundToNearestHalf(Value / SCALE_FACTOR)) * SCALE_FACTOR
                Me.txtConstantA1.Text = Half.GetBits(AirflowHelper.RoundToNearestHalf(Me._ConstantA1 / SCALE_FACTOR)).ToString()
                Me.txtOldConstantA1.Text = Me._ConstantA1.ToString
            Else
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
            End If

        End Set
    End Property

    '<obsolete> This property is now stored in the ECU
    Public Property ConstantA2() As Double
        Get
            Return Me._ConstantA2
        End Get
        Set(ByVal Value As Double)
            ' limit this to only numbers
            If IsNumeric(Value) Then
                ' A2 follows the same store-then-display order as ConstantA0.
                Me._ConstantA2 = CDbl(AirflowHelper.RoundToNearestHalf(Value / SCALE_FACTOR)) * SCALE_FACTOR
                Me.txtConstantA2.Text = Half.GetBits(AirflowHelper.RoundToNearestHalf(Me._ConstantA2 / SCALE_FACTOR)).ToString()
                Me.txtOldConstantA2.Text = Me._ConstantA2.ToString
            Else
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
            End If

        End Set
    End Property

    '<obsolete> This property is now stored in the ECU
    Public Property ConstantA3() As Double
        Get
            Return Me._ConstantA3
        End Get
        Set(ByVal Value As Double)

            If IsNumeric(Value) Then
                ' A3 follows the same store-then-display order as ConstantA0.
                Me._ConstantA3 = CDbl(AirflowHelper.RoundToNearestHalf(Value / SCALE_FACTOR)) * SCALE_FACTOR
                Me.txtConstantA3.Text = Half.GetBits(AirflowHelper.RoundToNearestHalf(Me._ConstantA3 / SCALE_FACTOR)).ToString()
                Me.txtOldConstantA3.Text = Me._ConstantA3.ToString
            Else
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
            End If

        End Set
    End Property

    '<obsolete> This property is now stored in the ECU
    Public Property ConstantA4() As Double
        Get
            Return Me._ConstantA4
        End Get
        Set(ByVal Value As Double)

            If IsNumeric(Value) Then
                ' A4 follows the same store-then-display order as ConstantA0.
                Me._ConstantA4 = CDbl(AirflowHelper.RoundToNearestHalf(Value / SCALE_FACTOR)) * SCALE_FACTOR
                Me.txtConstantA4.Text = Half.GetBits(AirflowHelper.RoundToNearestHalf(Me._ConstantA4 / SCALE_FACTOR)).ToString()
                Me.txtOldConstantA4.Text = Me._ConstantA4.ToString
            Else
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
            End If

        End Set
    End Property

    '<obsolete> This property is now stored in the ECU
    Public Property ConstantA5() As Double
        Get
            Return Me._ConstantA5
        End Get
        Set(ByVal Value As Double)

            If IsNumeric(Value) Then
                ' A5 follows the same store-then-display order as ConstantA0.
                Me._ConstantA5 = CDbl(AirflowHelper.RoundToNearestHalf(Value / SCALE_FACTOR)) * SCALE_FACTOR
                Me.txtConstantA5.Text = Half.GetBits(AirflowHelper.RoundToNearestHalf(Me._ConstantA5 / SCALE_FACTOR)).ToString()
                Me.txtOldConstantA5.Text = Me._ConstantA5.ToString
            Else
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
            End If

        End Set
    End Property

    '<obsolete> This property is now stored in the ECU
    Public Property ConstantA6() As Double
        Get
            Return Me._ConstantA6
        End Get
        Set(ByVal Value As Double)

            If IsNumeric(Value) Then
                ' A6 follows the same store-then-display order as ConstantA0.
                Me._ConstantA6 = CDbl(AirflowHelper.RoundToNearestHalf(Value / SCALE_FACTOR)) * SCALE_FACTOR
                Me.txtConstantA6.Text = Half.GetBits(AirflowHelper.RoundToNearestHalf(Me._ConstantA6 / SCALE_FACTOR)).ToString()
                Me.txtOldConstantA6.Text = Me._ConstantA6.ToString
            Else
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
            End If

        End Set
    End Property

    ''' <summary>
    ''' The getter returns the field, not the boxes' own state. The setter enables or disables only
    ''' the seven integer boxes; the txtOld boxes are left as they are.
    ''' </summary>
    Public Property ctlEnabled() As Boolean
        Get
            ' return the state of the text box
            Return Me._Enabled
        End Get
        Set(ByVal Value As Boolean)
            ' set the state of the text box
            Me._Enabled = Value
            Me.txtConstantA0.Enabled = Me._Enabled
            Me.txtConstantA1.Enabled = Me._Enabled
            Me.txtConstantA2.Enabled = Me._Enabled
            Me.txtConstantA3.Enabled = Me._Enabled
            Me.txtConstantA4.Enabled = Me._Enabled
            Me.txtConstantA5.Enabled = Me._Enabled
            Me.txtConstantA6.Enabled = Me._Enabled
        End Set
    End Property
#End Region ' Properties

#Region " Methods "

    ''' <summary>
    ''' Validates the entered constant A0.
    ''' </summary>
    Private Sub txtConstantA0_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantA0.Validating

        ' check for nothing first
        If Me.txtConstantA0.Text <> "" Then
            ' limit this to only numbers
            If Not IsNumeric(Me.txtConstantA0.Text) Then
                ' After a non-numeric entry the text is reset to "0" and Cancel keeps focus in the
                ' box. The handler then carries on, so "0" passes the range check and A0 is set
                ' from 0 below.
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA0.Text = "0"
                e.Cancel = True
            End If
            ' The text is parsed as Double, so negative and fractional entries are caught. For
            ' example, "-1" and "70000" both fail. Or evaluates both comparisons.
            If CType(Me.txtConstantA0.Text, Double) < DEC_MIN Or CType(Me.txtConstantA0.Text, Double) > DEC_MAX Then
                MsgBox("This value cannot be less than " & DEC_MIN.ToString() & " or greater than " & DEC_MAX.ToString() & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                ' As with a non-numeric entry, the reset "0" then flows through the conversion
                ' below.
                Me.txtConstantA0.Text = "0"
                e.Cancel = True
            End If
            ' Converting to UInt16 rounds a fractional entry to the nearest integer, with ties to
            ' even: "12.5" gives 12 and "13.5" gives 14.
            Dim oldVal As UInt16 = CType(Me.txtConstantA0.Text, UInt16)
            ' Goes through the property setter, which divides by 32768 again, rounds, and rewrites
            ' both boxes. The integer box is therefore redisplayed from the stored value rather
            ' than left as typed.
            Me.ConstantA0 = CDbl(Half.ToHalf(oldVal)) * SCALE_FACTOR
        Else
            ' A blank box is taken as 0.
            Me.ConstantA0 = 0
        End If

        ' Raised whether or not e.Cancel was set, so listeners also hear about rejected entries
        ' that were reset to "0".
        RaiseEvent ValueChanged()

    End Sub ' txtConstantA0_Validating

    ''' <summary>
    ''' Validates the entered constant A1.
    ''' </summary>
    Private Sub txtConstantA1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantA1.Validating

        ' check for nothing first
        If Me.txtConstantA1.Text <> "" Then
            ' limit this to only numbers
            If Not IsNumeric(Me.txtConstantA1.Text) Then
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA1.Text = "0"
                e.Cancel = True
            End If
            ' Same checks as A0. A rejected entry is replaced by "0", which then passes on to the
            ' conversion.
            If CType(Me.txtConstantA1.Text, Double) < DEC_MIN Or CType(Me.txtConstantA1.Text, Double) > DEC_MAX Then
                MsgBox("This value cannot be less than " & DEC_MIN.ToString() & " or greater than " & DEC_MAX.ToString() & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA1.Text = "0"
                e.Cancel = True
            End If

            ' Fractional text is rounded to an integer here, then decoded and scaled through the
            ' ConstantA1 setter.
            Dim oldVal As UInt16 = CType(Me.txtConstantA1.Text, UInt16)
            Me.ConstantA1 = CDbl(Half.ToHalf(oldVal)) * SCALE_FACTOR

        Else
            ' A blank box stores 0, and the setter fills the integer box with text again.
            Me.ConstantA1 = 0
        End If

        RaiseEvent ValueChanged()

    End Sub ' txtConstantA1_Validating

    ''' <summary>
    ''' Validates the entered constant A2.
    ''' </summary>
    Private Sub txtConstantA2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantA2.Validating

        ' check for nothing first
        If Me.txtConstantA2.Text <> "" Then
            ' limit this to only numbers
            If Not IsNumeric(Me.txtConstantA2.Text) Then
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA2.Text = "0"
                e.Cancel = True
            End If
            ' Same range check as A0, against DEC_MIN and DEC_MAX.
            If CType(Me.txtConstantA2.Text, Double) < DEC_MIN Or CType(Me.txtConstantA2.Text, Double) > DEC_MAX Then
                MsgBox("This value cannot be less than " & DEC_MIN.ToString() & " or greater than " & DEC_MAX.ToString() & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA2.Text = "0"
                e.Cancel = True
            End If
            Dim oldVal As UInt16 = CType(Me.txtConstantA2.Text, UInt16)
            ' Decoded and scaled through the ConstantA2 setter, which rewrites both A2 boxes.
            Me.ConstantA2 = CDbl(Half.ToHalf(oldVal)) * SCALE_FACTOR
        Else
            Me.ConstantA2 = 0
        End If

        RaiseEvent ValueChanged()

    End Sub ' txtConstantA2_Validating

    ''' <summary>
    ''' Validates the entered constant A3.
    ''' </summary>
    Private Sub txtConstantA3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantA3.Validating

        ' check for nothing first
        If Me.txtConstantA3.Text <> "" Then
            ' limit this to only numbers
            If Not IsNumeric(Me.txtConstantA3.Text) Then
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA3.Text = "0"
                e.Cancel = True
            End If
            ' Same range check as A0, against DEC_MIN and DEC_MAX.
            If CType(Me.txtConstantA3.Text, Double) < DEC_MIN Or CType(Me.txtConstantA3.Text, Double) > DEC_MAX Then
                MsgBox("This value cannot be less than " & DEC_MIN.ToString() & " or greater than " & DEC_MAX.ToString() & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA3.Text = "0"
                e.Cancel = True
            End If
            Dim oldVal As UInt16 = CType(Me.txtConstantA3.Text, UInt16)
            ' Decoded and scaled through the ConstantA3 setter, which rewrites both A3 boxes.
            Me.ConstantA3 = CDbl(Half.ToHalf(oldVal)) * SCALE_FACTOR
        Else
            Me.ConstantA3 = 0
        End If

        RaiseEvent ValueChanged()

    End Sub ' txtConstantA3_Validating

    ''' <summary>
    ''' Validates the entered constant A4.
    ''' </summary>
    Private Sub txtConstantA4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantA4.Validating

        ' check for nothing first
        If Me.txtConstantA4.Text <> "" Then
            ' limit this to only numbers
            If Not IsNumeric(Me.txtConstantA4.Text) Then
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA4.Text = "0"
                e.Cancel = True
            End If
            ' Same range check as A0, against DEC_MIN and DEC_MAX.
            If CType(Me.txtConstantA4.Text, Double) < DEC_MIN Or CType(Me.txtConstantA4.Text, Double) > DEC_MAX Then
                MsgBox("This value cannot be less than " & DEC_MIN.ToString() & " or greater than " & DEC_MAX.ToString() & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA4.Text = "0"
                e.Cancel = True
            End If
            Dim oldVal As UInt16 = CType(Me.txtConstantA4.Text, UInt16)
            ' Decoded and scaled through the ConstantA4 setter, which rewrites both A4 boxes.
            Me.ConstantA4 = CDbl(Half.ToHalf(oldVal)) * SCALE_FACTOR
        Else
            Me.ConstantA4 = 0
        End If

        RaiseEvent ValueChanged()

    End Sub ' txtConstantA4_Validating

    ''' <summary>
    ''' Validates the entered constant A5.
    ''' </summary>
    Private Sub txtConstantA5_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantA5.Validating

        ' check for nothing first
        If Me.txtConstantA5.Text <> "" Then
            ' limit this to only numbers
            If Not IsNumeric(Me.txtConstantA5.Text) Then
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA5.Text = "0"
                e.Cancel = True
            End If
            ' Same range check as A0, against DEC_MIN and DEC_MAX.
            If CType(Me.txtConstantA5.Text, Double) < DEC_MIN Or CType(Me.txtConstantA5.Text, Double) > DEC_MAX Then
                MsgBox("This value cannot be less than " & DEC_MIN.ToString() & " or greater than " & DEC_MAX.ToString() & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA5.Text = "0"
                e.Cancel = True
            End If
            Dim oldVal As UInt16 = CType(Me.txtConstantA5.Text, UInt16)
            ' Decoded and scaled through the ConstantA5 setter, which rewrites both A5 boxes.
            Me.ConstantA5 = CDbl(Half.ToHalf(oldVal)) * SCALE_FACTOR
        Else
            Me.ConstantA5 = 0
        End If

        RaiseEvent ValueChanged()

    End Sub ' txtConstantA5_Validating

    ''' <summary>
    ''' Validates the entered constant A6.
    ''' </summary>
    Private Sub txtConstantA6_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantA6.Validating

        ' check for nothing first
        If Me.txtConstantA6.Text <> "" Then
            ' limit this to only numbers
            If Not IsNumeric(Me.txtConstantA6.Text) Then
                MsgBox("This value must be a number." & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA6.Text = "0"
                e.Cancel = True
            End If

            ' Same range check as A0, against DEC_MIN and DEC_MAX.
            If CType(Me.txtConstantA6.Text, Double) < DEC_MIN Or CType(Me.txtConstantA6.Text, Double) > DEC_MAX Then
                MsgBox("This value cannot be less than " & DEC_MIN.ToString() & " or greater than " & DEC_MAX.ToString() & vbLf & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Me.txtConstantA6.Text = "0"
                e.Cancel = True
            End If

            Dim oldVal As UInt16 = CType(Me.txtConstantA6.Text, UInt16)
            ' Decoded and scaled through the ConstantA6 setter, which rewrites both A6 boxes.
            Me.ConstantA6 = CDbl(Half.ToHalf(oldVal)) * SCALE_FACTOR
        Else
            Me.ConstantA6 = 0
        End If

        ' Raised after every A6 validation, as in the other handlers.
        RaiseEvent ValueChanged()

    End Sub ' txtConstantA6_Validating

    ''' <summary>
    ''' Builds the range text that the boxes show as tooltips. OnControlEnter reads the same text
    ''' back and raises it as help text.
    ''' </summary>
    Private Sub SetControlTooltips()

        ' The integer boxes show "0 to 65535", matching the check in the Validating handlers.
        Me._toolTips.SetToolTip(Me.txtConstantA0, String.Format("{0} to {1}", DEC_MIN, DEC_MAX))
        Me._toolTips.SetToolTip(Me.txtConstantA1, String.Format("{0} to {1}", DEC_MIN, DEC_MAX))
        Me._toolTips.SetToolTip(Me.txtConstantA2, String.Format("{0} to {1}", DEC_MIN, DEC_MAX))
        Me._toolTips.SetToolTip(Me.txtConstantA3, String.Format("{0} to {1}", DEC_MIN, DEC_MAX))
        Me._toolTips.SetToolTip(Me.txtConstantA4, String.Format("{0} to {1}", DEC_MIN, DEC_MAX))
        Me._toolTips.SetToolTip(Me.txtConstantA5, String.Format("{0} to {1}", DEC_MIN, DEC_MAX))
        Me._toolTips.SetToolTip(Me.txtConstantA6, String.Format("{0} to {1}", DEC_MIN, DEC_MAX))

        ' The txtOld boxes show the scaled range ±Half.MaxValue × 32768 in E3 scientific notation,
        ' for example a mantissa with three decimals followed by an exponent.
        Me._toolTips.SetToolTip(Me.txtOldConstantA0, String.Format("{0:E3} to {1:E3}", HALF_MIN, HALF_MAX))
        Me._toolTips.SetToolTip(Me.txtOldConstantA1, String.Format("{0:E3} to {1:E3}", HALF_MIN, HALF_MAX))
        Me._toolTips.SetToolTip(Me.txtOldConstantA2, String.Format("{0:E3} to {1:E3}", HALF_MIN, HALF_MAX))
        Me._toolTips.SetToolTip(Me.txtOldConstantA3, String.Format("{0:E3} to {1:E3}", HALF_MIN, HALF_MAX))
        Me._toolTips.SetToolTip(Me.txtOldConstantA4, String.Format("{0:E3} to {1:E3}", HALF_MIN, HALF_MAX))
        Me._toolTips.SetToolTip(Me.txtOldConstantA5, String.Format("{0:E3} to {1:E3}", HALF_MIN, HALF_MAX))
        Me._toolTips.SetToolTip(Me.txtOldConstantA6, String.Format("{0:E3} to {1:E3}", HALF_MIN, HALF_MAX))

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only for controls whose Enter event has been attached to
    ''' it. It sends out the tooltip text set by SetControlTooltips.
    ''' </summary>
    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As EventArgs)
        ' sender must be a Control, or CType throws InvalidCastException.
        RaiseEvent HelpTextChanged(Me._toolTips.GetToolTip(CType(sender, Control)))
    End Sub

#End Region ' Methods

End Class
