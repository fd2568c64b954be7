' Backs a WPF settings control for choosing a serial port and a cable warning threshold. It sets
' itself as its own data context, so bound controls read PortList, SelectedPort, Status and
' LogSerialTraffic and reread them when RaisePropertyChanged names them. Port auto-selection runs
' on a BackgroundWorker: AutoSelectPort resets the stored port to COM0 and starts the worker,
' DoWork probes each listed port through a shared CommManager and keeps the first that connects,
' and RunWorkerCompleted reports the result in Status. The selected port lives in the application
' settings as a number, not in a field, and ValidateInput checks both values before the caller
' accepts them.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports ECM_ComPort_IO_Lib
Imports ECM_Logger
Imports ECM_Toolbox_Application

Partial Public Class SettingsComm
    Implements INotifyPropertyChanged

    Dim objPort As New SerialPort
    ''' <summary>
    ''' Created by TestPort on the first probe and reused for every later port, with only its PortNo
    ''' changed.
    ''' </summary>
    Private WithEvents l_commManager As CommManager
    Private m_SelectedPort As String
    ''' <summary>
    ''' Last accepted threshold; starts at 1 to match the item the constructor preselects.
    ''' </summary>
    Private m_CblThreshold As Short = 1
    ''' <summary>
    ''' Bounds of the threshold list: the constructor adds every value from min to max inclusive,
    ''' 10001 items, and ValidateInput checks against the same range.
    ''' </summary>
    Private minThreshold As Short = 0
    Private maxThreshold As Short = 10000

    Private loading As Boolean = False

#Region "Comm Port Settings"

    ''' <summary>
    ''' Stores the chosen threshold and raises ConnectorThreshold_Changed. Choosing zero asks for
    ''' confirmation; answering No reselects 1, which reenters this handler with a nonzero item and
    ''' raises the event from that nested call, so the outer call exits without raising it a second
    ''' time.
    ''' </summary>
    Private Sub lstCableThreshold_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
    Handles lstCableThreshold.SelectionChanged
        ' if the value zero is selected then prompt the user to continue
        If lstCableThreshold.SelectedItem = minThreshold Then
            If MsgBox("Cable Threshold warning." & ControlChars.CrLf & _
                "A setting of zero for the cable threshold means no cable warning" & ControlChars.CrLf & _
                  "messages will be generated.  Are you sure you want to disable these" & ControlChars.CrLf & _
                  "cable warnings?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, MsgBoxStyle), _
                  "Cable Threshold Warning") = MsgBoxResult.No Then
                ' Falls back to 1, the smallest value that still produces cable warnings.
                m_CblThreshold = minThreshold + 1
                ' Reselecting runs this handler again, which raises the event with the stored value.
                lstCableThreshold.SelectedItem = m_CblThreshold
                Exit Sub
            Else
                m_CblThreshold = minThreshold
            End If
        Else
            m_CblThreshold = lstCableThreshold.SelectedItem
        End If
        RaiseEvent ConnectorThreshold_Changed(m_CblThreshold, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Scrolls the current threshold into view each time the list is shown, for example after
    ''' VisibleThreshold hides and then shows it.
    ''' </summary>
    Private Sub lstCableThreshold_VisibleChanged(ByVal sender As System.Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs) _
    Handles lstCableThreshold.IsVisibleChanged
        If lstCableThreshold.IsVisible Then
            lstCableThreshold.ScrollIntoView(lstCableThreshold.SelectedItem)
        End If
    End Sub

    Private Sub btnAutoSelect_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) _
    Handles btnAutoSelect.Click
        AutoSelectPort()
    End Sub

    ''' <summary>
    ''' Presents the Boolean flag as an index into LogList, so 0 binds to "No" and 1 to "Yes"; any
    ''' nonzero value sets the flag.
    ''' </summary>
    Public Property LogSerialTraffic As Integer
        Get
            Return Convert.ToInt32(m_LogSerialTraffic)
        End Get
        Set(value As Integer)
            m_LogSerialTraffic = Convert.ToBoolean(value)
            RaisePropertyChanged("LogSerialTraffic")
        End Set
    End Property

    Public ReadOnly Property LogList As String()
        Get
            Return New String() {"No", "Yes"}
        End Get
    End Property

    Public Property Status() As String
        Get
            Return _Status
        End Get
        Set(value As String)
            _Status = value
            RaisePropertyChanged("Status")
        End Set
    End Property

    ''' <summary>
    ''' PortList passes this flag to CommManager.ComPorts on each read; DoWork sets it for the
    ''' length of a probe.
    ''' </summary>
    Public Property ForceComPortsRefresh() As Boolean
        Get
            Return _ForceComPortsRefresh
        End Get
        Set(value As Boolean)
            _ForceComPortsRefresh = value
        End Set
    End Property

    Public ReadOnly Property PortList() As String()
        Get
            Return CommManager.ComPorts(_ForceComPortsRefresh)
        End Get
    End Property

    ''' <summary>
    ''' Backed by the COMMPORT setting, which holds only the number: reading prefixes "COM", writing
    ''' strips the first three characters and parses the rest, so "COM7" stores 7. Values of three
    ''' characters or fewer leave the setting unchanged but still notify bindings; longer values
    ''' must end in digits or the parse throws.
    ''' </summary>
    Public Property SelectedPort As String
        Get
            Return "COM" + My.MySettings.Default.COMMPORT.ToString
        End Get
        Set(ByVal Value As String)
            If Value.Length > 3 Then
                My.MySettings.Default.COMMPORT = Integer.Parse(Value.Remove(0, 3))
            End If
            RaisePropertyChanged("SelectedPort")
        End Set
    End Property

    ''' <summary>
    ''' Setting selects the value in the list, which runs the SelectionChanged handler, so the
    ''' stored threshold and ConnectorThreshold_Changed follow from that handler, including the
    ''' prompt for zero. Values not in the list, such as -1 or 10001, are ignored.
    ''' </summary>
    Public Property ConnectorThreshold() As Short
        Get
            Return m_CblThreshold
        End Get
        Set(ByVal value As Short)
            If lstCableThreshold.Items.Contains(value) Then
                lstCableThreshold.SelectedItem = value
                loading = True
                lstCableThreshold.ScrollIntoView(value)
                loading = False
            End If
        End Set
    End Property

    WriteOnly Property VisibleThreshold() As Boolean
        Set(ByVal value As Boolean)
            DisplayThreshold(value)
        End Set
    End Property

    ''' <summary>
    ''' Notifies bindings to reread PortList, then starts a background probe and returns before it
    ''' finishes.
    ''' </summary>
    Public Sub RefreshComPorts()
        GetPorts()
        AutoSelectPort()
    End Sub

    ''' <summary>
    ''' Hidden keeps the layout space; ValidateInput skips the threshold check whenever the list is
    ''' not Visible.
    ''' </summary>
    Private Sub DisplayThreshold(ByVal Visible As Boolean)
        If Visible Then
            lblCableThreshold.Visibility = Windows.Visibility.Visible
            lstCableThreshold.Visibility = Windows.Visibility.Visible
        Else
            lblCableThreshold.Visibility = Windows.Visibility.Hidden
            lstCableThreshold.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while a probe is running. Otherwise the stored port is reset to COM0, so
    ''' SelectedPort reads COM0 until a port answers, and stays 0 if none does.
    ''' </summary>
    Private Sub AutoSelectPort()

        If Not _AutoSelectPort.IsBusy Then
            Status = "Testing..."
            SelectedPort = "COM" & "0"

            _AutoSelectPort.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Opens the shared CommManager on the given port and reports whether it connected,
    ''' disconnecting at once on success. Called from DoWork on the worker thread.
    ''' </summary>
    Private Function TestPort(ByVal PortNo As Short) As Boolean

        If l_commManager Is Nothing Then
            l_commManager = New CommManager(PortNo)
        End If
        l_commManager.PortNo = PortNo

        'init the comm port
        l_commManager.ConnectToPI(False, False)

        If l_commManager.Connected Then
            l_commManager.Disconnect(False)
            Return True
        Else
            Return False
        End If
    End Function

