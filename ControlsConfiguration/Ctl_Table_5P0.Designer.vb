<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_Table_5P0
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tapsgrid As C1.Win.C1FlexGrid.C1FlexGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblMaxDemand As System.Windows.Forms.Label
    Friend WithEvents txtMaxDemandValue As System.Windows.Forms.Label
    Friend WithEvents txtMaxDemandUnits As System.Windows.Forms.Label
    Friend WithEvents lblValueRange As System.Windows.Forms.Label
    Friend WithEvents txtRangeUnits As System.Windows.Forms.Label
    Friend WithEvents _toolTips As System.Windows.Forms.ToolTip
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtValueRange As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctl_Table_5P0))
        Me.tapsgrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lblMaxDemand = New System.Windows.Forms.Label
        Me.txtMaxDemandValue = New System.Windows.Forms.Label
        Me.txtMaxDemandUnits = New System.Windows.Forms.Label
        Me.lblValueRange = New System.Windows.Forms.Label
        Me.txtValueRange = New System.Windows.Forms.Label
        Me.txtRangeUnits = New System.Windows.Forms.Label
        Me._toolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tapsgrid
        '
        Me.tapsgrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.tapsgrid.AutoResize = False
        Me.tapsgrid.ColumnInfo = resources.GetString("tapsgrid.ColumnInfo")
        Me.tapsgrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.tapsgrid.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tapsgrid.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.tapsgrid.Location = New System.Drawing.Point(11, 63)
        Me.tapsgrid.Name = "tapsgrid"
        Me.tapsgrid.Rows.Count = 7
        Me.tapsgrid.Rows.DefaultSize = 17
        Me.tapsgrid.Size = New System.Drawing.Size(496, 123)
        Me.tapsgrid.StyleInfo = resources.GetString("tapsgrid.StyleInfo")
        Me.tapsgrid.TabIndex = 1
        '
        'lblMaxDemand
        '
        Me.lblMaxDemand.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblMaxDemand.AutoSize = True
        Me.lblMaxDemand.Location = New System.Drawing.Point(155, 2)
        Me.lblMaxDemand.Name = "lblMaxDemand"
        Me.lblMaxDemand.Size = New System.Drawing.Size(73, 13)
        Me.lblMaxDemand.TabIndex = 0
        Me.lblMaxDemand.Text = "Max Demand:"
        Me.lblMaxDemand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMaxDemandValue
        '
        Me.txtMaxDemandValue.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txtMaxDemandValue.AutoSize = True
        Me.txtMaxDemandValue.Location = New System.Drawing.Point(254, 2)
        Me.txtMaxDemandValue.Name = "txtMaxDemandValue"
        Me.txtMaxDemandValue.Size = New System.Drawing.Size(31, 13)
        Me.txtMaxDemandValue.TabIndex = 1
        Me.txtMaxDemandValue.Text = "1200"
        Me.txtMaxDemandValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxDemandUnits
        '
        Me.txtMaxDemandUnits.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtMaxDemandUnits.AutoSize = True
        Me.txtMaxDemandUnits.Location = New System.Drawing.Point(288, 2)
        Me.txtMaxDemandUnits.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtMaxDemandUnits.Name = "txtMaxDemandUnits"
        Me.txtMaxDemandUnits.Size = New System.Drawing.Size(29, 13)
        Me.txtMaxDemandUnits.TabIndex = 2
        Me.txtMaxDemandUnits.Text = "CFM"
        Me.txtMaxDemandUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblValueRange
        '
        Me.lblValueRange.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblValueRange.AutoSize = True
        Me.lblValueRange.Location = New System.Drawing.Point(156, 23)
        Me.lblValueRange.Name = "lblValueRange"
        Me.lblValueRange.Size = New System.Drawing.Size(72, 13)
        Me.lblValueRange.TabIndex = 3
        Me.lblValueRange.Text = "Value Range:"
        Me.lblValueRange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtValueRange
        '
        Me.txtValueRange.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txtValueRange.AutoSize = True
        Me.txtValueRange.Location = New System.Drawing.Point(234, 23)
        Me.txtValueRange.Name = "txtValueRange"
        Me.txtValueRange.Size = New System.Drawing.Size(51, 13)
        Me.txtValueRange.TabIndex = 4
        Me.txtValueRange.Text = "min - max"
        Me.txtValueRange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRangeUnits
        '
        Me.txtRangeUnits.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtRangeUnits.AutoSize = True
        Me.txtRangeUnits.Location = New System.Drawing.Point(288, 23)
        Me.txtRangeUnits.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtRangeUnits.Name = "txtRangeUnits"
        Me.txtRangeUnits.Size = New System.Drawing.Size(29, 13)
        Me.txtRangeUnits.TabIndex = 5
        Me.txtRangeUnits.Text = "CFM"
        Me.txtRangeUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMaxDemand, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtRangeUnits, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblValueRange, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMaxDemandUnits, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtValueRange, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMaxDemandValue, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(11, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(320, 41)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Ctl_Table_5P0
        '
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.tapsgrid)
        Me.Name = "Ctl_Table_5P0"
        Me.Size = New System.Drawing.Size(568, 199)
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
