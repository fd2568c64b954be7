' A configuration screen that mirrors a typed user memory object (EE) into combo boxes and tab
' pages, and writes the user's choices back into it. Assigning EE casts and stores the object,
' runs ReadFromEE to fill the combos, then runs UpdateUserInterface to show or remove the PWM and
' discrete tabs for the selected mode and pass EE to the child controls on them. The combo
' handlers write horsepower, speed range, voltage and output state into EE. EnableUIUpdates and
' ReadingFromEE are shared guards that keep bulk updates from re-entering one another.
' EE.GUIDAutoUpdateAllowed is saved, cleared and restored around those bulk updates, so the
' voltage handler makes no new GUID while it is off.
Option Explicit On

Public Class Customer_Configuration_CR142_Lorrovex
    Inherits CustomerConfigurationBase

#Region "CONSTANTS AND ENUMS"

    Const SP_FORMAT As String = "0"
    Const PCT_FORMAT As String = "0.0"

    'Default constant parameters
    Const nvBscale As Integer = 1
    Const nvBshift As Integer = 0

#End Region

#Region "Private Member Data"

    ''' <summary>
    ''' Backing field for ZALVOLORUser; changing it through the property also refreshes the UI.
    ''' </summary>
    Private m_ZALVOLORUser As Boolean = False
    Private MinSpeed As Single = 200
    Private MaxSpeed As Single = 2973
    Private SpeedRgThreshold As Single = 1489
    ''' <summary>
    ''' Field initializers run in declaration order, so MinSpeed and MaxSpeed are already set here:
    ''' (2973 - 200) / 100 = 27.73 per percent.
    ''' </summary>
    Private PercentStep As Double = (MaxSpeed - MinSpeed) / 100 'used in computing the percent of minimum speed
    Private MinSpeedDifference As Double = 0.004 '.4 percent
    ''' <summary>
    ''' Factor for scaling a speed up by the minimum difference, e.g. 1000 * 1.004 = 1004.
    ''' </summary>
    Private MinSpeedDifferenceMultiplier As Double = 1 + MinSpeedDifference
    ''' <summary>
    ''' Holds the last value given to BlankMap.
    ''' </summary>
    Private InitMMap As Boolean = True
    ''' <summary>
    ''' Re-entrancy guard for UpdateUserInterface. It starts False and is turned on by
    ''' SetUIDefaults; ReadFromEE turns it off while it sets controls.
    ''' </summary>
    Private EnableUIUpdates As Boolean

#End Region

    ''' <summary>
    ''' True only while ReadFromEE is copying values into the controls.
    ''' </summary>
    Private ReadingFromEE As Boolean = False

    Protected m_EE As ECM_Objects.UserMemoryCR142Lorrovex = Nothing 'Saves an extra conversion every time the user memory object is considered

#Region "Dispose & Constructor"

    ''' <summary>
    ''' Assigns through the EE property rather than the field, so the setter's read and UI refresh
    ''' also run.
    ''' </summary>
    Private Sub New()
        MyBase.New()
        EE = New ECM_Objects.UserMemoryCR142Lorrovex("")
    End Sub

    ''' <summary>
    ''' Order matters: the controls must exist and the grid styles must be set before EE is assigned
    ''' last, because the EE setter immediately reads into and refreshes those controls.
    ''' </summary>
    Public Sub New(ByVal EE As ECM_Objects.UserMemoryCR142Lorrovex, ByVal ecmApp As ECM_Toolbox_Application.ECMApplication)
        MyBase.New()
        Me.InitializeComponent()
        Call SetUIDefaults()
        Me.App = ecmApp
        Me.EE = EE
    End Sub

