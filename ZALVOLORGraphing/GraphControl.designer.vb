Partial Class GraphControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents PrintDocument1 As New System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As New System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PageSetupDialog1 As New System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog1 As New System.Windows.Forms.PrintDialog

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then components.Dispose()
            If Not (m_PointHoverTimer Is Nothing) Then m_PointHoverTimer.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(GraphControl))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'GraphControl
        '
        Me.Name = "GraphControl"

    End Sub

End Class
