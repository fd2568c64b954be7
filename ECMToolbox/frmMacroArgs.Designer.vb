<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMacroArgs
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
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.lblFormula = New System.Windows.Forms.Label()
        Me.txtFormula = New System.Windows.Forms.TextBox()
        Me.btnFormula = New System.Windows.Forms.Button()
        Me.lblEnums = New System.Windows.Forms.Label()
        Me.dgvEnums = New System.Windows.Forms.DataGridView()
        Me.colEnumName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEnumValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.dgvEnums, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 10)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(70, 20)
        Me.lblName.TabIndex = 10
        Me.lblName.Text = "Name:"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(80, 10)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(220, 20)
        Me.txtName.TabIndex = 0
        '
        'lblType
        '
        Me.lblType.Location = New System.Drawing.Point(8, 36)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(70, 20)
        Me.lblType.TabIndex = 11
        Me.lblType.Text = "Type:"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.Location = New System.Drawing.Point(80, 36)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(140, 21)
        Me.cmbType.TabIndex = 1
        '
        'lblValue
        '
        Me.lblValue.Location = New System.Drawing.Point(8, 62)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(70, 20)
        Me.lblValue.TabIndex = 12
        Me.lblValue.Text = "Value:"
        Me.lblValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(80, 62)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(140, 20)
        Me.txtValue.TabIndex = 2
        '
        'lblFormula
        '
        Me.lblFormula.Location = New System.Drawing.Point(8, 88)
        Me.lblFormula.Name = "lblFormula"
        Me.lblFormula.Size = New System.Drawing.Size(70, 20)
        Me.lblFormula.TabIndex = 13
        Me.lblFormula.Text = "Formula:"
        Me.lblFormula.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFormula
        '
        Me.txtFormula.Location = New System.Drawing.Point(80, 88)
        Me.txtFormula.Name = "txtFormula"
        Me.txtFormula.Size = New System.Drawing.Size(188, 20)
        Me.txtFormula.TabIndex = 3
        '
        'btnFormula
        '
        Me.btnFormula.Location = New System.Drawing.Point(272, 87)
        Me.btnFormula.Name = "btnFormula"
        Me.btnFormula.Size = New System.Drawing.Size(28, 22)
        Me.btnFormula.TabIndex = 4
        Me.btnFormula.Text = "..."
        '
        'lblEnums
        '
        Me.lblEnums.Location = New System.Drawing.Point(8, 116)
        Me.lblEnums.Name = "lblEnums"
        Me.lblEnums.Size = New System.Drawing.Size(200, 16)
        Me.lblEnums.TabIndex = 14
        Me.lblEnums.Text = "Enumeration values:"
        '
        'dgvEnums
        '
        Me.dgvEnums.AllowUserToResizeRows = False
        Me.dgvEnums.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEnumName, Me.colEnumValue})
        Me.dgvEnums.Location = New System.Drawing.Point(8, 134)
        Me.dgvEnums.Name = "dgvEnums"
        Me.dgvEnums.RowHeadersWidth = 24
        Me.dgvEnums.Size = New System.Drawing.Size(292, 130)
        Me.dgvEnums.TabIndex = 5
        '
        'colEnumName
        '
        Me.colEnumName.HeaderText = "Name"
        Me.colEnumName.Name = "colEnumName"
        Me.colEnumName.Width = 150
        '
        'colEnumValue
        '
        Me.colEnumValue.HeaderText = "Value"
        Me.colEnumValue.Name = "colEnumValue"
        Me.colEnumValue.Width = 90
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(144, 272)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(225, 272)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'frmMacroArgs
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(308, 305)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.dgvEnums)
        Me.Controls.Add(Me.lblEnums)
        Me.Controls.Add(Me.btnFormula)
        Me.Controls.Add(Me.txtFormula)
        Me.Controls.Add(Me.lblFormula)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMacroArgs"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Command Argument"
        CType(Me.dgvEnums, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents lblFormula As System.Windows.Forms.Label
    Friend WithEvents txtFormula As System.Windows.Forms.TextBox
    Friend WithEvents btnFormula As System.Windows.Forms.Button
    Friend WithEvents lblEnums As System.Windows.Forms.Label
    Friend WithEvents dgvEnums As System.Windows.Forms.DataGridView
    Friend WithEvents colEnumName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEnumValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
