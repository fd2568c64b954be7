Option Explicit On
Option Strict On

Partial Class Customer_Configuration_Spa
    Inherits CustomerConfigurationBase

    Public WithEvents lblMotorType As System.Windows.Forms.Label
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "
    Friend WithEvents lblHP As System.Windows.Forms.Label

    Friend WithEvents cboHP As System.Windows.Forms.ComboBox
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPgmVolts As System.Windows.Forms.Label
    Friend WithEvents cboPgmVolts As System.Windows.Forms.ComboBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabPre As System.Windows.Forms.TabPage
    Friend WithEvents tabCust As System.Windows.Forms.TabPage
    Friend WithEvents Ctl_Profile_Editor4 As Controls_Configuration.Ctl_Profile_Editor
    Friend WithEvents Ctl_Profile_Editor3 As Controls_Configuration.Ctl_Profile_Editor

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Customer_Configuration_Spa))
        Me.lblHP = New System.Windows.Forms.Label()
        Me.cboHP = New System.Windows.Forms.ComboBox()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboPgmVolts = New System.Windows.Forms.ComboBox()
        Me.tabPre = New System.Windows.Forms.TabPage()
        Me.Ctl_Profile_Editor3 = New Controls_Configuration.Ctl_Profile_Editor()
        Me.tabCust = New System.Windows.Forms.TabPage()
        Me.Ctl_Profile_Editor4 = New Controls_Configuration.Ctl_Profile_Editor()
        Me.lblPgmVolts = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.lblMotorType = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tabPre.SuspendLayout()
        Me.tabCust.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHP
        '
        Me.lblHP.Location = New System.Drawing.Point(4, 32)
        Me.lblHP.Name = "lblHP"
        Me.lblHP.Size = New System.Drawing.Size(80, 14)
        Me.lblHP.TabIndex = 8
        Me.lblHP.Text = "Horsepower"
        '
        'cboHP
        '
        Me.cboHP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHP.Items.AddRange(New Object() {"1.8"})
        Me.cboHP.Location = New System.Drawing.Point(100, 32)
        Me.cboHP.Name = "cboHP"
        Me.cboHP.Size = New System.Drawing.Size(132, 21)
        Me.cboHP.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cboHP, "Select the Horsepower of this design.")
        '
        'txtHelp
        '
        Me.txtHelp.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtHelp.Location = New System.Drawing.Point(0, 564)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.Size = New System.Drawing.Size(736, 36)
        Me.txtHelp.TabIndex = 22
        Me.txtHelp.TabStop = False
        '
        'cboPgmVolts
        '
        Me.cboPgmVolts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPgmVolts.Items.AddRange(New Object() {"230v"})
        Me.cboPgmVolts.Location = New System.Drawing.Point(100, 8)
        Me.cboPgmVolts.Name = "cboPgmVolts"
        Me.cboPgmVolts.Size = New System.Drawing.Size(132, 21)
        Me.cboPgmVolts.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cboPgmVolts, "Select voltage of motors that will be used with this motor program.")
        '
        'tabPre
        '
        Me.tabPre.Controls.Add(Me.Ctl_Profile_Editor3)
        Me.tabPre.Location = New System.Drawing.Point(4, 22)
        Me.tabPre.Name = "tabPre"
        Me.tabPre.Size = New System.Drawing.Size(720, 450)
        Me.tabPre.TabIndex = 0
        Me.tabPre.Text = "Preload Profiles"
        Me.ToolTip1.SetToolTip(Me.tabPre, "Profiles loaded by Motor Manufacturer")
        '
        'Ctl_Profile_Editor3
        '
        Me.Ctl_Profile_Editor3.DataFilePath = ""
        Me.Ctl_Profile_Editor3.DisplayMode = Controls_Configuration.Ctl_Profile_Editor.Mode.hexval
        Me.Ctl_Profile_Editor3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Ctl_Profile_Editor3.Location = New System.Drawing.Point(0, 0)
        Me.Ctl_Profile_Editor3.Name = "Ctl_Profile_Editor3"
        Me.Ctl_Profile_Editor3.ZALVOLORProfiles = True
        Me.Ctl_Profile_Editor3.ZALVOLORUser = False
        Me.Ctl_Profile_Editor3.Size = New System.Drawing.Size(720, 450)
        Me.Ctl_Profile_Editor3.SmallChip = False
        Me.Ctl_Profile_Editor3.TabIndex = 0
        '
        'tabCust
        '
        Me.tabCust.Controls.Add(Me.Ctl_Profile_Editor4)
        Me.tabCust.Location = New System.Drawing.Point(4, 22)
        Me.tabCust.Name = "tabCust"
        Me.tabCust.Size = New System.Drawing.Size(720, 450)
        Me.tabCust.TabIndex = 1
        Me.tabCust.Text = "Customer Profiles"
        Me.ToolTip1.SetToolTip(Me.tabCust, "Profiles loaded by Customer")
        '
        'Ctl_Profile_Editor4
        '
        Me.Ctl_Profile_Editor4.DataFilePath = ""
        Me.Ctl_Profile_Editor4.DisplayMode = Controls_Configuration.Ctl_Profile_Editor.Mode.hexval
        Me.Ctl_Profile_Editor4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Ctl_Profile_Editor4.Location = New System.Drawing.Point(0, 0)
        Me.Ctl_Profile_Editor4.Name = "Ctl_Profile_Editor4"
        Me.Ctl_Profile_Editor4.ZALVOLORProfiles = False
        Me.Ctl_Profile_Editor4.ZALVOLORUser = False
        Me.Ctl_Profile_Editor4.Size = New System.Drawing.Size(720, 450)
        Me.Ctl_Profile_Editor4.SmallChip = False
        Me.Ctl_Profile_Editor4.TabIndex = 0
        '
        'lblPgmVolts
        '
        Me.lblPgmVolts.Location = New System.Drawing.Point(4, 8)
        Me.lblPgmVolts.Name = "lblPgmVolts"
        Me.lblPgmVolts.Size = New System.Drawing.Size(80, 14)
        Me.lblPgmVolts.TabIndex = 24
        Me.lblPgmVolts.Text = "Voltage"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabCust)
        Me.TabControl1.Controls.Add(Me.tabPre)
        Me.TabControl1.Location = New System.Drawing.Point(4, 71)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(728, 476)
        Me.TabControl1.TabIndex = 25
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(368, 8)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(84, 16)
        Me.lblMotorType.TabIndex = 34
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(518, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 33
        Me.PictureBox1.TabStop = False
        '
        'Customer_Configuration_Spa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.lblMotorType)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblPgmVolts)
        Me.Controls.Add(Me.cboPgmVolts)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.lblHP)
        Me.Controls.Add(Me.cboHP)
        Me.Name = "Customer_Configuration_Spa"
        Me.Size = New System.Drawing.Size(736, 600)
        Me.ToolTip1.SetToolTip(Me, "Profiles loaded by Motor Manufacturer")
        Me.tabPre.ResumeLayout(False)
        Me.tabCust.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
