' Code-behind for a WPF configuration panel. It builds a ViewModel_MPT_29, makes it the
' DataContext, and then adjusts the controls to match that model. Operating-mode changes decide
' which signal tab shows, and regulation-mode changes relabel and show or hide the unit radio
' buttons. Focus on any listed input copies its tooltip into the help box. When the view model
' swaps its EE data, the bindings are rebuilt and MemoryChanged is raised again to this control's
' own listeners.
Imports ECM_Toolbox_Application
Imports ECM_Objects
Imports System.Windows.Controls
Imports System.ComponentModel
Imports System.Windows.Controls.DataVisualization.Charting
Imports ECM_Toolbox_Exception_Lib
Imports System.Windows
Imports System.Windows.Data
Public Class Customer_Configuration_MPT_29

#Region " Properties "
    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below subscribe to the view model's
    ''' MemoryChanged and PropertyChanged events, and each constructor's assignment attaches them.
    ''' </summary>
    Private WithEvents _ViewModel As ViewModel_MPT_29
    Public Sub New()
        ' In the designer nothing is initialized, so _ViewModel and ViewModel stay Nothing there.
        If System.ComponentModel.LicenseManager.UsageMode <> System.ComponentModel.LicenseUsageMode.Designtime Then
            InitializeComponent()
            _ViewModel = New ViewModel_MPT_29
            Me.DataContext = _ViewModel
        End If
    End Sub

    ''' <summary>
    ''' Unlike the parameterless constructor, this one always initializes, with no design-time
    ''' check.
    ''' </summary>
    Public Sub New(ByVal p_EE As ECM_Objects.UserMemory_MPT_29, ByVal p_App As ECM_Toolbox_Application.ECMApplication)
        InitializeComponent()
        _ViewModel = New ViewModel_MPT_29(p_EE, p_App)
        Me.DataContext = _ViewModel
    End Sub
    Public ReadOnly Property ViewModel() As ViewModel_MPT_29
        Get
            Return _ViewModel
        End Get
    End Property
#End Region

