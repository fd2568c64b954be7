Partial Class Lab_Configuration
    Inherits System.Windows.Forms.UserControl

    'Overrides dispose so it can clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSearchBox As System.Windows.Forms.TextBox
    Friend WithEvents g1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents pnlEditor As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAscii As System.Windows.Forms.RadioButton
    Friend WithEvents rbDecimal As System.Windows.Forms.RadioButton
    Friend WithEvents rbHex As System.Windows.Forms.RadioButton
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuOveridden As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents grpFirmware As System.Windows.Forms.GroupBox
    Friend WithEvents txtFirmware As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbHP As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnApply As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Lab_Configuration))
        Me.g1 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnlEditor = New System.Windows.Forms.Panel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtSearchBox = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnApply = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbHP = New System.Windows.Forms.ComboBox
        Me.grpFirmware = New System.Windows.Forms.GroupBox
        Me.txtFirmware = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtSerialNumber = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbAscii = New System.Windows.Forms.RadioButton
        Me.rbDecimal = New System.Windows.Forms.RadioButton
        Me.rbHex = New System.Windows.Forms.RadioButton
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.txtHelp = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuOveridden = New System.Windows.Forms.MenuItem
        CType(Me.g1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlEditor.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpFirmware.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'g1
        '
        Me.g1.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.g1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.g1.ColumnInfo = resources.GetString("g1.ColumnInfo")
        Me.g1.Dock = System.Windows.Forms.DockStyle.Top
        Me.g1.ExtendLastCol = True
        Me.g1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.g1.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.g1.Location = New System.Drawing.Point(0, 0)
        Me.g1.Name = "g1"
        Me.g1.Rows.Count = 1
        Me.g1.Rows.DefaultSize = 20
        Me.g1.ShowErrors = True
        Me.HelpProvider1.SetShowHelp(Me.g1, True)
        Me.g1.Size = New System.Drawing.Size(700, 244)
        Me.g1.StyleInfo = resources.GetString("g1.StyleInfo")
        Me.g1.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 244)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(700, 3)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlEditor)
        Me.Panel1.Controls.Add(Me.Splitter2)
        Me.Panel1.Controls.Add(Me.txtHelp)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 247)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(700, 183)
        Me.Panel1.TabIndex = 2
        '
        'pnlEditor
        '
        Me.pnlEditor.Controls.Add(Me.GroupBox4)
        Me.pnlEditor.Controls.Add(Me.GroupBox3)
        Me.pnlEditor.Controls.Add(Me.grpFirmware)
        Me.pnlEditor.Controls.Add(Me.GroupBox2)
        Me.pnlEditor.Controls.Add(Me.GroupBox1)
        Me.pnlEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEditor.Location = New System.Drawing.Point(0, 75)
        Me.pnlEditor.Name = "pnlEditor"
        Me.pnlEditor.Size = New System.Drawing.Size(700, 108)
        Me.pnlEditor.TabIndex = 2
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtSearchBox)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(149, 42)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Search"
        '
        'txtSearchBox
        '
        Me.txtSearchBox.Location = New System.Drawing.Point(9, 18)
        Me.txtSearchBox.Name = "txtSearchBox"
        Me.txtSearchBox.Size = New System.Drawing.Size(134, 20)
        Me.txtSearchBox.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnApply)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.cmbHP)
        Me.GroupBox3.Location = New System.Drawing.Point(466, 60)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(158, 42)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Set Defaults For"
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(91, 17)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(54, 20)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "Apply"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(67, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 14)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "HP"
        '
        'cmbHP
        '
        Me.cmbHP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHP.Items.AddRange(New Object() {"1", "3/4", "1/2", "1/3", "1/4"})
        Me.cmbHP.Location = New System.Drawing.Point(10, 15)
        Me.cmbHP.Name = "cmbHP"
        Me.cmbHP.Size = New System.Drawing.Size(54, 21)
        Me.cmbHP.TabIndex = 0
        '
        'grpFirmware
        '
        Me.grpFirmware.Controls.Add(Me.txtFirmware)
        Me.grpFirmware.Location = New System.Drawing.Point(350, 60)
        Me.grpFirmware.Name = "grpFirmware"
        Me.grpFirmware.Size = New System.Drawing.Size(113, 42)
        Me.grpFirmware.TabIndex = 3
        Me.grpFirmware.TabStop = False
        Me.grpFirmware.Text = "Firmware Version"
        '
        'txtFirmware
        '
        Me.txtFirmware.Location = New System.Drawing.Point(8, 18)
        Me.txtFirmware.MaxLength = 6
        Me.txtFirmware.Name = "txtFirmware"
        Me.txtFirmware.ReadOnly = True
        Me.txtFirmware.Size = New System.Drawing.Size(98, 20)
        Me.txtFirmware.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtSerialNumber)
        Me.GroupBox2.Location = New System.Drawing.Point(199, 60)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(149, 42)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Serial Number (base 36)"
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.Location = New System.Drawing.Point(9, 18)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.ReadOnly = True
        Me.txtSerialNumber.Size = New System.Drawing.Size(134, 20)
        Me.txtSerialNumber.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbAscii)
        Me.GroupBox1.Controls.Add(Me.rbDecimal)
        Me.GroupBox1.Controls.Add(Me.rbHex)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 60)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(192, 42)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Data Entry Mode"
        '
        'rbAscii
        '
        Me.rbAscii.Location = New System.Drawing.Point(133, 21)
        Me.rbAscii.Name = "rbAscii"
        Me.rbAscii.Size = New System.Drawing.Size(48, 16)
        Me.rbAscii.TabIndex = 2
        Me.rbAscii.Tag = "2"
        Me.rbAscii.Text = "Ascii"
        '
        'rbDecimal
        '
        Me.rbDecimal.Checked = True
        Me.rbDecimal.Location = New System.Drawing.Point(63, 21)
        Me.rbDecimal.Name = "rbDecimal"
        Me.rbDecimal.Size = New System.Drawing.Size(66, 18)
        Me.rbDecimal.TabIndex = 1
        Me.rbDecimal.TabStop = True
        Me.rbDecimal.Tag = "1"
        Me.rbDecimal.Text = "Decimal"
        '
        'rbHex
        '
        Me.rbHex.Location = New System.Drawing.Point(11, 21)
        Me.rbHex.Name = "rbHex"
        Me.rbHex.Size = New System.Drawing.Size(46, 16)
        Me.rbHex.TabIndex = 0
        Me.rbHex.Tag = "0"
        Me.rbHex.Text = "Hex"
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 72)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(700, 3)
        Me.Splitter2.TabIndex = 1
        Me.Splitter2.TabStop = False
        '
        'txtHelp
        '
        Me.txtHelp.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtHelp.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(0, 0)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(700, 72)
        Me.txtHelp.TabIndex = 0
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOveridden})
        '
        'mnuOveridden
        '
        Me.mnuOveridden.Index = 0
        Me.mnuOveridden.Text = "Overidden"
        '
        'Lab_Configuration
        '
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.g1)
        Me.Name = "Lab_Configuration"
        Me.Size = New System.Drawing.Size(700, 430)
        CType(Me.g1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlEditor.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.grpFirmware.ResumeLayout(False)
        Me.grpFirmware.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
