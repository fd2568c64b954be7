' Wraps the embedded ctlSettings control in a dialog: each property here reads or writes the
' matching member on that control, and the WriteOnly Visible properties only forward show or hide
' switches. Callers assign values and visibility first, show the dialog, then read values back
' when DialogResult is True. Both command handlers run ctlSettings.ValidateInput. The open command
' accepts the dialog when validation passes or the user answers Yes to the error prompt, while the
' close command ends with DialogResult False in every case, showing any validation message first.
Imports System.Windows

Public Class wdwSettings

    ''' <summary>
    ''' Accept path. On failure ValidateInput fills varMsg with the reasons; Yes keeps the entries
    ''' anyway by setting DialogResult True, while No returns without closing so the user can
    ''' correct them. Setting DialogResult requires the window to have been opened with ShowDialog.
    ''' </summary>
    Private Sub OnOpenCommand(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        Dim varMsg As String = String.Empty
        If Me.ValidateInput(varMsg) Then
            Me.DialogResult = True
            Me.Close()
        Else
            If MessageBox.Show(varMsg, "ECM Toolbox - Settings Validation Error", MessageBoxButton.YesNo) = MessageBoxResult.Yes Then
                Me.DialogResult = True
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancel path. The result is False on both branches, so the caller discards edits; validation
    ''' here only serves to tell the user which entries were invalid before the window closes.
    ''' </summary>
    Private Sub OnCloseCommand(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        Dim varMsg As String = String.Empty
        If Me.ValidateInput(varMsg) Then
            Me.DialogResult = False
            Me.Close()
        Else
            varMsg &= vbCrLf & "Changes will not be saved."

            MessageBox.Show(varMsg, "ECM Toolbox - Settings Validation Error", MessageBoxButton.OK)

            Me.DialogResult = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Hands out the hosted control itself, giving callers direct access to members that have no
    ''' wrapper below.
    ''' </summary>
    Public ReadOnly Property Settings() As Settings
        Get
            Return ctlSettings
        End Get
    End Property

#Region "General"
    ''' <summary>
    ''' The Visible setters have no getter, so the dialog cannot report which sections are shown;
    ''' the state lives only on the control.
    ''' </summary>
    Public WriteOnly Property VisibleSettingsAirflow() As Boolean
        Set(ByVal value As Boolean)
            Me.ctlSettings.VisibleSettingsAirflow = value
        End Set
    End Property
    Public Property AFFolderSessions() As String
        Get
            Return Me.ctlSettings.AFFolderSessions
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.AFFolderSessions = value
        End Set
    End Property
    Public Property AFFolderCustomHelp() As String
        Get
            Return Me.ctlSettings.AFFolderCustomHelp
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.AFFolderCustomHelp = value
        End Set
    End Property

    Public WriteOnly Property VisibleSettingsGroups() As Boolean
        Set(ByVal value As Boolean)
            Me.ctlSettings.VisibleSettingsGroups = value
        End Set
    End Property
    Public Property GPSFolderData() As String
        Get
            Return Me.ctlSettings.GPSFolderData
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.GPSFolderData = value
        End Set
    End Property

    Public WriteOnly Property VisibleSettingsCommunications() As Boolean
        Set(ByVal value As Boolean)
            Me.ctlSettings.VisibleSettingsCommunications = value
        End Set
    End Property
    Public WriteOnly Property VisibleSettingsCommunicationsThreshold() As Boolean
        Set(ByVal value As Boolean)
            Me.ctlSettings.VisibleSettingsCommunicationsThreshold = value
        End Set
    End Property
    ''' <summary>
    ''' No range check is made here; the Short is handed to and from the control as given.
    ''' </summary>
    Public Property CommSelectedPort() As Short
        Get
            Return Me.ctlSettings.CommSelectedPort
        End Get
        Set(ByVal Value As Short)
            Me.ctlSettings.CommSelectedPort = Value
        End Set
    End Property
    Public Property CommConnectorThreshold() As Short
        Get
            Return Me.ctlSettings.CommConnectorThreshold
        End Get
        Set(ByVal Value As Short)
            Me.ctlSettings.CommConnectorThreshold = Value
        End Set
    End Property

    Public WriteOnly Property VisibleSettingsPassword() As Boolean
        Set(ByVal value As Boolean)
            Me.ctlSettings.VisibleSettingsPassword = value
        End Set
    End Property
    Public Property Password() As String
        Get
            Return Me.ctlSettings.Password
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.Password = value
        End Set
    End Property

