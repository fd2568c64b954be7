' Edits a UserMemoryFENVOVEL image through a WinForms configuration screen. Assigning EE casts the
' image, ReadFromEE copies its values into the combo boxes, constant editors and radio buttons,
' and UpdateUserInterface then shows or hides tabs and panels for the chosen operating mode.
' Control event handlers write user edits back to the image and, when GUIDAutoUpdateAllowed is
' set, stamp it with a new GUID_ee before refreshing the screen. Two flags coordinate this:
' ReadingFromEE stops handlers from writing while controls are being loaded, and EnableUIUpdates
' stays False until the first load finishes and also blocks nested refreshes. DisableInteraction
' locks the controls, and its flag keeps ReadFromEE from re-enabling the mode selector.
Imports Microsoft.VisualBasic
Imports System
Imports ECMApplication = ECM_Toolbox_Application.ECMApplication

Partial Public Class Customer_Configuration_FENVOVEL
    Inherits CustomerConfigurationBase

    Private m_ZALVOLORUser As Boolean = False
    Private InitMMap As Boolean = True
    ''' <summary>
    ''' Starts False, so UpdateUserInterface does nothing until ReadFromEE has loaded an image. It
    ''' is also cleared during a refresh, so handlers fired by that refresh cannot start another
    ''' one.
    ''' </summary>
    Private EnableUIUpdates As Boolean
    ''' <summary>
    ''' True while ReadFromEE fills the controls; the change handlers check it so that loading
    ''' values does not write them back into EE or stamp a new GUID.
    ''' </summary>
    Private ReadingFromEE As Boolean = False
    ''' <summary>
    ''' Last demand-preference choice, reapplied to rbSpecDemand whenever a regulation mode is
    ''' selected.
    ''' </summary>
    Private SpecDemand As Boolean = False
    ''' <summary>
    ''' Set by DisableInteraction and checked by ReadFromEE, which would otherwise re-enable cboMode
    ''' each time it loads an image.
    ''' </summary>
    Private _interactionDisabled As Boolean = False
    ''' <summary>
    ''' Typed backing store for EE; the setter only stores a UserMemoryFENVOVEL, so the handlers'
    ''' casts to that type succeed.
    ''' </summary>
    Protected m_EE As ECM_Objects.UserMemoryFENVOVEL = Nothing

    Private Sub New()
        MyBase.New()
        EE = New ECM_Objects.UserMemoryFENVOVEL("")
    End Sub

    Public Sub New(ByVal EE As ECM_Objects.UserMemoryFENVOVEL, ByVal ecmApp As ECMApplication)
        'This call is required by Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        App = ecmApp
        ' InitializeComponent must run before this assignment, because the EE setter immediately
        ' loads the image into the form's controls.
        Me.EE = EE
    End Sub


    Public Overrides Property EE() As ECM_Objects.UserMemory
        Get
            Return Me.m_EE
        End Get
        Set(ByVal Value As ECM_Objects.UserMemory)
            ' Nothing is ignored, and the current image is kept. Any other type that is not a
            ' UserMemoryFENVOVEL fails the cast.
            If Value IsNot Nothing Then
                Me.m_EE = CType(Value, ECM_Objects.UserMemoryFENVOVEL)
                ' ReadFromEE must come first: it sets EnableUIUpdates at its end, so the following
                ' UpdateUserInterface call actually refreshes the screen.
                ReadFromEE()
                UpdateUserInterface()
            End If
        End Set
    End Property

#Region "Public Interfaces"

    Public Property ZALVOLORUser() As Boolean
        Get
            Return m_ZALVOLORUser
        End Get
        Set(ByVal Value As Boolean)
            m_ZALVOLORUser = Value
            ' The refresh is skipped while no image has been loaded yet, because EnableUIUpdates
            ' is still False then.
            UpdateUserInterface()
        End Set
    End Property

    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal value As Boolean)
            InitMMap = value
        End Set
    End Property

    Public Overrides Sub DisableInteraction()
        ' Recorded so that a later ReadFromEE keeps cboMode disabled.
        _interactionDisabled = True
        cboHP.Enabled = False
        cboMode.Enabled = False
        cboNbrPoles.Enabled = False
        cboPgmVolts.Enabled = False
        cboRegulationMode.Enabled = False
        If Ctl_Configure_DiscreteSignal_FENVOVEL1 IsNot Nothing Then
            Ctl_Configure_DiscreteSignal_FENVOVEL1.DisableInteraction()
        End If
        Ctl_Configure_DiscreteSignal1.DisableInteraction()
        If Ctl_Configure_PWMSignal_FENVOVEL1 IsNot Nothing Then
            Ctl_Configure_PWMSignal_FENVOVEL1.DisableInteraction()
        End If
        Ctl_Configure_PWMSignal1.DisableInteraction()
        FBckConstants.Enabled = False
        gbDemandPref.Enabled = False
        gpPwrConstants.Enabled = False
        gpFBckConstants.Enabled = False
        PwrConstants.Enabled = False
        rbSpecDemand.Enabled = False
        rbSpecPct.Enabled = False
        txtHelp.Enabled = False
    End Sub

#End Region

#Region "Data Presentation"

    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.ApplicationMode)
        ' Re-entry guard: handlers fired by the mode-specific updates call UpdateUserInterface
        ' again, and those nested calls return at once because the flag is cleared here.
        If EnableUIUpdates Then
            EnableUIUpdates = False
            ' GUIDAutoUpdateAllowed is saved and switched off for the refresh, so handlers
            ' triggered while the screen is redrawn do not issue a new GUID_ee; the saved value is
            ' restored at the end.
            Dim resetAutoUpdateToValue As Boolean
            If EE IsNot Nothing Then
                resetAutoUpdateToValue = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False
            End If

            ' The layout is chosen from the displayed mode text, not from EE.OpMode; any other
            ' text, including an empty selection, leaves the tab layout unchanged.
            Select Case cboMode.Text
                Case "Variable Speed"
                    Me.UpdateUIForVariableSpeedMode()
                Case "Digital Serial Interface"
                    ' In EVRALIX mode the output state is forced to RPM on every refresh, not only
                    ' when the mode is chosen.
                    EE.OutputState = ECM_Objects.UserMemory.Output_Mode.RPM
                    Me.UpdateUIForEVRALIXMode()
                Case Else
            End Select

            Me.UpdateTabDisplay()

            EnableUIUpdates = True
            If EE IsNot Nothing Then EE.GUIDAutoUpdateAllowed = resetAutoUpdateToValue
        End If
    End Sub

    Private Sub UpdateUIForVariableSpeedMode()
        ' tabPWM is removed in EVRALIX mode, so it is put back as the first tab.
        If Not Me.TabControl1.TabPages.Contains(Me.tabPWM) Then
            ' InsertTabAt clamps the position and rotates the other pages, so index 0 works even
            ' when the tab control is empty.
            Me.InsertTabAt(Me.tabPWM, 0)
        End If

        ' The PWM signal editor is handed this screen's image each time the variable speed layout
        ' is applied.
        Ctl_Configure_PWMSignal1.EE = CType(Me.EE, ECM_Objects.UserMemoryFENVOVEL)
        ' The discrete-signal tab is removed in both modes.
        If Me.TabControl1.TabPages.Contains(Me.tabDisc) Then
            Me.TabControl1.TabPages.Remove(Me.tabDisc)
        End If

        TabControl1.Visible = True

        lblRegMode.Visible = True
        cboRegulationMode.Visible = True

    End Sub

    Private Sub UpdateUIForEVRALIXMode()
        If Me.TabControl1.TabPages.Contains(Me.tabPWM) Then
            Me.TabControl1.TabPages.Remove(Me.tabPWM)
        End If


        ' EVRALIX shows no signal tabs, so both are removed and the whole tab control is hidden.
        If Me.TabControl1.TabPages.Contains(Me.tabDisc) Then
            Me.TabControl1.TabPages.Remove(Me.tabDisc)
        End If

        TabControl1.Visible = False
        lblRegMode.Visible = False
        cboRegulationMode.Visible = False
    End Sub

    Private Sub UpdateTabDisplay()
        If EE IsNot Nothing Then
            Dim p_TabPage As TabPage
            ' The only Exit For leaves the inner loop over a page's controls; the outer loop still
            ' visits every remaining page.
            For Each p_TabPage In Me.TabControl1.TabPages
                Dim p_Control As Windows.Forms.Control
                For Each p_Control In p_TabPage.Controls
                    If p_Control.GetType Is GetType(Ctl_Configure_PWMSignal_FENVOVEL) And p_Control.Name = "Ctl_Configure_PWMSignal1" Then
                        If Me.cboMode.SelectedIndex = cboMode.Items.IndexOf("Variable Speed") Then
                            Exit For
                        End If
                    End If
                Next
            Next
        End If

    End Sub

    Private Sub cboMode_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMode.SelectedValueChanged
        If ReadingFromEE = False Then
            Select Case cboMode.Text 'As Mode 
                Case "Variable Speed"
                    EE.OpMode = CType(ECM_Objects.UserMemory.OperatingMode.VariableSpeedRegulation, ECM_Objects.UserMemory.OperatingMode)
                Case "Digital Serial Interface"
                    EE.OpMode = CType(ECM_Objects.UserMemory.OperatingMode.EVRALIX_Control, ECM_Objects.UserMemory.OperatingMode)
                    EE.OutputState = CType(ECM_Objects.UserMemory.Output_Mode.RPM, ECM_Objects.UserMemory.Output_Mode)
                Case Else
            End Select
            ' The GUID is renewed only for user edits, since ReadingFromEE suppresses this whole
            ' block, and only while auto-update is allowed.
            If EE.GUIDAutoUpdateAllowed Then EE.GUID_ee = Guid.NewGuid
            Me.UpdateUserInterface()
        End If

    End Sub

    Private Sub cboPgmVolts_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.SelectedValueChanged
        If ReadingFromEE = False Then
            ' The text of the selected voltage item is written as it stands; ReadFromEE resets the
            ' selection to index 0 whenever it loads an image.
            EE.ProgramExpectedVoltage(True, "") = cboPgmVolts.Text
            If EE.GUIDAutoUpdateAllowed Then EE.GUID_ee = Guid.NewGuid
            Me.UpdateUserInterface()
        End If
    End Sub

    Private Sub cboRegulationMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRegulationMode.SelectedIndexChanged
        ' The EE flags are written only for user edits, but the panel visibility below is set in
        ' both cases, so loading an image through ReadFromEE also lays out the constant editors.
        ' Torque clears both flags, Speed sets only Constant_Speed_Mode, and Power sets only
        ' Constant_CFM_Mode.
        Select Case cboRegulationMode.Text
            Case "Torque"
                If ReadingFromEE = False Then
                    EE.Constant_CFM_Mode = False
                    EE.Constant_Speed_Mode = False
                    If EE.GUIDAutoUpdateAllowed Then EE.GUID_ee = Guid.NewGuid
                    Me.UpdateUserInterface()
                End If
                Me.gpPwrConstants.Visible = False
                Me.PwrConstants.Visible = False
                Me.PwrConstants.ctlEnabled = False
                Me.gpFBckConstants.Visible = False
                Me.FBckConstants.Visible = False
                Me.FBckConstants.ctlEnabled = False

                Me.gbDemandPref.Visible = True
                ' Restores the remembered demand preference once the group is shown again.
                Me.rbSpecDemand.Checked = SpecDemand
            Case "Speed"
                If ReadingFromEE = False Then
                    EE.Constant_CFM_Mode = False
                    EE.Constant_Speed_Mode = True
                    If EE.GUIDAutoUpdateAllowed Then EE.GUID_ee = Guid.NewGuid
                    Me.UpdateUserInterface()
                End If
                Me.gpPwrConstants.Visible = False
                Me.PwrConstants.Visible = False
                Me.PwrConstants.ctlEnabled = False
                Me.gpFBckConstants.Visible = True
                Me.FBckConstants.Visible = True
                Me.FBckConstants.ctlEnabled = True

                Me.gbDemandPref.Visible = True
                Me.rbSpecDemand.Checked = SpecDemand
            Case "Power"
                If ReadingFromEE = False Then
                    EE.Constant_CFM_Mode = True
                    EE.Constant_Speed_Mode = False
                    If EE.GUIDAutoUpdateAllowed Then EE.GUID_ee = Guid.NewGuid
                    Me.UpdateUserInterface()
                End If
                Me.gpPwrConstants.Visible = True
                Me.PwrConstants.Visible = True
                Me.PwrConstants.ctlEnabled = True
                Me.gpFBckConstants.Visible = False
                Me.FBckConstants.Visible = False
                Me.FBckConstants.ctlEnabled = False

                ' Power hides the demand preference and checks rbSpecPct; if that changes its
                ' check state, its handler then re-derives SpecDemand from rbSpecDemand.Checked.
                Me.gbDemandPref.Visible = False
                Me.rbSpecDemand.Checked = SpecDemand
                Me.rbSpecPct.Checked = True
            Case Else
        End Select

    End Sub

    Private Sub cboNbrPoles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNbrPoles.SelectedIndexChanged
        If ReadingFromEE = False Then
            ' Convert.ToInt16 throws on text that is not a whole number in the Int16 range. When
            ' ReadFromEE sets index -1 for an unlisted pole count, this block is skipped because
            ' ReadingFromEE is True.
            CType(EE, ECM_Objects.UserMemoryFENVOVEL).NumPoles = Convert.ToInt16(cboNbrPoles.Text)

            If EE.GUIDAutoUpdateAllowed Then EE.GUID_ee = Guid.NewGuid
            Me.UpdateUserInterface()
        End If
    End Sub

    Private Sub FBckConstants_ValueChanged() Handles FBckConstants.ValueChanged
        If ReadingFromEE = False Then
            ' CShort throws OverflowException outside -32768..32767. Unlike the combo handlers,
            ' the constant handlers neither renew GUID_ee nor refresh the screen.
            CType(EE, ECM_Objects.UserMemoryFENVOVEL).FeedbackConstant(ECM_Objects.UserMemory.FeedbackConstantLetter.KD) = CShort(FBckConstants.ConstantKd)
            CType(EE, ECM_Objects.UserMemoryFENVOVEL).FeedbackConstant(ECM_Objects.UserMemory.FeedbackConstantLetter.KI) = CShort(FBckConstants.ConstantKi)
            CType(EE, ECM_Objects.UserMemoryFENVOVEL).FeedbackConstant(ECM_Objects.UserMemory.FeedbackConstantLetter.KP) = CShort(FBckConstants.ConstantKp)
        End If
    End Sub

    Private Sub PwrConstants_ValueChanged() Handles PwrConstants.ValueChanged

        If ReadingFromEE = False Then
            ' CInt converts each coefficient to Int32 and throws OverflowException if it does not
            ' fit.
            CType(EE, ECM_Objects.UserMemoryFENVOVEL).DemandConstant_Power(ECM_Objects.UserMemory.ConstantLetter.A1) = CInt(Me.PwrConstants.ConstantA1)
            CType(EE, ECM_Objects.UserMemoryFENVOVEL).DemandConstant_Power(ECM_Objects.UserMemory.ConstantLetter.A2) = CInt(Me.PwrConstants.ConstantA2)
            CType(EE, ECM_Objects.UserMemoryFENVOVEL).DemandConstant_Power(ECM_Objects.UserMemory.ConstantLetter.A3) = CInt(Me.PwrConstants.ConstantA3)
            CType(EE, ECM_Objects.UserMemoryFENVOVEL).DemandConstant_Power(ECM_Objects.UserMemory.ConstantLetter.A4) = CInt(Me.PwrConstants.ConstantA4)
        End If
    End Sub

    Private Sub rbSpecDemand_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSpecDemand.CheckedChanged
        ' Both radio handlers read rbSpecDemand.Checked, so whichever button fires, the discrete
        ' and PWM signal editors receive the same demand mode. SpecDemand keeps that mode for
        ' later regulation-mode switches.
        Ctl_Configure_DiscreteSignal1.SpecifyDemand = rbSpecDemand.Checked
        Ctl_Configure_PWMSignal1.SpecifyDemand = rbSpecDemand.Checked
        SpecDemand = rbSpecDemand.Checked
    End Sub

    Private Sub rbSpecPct_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSpecPct.CheckedChanged
        Ctl_Configure_DiscreteSignal1.SpecifyDemand = rbSpecDemand.Checked
        Ctl_Configure_PWMSignal1.SpecifyDemand = rbSpecDemand.Checked
        SpecDemand = rbSpecDemand.Checked
    End Sub

    Private Sub cboHP_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHP.SelectedIndexChanged

        ' Only "1/6" maps to a horsepower value, and any other text leaves EE.Horsepower as it
        ' was. There is no ReadingFromEE check, so if ReadFromEE's text change fires this event,
        ' it writes back the value just read, and the refresh returns at once because
        ' EnableUIUpdates is False.
        Select Case cboHP.Text
            Case "1/6"
                EE.Horsepower = CType(ECM_Objects.UserMemory.HP.hp_10, ECM_Objects.UserMemory.HP)
        End Select
        Me.UpdateUserInterface()
    End Sub

    Private Sub InsertTabAt(ByVal whatTab As TabPage, ByVal position As Integer)
        Dim checkedPosition As Integer

        ' Clamps the requested position to 0..Count, where Count means append at the end.
        If position > Me.TabControl1.TabPages.Count Then
            'trying to add a tab beyond the limts of the TabControl
            checkedPosition = Me.TabControl1.TabPages.Count
        ElseIf position < 0 Then
            'trying to add a tab before the first
            checkedPosition = 0
        Else
            'position is ok
            checkedPosition = position
        End If

        'add tab to end so that it exists
        Me.TabControl1.TabPages.Add(whatTab)

        'if the desired position is before the last position relocate the tab
        If checkedPosition < Me.TabControl1.TabPages.Count - 1 Then
            Dim i As Integer
            Dim tempTab As TabPage
            ' Each pass moves the page at checkedPosition to the end, shifting the rest down, so
            ' after Count-1-checkedPosition passes the new page sits at checkedPosition. For
            ' example, with pages A,B and position 0: adding gives A,B,X; moving A gives B,X,A;
            ' moving B gives X,A,B.
            For i = checkedPosition To Me.TabControl1.TabPages.Count - 2 Step 1
                tempTab = Me.TabControl1.TabPages.Item(checkedPosition)
                Me.TabControl1.TabPages.Remove(tempTab)
                Me.TabControl1.TabPages.Add(tempTab)
            Next
        End If
    End Sub

#End Region


    Public Sub ForceValidation()
    End Sub

    Protected Overrides Sub ReadFromEE()
        ' The auto-update setting is saved first and restored only after every control is filled,
        ' so no change made while loading stamps a new GUID_ee.
        Dim resetAutoUpdateToValue As Boolean = EE.GUIDAutoUpdateAllowed

        Try

            EE.GUIDAutoUpdateAllowed = False
            EnableUIUpdates = False
            ReadingFromEE = True
            ' Clearing the items also clears the selection, so if OpMode matches neither mode
            ' below, cboMode stays unselected and UpdateUserInterface keeps the current tab
            ' layout.
            cboMode.Items.Clear()
            Me.cboMode.Items.Add("Variable Speed")
            Me.cboMode.Items.Add("Digital Serial Interface")

            ' With two fixed items the count test always passes, so here only _interactionDisabled
            ' leaves the selector disabled.
            If Me.cboMode.Items.Count > 1 AndAlso Me._interactionDisabled = False Then
                cboMode.Enabled = True
            Else
                cboMode.Enabled = False
            End If

            If EE.OpMode = ECM_Objects.UserMemory.OperatingMode.VariableSpeedRegulation Then
                cboMode.SelectedIndex = cboMode.Items.IndexOf("Variable Speed")
            ElseIf EE.OpMode = ECM_Objects.UserMemory.OperatingMode.EVRALIX_Control Then
                cboMode.SelectedIndex = cboMode.Items.IndexOf("Digital Serial Interface")
            End If
            cboPgmVolts.SelectedIndex = 0
            'disable the cboPgmVoltsISU since 230 is not an Option at the moment
            'and it sets so the you always read 120
            'removed indexOf for performance 6/12/2011
            Select Case EE.Horsepower
                Case ECM_Objects.UserMemory.HP.hp_10
                    cboHP.Text = "1/6"
            End Select

            ' IndexOf returns -1 for a name not in the list, which clears the selection. When the
            ' index changes, cboRegulationMode_SelectedIndexChanged lays out the constant editors
            ' for the mode and skips its EE writes.
            Select Case EE.RegMode
                Case ECM_Objects.UserMemory.RegulationMode.Power
                    Me.cboRegulationMode.SelectedIndex = Me.cboRegulationMode.Items.IndexOf("Power")
                Case ECM_Objects.UserMemory.RegulationMode.Speed
                    Me.cboRegulationMode.SelectedIndex = Me.cboRegulationMode.Items.IndexOf("Speed")
                Case ECM_Objects.UserMemory.RegulationMode.Torque
                    Me.cboRegulationMode.SelectedIndex = Me.cboRegulationMode.Items.IndexOf("Torque")

            End Select

            ' The constants are loaded after the regulation mode. If setting them raises
            ' ValueChanged, the handlers skip the write because ReadingFromEE is still True.
            Me.PwrConstants.ConstantA1 = CType(EE, ECM_Objects.UserMemoryFENVOVEL).DemandConstant_Power(ECM_Objects.UserMemory.ConstantLetter.A1)
            Me.PwrConstants.ConstantA2 = CType(EE, ECM_Objects.UserMemoryFENVOVEL).DemandConstant_Power(ECM_Objects.UserMemory.ConstantLetter.A2)
            Me.PwrConstants.ConstantA3 = CType(EE, ECM_Objects.UserMemoryFENVOVEL).DemandConstant_Power(ECM_Objects.UserMemory.ConstantLetter.A3)
            Me.PwrConstants.ConstantA4 = CType(EE, ECM_Objects.UserMemoryFENVOVEL).DemandConstant_Power(ECM_Objects.UserMemory.ConstantLetter.A4)
            Me.FBckConstants.ConstantKd = CType(EE, ECM_Objects.UserMemoryFENVOVEL).FeedbackConstant(ECM_Objects.UserMemory.FeedbackConstantLetter.KD)
            Me.FBckConstants.ConstantKi = CType(EE, ECM_Objects.UserMemoryFENVOVEL).FeedbackConstant(ECM_Objects.UserMemory.FeedbackConstantLetter.KI)
            Me.FBckConstants.ConstantKp = CType(EE, ECM_Objects.UserMemoryFENVOVEL).FeedbackConstant(ECM_Objects.UserMemory.FeedbackConstantLetter.KP)
            ' The pole count is matched as text, so NumPoles 8 selects the item "8"; a count with
            ' no matching item gives index -1.
            Me.cboNbrPoles.SelectedIndex = cboNbrPoles.Items.IndexOf(CType(EE, ECM_Objects.UserMemoryFENVOVEL).NumPoles.ToString)


            EnableUIUpdates = True
            ReadingFromEE = False

            EE.GUIDAutoUpdateAllowed = resetAutoUpdateToValue
        Catch ex As Exception
            ' Any failure while loading is rethrown wrapped in CustomerConfigException, with the
            ' original as the inner exception.
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The focus handlers copy the focused control's tooltip into txtHelp, so the help box follows
    ''' the selector in use.
    ''' </summary>
    Private Sub cboMode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMode.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboMode)
    End Sub

    Private Sub cboHP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHP.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboHP)
    End Sub

    Private Sub cboPgmVolts_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboPgmVolts)
    End Sub

    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            Me.lblMotorType.Text = value
        End Set
    End Property

    Public Overrides WriteOnly Property MotorTypeImage() As System.Drawing.Image
        Set(ByVal value As System.Drawing.Image)
            Me.PictureBox1.Image = value
        End Set
    End Property

End Class
