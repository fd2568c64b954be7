Partial Class Ctl_Diagnostic
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button

    Friend WithEvents tabCharts As System.Windows.Forms.TabPage
    Friend WithEvents TabControlCharts As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Splitter8 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter9 As System.Windows.Forms.Splitter
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents TabLDP As System.Windows.Forms.TabPage
    Friend WithEvents ChartLDPMain As Ctl_Chart_2D
    Friend WithEvents TabRatios As System.Windows.Forms.TabPage
    Friend WithEvents lblMultiMotorStatus As System.Windows.Forms.Label
    Friend WithEvents TabWatts As System.Windows.Forms.TabPage
    Friend WithEvents TabSpeed As System.Windows.Forms.TabPage
    Friend WithEvents TabVolts As System.Windows.Forms.TabPage
    Friend WithEvents TabTemp As System.Windows.Forms.TabPage
    Friend WithEvents TabTorque As System.Windows.Forms.TabPage
    Friend WithEvents ChartLDPTorque As Ctl_Chart_2D
    Friend WithEvents ChartRatiosTime As Ctl_Chart_2D
    Friend WithEvents ChartLDPTemp As Ctl_Chart_2D
    Friend WithEvents ChartLDPSpeed As Ctl_Chart_2D
    Friend WithEvents ChartLDPVolts As Ctl_Chart_2D
    Friend WithEvents ChartLDPWatts As Ctl_Chart_2D
End Class
