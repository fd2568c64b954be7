Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_Profile_Editor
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

    Friend WithEvents gEditor As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAscii As System.Windows.Forms.RadioButton
    Friend WithEvents rbDecimal As System.Windows.Forms.RadioButton
    Friend WithEvents rbHex As System.Windows.Forms.RadioButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lstProfiles As System.Windows.Forms.ListBox
    Friend WithEvents lblProfiles As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCurrentName As System.Windows.Forms.TextBox
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents chrAvailableSpace As Ctl_Chart_2D

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Ctl_Profile_Editor))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbAscii = New System.Windows.Forms.RadioButton
        Me.rbDecimal = New System.Windows.Forms.RadioButton
        Me.rbHex = New System.Windows.Forms.RadioButton
        Me.btnAdd = New System.Windows.Forms.Button
        Me.gEditor = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.lstProfiles = New System.Windows.Forms.ListBox
        Me.lblProfiles = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtCurrentName = New System.Windows.Forms.TextBox
        Me.btnRename = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnExport = New System.Windows.Forms.Button
        Me.btnImport = New System.Windows.Forms.Button
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.lblNotes = New System.Windows.Forms.Label
        Me.chrAvailableSpace = New Controls_Configuration.Ctl_Chart_2D
        Me.GroupBox1.SuspendLayout()
        CType(Me.gEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbAscii)
        Me.GroupBox1.Controls.Add(Me.rbDecimal)
        Me.GroupBox1.Controls.Add(Me.rbHex)
        Me.GroupBox1.Location = New System.Drawing.Point(256, 211)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(192, 48)
        Me.GroupBox1.TabIndex = 8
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
        'btnAdd
        '
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(24, 209)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(72, 28)
        Me.btnAdd.TabIndex = 7
        Me.btnAdd.Text = "Add"
        '
        'gEditor
        '
        Me.gEditor.AllowEditing = False
        Me.gEditor.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.gEditor.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gEditor.ColumnInfo = "16,0,0,0,0,90,Columns:0{Width:25;AllowSorting:False;Caption:""0"";Style:""DataType:" & _
            "System.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCenter;""" & _
            ";}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Width:25;AllowSorting:False;Caption:""1"";Style:""DataType:System.String;Text" & _
            "Align:CenterCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "2{Width:25;AllowSorting:" & _
            "False;Caption:""2"";Style:""DataType:System.String;TextAlign:CenterCenter;"";Style" & _
            "Fixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "3{Width:25;AllowSorting:False;Caption:""3"";Style:""D" & _
            "ataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCent" & _
            "er;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "4{Width:25;AllowSorting:False;Caption:""4"";Style:""DataType:System.String;Tex" & _
            "tAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "5{Width:25;AllowSorting:" & _
            "False;Caption:""5"";Style:""DataType:System.String;TextAlign:CenterCenter;"";Style" & _
            "Fixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "6{Width:25;AllowSorting:False;Caption:""6"";Style:""D" & _
            "ataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCent" & _
            "er;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "7{Width:25;AllowSorting:False;Caption:""7"";Style:""DataType:System.String;Tex" & _
            "tAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "8{Width:25;AllowSorting:" & _
            "False;Caption:""8"";Style:""DataType:System.String;TextAlign:CenterCenter;"";Style" & _
            "Fixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "9{Width:25;AllowSorting:False;Caption:""9"";Style:""D" & _
            "ataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCent" & _
            "er;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "10{Width:25;AllowSorting:False;Caption:""10"";Style:""DataType:System.String" & _
            ";TextAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "11{Width:25;AllowSortin" & _
            "g:False;Caption:""11"";Style:""DataType:System.String;TextAlign:CenterCenter;"";S" & _
            "tyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "12{Width:25;AllowSorting:False;Caption:""12"";Sty" & _
            "le:""DataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:Cent" & _
            "erCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "13{Width:25;AllowSorting:False;Caption:""13"";Style:""DataType:System.St" & _
            "ring;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "14{Width:25;Allo" & _
            "wSorting:False;Caption:""14"";Style:""DataType:System.String;TextAlign:CenterCent" & _
            "er;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "15{Width:25;AllowSorting:False;Capti" & _
            "on:""15"";Style:""DataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""Te" & _
            "xtAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.gEditor.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gEditor.Location = New System.Drawing.Point(136, 40)
        Me.gEditor.Name = "gEditor"
        Me.gEditor.Rows.Count = 1
        Me.gEditor.Rows.DefaultSize = 18
        Me.gEditor.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.gEditor.Size = New System.Drawing.Size(424, 168)
        Me.gEditor.StyleInfo = "Normal{Font:Courier New, 9pt;BackColor:LightSteelBlue;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Alternate{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Fixed{BackCol" & _
            "or:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Highlight{BackColor:High" & _
            "light;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Focus{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Editor{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Search{BackColor:High" & _
            "light;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Frozen{BackColor:Beige;}" & Global.Microsoft.VisualBasic.ChrW(9) & "NewRow{}" & Global.Microsoft.VisualBasic.ChrW(9) & "EmptyAre" & _
            "a{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedColumnHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & "S" & _
            "electedRowHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & "GrandTotal{BackColor:Black;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal0{BackColo" & _
            "r:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal1{BackColor:ControlDarkDark;ForeColor:White" & _
            ";}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal3{BackColor:ControlDarkDark;ForeColor:Whi" & _
            "te;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal5{BackColor:Con" & _
            "trolDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.gEditor.TabIndex = 16
        Me.gEditor.Tag = "1"
        '
        'lstProfiles
        '
        Me.lstProfiles.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstProfiles.ItemHeight = 16
        Me.lstProfiles.Location = New System.Drawing.Point(8, 37)
        Me.lstProfiles.Name = "lstProfiles"
        Me.lstProfiles.Size = New System.Drawing.Size(104, 164)
        Me.lstProfiles.TabIndex = 17
        '
        'lblProfiles
        '
        Me.lblProfiles.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfiles.Location = New System.Drawing.Point(8, 13)
        Me.lblProfiles.Name = "lblProfiles"
        Me.lblProfiles.TabIndex = 18
        Me.lblProfiles.Text = "Profiles"
        Me.lblProfiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(226, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 23)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Selected Profile"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCurrentName
        '
        Me.txtCurrentName.BackColor = System.Drawing.Color.LightSteelBlue
        Me.txtCurrentName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentName.Location = New System.Drawing.Point(330, 13)
        Me.txtCurrentName.MaxLength = 14
        Me.txtCurrentName.Name = "txtCurrentName"
        Me.txtCurrentName.ReadOnly = True
        Me.txtCurrentName.Size = New System.Drawing.Size(154, 22)
        Me.txtCurrentName.TabIndex = 20
        Me.txtCurrentName.Text = ""
        '
        'btnRename
        '
        Me.btnRename.Enabled = False
        Me.btnRename.Image = CType(resources.GetObject("btnRename.Image"), System.Drawing.Image)
        Me.btnRename.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRename.Location = New System.Drawing.Point(24, 244)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(72, 28)
        Me.btnRename.TabIndex = 21
        Me.btnRename.Text = "Rename"
        Me.btnRename.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnRemove
        '
        Me.btnRemove.Enabled = False
        Me.btnRemove.Image = CType(resources.GetObject("btnRemove.Image"), System.Drawing.Image)
        Me.btnRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.Location = New System.Drawing.Point(24, 279)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(72, 28)
        Me.btnRemove.TabIndex = 22
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnExport
        '
        Me.btnExport.Image = CType(resources.GetObject("btnExport.Image"), System.Drawing.Image)
        Me.btnExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.Location = New System.Drawing.Point(112, 264)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(88, 28)
        Me.btnExport.TabIndex = 24
        Me.btnExport.Text = "Export Data"
        Me.btnExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnImport
        '
        Me.btnImport.Image = CType(resources.GetObject("btnImport.Image"), System.Drawing.Image)
        Me.btnImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImport.Location = New System.Drawing.Point(112, 232)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(88, 28)
        Me.btnImport.TabIndex = 23
        Me.btnImport.Text = "Import Data"
        Me.btnImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(568, 72)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(144, 136)
        Me.txtNotes.TabIndex = 25
        Me.txtNotes.Text = ""
        '
        'lblNotes
        '
        Me.lblNotes.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotes.Location = New System.Drawing.Point(568, 48)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(144, 23)
        Me.lblNotes.TabIndex = 26
        Me.lblNotes.Text = "Selected Profile Notes"
        Me.lblNotes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chrAvailableSpace
        '
        Me.chrAvailableSpace.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
        Me.chrAvailableSpace.ControlPanelVisible = False
        Me.chrAvailableSpace.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.chrAvailableSpace.Inverted = True
        Me.chrAvailableSpace.LegendVisible = True
        Me.chrAvailableSpace.Location = New System.Drawing.Point(0, 312)
        Me.chrAvailableSpace.Name = "chrAvailableSpace"
        Me.chrAvailableSpace.Size = New System.Drawing.Size(720, 136)
        Me.chrAvailableSpace.TabIndex = 27
        Me.chrAvailableSpace.Title = "Title"
        Me.chrAvailableSpace.TitleVisible = False
        Me.chrAvailableSpace.Use3D = False
        Me.chrAvailableSpace.XAxisLabelRotation = 0
        Me.chrAvailableSpace.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.chrAvailableSpace.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.chrAvailableSpace.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.chrAvailableSpace.XAxisTitle = "Axis X"
        Me.chrAvailableSpace.YAxisLabelRotation = 0
        Me.chrAvailableSpace.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.chrAvailableSpace.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.chrAvailableSpace.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.chrAvailableSpace.YAxisTitle = ""
        '
        'Ctl_Profile_Editor
        '
        Me.Controls.Add(Me.chrAvailableSpace)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.txtCurrentName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblProfiles)
        Me.Controls.Add(Me.lstProfiles)
        Me.Controls.Add(Me.gEditor)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnAdd)
        Me.Name = "Ctl_Profile_Editor"
        Me.Size = New System.Drawing.Size(720, 448)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.gEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
