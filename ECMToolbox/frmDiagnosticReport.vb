''' <summary>
''' Wraps the diagnostic user control. On load it sets the internal-user flag, then runs the
''' diagnostic only if the connection check passes. The control's DiagnosticStarted is raised again
''' as this form's own event, with the form as sender, and Print passes the call on to the control.
''' </summary>
Public Class frmDiagnosticReport

    Public Event DiagnosticStarted(ByVal sender As frmDiagnosticReport, ByVal e As System.EventArgs)

    Public Sub New()
        InitializeComponent()
        
    End Sub

    Private Sub frmDiagnosticReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ucCtl_Diagnostic.InternalUser = Globals.App.ForInternalUse
        If Not ucCtl_Diagnostic.CheckConnection Then      'This is quick and doesn't require a waiting period
            Exit Sub
        End If

        ucCtl_Diagnostic.RunDiagnostic(False)

    End Sub

    Private Sub StartDiagnosis() Handles ucCtl_Diagnostic.DiagnosticStarted
        RaiseEvent DiagnosticStarted(Me, New System.EventArgs)
    End Sub  'StartDiagnosis

    Public Sub Print()
        ucCtl_Diagnostic.PrintDiagnostic()
    End Sub

End Class