#Region " Events "
    Private Sub ChangeHelpText(ByVal sender As Object, ByVal e As System.EventArgs) Handles _opModeCmb.GotFocus, _voltageCmb.GotFocus, _
        _horsePowerCmb.GotFocus, _regModeCmb.GotFocus, rbPercent.GotFocus, rbEnglish.GotFocus, rbMetric.GotFocus, _
        cboNumTaps.GotFocus, cboRotDir.GotFocus, dgTaps.GotFocus, cboRotDir1.GotFocus, txtOffDC.GotFocus, _
        txtOffSpeed.GotFocus, txtMinDC.GotFocus, txtMinDemand.GotFocus, txtOnDC.GotFocus, txtOnDemand.GotFocus, _
        txtMaxDC.GotFocus, txtMaxDemand.GotFocus, chkInvertedSignal.GotFocus, _hiLimitSpeedTxt.GotFocus, _
        _hiLimitRateCmb.GotFocus, _auxOutCmb.GotFocus, txtMultAuxOut.GotFocus, _MaxAirflowTxt.GotFocus, _
        gbAirflowConst.GotFocus
        ' A control with no tooltip leaves the previous help text showing rather than clearing it.
        Dim helpText = CType(sender, Control).ToolTip
        If helpText IsNot Nothing Then
            txtHelp.Text = helpText.ToString
        End If
    End Sub


    ''' <summary>
    ''' Nothing in this class re-enables these controls. dgTaps is made read-only instead of
    ''' disabled, and only the paste button is switched off.
    ''' </summary>
    Public Sub DisableInteraction()
        _horsePowerCmb.IsEnabled = False
        _opModeCmb.IsEnabled = False
        _regModeCmb.IsEnabled = False
        _voltageCmb.IsEnabled = False
        rbEnglish.IsEnabled = False
        rbMetric.IsEnabled = False
        rbPercent.IsEnabled = False
        txtHelp.IsEnabled = False
        cboNumTaps.IsEnabled = False
        cboRotDir.IsEnabled = False
        FieldAdjustable.IsEnabled = False
        dgTaps.IsReadOnly = True
        cboRotDir1.IsEnabled = False
        chkInvertedSignal.IsEnabled = False
        txtMaxDC.IsEnabled = False
        txtMaxDemand.IsEnabled = False
        txtMinDC.IsEnabled = False
        txtMinDemand.IsEnabled = False
        txtOffDC.IsEnabled = False
        txtOffSpeed.IsEnabled = False
        txtOnDC.IsEnabled = False
        txtOnDemand.IsEnabled = False
        _auxOutCmb.IsEnabled = False
        _hiLimitRateCmb.IsEnabled = False
        _hiLimitSpeedTxt.IsEnabled = False
        txtMultAuxOut.IsEnabled = False
        _MaxAirflowTxt.IsEnabled = False
        _A1Txt.IsEnabled = False
        _A2Txt.IsEnabled = False
        _A3Txt.IsEnabled = False
        _A4Txt.IsEnabled = False
        _BtnPasteMPT_29.IsEnabled = False

    End Sub

    Private Sub OpModeChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles _opModeCmb.SelectionChanged
        ' Visibility is restored first so that leaving "No Run" brings the tab control back. Any
        ' value not matched below leaves the tabs as they were.
        tabCtrl.Visibility = Windows.Visibility.Visible
        Dim selectedMode = _opModeCmb.SelectedValue
        Select Case selectedMode
            Case "Discrete Speeds"
                tabDiscreteSignal.Visibility = Windows.Visibility.Visible
                tabPWMSignal.Visibility = Windows.Visibility.Collapsed
                FieldAdjustable.Visibility = Windows.Visibility.Visible
                tabMultipliers.Visibility = Windows.Visibility.Visible
                ' Index 0 is selected because the PWM tab was just collapsed. Variable Speed
                ' selects index 1 for the same reason, so the selection matches the one visible
                ' signal tab.
                tabCtrl.SelectedIndex = 0
            Case "Variable Speed"
                tabDiscreteSignal.Visibility = Windows.Visibility.Collapsed
                tabPWMSignal.Visibility = Windows.Visibility.Visible
                ' Hidden keeps the layout space, whereas Collapsed would let the surrounding
                ' controls shift.
                FieldAdjustable.Visibility = Windows.Visibility.Hidden
                tabMultipliers.Visibility = Windows.Visibility.Visible
                tabCtrl.SelectedIndex = 1
            Case "No Run"
                ' The tab visibilities are left untouched here, and a later mode choice sets them
                ' again.
                tabCtrl.Visibility = Windows.Visibility.Hidden
                FieldAdjustable.Visibility = Windows.Visibility.Hidden
        End Select
    End Sub

    Private Sub RegModeChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles _regModeCmb.SelectionChanged
        Dim selectedMode = _regModeCmb.SelectedValue
        ' Only "Speed" forces which button is checked. Torque and Airflow keep whichever button
        ' was checked before, even if it is now hidden.
        Select Case selectedMode
            Case "Speed"
                rbEnglish.Content = "Speed (RPM)"
                rbEnglish.IsChecked = True
                rbPercent.Visibility = Windows.Visibility.Hidden
                rbEnglish.Visibility = Windows.Visibility.Visible
                rbMetric.Visibility = Windows.Visibility.Hidden
            Case "Torque"
                rbEnglish.Content = "Ounce-Feet (oz-ft)"
                rbMetric.Content = "Newton-meter (Nm)"
                rbPercent.Visibility = Windows.Visibility.Visible
                rbEnglish.Visibility = Windows.Visibility.Visible
                rbMetric.Visibility = Windows.Visibility.Visible
            Case "Airflow"
                rbEnglish.Content = "Cubic Feet/Minute(ft^3/m)"
                rbMetric.Content = "Cubic Meters/Hour(m^3/h)"
                rbPercent.Visibility = Windows.Visibility.Hidden
                rbEnglish.Visibility = Windows.Visibility.Visible
                rbMetric.Visibility = Windows.Visibility.Hidden
        End Select
    End Sub

#End Region


#Region " Methods "
    'forces the binding to refresh, when the EE has changed.
    Private Shadows Sub OnMemoryChanged(ByVal EE As ECM_Objects.UserMemory) Handles _ViewModel.MemoryChanged
        ' Passes the view model's notification on to whoever listens on this control.
        RaiseEvent MemoryChanged(EE)
    End Sub

    Private Sub OnRaisePropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles _ViewModel.PropertyChanged
        If e.PropertyName = "EE" Then
            ' Setting the same instance again would not count as a change, so clearing it first
            ' makes every binding re-evaluate against the new EE.
            Me.DataContext = Nothing
            Me.DataContext = _ViewModel
        End If
    End Sub
    Public Event MemoryChanged(ByVal EE As ECM_Objects.UserMemory)
#End Region

    Private Sub dgTaps_Selected(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ' The match is on the exact type, so editing starts only when the click originated on a
        ' DataGridCell itself.
        If e.OriginalSource.GetType Is GetType(DataGridCell) Then
            CType(sender, DataGrid).BeginEdit(e)
        End If
    End Sub

    Private Sub CopyMPT_29_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' The copy and paste handlers hold no state and only delegate to the view model.
        _ViewModel.CopyMPT_29()
    End Sub

    Private Sub PasteMPT_29_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        _ViewModel.PasteMPT_29()
    End Sub

End Class
