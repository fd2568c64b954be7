' Code-behind for a WPF user control that edits a UserMemory42fr through an Eon42frViewModel,
' which each constructor creates and sets as the DataContext so the XAML bindings read and write
' through it. Selection handlers for the operating-mode and regulation-mode combo boxes show or
' hide tabs, the signal-frequency selector and the unit radio buttons, and focus handlers copy a
' control's ToolTip into txtHelp. Events from the view model reach this class through the
' WithEvents field: MemoryChanged is passed on to the host, and an "EE" property change rebinds
' the view. DisableInteraction turns the screen read-only, and the copy and paste handlers defer
' to the view model.
Imports ECM_Objects

Public Class Customer_Configuration_42fr
    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach to the view model's MemoryChanged
    ''' and PropertyChanged events, and assigning a new instance moves those handlers to it.
    ''' </summary>
    Private WithEvents _ViewModel As Eon42frViewModel
#Region " Construction and Helpers "
    Public Sub New()
        ' In the designer neither InitializeComponent nor the view model runs, so _ViewModel stays
        ' Nothing and the ViewModel property returns Nothing there.
        If System.ComponentModel.LicenseManager.UsageMode <> System.ComponentModel.LicenseUsageMode.Designtime Then
            Me.InitializeComponent()
            _ViewModel = New Eon42frViewModel()
            Me.DataContext = _ViewModel
        End If
    End Sub

    ''' <summary>
    ''' Creates a new instance of the user control with the passed memory.
    ''' </summary>
    ''' <param name="p_EE">The memory to display.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal p_EE As UserMemory42fr, ByVal p_App As ECM_Toolbox_Application.ECMApplication)
        ' This constructor has no design-time check; InitializeComponent runs first so the named
        ' controls exist before the DataContext is set.
        Me.InitializeComponent()
        _ViewModel = New Eon42frViewModel(p_EE, p_App)
        Me.DataContext = _ViewModel
    End Sub

    ''' <summary>
    ''' The user control's view model.
    ''' </summary>
    Public ReadOnly Property ViewModel() As Eon42frViewModel
        Get
            Return _ViewModel
        End Get
    End Property

    ''' <summary>
    ''' Changes the Tooltip text.
    ''' </summary>
    ''' <param name="sender">The control with the Tooltip text to use.</param>
    ''' <param name="e">System Arguments.</param>
    Private Sub ChangeHelpText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _opModeCmb.GotFocus, _voltageCmb.GotFocus, _horsePowerCmb.GotFocus, _regModeCmb.GotFocus, _brakingEnabledCmb.GotFocus, rbPercent.GotFocus, rbEnglish.GotFocus, rbMetric.GotFocus, cboInputVoltage.GotFocus, cboNumTaps.GotFocus, cboRotDir.GotFocus, dgTaps.GotFocus, cboRotDir1.GotFocus, cboSignalFreq.GotFocus, txtOffDC.GotFocus, txtOffSpeed.GotFocus, txtMinDC.GotFocus, txtMinDemand.GotFocus, txtOnDC.GotFocus, txtOnDemand.GotFocus, txtMaxDC.GotFocus, txtMaxDemand.GotFocus, chkInvertedSignal.GotFocus, cboIncreaseSlew.GotFocus, cboDecreaseSlew.GotFocus, _hiLimitSpeedTxt.GotFocus, _hiLimitRateCmb.GotFocus, _auxOutCmb.GotFocus, txtMultAuxOut.GotFocus, _MaxAirflowTxt.GotFocus, gbAirflowConst.GotFocus
        ' DirectCast throws InvalidCastException if the sender is not a WPF Control. ToolTip is
        ' any object, so its ToString is shown; when it is Nothing, txtHelp keeps the text from
        ' the previously focused control.
        Dim text As Object = DirectCast(sender, System.Windows.Controls.Control).ToolTip
        If Not IsNothing(text) Then
            Me.txtHelp.Text = text.ToString
        End If
    End Sub

    ''' <summary>
    ''' Puts the screen in read-only mode. The taps grid is made read-only rather than disabled,
    ''' unlike the other inputs. Nothing here re-enables the controls.
    ''' </summary>
    Public Sub DisableInteraction()
        Me._brakingEnabledCmb.IsEnabled = False
        Me._horsePowerCmb.IsEnabled = False
        Me._opModeCmb.IsEnabled = False
        Me._regModeCmb.IsEnabled = False
        Me._voltageCmb.IsEnabled = False

        Me.rbEnglish.IsEnabled = False
        Me.rbMetric.IsEnabled = False
        Me.rbPercent.IsEnabled = False

        Me.txtHelp.IsEnabled = False

        Me.cboInputVoltage.IsEnabled = False
        Me.cboNumTaps.IsEnabled = False
        Me.cboRotDir.IsEnabled = False
        Me.DgTaps.IsReadOnly = True

        Me.cboRotDir1.IsEnabled = False
        Me.cboSignalFreq.IsEnabled = False
        Me.chkInvertedSignal.IsEnabled = False
        Me.cboIncreaseSlew.IsEnabled = False
        Me.cboDecreaseSlew.IsEnabled = False
        Me.txtMaxDC.IsEnabled = False
        Me.txtMaxDemand.IsEnabled = False
        Me.txtMinDC.IsEnabled = False
        Me.txtMinDemand.IsEnabled = False
        Me.txtOffDC.IsEnabled = False
        Me.txtOffSpeed.IsEnabled = False
        Me.txtOnDC.IsEnabled = False
        Me.txtOnDemand.IsEnabled = False

        Me._auxOutCmb.IsEnabled = False
        Me._hiLimitRateCmb.IsEnabled = False
        Me._hiLimitSpeedTxt.IsEnabled = False
        Me._PIDCmb.IsEnabled = False
        Me._feedbackCoeffPTxt.IsEnabled = False
        Me._feedbackCoeffITxt.IsEnabled = False
        Me._feedbackCoeffDTxt.IsEnabled = False
        Me.txtMultAuxOut.IsEnabled = False

        Me._MaxAirflowTxt.IsEnabled = False
        Me._A1Txt.IsEnabled = False
        Me._A2Txt.IsEnabled = False
        Me._A3Txt.IsEnabled = False
        Me._A4Txt.IsEnabled = False

        Me._BtnPaste42fr.IsEnabled = False

    End Sub

