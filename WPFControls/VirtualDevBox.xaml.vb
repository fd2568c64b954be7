' Drives a motor through a test interface from a WPF panel: the user picks a product type and
' program, connects, powers the motor on or off, chooses variable-speed or thermostat mode, sets
' input lines and field-select taps, and watches speed, duty cycle and CFM or torque on a graph.
' Hardware and program state live in the VirtualDevBoxModel in _model. Its events trigger most
' reconfiguration, while UI handlers push choices back into it and send commands through its
' ComManager. A 100 ms timer, started on connect or manual mode, polls motor state, and a 250 ms
' timer started on Loaded refreshes indicators.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports ECM_ComPort_IO_Lib
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ECM_Toolbox_Application

''' <summary>
''' Every hardware action goes through _model. The control itself keeps only UI state, the cached
''' graph lines, the remembered R-line control and two shared fields (warned and
''' BtnNotSelectedColor) that are common to all instances.
''' </summary>
Public Class VirtualDevBox

    ''' <summary>
    ''' Read back through the App property by ConfigureUI, which checks its per-product
    ''' AllowProgramVSpd flags to decide whether the variable-speed option is shown.
    ''' </summary>
    Private _app As ECMApplication  ' 'information' about the computer this person is using.

    ''' <summary>
    ''' Separator placed between the application name and the model name when a ProgramItem renders
    ''' itself, so an app named "A" with model "B" is displayed as "A~B".
    ''' </summary>
    Private Const APP_MODEL_DELIM As String = "~"

    '===============================================================================
    '  CLASS : ProductType
    '
    '
    Public Class ProductType

        '-----------------------------------------------------------------------------
        ' Type
        '
        Public Property Type() As ECM_Objects.UserMemory.ProductTypes
            Get
                Return _type
            End Get
            Set(value As ECM_Objects.UserMemory.ProductTypes)
                _type = value
            End Set
        End Property

        Private _type As ECM_Objects.UserMemory.ProductTypes

        '-----------------------------------------------------------------------------
        ' Name
        '
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property

        Private _name As String

        ''' <summary>
        ''' One entry of the product combo box, built by SetValidMotorTypes for each product type
        ''' flagged as valid. The handlers cast cmbMPTSelect.SelectedValue straight to ProductTypes,
        ''' so the combo's selected value must be an item's Type rather than the item itself.
        ''' </summary>
        Public Sub New(type As ECM_Objects.UserMemory.ProductTypes, name As String)
            Me.Type = type
            Me.Name = name
        End Sub
    End Class


    '===============================================================================
    '  CLASS : ProgramItem
    '
    '
    Protected Friend Class ProgramItem

        Public Property AppInfo As ECM_Objects.ECM_Application_Info = Nothing
        Public Property ModelInfo As ECM_Objects.ECM_Model_Info = Nothing

        ''' <summary>
        ''' Builds a selectable program entry from an application and one of its models.
        ''' UpdateProgramsSelection creates one for each model of each filtered application, and
        ''' SelectProgram hands both halves back to the model.
        ''' </summary>
        Public Sub New(app As ECM_Objects.ECM_Application_Info, model As ECM_Objects.ECM_Model_Info)
            AppInfo = app
            ModelInfo = model
        End Sub

        ''' <summary>
        ''' Supplies the text the program combo box shows. Placeholder items, where either part is
        ''' Nothing, show their title. Real programs show the application and model names joined by
        ''' APP_MODEL_DELIM.
        ''' </summary>
        Public Overrides Function ToString() As String
            If AppInfo Is Nothing OrElse ModelInfo Is Nothing Then
                Return Me._title
            End If
            Return String.Format("{0}{1}{2}", AppInfo.AppName, APP_MODEL_DELIM, ModelInfo.MdlName)
        End Function

        ''' <summary>
        ''' Placeholder constructor for the fixed "New Motor" and "Last Motor Connected" entries.
        ''' AppInfo and ModelInfo stay Nothing, which is how ToString knows to show the title.
        ''' </summary>
        Public Sub New(title As String)
            Me._title = title
        End Sub

        ''' <summary>
        ''' Starts empty, so an item built from an app and a model where one of them is Nothing
        ''' renders as an empty string rather than Nothing.
        ''' </summary>
        Private _title As String = String.Empty

    End Class


#Region " Fields "

    ''' <summary>
    ''' Dependency property for the variable-speed demand, with a default of 0.0. Every value change
    ''' runs OnPWMDemandChanged, which forwards the new value to the model only while variable-speed
    ''' mode is checked.
    ''' </summary>
    Public Shared ReadOnly PWMDemandProperty As DependencyProperty = _
        DependencyProperty.Register("PWMDemand", GetType(Double), GetType(VirtualDevBox), New FrameworkPropertyMetadata(0.0, New PropertyChangedCallback(AddressOf OnPWMDemandChanged)))


    ''' <summary>
    ''' Holds the collection last built by UpdateProgramsSelection. Each rebuild replaces the whole
    ''' collection rather than editing it, and the program combo box is pointed at the new one.
    ''' </summary>
    Protected Friend Shared ReadOnly ProgramsProperty As DependencyProperty = _
            DependencyProperty.Register("Programs", GetType(ObservableCollection(Of ProgramItem)), GetType(VirtualDevBox))

#End Region ' Fields

#Region " Constructors "
    ''' <summary>
    ''' Shared across all instances, so the interface-version warning in the constructor appears at
    ''' most once per process, however many boxes are created.
    ''' </summary>
    Private Shared warned As Boolean = False
    ''' <summary>
    ''' InitializeComponent runs first so that the named controls exist before the model is created
    ''' and handlers can fire. dicValidMotors is passed on to the model; the product combo box
    ''' itself is filled later by SetValidMotorTypes.
    ''' </summary>
    Public Sub New(app As ECM_Toolbox_Application.ECMApplication, ByRef dicValidMotors As Dictionary(Of UserMemory.ProductTypes, Boolean))

        InitializeComponent()

        _app = app

        _model = New VirtualDevBoxModel(app, dicValidMotors)

        ' Writes through ReadStateInterval to the polling timer, which already exists from its
        ' field initializer. A value of 100 gives a 0.1 s tick for UpdateMotorState.
        ReadStateInterval = 100 ' In millseconds.

        '-----------------------------------------------------------------------------------------
        ' SW-706.
        '
        If (_model.ComManager.ReportTIBVersion < 20 And Not warned) Then
            ' The flag is set before the blocking message box, so later instances skip the
            ' warning. The condition uses And rather than AndAlso, so ReportTIBVersion is still
            ' queried on every construction, even after the warning has been shown.
            warned = True
            MessageBox.Show("Warning:  Not all features of this tool are supported by the 'Programming Interface'.  Please update to the 'Serial Box' to take advantage of all the features.")
        End If

    End Sub

#End Region ' Constructors

