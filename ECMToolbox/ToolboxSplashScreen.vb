''' <summary>
''' Splash screen form class; its Load handler branches on whether the application's assembly title
''' is non-empty.
''' </summary>
Public NotInheritable Class ToolboxSplashScreen

    Private Sub InitializeStatusBar()
        Dim statusPanel1 As New StatusBarPanel
        Dim statusPanel2 As New StatusBarPanel
    End Sub

    Private Sub ToolboxSplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If My.Application.Info.Title <> "" Then

        Else

        End If

    End Sub

End Class
