' Empty code-behind; all behaviour lives in the control's markup.
Imports System.Windows.Controls

Public Class ctlHelpViewer

End Class
