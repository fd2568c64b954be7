Imports System.Windows
Imports System.Windows.Media.Animation

Partial Public Class ctlBusyIndicator
    ''' <summary>
    ''' Runs once per process; the override targets Timeline itself, so every animation defaults to
    ''' 30 FPS, and overriding Timeline again would throw.
    ''' </summary>
    Shared Sub New()
        ' Set the DesiredFrameRateProperty on Timeline
        ' This specifies how many frames/second to make available to animations
        ' on this type (subclasses will inherit this value)

        ' Allow the rendering to occur at 30FPS instead of the default 60FPS
        ' (Note: setting it to a higher value will allow more frames to be used per second
        '  but this can come at the cost of performance.  So keep it as low as you can
        '  and keep your animations as performant as possible!)
        Timeline.DesiredFrameRateProperty.OverrideMetadata(
            GetType(Timeline),
            New FrameworkPropertyMetadata(30)
        )
    End Sub

    Sub New()
        Me.InitializeComponent()
    End Sub
End Class
