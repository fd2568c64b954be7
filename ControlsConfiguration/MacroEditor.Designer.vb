<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MacroEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.TabCtl1 = New System.Windows.Forms.TabControl
        Me.tabEdit = New System.Windows.Forms.TabPage
        Me.grpCommandEditor = New System.Windows.Forms.GroupBox
        Me.btnCancelEdit = New System.Windows.Forms.Button
        Me.btnSaveMacro = New System.Windows.Forms.Button
        Me.grpArguments = New System.Windows.Forms.GroupBox
        Me.btnMoveCommandDown = New System.Windows.Forms.Button
        Me.btnMoveCommandUp = New System.Windows.Forms.Button
        Me.btnDeleteCommand = New System.Windows.Forms.Button
        Me.btnAddCommand = New System.Windows.Forms.Button
        Me.lstInstructions1 = New System.Windows.Forms.ListBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbHexadecimal = New System.Windows.Forms.RadioButton
        Me.rbDecimal = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.lbCommands1 = New System.Windows.Forms.ComboBox
        Me.sb1 = New System.Windows.Forms.StatusBar
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.lbMacroList1 = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabRun = New System.Windows.Forms.TabPage
        Me.sb2 = New System.Windows.Forms.StatusBar
        Me.lbMacroList2 = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnTest = New System.Windows.Forms.Button
        Me.TabCtl1.SuspendLayout()
        Me.tabEdit.SuspendLayout()
        Me.grpCommandEditor.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabRun.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCtl1
        '
        Me.TabCtl1.Controls.Add(Me.tabEdit)
        Me.TabCtl1.Controls.Add(Me.tabRun)
        Me.TabCtl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCtl1.Location = New System.Drawing.Point(0, 0)
        Me.TabCtl1.Name = "TabCtl1"
        Me.TabCtl1.SelectedIndex = 0
        Me.TabCtl1.Size = New System.Drawing.Size(638, 386)
        Me.TabCtl1.TabIndex = 0
        '
        'tabEdit
        '
        Me.tabEdit.Controls.Add(Me.grpCommandEditor)
        Me.tabEdit.Controls.Add(Me.sb1)
        Me.tabEdit.Controls.Add(Me.btnEdit)
        Me.tabEdit.Controls.Add(Me.btnDelete)
        Me.tabEdit.Controls.Add(Me.btnAdd)
        Me.tabEdit.Controls.Add(Me.lbMacroList1)
        Me.tabEdit.Controls.Add(Me.Label1)
        Me.tabEdit.Location = New System.Drawing.Point(4, 22)
        Me.tabEdit.Name = "tabEdit"
        Me.tabEdit.Size = New System.Drawing.Size(630, 360)
        Me.tabEdit.TabIndex = 0
        Me.tabEdit.Text = "Edit"
        '
        'grpCommandEditor
        '
        Me.grpCommandEditor.Controls.Add(Me.btnCancelEdit)
        Me.grpCommandEditor.Controls.Add(Me.btnSaveMacro)
        Me.grpCommandEditor.Controls.Add(Me.grpArguments)
        Me.grpCommandEditor.Controls.Add(Me.btnMoveCommandDown)
        Me.grpCommandEditor.Controls.Add(Me.btnMoveCommandUp)
        Me.grpCommandEditor.Controls.Add(Me.btnDeleteCommand)
        Me.grpCommandEditor.Controls.Add(Me.btnAddCommand)
        Me.grpCommandEditor.Controls.Add(Me.lstInstructions1)
        Me.grpCommandEditor.Controls.Add(Me.GroupBox1)
        Me.grpCommandEditor.Controls.Add(Me.Label3)
        Me.grpCommandEditor.Controls.Add(Me.lbCommands1)
        Me.grpCommandEditor.Location = New System.Drawing.Point(196, 2)
        Me.grpCommandEditor.Name = "grpCommandEditor"
        Me.grpCommandEditor.Size = New System.Drawing.Size(432, 320)
        Me.grpCommandEditor.TabIndex = 6
        Me.grpCommandEditor.TabStop = False
        Me.grpCommandEditor.Text = "Macro Editor"
        '
        'btnCancelEdit
        '
        Me.btnCancelEdit.Location = New System.Drawing.Point(368, 152)
        Me.btnCancelEdit.Name = "btnCancelEdit"
        Me.btnCancelEdit.Size = New System.Drawing.Size(54, 34)
        Me.btnCancelEdit.TabIndex = 10
        Me.btnCancelEdit.Text = "Cancel Edit"
        '
        'btnSaveMacro
        '
        Me.btnSaveMacro.Location = New System.Drawing.Point(368, 116)
        Me.btnSaveMacro.Name = "btnSaveMacro"
        Me.btnSaveMacro.Size = New System.Drawing.Size(54, 34)
        Me.btnSaveMacro.TabIndex = 9
        Me.btnSaveMacro.Text = "Save Macro"
        '
        'grpArguments
        '
        Me.grpArguments.Location = New System.Drawing.Point(8, 206)
        Me.grpArguments.Name = "grpArguments"
        Me.grpArguments.Size = New System.Drawing.Size(420, 110)
        Me.grpArguments.TabIndex = 8
        Me.grpArguments.TabStop = False
        Me.grpArguments.Text = "Command Arguments"
        '
        'btnMoveCommandDown
        '
        Me.btnMoveCommandDown.Location = New System.Drawing.Point(310, 156)
        Me.btnMoveCommandDown.Name = "btnMoveCommandDown"
        Me.btnMoveCommandDown.Size = New System.Drawing.Size(48, 22)
        Me.btnMoveCommandDown.TabIndex = 7
        Me.btnMoveCommandDown.Text = "Down"
        '
        'btnMoveCommandUp
        '
        Me.btnMoveCommandUp.Location = New System.Drawing.Point(310, 126)
        Me.btnMoveCommandUp.Name = "btnMoveCommandUp"
        Me.btnMoveCommandUp.Size = New System.Drawing.Size(48, 22)
        Me.btnMoveCommandUp.TabIndex = 6
        Me.btnMoveCommandUp.Text = "Up"
        '
        'btnDeleteCommand
        '
        Me.btnDeleteCommand.Location = New System.Drawing.Point(310, 96)
        Me.btnDeleteCommand.Name = "btnDeleteCommand"
        Me.btnDeleteCommand.Size = New System.Drawing.Size(46, 22)
        Me.btnDeleteCommand.TabIndex = 5
        Me.btnDeleteCommand.Text = "Del"
        '
        'btnAddCommand
        '
        Me.btnAddCommand.Location = New System.Drawing.Point(334, 20)
        Me.btnAddCommand.Name = "btnAddCommand"
        Me.btnAddCommand.Size = New System.Drawing.Size(70, 34)
        Me.btnAddCommand.TabIndex = 4
        Me.btnAddCommand.Text = "Add Command"
        '
        'lstInstructions1
        '
        Me.lstInstructions1.Location = New System.Drawing.Point(6, 94)
        Me.lstInstructions1.Name = "lstInstructions1"
        Me.lstInstructions1.Size = New System.Drawing.Size(298, 108)
        Me.lstInstructions1.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbHexadecimal)
        Me.GroupBox1.Controls.Add(Me.rbDecimal)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(188, 38)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Display Format"
        '
        'rbHexadecimal
        '
        Me.rbHexadecimal.Location = New System.Drawing.Point(92, 18)
        Me.rbHexadecimal.Name = "rbHexadecimal"
        Me.rbHexadecimal.Size = New System.Drawing.Size(90, 16)
        Me.rbHexadecimal.TabIndex = 1
        Me.rbHexadecimal.Text = "Hexadecimal"
        '
        'rbDecimal
        '
        Me.rbDecimal.Location = New System.Drawing.Point(18, 18)
        Me.rbDecimal.Name = "rbDecimal"
        Me.rbDecimal.Size = New System.Drawing.Size(68, 14)
        Me.rbDecimal.TabIndex = 0
        Me.rbDecimal.Text = "Decimal"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(14, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 14)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Select Command"
        '
        'lbCommands1
        '
        Me.lbCommands1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lbCommands1.Location = New System.Drawing.Point(109, 24)
        Me.lbCommands1.Name = "lbCommands1"
        Me.lbCommands1.Size = New System.Drawing.Size(222, 21)
        Me.lbCommands1.TabIndex = 0
        '
        'sb1
        '
        Me.sb1.Location = New System.Drawing.Point(0, 338)
        Me.sb1.Name = "sb1"
        Me.sb1.Size = New System.Drawing.Size(630, 22)
        Me.sb1.TabIndex = 5
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(18, 224)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(94, 18)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = "Edit"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(64, 202)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(47, 20)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Del"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(16, 202)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(47, 20)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "Add"
        '
        'lbMacroList1
        '
        Me.lbMacroList1.Location = New System.Drawing.Point(8, 24)
        Me.lbMacroList1.Name = "lbMacroList1"
        Me.lbMacroList1.Size = New System.Drawing.Size(180, 173)
        Me.lbMacroList1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select Macro"
        '
        'tabRun
        '
        Me.tabRun.Controls.Add(Me.btnTest)
        Me.tabRun.Controls.Add(Me.sb2)
        Me.tabRun.Controls.Add(Me.lbMacroList2)
        Me.tabRun.Controls.Add(Me.Label2)
        Me.tabRun.Location = New System.Drawing.Point(4, 22)
        Me.tabRun.Name = "tabRun"
        Me.tabRun.Size = New System.Drawing.Size(630, 360)
        Me.tabRun.TabIndex = 1
        Me.tabRun.Text = "Run"
        '
        'sb2
        '
        Me.sb2.Location = New System.Drawing.Point(0, 338)
        Me.sb2.Name = "sb2"
        Me.sb2.Size = New System.Drawing.Size(630, 22)
        Me.sb2.TabIndex = 8
        '
        'lbMacroList2
        '
        Me.lbMacroList2.Location = New System.Drawing.Point(10, 30)
        Me.lbMacroList2.Name = "lbMacroList2"
        Me.lbMacroList2.Size = New System.Drawing.Size(180, 173)
        Me.lbMacroList2.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(22, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Select Macro"
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(56, 268)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(50, 26)
        Me.btnTest.TabIndex = 9
        Me.btnTest.Text = "Test"
        '
        'MacroEditor
        '
        Me.Controls.Add(Me.TabCtl1)
        Me.Name = "MacroEditor"
        Me.Size = New System.Drawing.Size(638, 386)
        Me.TabCtl1.ResumeLayout(False)
        Me.tabEdit.ResumeLayout(False)
        Me.grpCommandEditor.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.tabRun.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabCtl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabEdit As System.Windows.Forms.TabPage
    Friend WithEvents tabRun As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbMacroList1 As System.Windows.Forms.ListBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents sb1 As System.Windows.Forms.StatusBar
    Friend WithEvents sb2 As System.Windows.Forms.StatusBar
    Friend WithEvents lbMacroList2 As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpCommandEditor As System.Windows.Forms.GroupBox
    Friend WithEvents lbCommands1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbDecimal As System.Windows.Forms.RadioButton
    Friend WithEvents rbHexadecimal As System.Windows.Forms.RadioButton
    Friend WithEvents lstInstructions1 As System.Windows.Forms.ListBox
    Friend WithEvents btnAddCommand As System.Windows.Forms.Button
    Friend WithEvents btnDeleteCommand As System.Windows.Forms.Button
    Friend WithEvents btnMoveCommandUp As System.Windows.Forms.Button
    Friend WithEvents btnMoveCommandDown As System.Windows.Forms.Button
    Friend WithEvents grpArguments As System.Windows.Forms.GroupBox
    Friend WithEvents btnSaveMacro As System.Windows.Forms.Button
    Friend WithEvents btnCancelEdit As System.Windows.Forms.Button
    Friend WithEvents btnTest As System.Windows.Forms.Button

End Class
