' Holds the state of a Windows Forms window: command queues, group and macro collections shared by
' every instance, current selections, graph lines, logging settings and delegates bound to
' motor-controller update methods. The constructor builds the designer controls, and Dispose
' releases the designer container before the base form cleans up.
#Region "Imports"

Imports ECM_Toolbox.Constants
Imports ZALVOLOR.FileFunctions
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Web.UI.Design

#End Region

Partial Public Class frmMacros
	Inherits System.Windows.Forms.Form

#Region "Private Member Variables"
	''' <summary>
	''' Non-generic Queue stores items as Object, so anything dequeued must be cast back to its real
	''' type.
	''' </summary>
	Private tmpQ As New Queue
	Private cmdQ As New Queue
#End Region

#Region "Variables - Commands and Macros"
	Private Const DefaultDelayBetweenCommands As Double = 0.15
	''' <summary>
	''' Shared, so every open frmMacros reads and changes the same group and macro collections
	''' rather than its own copy.
	''' </summary>
	Public Shared Groups As New ZALVOLOR.MacroObjects.GroupCollection
	Public Shared Macros As New ZALVOLOR.MacroObjects.MacroCollection

	Private NextCommandTime As Double = 0
	''' <summary>
	''' Typed as Macro, the same type as SelectedMacro, so a protocol selection and a macro
	''' selection hold the same kind of object.
	''' </summary>
	Private SelectedProtocol As ZALVOLOR.MacroObjects.Macro
	''' <summary>
	''' Both group selections are declared in one statement and start as Nothing until assigned.
	''' </summary>
	Private SelectedGroup, SelectedUserGroup As ZALVOLOR.MacroObjects.Group
	Private SelectedMacro As ZALVOLOR.MacroObjects.Macro
	Private SelectedGroupMacroName As ZALVOLOR.MacroObjects.GroupMacroName
	Private SelectedCommand As ZALVOLOR.MacroObjects.Command
	Private MetaCommands As ZALVOLOR.MacroObjects.Macro
	Private Const TheNoGroupName As String = "[N/A]"
#End Region

#Region "Variables - GRAPH"
	''' <summary>
	''' All seven graph lines start as Nothing and must be created before use.
	''' </summary>
	Private gtorque, gspeed, gcfm, gefficiency, gwatts, gtemp, gvolts As ZALVOLOR.Graphing.PerformanceGraphLine
#End Region

#Region "Member Varables - Motor Control"
#End Region

#Region "Variables - Logging"
	Private commLogStream As StreamWriter
	Private shouldLogCommToFile As Boolean = False
	Private lastLogFileEntryTime As Date = CDate("#1/1/2000#")
	Private blnShowSendRcvInLog As Boolean = True
#End Region


#Region "Variable - LiveWire Parts"
	Dim RptFile As String
	Dim MaxDemand As Double = 2400, FullDemand As Double = 65535, FloorDemand As Double = 0, MostRecentDemand As Double = 0

	Dim ProdType As ECM_Objects.UserMemory.ProductTypes
#End Region

#Region "Constants"
#End Region

	Const logPath As String = "Logs"
	Const commLogFilename As String = "ECMCommLog.log"

#Region "Variables - ICM2"

	Dim iNextMacroTop As Integer
	Dim iNextCommandTop As Integer
	Dim iSubCnt As Integer

	Dim ICM2File() As String
	Dim ICM2SheetCells As Hashtable
	Dim TablesSheetCells As Hashtable	

	Dim FileContents() As String
	Dim v2protocol As ZALVOLOR.MacroObjects.Macro
	Dim importmacro As ZALVOLOR.MacroObjects.Macro

#End Region

#Region "Delegates, Updates, and Completion"
	''' <summary>
	''' Field initializers run after MyBase.New and before InitializeComponent, so each delegate is
	''' bound to this instance and reused for every call.
	''' </summary>
	Private motorControllerPollDelegate As motorControllerPollDelegateType = AddressOf motorControllerPollUpdate
	Private motorControllerStatusDelegate As motorControllerStatusDelegateType = AddressOf motorControllerStatusUpdate
	Private motorControllerCommStatusDelegate As motorControllerCommStatusDelegateType = AddressOf motorControllerCommStatusUpdate
	Private motorControllerCommErrStatusDelegate As motorControllerCommErrStatusDelegateType = AddressOf motorControllerCommErrStatusUpdate
	Private motorControllerCompletionDelegate As motorControllerCompletionDelegateType = AddressOf motorControllerCompletion

#End Region


#Region " Windows Form Designer generated code "

	''' <summary>
	''' The base Form must be constructed first, because InitializeComponent adds controls to it.
	''' </summary>
	Public Sub New()
		MyBase.New()

		InitializeComponent()
	End Sub

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' When disposing is False the call comes from finalization, where other managed objects
		' must not be touched, so components is disposed only on an explicit Dispose.
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		' Runs in both cases so the form releases its own window resources.
		MyBase.Dispose(disposing)
	End Sub

	''' <summary>
	''' Stays Nothing when the designer adds no components, which is why Dispose checks it.
	''' </summary>
	Private components As System.ComponentModel.IContainer

	Friend WithEvents tabEditor As System.Windows.Forms.TabPage
    Friend WithEvents tabPerfMon As System.Windows.Forms.TabPage
    Friend WithEvents tabMacros As System.Windows.Forms.TabControl
    Friend WithEvents pnlMacroEditOptions As System.Windows.Forms.Panel
    Friend WithEvents rbMacros As System.Windows.Forms.RadioButton
    Friend WithEvents rbGroups As System.Windows.Forms.RadioButton
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlMain1 As System.Windows.Forms.Panel
    Friend WithEvents pnlMain2 As System.Windows.Forms.Panel
    Friend WithEvents pnlMain3 As System.Windows.Forms.Panel
    Friend WithEvents pnlMain4 As System.Windows.Forms.Panel
    Friend WithEvents pnlMain1Buttons As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As System.Windows.Forms.Button
#End Region

End Class
