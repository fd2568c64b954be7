Partial Class frmDiagnosticReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ucCtl_Diagnostic As Controls_Configuration.Ctl_Diagnostic

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDiagnosticReport))
        Me.ucCtl_Diagnostic = New Controls_Configuration.Ctl_Diagnostic
        Me.SuspendLayout()
        '
        'ucCtl_Diagnostic
        '
        Me.ucCtl_Diagnostic.AutoScroll = True
        Me.ucCtl_Diagnostic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucCtl_Diagnostic.InternalUser = False
        Me.ucCtl_Diagnostic.Location = New System.Drawing.Point(0, 0)
        Me.ucCtl_Diagnostic.Name = "ucCtl_Diagnostic"
        Me.ucCtl_Diagnostic.Size = New System.Drawing.Size(680, 582)
        Me.ucCtl_Diagnostic.TabIndex = 0
        '
        'frmDiagnosticReport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(680, 582)
        Me.Controls.Add(Me.ucCtl_Diagnostic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDiagnosticReport"
        Me.Text = "BlaKBox Diagnostic Report"
        Me.ResumeLayout(False)

    End Sub

End Class
