''' <summary>
''' Asks what goes with a printed or exported graph: legend, date and time, notes, and (for export)
''' the picture or the line data.
''' </summary>
Public Class frmGraphPrintingOptions

    Public Enum GraphModeOptions
        Graph
        LineData
    End Enum

    Public Property ShowLegend() As Boolean
        Get
            Return chkLegend.Checked
        End Get
        Set(ByVal value As Boolean)
            chkLegend.Checked = value
        End Set
    End Property

    Public Property ShowDateTime() As Boolean
        Get
            Return chkDateTime.Checked
        End Get
        Set(ByVal value As Boolean)
            chkDateTime.Checked = value
        End Set
    End Property

    Public Property PrintingNotes() As String
        Get
            Return txtNotes.Text
        End Get
        Set(ByVal value As String)
            txtNotes.Text = value
        End Set
    End Property

    Public ReadOnly Property GraphMode() As GraphModeOptions
        Get
            Return If(rbLineData.Checked, GraphModeOptions.LineData, GraphModeOptions.Graph)
        End Get
    End Property

End Class
