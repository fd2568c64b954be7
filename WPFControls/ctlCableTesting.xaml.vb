' Runs a repeated cable test on a serial port from a single Start/Stop button and counts the
' passes in a text box. The port manager is only created when SelectedPort is set, so a port must
' be chosen before a test starts. Each test runs on a worker task, and the loop ends on a failed
' test or a stop request, then disconnects and resets the button.
Imports System.Windows.Controls.Primitives
Imports ECM_ComPort_IO_Lib
Imports ECM_Toolbox_Application
Imports ECM_Toolbox_Exception_Lib
Imports ECM_Objects
Imports System.Windows.Controls
Imports System.ComponentModel
Imports System.Threading.Tasks

Public Class ctlCableTesting
    Private blnStopRequested As Boolean = False
    Private m_ComPort As CommManager
    Private m_SelectedPort As Int16

    Private m_CblWear, m_CblWearMax As Int16

    Public ReadOnly Property ComPort() As CommManager
        Get
            Return m_ComPort
        End Get
    End Property

    Public Property SelectedPort() As Int16
        Get
            Return m_SelectedPort
        End Get
        Set(ByVal value As Int16)
            m_SelectedPort = value
            ' Each assignment replaces the manager, so ComPort stays Nothing until a port is
            ' chosen.
            m_ComPort = New CommManager(m_SelectedPort)
        End Set
    End Property

    Public Property CableWearCount() As Int16
        Get
            Return m_CblWear
        End Get
        Set(ByVal value As Int16)
            m_CblWear = value
            pbCableWearIndicator.Value = value
        End Set
    End Property

    Public Property CableWearMax() As Int16
        Get
            Return m_CblWearMax
        End Get
        Set(ByVal value As Int16)
            m_CblWearMax = value
            pbCableWearIndicator.Maximum = value
        End Set
    End Property

    Private Sub cmdCableTest_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmdCableTest.Click
        ' The button's caption doubles as the run state.
        If cmdCableTest.Content = "Start" Then
            cmdCableTest.Content = "Stop"
            txtCableTestCount.Text = 0

            blnStopRequested = False
            StartCableTests()
        Else
            blnStopRequested = True
        End If
    End Sub

    Private Async Sub StartCableTests()
        ' The stop flag is only read between tests, so Stop takes effect after the running test
        ' returns.
        While Not blnStopRequested
            If IsNumeric(txtCableTestCount.Text) Then
                txtCableTestCount.Text = txtCableTestCount.Text + 1
            End If
            If Not Await Task.Run(Function() ComPort.TestCableConnections(64, CType(-1, UserMemory.ProductTypes))) Then Exit While
        End While
        ComPort.Disconnect(False)
        cmdCableTest.Content = "Start"
    End Sub

End Class
