' A WinForms user control for editing the customer settings held in a UserMemoryXterior object
' (m_EE). Assigning EE runs ReadFromEE, which fills the combo boxes and hands m_EE to the child
' signal and multiplier controls. It then runs UpdateUserInterface, which shows or hides tabs and
' panels according to the cboMode text. While a read is in progress, ReadingFromEE makes the
' SelectedValueChanged handlers ignore their events; once it is cleared, each handler writes its
' selection back into m_EE and usually refreshes the UI. EnableUIUpdates keeps a refresh from
' running again inside itself. GUIDAutoUpdateAllowed is switched off during reads and refreshes
' and restored afterwards, so those steps leave the stored GUID alone.
Imports ECM_Objects
Imports ECM_Toolbox_Application
Imports C1.Win.C1FlexGrid
Imports ECM_Toolbox_Exception_Lib


''' <summary>
''' Xterior customer configuration screen; it overrides EE, ReadFromEE and UpdateUserInterface from
''' CustomerConfigurationBase and keeps its own typed reference to the user memory.
''' </summary>
Public Class Customer_Configuration_Xterior
    Inherits CustomerConfigurationBase

    Private Const SP_FORMAT As String = "0" ' Format constant for Speeds.
    Private Const PCT_FORMAT As String = "0.0" ' Format constant for Percents.


    Private Const nvBscale As Integer = 1
    Private Const nvBshift As Integer = 0
    ''' <summary>
    ''' Backing flag for ZALVOLORUser; the property setter also passes it to the discrete signal
    ''' control and refreshes the UI.
    ''' </summary>
    Private m_ZALVOLORUser As Boolean = False
    ' Rescue Mode Parameters
    Private MinSpeed As Single = 200 ' 200RPM
    ''' <summary>
    ''' Together with MinSpeed, this sets the range txtRescueModeSpeed_Validating accepts in
    ''' constant speed mode; an entry outside 200..2967 cancels the edit.
    ''' </summary>
    Private MaxSpeed As Single = 2967 ' 2967RPM
    Private SpeedRgThreshold As Single = 1484
    ''' <summary>
    ''' Field initializers run in declaration order, so MinSpeed and MaxSpeed are already set here:
    ''' (2967 - 200) / 100 = 27.67 RPM per percent.
    ''' </summary>
    Private PercentStep As Double = (MaxSpeed - MinSpeed) / 100 '' in RPM
    Private MinSpeedDifference As Double = 0.004
    ''' <summary>
    ''' With the default difference of 0.004 this comes to 1.004.
    ''' </summary>
    Private MinSpeedDifferenceMultiplier As Double = 1 + MinSpeedDifference

    ''' <summary>
    ''' Set only through BlankMap, which also passes the same value to both signal controls.
    ''' </summary>
    Private InitMMap As Boolean = True
    ''' <summary>
    ''' Guard for UpdateUserInterface: a refresh runs only while this is True, and it clears the
    ''' flag while running so that handlers fired by its own control changes cannot start a nested
    ''' refresh. It is False until SetUIDefaults or ReadFromEE sets it.
    ''' </summary>
    Private EnableUIUpdates As Boolean

    ''' <summary>
    ''' Starts True so that change events raised while controls are first populated do not write
    ''' into m_EE; ReadFromEE clears it only at the end of a read that completes.
    ''' </summary>
    Private ReadingFromEE As Boolean = True
    ''' <summary>
    ''' Remembers DisableInteraction so that a later ReadFromEE does not re-enable cboMode.
    ''' </summary>
    Dim _interactionDisabled As Boolean = False

    ''' <summary>
    ''' Typed user memory shared with the child controls; every handler that writes settings
    ''' dereferences it.
    ''' </summary>
    Protected m_EE As UserMemoryXterior = Nothing

    ''' <summary>
    ''' Parameterless constructor; assigning EE goes through the EE property setter, so a read and a
    ''' UI refresh already happen here.
    ''' </summary>
    Private Sub New()

        ' This call is required by Visual Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        EE = New UserMemoryXterior("")

    End Sub

    ''' <summary>
    ''' SetUIDefaults must run before EE is assigned, because the EE setter reads the memory and
    ''' refreshes the UI straight away.
    ''' </summary>
    Public Sub New(ByVal EE As UserMemoryXterior, ByVal app As ECMApplication)

        ' This call is required by Visual Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        SetUIDefaults()

        Me.App = app
        Me.EE = EE

    End Sub

    ''' <summary>
    ''' The getter returns the typed field; the setter ignores Nothing and otherwise casts to
    ''' UserMemoryXterior, so another UserMemory subtype fails the cast with InvalidCastException
    ''' before anything is read.
    ''' </summary>
    Public Overrides Property EE() As UserMemory
        Get
            Return Me.m_EE
        End Get
        Set(ByVal uses_ee As UserMemory)
            If Not uses_ee Is Nothing Then
                Me.m_EE = CType(uses_ee, UserMemoryXterior)
                '----------------------------------------------------
                ' Read the User Memory and update the UI:
                ReadFromEE()
                ' Runs after ReadFromEE, so cboMode already holds the mode read from memory when
                ' tabs are arranged.
                UpdateUserInterface()
            End If
        End Set

    End Property

    Public Property ZALVOLORUser() As Boolean
        Get
            Return m_ZALVOLORUser
        End Get
        Set(ByVal value As Boolean)
            m_ZALVOLORUser = value
            ' Passes the getter value, which was just assigned, so the child control receives the
            ' same value.
            Me.Ctl_Configure_DiscreteSignal_142R1.ZALVOLORUser = ZALVOLORUser
            UpdateUserInterface()
        End Set
    End Property

    ''' <summary>
    ''' Write-only; the value is stored and forwarded to both signal controls, and no refresh is
    ''' triggered.
    ''' </summary>
    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal value As Boolean)
            InitMMap = value
            Me.Ctl_Configure_PWMSignal1.BlankMap = value
            Me.Ctl_Configure_DiscreteSignal_142R1.BlankMap = value
        End Set
    End Property

    ''' <summary>
    ''' Locks every editor on this screen and both signal controls; the flag set first keeps
    ''' ReadFromEE from turning cboMode back on.
    ''' </summary>
    Public Overrides Sub DisableInteraction()
        _interactionDisabled = True
        Me.cboBraking.Enabled = False
        Me.cboHP.Enabled = False
        Me.cboInputType.Enabled = False
        Me.cboRegMode.Enabled = False
        Me.cboMode.Enabled = False
        Me.cboNumTaps.Enabled = False
        Me.cboPgmVolts.Enabled = False
        Me.cboReportSpeedOutput.Enabled = False
        Me.cboSpeedRange.Enabled = False
        Me.Ctl_Configure_DiscreteSignal_142R1.DisableInteraction()
        Me.Ctl_Configure_PWMSignal1.DisableInteraction()
        Me.tapsgrid.AllowEditing = False
        Me.txtHelp.Enabled = False
    End Sub

    ''' <summary>
    ''' Registers the grid styles. The "Locked" style copies "Normal" and changes only its
    ''' background colour, and the updates guard is held off while the styles are added.
    ''' </summary>
    Private Sub SetUIDefaults()
        EnableUIUpdates = False

        ' Grid styles
        Me.tapsgrid.Styles.Add("Locked", Me.tapsgrid.Styles("Normal")).BackColor = Color.LightSteelBlue
        Me.tapsgrid.Styles.Add("MyList")
        Me.tapsgrid.Styles.Add("MyList2")

        EnableUIUpdates = True
    End Sub

    ''' <summary>
    ''' Rebuilds the visible layout from the cboMode text and the torque flag in memory, then hands
    ''' m_EE to the signal controls on the tab pages that remain; the optional parameters play no
    ''' part in the steps below.
    ''' </summary>
    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As UserMemory.OperatingMode = CType(5, UserMemory.OperatingMode))
        Dim autoUpdate As Boolean

        Me.Cursor = Cursors.WaitCursor

        If EnableUIUpdates Then
            EnableUIUpdates = False

            ' Keep the GUID unchanged while the UI is updated.
            If Not m_EE Is Nothing Then
                ' The current setting is saved so that it can be put back after the refresh; the
                ' tab and panel changes below can raise control events that write into m_EE.
                autoUpdate = m_EE.GUIDAutoUpdateAllowed
                m_EE.GUIDAutoUpdateAllowed = False
            End If

            ' Autoswitch runs the discrete layout and then the variable layout. Discrete inserts
            ' TabDisc and also tabPWM, because the mode is Autoswitch; variable then finds both
            ' tabs present and shows the rescue panel that discrete had just hidden.
            Select Case Me.cboMode.Text
                Case "Digital Serial Interface"
                    UpdateUIForEVRALIXMode()
                Case "Discrete Speeds"
                    UpdateUIForDiscreteSpeedMode()
                Case "Variable Speed"
                    UpdateUIForVariableSpeedMode()
                Case "Autoswitch"
                    UpdateUIForDiscreteSpeedMode()
                    UpdateUIForVariableSpeedMode()
            End Select

            ' Constant torque shows the torque group and labels the rescue value in oz-in; any
            ' other case, including no memory, shows RPM.
            If Not m_EE Is Nothing AndAlso m_EE.Constant_Torque_Mode Then
                Me.TorqueGroupBox.Visible = True
                Me.lblRescueModeUnits.Text = "oz-in"
            Else
                Me.TorqueGroupBox.Visible = False
                Me.lblRescueModeUnits.Text = "RPM"
            End If

            'Restore Guid Update state
            If Not m_EE Is Nothing Then
                m_EE.GUIDAutoUpdateAllowed = autoUpdate
            End If

            ' Runs after the mode layout, so only tab pages still in TabControl1 receive m_EE.
            UpdateTabDisplay()

            EnableUIUpdates = True
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Makes sure tabPWM is the first tab. Autoswitch also keeps or inserts TabDisc at index 1,
    ''' while plain variable speed removes it; the rescue panel is shown in both cases.
    ''' </summary>
    Private Sub UpdateUIForVariableSpeedMode()
        ' Insert the analog tab.
        If Not Me.TabControl1.TabPages.Contains(tabPWM) Then
            InsertTabAt(tabPWM, 0)
        End If

        If (Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Autoswitch")) Then
            ' variable PWM with autoswitch
            Me.lblInputType.Visible = False
            Me.cboInputType.Visible = False
            Me.lblInTypeExpl.Visible = False

            'In auto switch mode, a discrete tab is needed
            If Not Me.TabControl1.TabPages.Contains(Me.TabDisc) Then
                InsertTabAt(Me.TabDisc, 1)
            End If
        Else
            Me.lblInputType.Visible = False
            Me.cboInputType.Visible = False
            Me.lblInTypeExpl.Visible = False

            ' strictly variable PWM
            ' If there's a discrete tab, get rid of it.
            If Me.TabControl1.TabPages.Contains(Me.TabDisc) Then
                Me.TabControl1.TabPages.Remove(Me.TabDisc)
            End If
        End If

        Me.TabControl1.Visible = True
        Me.lblBraking.Visible = True
        Me.cboBraking.Visible = True
        Me.pnlRescueMode.Visible = True
        '*********Check to see if rescue mode is enabled.
        Me.txtRescueModeSpeed.Visible = Me.chkRescueMode.Checked()
        Me.lblRescueMode.Visible = Me.chkRescueMode.Checked()
        Me.lblRescueModeUnits.Visible = Me.chkRescueMode.Checked()

    End Sub

    ''' <summary>
    ''' Makes sure TabDisc is present at index 1. tabPWM is kept or inserted at index 0 only in
    ''' Autoswitch and removed otherwise, and the rescue panel is hidden.
    ''' </summary>
    Private Sub UpdateUIForDiscreteSpeedMode()
        ' If there is NOT a discrete tab, re-insert it at tabSpeed.
        If Not Me.TabControl1.TabPages.Contains(Me.TabDisc) Then
            InsertTabAt(Me.TabDisc, 1)
        End If

        ' Add back the Analog tab if we are in
        ' variable PWM mode with autoswitch
        If (Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Autoswitch")) Then
            ' If there is NOT an analog tab, re-insert it at tabPWM.
            If Not Me.TabControl1.TabPages.Contains(Me.tabPWM) Then
                InsertTabAt(Me.tabPWM, 0)
            End If
        Else
            ' If there's an analog tab, get rid of it.
            If Me.TabControl1.TabPages.Contains(Me.tabPWM) Then
                Me.TabControl1.TabPages.Remove(Me.tabPWM)
            End If
        End If

        Me.lblInputType.Visible = False
        Me.cboInputType.Visible = False
        Me.lblInTypeExpl.Visible = False


        Me.TabControl1.Visible = True

        Me.lblBraking.Visible = True
        Me.cboBraking.Visible = True
        ' In Autoswitch, UpdateUIForVariableSpeedMode runs next and shows this panel again.
        Me.pnlRescueMode.Visible = False
    End Sub

    ''' <summary>
    ''' Serial interface mode removes both signal tabs and hides the tab control and the braking
    ''' choice; rescue panel visibility is left as the previous mode set it.
    ''' </summary>
    Private Sub UpdateUIForEVRALIXMode()
        ' Get rid of the tabs if they exist
        If Me.TabControl1.TabPages.Contains(Me.tabPWM) Then
            Me.TabControl1.TabPages.Remove(Me.tabPWM)
        End If

        If Me.TabControl1.TabPages.Contains(Me.TabDisc) Then
            Me.TabControl1.TabPages.Remove(Me.TabDisc)
        End If

        Me.lblInputType.Visible = False
        Me.cboInputType.Visible = False
        Me.lblInTypeExpl.Visible = False
        Me.TabControl1.Visible = False
        Me.lblBraking.Visible = False
        Me.cboBraking.Visible = False
    End Sub


    ''' <summary>
    ''' Walks every control on every remaining tab page and gives the PWM or discrete signal control
    ''' the current m_EE. A match needs both the exact type and a name containing the type name.
    ''' Exit For leaves only the loop over the current page's controls, so later pages are still
    ''' visited.
    ''' </summary>
    Private Sub UpdateTabDisplay()
        ' Update the tabs according to the current jumper setting.
        If Not Me.m_EE Is Nothing Then
            Dim tabs As TabPage
            For Each tabs In Me.TabControl1.TabPages
                Dim ctls As Control
                For Each ctls In tabs.Controls
                    If ctls.GetType Is GetType(Ctl_Configure_PWMSignal) AndAlso ctls.Name.Contains("Ctl_Configure_PWMSignal") Then
                        DirectCast(ctls, Ctl_Configure_PWMSignal).EE = m_EE
                        If (cboMode.SelectedIndex = cboMode.Items.IndexOf("Variable Speed")) Then
                            Exit For
                        End If
                    ElseIf ctls.GetType Is GetType(Ctl_Configure_DiscreteSignal_142R) AndAlso ctls.Name.Contains("Ctl_Configure_DiscreteSignal_142R") Then
                        DirectCast(ctls, Ctl_Configure_DiscreteSignal_142R).EE = m_EE
                        If (cboMode.SelectedIndex = cboMode.Items.IndexOf("Discrete Speeds")) Then
                            Exit For
                        End If
                    End If

                Next ctls
            Next tabs
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the horsepower list from ten entries and drops some by voltage: "120Vac" leaves 9
    ''' entries, "460Vac" leaves 7, and any other text keeps all 10. It then selects the entry for
    ''' m_EE.Horsepower, so m_EE must not be Nothing.
    ''' </summary>
    Private Sub UpdateAvailableHPs()
        ' Clear all items:
        Me.cboHP.Items.Clear()

        ' Add the appropriate HP items for the selected voltage.
        cboHP.Items.Add("1/5 (Up to 1200 RPM)")
        cboHP.Items.Add("1/5 (Up to 1800 RPM)")
        cboHP.Items.Add("1/3 (Up to 1200 RPM)")
        cboHP.Items.Add("1/3 (Up to 1800 RPM)")
        cboHP.Items.Add("1/2 (Up to 1200 RPM)")
        cboHP.Items.Add("1/2 (Up to 1800 RPM)")
        cboHP.Items.Add("3/4 (Up to 1200 RPM)")
        cboHP.Items.Add("3/4 (Up to 1800 RPM)")
        cboHP.Items.Add("1 (Up to 1200 RPM)")
        cboHP.Items.Add("1 (Up to 1800 RPM)")

        If cboPgmVolts.Text = "120Vac" Then
            cboHP.Items.Remove("1 (Up to 1200 RPM)")

        ElseIf cboPgmVolts.Text = "460Vac" Then
            cboHP.Items.Remove("1/5 (Up to 1200 RPM)")
            cboHP.Items.Remove("1/5 (Up to 1800 RPM)")
            cboHP.Items.Remove("1 (Up to 1800 RPM)")
        End If

        ' If the stored value's entry was removed for this voltage, IndexOf returns -1 and the
        ' selection is cleared. For example, 1 HP up to 1800 RPM at "460Vac" leaves cboHP empty. A
        ' value with no case here shows a message box.
        Select Case m_EE.Horsepower
            Case ECM_Objects.UserMemory.HP.HP_1_OVER_1_1200
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.HP_1_OVER_1_1800
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1 (Up to 1800 RPM)")

            Case ECM_Objects.UserMemory.HP.HP_3_OVER_4_1200
                cboHP.SelectedIndex = cboHP.Items.IndexOf("3/4 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.HP_3_OVER_4_1800
                cboHP.SelectedIndex = cboHP.Items.IndexOf("3/4 (Up to 1800 RPM)")

            Case ECM_Objects.UserMemory.HP.HP_1_OVER_2_1200
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/2 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.HP_1_OVER_2_1800
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/2 (Up to 1800 RPM)")

            Case ECM_Objects.UserMemory.HP.HP_1_OVER_3_1200
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/3 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.HP_1_OVER_3_1800
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/3 (Up to 1800 RPM)")

            Case ECM_Objects.UserMemory.HP.HP_1_OVER_5_1200
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/5 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.HP_1_OVER_5_1800
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/5 (Up to 1800 RPM)")

            Case Else
                MsgBox("Unable to match selection with enumeration for " & m_EE.Horsepower.ToString & ".")

        End Select
    End Sub

    ''' <summary>
    ''' Maps the selected mode to OpMode and OutputState in memory. Variable Speed leaves an
    ''' existing CT_Mode in place and otherwise selects Clockwise; every other mode uses the open
    ''' collector output.
    ''' </summary>
    Private Sub cboMode_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMode.SelectedValueChanged
        If Not ReadingFromEE Then

            Select Case Me.cboMode.Text
                Case "Digital Serial Interface"
                    '03/12/09: Changing name to match that in ECM_Objects:
                    m_EE.OpMode = ECM_Objects.UserMemory.OperatingMode.POT_DS
                    m_EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Open_Collector_Output

                Case "Discrete Speeds"
                    m_EE.OpMode = ECM_Objects.UserMemory.OperatingMode.POT
                    m_EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Open_Collector_Output

                Case "Variable Speed"
                    'set to default mode, unless in constant torque CT mode
                    If (m_EE.OpMode <> UserMemory.OperatingMode.CT_Mode) Then
                        m_EE.OpMode = ECM_Objects.UserMemory.OperatingMode.Clockwise
                    End If
                    m_EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Serial_TX_Only

                Case "Autoswitch"
                    ' This is Auto_Switch.
                    m_EE.OpMode = UserMemory.OperatingMode.Auto_Switch
                    m_EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Open_Collector_Output

            End Select
            ' Opens the guard so the refresh below runs even when this event was raised from
            ' inside another update.
            EnableUIUpdates = True
            UpdateUserInterface()
        End If
    End Sub

    ''' <summary>
    ''' "Yes" means serial transmit output and any other text means open collector. The cboMode
    ''' handler also writes OutputState, so whichever handler fires last decides the stored value.
    ''' </summary>
    Private Sub cboReportSpeedOutput_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReportSpeedOutput.SelectedValueChanged
        If Not ReadingFromEE Then
            If Me.cboReportSpeedOutput.Text = "Yes" Then
                Me.m_EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Serial_TX_Only
            Else
                Me.m_EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Open_Collector_Output
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the horsepower for the selected text. Text that matches no case, such as the empty
    ''' text after UpdateAvailableHPs clears the selection, leaves m_EE.Horsepower as it was.
    ''' </summary>
    Private Sub cboHP_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHP.SelectedValueChanged
        If Not ReadingFromEE Then
            Dim SpeedGrp As Integer

            If IsNumeric(cboNumTaps.Text) Then
                SpeedGrp = Integer.Parse(cboNumTaps.Text)
            End If

            ' Map the HP to the HP paramter in EE:
            Select Case cboHP.Text
                Case "1/5 (Up to 1200 RPM)"
                    m_EE.Horsepower = UserMemory.HP.HP_1_OVER_5_1200
                Case "1/5 (Up to 1800 RPM)"
                    m_EE.Horsepower = UserMemory.HP.HP_1_OVER_5_1800

                Case "1/3 (Up to 1200 RPM)"
                    m_EE.Horsepower = UserMemory.HP.HP_1_OVER_3_1200
                Case "1/3 (Up to 1800 RPM)"
                    m_EE.Horsepower = UserMemory.HP.HP_1_OVER_3_1800

                Case "1/2 (Up to 1200 RPM)"
                    m_EE.Horsepower = UserMemory.HP.HP_1_OVER_2_1200
                Case "1/2 (Up to 1800 RPM)"
                    m_EE.Horsepower = UserMemory.HP.HP_1_OVER_2_1800

                Case "3/4 (Up to 1200 RPM)"
                    m_EE.Horsepower = UserMemory.HP.HP_3_OVER_4_1200
                Case "3/4 (Up to 1800 RPM)"
                    m_EE.Horsepower = UserMemory.HP.HP_3_OVER_4_1800

                Case "1 (Up to 1200 RPM)"
                    m_EE.Horsepower = UserMemory.HP.HP_1_OVER_1_1200
                Case "1 (Up to 1800 RPM)"
                    m_EE.Horsepower = UserMemory.HP.HP_1_OVER_1_1800

            End Select
            UpdateUserInterface()

        End If

    End Sub

    ''' <summary>
    ''' Stores the new voltage, regenerates the GUID only when auto update is allowed, and rebuilds
    ''' the dependent lists.
    ''' </summary>
    Private Sub cboPgmVolts_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPgmVolts.SelectedValueChanged
        If Not ReadingFromEE Then
            ' The horsepower is captured before the voltage is stored and written back afterwards,
            ' so UpdateAvailableHPs tries to select the horsepower that was in place before the
            ' change.
            Dim curHP = m_EE.Horsepower
            m_EE.ProgramExpectedVoltage = cboPgmVolts.Text
            If m_EE.GUIDAutoUpdateAllowed = True Then
                m_EE.GUID_ee = System.Guid.NewGuid
            End If

            m_EE.Horsepower = curHP

            Me.UpdateAvailableHPs()

            'Update line voltage options based on whether it is a 460 motor or not
            'Right now the location of cboInputVoltage has been moved to another control on Ctl_Configure_DiscreteSignal_142R, but it is 
            'still available to change through that control. Note this code will crash if the design is moved back to the Xterior form as is.
            Me.Ctl_Configure_DiscreteSignal_142R1.cboInputVoltage.Items.Clear()
            Me.Ctl_Configure_DiscreteSignal_142R1.cboInputVoltage.Items.Add("24 V")
            If Not m_EE.ProgramExpectedVoltage.StartsWith("460") Then
                Me.Ctl_Configure_DiscreteSignal_142R1.cboInputVoltage.Items.Add("Line Voltage")
            End If

            UpdateUserInterface()
        End If
    End Sub

    ''' <summary>
    ''' Braking is True only for the text "Yes".
    ''' </summary>
    Private Sub cboBraking_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBraking.SelectedValueChanged
        If Not ReadingFromEE Then
            m_EE.BrakingOption = (Me.cboBraking.Text = "Yes")

            UpdateUserInterface()
        End If

    End Sub

    ''' <summary>
    ''' Clamps the position to 0..Count and appends the page at the end. It then moves each page
    ''' that sits at the target index to the end until the new page reaches the target. Example:
    ''' [A,B,C] inserting X at 1 gives [A,B,C,X], then [A,C,X,B], then [A,X,B,C].
    ''' </summary>
    Private Sub InsertTabAt(ByVal whatTab As TabPage, ByVal position As Integer)

        ' Insert a tab at the specified position.

        Dim myPosition As Integer

        If (position > Me.TabControl1.TabPages.Count) Then
            ' This is the highest number you can pass.
            myPosition = Me.TabControl1.TabPages.Count
        ElseIf (position < 0) Then
            ' This is the least number you can pass.
            myPosition = 0
        Else
            myPosition = position
        End If

        ' Add the tab to the end.
        Me.TabControl1.TabPages.Add(whatTab)

        ' Swap it with the tab that's in the desired position.
        If (myPosition < Me.TabControl1.TabPages.Count - 1) Then
            Dim otherTab As TabPage
            Dim idx As Integer

            ' Loop through the list, starting with the desired position,
            ' moving each subsequent tab up one position.
            For idx = myPosition To Me.TabControl1.TabPages.Count - 2
                otherTab = Me.TabControl1.TabPages.Item(myPosition)
                Me.TabControl1.TabPages.Remove(otherTab)
                Me.TabControl1.TabPages.Add(otherTab)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Moving ActiveControl away from the focused control makes that control's Validating and
    ''' Validated events run, which commits pending edits such as the rescue speed; cboHP moves to
    ''' cboNumTaps and everything else moves to cboPgmVolts.
    ''' </summary>
    Public Sub ForceValidation()
        If Me.ActiveControl Is Me.cboHP Then
            Me.ActiveControl = Me.cboNumTaps
        Else
            Me.ActiveControl = Me.cboPgmVolts
        End If
    End Sub

    ''' <summary>
    ''' Copies every setting from m_EE into the controls. ReadingFromEE stays True throughout, so
    ''' the selection events this raises do not write back into memory. The GUID flag and OpMode are
    ''' captured first because the control changes below must not alter either.
    ''' </summary>
    Protected Overloads Overrides Sub ReadFromEE()

        Dim autoUpdate As Boolean = m_EE.GUIDAutoUpdateAllowed
        Dim objOpMode As ECM_Objects.UserMemory.OperatingMode = Me.m_EE.OpMode

        Try
            ' Update the display with the member parameters.
            m_EE.GUIDAutoUpdateAllowed = False
            EnableUIUpdates = False

            ' Disable the UI updates. We don't want anything else happening while we're reading.
            ReadingFromEE = True

            Me.cboMode.Items.Clear()
            Me.cboMode.Items.Add("Digital Serial Interface")
            Me.cboMode.Items.Add("Discrete Speeds")
            Me.cboMode.Items.Add("Variable Speed")
            ' Both items were added just above, so Autoswitch is always appended; cboMode is
            ' enabled unless DisableInteraction has run.
            If Me.cboMode.Items.Contains("Discrete Speeds") AndAlso Me.cboMode.Items.Contains("Variable Speed") Then
                Me.cboMode.Items.Add("Autoswitch")
                If Me._interactionDisabled = False Then
                    Me.cboMode.Enabled = True
                End If
            Else
                Me.cboMode.Enabled = False
            End If


            ' Uses the OpMode captured before the list was rebuilt. A mode not matched here leaves
            ' cboMode with no selection after Items.Clear.
            If objOpMode = ECM_Objects.UserMemory.OperatingMode.Auto_Switch Then
                Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Autoswitch")

            ElseIf objOpMode = ECM_Objects.UserMemory.OperatingMode.POT Then
                Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Discrete Speeds")

            ElseIf objOpMode = ECM_Objects.UserMemory.OperatingMode.Clockwise OrElse m_EE.OpMode = UserMemory.OperatingMode.CT_Mode Then
                Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Variable Speed")

            ElseIf objOpMode = ECM_Objects.UserMemory.OperatingMode.POT_DS Then
                Me.cboMode.SelectedIndex = Me.cboMode.Items.IndexOf("Digital Serial Interface")
            End If

            'Populate rescue modes
            Me.chkRescueMode.Checked = Me.m_EE.RescueMode
            If m_EE.RegMode = UserMemory.RegulationMode.CONSTANT_SPEED_MODE Then
                ' The stored rescue value is shown in RPM in speed mode or in torque units,
                ' rounded by CInt, in torque mode; any other regulation mode leaves the text as it
                ' was.
                Me.txtRescueModeSpeed.Text = Me.m_EE.SpeedInRPM(Me.m_EE.RescueModeSpeed).ToString()
            ElseIf m_EE.RegMode = UserMemory.RegulationMode.CONSTANT_TORQUE_MODE Then
                Me.txtRescueModeSpeed.Text = CInt(Me.m_EE.DemandInTorqueUnits(Me.m_EE.RescueModeSpeed)).ToString()
            End If

            '*********************END OF RESCUE MODE UI UPDATES********************
            ' Find the voltage used:
            If m_EE.ProgramExpectedVoltage.ToLower.IndexOf("1") <> -1 Then
                cboPgmVolts.SelectedIndex = 0
            ElseIf m_EE.ProgramExpectedVoltage.ToLower.IndexOf("2") <> -1 Then
                cboPgmVolts.SelectedIndex = 1
            ElseIf m_EE.ProgramExpectedVoltage.ToLower.IndexOf("4") <> -1 Then
                cboPgmVolts.SelectedIndex = 2
            End If
            '------------------------------------------------------
            ' Set the HPs:
            UpdateAvailableHPs()
            '----------------------------------------------------
            ' Set the braking option:
            If m_EE.BrakingOption = True Then
                cboBraking.Text = "Yes"
            Else
                cboBraking.Text = "No"
            End If

            ' Set the speed range
            Select Case Me.m_EE.SpeedRange
                Case UserMemory.Speed_Range.LowSpeed
                    Me.cboSpeedRange.Text = "Low"
                Case UserMemory.Speed_Range.HighSpeed
                    Me.cboSpeedRange.Text = "High"
            End Select
            '-----------------------------------------------------
            ' Set the multipliers:
            Me.Ctl_Configure_DiscreteSignal_142R1.EE = Me.m_EE
            Me.Ctl_Configure_PWMSignal1.EE = Me.m_EE
            Me.Ctl_Multiplier_Xterior1.EE = Me.m_EE

            ' The guard is reopened before the regulation mode controls are set, so the refresh
            ' that the EE setter runs afterwards is not blocked.
            EnableUIUpdates = True

            'Set Constant Torque UI elements
            Me.cboRegMode.Text = [Enum].GetName(GetType(UserMemory.RegulationMode), m_EE.RegMode)


            Select Case m_EE.DemandUnits
                Case UserMemory.UnitsType.SpeedInPctOfFull
                    Me.TorqueUnitsPercent.Checked = True
                Case UserMemory.UnitsType.TorqueInOzIn
                    Me.TorqueUnitsOzFt.Checked = True
            End Select

            ' Both signal controls are switched to the stored regulation mode and demand units so
            ' that their displays match this screen.
            Me.Ctl_Configure_DiscreteSignal_142R1.ChangeControlMode(m_EE.RegMode)
            Me.Ctl_Configure_DiscreteSignal_142R1.ChangeTorqueUnits(m_EE.DemandUnits)
            Me.Ctl_Configure_PWMSignal1.ChangeControlMode(m_EE.RegMode)
            Me.Ctl_Configure_PWMSignal1.ChangeTorqueUnits(m_EE.DemandUnits)

            ' Cleared only after a read completes, so user edits are written to memory from this
            ' point on.
            ReadingFromEE = False
            'Restore Guid Update state
            m_EE.GUIDAutoUpdateAllowed = autoUpdate

        Catch ex As Exception
            ' Any failure during the read is wrapped with the original exception kept as the inner
            ' exception.
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each GotFocus handler below copies the focused control's tooltip into txtHelp, so the help
    ''' box follows keyboard focus.
    ''' </summary>
    Private Sub cboMode_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMode.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(Me.cboMode)
    End Sub

    Private Sub cboHP_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHP.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(Me.cboHP)
    End Sub
    Private Sub cboInputType_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInputType.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(Me.cboInputType)
    End Sub

    Private Sub cboPgmVolts_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPgmVolts.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(Me.cboPgmVolts)
    End Sub

    Private Sub cboBraking_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBraking.GotFocus
        Me.txtHelp.Text = Me.ToolTip1.GetToolTip(Me.cboBraking)
    End Sub

    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal Value As String)
            Me.lblMotorType.Text = Value
        End Set
    End Property
    Public Overrides WriteOnly Property MotorTypeImage() As Image
        Set(ByVal Value As Image)
            Me.PictureBox1.Image = Value
        End Set
    End Property


#Region "   Rescue Mode"
    ''' <summary>
    ''' The refresh runs first and takes the rescue field visibility from the checkbox itself, so
    ''' storing RescueMode afterwards does not change the layout. With no memory, only the refresh
    ''' happens.
    ''' </summary>
    Private Sub chkRescueMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRescueMode.CheckedChanged

        Me.UpdateUserInterface()
        If Me.m_EE Is Nothing Then Return

        '*********Check to see if rescue mode is enabled.
        Me.m_EE.RescueMode = Me.chkRescueMode.Checked()
    End Sub

    ''' <summary>
    ''' Runs only after Validating has accepted the text, so Integer.Parse receives a valid integer.
    ''' UpdateSpeedRange is given the new value together with the rescue value still stored, before
    ''' ProperDemandInByte's result replaces it.
    ''' </summary>
    Private Sub txtRescueModeSpeed_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRescueModeSpeed.Validated

        Dim speed As Integer = Integer.Parse(Me.txtRescueModeSpeed.Text)

        Me.m_EE.UpdateSpeedRange(speed, Me.m_EE.RescueModeSpeed)
        Me.m_EE.RescueModeSpeed = Me.m_EE.ProperDemandInByte(speed)

        Me.UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Rejects anything that is not an integer, then checks the range for the current regulation
    ''' mode. Setting e.Cancel keeps focus in the box and skips Validated. Example: "3000" in speed
    ''' mode is above 2967 and is refused.
    ''' </summary>
    Private Sub txtRescueModeSpeed_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRescueModeSpeed.Validating

        Dim intValidate As Integer

        If Not Integer.TryParse(Me.txtRescueModeSpeed.Text, intValidate) Then
            MsgBox("Rescue Speed must be a valid integer.", MsgBoxStyle.OkOnly, "Input Error")
            e.Cancel = True
            Return
        End If

        ' In speed mode, check the rescue mode speed against its limits.
        If m_EE.RegMode = UserMemory.RegulationMode.CONSTANT_SPEED_MODE AndAlso (intValidate < MinSpeed OrElse intValidate > MaxSpeed) Then
            MsgBox(String.Format("Rescue mode speed must be between {0:N0} and {1:N0} RPM.", MinSpeed, MaxSpeed), MsgBoxStyle.OkOnly, "Input Error")
            e.Cancel = True
            Return
        End If

        ' In torque mode, check the rescue mode demand against the maximum demand.
        If m_EE.RegMode = UserMemory.RegulationMode.CONSTANT_TORQUE_MODE AndAlso intValidate > m_EE.DemandInTorqueUnits(CShort(255)) Then
            MsgBox(String.Format("Rescue mode demand less than {0:N0} oz-in.", m_EE.DemandInTorqueUnits(CShort(255))), MsgBoxStyle.OkOnly, "Input Error")
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Parses the upper-cased item text as a RegulationMode name, sets the matching mode flag in
    ''' memory, and converts the displayed rescue value to the new units. Item text that does not
    ''' name an enum member makes Enum.Parse throw.
    ''' </summary>
    Private Sub cboRegMode_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRegMode.SelectedValueChanged
        If Not ReadingFromEE Then

            Dim rm = CType([Enum].Parse(GetType(UserMemory.RegulationMode), cboRegMode.SelectedItem.ToString().ToUpper()), UserMemory.RegulationMode)

            Select Case rm
                Case UserMemory.RegulationMode.CONSTANT_TORQUE_MODE 'Constant_Torque
                    m_EE.Constant_Torque_Mode = True
                    TorqueGroupBox.Visible = True

                    ' Called directly so that the checked units radio is applied to memory and to
                    ' both signal controls; that handler returns early unless m_EE.RegMode reports
                    ' constant torque after the assignment above.
                    TorqueUnits_CheckedChanged(sender, e)

                    ' The stored rescue byte itself is unchanged; only the displayed value is
                    ' converted into the new mode's units.
                    Me.txtRescueModeSpeed.Text = CInt(Me.m_EE.DemandInTorqueUnits(Me.m_EE.RescueModeSpeed)).ToString()
                    Me.lblRescueModeUnits.Text = "oz-in"

                Case UserMemory.RegulationMode.CONSTANT_SPEED_MODE 'Constant_Speed
                    m_EE.Constant_Speed_Mode = True
                    TorqueGroupBox.Visible = False
                    Me.txtRescueModeSpeed.Text = Me.m_EE.SpeedInRPM(Me.m_EE.RescueModeSpeed).ToString
                    Me.lblRescueModeUnits.Text = "RPM"
            End Select

            ' The child controls are told about the new mode after memory and this screen have
            ' been updated.
            Me.Ctl_Configure_DiscreteSignal_142R1.ChangeControlMode(rm)
            Me.Ctl_Configure_PWMSignal1.ChangeControlMode(rm)
        End If
    End Sub


    ''' <summary>
    ''' Handles both radio buttons, so a switch usually raises it twice, once for the radio losing
    ''' its check and once for the one gaining it. Both calls take the units from whichever radio is
    ''' checked, so they store the same value; nothing is stored during reads or outside constant
    ''' torque mode.
    ''' </summary>
    Private Sub TorqueUnits_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TorqueUnitsOzFt.CheckedChanged, TorqueUnitsPercent.CheckedChanged
        If ReadingFromEE Then Return

        'Changing Display of Demand Units
        If m_EE.RegMode <> UserMemory.RegulationMode.CONSTANT_TORQUE_MODE Then Return

        Dim du As UserMemory.UnitsType
        If Me.TorqueUnitsOzFt.Checked Then
            du = UserMemory.UnitsType.TorqueInOzIn
        ElseIf Me.TorqueUnitsPercent.Checked Then
            du = UserMemory.UnitsType.SpeedInPctOfFull
        End If
        m_EE.DemandUnits = du
        Me.Ctl_Configure_DiscreteSignal_142R1.ChangeTorqueUnits(du)
        Me.Ctl_Configure_PWMSignal1.ChangeTorqueUnits(du)

    End Sub
#End Region
End Class