#Region " Properties "

    ' The motor PWM demand value.
    '
    Public Property PWMDemand() As Double
        Get
            ' GetValue returns Object, and the value is converted to Double on return. It stays
            ' 0.0 until something sets it.
            Return GetValue(PWMDemandProperty)
        End Get
        Set(ByVal value As Double)
            SetValue(PWMDemandProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' SetValidMotorTypes clears the current collection and then replaces it with a new sorted one.
    ''' Anyone holding the old instance therefore sees an empty list, while the combo box is
    ''' repointed at the new one.
    ''' </summary>
    Public Property MotorTypes() As ObservableCollection(Of ProductType)
        Get
            Return Me._motorTypes
        End Get
        Set(ByVal value As ObservableCollection(Of ProductType))
            Me._motorTypes = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the polling timer's interval in milliseconds. Setting 250, for example,
    ''' makes UpdateMotorState run four times a second once the timer is running.
    ''' </summary>
    Public Property ReadStateInterval() As Double
        Get
            Return Me._readStateTimer.Interval.TotalMilliseconds
        End Get
        Set(ByVal value As Double)
            Me._readStateTimer.Interval = TimeSpan.FromMilliseconds(value)
        End Set
    End Property

    ''' <summary>
    ''' Typed wrapper over ProgramsProperty. The getter casts the stored value, so it returns
    ''' Nothing until UpdateProgramsSelection has run once.
    ''' </summary>
    Protected Friend Property Programs() As ObservableCollection(Of ProgramItem)
        Get
            Return CType(GetValue(ProgramsProperty), ObservableCollection(Of ProgramItem))
        End Get
        Set(ByVal value As ObservableCollection(Of ProgramItem))
            SetValue(ProgramsProperty, value)
        End Set
    End Property

#End Region ' Properties

    '===============================================================================
    ' ECMApplication
    '
    Public Property App() As ECMApplication
        Get
            ' Replacing the application object changes which AllowProgramVSpd flags ConfigureUI
            ' consults on its next run.
            Return _app
        End Get
        Set(ByVal value As ECMApplication)
            _app = value
        End Set
    End Property

#Region "Events"
#Region "Handlers"
    ''' <summary>
    ''' Static change callback. The dependency object that changed is the VirtualDevBox itself, so
    ''' it is cast back and the instance method does the work.
    ''' </summary>
    Private Shared Sub OnPWMDemandChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim dd As VirtualDevBox = CType(sender, VirtualDevBox)
        dd.SetPWMDemand()
    End Sub
#End Region
#End Region

#Region "Model"
#Region "Declarations"

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below subscribe to the model's Connected,
    ''' Disconnected, AnalyzerChanged, FilteredAppsChanged, UserMemoryChanged, ManualModeEntered and
    ''' ErrorEvent events.
    ''' </summary>
    Private WithEvents _model As VirtualDevBoxModel
    Private _motorTypes As New ObservableCollection(Of ProductType)()
    Private _programItems As New ObservableCollection(Of ProgramItem)()
    ''' <summary>
    ''' Drives UpdateMotorState. It is started on connect and when manual mode is entered, and
    ''' stopped on disconnect, when manual mode is left, and in StopThreads.
    ''' </summary>
    Private WithEvents _readStateTimer As New System.Windows.Threading.DispatcherTimer()
    ''' <summary>
    ''' Drives UpdateIndicatorStates every 250 ms once the control has loaded. It keeps running
    ''' whatever the connection state, and only StopThreads stops it.
    ''' </summary>
    Private WithEvents _updateIndTimer As New System.Windows.Threading.DispatcherTimer()

    ''' <summary>
    ''' Cached by ConfigurePerfGraph when the graph finishes loading. All three are Nothing before
    ''' then, which is why UpdateMotorState checks each one before writing to it.
    ''' </summary>
    Private _demandLine As ZALVOLOR.Graphing.PerformanceGraphLine
    Private _speedLine As ZALVOLOR.Graphing.PerformanceGraphLine
    Private _cfmLine As ZALVOLOR.Graphing.PerformanceGraphLine

#End Region

#Region "Handlers"
    ''' <summary>
    ''' After a splitter drag, pins the performance graph host to the left and sizes it to the
    ''' grid's first column, so the graph follows that column instead of stretching across the grid.
    ''' </summary>
    Private Sub splitter_DragCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles splitter.DragCompleted
        Dim columnWidth As Double = parentGrid.ColumnDefinitions(0).Width.Value
        graphMotorPerfHost.HorizontalAlignment = System.Windows.HorizontalAlignment.Left
        graphMotorPerfHost.Width = columnWidth
    End Sub

    ''' <summary>
    ''' Connect flow: lock both combo boxes, reset the program list to "New Motor" (which runs
    ''' SelectProgram and clears any program), then apply the chosen product type and try
    ''' ConnectMotor under a wait cursor. On success, the model's Connected event starts polling. On
    ''' failure, or when no product is selected, the disconnect radio is checked again. If a
    ''' previous motor's memory is kept, the program list is also rebuilt and "Last Motor Connected"
    ''' is chosen.
    ''' </summary>
    Private Sub OnConnect(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles optConnect.Checked
        Dim connected As Boolean = False

        If (_model IsNot Nothing AndAlso cmbMPTSelect.SelectedIndex <> -1) Then
            cmbMPTSelect.IsEnabled = False
            cmbPgmSelect.IsEnabled = False
            cmbPgmSelect.SelectedIndex = 0

            Dim initialCursorState As Cursor = Me.Cursor
            Me.Cursor = Cursors.Wait

            ' The product type must be set before ConnectMotor so that the model connects as the
            ' chosen product.
            _model.MPT = CType(cmbMPTSelect.SelectedValue, ECM_Objects.UserMemory.ProductTypes)

            If _model.ConnectMotor() Then
                connected = True
            Else
                cmbMPTSelect.IsEnabled = True
                cmbPgmSelect.IsEnabled = True
            End If

            Me.Cursor = initialCursorState
        End If

        If Not connected Then
            optDisconnect.IsChecked = True

            ' Index 1 is "Last Motor Connected" only when LastMotorMemory exists, which is why the
            ' rebuild and the selection sit inside this check.
            If _model.LastMotorMemory IsNot Nothing Then
                UpdateProgramsSelection()
                cmbPgmSelect.SelectedIndex = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only asks the model to disconnect when it reports a connection. The rest of the teardown
    ''' happens in OnMotorDisconnected, which handles the model's Disconnected event.
    ''' </summary>
    Private Sub OnDisconnect(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles optDisconnect.Checked
        If (_model IsNot Nothing AndAlso _model.MotorConnected) Then
            _model.DisconnectMotor()
        End If
    End Sub

    ''' <summary>
    ''' The graph line references exist only after the graph has loaded, so line configuration and
    ''' the first visibility decision wait for this event.
    ''' </summary>
    Private Sub OnPerfGraphLoaded(ByVal sender As ZALVOLOR.Graphing.MotorPerformanceGraph) Handles graphMotorPerf.OnGraphLoaded
        ConfigurePerfGraph()
        SetMotorGraphVisibility()
    End Sub

    ''' <summary>
    ''' Polling starts as soon as the model reports a connection. ConfigureUI then locks the product
    ''' combo box, because MotorConnected is now true.
    ''' </summary>
    Private Sub OnMotorConnected(ByVal sender As Object, ByVal e As EventArgs) Handles _model.Connected
        _readStateTimer.Start()
        ConfigureUI()
    End Sub

    ''' <summary>
    ''' Teardown after a disconnect. Polling and graph updates stop first. Checking the power-off
    ''' radio runs OnPowerOffChecked if it was not already checked, and then the disconnect radio is
    ''' checked. The program list is rebuilt and index 1 is chosen, which reselects the last motor's
    ''' memory when one exists, and otherwise whatever entry sits at index 1.
    ''' </summary>
    Private Sub OnMotorDisconnected(ByVal sender As Object, ByVal e As EventArgs) Handles _model.Disconnected
        _readStateTimer.Stop()
        StopGraphUpdates()
        optPowerOff.IsChecked = True
        optDisconnect.IsChecked = True

        cmbMPTSelect.IsEnabled = True
        cmbPgmSelect.IsEnabled = True
        UpdateProgramsSelection()
        cmbPgmSelect.SelectedIndex = 1
        ConfigureUI()
    End Sub

    ''' <summary>
    ''' The same event fires on entering and on leaving manual mode, so ManualMode is read again
    ''' here. Entering starts polling and disables the motor-state panel; leaving stops polling and
    ''' re-enables the panel.
    ''' </summary>
    Private Sub OnManualModeEntered(ByVal sender As Object, ByVal e As EventArgs) Handles _model.ManualModeEntered
        If (_model.ManualMode) Then
            _readStateTimer.Start()
            pnlMotorState.IsEnabled = False
            Return
        End If

        _readStateTimer.Stop()
        pnlMotorState.IsEnabled = True
    End Sub

    ''' <summary>
    ''' A new analyzer means a new program, so the enable state, line controls, field-select panels,
    ''' summary, analysis and analysis graph are all rebuilt from it.
    ''' </summary>
    Private Sub OnAnalyzerChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _model.AnalyzerChanged
        ConfigureUI()
        ConfigureTStatLines()
        ConfigureFieldSelects()
        UpdateSummary()
        UpdateAnalysis()
        UpdateAnalysisGraph()

        If (_model.CurrentAnalyzer IsNot Nothing) Then
            ' Subscribes to the new analyzer so that later input changes refresh the summary,
            ' analysis and graph through OnAnalyzerInputsChanged. With no analyzer, the three
            ' views show their placeholders instead.
            AddHandler _model.CurrentAnalyzer.MotorInputsChanged, AddressOf OnAnalyzerInputsChanged
        End If
    End Sub

    Private Sub OnUserMemChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _model.UserMemoryChanged
        ' Any change of user memory forces the motor off through the power-off radio. That runs
        ' the full OnPowerOffChecked path when the radio was not already checked.
        optPowerOff.IsChecked = True
    End Sub

    Private Sub OnMPTSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cmbMPTSelect.SelectionChanged
        If (_model Is Nothing) Then
            Return
        End If

        ' Changing the product discards the remembered thermostat inputs, so the next power-on
        ' restores none. Each box unchecked below raises IsCheckedChanged, and OnTStatLineChecked
        ' rebuilds the model's TStatLineInputs from the boxes; once all are clear, the inputs end
        ' at None.
        _model.MPT = CType(cmbMPTSelect.SelectedValue, ProductTypes)
        _model.LastTStatLineInputs = TStatLineFlags.None
        If (line0 IsNot Nothing) Then
            line0.IsChecked = False
        End If
        If (line1 IsNot Nothing) Then
            line1.IsChecked = False
        End If
        If (line2 IsNot Nothing) Then
            line2.IsChecked = False
        End If
        If (line3 IsNot Nothing) Then
            line3.IsChecked = False
        End If
        If (line4 IsNot Nothing) Then
            line4.IsChecked = False
        End If
        If (line5 IsNot Nothing) Then
            line5.IsChecked = False
        End If
        If (line6 IsNot Nothing) Then
            line6.IsChecked = False
        End If
        If (line7 IsNot Nothing) Then
            line7.IsChecked = False
        End If
        If (lineSpecial IsNot Nothing) Then
            lineSpecial.IsChecked = False
        End If
    End Sub

    Private Sub OnModelFilteredAppsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _model.FilteredAppsChanged
        UpdateProgramsSelection()
    End Sub

    Private Sub OnProgramSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cmbPgmSelect.SelectionChanged
        SelectProgram()
    End Sub

    ''' <summary>
    ''' Records the mode on both the analyzer and LastOpMode; OnPowerOnChecked restores LastOpMode
    ''' at the next power-on. HandleOptVSpd sends commands only while the model is powered.
    ''' </summary>
    Private Sub OnOptVSpdChecked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles optVSpd.Checked
        If _model IsNot Nothing AndAlso _model.CurrentAnalyzer IsNot Nothing Then
            Me._model.CurrentAnalyzer.SelectedMode = DevBoxMode.VSPD
            Me._model.LastOpMode = DevBoxMode.VSPD
            HandleOptVSpd()
        End If
    End Sub

    ''' <summary>
    ''' Thermostat counterpart of the variable-speed handler. HandleOptTStat changes nothing on the
    ''' hardware unless the model is powered.
    ''' </summary>
    Private Sub OnOptTStatChecked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles optTstat.Checked
        If _model IsNot Nothing AndAlso _model.CurrentAnalyzer IsNot Nothing Then
            _model.CurrentAnalyzer.SelectedMode = DevBoxMode.TSTAT
            _model.LastOpMode = DevBoxMode.TSTAT
            HandleOptTStat()
        End If
    End Sub

    ''' <summary>
    ''' Sends the commands that put a running motor into variable-speed mode, chosen by product.
    ''' Furnace types get an X command carrying the PWM value and then, only if that succeeded, a T
    ''' command with the group-1 outputs and field selects. Integrated-heat and hybrid types turn on
    ''' the 24 VAC output and then, if that worked, get Y with the PWM value. Every other product
    ''' gets Y alone. The mode button colours and input visibility are refreshed even when the motor
    ''' is off.
    ''' </summary>
    Private Sub HandleOptVSpd()
        If (_model.Power) Then
            Dim commander As CommManager = _model.ComManager
            If _model.MPT = ProductTypes.FURNACE Or _model.MPT = ProductTypes.HTPRO Then
                ' Both bytes come from the current program's analyzer and from the model, for the
                ' lines currently set. CByte throws an OverflowException if either value lies
                ' outside 0 to 255.
                Dim g1Outputs As Byte = CByte(_model.CurrentAnalyzer.GetOptoGroup1(_model.TStatLineInputs))
                Dim fieldSelects As Byte = CByte(_model.GetFieldSelects())

                'setting the initial PWM state for furnace in an X command which must come first.
                If commander.TIB_Uppercase_X_Command(rngPWM.Value) Then
                    'all output components off, but reset any R going on- otherwise it is best to disable R 
                    'with a Y-command, especially to prevent R getting stuck on at high speed.
                    ' Leave 60Hz/50Hz as is and make sure the lockout is off

                    Dim g1OutputsWithoutR As Byte = CType(g1Outputs And &HFE And &HBF, Byte)
                    ' The two masks combine to &HBE, so bits 0 and 6 of the group-1 byte are
                    ' cleared and all other bits pass through. For example, &HFF is sent as &HBE,
                    ' and &H41 is sent as &H00.
                    commander.TIB_Uppercase_T_Command(g1OutputsWithoutR, fieldSelects)

                End If
            ElseIf _model.MPT = ProductTypes.INTEGRATED_HEAT OrElse _model.MPT = ProductTypes.HYBRID_PRO Then
                'setting inputs to 0 and enable and run in next command
                If commander.TurnOnTIB24VacOutput() Then
                    commander.TIB_Uppercase_Y_Command(rngPWM.Value)
                End If

                MaintainInputLinesPanelEnableState(optPowerOn.IsChecked.Value)

            Else
                'setting the initial PWM state and starting the motor
                commander.TIB_Uppercase_Y_Command(rngPWM.Value)
                MaintainInputLinesPanelEnableState(optPowerOn.IsChecked.Value)

            End If

            ' Clearing the local variable only drops this method's reference; the model keeps its
            ' own ComManager.
            commander = Nothing
        End If

        MaintainSelectedModeBtn()
        MaintainInputsVisibility()
    End Sub

    ''' <summary>
    ''' Sends the commands that switch a running motor to thermostat mode. Most steps run only if
    ''' the previous one succeeded, which is tracked in value. Because value starts as the
    ''' interface's connection state, no gated step is sent while disconnected. The output bytes
    ''' come from the analyzer for the current line inputs.
    ''' </summary>
    Private Sub HandleOptTStat()
        If (_model.Power) Then
            Dim commander As CommManager = _model.ComManager
            Dim value As Boolean = True
            Dim freq As Frequency = _model.PowerFrequency
            ' Force the TIB 'on'...

            value = commander.Connected

            ' Defaults to 60 and is replaced by 50 only for Frequency.Freq50Hz, so any other
            ' frequency value is sent as 60.
            Dim freqByte As Byte = 60

            If freq = Frequency.Freq50Hz Then
                freqByte = 50
            End If

            ' Integrated-heat and hybrid types: stop the PWM with Y 0, turn the 24 VAC output back
            ' on, then send lowercase e with the frequency, the 142R group-1 byte and zeros for
            ' the other two arguments.
            If (_model.MPT = ProductTypes.HYBRID_PRO OrElse _model.MPT = ProductTypes.INTEGRATED_HEAT) Then
                'turn off voltage
                Dim g1Outputs As Byte = CByte(_model.CurrentAnalyzer.Get142ROptoGroup1(_model.TStatLineInputs))
                Dim fieldSelects As Byte = CByte(_model.GetFieldSelects())

                'disabling will kill power to the relay              
                If (value) Then
                    value = commander.TIB_Uppercase_Y_Command(CType(0, Int16))
                End If

                'enabling to allow the relay power to flow again.
                If (value) Then
                    value = commander.TurnOnTIB24VacOutput()
                End If

                If (value) Then
                    value = commander.TIB_Lowercase_e_Command(freqByte, g1Outputs, 0, 0)
                End If

                MaintainInputLinesPanelEnableState(optPowerOn.IsChecked.Value)

            Else
                ' Furnace types chain four steps on success: N with the frequency and 255, T with
                ' all outputs and field selects cleared, X with zero PWM, and the 24 VAC output.
                ' The final T, with the real group-1 outputs and field selects, is sent whether or
                ' not that chain succeeded, and its result replaces value.
                If _model.MPT = ProductTypes.FURNACE Or _model.MPT = ProductTypes.HTPRO Then
                    'setting the PWM state = 0

                    Dim g1Outputs As Byte = CByte(_model.CurrentAnalyzer.GetOptoGroup1(_model.TStatLineInputs))
                    Dim fieldSelects As Byte = CByte(_model.GetFieldSelects())

                    If (value) Then
                        ' Force the PWM to zero...
                        value = commander.TIB_Uppercase_N_Command(freqByte, CType(255, Byte))
                    End If

                    If (value) Then
                        value = commander.TIB_Uppercase_T_Command(CType(0, Byte), CType(0, Byte))
                    End If

                    If (value) Then
                        value = commander.TIB_Uppercase_X_Command(CType(0, Int16))
                    End If

                    If (value) Then
                        value = commander.TurnOnTIB24VacOutput()
                    End If

                    value = commander.TIB_Uppercase_T_Command(g1Outputs, fieldSelects)


                Else
                    ' Other products use the X13 opto groups. Group 1 and group 3 come from the
                    ' analyzer, and lowercase e is sent with the frequency, group 1, a zero third
                    ' argument and group 3.
                    Dim X13Out1 As Byte = CByte(_model.CurrentAnalyzer.GetX13OptoGroup1(_model.TStatLineInputs))
                    Dim X13FieldSelect As Byte = CByte(_model.GetFieldSelects())
                    Dim X13Out3 As Byte = CByte(_model.CurrentAnalyzer.GetX13OptoGroup3(_model.TStatLineInputs))

                    'Forcing PWM to zero prior to the Le (otherwise E0 and Le will send R high until the next Y command comes but
                    'with PWM zero the R will go low.  It will not change the state of Y).
                    value = commander.TIB_Uppercase_Y_Command(CType(0, Int16))

                    ' The input panel state is maintained, and e is sent, only when the zero-PWM Y
                    ' command succeeded.
                    If (value) Then
                        MaintainInputLinesPanelEnableState(optPowerOn.IsChecked.Value)
                        value = commander.TIB_Lowercase_e_Command(freqByte, X13Out1, 0, X13Out3)
                    End If

                End If
            End If

            commander = Nothing
        End If


        ' As in the variable-speed path, the visual state is refreshed even when the power is off
        ' and no command was sent.
        MaintainInputsVisibility()
        MaintainSelectedModeBtn()

    End Sub

    ''' <summary>
    ''' Affects only furnace types. In variable-speed mode, line0 and the special line are Hidden,
    ''' which keeps their layout space; in any other mode they are shown again. Other products keep
    ''' whatever visibility ConfigureTStatLines gave them.
    ''' </summary>
    Private Sub MaintainInputsVisibility()
        If (_model.MPT = ProductTypes.FURNACE Or _model.MPT = ProductTypes.HTPRO) Then
            If (line0 IsNot Nothing) Then
                ' If VSPD mode is selected, we need to hide the O line because VSPD mode
                ' likes to be in the presence of an O line.
                line0.Visibility = If(_model.CurrentAnalyzer.SelectedMode <> DevBoxMode.VSPD, Visibility.Visible, Visibility.Hidden)
            End If

            If (lineSpecial IsNot Nothing) Then
                lineSpecial.Visibility = If(_model.CurrentAnalyzer.SelectedMode <> DevBoxMode.VSPD, Visibility.Visible, Visibility.Hidden)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colours the two mode labels: the selected one green and the other with the original
    ''' background. That original background is captured from lblOptVSpd on the first call and is
    ''' then shared by all instances. With mode None, neither label changes.
    ''' </summary>
    Private Sub MaintainSelectedModeBtn()
        If (BtnNotSelectedColor Is Nothing AndAlso lblOptVSpd IsNot Nothing) Then
            BtnNotSelectedColor = lblOptVSpd.Background
        End If

        If _model.CurrentAnalyzer.SelectedMode = DevBoxMode.VSPD Then
            If (lblOptVSpd IsNot Nothing) Then
                lblOptVSpd.Background = CType(BtnSelectedColor, Brush)
            End If

            If lblTstat IsNot Nothing Then
                lblTstat.Background = CType(BtnNotSelectedColor, Brush)
            End If
        ElseIf _model.CurrentAnalyzer.SelectedMode = DevBoxMode.TSTAT Then
            If (lblOptVSpd IsNot Nothing) Then
                lblOptVSpd.Background = CType(BtnNotSelectedColor, Brush)
            End If

            If lblTstat IsNot Nothing Then
                lblTstat.Background = CType(BtnSelectedColor, Brush)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both brushes are held as Object, because BtnSelectedColor has no declared type; hence the
    ''' casts to Brush where they are applied.
    ''' </summary>
    Private Shared ReadOnly BtnSelectedColor = Brushes.LightGreen
    Private Shared BtnNotSelectedColor As Object = Nothing

    ''' <summary>
    ''' Power-on path. If the model is not connected, the box enters manual mode. The UI is then
    ''' restored from the model's remembered state: mode, input lines, tap sliders and PWM, with the
    ''' analyzer's taps and inputs also set directly. Power is set to true before HandleOptTStat or
    ''' HandleOptVSpd runs, because both skip all commands while the model is unpowered.
    ''' </summary>
    Private Sub OnPowerOnChecked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles optPowerOn.Checked
        If _model IsNot Nothing Then
            'If our model doesn't think we're connected, then we're in 'manual'
            'mode...
            If Not _model.MotorConnected Then
                _model.ManualMode = True
                _model.ProgramMode = False
            End If

            'If the product has input lines hooked up, or the 142R is being run
            'with input lines type programming, then they need to be checked when
            'the motor is turned on.
            If _model.CurrentUserMemory IsNot Nothing AndAlso
                _model.CurrentUserMemory.OpMode <> UserMemory.OperatingMode.Discrete AndAlso
                _rLineCtrl IsNot Nothing Then

                ' Checking the R line raises IsCheckedChanged, so OnTStatLineChecked adds its flag
                ' to the model's inputs before the remembered lines below are applied.
                _rLineCtrl.IsChecked = True
            End If

            ' This radio-based choice is only temporary: the mode is overwritten with LastOpMode
            ' further down, before any command is sent.
            If (optTstat.IsChecked.GetValueOrDefault()) Then
                _model.CurrentAnalyzer.SelectedMode = DevBoxMode.TSTAT
            ElseIf (optVSpd.IsChecked.GetValueOrDefault()) Then
                _model.CurrentAnalyzer.SelectedMode = DevBoxMode.VSPD
            Else
                _model.CurrentAnalyzer.SelectedMode = DevBoxMode.None
            End If

            ' The input lines should be updated here based on the values of _model.LastTStatLineInputs
            If (_model.LastTStatLineInputs And TStatLineFlags.Line0) Then
                ' The restore only checks lines and never unchecks them. With LastTStatLineInputs
                ' of Line1 Or Line3, line1 and line3 become checked, and any other line already
                ' checked stays checked. Each And yields a flag value, which converts to True when
                ' non-zero.
                line0.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line1) Then
                line1.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line2) Then
                line2.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line3) Then
                line3.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line4) Then
                line4.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line5) Then
                line5.IsChecked = True
            End If

            ' line6 is restored from its flag. For furnace types in VSPD mode with any
            ' remembered input, it is also forced on.
            If (_model.LastTStatLineInputs And TStatLineFlags.Line6) Then
                line6.IsChecked = True
            End If

            If (_model.MPT = ProductTypes.FURNACE Or _model.MPT = ProductTypes.HTPRO) AndAlso _model.CurrentAnalyzer.SelectedMode = DevBoxMode.VSPD AndAlso _model.LastTStatLineInputs <> TStatLineFlags.None Then
                ' Hack to make VSPD programs with R  in the 09 byte work with the Furnace prodyct.
                line6.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line7) Then
                line7.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.LineSpecial) Then
                lineSpecial.IsChecked = True
            End If


            ' Setting each slider raises its ValueChanged handler, so the model's taps are updated
            ' through GetFieldSelectPosition, as well as being set directly on the analyzer below.
            slCool.Value = _model.LastCoolIndicator
            slHeat.Value = _model.LastHeatIndicator
            slDelay.Value = _model.LastDelayIndicator
            slAdjust.Value = _model.LastAdjustIndicator

            rngPWM.Value = _model.LastPWM

            'Setting our model's field select tap positions using last know field select tap positions.
            _model.CurrentAnalyzer.CoolTap = _model.LastCoolIndicator
            _model.CurrentAnalyzer.HeatTap = _model.LastHeatIndicator
            _model.CurrentAnalyzer.DelayTap = _model.LastDelayIndicator
            _model.CurrentAnalyzer.AdjustTap = _model.LastAdjustIndicator

            'turning on mode as the last known mode
            _model.CurrentAnalyzer.SelectedMode = _model.LastOpMode

            'setting the model's last know TSTAT line inputs object to the current object if a non zero value is provided.

            If _model.LastTStatLineInputs <> 0 Then
                ' A zero value means nothing was remembered. In that case the inputs already
                ' published by the line handlers above are left as they are.
                _model.TStatLineInputs = _model.LastTStatLineInputs
                _model.CurrentAnalyzer.TStatLineInputs = _model.LastTStatLineInputs
            End If

            _model.Power = True

            If _model.CurrentAnalyzer.SelectedMode = DevBoxMode.TSTAT Then
                HandleOptTStat()

            ElseIf _model.CurrentAnalyzer.SelectedMode = DevBoxMode.VSPD Then
                HandleOptVSpd()

            End If


        End If
        ConfigureUI()

        ' Runs after ConfigureUI, so for furnace types line6 always ends up checked at power-on,
        ' whatever was remembered and whatever ConfigureUI did.
        If _model.MPT = ProductTypes.FURNACE Or _model.MPT = ProductTypes.HTPRO Then
            line6.IsChecked = True
        End If

    End Sub

    ''' <summary>
    ''' Power-off path. The model is marked unpowered first, so that StopMotor's indicator refresh
    ''' zeroes all expected states. StopMotor unchecks the lines not labelled R and zeroes the PWM.
    ''' The sliders go to 0, which maps to tap A, and are then restored, along with the lines, from
    ''' the model's remembered values, so the controls show the last settings while the motor is
    ''' off. Finally graph updates stop, manual mode ends and the COM link is closed.
    ''' </summary>
    Private Sub OnPowerOffChecked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles optPowerOff.Checked
        If (_model IsNot Nothing) Then
            _model.Power = False
        End If

        StopMotor()

        slCool.Value = 0
        slHeat.Value = 0
        slDelay.Value = 0
        slAdjust.Value = 0

        If (_model IsNot Nothing) Then
            ' The input lines should be updated here based on the values of _model.LastTStatLineInputs
            If (_model.LastTStatLineInputs And TStatLineFlags.Line0) Then
                ' Same check-only restore as in OnPowerOnChecked. Lines that StopMotor left
                ' checked because they carry the R label stay checked.
                line0.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line1) Then
                line1.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line2) Then
                line2.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line3) Then
                line3.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line4) Then
                line4.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line5) Then
                line5.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line6) Then
                line6.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.Line7) Then
                line7.IsChecked = True
            End If

            If (_model.LastTStatLineInputs And TStatLineFlags.LineSpecial) Then
                lineSpecial.IsChecked = True
            End If


            ' The tap handlers fire again here, so the model's taps move from A back to the
            ' remembered positions.
            slCool.Value = _model.LastCoolIndicator
            slHeat.Value = _model.LastHeatIndicator
            slDelay.Value = _model.LastDelayIndicator
            slAdjust.Value = _model.LastAdjustIndicator

            rngPWM.Value = _model.LastPWM

            ConfigureUI()
        Else
            ConfigureUI()
        End If

        StopGraphUpdates()

        If (_model IsNot Nothing) Then
            _model.ManualMode = False
            _model.DisconnectCom()
        End If

    End Sub

    ''' <summary>
    ''' Stops the motor without changing the power state or the connection. ConfigureUI then
    ''' refreshes the enable and visibility state in either branch.
    ''' </summary>
    Private Sub OnAllStopClicked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnAllStop.Click
        StopMotor()

        If (_model IsNot Nothing) Then
            ConfigureUI()
        Else
            ConfigureUI()
        End If

    End Sub

    ''' <summary>
    ''' Errors from the device box, the analyzer and the COM port are shown in a blocking message
    ''' box; errors from any other source are ignored.
    ''' </summary>
    Private Sub OnModelErrorEvent(ByVal sender As Object, ByVal e As ErrorEventArgs) Handles _model.ErrorEvent
        Select Case e.Source
            Case ErrorEventArgs.SourceType.DevBox, ErrorEventArgs.SourceType.Analyzer, ErrorEventArgs.SourceType.ComPort
                MessageBox.Show(e.ErrorMsg)
            Case Else

        End Select
    End Sub

    Private Sub OnAnalyzerInputsChanged(ByVal sender As Object, ByVal e As MotorInputsEventArgs)
        UpdateSummary()
        UpdateAnalysis()
        UpdateAnalysisGraph()
    End Sub

    ''' <summary>
    ''' Rebuilds the full input flag set from all nine line boxes on every change, so the model
    ''' always receives the complete state rather than a delta.
    ''' </summary>
    Private Sub OnTStatLineChecked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles line0.IsCheckedChanged, _
        line1.IsCheckedChanged, line2.IsCheckedChanged, line3.IsCheckedChanged, line4.IsCheckedChanged, line5.IsCheckedChanged, _
        line6.IsCheckedChanged, line7.IsCheckedChanged, lineSpecial.IsCheckedChanged

        If (_model Is Nothing) Then
            Return
        End If

        ' Integrated-heat and hybrid types cannot have line1 and line3 on together, and line3
        ' wins. Unchecking line1 re-enters this handler, which publishes the inputs without line1
        ' before this call continues. For example, line1 and line3 both checked give Line3 only.
        If (_model.MPT = ProductTypes.INTEGRATED_HEAT OrElse _model.MPT = ProductTypes.HYBRID_PRO) AndAlso line3.IsChecked AndAlso line1.IsChecked Then
            line1.IsChecked = False

        End If

        Dim inputs As TStatLineFlags = TStatLineFlags.None

        If lineSpecial.IsChecked Then
            inputs = inputs Or TStatLineFlags.LineSpecial
        End If
        If line0.IsChecked Then
            inputs = inputs Or TStatLineFlags.Line0
        End If

        If line1.IsChecked Then
            inputs = inputs Or TStatLineFlags.Line1
        End If

        If line2.IsChecked Then
            inputs = inputs Or TStatLineFlags.Line2
        End If

        If line3.IsChecked Then
            inputs = inputs Or TStatLineFlags.Line3
        End If

        If line4.IsChecked Then
            inputs = inputs Or TStatLineFlags.Line4
        End If

        If line5.IsChecked Then
            inputs = inputs Or TStatLineFlags.Line5
        End If

        If line6.IsChecked Then
            inputs = inputs Or TStatLineFlags.Line6
        End If

        If line7.IsChecked Then
            inputs = inputs Or TStatLineFlags.Line7
        End If

        ' With nothing checked, the model receives TStatLineFlags.None.
        _model.TStatLineInputs = inputs
    End Sub

    ''' <summary>
    ''' Slider positions go through GetFieldSelectPosition, so positions 1 to 4 map to taps A to D,
    ''' and 0 maps to A.
    ''' </summary>
    Private Sub OnCoolTapChanged(ByVal sender As Object, ByVal e As RoutedPropertyChangedEventArgs(Of Double)) Handles slCool.ValueChanged
        If (_model IsNot Nothing) Then
            _model.CoolTap = GetFieldSelectPosition(CInt(slCool.Value))
        End If
    End Sub

    Private Sub OnHeatTapChanged(ByVal sender As Object, ByVal e As RoutedPropertyChangedEventArgs(Of Double)) Handles slHeat.ValueChanged
        If (_model IsNot Nothing) Then
            _model.HeatTap = GetFieldSelectPosition(CInt(slHeat.Value))
        End If
    End Sub

    Private Sub OnDelayTapChanged(ByVal sender As Object, ByVal e As RoutedPropertyChangedEventArgs(Of Double)) Handles slDelay.ValueChanged
        If (_model IsNot Nothing) Then
            _model.DelayTap = GetFieldSelectPosition(CInt(slDelay.Value))
        End If
    End Sub

    Private Sub OnAdjustTapChanged(ByVal sender As Object, ByVal e As RoutedPropertyChangedEventArgs(Of Double)) Handles slAdjust.ValueChanged
        If (_model IsNot Nothing) Then
            _model.AdjustTap = GetFieldSelectPosition(CInt(slAdjust.Value))
        End If
    End Sub

    ''' <summary>
    ''' A frequency slider at 0 means 50 Hz, and any other value, including fractional ones, means
    ''' 60 Hz. OnControlLoaded sets the slider from the model, which runs this handler once with the
    ''' same value.
    ''' </summary>
    Private Sub OnFreqChanged(ByVal sender As Object, ByVal e As RoutedPropertyChangedEventArgs(Of Double)) Handles slFreq.ValueChanged
        If (_model IsNot Nothing) Then
            If slFreq.Value = 0 Then
                _model.PowerFrequency = Frequency.Freq50Hz
            Else
                _model.PowerFrequency = Frequency.Freq60Hz
            End If
        End If

    End Sub

    ''' <summary>
    ''' Re-reads the program from the motor. With a product selected, it resets the program list to
    ''' "New Motor" and calls ConnectMotor, then disconnects. The _nvFlg1 byte of the current user
    ''' memory is saved before DisconnectMotor and written back after it, so its value survives the
    ''' disconnect. With no user memory loaded, the method only disconnects.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnRefreshPgm.Click
        Dim val As Byte = 0


        If (_model IsNot Nothing) Then

            If cmbMPTSelect.SelectedIndex <> -1 Then
                'Setting the following controls to be disabled as we are processing a request and don't want the user to cause in inadvertent motor switch while this is going on

                cmbMPTSelect.IsEnabled = False
                cmbPgmSelect.IsEnabled = False
                ' Selecting index 0 runs SelectProgram, which clears the current program before
                ' the connection attempt.
                cmbPgmSelect.SelectedIndex = 0

                Dim initialCursorState As Cursor = Me.Cursor
                Me.Cursor = Cursors.Wait

                ' Disconnect from the product then reconnect.

                _model.MPT = CType(cmbMPTSelect.SelectedValue, ECM_Objects.UserMemory.ProductTypes)

                If Not _model.ConnectMotor() Then
                    cmbMPTSelect.IsEnabled = True
                    cmbPgmSelect.IsEnabled = True
                End If

                Me.Cursor = initialCursorState
            End If

            If _model.CurrentUserMemory IsNot Nothing Then
                val = _model.CurrentUserMemory.ByteValueAt("_nvFlg1")

                _model.DisconnectMotor()


                _model.CurrentUserMemory.ByteValueAt("_nvFlg1") = val
            Else
                _model.DisconnectMotor()

            End If

        End If
    End Sub

    ''' <summary>
    ''' Pushes the demand into the model only while the variable-speed radio is checked. In any
    ''' other mode, demand changes are kept on the property but not sent.
    ''' </summary>
    Private Sub SetPWMDemand()
        ' Note: In order need to set the device box model's PWM state because the BindingMode is set to OneWay
        If (optVSpd.IsChecked.GetValueOrDefault()) Then
            _model.PWMState = Me.PWMDemand
        End If
    End Sub

    Private Sub OnReadStateTick(ByVal sender As Object, ByVal e As EventArgs) Handles _readStateTimer.Tick
        UpdateMotorState()
    End Sub

    Private Sub OnUpdateIndicatorsTick(ByVal sender As Object, ByVal e As EventArgs) Handles _updateIndTimer.Tick
        UpdateIndicatorStates()
    End Sub

