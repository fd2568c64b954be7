Imports ZALVOLOR.MacroObjects
''' <summary>
''' Picks the command that answers a sent command: a response is the name of one of the
''' protocol's Receive or Generic commands, the one CommManager.SendCommand reads the reply with.
''' The CommandResponse object is changed in place, and only when OK is pressed.
''' </summary>
Public Class frmMacroResponses

    Private _commands As CommandCollection
    Private _response As CommandResponse

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Commands() As CommandCollection
        Get
            Return _commands
        End Get
        Set(ByVal Value As CommandCollection)
            _commands = Value
        End Set
    End Property

    Public Property CommandResponse() As CommandResponse
        Get
            Return _response
        End Get
        Set(ByVal Value As CommandResponse)
            _response = Value
        End Set
    End Property

    Private Sub frmMacroResponses_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbResponse.Items.Clear()
        If _commands IsNot Nothing Then
            For Each cmd As Command In _commands
                If cmd.CommandMode <> Command.CommandModes.Send Then cmbResponse.Items.Add(cmd.Name)
            Next
        End If
        cmbResponse.SelectedItem = _response.Name
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If cmbResponse.SelectedItem Is Nothing Then
            MessageBox.Show("Select the command that receives the response.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        _response.Name = CStr(cmbResponse.SelectedItem)
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