#End Region

#Region " UI Changers "

    Private Sub OpModeChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles _opModeCmb.SelectionChanged
        ' SelectedValue is compared with literal strings, so only these exact texts match. Any
        ' other value, including Nothing before a selection exists, falls through to Case Else and
        ' hides all three tabs.
        Select Case Me._opModeCmb.SelectedValue
            Case "No Run"
                Me.tabDiscreteSignal.Visibility = Windows.Visibility.Collapsed
                Me.tabPWMSignal.Visibility = Windows.Visibility.Collapsed
                Me.tabMultipliers.Visibility = Windows.Visibility.Collapsed
                ' With every optional tab hidden, an index of -1 clears the tab selection.
                Me.tabCtrl.SelectedIndex = -1

            Case "Discrete Speeds"
                Me.tabDiscreteSignal.Visibility = Windows.Visibility.Visible
                Me.tabPWMSignal.Visibility = Windows.Visibility.Collapsed
                Me.tabMultipliers.Visibility = Windows.Visibility.Visible
                ' Indexes 0 and 1 are positions in tabCtrl's items, so they depend on the order of
                ' the tabs in the XAML.
                Me.tabCtrl.SelectedIndex = 0

            Case "Variable Speed"
                Me.tabDiscreteSignal.Visibility = Windows.Visibility.Collapsed
                Me.tabPWMSignal.Visibility = Windows.Visibility.Visible
                ' The frequency selector and its label are hidden only for "Variable Speed" and
                ' shown only for "Autoswitch"; the other modes leave them as the last of those two
                ' set them.
                Me.cboSignalFreq.Visibility = Windows.Visibility.Collapsed
                Me.lblSignalFreq.Visibility = Windows.Visibility.Collapsed
                Me.tabMultipliers.Visibility = Windows.Visibility.Visible
                Me.tabCtrl.SelectedIndex = 1

            Case "Autoswitch"
                Me.tabDiscreteSignal.Visibility = Windows.Visibility.Visible
                Me.tabPWMSignal.Visibility = Windows.Visibility.Visible
                Me.cboSignalFreq.Visibility = Windows.Visibility.Visible
                Me.lblSignalFreq.Visibility = Windows.Visibility.Visible
                Me.tabMultipliers.Visibility = Windows.Visibility.Visible
                ' The current tab is kept unless none is selected; coming from "No Run" (index
                ' -1), the first tab is chosen.
                If Me.tabCtrl.SelectedIndex = -1 Then Me.tabCtrl.SelectedIndex = 0


            Case Else
                Me.tabDiscreteSignal.Visibility = Windows.Visibility.Collapsed
                Me.tabPWMSignal.Visibility = Windows.Visibility.Collapsed
                Me.tabMultipliers.Visibility = Windows.Visibility.Collapsed
                Me.tabCtrl.SelectedIndex = -1
        End Select
    End Sub

    Private Sub RegModeChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles _regModeCmb.SelectionChanged
        ' Any other value changes nothing, so the radio buttons keep their last labels, visibility
        ' and check state.
        Select Case Me._regModeCmb.SelectedValue
            Case "Speed"
                Me.rbEnglish.Content = "Speed (RPM)"
                ' Only the Speed case sets IsChecked. After switching from Speed to Torque or
                ' Airflow, the English option is still checked until the user picks another.
                ' Hidden, not Collapsed, keeps each button's layout space.
                Me.rbEnglish.IsChecked = True
                Me.rbPercent.Visibility = Windows.Visibility.Hidden
                Me.rbEnglish.Visibility = Windows.Visibility.Visible
                Me.rbMetric.Visibility = Windows.Visibility.Hidden

            Case "Torque"
                Me.rbEnglish.Content = "Ounce-Feet (oz-ft)"
                Me.rbMetric.Content = "Newton-meter (Nm)"
                Me.rbPercent.Visibility = Windows.Visibility.Visible
                Me.rbEnglish.Visibility = Windows.Visibility.Visible
                Me.rbMetric.Visibility = Windows.Visibility.Visible

            Case "Airflow"
                Me.rbEnglish.Content = "Cubic Feet/Minute(ft^3/m)"
                Me.rbMetric.Content = "Cubic Meters/Hour(m^3/h)"
                Me.rbPercent.Visibility = Windows.Visibility.Visible
                Me.rbEnglish.Visibility = Windows.Visibility.Visible
                Me.rbMetric.Visibility = Windows.Visibility.Visible

        End Select
    End Sub