#End Region

#Region "Programs"
    Public WriteOnly Property VisibleSettingsPgms() As Boolean
        Set(ByVal Value As Boolean)
            Me.ctlSettings.VisibleSettingsPgms = Value
        End Set
    End Property
    Public Property PGMFolderPrograms() As String
        Get
            Return Me.ctlSettings.PGMFolderPrograms
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.PGMFolderPrograms = value
        End Set
    End Property
    ''' <summary>
    ''' The wrapper name differs from the control member: PGMRecoveryFilePath maps to
    ''' ctlSettings.RecoveryFilePath, not a PGM-prefixed member.
    ''' </summary>
    Public Property PGMRecoveryFilePath() As String
        Get
            Return Me.ctlSettings.RecoveryFilePath
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.RecoveryFilePath = value
        End Set
    End Property
    Public Property PGMFolderLicence() As String
        Get
            Return Me.ctlSettings.PGMFolderLicence
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.PGMFolderLicence = value
        End Set
    End Property
    Public Property PGMUploadToProduction() As Boolean
        Get
            Return Me.ctlSettings.PGMUploadToProduction
        End Get
        Set(ByVal value As Boolean)
            Me.ctlSettings.PGMUploadToProduction = value
        End Set
    End Property
    Public Property PGMFolderProgramsDistributor() As String
        Get
            Return Me.ctlSettings.PGMFolderProgramsDistributor
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.PGMFolderProgramsDistributor = value
        End Set
    End Property
    Public Property PGMFolderLabel() As String
        Get
            Return Me.ctlSettings.PGMFolderLabel
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.PGMFolderLabel = value
        End Set
    End Property
    ''' <summary>
    ''' With no As clause this property is typed Object, so the value reaches the control without
    ''' any conversion in this class.
    ''' </summary>
    Public Property PGMFolderCustomError
        Get
            Return Me.ctlSettings.PGMFolderCustomError
        End Get
        Set(ByVal value)
            Me.ctlSettings.PGMFolderCustomError = value
        End Set
    End Property
    Public Property PGMFolderLinkMode() As String
        Get
            Return Me.ctlSettings.PGMFolderLinkMode
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.PGMFolderLinkMode = value
        End Set
    End Property
    Public Property PGMPrinterName() As String
        Get
            Return Me.ctlSettings.PGMPrinterName
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.PGMPrinterName = value
        End Set
    End Property
    ''' <summary>
    ''' The name drops the prefix used on the control; it maps to
    ''' ctlSettings.PGMShiftToPrintableArea.
    ''' </summary>
    Public Property ShiftToPrintableArea() As Boolean
        Get
            Return Me.ctlSettings.PGMShiftToPrintableArea
        End Get
        Set(ByVal value As Boolean)
            Me.ctlSettings.PGMShiftToPrintableArea = value
        End Set
    End Property

    ''' <summary>
    ''' LogSerialTraffic sits in the Programs region but maps straight to the control's member of
    ''' the same name.
    ''' </summary>
    Public Property LogSerialTraffic() As Boolean
        Get
            Return Me.ctlSettings.LogSerialTraffic
        End Get
        Set(ByVal value As Boolean)
            Me.ctlSettings.LogSerialTraffic = value
        End Set
    End Property

    ''' <summary>
    ''' Typed String, unlike the Boolean PulseMotor setting below; the text passes through
    ''' unchanged.
    ''' </summary>
    Public Property PGMProgrammingBehaviorAllowReprogram() As String
        Get
            Return Me.ctlSettings.PGMProgrammingBehaviorAllowReprogram
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.PGMProgrammingBehaviorAllowReprogram = value
        End Set
    End Property
    Public Property PGMProgrammingBehaviorPulseMotor() As Boolean
        Get
            Return Me.ctlSettings.PGMProgrammingBehaviorPulseMotor
        End Get
        Set(ByVal value As Boolean)
            Me.ctlSettings.PGMProgrammingBehaviorPulseMotor = value
        End Set
    End Property
    Public Property PGMFolderFilter() As String
        Get
            Return Me.ctlSettings.PGMFolderFilter
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.PGMFolderFilter = value
        End Set
    End Property
    ''' <summary>
    ''' Array-valued pass-through: this class passes the same array reference to and from the
    ''' control without copying it.
    ''' </summary>
    Public Property PGMDistributorProgrammingFrequencyOptions() As String()
        Get
            Return Me.ctlSettings.PGMDistributorProgrammingFrequencyOptions
        End Get
        Set(ByVal value() As String)
            Me.ctlSettings.PGMDistributorProgrammingFrequencyOptions = value
        End Set
    End Property
    Public Property PGMDistributorProgrammingFrequency() As String
        Get
            Return Me.ctlSettings.PGMDistributorProgrammingFrequency
        End Get
        Set(ByVal value As String)
            Me.ctlSettings.PGMDistributorProgrammingFrequency = value
        End Set
    End Property
    Public Property PGMDistributorProgrammingSyncAutomatic() As Boolean
        Get
            Return Me.ctlSettings.PGMDistributorProgrammingSyncAutomatic
        End Get
        Set(ByVal value As Boolean)
            Me.ctlSettings.PGMDistributorProgrammingSyncAutomatic = value
        End Set
    End Property
    Public Property PGMDistributorProgrammingManual() As Boolean
        Get
            Return Me.ctlSettings.PGMDistributorProgrammingManual
        End Get
        Set(ByVal value As Boolean)
            Me.ctlSettings.PGMDistributorProgrammingManual = value
        End Set
    End Property

    ''' <summary>
    ''' The PGMVisible setters switch individual sections of the programs page on the control and,
    ''' like the other Visible members, cannot be read back.
    ''' </summary>
    Public WriteOnly Property PGMVisibleFilter() As Boolean
        Set(ByVal Value As Boolean)
            Me.ctlSettings.PGMVisibleFilter = Value
        End Set
    End Property
    Public WriteOnly Property PGMVisibleCustomError() As Boolean
        Set(ByVal Value As Boolean)
            Me.ctlSettings.PGMVisibleCustomError = Value
        End Set
    End Property
    Public WriteOnly Property PGMVisibleLinkMode() As Boolean
        Set(ByVal Value As Boolean)
            Me.ctlSettings.PGMVisibleLinkMode = Value
        End Set
    End Property
    Public WriteOnly Property PGMVisibleDistributorProgramming() As Boolean
        Set(ByVal Value As Boolean)
            Me.ctlSettings.PGMVisibleDistributorProgramming = Value
        End Set
    End Property
    Public WriteOnly Property PGMVisibleProgrammingBehavior() As Boolean
        Set(ByVal Value As Boolean)
            Me.ctlSettings.PGMVisibleProgrammingBehavior = Value
        End Set
    End Property

    Public WriteOnly Property PGMVisibleUpload() As Boolean
        Set(ByVal Value As Boolean)
            Me.ctlSettings.PGMVisibleUpload = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Msg is ByRef so the control can return its failure text. Both command handlers show that
    ''' text in a message box when this returns False.
    ''' </summary>
    Public Function ValidateInput(ByRef Msg As String) As Boolean
        Return ctlSettings.ValidateInput(Msg)
    End Function


    ''' <summary>
    ''' Sets all properties of all settings pages to defaults
    ''' </summary>
    Public Sub SetDefaults()
        ' Values assigned through the properties above before this call are replaced, since the
        ' reset covers all pages.
        Me.ctlSettings.SetDefaults()
    End Sub
    ''' <summary>
    ''' Forwards to the control so it re-reads the available serial ports; nothing is cached in this
    ''' class.
    ''' </summary>
    Public Sub RefreshComPorts()
        Me.ctlSettings.RefreshComPorts()
    End Sub

End Class
