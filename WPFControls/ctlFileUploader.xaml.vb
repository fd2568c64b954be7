' Code-behind for a control with no logic of its own.
Imports System.Windows.Controls

Public Class ctlFileUploader


End Class