#End Region

    ''' <summary>
    ''' The getter widens the typed field to the base type. The setter ignores Nothing and keeps the
    ''' current object. A UserMemory that is not the CR142 Lorrovex subtype makes DirectCast throw.
    ''' After storing, it loads the controls and then lays out the tabs.
    ''' </summary>
    Public Overrides Property EE() As ECM_Objects.UserMemory
        Get
            Return Me.m_EE
        End Get
        Set(ByVal Value As ECM_Objects.UserMemory)
            If (Not Value Is Nothing) Then
                m_EE = DirectCast(Value, ECM_Objects.UserMemoryCR142Lorrovex)
                ReadFromEE()
                UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.neither_operating_mode_is_active)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter always triggers a UI refresh. The getter only returns the stored flag.
    ''' </summary>
    Public Property ZALVOLORUser() As Boolean
        Get
            Return m_ZALVOLORUser
        End Get
        Set(ByVal Value As Boolean)
            m_ZALVOLORUser = Value
            UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.neither_operating_mode_is_active)
        End Set
    End Property

    ''' <summary>
    ''' Passes the same flag to both child signal controls and keeps a copy in InitMMap.
    ''' </summary>
    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal value As Boolean)
            Me.InitMMap = value
            Ctl_Configure_PWMSignal_CR1421.BlankMap = value
            Ctl_Configure_DiscreteSignal_CR1421.BlankMap = value
        End Set
    End Property

    ''' <summary>
    ''' Locks every combo box, both child controls, the taps grid and the help box. Nothing in this
    ''' class turns them back on.
    ''' </summary>
    Public Overrides Sub DisableInteraction()
        cboBraking.Enabled = False
        cboHP.Enabled = False
        cboInputType.Enabled = False
        cboInputVoltage.Enabled = False
        cboMode.Enabled = False
        cboNumTaps.Enabled = False
        cboPgmVolts.Enabled = False
        cboReportSpeedOutput.Enabled = False
        cboSpeedRange.Enabled = False

        Me.Ctl_Configure_DiscreteSignal_CR1421.DisableInteraction()
        Me.Ctl_Configure_PWMSignal_CR1421.DisableInteraction()

        tapsgrid.AllowEditing = False
        txtHelp.Enabled = False
    End Sub

    ''' <summary>
    ''' Updates are off while the grid styles are added. "Locked" is a copy of "Normal" with a
    ''' different background. The braking default is set after updates are back on.
    ''' </summary>
    Private Sub SetUIDefaults()

        EnableUIUpdates = False

        With tapsgrid
            .Styles.Add("Locked", .Styles("Normal")).BackColor = Color.LightSteelBlue
            .Styles.Add("MyList")
            .Styles.Add("MyList2")
        End With

        EnableUIUpdates = True

        cboBraking.Text = "No"
    End Sub

    ''' <summary>
    ''' Returns at once if a refresh is already running or updates are suspended. This stops
    ''' handlers fired by its own tab and EE changes from looping back in. The EE GUID auto-update
    ''' flag is turned off for the duration and restored at the end.
    ''' </summary>
    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.neither_operating_mode_is_active)
        If Not EnableUIUpdates Then Exit Sub
        EnableUIUpdates = False

        Dim currentGUIDAutoUpdateAllowed As Boolean
        If Not Me.EE Is Nothing Then
            currentGUIDAutoUpdateAllowed = EE.GUIDAutoUpdateAllowed
            EE.GUIDAutoUpdateAllowed = False
        End If

        ' Discrete sets tach output and the discrete layout; Variable disables output and shows
        ' the PWM layout; Autoswitch does both layouts. Any other text, including an empty one
        ' when nothing is selected, leaves both the output state and the tabs unchanged.
        Select Case cboMode.Text
            Case "Discrete Speeds"
                EE.OutputState = ECM_Objects.UserMemory.Output_Mode.OutputMode_Tach
                UpdateUIForDiscreteSpeedMode()
            Case "Variable Speed"
                EE.OutputState = ECM_Objects.UserMemory.Output_Mode.OutputMode_Disabled
                UpdateUIForVariableSpeedMode()
            Case "Autoswitch"
                EE.OutputState = ECM_Objects.UserMemory.Output_Mode.OutputMode_Tach
                UpdateUIForDiscreteSpeedMode()
                UpdateUIForVariableSpeedMode()
        End Select

        ' Runs after the tab layout, so only the children whose tabs are currently present receive
        ' EE.
        UpdateTabDisplay()

        'Clean up
        EnableUIUpdates = True
        ' Set to True whatever mode was chosen.
        EE.Constant_Speed_Mode = True

        If Not Me.EE Is Nothing Then
            EE.GUIDAutoUpdateAllowed = currentGUIDAutoUpdateAllowed
        End If

    End Sub

    ''' <summary>
    ''' Puts the PWM tab first. In Autoswitch it also keeps the discrete tab at position 1; in any
    ''' other mode it removes the discrete tab. The input-type controls are hidden in both branches.
    ''' </summary>
    Private Sub UpdateUIForVariableSpeedMode()

        If Not Me.TabControl1.TabPages.Contains(Me.tabPWM) Then
            InsertTabAt(Me.tabPWM, 0)
        End If

        If Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Autoswitch") Then
            lblInputType.Visible = False
            cboInputType.Visible = False
            lblInTypeExpl.Visible = False

            If Not Me.TabControl1.TabPages.Contains(Me.TabDisc) Then
                InsertTabAt(Me.TabDisc, 1)
            End If
        Else
            lblInputType.Visible = False
            cboInputType.Visible = False
            lblInTypeExpl.Visible = False

            If Me.TabControl1.TabPages.Contains(Me.TabDisc) Then
                Me.TabControl1.TabPages.Remove(Me.TabDisc)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Makes sure the discrete tab is present at position 1, clamped to the end if there are fewer
    ''' tabs. The PWM tab is kept at position 0 only in Autoswitch and is removed otherwise. The
    ''' input-type controls are always hidden.
    ''' </summary>
    Private Sub UpdateUIForDiscreteSpeedMode()

        'Allow us to edit discrete speed settings
        If Not Me.TabControl1.TabPages.Contains(Me.TabDisc) Then
            InsertTabAt(Me.TabDisc, 1)
        End If

        If Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Autoswitch") Then
            If Not Me.TabControl1.TabPages.Contains(Me.tabPWM) Then
                InsertTabAt(Me.tabPWM, 0)
            End If
        ElseIf Me.TabControl1.TabPages.Contains(Me.tabPWM) Then
            Me.TabControl1.TabPages.Remove(Me.tabPWM)
        End If

        lblInputType.Visible = False
        cboInputType.Visible = False
        lblInTypeExpl.Visible = False
    End Sub


    ''' <summary>
    ''' Searches only the direct children of each tab page, matching both type and name. A child
    ''' whose tab has been removed keeps whatever EE it had before.
    ''' </summary>
    Private Sub UpdateTabDisplay()

        If Me.EE Is Nothing Then Exit Sub

        ' Exit For leaves only the inner loop, so the scan continues with the next tab page.
        For Each _i As TabPage In Me.TabControl1.TabPages
            For Each _ctl As Control In _i.Controls
                If _ctl.GetType Is GetType(Ctl_Configure_PWMSignal_CR142_Lorrovex) And _ctl.Name = "Ctl_Configure_PWMSignal_CR1421" Then

                    Me.Ctl_Configure_PWMSignal_CR1421.EE = Me.EE
                    Exit For
                ElseIf _ctl.GetType Is GetType(Ctl_Configure_DiscreteSignal_CR142_Lorrovex) And _ctl.Name = "Ctl_Configure_DiscreteSignal_CR1421" Then

                    Me.Ctl_Configure_DiscreteSignal_CR1421.EE = Me.EE
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the nine horsepower entries and trims them by voltage. "115Vac" leaves 8 entries
    ''' (drops 1 HP). "460Vac" leaves 6 entries (drops both 1/5 entries and 1 HP). Any other text
    ''' keeps all nine.
    ''' </summary>
    Private Sub UpdateAvailableHPs()
        cboHP.Items.Clear()
        cboHP.Items.Add("1/5 (Up to 1200 RPM)")
        cboHP.Items.Add("1/5 (Up to 1800 RPM)")
        cboHP.Items.Add("1/3 (Up to 1200 RPM)")
        cboHP.Items.Add("1/3 (Up to 1800 RPM)")
        cboHP.Items.Add("1/2 (Up to 1200 RPM)")
        cboHP.Items.Add("1/2 (Up to 1800 RPM)")
        cboHP.Items.Add("3/4 (Up to 1200 RPM)")
        cboHP.Items.Add("3/4 (Up to 1800 RPM)")
        cboHP.Items.Add("1 (Up to 1200 RPM)")

        If cboPgmVolts.Text = "115Vac" Then
            cboHP.Items.Remove("1 (Up to 1200 RPM)")
        ElseIf cboPgmVolts.Text = "460Vac" Then
            cboHP.Items.Remove("1/5 (Up to 1200 RPM)")
            cboHP.Items.Remove("1/5 (Up to 1800 RPM)")
            cboHP.Items.Remove("1 (Up to 1200 RPM)")
        End If


        ' Detached so the selection made below does not run the handler and write horsepower and
        ' speed range back into EE.
        RemoveHandler cboHP.SelectedValueChanged, AddressOf cboHP_SelectedValueChanged

        ' The 1/40 values match no entry, so they fall through to the default below, as does any
        ' value whose entry was trimmed.
        Select Case EE.Horsepower
            Case ECM_Objects.UserMemory.HP.Horsepower_1
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.Horsepower_3over4
                cboHP.SelectedIndex = cboHP.Items.IndexOf("3/4 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.Horsepower_N3over4
                cboHP.SelectedIndex = cboHP.Items.IndexOf("3/4 (Up to 1800 RPM)")
            Case ECM_Objects.UserMemory.HP.Horsepower_1over2
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/2 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.Horsepower_N1over2
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/2 (Up to 1800 RPM)")
            Case ECM_Objects.UserMemory.HP.Horsepower_1over3
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/3 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.Horsepower_N1over3
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/3 (Up to 1800 RPM)")
            Case ECM_Objects.UserMemory.HP.Horsepower_1over5
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/5 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.Horsepower_N1over5
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/5 (Up to 1800 RPM)")
            Case ECM_Objects.UserMemory.HP.Horsepower_1over40
            Case ECM_Objects.UserMemory.HP.Horsepower_N1over40
        End Select

        ' For example, at 460Vac with EE at Horsepower_1over5, IndexOf returns -1, so index 0
        ' ("1/3 (Up to 1200 RPM)") is shown. EE is not changed, because the handler is detached.
        If cboHP.SelectedIndex = -1 Then
            cboHP.SelectedIndex = 0
        End If

        AddHandler cboHP.SelectedValueChanged, AddressOf cboHP_SelectedValueChanged
    End Sub

    ''' <summary>
    ''' This also runs when ReadFromEE selects an item. The EE writes still happen then, but
    ''' UpdateUserInterface returns immediately because updates are disabled. Autoswitch changes
    ''' only the output state and leaves OpMode as it was.
    ''' </summary>
    Private Sub cboMode_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMode.SelectedValueChanged
        Select Case cboMode.Text
            Case "Discrete Speeds"
                EE.OpMode = ECM_Objects.UserMemory.OperatingMode.Discrete_Speed_Mode_Active
                EE.OutputState = ECM_Objects.UserMemory.Output_Mode.OutputMode_Tach
            Case "Variable Speed"
                EE.OpMode = ECM_Objects.UserMemory.OperatingMode.Constant_Speed_Mode_Active
                EE.OutputState = ECM_Objects.UserMemory.Output_Mode.OutputMode_Disabled
            Case "Autoswitch"
                EE.OutputState = ECM_Objects.UserMemory.Output_Mode.OutputMode_Tach
        End Select
        EE.Constant_Speed_Mode = True

        UpdateUserInterface()
    End Sub

    Private Sub cboReportSpeedOutput_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReportSpeedOutput.SelectedValueChanged
        ' "Yes" turns on tach output; any other text disables it.
        If cboReportSpeedOutput.Text = "Yes" Then EE.OutputState = ECM_Objects.UserMemory.Output_Mode.OutputMode_Tach Else EE.OutputState = ECM_Objects.UserMemory.Output_Mode.OutputMode_Disabled
    End Sub

    ''' <summary>
    ''' Each entry sets a horsepower value and a speed range: "1200 RPM" entries give Low and "1800
    ''' RPM" entries give High. Text matching no entry changes nothing. The speed range combo is not
    ''' updated here.
    ''' </summary>
    Private Sub cboHP_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHP.SelectedValueChanged
        Select Case cboHP.Text
            Case "1/5 (Up to 1200 RPM)"
                EE.Horsepower = ECM_Objects.UserMemory.HP.Horsepower_1over5
                DirectCast(EE, ECM_Objects.UserMemoryCR142Lorrovex).SpeedRange = ECM_Objects.UserMemory.Speed_Range.Low
            Case "1/5 (Up to 1800 RPM)"
                EE.Horsepower = ECM_Objects.UserMemory.HP.Horsepower_N1over5
                DirectCast(EE, ECM_Objects.UserMemoryCR142Lorrovex).SpeedRange = ECM_Objects.UserMemory.Speed_Range.High
            Case "1/3 (Up to 1200 RPM)"
                EE.Horsepower = ECM_Objects.UserMemory.HP.Horsepower_1over3
                DirectCast(EE, ECM_Objects.UserMemoryCR142Lorrovex).SpeedRange = ECM_Objects.UserMemory.Speed_Range.Low
            Case "1/3 (Up to 1800 RPM)"
                EE.Horsepower = ECM_Objects.UserMemory.HP.Horsepower_N1over3
                DirectCast(EE, ECM_Objects.UserMemoryCR142Lorrovex).SpeedRange = ECM_Objects.UserMemory.Speed_Range.High
            Case "1/2 (Up to 1200 RPM)"
                EE.Horsepower = ECM_Objects.UserMemory.HP.Horsepower_1over2
                DirectCast(EE, ECM_Objects.UserMemoryCR142Lorrovex).SpeedRange = ECM_Objects.UserMemory.Speed_Range.Low
            Case "1/2 (Up to 1800 RPM)"
                EE.Horsepower = ECM_Objects.UserMemory.HP.Horsepower_N1over2
                DirectCast(EE, ECM_Objects.UserMemoryCR142Lorrovex).SpeedRange = ECM_Objects.UserMemory.Speed_Range.High
            Case "3/4 (Up to 1200 RPM)"
                EE.Horsepower = ECM_Objects.UserMemory.HP.Horsepower_3over4
                DirectCast(EE, ECM_Objects.UserMemoryCR142Lorrovex).SpeedRange = ECM_Objects.UserMemory.Speed_Range.Low
            Case "3/4 (Up to 1800 RPM)"
                EE.Horsepower = ECM_Objects.UserMemory.HP.Horsepower_N3over4
                DirectCast(EE, ECM_Objects.UserMemoryCR142Lorrovex).SpeedRange = ECM_Objects.UserMemory.Speed_Range.High
            Case "1 (Up to 1200 RPM)"
                EE.Horsepower = ECM_Objects.UserMemory.HP.Horsepower_1
                DirectCast(EE, ECM_Objects.UserMemoryCR142Lorrovex).SpeedRange = ECM_Objects.UserMemory.Speed_Range.Low
        End Select
    End Sub

    Private Sub cboPgmVolts_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPgmVolts.SelectedValueChanged
        ' Horsepower is captured before the voltage writes and put back afterwards, so the earlier
        ' choice survives them.
        Dim hp = EE.Horsepower

        EE.ProgramExpectedVoltage(True, "") = cboPgmVolts.Text

        ' For example, "460Vac" gives Both_Voltages; "115Vac" or any text without "460" gives
        ' Volts_24_or_lower.
        If EE.ProgramExpectedVoltage(True, "").Contains("460") Then
            EE.ProgramExpectedInputVoltage = ECM_Objects.UserMemory.Ctl_Voltage_Level.Both_Voltages
        Else
            EE.ProgramExpectedInputVoltage = ECM_Objects.UserMemory.Ctl_Voltage_Level.Volts_24_or_lower
        End If

        ' ReadFromEE and UpdateUserInterface clear this flag, so a voltage set during them
        ' produces no new GUID.
        If EE.GUIDAutoUpdateAllowed Then EE.GUID_ee = Guid.NewGuid()
        EE.Horsepower = hp

        ' The entries are rebuilt before the refresh so the list matches the new voltage.
        UpdateAvailableHPs()
        UpdateUserInterface()
    End Sub

    Private Sub cboInputType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInputType.SelectedValueChanged

    End Sub

#Region "Substituted form methods"

#Region "Insert Tabs"
    ''' <summary>
    ''' Clamps position to 0..Count, appends the page, then moves each page that was at or after the
    ''' target to the end, so they end up behind the new page. For example, [A,B,C] with X at 1:
    ''' append gives [A,B,C,X]; moving B gives [A,C,X,B]; moving C gives [A,X,B,C].
    ''' </summary>
    Private Sub InsertTabAt(ByVal whatTab As TabPage, ByVal position As Integer)
        Dim insertAt As Integer

        'set the insert position
        If position > Me.TabControl1.TabPages.Count Then
            insertAt = Me.TabControl1.TabPages.Count
        ElseIf position < 0 Then
            insertAt = 0
        Else
            insertAt = position
        End If

        'add the tab to the end
        Me.TabControl1.TabPages.Add(whatTab)

        'do the insert
        If insertAt < Me.TabControl1.TabPages.Count - 1 Then
            ' Runs Count - 1 - insertAt times; each pass takes whatever page is currently at
            ' insertAt.
            For i As Integer = insertAt To Me.TabControl1.TabPages.Count - 2
                Dim myTab As TabPage = Me.TabControl1.TabPages(insertAt)
                Me.TabControl1.TabPages.Remove(myTab)
                Me.TabControl1.TabPages.Add(myTab)
            Next i
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Moving ActiveControl takes focus from the focused control, which raises its leave and
    ''' validation events. A different target is used when cboHP already has focus, so focus
    ''' actually moves.
    ''' </summary>
    Public Sub ForceValidation()
        If (Me.ActiveControl Is Me.cboHP) Then
            Me.ActiveControl = Me.cboNumTaps
        Else
            Me.ActiveControl = Me.cboPgmVolts
        End If
    End Sub

    ''' <summary>
    ''' Saves the GUID auto-update flag, then suspends UI refreshes and GUID updates while the
    ''' controls are loaded from EE. Both are restored at the end of the Try block.
    ''' </summary>
    Protected Overrides Sub ReadFromEE()
        Dim oldReadFromFile As Boolean

        oldReadFromFile = EE.GUIDAutoUpdateAllowed

        Try
            EE.GUIDAutoUpdateAllowed = False
            EnableUIUpdates = False
            ReadingFromEE = True

            ' The list gets "Discrete Speeds" only when EE allows discrete mode; otherwise it
            ' stays empty.
            cboMode.Items.Clear()
            If EE.Discrete_Mode_Allowed Then
                cboMode.Items.Add("Discrete Speeds")
            End If

            If cboMode.Items.Count > 1 Then
                cboMode.Enabled = True
            Else
                cboMode.Enabled = False
            End If

            ' If the item is absent, IndexOf returns -1 and the selection is cleared.
            cboMode.SelectedIndex = cboMode.Items.IndexOf("Discrete Speeds")

            ' Matches on the first digit found, in this order. "115Vac" gives index 0, "230Vac"
            ' gives 1 (no "1"), and "460Vac" gives 2. Text with none of these digits keeps the
            ' current selection.
            If EE.ProgramExpectedVoltage(True, "").ToLower.IndexOf("1") <> -1 Then
                cboPgmVolts.SelectedIndex = 0
            ElseIf EE.ProgramExpectedVoltage(True, "").ToLower.IndexOf("2") <> -1 Then
                cboPgmVolts.SelectedIndex = 1
            ElseIf EE.ProgramExpectedVoltage(True, "").ToLower.IndexOf("4") <> -1 Then
                cboPgmVolts.SelectedIndex = 2
            End If

            ' Shows the stored horsepower; the 1/40 values leave the text as it is.
            Select Case EE.Horsepower
                Case ECM_Objects.UserMemory.HP.Horsepower_1
                    cboHP.Text = "1 (Up to 1200 RPM)"
                Case ECM_Objects.UserMemory.HP.Horsepower_3over4
                    cboHP.Text = "3/4 (Up to 1200 RPM)"
                Case ECM_Objects.UserMemory.HP.Horsepower_N3over4
                    cboHP.Text = "3/4 (Up to 1800 RPM)"
                Case ECM_Objects.UserMemory.HP.Horsepower_1over2
                    cboHP.Text = "1/2 (Up to 1200 RPM)"
                Case ECM_Objects.UserMemory.HP.Horsepower_N1over2
                    cboHP.Text = "1/2 (Up to 1800 RPM)"
                Case ECM_Objects.UserMemory.HP.Horsepower_1over3
                    cboHP.Text = "1/3 (Up to 1200 RPM)"
                Case ECM_Objects.UserMemory.HP.Horsepower_N1over3
                    cboHP.Text = "1/3 (Up to 1800 RPM)"
                Case ECM_Objects.UserMemory.HP.Horsepower_1over5
                    cboHP.Text = "1/5 (Up to 1200 RPM)"
                Case ECM_Objects.UserMemory.HP.Horsepower_N1over5
                    cboHP.Text = "1/5 (Up to 1800 RPM)"
                Case ECM_Objects.UserMemory.HP.Horsepower_1over40
                Case ECM_Objects.UserMemory.HP.Horsepower_N1over40
            End Select

            ' Needs the typed object because SpeedRange is read through the CR142 Lorrovex
            ' subtype. Any value other than Low or High leaves the text unchanged.
            Select Case DirectCast(EE, ECM_Objects.UserMemoryCR142Lorrovex).SpeedRange
                Case ECM_Objects.UserMemory.Speed_Range.Low
                    cboSpeedRange.Text = "Low"
                Case ECM_Objects.UserMemory.Speed_Range.High
                    cboSpeedRange.Text = "High"
            End Select
            EnableUIUpdates = True
            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = oldReadFromFile
        Catch ex As Exception
            ' Any failure while loading is rethrown as a configuration exception, with the
            ' original exception as its inner exception.
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub


#Region "GotFocus Help Text"
    ''' <summary>
    ''' Each GotFocus handler copies that control's tooltip text into the help box.
    ''' </summary>
    Private Sub cboMode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMode.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(Me.cboMode)
    End Sub

    Private Sub cboHP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHP.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(Me.cboHP)
    End Sub

    Private Sub cboInputType_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInputType.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(Me.cboInputType)
    End Sub

    Private Sub cboPgmVolts_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(Me.cboPgmVolts)
    End Sub

    Private Sub cboBraking_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBraking.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(Me.cboBraking)
    End Sub
#End Region

#End Region

#Region "IConfigurationTab"

    ''' <summary>
    ''' Shows the text given by the caller in the motor type label.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            Me.lblMotorType.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Shows the image given by the caller in the picture box.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeImage() As System.Drawing.Image
        Set(ByVal value As System.Drawing.Image)
            Me.PictureBox1.Image = value
        End Set
    End Property

#End Region

End Class
