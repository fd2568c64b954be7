''' <summary>
''' Displays text; each value assigned to UnfriendlyText is appended to both the stored text and
''' txtCommand.
''' </summary>
Public Class frmViewText

    Private _unfriendlyText As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Property UnfriendlyText() As String
        Get
            Return _unfriendlyText
        End Get
        Set(ByVal Value As String)
            _unfriendlyText += Value
            txtCommand.Text += Value
        End Set
    End Property

End Class
