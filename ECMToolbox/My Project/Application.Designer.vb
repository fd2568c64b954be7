Option Strict On
Option Explicit On

Namespace My

    ' The program starts with frmMain; its constructor shows the splash itself.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            ' Every part reads the program's own settings through the application object; the port
            ' library takes the address of a device that answers over TCP from them too.
            Global.ECM_Toolbox_Application.ECMApplication.Settings = My.Settings
            Global.ECM_ComPort_IO_Lib.My.MySettings.Default.COMMADDRESS = My.Settings.COMMADDRESS
            Me.MainForm = Global.ECM_Toolbox.frmMain
        End Sub
    End Class
End Namespace
