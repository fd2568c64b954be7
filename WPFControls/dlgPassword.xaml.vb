Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Interaction logic for dlgPassword.xaml
''' </summary>
Partial Public Class dlgPassword

	#Region "Constructors"
       ''' <summary>
       ''' Asks for a password. Read Password after ShowDialog returns True.
       ''' </summary>
       Sub New()

           ' This call is required by the Windows Form Designer.
           Me.InitializeComponent()

           ' Add any initialization after the InitializeComponent() call.

       End Sub
       #End Region

       #Region "Properties"
           ''' <summary>
           ''' Holds the value of what the user has typed in.
           ''' </summary>
           ''' <returns></returns>
           Public ReadOnly Property Password() As String
               Get
                   ' This can still be read after the window closes, because the control keeps
                   ' its value.
                   Return Me.txtPassword.Password
               End Get
           End Property
       #End Region

       #Region "Event Handlers"
           Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
               'Set dialog result to false and close...doing this if the user clicks cancel.
               Me.DialogResult = False
               Me.Close()
           End Sub

           ''' <summary>
           ''' Setting DialogResult works only when the window was opened with ShowDialog.
           ''' </summary>
           Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
               'Set dialog result to true and close...doing this if the user clicks OK.
               Me.DialogResult = True
               Me.Close()
           End Sub
       #End Region

End Class
