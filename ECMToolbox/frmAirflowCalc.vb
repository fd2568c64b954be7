' Declares the constants, fields and controls that the airflow calculation form keeps across its
' handlers. The form holds a session object, a graph, a motor controller and a System.Timers.Timer
' as fields. The graph and the timer are declared WithEvents, so handler methods can bind to their
' events through Handles clauses. The timer raises Elapsed on a thread-pool thread unless its
' SynchronizingObject is set, so a handler that touches controls must marshal back to the UI
' thread. The constants fix the read timing values, the allowed and default cutback speeds, the
' session report file name and the grid columns that a captured step reads and writes.
#Region " Imports "

Imports EcmMath.ZALVOLOR.Math
Imports ECM_ComPort_IO_Lib
Imports C1.Win.C1FlexGrid

Imports Controls_UIObjects
Imports System.ComponentModel
Imports System
Imports System.Math
Imports System.Enum
Imports System.Array
Imports System.Threading
Imports ECM_Objects
Imports ZALVOLOR.Graphing
Imports ECMHelp.ZALVOLOR.Airflow
Imports ECM_Objects.ZALVOLOR.Airflow.EditPointReason

Imports ECM_Objects.ZALVOLOR.Airflow
Imports C1.Win.C1FlexGrid.AxSpellChecker

Imports ZALVOLOR
Imports Controls_UIObjects.ZALVOLOR.Controls
Imports System.Timers

Imports Controls_UIObjects.GridColumn
Imports ECM_Objects.ZALVOLOR.Airflow.Session.PerformanceReports
Imports ECM_Objects.ZALVOLOR.Airflow.Session.ImportLog
Imports EcmMath.ZALVOLOR.Math.AirflowHelper
Imports ECM_Objects.ZALVOLOR.Airflow.Point

#End Region

Partial Public Class frmAirflowCalc : Inherits System.Windows.Forms.Form

#Region " Constants "
#Region " Private Constants "

    Private Const c_read_timeout As Integer = 200
    Private Const ReadDelay As Integer = 1000
    Private Const CutbackSpeedMin As Integer = 0
    Private Const CutbackSpeedMax As Integer = 2967
    ''' <summary>
    ''' Only a file name with no folder, so the place the session report lands depends on the path
    ''' it is combined with, or on the current directory if it is used alone.
    ''' </summary>
    Private Const sessionFilename As String = "rptSession.xml"

    ' Columns of grdECMData that a captured step reads its target from and writes its action to.
    Private Enum ColumnSessionGridCheck
        ''' <summary>
        ''' These are explicit column indexes, so moving or inserting grid columns before index 14
        ''' would make a step read its targets from the wrong column or write its action to the
        ''' wrong column.
        ''' </summary>
        TargetMotorTorquePercent = 4
        TargetAirflowCCFM = 5
        ActionsPerformed = 14
    End Enum
    ''' <summary>
    ''' The value 1300 lies between CutbackSpeedMin (0) and CutbackSpeedMax (2967), so the default
    ''' stays inside the allowed cutback range.
    ''' </summary>
    Private Const CutbackSpeedDefault As Integer = 1300

#End Region
#End Region

#Region " Member Variables "
#Region " Private and Protected Member Variables "

    Private _afUnitConverter As ECM_Objects.UnitConverter
    Private _tqUnitConverter As ECM_Objects.UnitConverter

    Private mSession As ECM_Objects.ZALVOLOR.Airflow.Session
    Private SessionInfoValidationError As String

    ''' <summary>
    ''' Because of WithEvents, handlers declared with Handles follow this field, so assigning a new
    ''' graph moves those handlers to it and detaches them from the old one.
    ''' </summary>
    Private WithEvents afgraph As ZALVOLOR.Graphing.AirflowGraph

    Private MotorPointKey As PointKey

    '   Grid updating

    Private WithEvents ReadMotorTimer As System.Timers.Timer

    Private ControlRevision As Integer
    Private ControlType As Integer
    Private SerialNumber As String
    Private MotorVersion As Integer

    ''' <summary>
    ''' A Date field defaults to Date.MinValue, so any elapsed time measured from this before it is
    ''' assigned comes out as a very large span.
    ''' </summary>
    Private StartMotorTime As Date

    Private MotorController As ECM_ComPort_IO_Lib.MotorControl

    ''' <summary>
    ''' Long gives a 64-bit count, so the sample counter does not overflow even in long-running
    ''' sessions.
    ''' </summary>
    Private SampleCtr As Long
    ''' <summary>
    ''' Speed is stored as a whole Integer, while the torque below is a Single and so keeps its
    ''' fractional part.
    ''' </summary>
    Private FMSpeed As Integer
    Private FMTorque As Single

    ' Freeze Mode Performance Monitor

    Private ProdType As ECM_Objects.UserMemory.ProductTypes
    Private _voltage As ECM_Objects.UserMemory.MotorVoltageType
#End Region
#End Region

#Region " Controls "

    ''' <summary>
    ''' This is a designer-style container, and components added to it are disposed together when
    ''' the container is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents _afPasteBtn As System.Windows.Forms.Button
    Friend WithEvents _afCopyBtn As System.Windows.Forms.Button
    Friend WithEvents _dmndMetricOpt As System.Windows.Forms.RadioButton
    Friend WithEvents _dmndEngOpt As System.Windows.Forms.RadioButton
    Friend WithEvents _demandUnitsGrp As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _maxAirflowCopyTxt As System.Windows.Forms.TextBox
    Friend WithEvents _maxAirflowCopyLbl As System.Windows.Forms.Label
    Friend WithEvents lbl2P3Emulation As System.Windows.Forms.Label
    Friend WithEvents cboMotorProductType As System.Windows.Forms.ComboBox
    Friend WithEvents lblMotorProductType As System.Windows.Forms.Label
    Friend WithEvents lblReq4 As System.Windows.Forms.Label
    Friend WithEvents cboNameplateVoltage As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboAlgoVer As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlGraph As System.Windows.Forms.Panel
    Friend WithEvents pnlForTabs As System.Windows.Forms.Panel
    Friend WithEvents GridData As System.Windows.Forms.TabPage
    Friend WithEvents pnlMotorControls As System.Windows.Forms.Panel
    Friend WithEvents pnlHelp As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtBlowerChar As System.Windows.Forms.TextBox
    Friend WithEvents txtVoltage As System.Windows.Forms.TextBox
    Friend WithEvents cboRotation As System.Windows.Forms.ComboBox
    Friend WithEvents cboHorsepower As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents grpCalcData As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAutoFit As System.Windows.Forms.Button
    Friend WithEvents cmdPreviousStep As System.Windows.Forms.Button
    Friend WithEvents cmdNextStep As System.Windows.Forms.Button
    Friend WithEvents lblMotorControls As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSessionInfo As System.Windows.Forms.Label
    Friend WithEvents lblMaxCFM As System.Windows.Forms.Label
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button

#End Region

#Region "User Data"

#Region "Cutback Speed Control"

#End Region


#End Region

End Class
