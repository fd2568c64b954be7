' Holds the state for an Endura Pro customer configuration form, a partial class built on
' CustomerConfigurationBase: format strings, status flags, stored original and previous values, a
' table of delay factors, and the WithEvents fields for its Windows Forms and C1 controls. Its
' private constructor sets EE to a new UserMemoryEnduraPro. WithEvents lets handlers bound with
' Handles follow each control whenever the field is reassigned.
Imports ECM_Toolbox_Application
Imports ECM_Objects
Imports C1.Win.C1FlexGrid
Partial Public Class Customer_Configuration_Endura_Pro
    Inherits CustomerConfigurationBase
#Region "       Integer Variables"
    ''' <summary>
    ''' The custom .NET format "0" rounds to a whole number with no decimal point, so a speed of
    ''' 1234.6 shows as "1235".
    ''' </summary>
    Private Const SP_FORMAT As String = "0" '-- speed format (integer)
#End Region

#Region " Private Enums"

#End Region

#Region " Variable declarations for the project"
    ''' <summary>
    ''' Friend, so any code in the same assembly can read or set this loading flag. It starts False.
    ''' </summary>
    Friend _IsLoading As Boolean = False
    ''' <summary>
    ''' The duty-cycle ceiling starts at 100 and is held as a Double, so fractional limits can be
    ''' stored.
    ''' </summary>
    Private MaxDutyCycle As Double = 100
    Private InitMMap As Boolean = True
    ''' <summary>
    ''' This field and EnableUIUpdates are two separate fields, because the underscore makes the
    ''' names differ. This one starts True, while EnableUIUpdates takes the Boolean default of
    ''' False.
    ''' </summary>
    Private _enableUIUpdates As Boolean = True
    Private _hpLoaded As Boolean = False
    ''' <summary>
    ''' This flag is a separate field from ReadingFromEE. Both start False.
    ''' </summary>
    Private _ReadingFromEE As Boolean = False
#End Region
#Region "   Private Property declarations"

#End Region


    ''' <summary>
    ''' This field has no initializer, so it holds 0.0 until something assigns it. The same is true
    ''' of the two demand originals below.
    ''' </summary>
    Private Original_MinDutyCycle As Double 'tagstore original duty cycle out if it's higher than the lower demand
    Private Original_MinDemand As Double  '' ITR11838//To store original min demand value if it's greater than or lower than the MaxDemand 
    Private Original_MaxDemand As Double


#Region " Private Constants"
    ''' <summary>
    ''' "0.00" always shows two decimal places, so 7.5 shows as "7.50" and 3 shows as "3.00".
    ''' </summary>
    Private Const TQ_FORMAT As String = "0.00" '-- torque format (2 decimal places)
    Private Const PCT_FORMAT As String = "0.00" '-- percent format (2 decimal places)

#End Region

#Region " Private Booleans"
    Private EnableUIUpdates As Boolean
    Private TorqueUpdated As Boolean = False
    Private ReadingFromEE As Boolean = False
#End Region

#Region " Private Integers"
    ''' <summary>
    ''' New Integer(15) sets an upper bound of 15, which gives 16 slots and valid indexes 0 to 15.
    ''' The values rise from 0 to 255, so each one fits in a single byte.
    ''' </summary>
    Private DelayFactors() As Integer = New Integer(15) {0, 5, 7, 9, 12, 15, 20, 27, 36, 47, 63, 83, 110, 145, 193, 255}
    ''' <summary>
    ''' As a Short, this value can only hold -32768 to 32767. Assigning a larger number to it raises
    ''' an overflow error.
    ''' </summary>
    Private MaxDemand As Short
    ''' <summary>
    ''' This tap count starts at 0 until it is assigned.
    ''' </summary>
    Private numtaps As Integer
#End Region

#Region " Private HP Object variables"


    Friend WithEvents lblMotorType As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' This stays Nothing until it is assigned, so any member access before that raises a
    ''' NullReferenceException.
    ''' </summary>
    Private ThisHP As UserMemory.HP
    Friend WithEvents cboLowSpdLim As System.Windows.Forms.ComboBox
    Friend WithEvents lblLowSpdLim As System.Windows.Forms.Label
#End Region
    Friend WithEvents _tabsCtl As System.Windows.Forms.TabControl
    Friend WithEvents _tabVariable As System.Windows.Forms.TabPage
    Friend WithEvents _tabDescrete As System.Windows.Forms.TabPage
    Friend WithEvents ChartDemand As Controls_Configuration.Ctl_Chart_2D
    Friend WithEvents lblLBDCUnitsOn As System.Windows.Forms.Label
    Friend WithEvents lblLBSpeedUnitsOn As System.Windows.Forms.Label
    Friend WithEvents txtOnDemand As System.Windows.Forms.TextBox
    Friend WithEvents txtOnDC As System.Windows.Forms.TextBox
    Friend WithEvents lblOnDC As System.Windows.Forms.Label
    Friend WithEvents Ctl_Chart_2D1 As Controls_Configuration.Ctl_Chart_2D
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLBSpeedUnitsOff As System.Windows.Forms.Label
    Friend WithEvents txtOffSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblLBDCUnitsOff As System.Windows.Forms.Label
    Friend WithEvents txtOffDC As System.Windows.Forms.TextBox
    Friend WithEvents lblOffDC As System.Windows.Forms.Label
    Friend WithEvents lblDutyCycle1 As System.Windows.Forms.Label
    Friend WithEvents lblLBSpeedUnits1 As System.Windows.Forms.Label
    Friend WithEvents txtMinDemand As System.Windows.Forms.TextBox
    Friend WithEvents lblDemand As System.Windows.Forms.Label
    Friend WithEvents lblUBDCUnits1 As System.Windows.Forms.Label
    Friend WithEvents txtMaxDC As System.Windows.Forms.TextBox
    Friend WithEvents lblUB1 As System.Windows.Forms.Label
    Friend WithEvents txtMinDC As System.Windows.Forms.TextBox
    Friend WithEvents lblLB1 As System.Windows.Forms.Label
    Friend WithEvents txtMaxDemand As System.Windows.Forms.TextBox
    Friend WithEvents lblUBSpeedUnits1 As System.Windows.Forms.Label

#Region " Cursor "
    ''' <summary>
    ''' Interaction starts enabled, because this flag is False at construction.
    ''' </summary>
    Private _interactionDisabled As Boolean = False
