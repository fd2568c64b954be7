<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgCSVExportOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdOverwrite As System.Windows.Forms.Button
    Friend WithEvents cmdAppend As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(dlgCSVExportOptions))
        Me.cmdOverwrite = New System.Windows.Forms.Button
        Me.cmdAppend = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblMessage = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdOverwrite
        '
        Me.cmdOverwrite.Image = CType(resources.GetObject("cmdOverwrite.Image"), System.Drawing.Image)
        Me.cmdOverwrite.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOverwrite.Location = New System.Drawing.Point(13, 108)
        Me.cmdOverwrite.Name = "cmdOverwrite"
        Me.cmdOverwrite.Size = New System.Drawing.Size(80, 40)
        Me.cmdOverwrite.TabIndex = 1
        Me.cmdOverwrite.Text = "Overwrite"
        Me.cmdOverwrite.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAppend
        '
        Me.cmdAppend.Image = CType(resources.GetObject("cmdAppend.Image"), System.Drawing.Image)
        Me.cmdAppend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAppend.Location = New System.Drawing.Point(97, 108)
        Me.cmdAppend.Name = "cmdAppend"
        Me.cmdAppend.Size = New System.Drawing.Size(72, 40)
        Me.cmdAppend.TabIndex = 2
        Me.cmdAppend.Text = "Append"
        Me.cmdAppend.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(173, 108)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 40)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(31, 20)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(196, 68)
        Me.lblMessage.TabIndex = 4
        Me.lblMessage.Text = "A file from a previous export operation still exists.  Do you want to overwrite t" & _
            "hat file, append to it, or cancel the export operation?"
        '
        'dlgCSVExportOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(258, 155)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdAppend)
        Me.Controls.Add(Me.cmdOverwrite)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgCSVExportOptions"
        Me.ShowInTaskbar = False
        Me.Text = "Export to CSV Options"
        Me.ResumeLayout(False)

    End Sub

End Class