#End Region
#End Region

    ''' <summary>
    ''' Polling step run by the 100 ms timer. It returns early when the box is neither connected nor
    ''' in manual mode, when it is unpowered, or when ReadMotorState returns Nothing. Otherwise it
    ''' copies the speed, duty-cycle and CFM values into their graph lines and clears every line's
    ''' expected state. It then recomputes those states from the model's LineExpectedIndicators for
    ''' the product family, and finally copies the expected tap indicators.
    ''' </summary>
    Private Sub UpdateMotorState()
        Dim d As Dictionary(Of VirtualDevBoxModel.MotorStateType, Double) = Nothing

        If (_model IsNot Nothing AndAlso (Not _model.MotorConnected And Not _model.ManualMode)) Then
            Exit Sub
        End If

        If (Not _model.Power) Then
            Exit Sub
        End If

        d = _model.ReadMotorState()

        If (d Is Nothing) Then
            Return
        End If

        Dim g1Outputs As Byte
        Dim s5Outputs As Byte

        ' Keys other than Speed, DutyCycle and CFM are ignored, and each value is narrowed to
        ' Single for the graph.
        For Each p As KeyValuePair(Of VirtualDevBoxModel.MotorStateType, Double) In d
            Select Case p.Key
                Case VirtualDevBoxModel.MotorStateType.Speed
                    If (_speedLine IsNot Nothing) Then
                        _speedLine.Value = CType(p.Value, Single)
                    End If
                    Exit Select

                Case VirtualDevBoxModel.MotorStateType.DutyCycle
                    If (_demandLine IsNot Nothing) Then
                        _demandLine.Value = CType(p.Value, Single)
                    End If
                    Exit Select

                Case VirtualDevBoxModel.MotorStateType.CFM
                    If (_cfmLine IsNot Nothing) Then
                        _cfmLine.Value = CType(p.Value, Single)
                    End If
                    Exit Select
            End Select
        Next


        ' Retrieve the motors current opto state.
        ClearLinesExpectedState()

        ' X13-family products compute expected lines only in thermostat mode; in variable-speed
        ' mode, the lines stay cleared. An expected state is set only for lines whose actual
        ' indicator is lit, using the IndicatorState from the last 250 ms indicator tick.
        If (_model.MPT = ProductTypes.X13 OrElse _model.MPT = ProductTypes.CLV_ENDURA OrElse _model.MPT = ProductTypes.CLV_ENDURA_PRO OrElse _model.MPT = ProductTypes.DPMPT) Then

            ' retrieve current state and update state of Line Control Objects to display yellow columns at the correct points

            If (_model.LastOpMode = DevBoxMode.TSTAT) Then

                _model.GetX13MotorOptoGroups(g1Outputs, s5Outputs)

                If (line0.IndicatorState) Then
                    line0.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.Line0
                End If

                If (line1.IndicatorState) Then
                    line1.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.Line1
                End If

                If (line2.IndicatorState) Then
                    line2.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.Line2
                End If

                If (line4.IndicatorState) Then
                    ' Line 4 contains the J-Tumbler, which should be represented
                    ' on the graph.
                    line4.ExpectedState = (_model.LineExpectedIndicators And TStatLineFlags.Line4)
                End If

                If (line4.ExpectedState) Then
                    ' The J-Tumbler lights G and Y together. G is represented by
                    ' Line 4, so now it's currure to light up Y.
                    If (line3.IndicatorState) Then
                        line3.ExpectedState = line3.ExpectedState Or TStatLineFlags.Line3
                    End If
                Else
                    If (line3.IndicatorState) Then
                        line3.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.Line3
                    End If
                End If

                If (line5.IndicatorState) Then
                    line5.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.Line5
                End If

                If (line6.IndicatorState) Then
                    line6.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.Line6
                End If

                If (line7.IndicatorState) Then
                    line7.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.Line7
                End If

                If (lineSpecial.IndicatorState) Then
                    lineSpecial.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.LineSpecial
                End If


            Else
                'just get the PWM state

            End If

        ElseIf _model.MPT = ProductTypes.INTEGRATED_HEAT OrElse _model.MPT = ProductTypes.HYBRID_PRO Then

            If (_model.LastOpMode = DevBoxMode.TSTAT) Then

                _model.Get142MotorOptoGroups(g1Outputs, s5Outputs)

                If (line0.IndicatorState) Then
                    line0.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.Line0
                End If

                If (line1.IndicatorState) Then
                    line1.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.Line1
                End If

                If (line2.IndicatorState) Then
                    line2.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.Line2
                End If

                If (line3.IndicatorState) Then
                    line3.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.Line3
                End If

                If (line4.IndicatorState) Then
                    line4.ExpectedState = _model.LineExpectedIndicators And TStatLineFlags.Line4
                End If

            Else
                ' Just the PWM state

            End If
        Else
            ' All other products evaluate every line in every mode. A line whose indicator is off
            ' keeps its current expected state, which after the clear above is False.
            _model.GetMotorOptoGroups(g1Outputs, s5Outputs)

            line0.ExpectedState = If(line0.IndicatorState, (_model.LineExpectedIndicators And TStatLineFlags.Line0) <> 0, line0.ExpectedState)
            line1.ExpectedState = If(line1.IndicatorState, (_model.LineExpectedIndicators And TStatLineFlags.Line1) <> 0, line1.ExpectedState)
            line2.ExpectedState = If(line2.IndicatorState, (_model.LineExpectedIndicators And TStatLineFlags.Line2) <> 0, line2.ExpectedState)
            line3.ExpectedState = If(line3.IndicatorState, (_model.LineExpectedIndicators And TStatLineFlags.Line3) <> 0, line3.ExpectedState)
            line4.ExpectedState = If(line4.IndicatorState, (_model.LineExpectedIndicators And TStatLineFlags.Line4) <> 0, line4.ExpectedState)
            line5.ExpectedState = If(line5.IndicatorState, (_model.LineExpectedIndicators And TStatLineFlags.Line5) <> 0, line5.ExpectedState)
            line6.ExpectedState = If(line6.IndicatorState, (_model.LineExpectedIndicators And TStatLineFlags.Line6) <> 0, line6.ExpectedState)
            line7.ExpectedState = If(line7.IndicatorState, (_model.LineExpectedIndicators And TStatLineFlags.Line7) <> 0, line7.ExpectedState)
            lineSpecial.ExpectedState = If(lineSpecial.IndicatorState, (_model.LineExpectedIndicators And TStatLineFlags.LineSpecial) <> 0, lineSpecial.ExpectedState)
        End If

        ' Update the field select tap positions
        indCool.ExpectedState = CInt(_model.CoolTapExpectedIndicator)
        ' The tap expected indicators are copied on every poll, whatever the product or mode.
        indHeat.ExpectedState = CInt(_model.HeatTapExpectedIndicator)
        indDelay.ExpectedState = CInt(_model.DelayTapExpectedIndicator)
        indAdjust.ExpectedState = CInt(_model.AdjustTapExpectedIndicator)

    End Sub

    ''' <summary>
    ''' Resets all expected flags before each recomputation, so that a line not evaluated for the
    ''' current product or mode shows no expectation.
    ''' </summary>
    Private Sub ClearLinesExpectedState()
        line0.ExpectedState = False
        line1.ExpectedState = False
        line2.ExpectedState = False
        line3.ExpectedState = False
        line4.ExpectedState = False
        line5.ExpectedState = False
        line6.ExpectedState = False
        line7.ExpectedState = False
        lineSpecial.ExpectedState = False

    End Sub

    ''' <summary>
    ''' Runs on the 250 ms timer and from StopMotor. It asks the model to read the indicators, then
    ''' shows the actual tap and line states. Expected states depend on the situation: all are
    ''' zeroed when unpowered; they mirror the actual states when the box is neither connected nor
    ''' in manual mode, so no mismatch is shown; otherwise they are left as UpdateMotorState set
    ''' them.
    ''' </summary>
    Private Sub UpdateIndicatorStates()
        If (_model Is Nothing) Then
            Return
        End If

        _model.ReadIndicatorStates()

        indCool.State = CInt(_model.CoolTapInd)
        indHeat.State = CInt(_model.HeatTapInd)
        indDelay.State = CInt(_model.DelayTapInd)
        indAdjust.State = CInt(_model.AdjustTapInd)

        ' If the motor is off, we need to zero the indicator lights, so that we
        ' can seeGUI indicator state.
        If Not _model.Power Then
            indCool.ExpectedState = 0
            indHeat.ExpectedState = 0
            indDelay.ExpectedState = 0
            indAdjust.ExpectedState = 0

            line0.ExpectedState = False
            line1.ExpectedState = False
            line2.ExpectedState = False
            line3.ExpectedState = False
            line4.ExpectedState = False
            line5.ExpectedState = False
            line6.ExpectedState = False
            line7.ExpectedState = False
            lineSpecial.ExpectedState = False
        ElseIf Not _model.MotorConnected AndAlso Not _model.ManualMode Then
            indCool.ExpectedState = CInt(_model.CoolTapInd)
            indHeat.ExpectedState = CInt(_model.HeatTapInd)
            indDelay.ExpectedState = CInt(_model.DelayTapInd)
            indAdjust.ExpectedState = CInt(_model.AdjustTapInd)

            line0.ExpectedState = _model.LineIndicators And TStatLineFlags.Line0
            line1.ExpectedState = _model.LineIndicators And TStatLineFlags.Line1
            line2.ExpectedState = _model.LineIndicators And TStatLineFlags.Line2
            line3.ExpectedState = _model.LineIndicators And TStatLineFlags.Line3
            line4.ExpectedState = _model.LineIndicators And TStatLineFlags.Line4
            line5.ExpectedState = _model.LineIndicators And TStatLineFlags.Line5
            line6.ExpectedState = _model.LineIndicators And TStatLineFlags.Line6
            line7.ExpectedState = _model.LineIndicators And TStatLineFlags.Line7
            lineSpecial.ExpectedState = _model.LineIndicators And TStatLineFlags.LineSpecial
        End If


        ' Written after the expected states, so the next poll in UpdateMotorState sees the lit
        ' lines from this tick.
        line0.IndicatorState = _model.LineIndicators And TStatLineFlags.Line0
        line1.IndicatorState = _model.LineIndicators And TStatLineFlags.Line1
        line2.IndicatorState = _model.LineIndicators And TStatLineFlags.Line2
        line3.IndicatorState = _model.LineIndicators And TStatLineFlags.Line3
        line4.IndicatorState = _model.LineIndicators And TStatLineFlags.Line4
        line5.IndicatorState = _model.LineIndicators And TStatLineFlags.Line5
        line6.IndicatorState = _model.LineIndicators And TStatLineFlags.Line6
        line7.IndicatorState = _model.LineIndicators And TStatLineFlags.Line7
        lineSpecial.IndicatorState = _model.LineIndicators And TStatLineFlags.LineSpecial
    End Sub

    ''' <summary>
    ''' Removes the efficiency, voltage, temperature and watts lines, caps the speed axis at 2000
    ''' and relabels the torque line as duty cycle. The lines still present are then cached by
    ''' position: first speed, second duty cycle, third CFM.
    ''' </summary>
    Private Sub ConfigurePerfGraph()
        graphMotorPerf.RemoveLine(graphMotorPerf.GraphLineEfficiency)
        graphMotorPerf.RemoveLine(graphMotorPerf.GraphLineVoltage)
        graphMotorPerf.RemoveLine(graphMotorPerf.GraphLineTemperature)
        graphMotorPerf.RemoveLine(graphMotorPerf.GraphLineWatts)

        graphMotorPerf.GraphLineTorque.Label = "Duty Cycle (%)"
        graphMotorPerf.GraphLineSpeed.Maximum = 2000

        ' Get our line references - we'll be using these in the update method to increase
        ' performance.
        _speedLine = graphMotorPerf.Graph.Lines(0)
        _demandLine = graphMotorPerf.Graph.Lines(1)
        _cfmLine = graphMotorPerf.Graph.Lines(2)

        ' Set the CFM line label based on regulation mode.
        If (_model.CurrentUserMemory IsNot Nothing AndAlso _model.CurrentUserMemory.RegMode = UserMemory.RegulationMode.Torque) Then
            ' The third line is named after the regulation mode of the current user memory: Torque
            ' when it regulates torque, and CFM otherwise, including when no memory is loaded.
            ' ConfigureUI repeats this so that the label follows later program changes.
            _cfmLine.Label = "Torque"
        Else
            _cfmLine.Label = "CFM"
        End If
    End Sub

#Region " Program Summary & Analysis "

    '===============================================================================
    '  Sub : OnControlLoaded()
    '
    '
    Private Sub OnControlLoaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Syncs the frequency slider to the model (0 for 50 Hz, 1 otherwise) and fills the program
        ' views. Only then does it start the indicator timer, which stays stopped until the
        ' control first loads.
        If _model IsNot Nothing Then
            If _model.PowerFrequency = Frequency.Freq50Hz Then
                slFreq.Value = 0
            Else
                slFreq.Value = 1
            End If
        End If

        UpdateSummary()
        UpdateAnalysis()
        UpdateAnalysisGraph()

        _updateIndTimer.Interval = TimeSpan.FromMilliseconds(250)
        _updateIndTimer.IsEnabled = True
        _updateIndTimer.Start()
    End Sub

    '===============================================================================
    '  Sub : UpdateSummary()
    '
    '  Description : Updates the txtSummary control with the current 
    ' model summary program.
    '===============================================================================
    Private Sub UpdateSummary()
        If (_model Is Nothing OrElse _model.CurrentAnalyzer Is Nothing) Then
            txtSummary.Text = "No Program Selected"
        Else
            txtSummary.Text = _model.CurrentAnalyzer.Summary
        End If

    End Sub


    '===============================================================================
    '  Sub : UpdateAnalysis()
    '
    '  Description : Updates the txtAnalysis control with the current 
    ' model analysis.
    '===============================================================================
    Private Sub UpdateAnalysis()
        If (_model Is Nothing OrElse _model.CurrentAnalyzer Is Nothing) Then
            txtAnalysis.Text = "No Program Selected"
        Else
            txtAnalysis.Text = _model.CurrentAnalyzer.Analysis
        End If

    End Sub


    '===============================================================================
    '  Sub : UpdateAnalysisGraph()
    '
    '  Description : Updates the Analyzer graph object that shows the Monitored
    ' Variables for the currently selected program.
    '===============================================================================
    Private Sub UpdateAnalysisGraph()
        If (_model Is Nothing OrElse _model.CurrentAnalyzer Is Nothing) Then
            graphAnalysisHost.Visibility = Visibility.Collapsed
            lblNoAnalysisGraph.Visibility = Visibility.Visible
        Else
            graphAnalysisHost.Visibility = Visibility.Visible
            lblNoAnalysisGraph.Visibility = Visibility.Collapsed
            ' The analyzer draws into graphAnalysis itself; this method only switches between
            ' showing the graph host and showing the no-graph label.
            _model.CurrentAnalyzer.ConfigureGraph(graphAnalysis)
        End If
    End Sub

    '===============================================================================
    '  Sub : SetMotorGraphVisibility()
    '
    '  Description : Function that controls if the Motor Performance Graph is visible
    ' in the expander grid area.
    '===============================================================================
    Private Sub SetMotorGraphVisibility()
        ' The graph is collapsed unless the model is connected, in manual mode or in program mode.
        ' When the graph is already visible the method returns at once, so the Y-axis maximum
        ' (15000 for HIGH_TORQUE, 3000 otherwise) is applied only when the graph becomes visible,
        ' not when the product changes while it stays shown.
        If (_model Is Nothing OrElse (Not _model.MotorConnected And Not _model.ManualMode And Not _model.ProgramMode)) Then
            graphMotorPerfHost.Visibility = Visibility.Collapsed
        Else

            If (graphMotorPerfHost.Visibility = Visibility.Visible) Then
                ' Don't need to change anything...
                Exit Sub
            End If

            graphMotorPerfHost.Visibility = Visibility.Visible

            Select Case _model.MPT
                Case ProductTypes.HIGH_TORQUE
                    graphMotorPerf.YAxisMaximum(15000)

                Case Else
                    graphMotorPerf.YAxisMaximum(3000)

            End Select
        End If
    End Sub


    '===============================================================================
    '  Function : StopGraphUpdates()
    '
    '  Description : Stops any updates that may be occuring on the motor performance
    ' graph.
    '===============================================================================
    Private Sub StopGraphUpdates()
        ' Make sure the graph isn't running.
        '
        Try
            ' Any exception raised while stopping the graph is swallowed, so callers such as the
            ' power-off and disconnect paths always continue.
            graphMotorPerf.Graph.Running = False

        Catch ex As Exception
        End Try
    End Sub


    '===============================================================================
    '   Sub : UpdateProgramsSelection()
    '
    '   Description : Rebuilds the list of available applications to run on the 
    ' current motor.
    '===============================================================================
    Private Sub UpdateProgramsSelection()
        ' Model events can arrive on another thread, so the method re-posts itself to the UI
        ' dispatcher and returns. The rebuild then runs later, asynchronously.
        If (Not Me.Dispatcher.CheckAccess()) Then
            Me.Dispatcher.BeginInvoke(New Action(AddressOf UpdateProgramsSelection))

        Else
            ' Index layout: 0 is "New Motor"; 1 is "Last Motor Connected" only when a previous
            ' motor's memory exists; the rest are one entry per model of each filtered
            ' application. With a last motor and two apps that have three models and one model,
            ' the list has six entries, and the first real program sits at index 2.
            Dim items As New ObservableCollection(Of ProgramItem)()
            items.Add(New ProgramItem("New Motor"))

            If _model.LastMotorMemory IsNot Nothing Then
                items.Add(New ProgramItem("Last Motor Connected"))

            End If

            If _model.FilteredApps IsNot Nothing AndAlso _model.FilteredApps.Count > 0 Then
                For Each appInfo As ECM_Application_Info In _model.FilteredApps


                    For Each model As ECM_Model_Info In appInfo.ModelInfos
                        items.Add(New ProgramItem(appInfo, model))

                    Next
                Next
            End If

            Me.Programs = items
            Me.cmbPgmSelect.ItemsSource = Me.Programs

            If Me.cmbPgmSelect.Items.Count > 0 Then
                Me.cmbPgmSelect.SelectedIndex = 0
                ' SelectProgram is called directly so that the model is updated even if assigning
                ' the index raises no SelectionChanged.
                SelectProgram()
            End If
        End If
    End Sub


    '===============================================================================
    '  Sub : SelectProgram()
    '
    '  
    '===============================================================================
    Private Sub SelectProgram()
        ' Maps the program combo box selection to the model. Index 1, when a last-motor memory
        ' exists, reloads that motor's memory with both modes off and Refresh disabled. Any other
        ' index of 1 or more selects that program in program mode. Index 0, and -1 when nothing is
        ' selected, clears the program for the current product. Without a last motor, index 1 is
        ' simply the first program.
        If (_model Is Nothing) Then
            Return
        End If

        ' pick up from a prior program or last motor connected?
        If _model.LastMotorMemory IsNot Nothing AndAlso cmbPgmSelect.SelectedIndex = 1 Then

            _model.ManualMode = False
            _model.ProgramMode = False

            btnRefreshPgm.IsEnabled = False
            _model.SelectLastMotorConnected()


        Else

            ' pick a new one

            If (cmbPgmSelect.SelectedIndex >= 1) Then
                _model.ManualMode = False
                _model.ProgramMode = True

                Dim progItem As ProgramItem = CType(cmbPgmSelect.SelectedValue, ProgramItem)

                btnRefreshPgm.IsEnabled = True

                _model.SelectProgram(progItem.AppInfo, progItem.ModelInfo)
            Else
                _model.ManualMode = False
                _model.ProgramMode = False

                btnRefreshPgm.IsEnabled = True

                _model.ClearProgram(_model.MPT)
            End If
        End If

    End Sub


#End Region

    ''' <summary>
    ''' Maps slider positions to taps: 1 to A, 2 to B, 3 to C, 4 to D, and anything else to A.
    ''' Callers pass CInt of the slider value, which rounds half to even, so 2.5 becomes 2 and maps
    ''' to B.
    ''' </summary>
    Private Function GetFieldSelectPosition(sliderPos As Integer) As FieldSelectPosition
        Dim retVal As FieldSelectPosition

        Select Case sliderPos
            Case 1
                retVal = FieldSelectPosition.A
            Case 2
                retVal = FieldSelectPosition.B
            Case 3
                retVal = FieldSelectPosition.C
            Case 4
                retVal = FieldSelectPosition.D
            Case Else
                retVal = FieldSelectPosition.A
        End Select

        Return retVal
    End Function

    ''' <summary>
    ''' Does nothing until the control is initialized. Each line not labelled R is unchecked, and
    ''' each uncheck republishes the inputs through OnTStatLineChecked; lines labelled R keep their
    ''' state.
    ''' </summary>
    Private Sub StopMotor()
        'adding a solution/ resolution for "bug" # 282 - VirtualDevBox do not update tool after clicking ALL STOP button
        If (Me.IsInitialized) Then

            ' Make sure the R line is disabled if its not enabled by the current program.
            If Not (line0.lblGenericName.Content = "R") Then
                line0.IsChecked = False
            End If

            If Not (line1.lblGenericName.Content = "R") Then
                line1.IsChecked = False
            End If

            If Not (line2.lblGenericName.Content = "R") Then
                line2.IsChecked = False
            End If

            If Not (line3.lblGenericName.Content = "R") Then
                line3.IsChecked = False
            End If

            If Not (line4.lblGenericName.Content = "R") Then
                line4.IsChecked = False
            End If

            If Not (line5.lblGenericName.Content = "R") Then
                line5.IsChecked = False
            End If

            If Not (line6.lblGenericName.Content = "R") Then
                line6.IsChecked = False
            End If

            If Not (line7.lblGenericName.Content = "R") Then
                line7.IsChecked = False
            End If

            If Not (lineSpecial.lblGenericName.Content = "R") Then
                lineSpecial.IsChecked = False
            End If

            rngPWM.Value = 0

            ' The indicators are refreshed immediately, so the cleared state shows at once rather
            ' than on the next 250 ms tick.
            UpdateIndicatorStates()


        End If

    End Sub

    ''' <summary>
    ''' Sets the list of valid motor types that can be tested.
    ''' </summary>
    ''' <param name="dicValidMotors">A Dictionary that links UserMemory.ProductTypes with a Boolean flag that indicates if the motor can be used.</param>
    ''' <param name="dicProductFriendlyNames">A Dictionary that links UserMemory.ProductTypes with its product friendly name.</param>
    ''' <remarks></remarks>
    Public Sub SetValidMotorTypes(ByRef dicValidMotors As Dictionary(Of UserMemory.ProductTypes, Boolean), ByRef dicProductFriendlyNames As Dictionary(Of UserMemory.ProductTypes, String))

        ' Lists only the product types whose flag is True, named from dicProductFriendlyNames; a
        ' valid type with no entry there throws a KeyNotFoundException. The list is sorted by
        ' friendly name. The first entry is selected when nothing was selected, which runs
        ' OnMPTSelectionChanged.
        _motorTypes.Clear()

        Dim selectedMotorsList As New List(Of ProductType)

        For Each pt In dicValidMotors.Keys
            If (dicValidMotors(pt)) Then
                'adding product to be used in the combobox.
                selectedMotorsList.Add(New ProductType(pt, dicProductFriendlyNames(pt)))
            End If
        Next


        ' Set the available product types that can be used with this device box.
        Me._motorTypes = New ObservableCollection(Of ProductType)(selectedMotorsList.OrderBy(Function(m) m.Name))
        Me.cmbMPTSelect.ItemsSource = Me.MotorTypes


        ' Make sure there is something selected.
        If (Me.cmbMPTSelect.Items.Count > 0 AndAlso Me.cmbMPTSelect.SelectedIndex = -1) Then
            Me.cmbMPTSelect.SelectedIndex = 0
        End If
    End Sub

    Private Sub MaintainInputLinesPanelEnableState(tentativelyOn As Boolean)
        'This prevents a user from actually clicking on the input lines and sending a T command
        'with input lines set that can result in a certain cosumption rates, etc. I speak of course
        'of the Endura on (- set, PWM .5)

        If (tentativelyOn AndAlso _model IsNot Nothing AndAlso
            (_model.MPT = ProductTypes.CLV_ENDURA Or _model.MPT = ProductTypes.CLV_ENDURA_PRO Or _model.MPT = ProductTypes.DPMPT Or
             (_model.MPT = ProductTypes.INTEGRATED_HEAT Or _model.MPT = ProductTypes.HYBRID_PRO)) AndAlso
            _model.LastOpMode = DevBoxMode.VSPD) Then

            pnlInputLines.IsEnabled = False
            _model.BeginBatch()

            line0.IsChecked = False
            line1.IsChecked = False
            line2.IsChecked = False
            line3.IsChecked = False
            line4.IsChecked = False

            _model.EndBatch()
        Else
            pnlInputLines.IsEnabled = tentativelyOn
        End If
    End Sub
    ''' <summary>
    ''' Recomputes which controls are visible and enabled from the product type, the selected
    ''' program and the power and connection state, then picks the operating mode. It does nothing
    ''' without a current analyzer. Setting a mode radio here raises its Checked handler, which
    ''' sends that mode's commands when the model is powered, so calling this method can change the
    ''' motor's state.
    ''' </summary>
    Public Sub ConfigureUI()
        'This method configures what is visible and enabled in the app.
        'This is all based on product info and program info.
        '
        If (_model Is Nothing OrElse _model.CurrentAnalyzer Is Nothing) Then
            Return
        End If

        'Allowing the selection combobox to be disabled when actively connected to a motor (dev notice: happens when a user connects the comm port; however, the motor is disabled)
        cmbMPTSelect.IsEnabled = Not _model.MotorConnected

        SetMotorGraphVisibility()

        'The following should have been disabled/enabled earlier
        pnlVSpd.IsEnabled = optPowerOn.IsChecked.Value
        pnlMode.IsEnabled = optPowerOn.IsChecked.Value
        pnlFieldSelectTaps.IsEnabled = optPowerOn.IsChecked.Value
        MaintainInputLinesPanelEnableState(optPowerOn.IsChecked.Value)
        btnAllStop.IsEnabled = optPowerOn.IsChecked.Value

        Dim currentAnalyzer As Analyzer = _model.CurrentAnalyzer

        'Setting the header label for the input lines based on the product. Thermostat or G/Y1/0
        lblInputLinesHeader.Content = currentAnalyzer.TStatGroupLabel

        ' Index 0 is "New Motor". Any higher index, including "Last Motor Connected", shows only
        ' what the analyzer says the program configures.
        If cmbPgmSelect.SelectedIndex > 0 Then
            'configuration for an application selected
            optVSpd.Visibility = BoolToVisibility(currentAnalyzer.IsVSpdConfigured)
            pnlVSpd.Visibility = BoolToVisibility(currentAnalyzer.IsVSpdConfigured)
            optTstat.Visibility = BoolToVisibility(currentAnalyzer.IsTStatConfigured)

            Select Case _model.MPT
                Case ProductTypes.FURNACE, ProductTypes.HTPRO
                    pnlFieldSelectTaps.Visibility = BoolToVisibility(currentAnalyzer.IsTStatConfigured)
                    ' Furnace types keep the input lines visible whenever thermostat mode is
                    ' configured, or variable speed is configured with enable.
                    pnlInputLines.Visibility = BoolToVisibility(currentAnalyzer.IsVSpdConfiguredWithEnable OrElse currentAnalyzer.IsTStatConfigured)
                Case Else
                    pnlFieldSelectTaps.Visibility = Visibility.Collapsed

                    pnlInputLines.Visibility = BoolToVisibility(currentAnalyzer.IsTStatConfigured)
            End Select

        Else
            'configuration for no application selected
            optVSpd.Visibility = Visibility.Visible
            ' With no program, every option is offered and the radio is restored from LastOpMode.
            ' When LastOpMode is None, neither radio is checked here.
            pnlVSpd.Visibility = Visibility.Visible
            optTstat.Visibility = Visibility.Visible

            Select Case _model.MPT
                Case ProductTypes.FURNACE, ProductTypes.HTPRO
                    pnlFieldSelectTaps.Visibility = Visibility.Visible

                Case Else
                    pnlFieldSelectTaps.Visibility = Visibility.Collapsed
            End Select

            'if choosing vspd
            If Not _model Is Nothing Then
                If _model.LastOpMode = DevBoxMode.TSTAT Then
                    optTstat.IsChecked = True

                ElseIf _model.LastOpMode = DevBoxMode.VSPD Then
                    optVSpd.IsChecked = True

                End If
            Else
                optVSpd.IsChecked = True
            End If
        End If

        ' The per-product overrides come after the program-based visibility, so they always win.
        ' X13 and the Endura family hide variable speed unless the application allows it, and the
        ' two variable-speed-only products hide thermostat mode.
        Select Case Me._model.MPT
            Case ProductTypes.X13
                If Not Me.App.AllowProgramVSpd_X13 Then
                    optVSpd.Visibility = Visibility.Collapsed
                End If

            Case ProductTypes.CLV_ENDURA
                'The Endura doesn't work in variable speed mode, v1 is supposed to be connected to 
                'variable speed (pin 5 on the D-sub) and be '0V', however, it goes down as the 
                'speed is increased.
                If Not Me.App.AllowProgramVSpd_Endura Then
                    optVSpd.Visibility = Visibility.Collapsed
                End If

            Case ProductTypes.CLV_ENDURA_PRO
                If Not Me.App.AllowProgramVSpd_Endura_Pro Then
                    optVSpd.Visibility = Visibility.Collapsed
                End If

            Case ProductTypes.DPMPT
                If Not Me.App.AllowProgramVSpd_MPT_28 Then
                    optVSpd.Visibility = Visibility.Collapsed
                End If

            Case ProductTypes.VARIABLE_SPEED
                optTstat.Visibility = Visibility.Collapsed

            Case ProductTypes.VENTVAR_VANE_UNIT
                optTstat.Visibility = Visibility.Collapsed

            Case ProductTypes.X13R

            Case ProductTypes.HTPRO

            Case ProductTypes.INTEGRATED_IAQ_PAR

        End Select

        ' Thermostat mode is chosen when it is visible and either checked or the only option;
        ' otherwise variable speed is chosen by the same rule; otherwise None. For example, both
        ' visible and neither checked gives None, while hiding variable speed forces thermostat
        ' mode on.
        If optTstat.Visibility = Visibility.Visible AndAlso (optTstat.IsChecked OrElse optVSpd.Visibility = Visibility.Collapsed) Then
            currentAnalyzer.SelectedMode = DevBoxMode.TSTAT
            optTstat.IsChecked = True

        ElseIf optVSpd.Visibility = Visibility.Visible AndAlso (optVSpd.IsChecked OrElse optTstat.Visibility = Visibility.Collapsed) Then
            currentAnalyzer.SelectedMode = DevBoxMode.VSPD
            optVSpd.IsChecked = True

            'if both T stat and VSpd is not selected
        Else
            currentAnalyzer.SelectedMode = DevBoxMode.None
        End If

        Select Case _model.MPT
            Case ProductTypes.HTPRO, ProductTypes.FURNACE
                lblTstat.Content = "Thermostat-Controlled"

            Case Else
                lblTstat.Content = "Discrete Speeds"

        End Select

        ' In manual mode, the connect radios and both combo boxes are locked while powered and
        ' unlocked when unpowered. Outside manual mode, they are left as set earlier.
        If (_model.ManualMode) Then
            If (_model.Power) Then
                'Disabling connect and disconnect button as well as drop boxes when the motor is ON and selected in maual mode. This doesn't apply to program selection 
                optConnect.IsEnabled = False
                optDisconnect.IsEnabled = False
                cmbMPTSelect.IsEnabled = False
                cmbPgmSelect.IsEnabled = False

            Else
                'enabling connect and disconnect button as well as drop boxes when the motor is OFF and selected in maual mode
                optConnect.IsEnabled = True
                optDisconnect.IsEnabled = True
                cmbMPTSelect.IsEnabled = True
                cmbPgmSelect.IsEnabled = True

            End If

        End If

        ' Disabling refresh button if motor is ON
        If (_model.Power) Then
            ' Refresh is off while powered. When unpowered, it is re-enabled except at index 1,
            ' where SelectProgram's choice stands.
            btnRefreshPgm.IsEnabled = False
        ElseIf cmbPgmSelect.SelectedIndex <> 1 Then '(I'm not sure what this is, but it also had the Refresh button turned off previously)
            btnRefreshPgm.IsEnabled = True

        End If

        If (_cfmLine IsNot Nothing) Then
            If (_model.CurrentUserMemory IsNot Nothing AndAlso _model.CurrentUserMemory.RegMode = UserMemory.RegulationMode.Torque) Then
                _cfmLine.Label = "Torque"
            Else
                _cfmLine.Label = "CFM"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lighter variant of ConfigureUI for manual use. The panels follow the model's Power flag,
    ''' variable speed is always checked and shown, and thermostat mode is also checked and shown
    ''' for product types outside the listed set.
    ''' </summary>
    Public Sub ConfigureManualUI()
        If (_model Is Nothing OrElse _model.CurrentAnalyzer Is Nothing) Then
            Return
        End If

        ' Configuring manual settings

        SetMotorGraphVisibility()

        pnlVSpd.IsEnabled = _model.Power
        pnlMode.IsEnabled = _model.Power
        pnlFieldSelectTaps.IsEnabled = _model.Power
        MaintainInputLinesPanelEnableState(_model.Power)
        ' This assignment replaces the panel state computed by the call above; only that call's
        ' line unchecks remain in effect.
        pnlInputLines.IsEnabled = _model.Power
        btnAllStop.IsEnabled = _model.Power

        If (_model.ManualMode) Then
            ' Disabling controls if the motor is off; otherwise, mid manual use it causes big problems.
            cmbMPTSelect.IsEnabled = Not _model.Power
            cmbPgmSelect.IsEnabled = Not _model.Power

        Else
            cmbMPTSelect.IsEnabled = True
            cmbPgmSelect.IsEnabled = True

        End If

        Dim currentAnalyzer As Analyzer = _model.CurrentAnalyzer

        'Setting the header label for the input lines based on the product. Thermostat or G/Y1/0
        lblInputLinesHeader.Content = currentAnalyzer.TStatGroupLabel

        optVSpd.IsChecked = True

        If optTstat.IsChecked Then
            currentAnalyzer.SelectedMode = DevBoxMode.TSTAT

        ElseIf optVSpd.IsChecked Then
            currentAnalyzer.SelectedMode = DevBoxMode.VSPD

        Else
            currentAnalyzer.SelectedMode = DevBoxMode.None

        End If

        'configuration for no application selected
        optVSpd.Visibility = BoolToVisibility(True)
        pnlVSpd.Visibility = BoolToVisibility(True)

        ' For product types not in this list, thermostat is checked after the mode has been
        ' chosen. Its Checked handler then sets the analyzer's mode to TSTAT, updates LastOpMode
        ' and runs HandleOptTStat.
        If Not {ProductTypes.ECWPM, ProductTypes.GAMUT, ProductTypes.INTEGRATED_HEAT, ProductTypes.X13, ProductTypes.MCM, ProductTypes.VENTVAR_VANE_UNIT, ProductTypes.MODMCM, ProductTypes.CLV_ENDURA, ProductTypes.CLV_ENDURA_PRO, ProductTypes.DPMPT}.Contains(_model.MPT) Then
            optTstat.IsChecked = True
            optTstat.Visibility = BoolToVisibility(True)
        End If

        Select Case (_model.MPT)
            Case ProductTypes.HTPRO, ProductTypes.FURNACE
                lblTstat.Content = "Thermostat-Controlled"

            Case Else
                lblTstat.Content = "Discrete Speeds"

        End Select

    End Sub

    ''' <summary>
    ''' True when the box is connected or in manual mode. Both properties are always read, because
    ''' Or does not short-circuit.
    ''' </summary>
    Public ReadOnly Property IsMotorConnected As Boolean
        Get
            Return _model.MotorConnected Or _model.ManualMode
        End Get
    End Property

    ''' <summary>
    ''' Shutdown: powers off the interface output and disconnects before stopping the graph and both
    ''' timers.
    ''' </summary>
    Public Sub StopThreads()
        _model.PowerOffTIB()
        _model.DisconnectMotor()

        If ((graphMotorPerf IsNot Nothing) AndAlso (graphMotorPerf.Graph IsNot Nothing)) Then
            graphMotorPerf.Graph.Running = False
        End If

        If (_readStateTimer IsNot Nothing) Then
            _readStateTimer.Stop()
        End If

        If (_updateIndTimer IsNot Nothing) Then
            _updateIndTimer.Stop()
        End If

    End Sub

#Region "TStat Line Management"
    ''' <summary>
    ''' Shows the line control when the current analyzer defines this line, giving it the analyzer's
    ''' label and, when requested, the generic interface name for its group-1 flag; otherwise the
    ''' control is collapsed. The control for the line mapped to R is remembered in _rLineCtrl for
    ''' OnPowerOnChecked. Returns whether the line is defined.
    ''' </summary>
    Private Function ConfigureLineControl(ByVal lineCtrl As LineControl,
                                      ByVal line As TStatLineFlags) As Boolean
        Dim lineInfo As TStatLineInfo = Nothing
        Dim retVal As Boolean = False

        If (_model.CurrentAnalyzer.TStatLines.TryGetValue(line, lineInfo)) Then
            lineCtrl.Visibility = Visibility.Visible
            If lineInfo.ShowGenericName Then
                'needed to call as an object because content classes wouldn't turn to string automatically
                lineCtrl.GenericName = GetDevBoxLineName(lineInfo.OptoGroup1Flag)
            Else
                lineCtrl.GenericName = String.Empty
            End If
            lineCtrl.SpecificName = lineInfo.Label

            If lineInfo.OptoGroup1Flag = OptoGroup1Flags.R Then
                _rLineCtrl = lineCtrl
            End If

            retVal = True
        Else
            lineCtrl.Visibility = Visibility.Collapsed
        End If

        Return retVal
    End Function

    ' Stores a reference to the LineControl that will be used for the 'R' line.
    Private _rLineCtrl As LineControl = Nothing

    Private Sub ConfigureTStatLines()
        'Configures the T Stat line inputs based on the active program

        _rLineCtrl = Nothing

        ' The R reference is cleared first, so a line control from the previous program is not
        ' reused when the new program has no R line.
        If (_model Is Nothing OrElse _model.CurrentAnalyzer Is Nothing) Then
            Return
        End If

        Dim result As Boolean = ConfigureLineControl(line0, TStatLineFlags.Line0) Or
                    ConfigureLineControl(line1, TStatLineFlags.Line1) Or
                    ConfigureLineControl(line2, TStatLineFlags.Line2) Or
                    ConfigureLineControl(line3, TStatLineFlags.Line3) Or
                    ConfigureLineControl(line4, TStatLineFlags.Line4) Or
                    ConfigureLineControl(line5, TStatLineFlags.Line5) Or
                    ConfigureLineControl(line6, TStatLineFlags.Line6) Or
                    ConfigureLineControl(line7, TStatLineFlags.Line7)

        If (result) Then
            ' At least one input line is defined... showing the panel
            ' that contains them all.
            If (_model.MPT = ProductTypes.FURNACE OrElse _model.MPT = ProductTypes.HTPRO) Then
                'the furnace always shows G/Y/O because the 'special' threats everyone as thermostat backward compatible
                pnlInputLines.Visibility = Visibility.Visible

            ElseIf (_model.CurrentAnalyzer.IsTStatConfigured OrElse cmbPgmSelect.SelectedIndex = 0) Then
                ' For other products, the panel is shown when the program configures thermostat
                ' mode or when "New Motor" is selected.
                pnlInputLines.Visibility = Visibility.Visible

            Else
                pnlInputLines.Visibility = Visibility.Collapsed
            End If
        Else
            pnlInputLines.Visibility = Visibility.Collapsed
        End If

        ' The special line is configured separately and does not affect the panel's visibility.
        ConfigureLineControl(lineSpecial, TStatLineFlags.LineSpecial)
    End Sub
#End Region

#Region "Field Select Taps"
    ''' <summary>
    ''' Hides the whole tap panel when the analyzer uses no taps. Otherwise each tap's sub-panel is
    ''' shown only if its flag is set; for example, Cool Or Delay shows those two and hides Heat and
    ''' Adjust.
    ''' </summary>
    Private Sub ConfigureFieldSelects()
        If (_model Is Nothing OrElse _model.CurrentAnalyzer Is Nothing) Then
            Return
        End If

        If (_model.CurrentAnalyzer.FieldSelectUsed = FieldSelectTapFlags.None) Then
            pnlFieldSelectTaps.Visibility = Visibility.Collapsed
        Else
            pnlFieldSelectTaps.Visibility = Visibility.Visible

            Dim isVisible As Boolean = ((_model.CurrentAnalyzer.FieldSelectUsed And FieldSelectTapFlags.Cool) = FieldSelectTapFlags.Cool)
            pnlCool.Visibility = BoolToVisibility(isVisible)

            isVisible = ((_model.CurrentAnalyzer.FieldSelectUsed And FieldSelectTapFlags.Heat) = FieldSelectTapFlags.Heat)
            pnlHeat.Visibility = BoolToVisibility(isVisible)

            isVisible = ((_model.CurrentAnalyzer.FieldSelectUsed And FieldSelectTapFlags.Delay) = FieldSelectTapFlags.Delay)
            pnlDelay.Visibility = BoolToVisibility(isVisible)

            isVisible = ((_model.CurrentAnalyzer.FieldSelectUsed And FieldSelectTapFlags.Adjust) = FieldSelectTapFlags.Adjust)
            pnlAdjust.Visibility = BoolToVisibility(isVisible)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Collapsed, not Hidden, so a False value frees the layout space.
    ''' </summary>
    Private Function BoolToVisibility(boolVal As Boolean) As Visibility
        Return If(boolVal, Visibility.Visible, Visibility.Collapsed)

    End Function

    ''' <summary>
    ''' Unlike BoolToVisibility, an unused line maps to Hidden, which keeps its space in the layout.
    ''' </summary>
    Private Function GetTStatLineVisibility(lineState As TStatLineFlags) As Visibility
        If lineState = TStatLineFlags.None Then
            Return Visibility.Hidden
        Else
            Return Visibility.Visible
        End If
    End Function

    ''' <summary>
    ''' Returns the analyzer's definition for the line, or Nothing when there is no model, no
    ''' analyzer or no such line.
    ''' </summary>
    Private Function GetTStatLineInfo(ByVal line As TStatLineFlags) As TStatLineInfo
        Dim retVal As TStatLineInfo = Nothing

        If (_model IsNot Nothing AndAlso
            _model.CurrentAnalyzer IsNot Nothing AndAlso
            _model.CurrentAnalyzer.TStatLines.ContainsKey(line)) Then

            retVal = _model.CurrentAnalyzer.TStatLines(line)
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Same lookup as GetTStatLineInfo, but returns only the label, with an empty string as the
    ''' fallback.
    ''' </summary>
    Private Function GetTStatLineName(line As TStatLineFlags) As String
        If (_model IsNot Nothing AndAlso _
           _model.CurrentAnalyzer IsNot Nothing AndAlso _
           _model.CurrentAnalyzer.TStatLines.ContainsKey(line)) Then

            Return _model.CurrentAnalyzer.TStatLines(line).Label
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Maps an interface group-1 flag to the generic name shown on a line control; StopMotor
    ''' compares against the "R" returned here. No return type is declared, so the string comes back
    ''' as Object, and any flag not listed gives an empty string.
    ''' </summary>
    Private Function GetDevBoxLineName(devBoxLine As OptoGroup1Flags)
        Select Case devBoxLine
            Case OptoGroup1Flags.BK
                Return "BK"
            Case OptoGroup1Flags.EM
                Return "EM/W2"
            Case OptoGroup1Flags.G
                Return "G"
            Case OptoGroup1Flags.O
                Return "O"
            Case OptoGroup1Flags.R
                Return "R"
            Case OptoGroup1Flags.W
                Return "W/W1"
            Case OptoGroup1Flags.Y1
                Return "Y1"
            Case OptoGroup1Flags.Y2
                Return "Y/Y2"
            Case Else
                Return String.Empty
        End Select
    End Function
End Class
