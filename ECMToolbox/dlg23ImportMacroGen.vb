' Modal dialog that gathers macro generation options for an imported profile: thermostat mode,
' tap, delay profile, adjust factor and two stage lengths. On load the combo boxes are filled from
' the enums and given default selections. Each selection change converts the chosen text back to
' an enum value and stores it in a private field, which the read-only properties expose. The
' thermostat mode handler also reshapes the delay profile or tap list according to the imported
' profile code and enables the stage 2 length only for two-stage modes.
Imports System.Windows.Forms

Public Class dlg23ImportMacroGen
#Region " Constructor "
    ''' <summary>
    ''' The profile code is kept so the thermostat mode handler can pick which list to build. It is
    ''' only compared against "0" and "1"; any other value leaves the lists as InitializeControls
    ''' built them.
    ''' </summary>
    Public Sub New(ByVal ECM23ImportedProfileCode As String)
        InitializeComponent()
        p_ECM23ImportedProfileCode = ECM23ImportedProfileCode
        ' cmdOk has no Handles clause, so this line is the only thing that connects the OK button
        ' to its handler.
        AddHandler cmdOk.Click, AddressOf cmdOk_Click
    End Sub
#End Region
#Region " Enumerations "
    ''' <summary>
    ''' Members take the default values 0 to n-1 in declaration order, and unknown is always last.
    ''' InitializeControls relies on both facts when it fills the combo boxes by index and skips the
    ''' final member.
    ''' </summary>
    Enum CTOrDelayProfileOptions
        ProfileA
        ProfileB
        ProfileC
        ProfileD
        unknown
    End Enum

    Enum AdjustFactorOptions
        High
        Normal
        Low
        unknown
    End Enum

    Enum TstatModeOptions
        FanOnly
        SingleStageCoolingLowHumidity
        TwoStageCoolingLowHumidity
        SingleStageCoolingHighHumidity
        TwoStageCoolingHighHumidity
        SingleStageHeating
        TwoStageHeating
        SingleStageHeatPump
        TwoStageHeatPump
        unknown
    End Enum
