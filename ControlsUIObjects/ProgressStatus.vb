' Hosts a hidden progress bar inside the status bar. Once setProgressBar picks a panel index, that
' panel becomes owner-drawn, and each DrawItem event moves the progress bar over the panel's
' bounds and shows it.
Imports System.Windows.Forms
Imports System.Drawing
Public Class ProgressStatus
Inherits StatusBar

    Public progressBar As New ProgressBar()

    Public Sub New()
        progressBar.Hide()
        Controls.add(progressBar)
    End Sub

    Dim _progressBar As Integer = -1
    Public Property setProgressBar() As Integer
        Set(ByVal p As Integer)
            _progressBar = p
            ' Owner-draw is what raises DrawItem for this panel, and a panel must already exist at
            ' this index.
            Panels(_progressBar).Style = StatusBarPanelStyle.OwnerDraw
        End Set
        Get
            Return _progressBar
        End Get
    End Property

    Private Sub Reposition(ByVal sender As Object, ByVal sbdevent As StatusBarDrawItemEventArgs) Handles Me.DrawItem
        progressBar.Location = New Point(sbdevent.Bounds.X, sbdevent.Bounds.Y)
        progressBar.Size = New Size(sbdevent.Bounds.Width, sbdevent.Bounds.Height)
        progressBar.Show()
    End Sub

End Class
