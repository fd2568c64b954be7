' Code-behind with no members; the view lives in markup.
Imports System.Windows.Controls
Imports C1.WPF.FlexGrid
Imports C1.WPF


Public Class ctlHelpReader

End Class
