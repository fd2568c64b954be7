<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIOLogger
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

    Friend WithEvents txtLog As ComPortLogControl.ComPortLogControl = New ComPortLogControl.ComPortLogControl()
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsAlwaysOnTop As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tbLogWindowClear As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbCopyLogToClipboard As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbClearCopyOptions As System.Windows.Forms.ToolBar
    Friend WithEvents tbPauseOutput As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterInformation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterSent As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterReceived As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterA As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterc As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterG As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterH As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterJ As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterN As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterP As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterR As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterT As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterW As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterX As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterY As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterSmallT As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsOutputQueuedEvents As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFiltere As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionsFilterf As System.Windows.Forms.MenuItem
    Friend WithEvents tbSep1 As System.Windows.Forms.ToolBarButton
    <System.Diagnostics.DebuggerStepThrough()> _
 Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIOLogger))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuOptions = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsAlwaysOnTop = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsOutputQueuedEvents = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterInformation = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterSent = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterReceived = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterA = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterc = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFiltere = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterf = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterSmallT = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterG = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterH = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterJ = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterN = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterP = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterR = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterT = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterW = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterX = New System.Windows.Forms.MenuItem()
        Me.mnuOptionsFilterY = New System.Windows.Forms.MenuItem()
        Me.tbClearCopyOptions = New System.Windows.Forms.ToolBar()
        Me.tbLogWindowClear = New System.Windows.Forms.ToolBarButton()
        Me.tbSep1 = New System.Windows.Forms.ToolBarButton()
        Me.tbCopyLogToClipboard = New System.Windows.Forms.ToolBarButton()
        Me.tbSep2 = New System.Windows.Forms.ToolBarButton()
        Me.tbPauseOutput = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtLog = New ComPortLogControl.ComPortLogControl()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOptions})
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 0
        Me.mnuOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOptionsAlwaysOnTop, Me.mnuOptionsOutputQueuedEvents, Me.MenuItem1})
        Me.mnuOptions.Text = "Options"
        '
        'mnuOptionsAlwaysOnTop
        '
        Me.mnuOptionsAlwaysOnTop.Checked = True
        Me.mnuOptionsAlwaysOnTop.Index = 0
        Me.mnuOptionsAlwaysOnTop.RadioCheck = True
        Me.mnuOptionsAlwaysOnTop.Text = "Always On Top"
        '
        'mnuOptionsOutputQueuedEvents
        '
        Me.mnuOptionsOutputQueuedEvents.Checked = True
        Me.mnuOptionsOutputQueuedEvents.Index = 1
        Me.mnuOptionsOutputQueuedEvents.RadioCheck = True
        Me.mnuOptionsOutputQueuedEvents.Text = "Show Queued Events"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOptionsFilterInformation, Me.mnuOptionsFilterSent, Me.mnuOptionsFilterReceived, Me.MenuItem2})
        Me.MenuItem1.Text = "Output Filter"
        '
        'mnuOptionsFilterInformation
        '
        Me.mnuOptionsFilterInformation.Checked = True
        Me.mnuOptionsFilterInformation.Index = 0
        Me.mnuOptionsFilterInformation.Text = "Information"
        '
        'mnuOptionsFilterSent
        '
        Me.mnuOptionsFilterSent.Checked = True
        Me.mnuOptionsFilterSent.Index = 1
        Me.mnuOptionsFilterSent.Text = "Sent"
        '
        'mnuOptionsFilterReceived
        '
        Me.mnuOptionsFilterReceived.Checked = True
        Me.mnuOptionsFilterReceived.Index = 2
        Me.mnuOptionsFilterReceived.Text = "Received"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOptionsFilterA, Me.mnuOptionsFilterc, Me.mnuOptionsFiltere, Me.mnuOptionsFilterf, Me.mnuOptionsFilterSmallT, Me.mnuOptionsFilterG, Me.mnuOptionsFilterH, Me.mnuOptionsFilterJ, Me.mnuOptionsFilterN, Me.mnuOptionsFilterP, Me.mnuOptionsFilterR, Me.mnuOptionsFilterT, Me.mnuOptionsFilterW, Me.mnuOptionsFilterX, Me.mnuOptionsFilterY})
        Me.MenuItem2.Text = "Commands"
        '
        'mnuOptionsFilterA
        '
        Me.mnuOptionsFilterA.Checked = True
        Me.mnuOptionsFilterA.Index = 0
        Me.mnuOptionsFilterA.Text = "A Command"
        '
        'mnuOptionsFilterc
        '
        Me.mnuOptionsFilterc.Checked = True
        Me.mnuOptionsFilterc.Index = 1
        Me.mnuOptionsFilterc.Text = "c Command"
        '
        'mnuOptionsFiltere
        '
        Me.mnuOptionsFiltere.Checked = True
        Me.mnuOptionsFiltere.Index = 2
        Me.mnuOptionsFiltere.Text = "e Command"
        '
        'mnuOptionsFilterf
        '
        Me.mnuOptionsFilterf.Checked = True
        Me.mnuOptionsFilterf.Index = 3
        Me.mnuOptionsFilterf.Text = "f Command"
        '
        'mnuOptionsFilterSmallT
        '
        Me.mnuOptionsFilterSmallT.Checked = True
        Me.mnuOptionsFilterSmallT.Index = 4
        Me.mnuOptionsFilterSmallT.Text = "t Command"
        '
        'mnuOptionsFilterG
        '
        Me.mnuOptionsFilterG.Checked = True
        Me.mnuOptionsFilterG.Index = 5
        Me.mnuOptionsFilterG.Text = "G Command"
        '
        'mnuOptionsFilterH
        '
        Me.mnuOptionsFilterH.Checked = True
        Me.mnuOptionsFilterH.Index = 6
        Me.mnuOptionsFilterH.Text = "H Command"
        '
        'mnuOptionsFilterJ
        '
        Me.mnuOptionsFilterJ.Checked = True
        Me.mnuOptionsFilterJ.Index = 7
        Me.mnuOptionsFilterJ.Text = "J Command"
        '
        'mnuOptionsFilterN
        '
        Me.mnuOptionsFilterN.Checked = True
        Me.mnuOptionsFilterN.Index = 8
        Me.mnuOptionsFilterN.Text = "N Command"
        '
        'mnuOptionsFilterP
        '
        Me.mnuOptionsFilterP.Checked = True
        Me.mnuOptionsFilterP.Index = 9
        Me.mnuOptionsFilterP.Text = "P Command"
        '
        'mnuOptionsFilterR
        '
        Me.mnuOptionsFilterR.Checked = True
        Me.mnuOptionsFilterR.Index = 10
        Me.mnuOptionsFilterR.Text = "R Command"
        '
        'mnuOptionsFilterT
        '
        Me.mnuOptionsFilterT.Checked = True
        Me.mnuOptionsFilterT.Index = 11
        Me.mnuOptionsFilterT.Text = "T Command"
        '
        'mnuOptionsFilterW
        '
        Me.mnuOptionsFilterW.Checked = True
        Me.mnuOptionsFilterW.Index = 12
        Me.mnuOptionsFilterW.Text = "W Command"
        '
        'mnuOptionsFilterX
        '
        Me.mnuOptionsFilterX.Checked = True
        Me.mnuOptionsFilterX.Index = 13
        Me.mnuOptionsFilterX.Text = "X Command"
        '
        'mnuOptionsFilterY
        '
        Me.mnuOptionsFilterY.Checked = True
        Me.mnuOptionsFilterY.Index = 14
        Me.mnuOptionsFilterY.Text = "Y Command"
        '
        'tbClearCopyOptions
        '
        Me.tbClearCopyOptions.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbLogWindowClear, Me.tbSep1, Me.tbCopyLogToClipboard, Me.tbSep2, Me.tbPauseOutput})
        Me.tbClearCopyOptions.Divider = False
        Me.tbClearCopyOptions.DropDownArrows = True
        Me.tbClearCopyOptions.ImageList = Me.ImageList1
        Me.tbClearCopyOptions.Location = New System.Drawing.Point(0, 0)
        Me.tbClearCopyOptions.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.tbClearCopyOptions.Name = "tbClearCopyOptions"
        Me.tbClearCopyOptions.ShowToolTips = True
        Me.tbClearCopyOptions.Size = New System.Drawing.Size(410, 26)
        Me.tbClearCopyOptions.TabIndex = 1
        '
        'tbLogWindowClear
        '
        Me.tbLogWindowClear.ImageIndex = 0
        Me.tbLogWindowClear.Name = "tbLogWindowClear"
        Me.tbLogWindowClear.ToolTipText = "Clear Log Window"
        '
        'tbSep1
        '
        Me.tbSep1.Name = "tbSep1"
        Me.tbSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbCopyLogToClipboard
        '
        Me.tbCopyLogToClipboard.ImageIndex = 1
        Me.tbCopyLogToClipboard.Name = "tbCopyLogToClipboard"
        Me.tbCopyLogToClipboard.ToolTipText = "Copy log contents to clipboard"
        '
        'tbSep2
        '
        Me.tbSep2.Name = "tbSep2"
        Me.tbSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbPauseOutput
        '
        Me.tbPauseOutput.ImageIndex = 2
        Me.tbPauseOutput.Name = "tbPauseOutput"
        Me.tbPauseOutput.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbPauseOutput.ToolTipText = "Pause output"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "Pause.bmp")
        '
        'txtLog
        '
        Me.txtLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLog.Font = New System.Drawing.Font("Courier New", 8.0!)
        Me.txtLog.Location = New System.Drawing.Point(0, 26)
        Me.txtLog.LogPaused = False
        Me.txtLog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.txtLog.Name = "txtLog"
        Me.txtLog.Size = New System.Drawing.Size(410, 121)
        Me.txtLog.TabIndex = 0
        Me.txtLog.Text = ""
        '
        'frmIOLogger
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(410, 147)
        Me.Controls.Add(Me.tbClearCopyOptions)
        Me.Controls.Add(Me.txtLog)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmIOLogger"
        Me.Text = "ECM Toolbox Serial Data Log"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
