Partial Class dlgFileOpenAFSession
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents lblSession As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblLastEdited As System.Windows.Forms.Label
    Friend WithEvents lblEditedBy As System.Windows.Forms.Label
    Friend WithEvents lblSystemID As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtSystemID As System.Windows.Forms.TextBox
    Friend WithEvents txtLastEdited As System.Windows.Forms.TextBox
    Friend WithEvents txtEditedBy As System.Windows.Forms.TextBox
    Friend WithEvents lstSessions As System.Windows.Forms.ListBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(dlgFileOpenAFSession))
        Me.lstSessions = New System.Windows.Forms.ListBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.lblSession = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblLastEdited = New System.Windows.Forms.Label()
        Me.lblEditedBy = New System.Windows.Forms.Label()
        Me.lblSystemID = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtSystemID = New System.Windows.Forms.TextBox()
        Me.txtLastEdited = New System.Windows.Forms.TextBox()
        Me.txtEditedBy = New System.Windows.Forms.TextBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lstSessions
        '
        Me.lstSessions.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSessions.ItemHeight = 16
        Me.lstSessions.Location = New System.Drawing.Point(4, 24)
        Me.lstSessions.Name = "lstSessions"
        Me.lstSessions.Size = New System.Drawing.Size(220, 180)
        Me.lstSessions.TabIndex = 6
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(464, 220)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 39)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdOk
        '
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOk.Location = New System.Drawing.Point(380, 220)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(74, 39)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "Ok"
        '
        'lblSession
        '
        Me.lblSession.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSession.Location = New System.Drawing.Point(4, 8)
        Me.lblSession.Name = "lblSession"
        Me.lblSession.Size = New System.Drawing.Size(124, 16)
        Me.lblSession.TabIndex = 8
        Me.lblSession.Text = "Sessions"
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(236, 124)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(102, 16)
        Me.lblDescription.TabIndex = 19
        Me.lblDescription.Text = "Description:"
        '
        'lblLastEdited
        '
        Me.lblLastEdited.BackColor = System.Drawing.SystemColors.Control
        Me.lblLastEdited.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastEdited.Location = New System.Drawing.Point(236, 98)
        Me.lblLastEdited.Name = "lblLastEdited"
        Me.lblLastEdited.Size = New System.Drawing.Size(102, 16)
        Me.lblLastEdited.TabIndex = 18
        Me.lblLastEdited.Text = "Last Edited:"
        '
        'lblEditedBy
        '
        Me.lblEditedBy.BackColor = System.Drawing.SystemColors.Control
        Me.lblEditedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEditedBy.Location = New System.Drawing.Point(236, 74)
        Me.lblEditedBy.Name = "lblEditedBy"
        Me.lblEditedBy.Size = New System.Drawing.Size(102, 16)
        Me.lblEditedBy.TabIndex = 17
        Me.lblEditedBy.Text = "Edited By:"
        '
        'lblSystemID
        '
        Me.lblSystemID.BackColor = System.Drawing.SystemColors.Control
        Me.lblSystemID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystemID.Location = New System.Drawing.Point(236, 50)
        Me.lblSystemID.Name = "lblSystemID"
        Me.lblSystemID.Size = New System.Drawing.Size(102, 16)
        Me.lblSystemID.TabIndex = 16
        Me.lblSystemID.Text = "System ID:"
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.SystemColors.Control
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(236, 26)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(102, 16)
        Me.lblName.TabIndex = 15
        Me.lblName.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(348, 24)
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(188, 20)
        Me.txtName.TabIndex = 25
        Me.txtName.Text = ""
        '
        'txtSystemID
        '
        Me.txtSystemID.Location = New System.Drawing.Point(348, 48)
        Me.txtSystemID.Name = "txtSystemID"
        Me.txtSystemID.ReadOnly = True
        Me.txtSystemID.Size = New System.Drawing.Size(188, 20)
        Me.txtSystemID.TabIndex = 26
        Me.txtSystemID.Text = ""
        '
        'txtLastEdited
        '
        Me.txtLastEdited.Location = New System.Drawing.Point(348, 96)
        Me.txtLastEdited.Name = "txtLastEdited"
        Me.txtLastEdited.ReadOnly = True
        Me.txtLastEdited.Size = New System.Drawing.Size(188, 20)
        Me.txtLastEdited.TabIndex = 27
        Me.txtLastEdited.Text = ""
        '
        'txtEditedBy
        '
        Me.txtEditedBy.Location = New System.Drawing.Point(348, 72)
        Me.txtEditedBy.Name = "txtEditedBy"
        Me.txtEditedBy.ReadOnly = True
        Me.txtEditedBy.Size = New System.Drawing.Size(188, 20)
        Me.txtEditedBy.TabIndex = 28
        Me.txtEditedBy.Text = ""
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(348, 120)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(188, 84)
        Me.txtDescription.TabIndex = 29
        Me.txtDescription.Text = ""
        '
        'dlgFileOpenAFSession
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(544, 265)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtEditedBy)
        Me.Controls.Add(Me.txtLastEdited)
        Me.Controls.Add(Me.txtSystemID)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblLastEdited)
        Me.Controls.Add(Me.lblEditedBy)
        Me.Controls.Add(Me.lblSystemID)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblSession)
        Me.Controls.Add(Me.lstSessions)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgFileOpenAFSession"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Airflow Session Open"
        Me.ResumeLayout(False)

    End Sub
End Class
