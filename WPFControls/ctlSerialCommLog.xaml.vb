''' <summary>
''' Holds log text, and each assignment to Text immediately copies it into the txtLog box, so the
''' display always matches.
''' </summary>
Public Class ctlSerialCommLog

#Region "Variable declarations"
    Private m_txt As String
#End Region

#Region "Accessors and Mutators"

    Public Property Text() As String
        Get
            Return m_txt
        End Get
        Set(ByVal value As String)
            m_txt = value
            DisplayText()
        End Set
    End Property

#End Region

#Region "Methods"
    Private Sub DisplayText()
        txtLog.Text = Text
    End Sub

#End Region

End Class