#End Region

    ''' <summary>
    ''' Returns True only when the stored port is among those CommManager lists and, if the
    ''' threshold list is visible, the threshold lies from 0 to 10000. Message is written only on
    ''' failure: the port text first, then a threshold failure appended on a new line, or standing
    ''' alone when Message is empty.
    ''' </summary>
    Public Function ValidateInput(ByRef Message As String) As Boolean

        Dim validCommPort As Boolean = False
        Dim validThreshold As Boolean = False

        ' With serial logging on, records each detected port and the stored setting before
        ' checking them.
        If My.MySettings.Default.LOG_SERIAL_TRAFFIC Then
            Dim ports() As String = CommManager.ComPorts(False)
            For Each Port In ports
                Log.Info("Detected COM Port: " & Port, "Toolbox")
            Next
            Log.Info("Selected COM Port Setting: " & SelectedPort, "Toolbox")
        End If

        'comm port validation
        If Not CommManager.ComPorts(False).Contains(SelectedPort) Then
            Message = "Selected comm. port not found.  Would you like to continue without a valid port?."
            validCommPort = False
        Else
            validCommPort = True
        End If

        'cable threshold validation
        If lstCableThreshold.Visibility = Windows.Visibility.Visible Then
            If ConnectorThreshold < minThreshold Or ConnectorThreshold > maxThreshold Then
                If Message = String.Empty Then
                    Message = "Please select a valid cable threshold and try again."
                Else
                    Message = Message + ControlChars.NewLine + "Please select a valid cable threshold and try again."
                End If

                validThreshold = False
            Else
                validThreshold = True
            End If
        Else
            validThreshold = True
        End If

        ' A missing port fails validation even when the threshold is valid.
        If validCommPort Then
            Return validThreshold
        Else
            Return False
        End If
    End Function


    ' refresh combo box with comm port values
    Private Sub GetPorts()
        RaisePropertyChanged("PortList")
    End Sub

    ''' <summary>
    ''' Sets Me as DataContext after InitializeComponent so bindings resolve against this object's
    ''' properties, then fills the threshold list and preselects 1; that preselection runs the
    ''' SelectionChanged handler, which stores 1 and raises ConnectorThreshold_Changed.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Settings = ECMApplication.Settings

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        DataContext = Me
        ' Add any initialization after the InitializeComponent() call.

        _AutoSelectPort.WorkerReportsProgress = True
        _AutoSelectPort.WorkerSupportsCancellation = True

        ' Items are Short values, which lets Items.Contains in ConnectorThreshold match a Short
        ' argument.
        For i = minThreshold To maxThreshold
            lstCableThreshold.Items.Add(i)
        Next
        lstCableThreshold.SelectedItem = CShort(minThreshold + 1)

    End Sub

    ''' <summary>
    ''' Starts auto-selection only when the stored port is not among the freshly listed ports.
    ''' </summary>
    Private Sub GetComPorts()
        GetPorts()
        If Not PortList.Contains(SelectedPort) Then
            AutoSelectPort()
        End If
    End Sub

    Public Event ConnectorThreshold_Changed(ByVal threshold As Short, ByVal e As System.EventArgs)
    Public Event CommPort_Changed(ByVal port As String)

    ''' <summary>
    ''' Probes the listed ports in order and keeps the first that connects. The force flag is raised
    ''' before enumerating so PortList requests a fresh list, and is cleared on both the found and
    ''' not-found paths.
    ''' </summary>
    Private Sub _AutoSelectPort_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
    Handles _AutoSelectPort.DoWork

        If My.MySettings.Default.LOG_SERIAL_TRAFFIC Then
            Log.Info("Preparing to test COM ports for auto selection", "Toolbox")
            Log.Info("Number of ports to test: " + PortList.Count.ToString, "Toolbox")
        End If

        _ForceComPortsRefresh = True    ' need to get a fresh list of ports

        For Each s As String In PortList

            If My.MySettings.Default.LOG_SERIAL_TRAFFIC Then Log.Info("Testing COM port: " + s, "Toolbox")

            ' Strips the "COM" prefix, so "COM3" tests port 3.
            If TestPort(s.Remove(0, 3)) Then
                If My.MySettings.Default.LOG_SERIAL_TRAFFIC Then Log.Info("Box found at COM port: " + s.ToString, "Toolbox")
                SelectedPort = s
                _ForceComPortsRefresh = False
                Exit Sub
            End If

        Next

        _ForceComPortsRefresh = False    ' done testing

    End Sub

    ''' <summary>
    ''' Not Found appears only when DoWork threw; a run where no port connected also ends as Ready,
    ''' with the port left at COM0.
    ''' </summary>
    Private Sub _AutoSelectPort_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
    Handles _AutoSelectPort.RunWorkerCompleted
        If e.Error Is Nothing Then
            Status = "Ready"
        Else
            Status = "Not Found"
        End If
    End Sub

    ''' <summary>
    ''' Acts only while the mouse holds capture inside the scroll viewer, as when dragging its
    ''' thumb; adds the vertical change to the selected value and applies it through
    ''' ConnectorThreshold, which ignores results outside 0 to 10000.
    ''' </summary>
    Private Sub lstCableThreshold_ScrollChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.ScrollChangedEventArgs)
        Dim sv As ScrollViewer = CType(e.OriginalSource, ScrollViewer)
        If sv.IsMouseCaptureWithin Then
            Dim tmp As Short = CShort(lstCableThreshold.SelectedItem)
            tmp += e.VerticalChange
            ConnectorThreshold = tmp
        End If
    End Sub

    Protected Sub RaisePropertyChanged(name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub
    Dim Settings As Object

    ''' <summary>
    ''' AutoSelectPort checks IsBusy, so at most one probe runs at a time.
    ''' </summary>
    Private WithEvents _AutoSelectPort As New BackgroundWorker
    Private _Status As String
    Private _SerialBoxFound As Boolean = False
    Private _ForceComPortsRefresh As Boolean = False
    Private m_LogSerialTraffic As Boolean = False

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
End Class
