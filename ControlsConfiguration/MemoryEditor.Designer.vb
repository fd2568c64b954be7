<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MemoryEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents g1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbHex As System.Windows.Forms.RadioButton
    Friend WithEvents rbDecimal As System.Windows.Forms.RadioButton
    Friend WithEvents rbAscii As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuOverriden As System.Windows.Forms.MenuItem
    Friend WithEvents grpFirmware As System.Windows.Forms.GroupBox
    Friend WithEvents txtFirmware As System.Windows.Forms.TextBox
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MemoryEditor))
        Me.g1 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnLoad = New System.Windows.Forms.Button
        Me.grpFirmware = New System.Windows.Forms.GroupBox
        Me.txtFirmware = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbAscii = New System.Windows.Forms.RadioButton
        Me.rbDecimal = New System.Windows.Forms.RadioButton
        Me.rbHex = New System.Windows.Forms.RadioButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuOverriden = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        CType(Me.g1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.grpFirmware.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'g1
        '
        Me.g1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.g1.ColumnInfo = "17,1,0,0,0,90,Columns:0{Width:55;AllowSorting:False;Caption:""OFFSET"";AllowEdit" & _
            "ing:False;Style:""DataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""Te" & _
            "xtAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Width:20;AllowSorting:False;C" & _
            "aption:""0"";Style:""DataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""" & _
            "TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "2{Width:20;AllowSorting:False" & _
            ";Caption:""1"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""T" & _
            "extAlign:RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "3{Width:20;AllowSorting:False;" & _
            "Caption:""2"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""Te" & _
            "xtAlign:RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "4{Width:20;AllowSorting:False;Ca" & _
            "ption:""3"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""Text" & _
            "Align:RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "5{Width:20;AllowSorting:False;Capt" & _
            "ion:""4"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""TextAl" & _
            "ign:RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "6{Width:20;AllowSorting:False;Capti" & _
            "on:""5"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""TextAli" & _
            "gn:RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "7{Width:20;AllowSorting:False;Caption" & _
            ":""6"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""TextAlig" & _
            "n:RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "8{Width:20;AllowSorting:False;Caption:" & _
            """7"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""TextAlign" & _
            ":RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "9{Width:20;AllowSorting:False;Caption:""" & _
            "8"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""TextAlign:" & _
            "RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "10{Width:20;AllowSorting:False;Caption:""" & _
            "9"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""TextAlign:" & _
            "RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "11{Width:20;AllowSorting:False;Caption:""" & _
            "A"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""TextAlign:" & _
            "RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "12{Width:20;AllowSorting:False;Caption:""" & _
            "B"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""TextAlign:" & _
            "RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "13{Width:20;AllowSorting:False;Caption:""" & _
            "C"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""TextAlign:" & _
            "RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "14{Width:20;AllowSorting:False;Caption:""" & _
            "D"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""TextAlign:" & _
            "RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "15{Width:20;AllowSorting:False;Caption:""" & _
            "E"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""TextAlign:" & _
            "RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "16{Width:20;AllowSorting:False;Caption:""" & _
            "F"";Style:""DataType:System.String;TextAlign:RightCenter;"";StyleFixed:""TextAlign:" & _
            "RightCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.g1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorProvider1.SetIconAlignment(Me.g1, System.Windows.Forms.ErrorIconAlignment.TopLeft)
        Me.ErrorProvider1.SetIconPadding(Me.g1, -70)
        Me.g1.Location = New System.Drawing.Point(0, 62)
        Me.g1.Name = "g1"
        Me.g1.Rows.Count = 18
        Me.g1.Rows.DefaultSize = 18
        Me.g1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.HelpProvider1.SetShowHelp(Me.g1, False)
        Me.g1.Size = New System.Drawing.Size(622, 330)
        Me.g1.StyleInfo = "Normal{Font:Courier New, 9pt;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Alternate{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Fixed{BackC" & _
            "olor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Highl" & _
            "ight{BackColor:Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Focus{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Editor{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Sear" & _
            "ch{BackColor:Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Frozen{BackColor:Be" & _
            "ige;}" & Global.Microsoft.VisualBasic.ChrW(9) & "NewRow{}" & Global.Microsoft.VisualBasic.ChrW(9) & "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDa" & _
            "rk,Both;}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedColumnHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedRowHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Gra" & _
            "ndTotal{BackColor:Black;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal0{BackColor:Con" & _
            "trolDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal1{BackColor:ControlDarkDark;F" & _
            "oreColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White" & _
            ";}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal4" & _
            "{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal5{BackColor:Con" & _
            "trolDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.g1.TabIndex = 0
        Me.g1.Tag = "1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnLoad)
        Me.Panel1.Controls.Add(Me.grpFirmware)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(622, 56)
        Me.Panel1.TabIndex = 2
        '
        'btnSave
        '
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(422, 16)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(96, 28)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save Hex File"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnSave, "Save EE to Motorola Hex File")
        '
        'btnLoad
        '
        Me.btnLoad.Image = CType(resources.GetObject("btnLoad.Image"), System.Drawing.Image)
        Me.btnLoad.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoad.Location = New System.Drawing.Point(322, 16)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(96, 28)
        Me.btnLoad.TabIndex = 5
        Me.btnLoad.Text = "Load Hex File"
        Me.btnLoad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnLoad, "Load Motorola Hex File into EE")
        '
        'grpFirmware
        '
        Me.grpFirmware.Controls.Add(Me.txtFirmware)
        Me.grpFirmware.Location = New System.Drawing.Point(200, 5)
        Me.grpFirmware.Name = "grpFirmware"
        Me.grpFirmware.Size = New System.Drawing.Size(113, 42)
        Me.grpFirmware.TabIndex = 4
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
        Me.txtFirmware.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbAscii)
        Me.GroupBox1.Controls.Add(Me.rbDecimal)
        Me.GroupBox1.Controls.Add(Me.rbHex)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(192, 42)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Display Mode"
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
        Me.rbDecimal.Location = New System.Drawing.Point(63, 21)
        Me.rbDecimal.Name = "rbDecimal"
        Me.rbDecimal.Size = New System.Drawing.Size(66, 18)
        Me.rbDecimal.TabIndex = 1
        Me.rbDecimal.Tag = "1"
        Me.rbDecimal.Text = "Decimal"
        '
        'rbHex
        '
        Me.rbHex.Checked = True
        Me.rbHex.Location = New System.Drawing.Point(11, 21)
        Me.rbHex.Name = "rbHex"
        Me.rbHex.Size = New System.Drawing.Size(46, 16)
        Me.rbHex.TabIndex = 0
        Me.rbHex.TabStop = True
        Me.rbHex.Tag = "0"
        Me.rbHex.Text = "Hex"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOverriden})
        '
        'mnuOverriden
        '
        Me.mnuOverriden.Index = 0
        Me.mnuOverriden.Text = "Overridden"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "mot"
        Me.OpenFileDialog1.Filter = "Motorola Hex File|*.mot"
        Me.OpenFileDialog1.Title = "Open Motorola Hex File"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "mot"
        Me.SaveFileDialog1.Filter = "Motorola Hex File|*.mot"
        Me.SaveFileDialog1.Title = "Save Motorola Hex File"
        '
        'MemoryEditor
        '
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.g1)
        Me.Name = "MemoryEditor"
        Me.Size = New System.Drawing.Size(622, 396)
        CType(Me.g1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.grpFirmware.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
