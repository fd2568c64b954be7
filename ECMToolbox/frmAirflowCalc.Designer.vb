Partial Class frmAirflowCalc
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdStartStop As System.Windows.Forms.Button
    Friend WithEvents GraphControl As ZALVOLOR.Graphing.GraphControl
    Friend WithEvents txtBlowerID As System.Windows.Forms.TextBox
    Friend WithEvents txtBlowerScroll As System.Windows.Forms.TextBox
    Friend WithEvents txtWheel As System.Windows.Forms.TextBox
    Friend WithEvents txtOutletDuct As System.Windows.Forms.TextBox
    Friend WithEvents txtSystemID As System.Windows.Forms.TextBox
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cmdCaptureData As System.Windows.Forms.Button
    Friend WithEvents txtCalcError As System.Windows.Forms.TextBox
    Friend WithEvents cboOptMethod As System.Windows.Forms.ComboBox
    Friend WithEvents btnKfix As System.Windows.Forms.Button
    Friend WithEvents txtMotorModel As System.Windows.Forms.TextBox
    Friend WithEvents cmdCopyToActive As System.Windows.Forms.Button
    Friend WithEvents SessionInfo As System.Windows.Forms.TabPage
    Friend WithEvents SessionView As System.Windows.Forms.TabPage
    Friend WithEvents tvSession As System.Windows.Forms.TreeView
    Friend WithEvents tabSession As System.Windows.Forms.TabControl

    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents lblSessionStep As System.Windows.Forms.Label
    Friend WithEvents grpActiveConstants As System.Windows.Forms.GroupBox
    Friend WithEvents txtMaxAirflow As System.Windows.Forms.TextBox
    Friend WithEvents lblCopyFrom As System.Windows.Forms.Label

    Friend WithEvents PanelGrid As System.Windows.Forms.Panel
    Friend WithEvents PanelCalcConstants As System.Windows.Forms.Panel
    Friend WithEvents PanelSessionInfo As System.Windows.Forms.Panel
    Friend WithEvents lblRequiredFields As System.Windows.Forms.Label
    Friend WithEvents lblReq1 As System.Windows.Forms.Label
    Friend WithEvents lblReq2 As System.Windows.Forms.Label
    Friend WithEvents lblReq3 As System.Windows.Forms.Label
    Friend WithEvents cmdAnalyzePoints As System.Windows.Forms.Button
    Friend WithEvents lblMotorType As System.Windows.Forms.Label
    Friend WithEvents cfnMtrOpPoint As Controls_UIObjects.CFNumericControl
    Friend WithEvents ActiveConstants As Controls_Configuration.A_Constants
    Friend WithEvents ActiveConstants2 As Controls_Configuration.A_Constants_CCFM2
    Friend WithEvents CalcConstants As Controls_Configuration.A_Constants
    Friend WithEvents CalcConstants2 As Controls_Configuration.A_Constants_CCFM2
    Friend WithEvents HelpViewer1 As ECMHelp.ZALVOLOR.Airflow.HelpViewer
    Friend WithEvents ZALVOLORSplitter As Controls_UIObjects.ZALVOLOR.Controls.ZALVOLORSplitter
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtCutbackSpeed As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents cboCutbackSlope As System.Windows.Forms.ComboBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cmdFreeze As System.Windows.Forms.Button

End Class
