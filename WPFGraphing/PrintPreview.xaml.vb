' Previews a paginated document; Document passes straight through to the viewer control and keeps
' no separate copy.
Imports System.Windows
Imports System.Windows.Documents

Public Class PrintPreview
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Document As IDocumentPaginatorSource
        Get
            Return viewer.Document
        End Get
        Set(value As IDocumentPaginatorSource)
            viewer.Document = value
        End Set
    End Property

End Class
