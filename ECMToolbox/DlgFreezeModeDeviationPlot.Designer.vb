#Region " Using References "

Imports ZALVOLOR.Graphing
#End Region

Partial Class dlgFreezeModeDeviationPlot
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents pnlPerfGraph As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(dlgFreezeModeDeviationPlot))
        Me.pnlPerfGraph = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'pnlPerfGraph
        '
        Me.pnlPerfGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPerfGraph.Location = New System.Drawing.Point(0, 0)
        Me.pnlPerfGraph.Name = "pnlPerfGraph"
        Me.pnlPerfGraph.Size = New System.Drawing.Size(408, 334)
        Me.pnlPerfGraph.TabIndex = 0
        '
        'dlgFreezeModeDeviationPlot
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(408, 334)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlPerfGraph)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "dlgFreezeModeDeviationPlot"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Airflow Characterization Freeze Mode - Deviation Plot"
        Me.ResumeLayout(False)

    End Sub
End Class
