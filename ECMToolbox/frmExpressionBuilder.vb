Imports ZALVOLOR.MacroObjects
''' <summary>
''' Edits the formula of a byte or an argument. A double-click on a name in the list inserts it at
''' the cursor; Check evaluates the text with ExpressionEngine, each name taking its value in Args.
''' </summary>
Public Class frmExpressionBuilder

    Private _args As NamedValueCollection

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Expression() As String
        Get
            Return txtExpression.Text
        End Get
        Set(ByVal Value As String)
            txtExpression.Text = Value
        End Set
    End Property

    Public Property Args() As NamedValueCollection
        Get
            Return _args
        End Get
        Set(ByVal Value As NamedValueCollection)
            _args = Value
            lstArgs.Items.Clear()
            If _args Is Nothing Then Exit Property
            For Each a As NamedValue In _args
                lstArgs.Items.Add(a.Name)
            Next
        End Set
    End Property

    Private Sub lstArgs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstArgs.DoubleClick
        If lstArgs.SelectedItem Is Nothing Then Exit Sub
        txtExpression.SelectedText = CStr(lstArgs.SelectedItem)
        txtExpression.Focus()
    End Sub

    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        Dim table As New Hashtable
        If _args IsNot Nothing Then
            For Each a As NamedValue In _args
                table(a.Name) = a.Value
            Next
        End If
        Try
            lblResult.Text = "Result: " & New ExpressionEngine().Evaluate(txtExpression.Text, table).ToString()
        Catch ex As Exception
            lblResult.Text = ""
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
