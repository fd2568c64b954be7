''' <summary>
''' Wraps a Windows Forms progress bar and a message label in a form, with properties that read and
''' write the range, value, text, style and color of those controls directly. On load it also builds
''' a separate status bar holding two panels and its own progress bar, sets that bar to 50 and pumps
''' pending messages so it draws.
''' </summary>
Public Class frmCustomProgressBar

    Private _PBValue As Integer
    Private _PBMin As Integer
    Private _PBMax As Integer
    Private _PBMessage As String
    Private _PBSelectedType As String
    Private _PBSelectedColor As String

    Public StatusBar As New Controls_UIObjects.ProgressStatus

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Called only from the Load handler; a second call would add the panels and the status bar
    ''' again.
    ''' </summary>
    Private Sub InitializeStatusBar()

        ' create two status bar panels 
        Dim panel1, panel2 As New System.Windows.Forms.StatusBarPanel()

        ' set the text and width of the first panel
        panel1.Text = "Ready"
        panel1.Width = 100

        ' set the AutoSize property of the second panel

        panel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring

        With StatusBar
            .Panels.Add(panel1)
            .Panels.Add(panel2)
            .ShowPanels = True
            .setProgressBar = 1
            ' With a range of 0 to 100, the value of 50 set on load puts the bar at its midpoint.
            .progressBar.Minimum = 0
            .progressBar.Maximum = 100
        End With
        Me.Controls.Add(StatusBar)

    End Sub

    Public Property PBValue() As Integer
        Get
            Return pbCustom.Value
        End Get
        Set(ByVal value As Integer)
            ' The progress bar throws if the value lies outside its current minimum and maximum.
            pbCustom.Value = value
        End Set
    End Property

    Public Property PBMin() As Integer
        Get
            Return pbCustom.Minimum
        End Get
        Set(ByVal value As Integer)
            ' Zero and negative values are ignored, so the minimum can only be set to a positive
            ' number.
            If value > 0 Then
                pbCustom.Minimum = value
            End If
        End Set
    End Property

    Public Property PBMax() As Integer
        Get
            Return pbCustom.Maximum
        End Get
        Set(ByVal value As Integer)
            ' The check uses the current minimum, so order matters: with a minimum of 0, setting
            ' the maximum to 200 and then the minimum to 150 works.
            If value > pbCustom.Minimum Then
                pbCustom.Maximum = value
            End If
        End Set
    End Property

    Public Property PBMessage() As String
        Get
            Return lblMessage.Text
        End Get
        Set(ByVal value As String)
            lblMessage.Text = value
        End Set
    End Property

    Public Property PBSelectedType() As PBTypes
        Get
            Dim _type As PBTypes
            Select Case pbCustom.Style
                Case ProgressBarStyle.Blocks
                    _type = PBTypes.Blocks
                Case ProgressBarStyle.Continuous
                    _type = PBTypes.Continous
                Case ProgressBarStyle.Marquee
                    _type = PBTypes.Marquee
                Case Else
                    _type = "Blocks"
            End Select
            Return _type
        End Get
        Set(ByVal value As PBTypes)
            ' Values outside the three enum members fall back to Blocks.
            Select Case value
                Case PBTypes.Blocks
                    pbCustom.Style = ProgressBarStyle.Blocks
                Case PBTypes.Continous
                    pbCustom.Style = ProgressBarStyle.Continuous
                Case PBTypes.Marquee
                    pbCustom.Style = ProgressBarStyle.Marquee
                Case Else
                    pbCustom.Style = ProgressBarStyle.Blocks
            End Select
        End Set

    End Property

    Public Enum PBTypes
        Blocks
        Continous
        Marquee
    End Enum

    Public Property PBSelectedColor() As Color
        Get
            Return pbCustom.ForeColor
        End Get
        Set(ByVal value As Color)
            pbCustom.ForeColor = value
        End Set
    End Property

    Private Sub frmCustomProgressBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitializeStatusBar()
		StatusBar.progressBar.Value = 50
		' Processes pending window messages so the new status bar paints before loading finishes.
		System.Windows.Forms.Application.DoEvents()
	End Sub
End Class
