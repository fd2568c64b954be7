<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabCtl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabConfigure As System.Windows.Forms.TabPage

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabCtl1 = New System.Windows.Forms.TabControl
        Me.tabConfigure = New System.Windows.Forms.TabPage
        Me.TabCtl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCtl1
        '
        Me.TabCtl1.Controls.Add(Me.tabConfigure)
        Me.TabCtl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCtl1.Location = New System.Drawing.Point(0, 0)
        Me.TabCtl1.Name = "TabCtl1"
        Me.TabCtl1.SelectedIndex = 0
        Me.TabCtl1.Size = New System.Drawing.Size(792, 573)
        Me.TabCtl1.TabIndex = 0
        '
        'tabConfigure
        '
        Me.tabConfigure.AutoScroll = True
        Me.tabConfigure.Location = New System.Drawing.Point(4, 22)
        Me.tabConfigure.Name = "tabConfigure"
        Me.tabConfigure.Padding = New System.Windows.Forms.Padding(3)
        Me.tabConfigure.Size = New System.Drawing.Size(784, 547)
        Me.tabConfigure.TabIndex = 0
        Me.tabConfigure.Text = "Configure"
        Me.tabConfigure.UseVisualStyleBackColor = True
        '
        'frmEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.TabCtl1)
        Me.Name = "frmEditor"
        Me.Text = "Program Editor"
        Me.TabCtl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
