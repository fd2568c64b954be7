' Edits four numeric constants, A1 to A4, in text boxes and checks each entry against a minimum
' and maximum that depend on the product type. Setting ProductType copies either the PC or the AF
' limit set into the working limit fields and rewrites the tooltips. The Validating handlers read
' those same working fields, so limits and tooltips stay in step only when the type is changed
' through that property. Each property setter writes its value back to its box in a fixed format.
' Validation raises ValueChanged for the host, and entering a box raises HelpTextChanged with that
' box's tooltip text.
#Region "Imports Statements"
Imports ECM_Objects.UserMemory
#End Region

Public Class A_Constants


#Region "Events"
    ''' <summary>
    ''' Carries no data, so listeners read ConstantA1 to ConstantA4 themselves. It is raised after
    ''' every validation that gets past the numeric check, including one that ends with a range
    ''' error.
    ''' </summary>
    Public Event ValueChanged()
    Public Event HelpTextChanged(ByVal helpText As String)
#End Region

#Region "Declarations"
    ''' <summary>
    ''' Backing values. Zero stands for an empty box and is exempt from the range check.
    ''' </summary>
    Private _ConstantA1 As Double = 0
    Private _ConstantA2 As Double = 0
    Private _ConstantA3 As Double = 0
    Private _ConstantA4 As Double = 0

    Private _Enabled As Boolean = True

    ''' <summary>
    ''' Working limits read by the Validating handlers and the tooltips. They start at the AF set
    ''' and are overwritten whenever ProductType is set.
    ''' </summary>
    Private A1_MIN As Single = Me.A1_AF_MIN
    Private A1_MAX As Single = Me.A1_AF_MAX
    Private A2_MIN As Single = Me.A2_AF_MIN
    Private A2_MAX As Single = Me.A2_AF_MAX
    Private A3_MIN As Single = Me.A3_AF_MIN
    Private A3_MAX As Single = Me.A3_AF_MAX
    Private A4_MIN As Single = Me.A4_AF_MIN
    Private A4_MAX As Single = Me.A4_AF_MAX

    Private m_ProductType As ProductTypes = ProductTypes.Other_Series

    ''' <summary>
    ''' AF limit set, used for every product type except SMU_Package. A3 has the same limits in both
    ''' sets, while A1, A2 and A4 differ.
    ''' </summary>
    Private Const A1_AF_MIN As Single = 1.0
    Private Const A1_AF_MAX As Single = 2.0
    Private Const A2_AF_MIN As Single = 0
    Private Const A2_AF_MAX As Single = 1.0
    Private Const A3_AF_MIN As Single = 2.34E-10
    Private Const A3_AF_MAX As Single = 10 ^ -3
    Private Const A4_AF_MIN As Single = 0
    Private Const A4_AF_MAX As Single = 2.0

    ''' <summary>
    ''' PC limit set, applied only for SMU_Package. It admits negative A1 and A2 down to -0.5 and
    ''' raises the A4 floor to 0.01.
    ''' </summary>
    Private Const A1_PC_MIN As Single = -0.5
    Private Const A1_PC_MAX As Single = 2.0
    Private Const A2_PC_MIN As Single = -0.5
    Private Const A2_PC_MAX As Single = 1.0
    Private Const A3_PC_MIN As Single = 2.34E-10
    Private Const A3_PC_MAX As Single = 10 ^ -3
    Private Const A4_PC_MIN As Single = 0.01
    Private Const A4_PC_MAX As Single = 2.0

    ''' <summary>
    ''' F4 shows four decimals, e.g. 1.5 as 1.5000. E3 keeps A3's very small values readable, e.g.
    ''' 2.34E-10 as 2.340E-010.
    ''' </summary>
    Private Const FORMAT_1 As String = "F4"
    Private Const FORMAT_SCI As String = "E3"

