Imports System.ComponentModel

Partial Public Class AirflowGraph
    Inherits GraphControl

    Friend WithEvents AirflowImageList As System.Windows.Forms.ImageList

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private components As System.ComponentModel.IContainer

    'Required by the Windows Form Designer
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AirflowGraph))
        Me.AirflowImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'm_ToolBar
        '
        Me.m_ToolBar.Size = New System.Drawing.Size(608, 28)
        '
        'AirflowImageList
        '
        Me.AirflowImageList.ImageStream = CType(resources.GetObject("AirflowImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.AirflowImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.AirflowImageList.Images.SetKeyName(0, "")
        Me.AirflowImageList.Images.SetKeyName(1, "")
        Me.AirflowImageList.Images.SetKeyName(2, "")
        Me.AirflowImageList.Images.SetKeyName(3, "")
        Me.AirflowImageList.Images.SetKeyName(4, "")
        '
        'AirflowGraph
        '
        Me.Name = "AirflowGraph"
        Me.Size = New System.Drawing.Size(608, 432)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
