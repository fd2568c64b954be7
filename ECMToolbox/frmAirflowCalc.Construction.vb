' Part of the frmAirflowCalc form: it declares the license flags and the motor-control state
' shared by the form's other methods, and builds the form in its constructor. The constructor
' first creates the airflow and torque unit converters. It then creates the airflow graph, docks
' it in pnlGraph and registers the motor point on it. After that it picks a rotation default,
' wires up the help viewer and calls InitGrid last. Dispose releases the designer's components
' container before handing off to the base form.
Imports System.Math

Imports EcmMath.ZALVOLOR.Math
Imports ZALVOLOR.Airflow
Imports EcmMath.ZALVOLOR.Math.AirflowCharacterization
Imports ECM_Toolbox.MDI_Parent
Imports FentaFen.Airflow.Model.Definitions


#Region "frmAirflowCalc class"
Partial Public Class frmAirflowCalc
    Inherits System.Windows.Forms.Form

#Region "License Flags"
    'Eon_C license
    Private allow3P0 As Boolean = False
    Private allow59 As Boolean = False
    Private allowCR59ICE As Boolean = False

    Private allow5P0 As Boolean = False
    Private allow5P0_Cfm2 As Boolean = False

    'Eon+ license (4.xfr, 5.xfr, 6.01, and DECStar which branches into 1.0, 1.2, 2.0, and 2.2)
    Private allowDECStar_Cfm2 As Boolean = False
    Private allowDECStar As Boolean = False
    Private allowFENVOVEL As Boolean = False
    Private allow42fr As Boolean = False
    Private allowDECStarEVRALIX As Boolean = False

    'Eon_OEM1 license 
    Private allowSyMax As Boolean = False

    ''' <summary>
    ''' Like every flag in this region, these start False, and the constructor here leaves them that
    ''' way.
    ''' </summary>
    Private allowEonPlus As Boolean = False
    Private allowEonC As Boolean = False

    'MPT 2.9 license
    Private allowMPT_29 As Boolean = False
#End Region

#Region "Class level variable declarations"
    Private afh As New EcmMath.ZALVOLOR.Math.AirflowHelper

    ''' <summary>
    ''' This is the same instance the constructor wraps in MotorPointKey and adds to the graph as a
    ''' diamond marker. Because it is declared WithEvents, the form can handle events it raises.
    ''' </summary>
    Private WithEvents MotorPoint As New ECM_Objects.ZALVOLOR.Airflow.Point

    Private GridUpdating As Boolean = False

    'For motor control
    Private MotorState As MotorStates = MotorStates.stopped
    Private CommState As CommStates = CommStates.ReadyToSend
    Private StoppedButtonColor As Color = System.Drawing.Color.LightGreen
    Private RunningButtonColor As Color = System.Drawing.Color.OrangeRed
    Private ValidCalcdConstantsButtonColor As Color = System.Drawing.Color.LightGreen
    Private InvalidCalcdConstantsButtonColor As Color = System.Drawing.Color.OrangeRed
    Private FlashMotorPoint As Boolean = False
    Private blnRunManual As Boolean = True 'if user selected Run Manual on startup then true
    Private blnFreezeMode As Boolean = False
    Private blnFreezeModeConstantSpeed As Boolean = True
    ''' <summary>
    ''' VB declares arrays by upper bound, so SpdArray(4) and TqArray(4) each hold five elements,
    ''' indices 0 through 4.
    ''' </summary>
    Private SpdArray(4) As Integer
    Private TqArray(4) As Integer
    Private dlgPerfMon As New dlgFreezeModeDeviationPlot
    'RequestMotorDataTimer and UpdateMotorDisplay share common flag and control variable
    Private m_readMotorTimerFlag As New readMotorTimerFlag
    Private m_StoppingMotor As Boolean = False

    Private ignoreSelectionChanges As Boolean = False

#End Region
#Region "Form Initialization"

    Public Sub New()
        MyBase.New() ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Air flow starts in CFM and torque in OZF_IN. The graph's TorqueUnits below is set to
        ' OZF_IN to match the torque converter.
        _afUnitConverter = New ECM_Objects.UnitConverter(ECM_Objects.UnitConverter.MeasurementType.Air_Flow, ECM_Objects.UnitConverter.UnitOfMeasure.CFM)
        _tqUnitConverter = New ECM_Objects.UnitConverter(ECM_Objects.UnitConverter.MeasurementType.Torque, ECM_Objects.UnitConverter.UnitOfMeasure.OZF_IN)

        afgraph = New ZALVOLOR.Graphing.AirflowGraph
        Me.pnlGraph.Controls.Add(afgraph)

        With afgraph
            .Dock = System.Windows.Forms.DockStyle.Fill
            .BringToFront()

            .GlobalBackColors = System.Drawing.Color.White
            .GlobalForeColors = System.Drawing.Color.DarkBlue
            .GlobalMargins = 20
            .GridStyle = ZALVOLOR.Graphing.Grid.StyleOptions.LinesWithAxis
            .GridColor = Color.DarkBlue
            .ShowToolbar = True

            .TorqueUnits = ECM_Objects.UnitConverter.UnitOfMeasure.OZF_IN
            .GraphType = ZALVOLOR.Graphing.AirflowGraph.GraphTypeOptions.ImbeddedSpeed

            ' MotorPointKey must be assigned before AddPoint, because AddPoint receives it as the
            ' key. The key is built with -1 and True alongside the motor point.
            Me.MotorPointKey = New frmAirflowCalc.PointKey(Me.MotorPoint, -1, True)
            .AddPoint(Me.MotorPointKey, Me.MotorPoint, ZALVOLOR.Graphing.Point.StyleOptions.Diamond, False, False, False, "")
        End With

        ' Index 1 selects the second rotation entry. The combo box must already hold at least two
        ' items from InitializeComponent, or setting this index throws.
        Me.cboRotation.SelectedIndex = 1

        Dim hv As ECMHelp.ZALVOLOR.Airflow.HelpViewer = Me.HelpViewer1
        hv.SetHelpID(Me.afgraph, "GraphControl")
        ' Editing of the standard help is turned on only when the license is marked for internal
        ' use.
        hv.EditStandardHelp = Globals.App.License.InternalUse
        hv.StandardHelpPath = Globals.Settings.AIRFLOW_STANDARD_HELP_DATA_FILE_PATH
        hv.CustomHelpPath = Globals.Settings.AIRFLOW_CUSTOM_HELP_DATA_FILE_PATH

        ' The grid is initialized only after the graph and the help viewer are fully configured.
        InitGrid()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is disposed only on an explicit Dispose call, where disposing
        ' is True. On the finalizer path only the base class cleanup runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    Private WithEvents grdECMData As C1.Win.C1FlexGrid.C1FlexGrid
#End Region


End Class
#End Region
