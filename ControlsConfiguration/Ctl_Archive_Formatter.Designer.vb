Partial Class Ctl_Archive_Formatter
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents gFormat As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Ctl_Archive_Formatter))
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnLoad = New System.Windows.Forms.Button
        Me.gFormat = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.pnlButtons.SuspendLayout()
        CType(Me.gFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnSave)
        Me.pnlButtons.Controls.Add(Me.btnLoad)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 328)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(624, 48)
        Me.pnlButtons.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(332, 8)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(120, 28)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Save Format File"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnLoad
        '
        Me.btnLoad.Image = CType(resources.GetObject("btnLoad.Image"), System.Drawing.Image)
        Me.btnLoad.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoad.Location = New System.Drawing.Point(172, 8)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(120, 28)
        Me.btnLoad.TabIndex = 7
        Me.btnLoad.Text = "Load Format File"
        Me.btnLoad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gFormat
        '
        Me.gFormat.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.gFormat.ColumnInfo = "5,1,0,0,0,90,Columns:0{Width:120;AllowSorting:False;Caption:""Page Number"";Allo" & _
            "wEditing:False;Style:""DataType:System.String;TextAlign:CenterCenter;"";StyleFixe" & _
            "d:""TextAlign:CenterCenter;"";}" & vbTab & "1{Width:120;AllowSorting:False;Caption:""Label"";Style" & _
            ":""DataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:CenterC" & _
            "enter;"";}" & vbTab & "2{Width:120;AllowSorting:False;Caption:""Starting Location"";Visible:False;Styl" & _
            "e:""DataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:Center" & _
            "Center;"";}" & vbTab & "3{Width:120;AllowSorting:False;Caption:""Size (in Bytes)"";Visible:False;S" & _
            "tyle:""DataType:System.String;TextAlign:CenterCenter;"";StyleFixed:""TextAlign:Cen" & _
            "terCenter;"";}" & vbTab & "4{Width:120;AllowSorting:False;Caption:""Value Type"";Style:""ComboList:""" & _
            "DateValue|FileValue|FixedValue|MotorSerialNumberValue"";DataType:System.String;TextAlign:CenterCenter;" & _
            """;StyleFixed:""TextAlign:CenterCenter;"";}" & vbTab
        Me.gFormat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gFormat.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gFormat.Location = New System.Drawing.Point(0, 0)
        Me.gFormat.Name = "gFormat"
        Me.gFormat.Rows.Count = 1
        Me.gFormat.Rows.DefaultSize = 18
        Me.gFormat.Size = New System.Drawing.Size(624, 328)
        Me.gFormat.StyleInfo = "Normal{Font:Courier New, 9pt;}" & vbTab & "Alternate{}" & vbTab & _
            "Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}" & vbTab & _
            "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Focus{}" & vbTab & "Editor{}" & vbTab & _
            "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Frozen{BackColor:Beige;}" & vbTab & "NewRow{}" & vbTab & _
            "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & _
            "SelectedColumnHeader{}" & vbTab & "SelectedRowHeader{}" & vbTab & _
            "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & _
            "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab
        Me.gFormat.TabIndex = 16
        Me.gFormat.Tag = "1"
        '
        'Ctl_Archive_Formatter
        '
        Me.Controls.Add(Me.gFormat)
        Me.Controls.Add(Me.pnlButtons)
        Me.Name = "Ctl_Archive_Formatter"
        Me.Size = New System.Drawing.Size(624, 376)
        Me.pnlButtons.ResumeLayout(False)
        CType(Me.gFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
