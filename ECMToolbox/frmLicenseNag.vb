''' <summary>
''' Modal licence message that frmMain shows before it ends the program. It only shows the text it
''' is given; the decision to end stays with the caller.
''' </summary>
Public Class frmLicenseNag

    Public Sub New()
        InitializeComponent()
        picIcon.Image = SystemIcons.Exclamation.ToBitmap()
    End Sub

    Public Property Message() As String
        Get
            Return lblMessage.Text
        End Get
        Set(ByVal Value As String)
            lblMessage.Text = Value
        End Set
    End Property

End Class