#End Region

#Region " Event handlers for View Model "
    ''' <summary>
    ''' Raised again for the host each time the view model reports a changed memory.
    ''' </summary>
    Public Event MemoryChanged(ByVal EE As UserMemory)

    Private Sub OnMemoryChanged(ByVal EE As ECM_Objects.UserMemory) Handles _ViewModel.MemoryChanged
        RaiseEvent MemoryChanged(EE)
    End Sub

    ''' <summary>
    ''' Shares the view model's PropertyChanged event but reacts only to the "EE" name.
    ''' </summary>
    Private Sub OnRaisePropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles _ViewModel.PropertyChanged
        If e.PropertyName = "EE" Then
            ' Setting the same DataContext again would not notify the bindings. Clearing it first
            ' makes every binding re-read from the view model's new memory.
            Me.DataContext = Nothing
            Me.DataContext = _ViewModel

        End If
    End Sub

#End Region

#Region " View Copy / Paste Tab "
    ''' <summary>
    ''' The copy and paste behaviour lives in Eon42frViewModel. These handlers only forward the
    ''' button clicks.
    ''' </summary>
    Private Sub Copy42fr_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Me._ViewModel.Copy42fr()
    End Sub

    Private Sub Paste42fr_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Me._ViewModel.Paste42fr()
    End Sub
#End Region

End Class
