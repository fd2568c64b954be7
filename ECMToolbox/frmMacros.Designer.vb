Partial Class frmMacros
    Inherits System.Windows.Forms.Form

#Region "Private - UI Objects"

    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents pnlMain1Meta As System.Windows.Forms.Panel
    Friend WithEvents txtMeta1 As System.Windows.Forms.TextBox
    Friend WithEvents pnlMain1Main As System.Windows.Forms.Panel
    Friend WithEvents btnEdit1 As System.Windows.Forms.Button
    Friend WithEvents lblListbox1 As System.Windows.Forms.Label
    Friend WithEvents Listbox1 As System.Windows.Forms.ListBox
    Friend WithEvents pnlMain2Buttons As System.Windows.Forms.Panel
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents pnlMain2Meta As System.Windows.Forms.Panel
    Friend WithEvents btnEdit2 As System.Windows.Forms.Button
    Friend WithEvents txtMeta2 As System.Windows.Forms.TextBox
    Friend WithEvents pnlMain2Main As System.Windows.Forms.Panel
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents lblListbox2 As System.Windows.Forms.Label
    Friend WithEvents pnlMain4Buttons As System.Windows.Forms.Panel
    Friend WithEvents pnlMain4Meta As System.Windows.Forms.Panel
    Friend WithEvents txtMeta3 As System.Windows.Forms.TextBox
    Friend WithEvents pnlMain4Main As System.Windows.Forms.Panel
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents lblListbox3 As System.Windows.Forms.Label
    Friend WithEvents pnlMain3Bottom As System.Windows.Forms.Panel
    Friend WithEvents pnlMain3Top As System.Windows.Forms.Panel
    Friend WithEvents pnlMain3Main As System.Windows.Forms.Panel
    Friend WithEvents txtHelpText As System.Windows.Forms.TextBox
    Friend WithEvents lblListArgs As System.Windows.Forms.Label
    Friend WithEvents pnlMain3Buttons As System.Windows.Forms.Panel
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents pnlPerfLeft As System.Windows.Forms.Panel
    Friend WithEvents ZalvolorSplitter1 As Controls_UIObjects.ZALVOLOR.Controls.ZALVOLORSplitter
    Friend WithEvents ZalvolorSplitter2 As Controls_UIObjects.ZALVOLOR.Controls.ZALVOLORSplitter
    Friend WithEvents ZALVOLORSplitter As Controls_UIObjects.ZALVOLOR.Controls.ZALVOLORSplitter
    Friend WithEvents pnlPerfGroups As System.Windows.Forms.Panel
    Friend WithEvents pnlPerfMacros As System.Windows.Forms.Panel
    Friend WithEvents listUserGroups As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents listUserMacros As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents listUserCommands As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlPerfCommands As System.Windows.Forms.Panel
    Friend WithEvents pnlPerfSend As System.Windows.Forms.Panel
    Friend WithEvents pnlPerfMPT As System.Windows.Forms.Panel
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnStopMotor As System.Windows.Forms.Button
    Friend WithEvents pnlPerfGraph As System.Windows.Forms.Panel
    Friend WithEvents pnlGraphBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlSendRcvLabel As System.Windows.Forms.Panel
    Friend WithEvents pnlSendRcv As System.Windows.Forms.Panel
    Friend WithEvents lblSendRcv As System.Windows.Forms.Label
    Friend WithEvents dbGridArgs As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GraphSplitter As System.Windows.Forms.Splitter
    Friend WithEvents pnlSendRcvOptions As System.Windows.Forms.Panel
    Friend WithEvents txtComLog As ComPortLogControl.ComPortLogControl
    Friend WithEvents ilToolbarImages As System.Windows.Forms.ImageList

#End Region

End Class