#End Region
#Region " Data area for Endura units"
    ''' <summary>
    ''' Protected, so derived classes can reach it as well. It stays Nothing until it is assigned.
    ''' </summary>
    Protected m_EE As UserMemoryEnduraPro = Nothing

#End Region

    ''' <summary>
    ''' Because this constructor is Private, only code inside this class can create an instance with
    ''' it.
    ''' </summary>
    Private Sub New()

        EE = New ECM_Objects.UserMemoryEnduraPro("")

    End Sub
    ''' <summary>
    ''' This is the standard designer container that holds the form's components.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cboRotDir As System.Windows.Forms.ComboBox
    Friend WithEvents lblRotDir As System.Windows.Forms.Label
    Friend WithEvents lblHP As System.Windows.Forms.Label
    Friend WithEvents cboHP As System.Windows.Forms.ComboBox
    Friend WithEvents lblInputType As System.Windows.Forms.Label
    Friend WithEvents cboInputType As System.Windows.Forms.ComboBox
    Friend WithEvents lblOutputType As System.Windows.Forms.Label
    Friend WithEvents cboOutputType As System.Windows.Forms.ComboBox
    Friend WithEvents lblNumTaps As System.Windows.Forms.Label
    Friend WithEvents cboNumTaps As System.Windows.Forms.ComboBox
    Friend WithEvents gbTqPref As System.Windows.Forms.GroupBox
    Friend WithEvents rbSpecTq As System.Windows.Forms.RadioButton
    Friend WithEvents rbSpecPct As System.Windows.Forms.RadioButton
    Friend WithEvents lblMaxOffDelay As System.Windows.Forms.Label
    Friend WithEvents txtMaxOffDelay As System.Windows.Forms.TextBox
    Friend WithEvents txtOnSlew As System.Windows.Forms.TextBox
    Friend WithEvents lblOnSlew As System.Windows.Forms.Label
    Friend WithEvents txtOffSlew As System.Windows.Forms.TextBox
    Friend WithEvents lblOffSlew As System.Windows.Forms.Label
    Friend WithEvents lblInTypeExpl As System.Windows.Forms.Label

    Friend WithEvents lblOutTypeExpl As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cboMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPgmVolts As System.Windows.Forms.Label
    Friend WithEvents cboPgmVolts As System.Windows.Forms.ComboBox
    Friend WithEvents lblBraking As System.Windows.Forms.Label
    Friend WithEvents cboBraking As System.Windows.Forms.ComboBox
    Friend WithEvents cboReportSpeedOutput As System.Windows.Forms.ComboBox
    Friend WithEvents lblReportSpeedOutput As System.Windows.Forms.Label

    ''' <summary>
    ''' These hold the last value of each of four fields: min demand, max demand, on duty cycle and
    ''' min duty cycle. Each one starts at 0.0.
    ''' </summary>
    Private _MinDemandPreviousValue As Double
    Private _MaxDemandPreviousValue As Double
    Private _OnDCPreviousValue As Double
    Private _MinDCPreviousValue As Double
    ''' <summary>
    ''' Each cancelled flag pairs with one of the previous-value fields above, and every one of them
    ''' starts False.
    ''' </summary>
    Private _MinDemandCancelled As Boolean = False
    Private _MaxDemandCancelled As Boolean = False
    Private _OnDCCancelled As Boolean = False
    Private _MinDCCancelled As Boolean = False
End Class
