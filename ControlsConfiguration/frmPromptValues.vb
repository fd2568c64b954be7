' Shows a NamedValueCollection of arguments in a C1FlexGrid so the user can edit their values,
' then confirm or cancel. Assigning Args rebinds the grid straight away, so it can be set before
' or after the form is shown. The OK and Cancel buttons hide the form and set DialogResult, which
' ends a ShowDialog call. Pressing Return while editing a cell takes the same path as OK.
Imports ZALVOLOR.MacroObjects
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid


Public Class frmPromptValues
    Private _args As NamedValueCollection

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property Args() As NamedValueCollection
        Get
            Return _args
        End Get
        Set(ByVal Value As NamedValueCollection)
            _args = value
            ' Runs on every assignment, including Nothing, so the grid always reflects the current
            ' collection.
            BindGridArgs()
        End Set
    End Property

    Private Sub BindGridArgs()
        ' Rebind the flex grid, in response to the datasource

        Me.dgArgs.DataSource = Nothing

        For Each col As Column In Me.dgArgs.Cols
            col.Visible = False
        Next

        ' The grid stays disabled while its columns are rebuilt and is enabled again once only the
        ' wanted columns remain.
        Me.dgArgs.Enabled = False
        Me.dgArgs.DataSource = Me.Args

        ' Columns now come from the bound collection; the names are matched case-insensitively,
        ' and every other column stays hidden.
        For Each col As Column In Me.dgArgs.Cols

            col.Visible = False

            If col.Name.ToLower = "name" Then
                col.Visible = True
                col.Width = CInt("80")
                ' Name is read-only, so Value is the only column the user can edit.
                col.AllowEditing = False
            ElseIf col.Name.ToLower = "value" Then
                col.Visible = True
                col.Width = CInt("70")
            End If
        Next

        Me.dgArgs.Enabled = True
        Me.dgArgs.Refresh()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Hiding instead of closing keeps the form and its Args available to the caller after
        ' ShowDialog returns.
        Me.Hide()
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Hide()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub dgArgs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgArgs.Click

    End Sub

    Private Sub dgArgs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgArgs.KeyDown

    End Sub
    Private Sub dgArgs_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles dgArgs.KeyDownEdit
        ' Process the RETURN key while editing a cell as if Ok were clicked

        If e.KeyCode = Keys.Return Then

            ' The key event arguments are passed on as plain EventArgs, which the OK handler
            ' ignores.
            btnOk_Click(sender, e)

        End If
    End Sub
End Class
