' Edits a CR142 ICE user-memory object (EE) through combo boxes, a rescue-mode panel and two child
' signal-configuration controls hosted on tabs. Assigning EE loads the controls from it in
' ReadFromEE. UpdateUserInterface then chooses which tabs and fields are shown from the selected
' mode. Selection handlers write choices back into EE and call UpdateUserInterface again.
' EnableUIUpdates guards those refreshes against re-entry. EE.GUIDAutoUpdateAllowed is saved,
' forced False and restored around them, so filling or refreshing controls does not stamp a new
' GUID.
Option Strict On
Option Explicit On
Imports ECM_Objects

Public Class Customer_Configuration_CR142_ICE
    Private Const SP_FORMAT As String = "0"
    Private Const PCT_FORMAT As String = "0.0"
    'Constants for ScaleFactor and ShiftFactor definiton - changed Nov 2013
    Const nvBscale As Integer = 1
    Const nvBshift As Integer = 0

    Private m_ZALVOLORUser As Boolean = False
    ''' <summary>
    ''' Inclusive RPM bounds checked by txtRescueModeSpeed_Validating; an entry of 199 or 2974 is
    ''' rejected.
    ''' </summary>
    Private MinSpeed As Single = 200
    Private MaxSpeed As Single = 2973
    Private SpeedRgThreshold As Single = 1489
    ''' <summary>
    ''' Field initializers run in declaration order, so MaxSpeed and MinSpeed are already set here:
    ''' (2973 - 200) / 100 = 27.73 RPM per percent.
    ''' </summary>
    Private PercentStep As Double = (MaxSpeed - MinSpeed) / 100
    Private MinSpeedDifference As Double = 0.004            '0.4% spread between Min and Max
    ''' <summary>
    ''' With the 0.004 spread this evaluates to 1.004.
    ''' </summary>
    Private MinSpeedDifferenceMultiplier As Double = 1.000 + MinSpeedDifference
    Private InitMMap As Boolean = True
    ''' <summary>
    ''' Starts False and becomes True only at the end of SetUIDefaults. While it is False,
    ''' UpdateUserInterface does nothing, so handlers fired during a refresh or during ReadFromEE
    ''' cannot start a nested refresh.
    ''' </summary>
    Private EnableUIUpdates As Boolean
    ''' <summary>
    ''' True only while ReadFromEE is filling the controls.
    ''' </summary>
    Private ReadingFromEE As Boolean = False
    Protected m_EE As UserMemoryCR142ICE = Nothing
    ''' <summary>
    ''' Builds a default UserMemoryCR142ICE and routes it through the EE setter, so ReadFromEE and
    ''' UpdateUserInterface run on it.
    ''' </summary>
    Private Sub New()
        MyBase.New()

        Me.EE = New ECM_Objects.UserMemoryCR142ICE("")
    End Sub
    ''' <summary>
    ''' Order matters here. InitializeComponent creates the grid that SetUIDefaults styles.
    ''' SetUIDefaults then leaves EnableUIUpdates True, so the UpdateUserInterface call made by the
    ''' EE setter actually runs.
    ''' </summary>
    Public Sub New(ByVal EE As UserMemoryCR142ICE, ByVal ecmApp As ECM_Toolbox_Application.ECMApplication)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.SetUIDefaults()
        Me.App = ecmApp

        Me.EE = EE

    End Sub
    ''' <summary>
    ''' Exposed as the base UserMemory type. The setter casts to UserMemoryCR142ICE, so assigning
    ''' any other UserMemory subtype throws an InvalidCastException. Assigning Nothing is ignored
    ''' and keeps the current object.
    ''' </summary>
    Public Overrides Property EE() As ECM_Objects.UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal Value As ECM_Objects.UserMemory)
            If Value IsNot Nothing Then

                m_EE = CType(Value, ECM_Objects.UserMemoryCR142ICE)

                'Fill in values on the user interface
                Me.ReadFromEE()

                ' ReadFromEE must run first, because UpdateUserInterface decides the layout from
                ' cboMode.Text, which ReadFromEE sets from EE.OpMode.
                Me.UpdateUserInterface()

            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter forwards the flag to the discrete-signal child control before refreshing, so the
    ''' child already holds the new value when the layout is rebuilt.
    ''' </summary>
    Public Property ZALVOLORUser() As Boolean
        Get
            Return m_ZALVOLORUser
        End Get
        Set(ByVal Value As Boolean)
            m_ZALVOLORUser = Value
            Me.Ctl_Configure_DiscreteSignal_CR142_Ice1.ZALVOLORUser = Me.ZALVOLORUser
            Me.UpdateUserInterface()
        End Set
    End Property
    ''' <summary>
    ''' Stores the flag in InitMMap and passes the same value to both child signal controls.
    ''' </summary>
    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal Value As Boolean)
            InitMMap = Value
            Me.Ctl_Configure_PWMSignal_CR142_Ice1.BlankMap = Value
            Me.Ctl_Configure_DiscreteSignal_CR142_Ice1.BlankMap = Value
        End Set
    End Property
    ''' <summary>
    ''' Keeps EnableUIUpdates False while it runs. "Locked" copies the grid's "Normal" style with a
    ''' LightSteelBlue background; "MyList" and "MyList2" are added with default settings.
    ''' </summary>
    Private Sub SetUIDefaults()
        EnableUIUpdates = False
        'grid setup
        ' Create and initialize style to gray disabled cell
        Dim s As C1.Win.C1FlexGrid.CellStyle = Me.tapsgrid.Styles.Add("Locked", Me.tapsgrid.Styles("Normal"))
        s.BackColor = System.Drawing.Color.LightSteelBlue
        Dim lst As C1.Win.C1FlexGrid.CellStyle = Me.tapsgrid.Styles.Add("MyList")
        Dim lst2 As C1.Win.C1FlexGrid.CellStyle = Me.tapsgrid.Styles.Add("MyList2")
        EnableUIUpdates = True
    End Sub
    ''' <summary>
    ''' Runs only when EnableUIUpdates is True and clears it while running, so any handler triggered
    ''' by control changes here returns at once. Each pass writes EE.OutputState from cboMode.Text
    ''' and sets EE.Constant_Speed_Mode True. This overwrites whatever
    ''' cboReportSpeedOutput_SelectedValueChanged stored; for example, in Digital Serial Interface
    ''' mode a refresh after choosing "Yes" leaves OutputState at Discrete.
    ''' </summary>
    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As UserMemory.OperatingMode = UserMemory.OperatingMode.NotConstantSpeed)
        Dim blnSaveAutoUpdate As Boolean
        If EnableUIUpdates Then
            EnableUIUpdates = False

            'save original value of EE.GUIDAutoUpdateAllowd and set to false (do not auto update guid)
            If EE IsNot Nothing Then
                blnSaveAutoUpdate = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False
            End If

            ' ReadFromEE fills cboMode with only "Digital Serial Interface" and "Variable Speed",
            ' so "Discrete Speeds" and "Autoswitch" match only when other items are added to the
            ' list.
            Select Case cboMode.Text
                Case "Digital Serial Interface"
                    'switch mode
                    EE.OutputState = UserMemory.Output_Mode.Discrete
                    UpdateUIForEVRALIXMode()
                Case "Discrete Speeds"
                    'switch mode
                    EE.OutputState = UserMemory.Output_Mode.Discrete
                    UpdateUIForDiscreteSpeedMode()
                Case "Variable Speed"
                    'switch mode
                    EE.OutputState = UserMemory.Output_Mode.Constant
                    UpdateUIForVariableSpeedMode()
                Case "Autoswitch"
                    'switch mode
                    EE.OutputState = UserMemory.Output_Mode.Discrete
                    ' The discrete update runs before the variable one, so its hiding of
                    ' pnlRescueMode is undone. Autoswitch therefore ends with the rescue panel
                    ' shown and both tabs present, PWM first.
                    UpdateUIForDiscreteSpeedMode()
                    UpdateUIForVariableSpeedMode()
            End Select
            UpdateTabDisplay()

            EnableUIUpdates = True
            EE.Constant_Speed_Mode = True
            'restore GUIDAutoUpdateAllowed value
            If EE IsNot Nothing Then
                EE.GUIDAutoUpdateAllowed = blnSaveAutoUpdate
            End If

        End If
    End Sub
    ''' <summary>
    ''' Ensures the PWM tab sits at position 0 and hands it the current EE when newly inserted. In
    ''' Autoswitch it also keeps the discrete tab; otherwise it removes that tab. The rescue speed
    ''' box and its label follow chkRescueMode.Checked.
    ''' </summary>
    Private Sub UpdateUIForVariableSpeedMode()
        If Not TabControl1.TabPages.Contains(Me.tabPWM) Then
            InsertTabAt(Me.tabPWM, 0)
            Me.Ctl_Configure_PWMSignal_CR142_Ice1.EE = CType(EE, UserMemoryCR142ICE)
        End If

        If Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Autoswitch") Then
            'autoswitch mode
            Me.lblInputType.Visible = False
            Me.cboInputType.Visible = False
            Me.lblInTypeExpl.Visible = False

            If Not TabControl1.TabPages.Contains(Me.TabDisc) Then
                InsertTabAt(Me.TabDisc, 1)
                Me.Ctl_Configure_DiscreteSignal_CR142_Ice1.EE = CType(EE, UserMemoryCR142ICE)
            End If
        Else
            'not autoswitch mode - must be variable speed mode
            Me.lblInputType.Visible = False
            Me.cboInputType.Visible = False
            Me.lblInTypeExpl.Visible = False

            If TabControl1.TabPages.Contains(Me.TabDisc) Then
                TabControl1.TabPages.Remove(Me.TabDisc)
            End If
        End If

        Me.TabControl1.Visible = True
        Me.lblBraking.Visible = True
        Me.cboBraking.Visible = True
        'Rescue Mode elements are made visible for Variable Speed Mode.
        Me.pnlRescueMode.Visible = True
        Me.txtRescueModeSpeed.Visible = Me.chkRescueMode.Checked
        Me.lblRescueMode.Visible = Me.chkRescueMode.Checked
    End Sub
    ''' <summary>
    ''' Counterpart of UpdateUIForVariableSpeedMode for the discrete tab. The discrete tab is
    ''' requested at position 1, which is clamped to 0 when the control has no pages. The PWM tab is
    ''' kept only in Autoswitch, and the rescue panel is hidden.
    ''' </summary>
    Private Sub UpdateUIForDiscreteSpeedMode()
        If Not TabControl1.TabPages.Contains(Me.TabDisc) Then
            InsertTabAt(Me.TabDisc, 1)
            Me.Ctl_Configure_DiscreteSignal_CR142_Ice1.EE = CType(EE, UserMemoryCR142ICE)
        End If
        If Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Autoswitch") Then
            'autoswitch mode
            If Not TabControl1.TabPages.Contains(Me.tabPWM) Then
                InsertTabAt(Me.tabPWM, 0)
                Me.Ctl_Configure_PWMSignal_CR142_Ice1.EE = CType(EE, UserMemoryCR142ICE)
            End If
        Else
            'not autoswitch mode
            If TabControl1.TabPages.Contains(Me.tabPWM) Then
                TabControl1.TabPages.Remove(Me.tabPWM)
            End If
        End If
        Me.lblInputType.Visible = False
        Me.cboInputType.Visible = False
        Me.lblInTypeExpl.Visible = False
        Me.TabControl1.Visible = True
        Me.lblBraking.Visible = True
        Me.cboBraking.Visible = True
        'Rescue Mode elements are not visible for Discrete Speed Mode.
        Me.pnlRescueMode.Visible = False
    End Sub
    ''' <summary>
    ''' Serial interface mode uses neither signal tab, so both are removed and the tab control and
    ''' braking fields are hidden.
    ''' </summary>
    Private Sub UpdateUIForEVRALIXMode()
        If TabControl1.TabPages.Contains(Me.tabPWM) Then
            TabControl1.TabPages.Remove(Me.tabPWM)
        End If
        If TabControl1.TabPages.Contains(Me.TabDisc) Then
            TabControl1.TabPages.Remove(Me.TabDisc)
        End If

        Me.lblInputType.Visible = False
        Me.cboInputType.Visible = False
        Me.lblInTypeExpl.Visible = False
        Me.TabControl1.Visible = False
        Me.lblBraking.Visible = False
        Me.cboBraking.Visible = False
    End Sub

    ''' <summary>
    ''' Re-links each child signal control on the shown tabs to EE, matching both its type and its
    ''' designer name. Exit For leaves only the inner loop over one tab's controls; the outer loop
    ''' still visits every remaining tab.
    ''' </summary>
    Private Sub UpdateTabDisplay()
        If EE Is Nothing Then Exit Sub

        Dim obj As Object
        Dim objctl As Control

        For Each obj In TabControl1.TabPages
            Dim tabp As TabPage = CType(obj, TabPage)

            For Each objctl In tabp.Controls
                If objctl.GetType Is GetType(Ctl_Configure_PWMSignal_CR142_Ice) And objctl.Name = "Ctl_Configure_PWMSignal_CR142_Ice1" Then
                    Me.Ctl_Configure_PWMSignal_CR142_Ice1.EE = CType(EE, UserMemoryCR142ICE)
                    If Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Variable Speed") Then
                        Exit For
                    End If
                ElseIf objctl.GetType Is GetType(Ctl_Configure_DiscreteSignal_CR142_Ice) And objctl.Name = "Ctl_Configure_DiscreteSignal_CR142_Ice1" Then
                    Me.Ctl_Configure_DiscreteSignal_CR142_Ice1.EE = CType(EE, UserMemoryCR142ICE)
                    If Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Discrete Speeds") Then
                        Exit For
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the full nine-entry horsepower list, then drops entries not offered at the
    ''' programmed voltage: 120Vac loses 1 HP, while 460Vac loses both 1/5 entries and 1 HP.
    ''' Selecting by EE.Horsepower gives SelectedIndex -1 (no selection) when the matching entry was
    ''' removed, e.g. One_Fifth at 460Vac. The Five_Eigth cases also leave the cleared list with no
    ''' selection.
    ''' </summary>
    Private Sub UpdateAvailableHPs()
        Me.cboHP.Items.Clear()
        Me.cboHP.Items.Add("1/5 (Up to 1200 RPM)")
        Me.cboHP.Items.Add("1/5 (Up to 1800 RPM)")
        Me.cboHP.Items.Add("1/3 (Up to 1200 RPM)")
        Me.cboHP.Items.Add("1/3 (Up to 1800 RPM)")
        Me.cboHP.Items.Add("1/2 (Up to 1200 RPM)")
        Me.cboHP.Items.Add("1/2 (Up to 1800 RPM)")
        Me.cboHP.Items.Add("3/4 (Up to 1200 RPM)")
        Me.cboHP.Items.Add("3/4 (Up to 1800 RPM)")
        Me.cboHP.Items.Add("1 (Up to 1200 RPM)")
        If Me.cboPgmVolts.Text = "120Vac" Then
            Me.cboHP.Items.Remove("1 (Up to 1200 RPM)")
        ElseIf Me.cboPgmVolts.Text = "460Vac" Then
            Me.cboHP.Items.Remove("1/5 (Up to 1200 RPM)")
            Me.cboHP.Items.Remove("1/5 (Up to 1800 RPM)")
            Me.cboHP.Items.Remove("1 (Up to 1200 RPM)")
        End If

        Select Case EE.Horsepower
            Case UserMemory.HP.One
                Me.cboHP.SelectedIndex = Me.cboHP.Items.IndexOf("1 (Up to 1200 RPM)")
            Case UserMemory.HP.Three_Quarters
                Me.cboHP.SelectedIndex = Me.cboHP.Items.IndexOf("3/4 (Up to 1200 RPM)")
            Case UserMemory.HP.Three_Quarters_1800RPM
                Me.cboHP.SelectedIndex = Me.cboHP.Items.IndexOf("3/4 (Up to 1800 RPM)")
            Case UserMemory.HP.One_Half
                Me.cboHP.SelectedIndex = Me.cboHP.Items.IndexOf("1/2 (Up to 1200 RPM)")
            Case UserMemory.HP.One_Half_1800RPM
                Me.cboHP.SelectedIndex = Me.cboHP.Items.IndexOf("1/2 (Up to 1800 RPM)")
            Case UserMemory.HP.One_Third
                Me.cboHP.SelectedIndex = Me.cboHP.Items.IndexOf("1/3 (Up to 1200 RPM)")
            Case UserMemory.HP.One_Third_1800RPM
                Me.cboHP.SelectedIndex = Me.cboHP.Items.IndexOf("1/3 (Up to 1800 RPM)")
            Case UserMemory.HP.One_Fifth
                Me.cboHP.SelectedIndex = Me.cboHP.Items.IndexOf("1/5 (Up to 1200 RPM)")
            Case UserMemory.HP.One_Fifth_1800RPM
                Me.cboHP.SelectedIndex = Me.cboHP.Items.IndexOf("1/5 (Up to 1800 RPM)")
            Case UserMemory.HP.Five_Eigth
            Case UserMemory.HP.Five_Eigth_1800RPM
        End Select

    End Sub
    ''' <summary>
    ''' Puts the screen in a read-only state: combo boxes and the help box are disabled, grid
    ''' editing is turned off, and both child controls get their own DisableInteraction call.
    ''' </summary>
    Public Overrides Sub DisableInteraction()
        Me.cboBraking.Enabled = False
        Me.cboHP.Enabled = False
        Me.cboInputType.Enabled = False
        Me.cboInputVoltage.Enabled = False
        Me.cboMode.Enabled = False
        Me.cboNumTaps.Enabled = False
        Me.cboPgmVolts.Enabled = False
        Me.cboReportSpeedOutput.Enabled = False
        Me.cboSpeedRange.Enabled = False
        Me.Ctl_Configure_DiscreteSignal_CR142_Ice1.DisableInteraction()
        Me.Ctl_Configure_PWMSignal_CR142_Ice1.DisableInteraction()
        Me.tapsgrid.AllowEditing = False
        Me.txtHelp.Enabled = False
    End Sub

    ''' <summary>
    ''' Maps the mode text to an operating mode and output state in EE. It has no EnableUIUpdates
    ''' check, so it also writes EE when ReadFromEE changes the selection. An EE in DiscreteSpeeds
    ''' or Autoswitch is shown as "Variable Speed" there; if that change raises this handler, OpMode
    ''' becomes VariableSpeed.
    ''' </summary>
    Private Sub cboMode_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMode.SelectedValueChanged
        Select Case cboMode.Text
            Case "Digital Serial Interface"
                'switch mode
                EE.OpMode = UserMemory.OperatingMode.EVRALIX
                EE.OutputState = UserMemory.Output_Mode.Discrete
            Case "Discrete Speeds"
                'switch mode
                EE.OpMode = UserMemory.OperatingMode.DiscreteSpeeds
                EE.OutputState = UserMemory.Output_Mode.Discrete
            Case "Variable Speed"
                EE.OpMode = UserMemory.OperatingMode.VariableSpeed
                EE.OutputState = UserMemory.Output_Mode.Constant
            Case "Autoswitch"
                EE.OpMode = UserMemory.OperatingMode.Autoswitch
                EE.OutputState = UserMemory.Output_Mode.Discrete
        End Select
        EE.Constant_Speed_Mode = True
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' "Yes" selects Constant output; any other text, including empty, selects Discrete.
    ''' </summary>
    Private Sub cboReportSpeedOutput_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReportSpeedOutput.SelectedValueChanged
        If cboReportSpeedOutput.Text = "Yes" Then
            EE.OutputState = UserMemory.Output_Mode.Constant
        Else
            EE.OutputState = UserMemory.Output_Mode.Discrete
        End If
    End Sub

    ''' <summary>
    ''' Each label sets both the horsepower code and the speed range: "1200 RPM" entries store
    ''' Speed_Range.Low and "1800 RPM" entries store High. For example, "1/2 (Up to 1800 RPM)" gives
    ''' One_Half_1800RPM with High. Text matching no label, such as an empty selection, leaves EE
    ''' unchanged but still refreshes.
    ''' </summary>
    Private Sub cboHP_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHP.SelectedValueChanged
        Dim NumTaps As Integer
        If IsNumeric(cboNumTaps.Text) Then
            NumTaps = CType(Me.cboNumTaps.Text, Integer)
        End If
        Select Case cboHP.Text
            Case "1/5 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.One_Fifth
                CType(EE, UserMemoryCR142ICE).SpeedRange = UserMemory.Speed_Range.Low
            Case "1/5 (Up to 1800 RPM)"
                EE.Horsepower = UserMemory.HP.One_Fifth_1800RPM
                CType(EE, UserMemoryCR142ICE).SpeedRange = UserMemory.Speed_Range.High
            Case "1/3 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.One_Third
                CType(EE, UserMemoryCR142ICE).SpeedRange = UserMemory.Speed_Range.Low
            Case "1/3 (Up to 1800 RPM)"
                EE.Horsepower = UserMemory.HP.One_Third_1800RPM
                CType(EE, UserMemoryCR142ICE).SpeedRange = UserMemory.Speed_Range.High
            Case "1/2 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.One_Half
                CType(EE, UserMemoryCR142ICE).SpeedRange = UserMemory.Speed_Range.Low
            Case "1/2 (Up to 1800 RPM)"
                EE.Horsepower = UserMemory.HP.One_Half_1800RPM
                CType(EE, UserMemoryCR142ICE).SpeedRange = UserMemory.Speed_Range.High
            Case "3/4 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.Three_Quarters
                CType(EE, UserMemoryCR142ICE).SpeedRange = UserMemory.Speed_Range.Low
            Case "3/4 (Up to 1800 RPM)"
                EE.Horsepower = UserMemory.HP.Three_Quarters_1800RPM
                CType(EE, UserMemoryCR142ICE).SpeedRange = UserMemory.Speed_Range.High
            Case "1 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.One
                CType(EE, UserMemoryCR142ICE).SpeedRange = UserMemory.Speed_Range.Low
        End Select
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Horsepower is read before the voltage assignment and written back after it, so the stored
    ''' horsepower survives whatever the voltage setter does. A new GUID is issued only when
    ''' auto-update is allowed, and ReadFromEE and UpdateUserInterface hold that flag False. The
    ''' horsepower list is rebuilt afterwards so entries not offered at the new voltage disappear.
    ''' </summary>
    Private Sub cboPgmVolts_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPgmVolts.SelectedValueChanged
        'Clear out of range data for new voltage selection
        Dim savedHorsepower As UserMemory.HP = EE.Horsepower
        EE.ProgramExpectedVoltage(True) = Me.cboPgmVolts.Text
        If EE.GUIDAutoUpdateAllowed Then
            EE.GUID_ee = Guid.NewGuid
        End If
        EE.Horsepower = savedHorsepower

        UpdateAvailableHPs()
        Me.UpdateUserInterface()
    End Sub

    Private Sub cboBraking_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBraking.SelectedValueChanged
        ' Any text other than "Yes" stores False.
        EE.BrakingOption = (Me.cboBraking.Text = "Yes")
        Me.UpdateUserInterface()
    End Sub

    Private Sub cboInputType_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboInputType.SelectedValueChanged

    End Sub
    ''' <summary>
    ''' Adds the page at the end, then repeatedly moves whichever page sits at the target index to
    ''' the end until the new page reaches it. Example: inserting X at 1 into A,B,C gives A,B,C,X,
    ''' then A,C,X,B, then A,X,B,C. Positions past the end are clamped to the end, and negative ones
    ''' to 0.
    ''' </summary>
    Private Sub InsertTabAt(ByVal whatTab As TabPage, ByVal position As Integer)
        Dim TheIndex As Integer
        ' do bounds checking
        If position > TabControl1.TabPages.Count Then
            TheIndex = TabControl1.TabPages.Count
        ElseIf position < 0 Then
            TheIndex = 0
        Else
            TheIndex = position
        End If

        TabControl1.TabPages.Add(whatTab)
        ' Find out if it is not the last tab
        If TheIndex < TabControl1.TabPages.Count - 1 Then
            ' Iterate through all pages after position and shuffle them up
            Dim x As Integer
            For x = TheIndex To TabControl1.TabPages.Count - 2
                ' Get the tab to be moved.
                Dim tempTab As TabPage = TabControl1.TabPages(TheIndex)
                ' Remove/add this tab
                TabControl1.TabPages.Remove(tempTab)
                TabControl1.TabPages.Add(tempTab)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Shifts the active control: when cboHP has focus it moves to cboNumTaps, otherwise to
    ''' cboPgmVolts.
    ''' </summary>
    Public Sub ForceValidation()
        If Me.ActiveControl Is cboHP Then
            Me.ActiveControl = Me.cboNumTaps
        Else
            Me.ActiveControl = Me.cboPgmVolts
        End If
    End Sub


    ''' <summary>
    ''' The refresh runs first and shows or hides the speed box from Checked; RescueMode is then
    ''' written to EE. During ReadFromEE the refresh is suppressed, and the value just read from EE
    ''' is written back unchanged.
    ''' </summary>
    Private Sub chkRescueMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRescueMode.CheckedChanged
        Me.UpdateUserInterface()
        If EE IsNot Nothing Then
            CType(EE, UserMemoryCR142ICE).RescueMode = Me.chkRescueMode.Checked
        End If
    End Sub

    ''' <summary>
    ''' Runs only after Validating has accepted the text.
    ''' </summary>
    Private Sub txtRescueModeSpeed_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRescueModeSpeed.Validated
        Me.UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps focus in the box until a whole number from MinSpeed to MaxSpeed is
    ''' entered. Example: "150" fails the range test and is rejected, while "1500" passes and is
    ''' stored as EE.SpeedInByte(1500). N0 prints the bounds with group separators, such as 2,973 in
    ''' an English culture.
    ''' </summary>
    Private Sub txtRescueModeSpeed_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRescueModeSpeed.Validating
        Dim RescueSpeed As Integer
        If Not Integer.TryParse(Me.txtRescueModeSpeed.Text, RescueSpeed) Then
            MsgBox("Rescue Speed must be a valid integer.", MsgBoxStyle.OkOnly, "Input Error")
            e.Cancel = True
        Else
            If RescueSpeed < Me.MinSpeed OrElse RescueSpeed > Me.MaxSpeed Then
                MsgBox(String.Format("Rescue mode speed must be between {0:N0} and {1:N0} RPM.", Me.MinSpeed, Me.MaxSpeed), MsgBoxStyle.OkOnly, "Input Error")
                e.Cancel = True
            Else
                If EE IsNot Nothing Then
                    CType(EE, UserMemoryCR142ICE).RescueModeSpeed = EE.SpeedInByte(Convert.ToInt32(Me.txtRescueModeSpeed.Text.Trim))
                End If
            End If
        End If
    End Sub

    'Fill in values on the user interface
    Protected Overrides Sub ReadFromEE()
        ' Loads every control from EE with EnableUIUpdates False and GUID auto-update off.
        ' Handlers fired by these assignments therefore neither start a refresh nor issue a new
        ' GUID. Any exception is wrapped in CustomerConfigException, with the original kept as the
        ' inner exception.
        Try
            Dim blnSaveAutoUpdate As Boolean = EE.GUIDAutoUpdateAllowed
            'save original value of EE.GUIDAutoUpdateAllowd and set to false (do not auto update guid)
            If EE IsNot Nothing Then
                blnSaveAutoUpdate = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False
            End If

            Me.EnableUIUpdates = False
            Me.ReadingFromEE = True
            ' cboMode is rebuilt with two entries. DiscreteSpeeds and Autoswitch have no entry of
            ' their own and show as "Variable Speed"; any unmatched mode selects the first entry.
            Me.cboMode.Items.Clear()
            Me.cboMode.Items.Add("Digital Serial Interface")
            Me.cboMode.Items.Add("Variable Speed")
            If EE.OpMode = UserMemory.OperatingMode.DiscreteSpeeds OrElse _
                EE.OpMode = UserMemory.OperatingMode.Autoswitch Then
                Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Variable Speed")
            ElseIf EE.OpMode = UserMemory.OperatingMode.VariableSpeed Then
                Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Variable Speed")
            ElseIf EE.OpMode = UserMemory.OperatingMode.EVRALIX Then
                Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Digital Serial Interface")
            Else
                Me.cboMode.SelectedIndex = 0
            End If

            'added for rescue mode
            Me.chkRescueMode.Checked = CType(EE, UserMemoryCR142ICE).RescueMode
            ' SpeedInRPM turns the stored rescue speed back into RPM for display, the reverse of
            ' the SpeedInByte call in txtRescueModeSpeed_Validating.
            Me.txtRescueModeSpeed.Text = CStr(EE.SpeedInRPM(CType(EE, UserMemoryCR142ICE).RescueModeSpeed))


            ' The voltage text is matched by the first digit test that succeeds, in the order "1",
            ' "2", "4". "120Vac" contains both "1" and "2" and lands on index 0; "460Vac" lands on
            ' index 2. If none match, the current selection is left in place.
            If EE.ProgramExpectedVoltage(True).ToLower.IndexOf("1") <> -1 Then
                Me.cboPgmVolts.SelectedIndex = 0
            ElseIf EE.ProgramExpectedVoltage(True).ToLower.IndexOf("2") <> -1 Then
                Me.cboPgmVolts.SelectedIndex = 1
            ElseIf EE.ProgramExpectedVoltage(True).ToLower.IndexOf("4") <> -1 Then
                Me.cboPgmVolts.SelectedIndex = 2
            End If

            ' Text is assigned rather than SelectedIndex; the Five_Eigth values leave the current
            ' text in place.
            Select Case EE.Horsepower
                Case UserMemory.HP.One
                    Me.cboHP.Text = "1 (Up to 1200 RPM)"
                Case UserMemory.HP.Three_Quarters
                    Me.cboHP.Text = "3/4 (Up to 1200 RPM)"
                Case UserMemory.HP.Three_Quarters_1800RPM
                    Me.cboHP.Text = "3/4 (Up to 1800 RPM)"
                Case UserMemory.HP.One_Half
                    Me.cboHP.Text = "1/2 (Up to 1200 RPM)"
                Case UserMemory.HP.One_Half_1800RPM
                    Me.cboHP.Text = "1/2 (Up to 1800 RPM)"
                Case UserMemory.HP.One_Third
                    Me.cboHP.Text = "1/3 (Up to 1200 RPM)"
                Case UserMemory.HP.One_Third_1800RPM
                    Me.cboHP.Text = "1/3 (Up to 1800 RPM)"
                Case UserMemory.HP.One_Fifth
                    Me.cboHP.Text = "1/5 (Up to 1200 RPM)"
                Case UserMemory.HP.One_Fifth_1800RPM
                    Me.cboHP.Text = "1/5 (Up to 1800 RPM)"
                Case UserMemory.HP.Five_Eigth
                Case UserMemory.HP.Five_Eigth_1800RPM
            End Select

            Select Case EE.BrakingOption
                Case True
                    Me.cboBraking.Text = "Yes"
                Case False
                    Me.cboBraking.Text = "No"
            End Select

            ' Only Low and High are shown; any other range leaves the text unchanged.
            Select Case CType(EE, UserMemoryCR142ICE).SpeedRange
                Case UserMemory.Speed_Range.Low
                    Me.cboSpeedRange.Text = "Low"
                Case UserMemory.Speed_Range.High
                    Me.cboSpeedRange.Text = "High"
            End Select
            Me.EnableUIUpdates = True
            Me.ReadingFromEE = False

            'restore GUIDAutoUpdateAllowed value
            If EE IsNot Nothing Then
                EE.GUIDAutoUpdateAllowed = blnSaveAutoUpdate
            End If

        Catch ex As Exception
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each GotFocus handler copies the focused control's tooltip into txtHelp.
    ''' </summary>
    Private Sub chkRescueMode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRescueMode.GotFocus
        Me.txtHelp.Text = ToolTip1.GetToolTip(chkRescueMode)
    End Sub
    Private Sub txtRescueModeSpeed_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRescueModeSpeed.GotFocus
        Me.txtHelp.Text = ToolTip1.GetToolTip(txtRescueModeSpeed)
    End Sub
    Private Sub cboMode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMode.GotFocus
        Me.txtHelp.Text = ToolTip1.GetToolTip(cboMode)
    End Sub
    Private Sub cboHP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHP.GotFocus
        Me.txtHelp.Text = ToolTip1.GetToolTip(cboHP)
    End Sub

    Private Sub cboInputType_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInputType.GotFocus
        Me.txtHelp.Text = ToolTip1.GetToolTip(cboInputType)
    End Sub
    Private Sub cboPgmVolts_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.GotFocus
        Me.txtHelp.Text = ToolTip1.GetToolTip(cboPgmVolts)
    End Sub
    Private Sub cboBraking_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBraking.GotFocus
        Me.txtHelp.Text = ToolTip1.GetToolTip(cboBraking)
    End Sub
    ''' <summary>
    ''' Write-only pass-throughs to the motor-type label and picture box.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal Value As String)
            Me.lblMotorType.Text = Value
        End Set
    End Property

    Public Overrides WriteOnly Property MotorTypeImage() As System.Drawing.Image
        Set(ByVal Value As System.Drawing.Image)
            Me.PictureBox1.Image = Value
        End Set
    End Property

End Class
