<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExpressionBuilder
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblExpression = New System.Windows.Forms.Label()
        Me.txtExpression = New System.Windows.Forms.TextBox()
        Me.lblArgs = New System.Windows.Forms.Label()
        Me.lstArgs = New System.Windows.Forms.ListBox()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.btnCheck = New System.Windows.Forms.Button()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblExpression
        '
        Me.lblExpression.Location = New System.Drawing.Point(8, 8)
        Me.lblExpression.Name = "lblExpression"
        Me.lblExpression.Size = New System.Drawing.Size(200, 16)
        Me.lblExpression.TabIndex = 7
        Me.lblExpression.Text = "Expression:"
        '
        'txtExpression
        '
        Me.txtExpression.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.txtExpression.Location = New System.Drawing.Point(8, 26)
        Me.txtExpression.Multiline = True
        Me.txtExpression.Name = "txtExpression"
        Me.txtExpression.Size = New System.Drawing.Size(284, 80)
        Me.txtExpression.TabIndex = 0
        '
        'lblArgs
        '
        Me.lblArgs.Location = New System.Drawing.Point(300, 8)
        Me.lblArgs.Name = "lblArgs"
        Me.lblArgs.Size = New System.Drawing.Size(120, 16)
        Me.lblArgs.TabIndex = 8
        Me.lblArgs.Text = "Arguments:"
        '
        'lstArgs
        '
        Me.lstArgs.Location = New System.Drawing.Point(300, 26)
        Me.lstArgs.Name = "lstArgs"
        Me.lstArgs.Size = New System.Drawing.Size(120, 108)
        Me.lstArgs.TabIndex = 1
        '
        'lblHelp
        '
        Me.lblHelp.Location = New System.Drawing.Point(8, 110)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(284, 42)
        Me.lblHelp.TabIndex = 9
        Me.lblHelp.UseMnemonic = False
        Me.lblHelp.Text = "Operators: + - * / ^ ( ) < > = <= >= AND OR XOR" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Functions: LN LOG EXP POW IIF SHIFTL SHIFTR BYTE BYTEH BYTEL" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Constants: PI E; hex as &HFF"
        '
        'btnCheck
        '
        Me.btnCheck.Location = New System.Drawing.Point(8, 158)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(75, 25)
        Me.btnCheck.TabIndex = 2
        Me.btnCheck.Text = "Check"
        '
        'lblResult
        '
        Me.lblResult.Location = New System.Drawing.Point(90, 162)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(160, 16)
        Me.lblResult.TabIndex = 10
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(264, 158)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(345, 158)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'frmExpressionBuilder
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(428, 191)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.btnCheck)
        Me.Controls.Add(Me.lblHelp)
        Me.Controls.Add(Me.lstArgs)
        Me.Controls.Add(Me.lblArgs)
        Me.Controls.Add(Me.txtExpression)
        Me.Controls.Add(Me.lblExpression)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExpressionBuilder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Expression Builder"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblExpression As System.Windows.Forms.Label
    Friend WithEvents txtExpression As System.Windows.Forms.TextBox
    Friend WithEvents lblArgs As System.Windows.Forms.Label
    Friend WithEvents lstArgs As System.Windows.Forms.ListBox
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
