Partial Class Ctl_Archive_Editor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents gEditor As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAscii As System.Windows.Forms.RadioButton
    Friend WithEvents rbDecimal As System.Windows.Forms.RadioButton
    Friend WithEvents rbHex As System.Windows.Forms.RadioButton
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Ctl_Archive_Editor))
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.btnExport = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbAscii = New System.Windows.Forms.RadioButton
        Me.rbDecimal = New System.Windows.Forms.RadioButton
        Me.rbHex = New System.Windows.Forms.RadioButton
        Me.btnImport = New System.Windows.Forms.Button
        Me.gEditor = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider
        Me.pnlButtons.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnExport)
        Me.pnlButtons.Controls.Add(Me.GroupBox1)
        Me.pnlButtons.Controls.Add(Me.btnImport)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 344)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(544, 48)
        Me.pnlButtons.TabIndex = 1
        '
        'btnExport
        '
        Me.btnExport.Image = CType(resources.GetObject("btnExport.Image"), System.Drawing.Image)
        Me.btnExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.Location = New System.Drawing.Point(336, 10)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(88, 28)
        Me.btnExport.TabIndex = 9
        Me.btnExport.Text = "Export Data"
        Me.btnExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbAscii)
        Me.GroupBox1.Controls.Add(Me.rbDecimal)
        Me.GroupBox1.Controls.Add(Me.rbHex)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(192, 42)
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
        'btnImport
        '
        Me.btnImport.Image = CType(resources.GetObject("btnImport.Image"), System.Drawing.Image)
        Me.btnImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImport.Location = New System.Drawing.Point(228, 10)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(88, 28)
        Me.btnImport.TabIndex = 7
        Me.btnImport.Text = "Import Data"
        Me.btnImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gEditor
        '
        Me.gEditor.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.gEditor.ColumnInfo = "18,1,0,0,0,90,Columns:0{Width:93;AllowSorting:False;Caption:""Data Item"";AllowEd" & _
            "iting:False;Style:""DataType:System.String;TextAlign:CenterCenter;"";StyleFixed:" & _
            """TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Width:25;Caption:""Key"";Style:""TextAlign:CenterCenter;"";StyleFi" & _
            "xed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "2{Width:25;AllowSorting:False;Caption:""0"";Style:""DataTyp" & _
            "e:System.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCenter;"";" & _
            "}" & Global.Microsoft.VisualBasic.ChrW(9) & "3{Width:25;AllowSorting:False;Caption:""1"";Style:""DataType:System.String;T" & _
            "extAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "4{Width:25" & _
            ";AllowSorting:False;Caption:""2"";Style:""DataType:System.String;TextAlign:Cente" & _
            "rCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "5{Width:25;AllowSorting:Fals" & _
            "e;Caption:""3"";Style:""DataType:System.String;TextAlign:CenterCenter;"";StyleFixe" & _
            "d:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "6{Width:25;AllowSorting:False;Caption:""4"";Style" & _
            ":""DataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:Cente" & _
            "rCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "7{Width:25;AllowSorting:False;Caption:""5"";Style:""DataType:System" & _
            ".String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "8{Wid" & _
            "th:25;AllowSorting:False;Caption:""6"";Style:""DataType:System.String;TextAlign:C" & _
            "enterCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "9{Width:25;AllowSorting:F" & _
            "alse;Caption:""7"";Style:""DataType:System.String;TextAlign:CenterCenter;"";StyleF" & _
            "ixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "10{Width:25;AllowSorting:False;Caption:""8"";St" & _
            "yle:""DataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:Ce" & _
            "nterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "11{Width:25;AllowSorting:False;Caption:""9"";Style:""DataType:Syst" & _
            "em.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "12{Width" & _
            ":25;AllowSorting:False;Caption:""A"";Style:""DataType:System.String;TextAlign:Cen" & _
            "terCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "13{Width:25;AllowSorting:Fa" & _
            "lse;Caption:""B"";Style:""DataType:System.String;TextAlign:CenterCenter;"";StyleFi" & _
            "xed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "14{Width:25;AllowSorting:False;Caption:""C"";Sty" & _
            "le:""DataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:Cent" & _
            "erCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "15{Width:25;AllowSorting:False;Caption:""D"";Style:""DataType:Sys" & _
            "tem.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "16{Widt" & _
            "h:25;AllowSorting:False;Caption:""E"";Style:""DataType:System.String;TextAlign:Ce" & _
            "nterCenter;"";StyleFixed:""TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "17{Width:25;AllowSorting:False;" & _
            "Caption:""F"";Style:""DataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""" & _
            "TextAlign:CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.gEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gEditor.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorProvider1.SetIconAlignment(Me.gEditor, System.Windows.Forms.ErrorIconAlignment.TopLeft)
        Me.ErrorProvider1.SetIconPadding(Me.gEditor, -70)
        Me.gEditor.Location = New System.Drawing.Point(0, 0)
        Me.gEditor.Name = "gEditor"
        Me.gEditor.Rows.Count = 1
        Me.gEditor.Rows.DefaultSize = 18
        Me.gEditor.Size = New System.Drawing.Size(544, 344)
        Me.gEditor.StyleInfo = "Normal{Font:Courier New, 9pt;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Alternate{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Fixe" & _
            "d{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Highlight{" & _
            "BackColor:Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Focus{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Editor{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Search{B" & _
            "ackColor:Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Frozen{BackColor:Beige;}" & Global.Microsoft.VisualBasic.ChrW(9) & "NewRo" & _
            "w{}" & Global.Microsoft.VisualBasic.ChrW(9) & "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & Global.Microsoft.VisualBasic.ChrW(9) & "S" & _
            "electedColumnHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedRowHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & "GrandTotal{BackColor:Black;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subto" & _
            "tal0{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal1{BackColor:ControlDarkDark;ForeColo" & _
            "r:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal3{BackColo" & _
            "r:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White" & _
            ";}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.gEditor.TabIndex = 16
        Me.gEditor.Tag = "1"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Ctl_Archive_Editor
        '
        Me.Controls.Add(Me.gEditor)
        Me.Controls.Add(Me.pnlButtons)
        Me.Name = "Ctl_Archive_Editor"
        Me.Size = New System.Drawing.Size(544, 392)
        Me.pnlButtons.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.gEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
