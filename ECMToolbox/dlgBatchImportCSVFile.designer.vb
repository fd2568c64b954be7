<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgBatchImportCSVFile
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

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.ehCtlBatchImportCSVFile = New System.Windows.Forms.Integration.ElementHost()
		Me.SuspendLayout()
		'
		'ehCtlBatchImportCSVFile
		'
		Me.ehCtlBatchImportCSVFile.Location = New System.Drawing.Point(0, 0)
		Me.ehCtlBatchImportCSVFile.Name = "ehCtlBatchImportCSVFile"
		Me.ehCtlBatchImportCSVFile.Size = New System.Drawing.Size(396, 480)
		Me.ehCtlBatchImportCSVFile.TabIndex = 0
		Me.ehCtlBatchImportCSVFile.Text = "ctlBatchImportCSVFile"
		Me.ehCtlBatchImportCSVFile.Child = Nothing
		'
		'dlgBatchImportCSVFile
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(396, 480)
		Me.Controls.Add(Me.ehCtlBatchImportCSVFile)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.Name = "dlgBatchImportCSVFile"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "dlgBatchImportCSVFile"
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents ehCtlBatchImportCSVFile As System.Windows.Forms.Integration.ElementHost
End Class
