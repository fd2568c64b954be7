' Collects a new name for a profile in a dialog. The caller sets CurrentName before showing the
' form, and Load copies it into txtCurrentName. OK accepts the typed text, stores it in NewName
' and returns DialogResult.OK, while Cancel returns DialogResult.Cancel.
Imports System.Windows.Forms.Form
Public Class dlgRenameProfile
    Private m_CurrentName As String
    Private m_NewName As String

    ''' <summary>
    ''' Presetting Cancel means the result stays Cancel unless the OK handler succeeds.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set cancel to default state
        Me.DialogResult = DialogResult.Cancel

    End Sub

    Public Property CurrentName() As String
        Get
            Return m_CurrentName
        End Get
        Set(ByVal NewName As String)
            m_CurrentName = NewName
        End Set
    End Property

    ''' <summary>
    ''' This stays Nothing until OK is clicked with non-empty text.
    ''' </summary>
    Public ReadOnly Property NewName() As String
        Get
            Return m_NewName
        End Get
    End Property

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Only the empty string is refused, so text made only of spaces is accepted. When the text
        ' is empty, the dialog stays open after the warning.
        If txtNewName.Text <> "" Then
            m_NewName = txtNewName.Text
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Please enter a new name, or click [Cancel]", "Profile Re-Name Warning", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Load copies CurrentName only once, so it must be set before the form is shown.
    ''' </summary>
    Private Sub dlgFileNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCurrentName.Text = Me.CurrentName
    End Sub
End Class