#End Region
#Region " Functions "
    ''' <summary>
    ''' The match is exact and case-sensitive against the enum member names used as combo items. Any
    ''' other text, including Nothing when no item is selected, yields unknown.
    ''' </summary>
    Public Function GetAdjustFactorOptionFromString(ByVal AdjustFactorString As String) As AdjustFactorOptions
        Select Case AdjustFactorString
            Case "High"
                Return AdjustFactorOptions.High
            Case "Normal"
                Return AdjustFactorOptions.Normal
            Case "Low"
                Return AdjustFactorOptions.Low
            Case Else
                Return AdjustFactorOptions.unknown
        End Select
    End Function
    ''' <summary>
    ''' Shared by the tap and delay profile combos, because both list the same four profile names.
    ''' </summary>
    Public Function GetCTOrDelayOptionFromString(ByVal value As String) As CTOrDelayProfileOptions
        Select Case value
            Case "ProfileA"
                Return CTOrDelayProfileOptions.ProfileA
            Case "ProfileB"
                Return CTOrDelayProfileOptions.ProfileB
            Case "ProfileC"
                Return CTOrDelayProfileOptions.ProfileC
            Case "ProfileD"
                Return CTOrDelayProfileOptions.ProfileD
            Case Else
                Return CTOrDelayProfileOptions.unknown
        End Select
    End Function
    Public Function GetTstatModeOptionFromString(ByVal OptionString As String) As TstatModeOptions
        Select Case OptionString
            Case "FanOnly"
                Return TstatModeOptions.FanOnly
            Case "SingleStageCoolingHighHumidity"
                Return TstatModeOptions.SingleStageCoolingHighHumidity
            Case "SingleStageCoolingLowHumidity"
                Return TstatModeOptions.SingleStageCoolingLowHumidity
            Case "SingleStageHeating"
                Return TstatModeOptions.SingleStageHeating
            Case "SingleStageHeatPump"
                Return TstatModeOptions.SingleStageHeatPump
            Case "TwoStageCoolingHighHumidity"
                Return TstatModeOptions.TwoStageCoolingHighHumidity
            Case "TwoStageCoolingLowHumidity"
                Return TstatModeOptions.TwoStageCoolingLowHumidity
            Case "TwoStageHeating"
                Return TstatModeOptions.TwoStageHeating
            Case "TwoStageHeatPump"
                Return TstatModeOptions.TwoStageHeatPump
            Case Else
                Return TstatModeOptions.unknown
        End Select
    End Function
#End Region
#Region " Properties "
    Property ECM23ImportedProfile() As String
        Get
            Return p_ECM23ImportedProfileCode
        End Get
        Set(ByVal value As String)
            p_ECM23ImportedProfileCode = value
        End Set
    End Property
    ReadOnly Property TstatMode() As TstatModeOptions
        Get
            Return p_TstatMode
        End Get
    End Property
    ReadOnly Property CoolingTap() As CTOrDelayProfileOptions
        Get
            Return p_CoolingTap
        End Get
    End Property
    ReadOnly Property AdjustFactor() As AdjustFactorOptions
        Get
            Return p_AdjustFactor
        End Get
    End Property
    ReadOnly Property DelayProfile() As CTOrDelayProfileOptions
        Get
            Return p_DelayProfile
        End Get
    End Property
    ''' <summary>
    ''' Parsed on every read, so text that is not a number, or an empty box, throws a
    ''' FormatException at the caller. The parse follows the current culture's decimal separator.
    ''' </summary>
    ReadOnly Property Stage1Length() As Double
        Get
            Return Convert.ToDouble(txtStage1Length.Text)
        End Get
    End Property
    ReadOnly Property Stage2Length() As Double
        Get
            Return Convert.ToDouble(txtStage2Length.Text)
        End Get
    End Property
#End Region
#Region " Member Variables "
    ''' <summary>
    ''' These fields are written only by the SelectedIndexChanged handlers. Until a combo first
    ''' raises that event, its field holds the enum's first member (value 0).
    ''' </summary>
    Private p_TstatMode As TstatModeOptions
    Private p_CoolingTap As CTOrDelayProfileOptions
    Private p_AdjustFactor As AdjustFactorOptions
    Private p_DelayProfile As CTOrDelayProfileOptions

    Private p_ECM23ImportedProfileCode As String
#End Region
#Region " Initialize Controls "
    ''' <summary>
    ''' Runs from Load. Setting each SelectedIndex raises that combo's SelectedIndexChanged, which
    ''' fills the matching backing field.
    ''' </summary>
    Private Sub InitializeControls()
        txtStage1Length.Text = CStr(0.1)
        txtStage2Length.Text = CStr(0)

        Dim adjustArray As Array = System.Enum.GetValues(GetType(AdjustFactorOptions))
        Dim adjustFactorOptionIndex As Integer
        ' The loop stops at the upper bound minus one so unknown is never offered. For
        ' AdjustFactorOptions the bounds are 0..3, so the items are High, Normal and Low.
        For adjustFactorOptionIndex = adjustArray.GetLowerBound(0) To adjustArray.GetUpperBound(0) - 1
            ' Enum.Format turns the integer into the member name, which only works because the
            ' values match their positions.
            cboAdjustFactor.Items.Add(System.Enum.Format(GetType(AdjustFactorOptions), adjustFactorOptionIndex, "g"))
        Next
        ' Index 1 is Normal.
        cboAdjustFactor.SelectedIndex = 1

        Dim dpArray As Array = System.Enum.GetValues(GetType(CTOrDelayProfileOptions))
        Dim ctDpOptionIndex As Integer
        For ctDpOptionIndex = dpArray.GetLowerBound(0) To dpArray.GetUpperBound(0) - 1
            cboDelayProfile.Items.Add(System.Enum.Format(GetType(CTOrDelayProfileOptions), ctDpOptionIndex, "g"))
            cboTap.Items.Add(System.Enum.Format(GetType(CTOrDelayProfileOptions), ctDpOptionIndex, "g"))
        Next
        ' This generic list is filled before the thermostat mode is selected, so the mode handler
        ' below can clear and replace it.
        cboDelayProfile.SelectedIndex = 0
        cboTap.SelectedIndex = 0

        Dim tStatArray As Array = System.Enum.GetValues(GetType(TstatModeOptions))
        Dim tStatModeOptionIndex As Integer
        For tStatModeOptionIndex = tStatArray.GetLowerBound(0) To tStatArray.GetUpperBound(0) - 1
            cboTstatMode.Items.Add(System.Enum.Format(GetType(TstatModeOptions), tStatModeOptionIndex, "g"))
        Next
        ' Index 1 is SingleStageCoolingLowHumidity. Selecting it raises the mode handler, which
        ' rebuilds the delay profile list and sets the stage 2 box.
        cboTstatMode.SelectedIndex = 1

    End Sub
#End Region
#Region " Control Event Handlers "
    Private Sub dlgGenerateMacro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeControls()
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Hidden, not closed, so the caller reads the answers from the properties.
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Each branch pairs the profile code with a group of modes. For code "0" with a cooling mode
    ''' or FanOnly, the delay profile list offers ProfileA to ProfileD. For code "1" with the same
    ''' modes, it offers only ProfileA.
    ''' </summary>
    Private Sub cboTstatMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTstatMode.SelectedIndexChanged
        p_TstatMode = GetTstatModeOptionFromString(CStr(cboTstatMode.SelectedItem))
        ' And/Or do not short-circuit here, but every operand is a plain comparison, so evaluating
        ' all of them has no side effects.
        If p_ECM23ImportedProfileCode = "0" And (p_TstatMode = TstatModeOptions.SingleStageCoolingLowHumidity _
            Or p_TstatMode = TstatModeOptions.SingleStageCoolingHighHumidity _
            Or p_TstatMode = TstatModeOptions.TwoStageCoolingLowHumidity _
            Or p_TstatMode = TstatModeOptions.TwoStageCoolingHighHumidity _
            Or p_TstatMode = TstatModeOptions.FanOnly) Then
            With cboDelayProfile
                .Items.Clear()
                .Items.Add("ProfileA")
                .Items.Add("ProfileB")
                .Items.Add("ProfileC")
                .Items.Add("ProfileD")
                ' Setting the index after Clear raises cboDelayProfile_SelectedIndexChanged, so
                ' p_DelayProfile is reset to ProfileA every time the mode changes.
                .SelectedIndex = 0
            End With
        ElseIf p_ECM23ImportedProfileCode = "1" And (p_TstatMode = TstatModeOptions.SingleStageCoolingLowHumidity _
            Or p_TstatMode = TstatModeOptions.SingleStageCoolingHighHumidity _
            Or p_TstatMode = TstatModeOptions.TwoStageCoolingLowHumidity _
            Or p_TstatMode = TstatModeOptions.TwoStageCoolingHighHumidity _
            Or p_TstatMode = TstatModeOptions.FanOnly) Then
            With cboDelayProfile
                .Items.Clear()
                .Items.Add("ProfileA")
                .SelectedIndex = 0
            End With
        ElseIf p_ECM23ImportedProfileCode = "0" And (p_TstatMode = TstatModeOptions.SingleStageHeating _
            Or p_TstatMode = TstatModeOptions.TwoStageHeating) Then
            With cboDelayProfile
                .Items.Clear()
                .Items.Add("ProfileA")
                .SelectedIndex = 0
            End With
        ElseIf p_ECM23ImportedProfileCode = "1" And (p_TstatMode = TstatModeOptions.SingleStageHeating _
            Or p_TstatMode = TstatModeOptions.TwoStageHeating) Then
            With cboDelayProfile
                .Items.Clear()
                .Items.Add("ProfileA")
                .Items.Add("ProfileB")
                .Items.Add("ProfileC")
                .Items.Add("ProfileD")
                .SelectedIndex = 0
            End With
        ElseIf p_ECM23ImportedProfileCode = "0" And (p_TstatMode = TstatModeOptions.SingleStageHeatPump _
            Or p_TstatMode = TstatModeOptions.TwoStageHeatPump) Then
            With cboDelayProfile
                .Items.Clear()
                .Items.Add("ProfileA")
                .Items.Add("ProfileB")
                .Items.Add("ProfileC")
                .Items.Add("ProfileD")
                .SelectedIndex = 0
            End With
        ElseIf p_ECM23ImportedProfileCode = "1" And (p_TstatMode = TstatModeOptions.SingleStageHeatPump _
            Or p_TstatMode = TstatModeOptions.TwoStageHeatPump) Then
            With cboTap
                .Items.Clear()
                .Items.Add("ProfileA")
                .SelectedIndex = 0
            End With
        End If

        ' Only the two-stage modes get an editable stage 2 length, seeded with 0.1. Every other
        ' mode forces the box to 0 and makes it read-only, so Stage2Length reads 0.
        If (p_TstatMode = TstatModeOptions.TwoStageCoolingHighHumidity _
        Or p_TstatMode = TstatModeOptions.TwoStageCoolingLowHumidity _
        Or p_TstatMode = TstatModeOptions.TwoStageHeating _
        Or p_TstatMode = TstatModeOptions.TwoStageHeatPump) Then
            ' Any value the user typed is overwritten whenever the mode changes.
            txtStage2Length.Text = CStr(0.1)
            txtStage2Length.ReadOnly = False
        Else
            txtStage2Length.Text = CStr(0)
            txtStage2Length.ReadOnly = True
        End If
    End Sub

    Private Sub cboCoolingTap_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTap.SelectedIndexChanged
        ' The field is named CoolingTap, but it is fed by cboTap and exposed through the
        ' CoolingTap property.
        p_CoolingTap = GetCTOrDelayOptionFromString(CStr(cboTap.SelectedItem))
    End Sub

    Private Sub cboAdjustFactor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAdjustFactor.SelectedIndexChanged
        p_AdjustFactor = GetAdjustFactorOptionFromString(CStr(cboAdjustFactor.SelectedItem))
    End Sub

    Private Sub cboDelayProfile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDelayProfile.SelectedIndexChanged
        p_DelayProfile = GetCTOrDelayOptionFromString(CStr(cboDelayProfile.SelectedItem))
    End Sub

    ''' <summary>
    ''' Each GotFocus handler passes its own control to hp1.GetHelpString and shows the result in
    ''' txtHelp, so the help box follows the focus.
    ''' </summary>
    Private Sub cboTstatMode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTstatMode.GotFocus
        txtHelp.Text = hp1.GetHelpString(cboTstatMode)
    End Sub
    Private Sub cboTap_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTap.GotFocus
        txtHelp.Text = hp1.GetHelpString(cboTap)
    End Sub

    Private Sub cboDelayProfile_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDelayProfile.GotFocus
        txtHelp.Text = hp1.GetHelpString(cboDelayProfile)
    End Sub
    Private Sub cboAdjustFactor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAdjustFactor.GotFocus
        txtHelp.Text = hp1.GetHelpString(cboAdjustFactor)
    End Sub

    Private Sub txtStage1Length_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStage1Length.GotFocus
        txtHelp.Text = hp1.GetHelpString(txtStage1Length)
    End Sub
    Private Sub txtStage2Length_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStage2Length.GotFocus
        txtHelp.Text = hp1.GetHelpString(txtStage2Length)
    End Sub
#End Region

End Class
