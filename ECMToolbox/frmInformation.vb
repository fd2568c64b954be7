''' <summary>
''' Note shown before a tool opens. The caller sets chkDoNotShow from its setting and reads
''' DoNotShow back after the dialog closes.
''' </summary>
Public Class frmInformation

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Information() As String
        Get
            Return txtInformation.Text
        End Get
        Set(ByVal Value As String)
            txtInformation.Text = Value
            txtInformation.Select(0, 0)
        End Set
    End Property

    Public ReadOnly Property DoNotShow() As Boolean
        Get
            Return chkDoNotShow.Checked
        End Get
    End Property

End Class
