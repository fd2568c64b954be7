' Hosts the WPF VirtualDevBox control in an ElementHost. The allowed motor types are read before
' InitializeComponent and handed to the control together with the application object.
' SetValidMotorTypes only passes its dictionaries on to the control. On closing, a connected motor
' triggers a prompt: Yes stops the control's threads, and No cancels the close.
Imports ECM_Objects
Imports WPF_Controls

Public Class frmDevBox
    Private _devBox As WPF_Controls.VirtualDevBox = Nothing


    Public Sub New()
        Dim dicAllowedMotors As Dictionary(Of UserMemory.ProductTypes, Boolean) = Globals.GetAllowVirtualDevUnit()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _devBox = New WPF_Controls.VirtualDevBox(Globals.App, dicAllowedMotors)
        ElementHost1.Child = _devBox

    End Sub


    Public Sub SetValidMotorTypes(ByRef dicValidMotors As Dictionary(Of UserMemory.ProductTypes, Boolean), _
                                  ByRef dicProductFriendlyNames As Dictionary(Of UserMemory.ProductTypes, String))
        _devBox.SetValidMotorTypes(dicValidMotors, dicProductFriendlyNames)
    End Sub

    Private Sub frmDevBox_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' With no control or no connected motor, the form closes without asking.
        If Not _devBox Is Nothing Then
            If _devBox.IsMotorConnected Then
                If MessageBox.Show("You are attempting to close the Development Box while a motor is still connected.  Would you like to continue? (Yes to close the Dev Box and stop the motor, No to cancel)", "Development Box", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    'cancel any running threads
                    _devBox.StopThreads()
                Else
                    'Cancel closing of the form.
                    e.Cancel = True
                End If
            End If
        End If

    End Sub

End Class
