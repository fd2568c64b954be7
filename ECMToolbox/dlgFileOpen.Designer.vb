Partial Class dlgFileOpen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents AppsTab As System.Windows.Forms.TabPage
    Friend WithEvents tvApps As System.Windows.Forms.TreeView
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents gbAppInfo As System.Windows.Forms.GroupBox
    Friend WithEvents gbPgmInfo As System.Windows.Forms.GroupBox
    Friend WithEvents txtAppNotes As System.Windows.Forms.TextBox
    Friend WithEvents txtPgmNotes As System.Windows.Forms.TextBox
    Friend WithEvents txtAuthor As System.Windows.Forms.TextBox
    Friend WithEvents txtLastEdited As System.Windows.Forms.TextBox
    Friend WithEvents txtPubStatus As System.Windows.Forms.TextBox
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents cmdFilter As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtOEMPrtNbr As System.Windows.Forms.TextBox
    Friend WithEvents txtRPNbr As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgFileOpen))
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.AppsTab = New System.Windows.Forms.TabPage()
        Me.tvApps = New System.Windows.Forms.TreeView()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.gbAppInfo = New System.Windows.Forms.GroupBox()
        Me.txtAppNotes = New System.Windows.Forms.TextBox()
        Me.gbPgmInfo = New System.Windows.Forms.GroupBox()
        Me.txtPubStatus = New System.Windows.Forms.TextBox()
        Me.txtLastEdited = New System.Windows.Forms.TextBox()
        Me.txtAuthor = New System.Windows.Forms.TextBox()
        Me.txtPgmNotes = New System.Windows.Forms.TextBox()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.cmdFilter = New System.Windows.Forms.Button()
        Me.txtOEMPrtNbr = New System.Windows.Forms.TextBox()
        Me.txtRPNbr = New System.Windows.Forms.TextBox()
        Me.TabControl1.SuspendLayout()
        Me.AppsTab.SuspendLayout()
        Me.gbAppInfo.SuspendLayout()
        Me.gbPgmInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFilter
        '
        Me.lblFilter.Location = New System.Drawing.Point(48, 12)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(44, 16)
        Me.lblFilter.TabIndex = 1
        Me.lblFilter.Text = "Filter"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.AppsTab)
        Me.TabControl1.Location = New System.Drawing.Point(4, 44)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(200, 289)
        Me.TabControl1.TabIndex = 2
        '
        'AppsTab
        '
        Me.AppsTab.Controls.Add(Me.tvApps)
        Me.AppsTab.Location = New System.Drawing.Point(4, 22)
        Me.AppsTab.Name = "AppsTab"
        Me.AppsTab.Size = New System.Drawing.Size(192, 263)
        Me.AppsTab.TabIndex = 0
        Me.AppsTab.Text = "Applications"
        '
        'tvApps
        '
        Me.tvApps.ContextMenu = Me.ContextMenu1
        Me.tvApps.ImageIndex = 1
        Me.tvApps.ImageList = Me.ImageList1
        Me.tvApps.Location = New System.Drawing.Point(4, 4)
        Me.tvApps.Name = "tvApps"
        Me.tvApps.SelectedImageIndex = 0
        Me.tvApps.Size = New System.Drawing.Size(184, 258)
        Me.tvApps.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        '
        'cmdOK
        '
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(120, 346)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(68, 40)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(216, 346)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(68, 40)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbAppInfo
        '
        Me.gbAppInfo.Controls.Add(Me.txtAppNotes)
        Me.gbAppInfo.Location = New System.Drawing.Point(212, 60)
        Me.gbAppInfo.Name = "gbAppInfo"
        Me.gbAppInfo.Size = New System.Drawing.Size(176, 88)
        Me.gbAppInfo.TabIndex = 5
        Me.gbAppInfo.TabStop = False
        Me.gbAppInfo.Text = "Application Info"
        '
        'txtAppNotes
        '
        Me.txtAppNotes.Location = New System.Drawing.Point(4, 16)
        Me.txtAppNotes.Multiline = True
        Me.txtAppNotes.Name = "txtAppNotes"
        Me.txtAppNotes.ReadOnly = True
        Me.txtAppNotes.Size = New System.Drawing.Size(168, 68)
        Me.txtAppNotes.TabIndex = 0
        '
        'gbPgmInfo
        '
        Me.gbPgmInfo.Controls.Add(Me.txtOEMPrtNbr)
        Me.gbPgmInfo.Controls.Add(Me.txtPubStatus)
        Me.gbPgmInfo.Controls.Add(Me.txtLastEdited)
        Me.gbPgmInfo.Controls.Add(Me.txtAuthor)
        Me.gbPgmInfo.Controls.Add(Me.txtPgmNotes)
        Me.gbPgmInfo.Controls.Add(Me.txtRPNbr)
        Me.gbPgmInfo.Location = New System.Drawing.Point(212, 164)
        Me.gbPgmInfo.Name = "gbPgmInfo"
        Me.gbPgmInfo.Size = New System.Drawing.Size(176, 169)
        Me.gbPgmInfo.TabIndex = 6
        Me.gbPgmInfo.TabStop = False
        Me.gbPgmInfo.Text = "Program Info"
        '
        'txtPubStatus
        '
        Me.txtPubStatus.Location = New System.Drawing.Point(4, 56)
        Me.txtPubStatus.Name = "txtPubStatus"
        Me.txtPubStatus.ReadOnly = True
        Me.txtPubStatus.Size = New System.Drawing.Size(168, 20)
        Me.txtPubStatus.TabIndex = 4
        '
        'txtLastEdited
        '
        Me.txtLastEdited.Location = New System.Drawing.Point(4, 36)
        Me.txtLastEdited.Name = "txtLastEdited"
        Me.txtLastEdited.ReadOnly = True
        Me.txtLastEdited.Size = New System.Drawing.Size(168, 20)
        Me.txtLastEdited.TabIndex = 3
        '
        'txtAuthor
        '
        Me.txtAuthor.Location = New System.Drawing.Point(4, 16)
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.ReadOnly = True
        Me.txtAuthor.Size = New System.Drawing.Size(168, 20)
        Me.txtAuthor.TabIndex = 2
        '
        'txtPgmNotes
        '
        Me.txtPgmNotes.Location = New System.Drawing.Point(4, 96)
        Me.txtPgmNotes.Multiline = True
        Me.txtPgmNotes.Name = "txtPgmNotes"
        Me.txtPgmNotes.ReadOnly = True
        Me.txtPgmNotes.Size = New System.Drawing.Size(168, 68)
        Me.txtPgmNotes.TabIndex = 1
        '
        'txtFilter
        '
        Me.txtFilter.Location = New System.Drawing.Point(96, 8)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(144, 20)
        Me.txtFilter.TabIndex = 7
        '
        'cmdFilter
        '
        Me.cmdFilter.Location = New System.Drawing.Point(252, 8)
        Me.cmdFilter.Name = "cmdFilter"
        Me.cmdFilter.Size = New System.Drawing.Size(92, 20)
        Me.cmdFilter.TabIndex = 8
        Me.cmdFilter.Text = "Re-apply Filter"
        '
        'txtOEMPrtNbr
        '
        Me.txtOEMPrtNbr.Location = New System.Drawing.Point(4, 76)
        Me.txtOEMPrtNbr.Name = "txtOEMPrtNbr"
        Me.txtOEMPrtNbr.ReadOnly = True
        Me.txtOEMPrtNbr.Size = New System.Drawing.Size(168, 20)
        Me.txtOEMPrtNbr.TabIndex = 5
        '
        'dlgFileOpen
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(390, 393)
        Me.Controls.Add(Me.cmdFilter)
        Me.Controls.Add(Me.txtFilter)
        Me.Controls.Add(Me.gbPgmInfo)
        Me.Controls.Add(Me.gbAppInfo)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblFilter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgFileOpen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Open Motor Program File"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.AppsTab.ResumeLayout(False)
        Me.gbAppInfo.ResumeLayout(False)
        Me.gbAppInfo.PerformLayout()
        Me.gbPgmInfo.ResumeLayout(False)
        Me.gbPgmInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
