Partial Class frmMacros
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlSendRcvOptionsLeft As System.Windows.Forms.Panel
    Friend WithEvents tbSendRcvOptions As System.Windows.Forms.ToolBar
    Friend WithEvents tbLogToFile As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbLogWindowClear As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbLogMsgLevel As System.Windows.Forms.ToolBarButton
    Friend WithEvents pnlSendRcvOptionsRight As System.Windows.Forms.Panel
    Friend WithEvents cmLogMsgLevel As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuInfoOnly As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfoAndComm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfoCommAndPolling As System.Windows.Forms.MenuItem
    Friend WithEvents tbCopyLogToClipboard As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSaveLogToFile As System.Windows.Forms.ToolBarButton
    Friend WithEvents pnlMain2MainOptions As System.Windows.Forms.Panel
    Friend WithEvents pnlMain4MainOptions As System.Windows.Forms.Panel
    Friend WithEvents lblProtocol As System.Windows.Forms.Label
    Friend WithEvents cboProtocol As System.Windows.Forms.ComboBox
    Friend WithEvents rbHex As System.Windows.Forms.RadioButton
    Friend WithEvents rbDecimal As System.Windows.Forms.RadioButton
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Public WithEvents lblMotorType As System.Windows.Forms.Label
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
End Class
