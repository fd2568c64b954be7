<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MotorPerformanceGraph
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

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents panelGraph As System.Windows.Forms.Panel
    Friend WithEvents panelList As System.Windows.Forms.Panel
    Friend WithEvents tbtnStart As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnStop As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnClear As System.Windows.Forms.ToolBarButton
    Friend WithEvents tSep0 As System.Windows.Forms.ToolBarButton
    Friend WithEvents graphHScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents tbtnSpeed As System.Windows.Forms.ToolBarButton
    Friend WithEvents menuSpeed As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSpeedLong As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpeedSlow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpeedMedium As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpeedFast As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpeedRunning As System.Windows.Forms.MenuItem
    Friend WithEvents listLines As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tbtnMarker As System.Windows.Forms.ToolBarButton
    Friend WithEvents panelGraphContainer As System.Windows.Forms.Panel
    Friend WithEvents menuMarker As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuMarkerSet As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMarkerClearAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMarkerClearVisible As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tbtnLogToFile As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnToggleBufferMeter As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnCopy As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents tSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tSep4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnPrintPreview As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnPrintSetup As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tbYAxis As System.Windows.Forms.NumericUpDown
    Friend WithEvents tSep5 As System.Windows.Forms.ToolBarButton

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MotorPerformanceGraph))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.tbtnPrintSetup = New System.Windows.Forms.ToolBarButton()
        Me.tbtnPrintPreview = New System.Windows.Forms.ToolBarButton()
        Me.tbtnPrint = New System.Windows.Forms.ToolBarButton()
        Me.tSep0 = New System.Windows.Forms.ToolBarButton()
        Me.tbtnStart = New System.Windows.Forms.ToolBarButton()
        Me.tbtnStop = New System.Windows.Forms.ToolBarButton()
        Me.tbtnClear = New System.Windows.Forms.ToolBarButton()
        Me.tSep5 = New System.Windows.Forms.ToolBarButton()
        Me.tbtnLogToFile = New System.Windows.Forms.ToolBarButton()
        Me.tbtnCopy = New System.Windows.Forms.ToolBarButton()
        Me.tbtnSave = New System.Windows.Forms.ToolBarButton()
        Me.tSep2 = New System.Windows.Forms.ToolBarButton()
        Me.tbtnMarker = New System.Windows.Forms.ToolBarButton()
        Me.menuMarker = New System.Windows.Forms.ContextMenu()
        Me.mnuMarkerSet = New System.Windows.Forms.MenuItem()
        Me.mnuMarkerClearVisible = New System.Windows.Forms.MenuItem()
        Me.mnuMarkerClearAll = New System.Windows.Forms.MenuItem()
        Me.tSep3 = New System.Windows.Forms.ToolBarButton()
        Me.tbtnSpeed = New System.Windows.Forms.ToolBarButton()
        Me.menuSpeed = New System.Windows.Forms.ContextMenu()
        Me.mnuSpeedLong = New System.Windows.Forms.MenuItem()
        Me.mnuSpeedSlow = New System.Windows.Forms.MenuItem()
        Me.mnuSpeedMedium = New System.Windows.Forms.MenuItem()
        Me.mnuSpeedFast = New System.Windows.Forms.MenuItem()
        Me.mnuSpeedRunning = New System.Windows.Forms.MenuItem()
        Me.tSep4 = New System.Windows.Forms.ToolBarButton()
        Me.tbtnToggleBufferMeter = New System.Windows.Forms.ToolBarButton()
        Me.panelGraph = New System.Windows.Forms.Panel()
        Me.panelGraphContainer = New System.Windows.Forms.Panel()
        Me.graphHScroll = New System.Windows.Forms.HScrollBar()
        Me.panelList = New System.Windows.Forms.Panel()
        Me.listLines = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbYAxis = New System.Windows.Forms.NumericUpDown()
        Me.panelGraph.SuspendLayout()
        Me.panelList.SuspendLayout()
        CType(Me.tbYAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "")
        Me.ImageList1.Images.SetKeyName(13, "")
        Me.ImageList1.Images.SetKeyName(14, "")
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbtnPrintSetup, Me.tbtnPrintPreview, Me.tbtnPrint, Me.tSep0, Me.tbtnStart, Me.tbtnStop, Me.tbtnClear, Me.tSep5, Me.tbtnLogToFile, Me.tbtnCopy, Me.tbtnSave, Me.tSep2, Me.tbtnMarker, Me.tSep3, Me.tbtnSpeed, Me.tSep4, Me.tbtnToggleBufferMeter})
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(584, 28)
        Me.ToolBar1.TabIndex = 1
        '
        'tbtnPrintSetup
        '
        Me.tbtnPrintSetup.ImageIndex = 12
        Me.tbtnPrintSetup.Name = "tbtnPrintSetup"
        Me.tbtnPrintSetup.ToolTipText = "Print Setup"
        '
        'tbtnPrintPreview
        '
        Me.tbtnPrintPreview.ImageIndex = 13
        Me.tbtnPrintPreview.Name = "tbtnPrintPreview"
        Me.tbtnPrintPreview.ToolTipText = "Print Preview"
        '
        'tbtnPrint
        '
        Me.tbtnPrint.ImageIndex = 14
        Me.tbtnPrint.Name = "tbtnPrint"
        Me.tbtnPrint.ToolTipText = "Print Graph"
        '
        'tSep0
        '
        Me.tSep0.Name = "tSep0"
        Me.tSep0.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbtnStart
        '
        Me.tbtnStart.ImageIndex = 0
        Me.tbtnStart.Name = "tbtnStart"
        Me.tbtnStart.ToolTipText = "Start Graph"
        '
        'tbtnStop
        '
        Me.tbtnStop.ImageIndex = 1
        Me.tbtnStop.Name = "tbtnStop"
        Me.tbtnStop.ToolTipText = "Stop Graph"
        '
        'tbtnClear
        '
        Me.tbtnClear.ImageIndex = 2
        Me.tbtnClear.Name = "tbtnClear"
        Me.tbtnClear.ToolTipText = "Clear Graph"
        '
        'tSep5
        '
        Me.tSep5.Name = "tSep5"
        Me.tSep5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbtnLogToFile
        '
        Me.tbtnLogToFile.ImageIndex = 7
        Me.tbtnLogToFile.Name = "tbtnLogToFile"
        Me.tbtnLogToFile.ToolTipText = "Turn on Active File Logging"
        '
        'tbtnCopy
        '
        Me.tbtnCopy.ImageIndex = 4
        Me.tbtnCopy.Name = "tbtnCopy"
        Me.tbtnCopy.ToolTipText = "Copy to Clipboard"
        '
        'tbtnSave
        '
        Me.tbtnSave.ImageIndex = 3
        Me.tbtnSave.Name = "tbtnSave"
        Me.tbtnSave.ToolTipText = "Save to File"
        '
        'tSep2
        '
        Me.tSep2.Name = "tSep2"
        Me.tSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbtnMarker
        '
        Me.tbtnMarker.DropDownMenu = Me.menuMarker
        Me.tbtnMarker.ImageIndex = 6
        Me.tbtnMarker.Name = "tbtnMarker"
        Me.tbtnMarker.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbtnMarker.ToolTipText = "Set Time Marker"
        '
        'menuMarker
        '
        Me.menuMarker.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMarkerSet, Me.mnuMarkerClearVisible, Me.mnuMarkerClearAll})
        '
        'mnuMarkerSet
        '
        Me.mnuMarkerSet.Index = 0
        Me.mnuMarkerSet.Text = "Set Marker"
        '
        'mnuMarkerClearVisible
        '
        Me.mnuMarkerClearVisible.Index = 1
        Me.mnuMarkerClearVisible.Text = "Clear Visible Markers"
        '
        'mnuMarkerClearAll
        '
        Me.mnuMarkerClearAll.Index = 2
        Me.mnuMarkerClearAll.Text = "Clear All Markers"
        '
        'tSep3
        '
        Me.tSep3.Name = "tSep3"
        Me.tSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbtnSpeed
        '
        Me.tbtnSpeed.DropDownMenu = Me.menuSpeed
        Me.tbtnSpeed.ImageIndex = 5
        Me.tbtnSpeed.Name = "tbtnSpeed"
        Me.tbtnSpeed.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbtnSpeed.ToolTipText = "Set Speed"
        '
        'menuSpeed
        '
        Me.menuSpeed.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSpeedLong, Me.mnuSpeedSlow, Me.mnuSpeedMedium, Me.mnuSpeedFast, Me.mnuSpeedRunning})
        '
        'mnuSpeedLong
        '
        Me.mnuSpeedLong.Index = 0
        Me.mnuSpeedLong.Text = "Long = 30 secs (300 hours of data)"
        '
        'mnuSpeedSlow
        '
        Me.mnuSpeedSlow.Index = 1
        Me.mnuSpeedSlow.Text = "Slow = 2 secs (20 hours of data)"
        '
        'mnuSpeedMedium
        '
        Me.mnuSpeedMedium.Index = 2
        Me.mnuSpeedMedium.Text = "Medium = 1 sec (10 hours of data)"
        '
        'mnuSpeedFast
        '
        Me.mnuSpeedFast.Index = 3
        Me.mnuSpeedFast.Text = "Fast = 500 ms (5 hours of data)"
        '
        'mnuSpeedRunning
        '
        Me.mnuSpeedRunning.Index = 4
        Me.mnuSpeedRunning.Text = "Running = 200 ms (2 hours of data)"
        '
        'tSep4
        '
        Me.tSep4.Name = "tSep4"
        Me.tSep4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbtnToggleBufferMeter
        '
        Me.tbtnToggleBufferMeter.ImageIndex = 8
        Me.tbtnToggleBufferMeter.Name = "tbtnToggleBufferMeter"
        Me.tbtnToggleBufferMeter.ToolTipText = "Show Buffer Used Indicator"
        '
        'panelGraph
        '
        Me.panelGraph.Controls.Add(Me.panelGraphContainer)
        Me.panelGraph.Controls.Add(Me.graphHScroll)
        Me.panelGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelGraph.Location = New System.Drawing.Point(0, 28)
        Me.panelGraph.Name = "panelGraph"
        Me.panelGraph.Padding = New System.Windows.Forms.Padding(3)
        Me.panelGraph.Size = New System.Drawing.Size(584, 340)
        Me.panelGraph.TabIndex = 2
        '
        'panelGraphContainer
        '
        Me.panelGraphContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelGraphContainer.Location = New System.Drawing.Point(3, 3)
        Me.panelGraphContainer.Name = "panelGraphContainer"
        Me.panelGraphContainer.Size = New System.Drawing.Size(578, 318)
        Me.panelGraphContainer.TabIndex = 2
        '
        'graphHScroll
        '
        Me.graphHScroll.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.graphHScroll.LargeChange = 1
        Me.graphHScroll.Location = New System.Drawing.Point(3, 321)
        Me.graphHScroll.Maximum = 1
        Me.graphHScroll.Minimum = 1
        Me.graphHScroll.Name = "graphHScroll"
        Me.graphHScroll.Size = New System.Drawing.Size(578, 16)
        Me.graphHScroll.TabIndex = 1
        Me.graphHScroll.Value = 1
        '
        'panelList
        '
        Me.panelList.Controls.Add(Me.listLines)
        Me.panelList.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelList.Location = New System.Drawing.Point(0, 368)
        Me.panelList.Name = "panelList"
        Me.panelList.Padding = New System.Windows.Forms.Padding(3)
        Me.panelList.Size = New System.Drawing.Size(584, 136)
        Me.panelList.TabIndex = 5
        '
        'listLines
        '
        Me.listLines.CheckBoxes = True
        Me.listLines.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader5, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader6})
        Me.listLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listLines.FullRowSelect = True
        Me.listLines.GridLines = True
        Me.listLines.Location = New System.Drawing.Point(3, 3)
        Me.listLines.Name = "listLines"
        Me.listLines.Size = New System.Drawing.Size(578, 130)
        Me.listLines.TabIndex = 1
        Me.listLines.UseCompatibleStateImageBehavior = False
        Me.listLines.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Line Data"
        Me.ColumnHeader1.Width = 226
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Last"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Min"
        Me.ColumnHeader2.Width = 67
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Max"
        Me.ColumnHeader3.Width = 66
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Avg"
        Me.ColumnHeader4.Width = 63
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Samples"
        '
        'tbYAxis
        '
        Me.tbYAxis.Location = New System.Drawing.Point(343, 4)
        Me.tbYAxis.Maximum = New Decimal(New Integer() {15000, 0, 0, 0})
        Me.tbYAxis.Minimum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.tbYAxis.Name = "tbYAxis"
        Me.tbYAxis.Size = New System.Drawing.Size(120, 20)
        Me.tbYAxis.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.tbYAxis, "Scale Graph")
        Me.tbYAxis.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'MotorPerformanceGraph
        '
        Me.Controls.Add(Me.tbYAxis)
        Me.Controls.Add(Me.panelGraph)
        Me.Controls.Add(Me.panelList)
        Me.Controls.Add(Me.ToolBar1)
        Me.Name = "MotorPerformanceGraph"
        Me.Size = New System.Drawing.Size(584, 504)
        Me.panelGraph.ResumeLayout(False)
        Me.panelList.ResumeLayout(False)
        CType(Me.tbYAxis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
