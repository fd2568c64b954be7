Option Strict On

Partial Public Class Customer_Configuration_SyMAX_i56 : Inherits CustomerConfigurationBase
    ''' <summary>
    ''' Declared with Dim at class level, which makes it Private to this class just like an explicit
    ''' Private field.
    ''' </summary>
    Dim currentLicense As Motors.LicenseManager.License

#Region "Constants"
    ''' <summary>
    ''' Feedback coefficient triple for the normal-load preset. UInt16 keeps each value between
    ''' 0 and 65535, so a negative gain cannot be stored here.
    ''' </summary>
    Private Const NORMAL_LOADS_P_COEFF As UInt16 = 32
    ''' <summary>
    ''' The normal-load integral gain of 17 is higher than the heavy-load value of 12. The heavy
    ''' preset is therefore not the largest in every term.
    ''' </summary>
    Private Const NORMAL_LOADS_I_COEFF As UInt16 = 17
    ''' <summary>
    ''' At 48, this is the largest of the nine preset coefficients. Every preset value sits far
    ''' below the UInt16 ceiling of 65535.
    ''' </summary>
    Private Const NORMAL_LOADS_D_COEFF As UInt16 = 48

    ''' <summary>
    ''' The light-load and heavy-load presets both set the derivative term to zero, so only the
    ''' normal-load preset uses D.
    ''' </summary>
    Private Const LIGHT_LOADS_P_COEFF As UInt16 = 8
    ''' <summary>
    ''' Light loads keep P at exactly twice I (8 against 4). The normal preset's 32 against 17 is
    ''' close to that ratio but not exact.
    ''' </summary>
    Private Const LIGHT_LOADS_I_COEFF As UInt16 = 4
    Private Const LIGHT_LOADS_D_COEFF As UInt16 = 0

    ''' <summary>
    ''' Heavy loads use twice the light-load proportional gain (16 against 8) and three times
    ''' its integral gain (12 against 4).
    ''' </summary>
    Private Const HEAVY_LOADS_P_COEFF As UInt16 = 16
    ''' <summary>
    ''' At 16, this is half the normal-load proportional gain of 32.
    ''' </summary>
    Private Const HEAVY_LOADS_I_COEFF As UInt16 = 12
    Private Const HEAVY_LOADS_D_COEFF As UInt16 = 0

    ''' <summary>
    ''' Shows at most two decimals and drops trailing zeros, e.g. 12.345 shows as "12.35", 12.5
    ''' as "12.5" and 12 as "12".
    ''' </summary>
    Const TQ_FORMAT As String = "0.##"

    ''' <summary>
    ''' Rounds to a whole number, e.g. 1234.6 shows as "1235".
    ''' </summary>
    Const SP_FORMAT As String = "0"

    ''' <summary>
    ''' Same pattern as TQ_FORMAT, e.g. 45.678 shows as "45.68" and 50.0 as "50".
    ''' </summary>
    Const PCT_FORMAT As String = "0.##"
#End Region
    ''' <summary>
    ''' Private and not WithEvents, so no Handles clause in this class can bind to events of the
    ''' model held here.
    ''' </summary>
    Private _model As ECM_Objects.ECM_Model

    ''' <summary>
    ''' A Boolean field starts as False when the instance is created, so it reads as off until
    ''' something assigns True.
    ''' </summary>
    Private EnableUIUpdates As Boolean


    ''' <summary>
    ''' Because this is declared WithEvents, handlers with a Handles clause attach when the
    ''' field is assigned and move to the new chart if it is reassigned.
    ''' </summary>
    Friend WithEvents DiscreteChart As Controls_Configuration.Ctl_Chart_2D

    Friend WithEvents lblMotorType As System.Windows.Forms.Label

    ''' <summary>
    ''' Short limits this value to -32768 through 32767, and Option Strict requires an explicit
    ''' conversion to assign it from Integer or Double.
    ''' </summary>
    Private MaxDemand As Short

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' An Integer starts at 0 and has the full 32-bit range, unlike the Short used for MaxDemand.
    ''' </summary>
    Private numtaps As Integer
    Private ThisHP As ECM_Objects.UserMemory.HP

    Friend WithEvents lblSignalType As System.Windows.Forms.Label
    Friend WithEvents cboSignalType As System.Windows.Forms.ComboBox
    Friend WithEvents lblMaxTorque As System.Windows.Forms.Label
    Friend WithEvents lblSpeed As System.Windows.Forms.Label
    Friend WithEvents lblHP As System.Windows.Forms.Label
    Friend WithEvents txtMaxTorque As System.Windows.Forms.TextBox
    Friend WithEvents txtSpeed As System.Windows.Forms.TextBox
    Friend WithEvents txtHP As System.Windows.Forms.TextBox
    Friend WithEvents gbMotorStats As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents chkEnableAnalogInversion As System.Windows.Forms.CheckBox
    Friend WithEvents lblRegulationMode As System.Windows.Forms.Label
    Friend WithEvents cboRegulationMode As System.Windows.Forms.ComboBox
    Friend WithEvents tabOptionsDisplay As System.Windows.Forms.TabControl
    Friend WithEvents tabDiscrete As System.Windows.Forms.TabPage
    Friend WithEvents tabPWM As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Declared WithEvents like the standard Windows Forms controls, so handlers for this grid can
    ''' also be attached with Handles clauses.
    ''' </summary>
    Friend WithEvents tapsgrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tabMultipliers As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboVspdSlewRate As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Has the same Ctl_Chart_2D type as DiscreteChart, so both charts offer the same members and
    ''' events.
    ''' </summary>
    Friend WithEvents PWMChart As Controls_Configuration.Ctl_Chart_2D
    Friend WithEvents chkMotorOff As System.Windows.Forms.CheckBox
    Friend WithEvents lblOffSpeedUnits As System.Windows.Forms.Label
    Friend WithEvents txtOffSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblOffDCUnits As System.Windows.Forms.Label
    Friend WithEvents txtOffDC As System.Windows.Forms.TextBox
    Friend WithEvents lblOffDC As System.Windows.Forms.Label
    Friend WithEvents chkInvertedSignal As System.Windows.Forms.CheckBox
    Friend WithEvents lblOnDutyCycleUnits As System.Windows.Forms.Label
    Friend WithEvents lblMinSpeedUnits As System.Windows.Forms.Label
    Friend WithEvents txtMinSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblMinDutyCycleUnits As System.Windows.Forms.Label
    Friend WithEvents txtMinDutyCycle As System.Windows.Forms.TextBox
    Friend WithEvents lblMinDutyCycle As System.Windows.Forms.Label
    Friend WithEvents lblDutyCycle1 As System.Windows.Forms.Label
    Friend WithEvents lblOnSpeedUnits As System.Windows.Forms.Label
    Friend WithEvents txtOnSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblSpeed1 As System.Windows.Forms.Label
    Friend WithEvents lblMaxDutyCycleUnits As System.Windows.Forms.Label
    Friend WithEvents txtMaxDutyCycle As System.Windows.Forms.TextBox
    Friend WithEvents lblMaxDutyCycle As System.Windows.Forms.Label
    Friend WithEvents txtOnDutyCycle As System.Windows.Forms.TextBox
    Friend WithEvents lblOnDutyCycle As System.Windows.Forms.Label
    Friend WithEvents txtMaxSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblMaxSpeedUnits As System.Windows.Forms.Label
    Friend WithEvents cboRotDir As System.Windows.Forms.ComboBox
    Friend WithEvents gbFeedbackCoefficients As System.Windows.Forms.GroupBox
    Friend WithEvents lblPresets As System.Windows.Forms.Label
    Friend WithEvents lblD As System.Windows.Forms.Label
    Friend WithEvents lblI As System.Windows.Forms.Label
    Friend WithEvents lblP As System.Windows.Forms.Label
    ''' <summary>
    ''' These coefficient boxes hold text. Under Option Strict, moving a value between them and the
    ''' UInt16 presets needs an explicit conversion in either direction, for example CStr(32) going
    ''' in and CUShort going out. CUShort throws OverflowException for input such as "70000" or
    ''' "-1".
    ''' </summary>
    Friend WithEvents txtPCoeff As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtDCoeff As System.Windows.Forms.TextBox
    Friend WithEvents txtICoeff As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Uses the cmb prefix while the other combo boxes here use cbo, so it must be referred to by
    ''' this exact name.
    ''' </summary>
    Friend WithEvents cmbPresets As System.Windows.Forms.ComboBox
    Friend WithEvents gbConstantAirflow As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These panels start with an underscore but are still Friend. Other code in the same assembly
    ''' can reach them just as it reaches the other controls.
    ''' </summary>
    Friend WithEvents _constAirflowPnl As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents _minMaxAirflowPnl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblMaxAirflowUnits As System.Windows.Forms.Label
    Friend WithEvents lblMaxAirflow As System.Windows.Forms.Label
    Friend WithEvents txtMaxAirflow As System.Windows.Forms.TextBox
    Friend WithEvents _constantsPnl As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents gbAirflowConstants As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Typed as A_Constants. Because it is WithEvents, any event that type raises can be handled in
    ''' this class through a Handles clause.
    ''' </summary>
    Friend WithEvents ctlAirflowConstants As A_Constants
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnCopyConstants As System.Windows.Forms.Button
    Friend WithEvents btnPasteConstants As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents gbOutputChannel As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Protected rather than Private, so a class deriving from this one can read and replace it.
    ''' Its declared type is UserMemorySyMAXi56, not a broader memory type.
    ''' </summary>
    Protected m_EE As ECM_Objects.UserMemorySyMAXi56
    ''' <summary>
    ''' The only IContainer field here. It is not WithEvents, so no Handles clause can attach to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cboPWMRotDir As System.Windows.Forms.ComboBox
    Friend WithEvents lblRotDir As System.Windows.Forms.Label
    Friend WithEvents lblNumTaps As System.Windows.Forms.Label
    Friend WithEvents cboNumTaps As System.Windows.Forms.ComboBox
    Friend WithEvents lblMaxOffDelay As System.Windows.Forms.Label
    Friend WithEvents txtMaxOffDelay As System.Windows.Forms.TextBox
    Friend WithEvents txtOnSlew As System.Windows.Forms.TextBox
    Friend WithEvents lblOnSlew As System.Windows.Forms.Label
    Friend WithEvents txtOffSlew As System.Windows.Forms.TextBox
    Friend WithEvents lblOffSlew As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cboMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A ToolTip is a component rather than a Control. It is held as a field but is not one of the
    ''' controls laid out in the panels.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPgmVolts As System.Windows.Forms.Label
    Friend WithEvents cboPgmVolts As System.Windows.Forms.ComboBox
    Friend WithEvents cboReportSpeedOutput As System.Windows.Forms.ComboBox
    Friend WithEvents lblReportSpeedOutput As System.Windows.Forms.Label
    ''' <summary>
    ''' These Double fields start at 0.0. Copying one into MaxDemand needs CShort under Option
    ''' Strict. CShort rounds half to even, so 2.5 becomes 2, and it throws OverflowException
    ''' outside -32768 through 32767, for example for 40000.0.
    ''' </summary>
    Private _MinDemandPreviousValue As Double
    Private _MaxDemandPreviousValue As Double
    ''' <summary>
    ''' The previous on and minimum duty-cycle values are also Doubles, so a value such as 45.678 is
    ''' kept in full here. PCT_FORMAT still displays it as 45.68.
    ''' </summary>
    Private _OnDCPreviousValue As Double
    Private _MinDCPreviousValue As Double

End Class
