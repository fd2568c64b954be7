Imports ZALVOLOR.MacroObjects
''' <summary>
''' Edits one argument of a protocol command. The Argument object is changed in place, and only
''' when OK is pressed. In Receive mode a UserValue or Enumeration argument may take a formula
''' over the received bytes listed in Args.
''' </summary>
Public Class frmMacroArgs

    ''' <summary>
    ''' Load reads this without a check, so the caller must set it before showing the form.
    ''' </summary>
    Private _argument As Argument
    ''' <summary>
    ''' Only passed on to the expression builder as the names a formula may use; Nothing gives it an
    ''' empty name list.
    ''' </summary>
    Private _args As NamedValueCollection
    Private _mode As Command.CommandModes

    Public Sub New()
        InitializeComponent()
        ' The enum values themselves are the items, so SelectedItem can be cast straight back to
        ' ArgumentTranslations.
        For Each t As Argument.ArgumentTranslations In [Enum].GetValues(GetType(Argument.ArgumentTranslations))
            cmbType.Items.Add(t)
        Next
    End Sub

    Public Property Argument() As Argument
        Get
            Return _argument
        End Get
        Set(ByVal Value As Argument)
            _argument = Value
        End Set
    End Property

    Public Property Args() As NamedValueCollection
        Get
            Return _args
        End Get
        Set(ByVal Value As NamedValueCollection)
            _args = Value
        End Set
    End Property

    Public Property Mode() As Command.CommandModes
        Get
            Return _mode
        End Get
        Set(ByVal Value As Command.CommandModes)
            _mode = Value
        End Set
    End Property

    ''' <summary>
    ''' The fields are filled here, because the caller sets Mode after Argument.
    ''' </summary>
    Private Sub frmMacroArgs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtName.Text = _argument.Name
        txtValue.Text = _argument.Value
        txtFormula.Text = _argument.Formula
        ' Every enum value is in the list, so this selection always finds a match and raises
        ' SelectedIndexChanged.
        cmbType.SelectedItem = _argument.CommandType
        dgvEnums.Rows.Clear()
        For Each item As ArgumentEnum In _argument.ArgumentEnums
            dgvEnums.Rows.Add(item.Name, item.Value)
        Next
        UpdateControls()
    End Sub

    Private Sub UpdateControls()
        Dim t As Argument.ArgumentTranslations = CType(cmbType.SelectedItem, Argument.ArgumentTranslations)
        ' Example: in Receive mode with Enumeration the formula is editable; in Send mode, or with
        ' type Value, it is not.
        txtFormula.Enabled = _mode = Command.CommandModes.Receive AndAlso t <> Argument.ArgumentTranslations.Value
        btnFormula.Enabled = txtFormula.Enabled
        dgvEnums.Enabled = t = Argument.ArgumentTranslations.Enumeration
    End Sub

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        UpdateControls()
    End Sub

    Private Sub btnFormula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormula.Click
        Dim f As New frmExpressionBuilder
        f.Expression = txtFormula.Text
        f.Args = _args
        f.Text = "Expression Builder - " & txtName.Text
        ' Cancelling the builder keeps the formula text as it was.
        If f.ShowDialog() = DialogResult.OK Then
            txtFormula.Text = f.Expression
        End If
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is disposed
        ' here.
        f.Dispose()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Leaving without setting DialogResult keeps the dialog open and the Argument unchanged.
        If txtName.Text.Trim = "" Then
            MessageBox.Show("The argument needs a name.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtName.Focus()
            Exit Sub
        End If

        _argument.Name = txtName.Text.Trim
        _argument.Value = txtValue.Text
        _argument.CommandType = CType(cmbType.SelectedItem, Argument.ArgumentTranslations)
        ' A disabled formula box leaves the stored Formula as it was, so switching mode or type
        ' does not erase it.
        If txtFormula.Enabled Then _argument.Formula = txtFormula.Text
        ' The list is rebuilt from the grid even while the grid is disabled; rows ("Low","1") and
        ' ("","2") give one enum, Low = 1.
        _argument.ArgumentEnums = New ArgumentEnumCollection
        For Each row As DataGridViewRow In dgvEnums.Rows
            If Not row.IsNewRow AndAlso CStr(row.Cells(0).Value) <> "" Then
                _argument.ArgumentEnums.Add(New ArgumentEnum With {.Name = CStr(row.Cells(0).Value), .Value = CStr(row.Cells(1).Value)})
            End If
        Next

        ' Setting DialogResult closes the modal form and returns OK to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
