Public Class frmCrystalRptViewer

  ''' <summary>
  ''' Every viewer opens inside the default instance of frmMain.
  ''' </summary>
  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.MdiParent = My.Forms.frmMain
  End Sub

End Class
