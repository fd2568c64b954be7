<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGraphPrintingOptions
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpMode As System.Windows.Forms.GroupBox
    Friend WithEvents rbGraph As System.Windows.Forms.RadioButton
    Friend WithEvents rbLineData As System.Windows.Forms.RadioButton
    Friend WithEvents chkLegend As System.Windows.Forms.CheckBox
    Friend WithEvents chkDateTime As System.Windows.Forms.CheckBox
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpMode = New System.Windows.Forms.GroupBox
        Me.rbGraph = New System.Windows.Forms.RadioButton
        Me.rbLineData = New System.Windows.Forms.RadioButton
        Me.chkLegend = New System.Windows.Forms.CheckBox
        Me.chkDateTime = New System.Windows.Forms.CheckBox
        Me.lblNotes = New System.Windows.Forms.Label
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.grpMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpMode
        '
        Me.grpMode.Controls.Add(Me.rbGraph)
        Me.grpMode.Controls.Add(Me.rbLineData)
        Me.grpMode.Location = New System.Drawing.Point(12, 12)
        Me.grpMode.Size = New System.Drawing.Size(300, 48)
        Me.grpMode.Text = "Output"
        '
        'rbGraph
        '
        Me.rbGraph.Checked = True
        Me.rbGraph.Location = New System.Drawing.Point(12, 18)
        Me.rbGraph.Size = New System.Drawing.Size(120, 22)
        Me.rbGraph.Text = "Graph image"
        '
        'rbLineData
        '
        Me.rbLineData.Location = New System.Drawing.Point(150, 18)
        Me.rbLineData.Size = New System.Drawing.Size(120, 22)
        Me.rbLineData.Text = "Line data"
        '
        'chkLegend
        '
        Me.chkLegend.Location = New System.Drawing.Point(12, 68)
        Me.chkLegend.Size = New System.Drawing.Size(140, 22)
        Me.chkLegend.Text = "Show legend"
        '
        'chkDateTime
        '
        Me.chkDateTime.Location = New System.Drawing.Point(162, 68)
        Me.chkDateTime.Size = New System.Drawing.Size(150, 22)
        Me.chkDateTime.Text = "Show date and time"
        '
        'lblNotes
        '
        Me.lblNotes.Location = New System.Drawing.Point(12, 96)
        Me.lblNotes.Size = New System.Drawing.Size(300, 18)
        Me.lblNotes.Text = "Notes:"
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(12, 116)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Size = New System.Drawing.Size(300, 60)
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(156, 186)
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(237, 186)
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.Text = "Cancel"
        '
        'frmGraphPrintingOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(324, 222)
        Me.Controls.Add(Me.grpMode)
        Me.Controls.Add(Me.chkLegend)
        Me.Controls.Add(Me.chkDateTime)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Graph Options"
        Me.grpMode.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
