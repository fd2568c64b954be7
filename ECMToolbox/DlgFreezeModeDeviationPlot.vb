Imports System.ComponentModel
Imports ZALVOLOR.Graphing

''' <summary>
''' Live plot of target and measured RPM; gSet and gMeasured stay Nothing until the graph raises
''' OnGraphLoaded.
''' </summary>
Public Class dlgFreezeModeDeviationPlot
#Region " Private Members "
    Private WithEvents mtrperfgraph As MotorPerformanceGraph
    Private gSet As PerformanceGraphLine
    Private gMeasured As PerformanceGraphLine
    Private m_SetValue As String
#End Region

#Region " Properties "
    ''' <summary>
    '''     Sets the mode target so we can label the correct line on the graph
    ''' </summary>
    Public Property ModeSet() As String
        Set(ByVal Value As String)
            ' Call only after the graph has loaded, since gSet and gMeasured are still Nothing
            ' before then.
            Me.m_SetValue = Value
            Me.gSet.Label = "Target " & Value
            Me.gMeasured.Label = "Measured " & Value
        End Set
        Get
            Return Me.m_SetValue
        End Get
    End Property
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.mtrperfgraph = New MotorPerformanceGraph
        Me.pnlPerfGraph.Controls.Add(Me.mtrperfgraph)
        Me.mtrperfgraph.BringToFront()
        Me.mtrperfgraph.Dock = DockStyle.Fill
        Me.mtrperfgraph.Enabled = True
    End Sub
#End Region

#Region " Event Handlers "
    ''' <summary>
    '''     Finishes setting up the graph
    ''' </summary>
    Private Sub perfgraph_OnGraphLoaded(ByVal sender As MotorPerformanceGraph) Handles mtrperfgraph.OnGraphLoaded
        'Remove the non-set/measured lines from the graph. this is redundant, but left in place just in case
        Me.mtrperfgraph.RemoveLine(Me.mtrperfgraph.GraphLineEfficiency)
        Me.mtrperfgraph.RemoveLine(Me.mtrperfgraph.GraphLineVoltage)
        Me.mtrperfgraph.RemoveLine(Me.mtrperfgraph.GraphLineTemperature)
        Me.mtrperfgraph.RemoveLine(Me.mtrperfgraph.GraphLineWatts)

        'Set the graph line objects for the set and measured RPM
        If IsNothing(Me.gSet) Then Me.gSet = Me.mtrperfgraph.Graph.Lines(MotorPerformanceGraph.LineIndex.iSetRPM)
        If IsNothing(Me.gMeasured) Then Me.gMeasured = Me.mtrperfgraph.Graph.Lines(MotorPerformanceGraph.LineIndex.iMeasuredRPM)

        'Set the properties of the graph
        Me.mtrperfgraph.GraphLineSpeed.Visible = True
        Me.mtrperfgraph.GraphLineTorque.Visible = True
        Me.mtrperfgraph.Graph.SelectedLine = Me.gMeasured
        Me.mtrperfgraph.Graph.Running = True
        Me.mtrperfgraph.Graph.SampleRate = PerformanceGraph.SampleRateOptions.r500ms
        Me.mtrperfgraph.Refresh()

        'Set the label values for the correct line
        Me.gSet.Label = "Target"
        ' These plain labels replace any earlier ones, so ModeSet must be set after loading to
        ' show the mode.
        Me.gMeasured.Label = "Measured"
    End Sub

    ''' <summary>
    '''     Dispose of the graph when this dialog is closed
    ''' </summary>
    Private Sub dlgFreezeModeDeviationPlot_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        ' The graph is disposed on closing, so this dialog is not meant to be shown again.
        Me.mtrperfgraph.Dispose()
    End Sub
#End Region

#Region " Functions "
    ''' <summary>
    '''     Updates the graph
    ''' </summary>
    Public Sub UpdateGraph(ByVal lineType As MotorPerformanceGraph.LineIndex, ByVal value As Double)
        Select Case lineType
            Case MotorPerformanceGraph.LineIndex.iMeasuredRPM
                ' Values that arrive before the graph loads, or for other line types, are dropped
                ' without error.
                If Not IsNothing(Me.gMeasured) Then Me.gMeasured.Value = CSng(value)
            Case MotorPerformanceGraph.LineIndex.iSetRPM
                If Not IsNothing(Me.gSet) Then Me.gSet.Value = CSng(value)
        End Select
    End Sub

    ''' <summary>
    '''     Sets the graph's upper limit for the given graph type
    ''' </summary>
    Public Sub SetGraphMaxValue(ByVal lineType As MotorPerformanceGraph.LineIndex, ByVal value As Double)
        Select Case lineType
            Case MotorPerformanceGraph.LineIndex.iMeasuredRPM
                ' Unlike UpdateGraph this does not check for Nothing, so it needs the graph to be
                ' loaded first.
                Me.gMeasured.Maximum = CSng(value)
            Case MotorPerformanceGraph.LineIndex.iSetRPM
                Me.gSet.Maximum = CSng(value)
        End Select
        ' The measured line is selected again whichever limit changed.
        Me.mtrperfgraph.Graph.SelectedLine = Me.gMeasured
        Me.mtrperfgraph.Refresh()
    End Sub

    ''' <summary>
    '''     Sets the graph's lower limit for the given graph type
    ''' </summary>
    Public Sub SetGraphMinValue(ByVal lineType As MotorPerformanceGraph.LineIndex, ByVal value As Double)
        Select Case lineType
            Case MotorPerformanceGraph.LineIndex.iMeasuredRPM
                Me.gMeasured.Minimum = CSng(value)
            Case MotorPerformanceGraph.LineIndex.iSetRPM
                Me.gSet.Minimum = CSng(value)
        End Select
        Me.mtrperfgraph.Graph.SelectedLine = Me.gMeasured
        Me.mtrperfgraph.Refresh()
    End Sub

#End Region

End Class