#End Region

    Public Sub New()
        InitializeComponent()
        ' Going through the property rather than the field is what sets the tooltips on creation.
        ' The field initializers only set the limits.
        ProductType = ProductTypes.Other_Series
        'Default to non PC type.
    End Sub

#Region "Constant A Properties"
    Public Property ConstantA1() As Double
        Get
            Return _ConstantA1
        End Get
        Set(ByVal value As Double)
            If Not IsNumeric(value) Then
                MsgBox("This value must be a number." & Chr(10) & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Exit Property
            End If
            ' The value is stored first, then the box is rewritten in normalized F4 form, so an
            ' entry of 1.25 shows as 1.2500.
            Me._ConstantA1 = value
            Me.txtConstantA1.Text = Me._ConstantA1.ToString(FORMAT_1)
        End Set
    End Property

    Public Property ConstantA2() As Double
        Get
            Return _ConstantA2
        End Get
        Set(ByVal value As Double)
            If Not IsNumeric(value) Then
                MsgBox("This value must be a number." & Chr(10) & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Exit Property
            End If
            Me._ConstantA2 = value
            Me.txtConstantA2.Text = Me._ConstantA2.ToString(FORMAT_1)
        End Set
    End Property

    Public Property ConstantA3() As Double
        Get
            Return _ConstantA3
        End Get
        Set(ByVal value As Double)
            If Not IsNumeric(value) Then
                MsgBox("This value must be a number." & Chr(10) & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Exit Property
            End If
            Me._ConstantA3 = value
            ' A3 is shown in scientific form because its range runs from 2.34E-10 to 0.001, and F4
            ' would show the low end as 0.0000.
            Me.txtConstantA3.Text = Me._ConstantA3.ToString(FORMAT_SCI)
        End Set
    End Property

    Public Property ConstantA4() As Double
        Get
            Return _ConstantA4
        End Get
        Set(ByVal value As Double)
            If Not IsNumeric(value) Then
                MsgBox("This value must be a number." & Chr(10) & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                Exit Property
            End If
            Me._ConstantA4 = value
            Me.txtConstantA4.Text = Me._ConstantA4.ToString(FORMAT_1)
        End Set
    End Property

    ''' <summary>
    ''' Enables or disables all four boxes together. The stored flag only serves the getter.
    ''' </summary>
    Public Property ctlEnabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(ByVal value As Boolean)
            Me._Enabled = value
            Me.txtConstantA1.Enabled = Me._Enabled
            Me.txtConstantA2.Enabled = Me._Enabled
            Me.txtConstantA3.Enabled = Me._Enabled
            Me.txtConstantA4.Enabled = Me._Enabled
        End Set
    End Property

    ''' <summary>The torque table these constants are read against: the one of their product type.</summary>
    Public ReadOnly Property CurrentTorqueTable As TorqueTableInfo
        Get
            ' A new value is built on each read from the current product type.
            Return New TorqueTableInfo With {.Table = m_ProductType}
        End Get
    End Property

    Public Structure TorqueTableInfo
        Public Table As ProductTypes
    End Structure

    Public Property ProductType() As ProductTypes
        Get
            Return m_ProductType
        End Get
        Set(ByVal Value As ProductTypes)
            ' The type is stored before the limits are switched. Values already entered are not
            ' rechecked, so a value valid under the old set stays until its box is validated
            ' again.
            m_ProductType = Value
            Select Case Value
                ' Only SMU_Package gets the PC limits. The tooltip call comes after the
                ' assignments because it formats the working fields.
                Case ProductTypes.SMU_Package
                    A1_MIN = A1_PC_MIN
                    A1_MAX = A1_PC_MAX
                    A2_MIN = A2_PC_MIN
                    A2_MAX = A2_PC_MAX
                    A3_MIN = A3_PC_MIN
                    A3_MAX = A3_PC_MAX
                    A4_MIN = A4_PC_MIN
                    A4_MAX = A4_PC_MAX
                    SetPCControlTooltips()
                Case ProductTypes.Other_Series, _
                     ProductTypes.TrueCoat, _
                     ProductTypes.Cassini, _
                     ProductTypes.VSSC_Package, _
                    ProductTypes.QA
                    A1_MIN = A1_AF_MIN
                    A1_MAX = A1_AF_MAX
                    A2_MIN = A2_AF_MIN
                    A2_MAX = A2_AF_MAX
                    A3_MIN = A3_AF_MIN
                    A3_MAX = A3_AF_MAX
                    A4_MIN = A4_AF_MIN
                    A4_MAX = A4_AF_MAX
                    SetAFControlTooltips()
                ' Any type not listed falls back to the AF limits, the same as the listed cases.
                Case Else
                    A1_MIN = A1_AF_MIN
                    A1_MAX = A1_AF_MAX
                    A2_MIN = A2_AF_MIN
                    A2_MAX = A2_AF_MAX
                    A3_MIN = A3_AF_MIN
                    A3_MAX = A3_AF_MAX
                    A4_MIN = A4_AF_MIN
                    A4_MAX = A4_AF_MAX
                    SetAFControlTooltips()
            End Select
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Runs when the box loses focus. Empty text means zero. Otherwise the text must parse, is
    ''' passed through the ConstantA1 setter (which reformats the box), and is then range-checked.
    ''' Setting e.Cancel keeps focus in the box.
    ''' </summary>
    Private Sub txtConstantA1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantA1.Validating
        If Me.txtConstantA1.Text <> "" Then
            If Not IsNumeric(Me.txtConstantA1.Text) Then
                MsgBox("This value must be a number." & Chr(10) & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                e.Cancel = True
                Exit Sub
            End If
            Me.ConstantA1 = CDbl(Me.txtConstantA1.Text)
            ' Zero bypasses the range. With the AF set (1.0 to 2.0), an entry of 0.5 is rejected
            ' and 0 is accepted. After ProductType is set to SMU_Package (-0.5 to 2.0), 0.5
            ' passes. The value is already stored when this check runs.
            If Me.ConstantA1 <> 0 And (Me.ConstantA1 < A1_MIN Or Me.ConstantA1 > A1_MAX) Then
                MsgBox("This value cannot be less than " & A1_MIN & " or greater than " & A1_MAX & Chr(10) & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                e.Cancel = True
            End If
        Else
            ' Writes the field directly and shows "0". Because the setter is skipped, the box
            ' shows 0 rather than 0.0000.
            Me._ConstantA1 = 0
            Me.txtConstantA1.Text = "0"
        End If

        ' Not reached when the text is non-numeric, because of the Exit Sub above.
        RaiseEvent ValueChanged()
    End Sub

    ''' <summary>
    ''' Same flow as A1, checked against the A2 limits.
    ''' </summary>
    Private Sub txtConstantA2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantA2.Validating
        If Me.txtConstantA2.Text <> "" Then
            If Not IsNumeric(Me.txtConstantA2.Text) Then
                MsgBox("This value must be a number." & Chr(10) & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                e.Cancel = True
                Exit Sub
            End If
            Me.ConstantA2 = CDbl(Me.txtConstantA2.Text)
            If Me.ConstantA2 <> 0 And (Me.ConstantA2 < A2_MIN Or Me.ConstantA2 > A2_MAX) Then
                MsgBox("This value cannot be less than " & A2_MIN & " or greater than " & A2_MAX & Chr(10) & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                e.Cancel = True
            End If
        Else
            Me._ConstantA2 = 0
            Me.txtConstantA2.Text = "0"
        End If
        RaiseEvent ValueChanged()

    End Sub

    ''' <summary>
    ''' Same flow as A1, except that the setter shows the result in E3 form.
    ''' </summary>
    Private Sub txtConstantA3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantA3.Validating
        If Me.txtConstantA3.Text <> "" Then
            If Not IsNumeric(Me.txtConstantA3.Text) Then
                MsgBox("This value must be a number." & Chr(10) & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                e.Cancel = True
                Exit Sub
            End If
            Me.ConstantA3 = CDbl(Me.txtConstantA3.Text)
            If Me.ConstantA3 <> 0 And (Me.ConstantA3 < A3_MIN Or Me.ConstantA3 > A3_MAX) Then
                MsgBox("This value cannot be less than " & A3_MIN & " or greater than " & A3_MAX & Chr(10) & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                e.Cancel = True
            End If
        Else
            Me._ConstantA3 = 0
            Me.txtConstantA3.Text = "0"
        End If
        RaiseEvent ValueChanged()

    End Sub

    ''' <summary>
    ''' Same flow as A1, checked against the A4 limits. Under the PC set, any nonzero value below
    ''' 0.01 is rejected, while 0 itself still passes.
    ''' </summary>
    Private Sub txtConstantA4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConstantA4.Validating
        If Me.txtConstantA4.Text <> "" Then
            If Not IsNumeric(Me.txtConstantA4.Text) Then
                MsgBox("This value must be a number." & Chr(10) & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                e.Cancel = True
                Exit Sub
            End If
            Me.ConstantA4 = CDbl(Me.txtConstantA4.Text)
            If Me.ConstantA4 <> 0 And (Me.ConstantA4 < A4_MIN Or Me.ConstantA4 > A4_MAX) Then
                MsgBox("This value cannot be less than " & A4_MIN & " or greater than " & A4_MAX & Chr(10) & "Please correct the entry.", MsgBoxStyle.OkOnly, "Error: value is not a number.")
                e.Cancel = True
            End If
        Else
            Me._ConstantA4 = 0
            Me.txtConstantA4.Text = "0"
        End If
        RaiseEvent ValueChanged()

    End Sub

  
    ''' <summary>
    ''' Tooltips are built from the working limits, so this must run after those limits are
    ''' assigned. A3's minimum uses default formatting because F4 would print 2.34E-10 as 0.0000.
    ''' </summary>
    Private Sub SetAFControlTooltips()

        _toolTips.SetToolTip(txtConstantA1, String.Format("{0:F4} to {1:F4}", A1_MIN, A1_MAX))
        _toolTips.SetToolTip(txtConstantA2, String.Format("{0:F4} to {1:F4}", A2_MIN, A2_MAX))
        _toolTips.SetToolTip(txtConstantA3, String.Format("{0} to {1:F4}, Enter as #.##E-##", A3_MIN, A3_MAX))
        _toolTips.SetToolTip(txtConstantA4, String.Format("{0:F4} to {1:F4}", A4_MIN, A4_MAX))
    End Sub

    ''' <summary>
    ''' Uses the same text as the AF version. The ranges differ only through the working limits
    ''' already set.
    ''' </summary>
    Private Sub SetPCControlTooltips()

        _toolTips.SetToolTip(txtConstantA1, String.Format("{0:F4} to {1:F4}", A1_MIN, A1_MAX))
        _toolTips.SetToolTip(txtConstantA2, String.Format("{0:F4} to {1:F4}", A2_MIN, A2_MAX))
        _toolTips.SetToolTip(txtConstantA3, String.Format("{0} to {1:F4}, Enter as #.##E-##", A3_MIN, A3_MAX))
        _toolTips.SetToolTip(txtConstantA4, String.Format("{0:F4} to {1:F4}", A4_MIN, A4_MAX))

    End Sub

    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConstantA1.Enter, txtConstantA2.Enter, txtConstantA3.Enter, txtConstantA4.Enter
        ' Forwards the focused box's tooltip as help text, so the host shows the range for the
        ' current product type.
        RaiseEvent HelpTextChanged(_toolTips.GetToolTip(CType(sender, Control)))
    End Sub

End Class
