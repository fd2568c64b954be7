<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_Adj_Factor_DEC_Star
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctl_Adj_Factor_DEC_Star))
        Me._mainPnl = New System.Windows.Forms.TableLayoutPanel
        Me._factorsTbl = New C1.Win.C1FlexGrid.C1FlexGrid
        Me._testModePnl = New System.Windows.Forms.FlowLayoutPanel
        Me._testModeLbl = New System.Windows.Forms.Label
        Me._testModeCmb = New System.Windows.Forms.ComboBox
        Me._toolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me._mainPnl.SuspendLayout()
        CType(Me._factorsTbl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._testModePnl.SuspendLayout()
        Me.SuspendLayout()
        '
        '_mainPnl
        '
        Me._mainPnl.AutoSize = True
        Me._mainPnl.ColumnCount = 2
        Me._mainPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me._mainPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._mainPnl.Controls.Add(Me._factorsTbl, 0, 1)
        Me._mainPnl.Controls.Add(Me._testModePnl, 0, 0)
        Me._mainPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me._mainPnl.Location = New System.Drawing.Point(0, 0)
        Me._mainPnl.Name = "_mainPnl"
        Me._mainPnl.RowCount = 2
        Me._mainPnl.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me._mainPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._mainPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me._mainPnl.Size = New System.Drawing.Size(847, 317)
        Me._mainPnl.TabIndex = 0
        '
        '_factorsTbl
        '
        Me._factorsTbl.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me._factorsTbl.AutoResize = False
        Me._factorsTbl.ColumnInfo = resources.GetString("_factorsTbl.ColumnInfo")
        Me._factorsTbl.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me._factorsTbl.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me._factorsTbl.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me._factorsTbl.Location = New System.Drawing.Point(10, 97)
        Me._factorsTbl.Margin = New System.Windows.Forms.Padding(10)
        Me._factorsTbl.Name = "_factorsTbl"
        Me._factorsTbl.Rows.Count = 5
        Me._factorsTbl.Rows.DefaultSize = 17
        Me._factorsTbl.Size = New System.Drawing.Size(813, 89)
        Me._factorsTbl.StyleInfo = resources.GetString("_factorsTbl.StyleInfo")
        Me._factorsTbl.TabIndex = 1
        '
        '_testModePnl
        '
        Me._testModePnl.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me._testModePnl.AutoSize = True
        Me._testModePnl.Controls.Add(Me._testModeLbl)
        Me._testModePnl.Controls.Add(Me._testModeCmb)
        Me._testModePnl.Location = New System.Drawing.Point(319, 20)
        Me._testModePnl.Margin = New System.Windows.Forms.Padding(3, 20, 3, 40)
        Me._testModePnl.Name = "_testModePnl"
        Me._testModePnl.Size = New System.Drawing.Size(194, 27)
        Me._testModePnl.TabIndex = 0
        '
        '_testModeLbl
        '
        Me._testModeLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._testModeLbl.AutoSize = True
        Me._testModeLbl.Location = New System.Drawing.Point(3, 7)
        Me._testModeLbl.Name = "_testModeLbl"
        Me._testModeLbl.Size = New System.Drawing.Size(61, 13)
        Me._testModeLbl.TabIndex = 0
        Me._testModeLbl.Text = "Test Mode:"
        '
        '_testModeCmb
        '
        Me._testModeCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._testModeCmb.Items.AddRange(New Object() {"UnUsed", "70% Torque", "AuxOut=Blink", "Freeze"})
        Me._testModeCmb.Location = New System.Drawing.Point(70, 3)
        Me._testModeCmb.MaxDropDownItems = 4
        Me._testModeCmb.Name = "_testModeCmb"
        Me._testModeCmb.Size = New System.Drawing.Size(121, 21)
        Me._testModeCmb.TabIndex = 1
        Me._toolTips.SetToolTip(Me._testModeCmb, resources.GetString("_testModeCmb.ToolTip"))
        '
        'Ctl_Adj_Factor_DEC_Star
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me._mainPnl)
        Me.Name = "Ctl_Adj_Factor_DEC_Star"
        Me.Size = New System.Drawing.Size(847, 317)
        Me._mainPnl.ResumeLayout(False)
        Me._mainPnl.PerformLayout()
        CType(Me._factorsTbl, System.ComponentModel.ISupportInitialize).EndInit()
        Me._testModePnl.ResumeLayout(False)
        Me._testModePnl.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents _mainPnl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _factorsTbl As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents _testModePnl As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents _testModeLbl As System.Windows.Forms.Label
    Friend WithEvents _testModeCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _toolTips As System.Windows.Forms.ToolTip

End Class
