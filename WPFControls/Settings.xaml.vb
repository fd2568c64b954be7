Imports System.Windows

''' <summary>
''' The settings pages of wdwSettings, one tab each: programs, airflow, groups and macros,
''' communications and password. The Visible* properties show or hide a tab.
''' </summary>
Public Class Settings

    ''' <summary>
    ''' Collapsed rather than Hidden, so a hidden tab takes no space in the tab strip.
    ''' </summary>
    Private Shared Function ToVisibility(ByVal visible As Boolean) As Visibility
        Return If(visible, Visibility.Visible, Visibility.Collapsed)
    End Function

    ''' <summary>Shows every page; the caller then hides those it does not offer.</summary>
    Public Sub SetDefaults()
        ' The cast requires every item in tabSettings to be a TabItem.
        For Each tab As TabItem In tabSettings.Items
            tab.Visibility = Visibility.Visible
        Next
        ' Always reopens on the first tab, even if it is one the caller hides afterwards.
        tabSettings.SelectedIndex = 0
    End Sub

    Public Sub RefreshComPorts()
        ' Passes straight to the communications page, which owns the port list.
        ctlComm.RefreshComPorts()
    End Sub

    ''' <summary>
    ''' Validates every page that is shown; Msg collects their messages, one line each.
    ''' </summary>
    Public Function ValidateInput(ByRef Msg As String) As Boolean
        ' Each page is checked only while its tab is visible, so hidden pages never block saving.
        Dim valid As Boolean = True
        Dim m As String = String.Empty
        ' m is cleared before each page so one page's message cannot carry into the next page's
        ' line.
        If tbiPgms.Visibility = Visibility.Visible AndAlso Not ctlPgms.ValidateInput(m) Then valid = AddMessage(Msg, m)
        m = String.Empty
        If tbiAirflow.Visibility = Visibility.Visible AndAlso Not ctlAirFlow.ValidateInput(m) Then valid = AddMessage(Msg, m)
        m = String.Empty
        If tbiGroups.Visibility = Visibility.Visible AndAlso Not ctlGrps.ValidateInput(m) Then valid = AddMessage(Msg, m)
        m = String.Empty
        If tbiComm.Visibility = Visibility.Visible AndAlso Not ctlComm.ValidateInput(m) Then valid = AddMessage(Msg, m)
        m = String.Empty
        If tbiPassword.Visibility = Visibility.Visible AndAlso Not ctlPassword.ValidateInput(m) Then valid = AddMessage(Msg, m)
        ' The result is True only when every visible page passed. A failing page turns it False,
        ' since AddMessage always returns False.
        Return valid
    End Function

    Private Shared Function AddMessage(ByRef Msg As String, ByVal m As String) As Boolean
        ' New messages are appended to whatever Msg already holds. A line break goes only between
        ' messages, so "A" then "B" gives "A" & vbCrLf & "B".
        Msg &= If(String.IsNullOrEmpty(Msg), "", vbCrLf) & m
        ' Returning False lets each failing check set valid in the same expression that records
        ' its message.
        Return False
    End Function

    Public WriteOnly Property VisibleSettingsCommunicationsThreshold() As Boolean
        Set(ByVal value As Boolean)
            ' Only shows or hides the threshold field inside the communications page, not the tab.
            ctlComm.VisibleThreshold = value
        End Set
    End Property

    Public Property CommSelectedPort() As Short
        Get
            ' Drops the first three characters of the port name, so "COM4" reads back as 4.
            Return Short.Parse(ctlComm.SelectedPort.Remove(0, 3))
        End Get
        Set(ByVal value As Short)
            ' Builds the name the communications page expects, so 4 becomes "COM4".
            ctlComm.SelectedPort = "COM" & value.ToString
        End Set
    End Property

    Public Property LogSerialTraffic() As Boolean
        Get
            ' The page keeps the flag as a number: any nonzero value reads as True, and writing
            ' stores 1 or 0.
            Return ctlComm.LogSerialTraffic <> 0
        End Get
        Set(ByVal value As Boolean)
            ctlComm.LogSerialTraffic = If(value, 1, 0)
        End Set
    End Property

    Public WriteOnly Property VisibleSettingsPgms() As Boolean
        Set(ByVal value As Boolean)
            ' Hides or shows the whole programs tab. ValidateInput then skips or checks that page
            ' to match.
            tbiPgms.Visibility = ToVisibility(value)
        End Set
    End Property

    Public WriteOnly Property VisibleSettingsAirflow() As Boolean
        Set(ByVal value As Boolean)
            tbiAirflow.Visibility = ToVisibility(value)
        End Set
    End Property

    Public WriteOnly Property VisibleSettingsGroups() As Boolean
        Set(ByVal value As Boolean)
            tbiGroups.Visibility = ToVisibility(value)
        End Set
    End Property

    Public WriteOnly Property VisibleSettingsCommunications() As Boolean
        Set(ByVal value As Boolean)
            tbiComm.Visibility = ToVisibility(value)
        End Set
    End Property

    Public WriteOnly Property VisibleSettingsPassword() As Boolean
        Set(ByVal value As Boolean)
            tbiPassword.Visibility = ToVisibility(value)
        End Set
    End Property

    ''' <summary>
    ''' The airflow settings pass straight through to ctlAirFlow with no conversion.
    ''' </summary>
    Public Property AFFolderSessions() As String
        Get
            Return ctlAirFlow.FolderSessions
        End Get
        Set(ByVal value As String)
            ctlAirFlow.FolderSessions = value
        End Set
    End Property

    Public Property AFFolderCustomHelp() As String
        Get
            Return ctlAirFlow.FolderCustomHelp
        End Get
        Set(ByVal value As String)
            ctlAirFlow.FolderCustomHelp = value
        End Set
    End Property

    ''' <summary>
    ''' The groups folder passes straight through to ctlGrps.
    ''' </summary>
    Public Property GPSFolderData() As String
        Get
            Return ctlGrps.FolderData
        End Get
        Set(ByVal value As String)
            ctlGrps.FolderData = value
        End Set
    End Property

    ''' <summary>
    ''' The connector threshold passes straight through to the communications page.
    ''' </summary>
    Public Property CommConnectorThreshold() As Short
        Get
            Return ctlComm.ConnectorThreshold
        End Get
        Set(ByVal value As Short)
            ctlComm.ConnectorThreshold = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the password page's value as plain text, without conversion.
    ''' </summary>
    Public Property Password() As String
        Get
            Return ctlPassword.Password
        End Get
        Set(ByVal value As String)
            ctlPassword.Password = value
        End Set
    End Property

    ''' <summary>
    ''' From here to the end, the PGM properties and RecoveryFilePath pass straight through to
    ''' ctlPgms, which holds the values.
    ''' </summary>
    Public Property PGMFolderPrograms() As String
        Get
            Return ctlPgms.FolderPrograms
        End Get
        Set(ByVal value As String)
            ctlPgms.FolderPrograms = value
        End Set
    End Property

    Public Property RecoveryFilePath() As String
        Get
            Return ctlPgms.RecoveryPath
        End Get
        Set(ByVal value As String)
            ctlPgms.RecoveryPath = value
        End Set
    End Property

    Public Property PGMFolderLicence() As String
        Get
            Return ctlPgms.FolderLicence
        End Get
        Set(ByVal value As String)
            ctlPgms.FolderLicence = value
        End Set
    End Property

    Public Property PGMUploadToProduction() As Boolean
        Get
            Return ctlPgms.UploadToProduction
        End Get
        Set(ByVal value As Boolean)
            ctlPgms.UploadToProduction = value
        End Set
    End Property

    Public Property PGMFolderProgramsDistributor() As String
        Get
            Return ctlPgms.FolderProgramsDistributor
        End Get
        Set(ByVal value As String)
            ctlPgms.FolderProgramsDistributor = value
        End Set
    End Property

    Public Property PGMFolderLabel() As String
        Get
            Return ctlPgms.FolderLabel
        End Get
        Set(ByVal value As String)
            ctlPgms.FolderLabel = value
        End Set
    End Property

    Public Property PGMFolderCustomError() As String
        Get
            Return ctlPgms.FolderCustomError
        End Get
        Set(ByVal value As String)
            ctlPgms.FolderCustomError = value
        End Set
    End Property

    Public Property PGMFolderLinkMode() As String
        Get
            Return ctlPgms.FolderLinkMode
        End Get
        Set(ByVal value As String)
            ctlPgms.FolderLinkMode = value
        End Set
    End Property

    Public Property PGMPrinterName() As String
        Get
            Return ctlPgms.PrinterName
        End Get
        Set(ByVal value As String)
            ctlPgms.PrinterName = value
        End Set
    End Property

    Public Property PGMShiftToPrintableArea() As Boolean
        Get
            Return ctlPgms.ShiftToPrintableArea
        End Get
        Set(ByVal value As Boolean)
            ctlPgms.ShiftToPrintableArea = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the pulse setting below it, the reprogram behaviour is a string, not a Boolean.
    ''' </summary>
    Public Property PGMProgrammingBehaviorAllowReprogram() As String
        Get
            Return ctlPgms.ProgrammingBehaviorAllowReprogram
        End Get
        Set(ByVal value As String)
            ctlPgms.ProgrammingBehaviorAllowReprogram = value
        End Set
    End Property

    Public Property PGMProgrammingBehaviorPulseMotor() As Boolean
        Get
            Return ctlPgms.ProgrammingBehaviorPulseMotor
        End Get
        Set(ByVal value As Boolean)
            ctlPgms.ProgrammingBehaviorPulseMotor = value
        End Set
    End Property

    Public Property PGMFolderFilter() As String
        Get
            Return ctlPgms.FolderFilter
        End Get
        Set(ByVal value As String)
            ctlPgms.FolderFilter = value
        End Set
    End Property

    ''' <summary>
    ''' The list of frequency choices is a string array, and DistributorProgrammingFrequency below
    ''' holds one chosen string.
    ''' </summary>
    Public Property PGMDistributorProgrammingFrequencyOptions() As String()
        Get
            Return ctlPgms.DistributorProgrammingFrequencyOptions
        End Get
        Set(ByVal value As String())
            ctlPgms.DistributorProgrammingFrequencyOptions = value
        End Set
    End Property

    Public Property PGMDistributorProgrammingFrequency() As String
        Get
            Return ctlPgms.DistributorProgrammingFrequency
        End Get
        Set(ByVal value As String)
            ctlPgms.DistributorProgrammingFrequency = value
        End Set
    End Property

    Public Property PGMDistributorProgrammingSyncAutomatic() As Boolean
        Get
            Return ctlPgms.DistributorProgrammingSyncAutomatic
        End Get
        Set(ByVal value As Boolean)
            ctlPgms.DistributorProgrammingSyncAutomatic = value
        End Set
    End Property

    Public Property PGMDistributorProgrammingManual() As Boolean
        Get
            Return ctlPgms.DistributorProgrammingManual
        End Get
        Set(ByVal value As Boolean)
            ctlPgms.DistributorProgrammingManual = value
        End Set
    End Property

    ''' <summary>
    ''' The PGMVisible properties only show or hide parts inside the programs page; the tab itself
    ''' is controlled by VisibleSettingsPgms.
    ''' </summary>
    Public WriteOnly Property PGMVisibleFilter() As Boolean
        Set(ByVal value As Boolean)
            ctlPgms.VisibleFilter = value
        End Set
    End Property

    Public WriteOnly Property PGMVisibleCustomError() As Boolean
        Set(ByVal value As Boolean)
            ctlPgms.VisibleCustomError = value
        End Set
    End Property

    Public WriteOnly Property PGMVisibleLinkMode() As Boolean
        Set(ByVal value As Boolean)
            ctlPgms.VisibleLinkMode = value
        End Set
    End Property

    Public WriteOnly Property PGMVisibleDistributorProgramming() As Boolean
        Set(ByVal value As Boolean)
            ctlPgms.VisibleDistributorProgramming = value
        End Set
    End Property

    Public WriteOnly Property PGMVisibleProgrammingBehavior() As Boolean
        Set(ByVal value As Boolean)
            ctlPgms.VisibleProgrammingBehavior = value
        End Set
    End Property

    Public WriteOnly Property PGMVisibleUpload() As Boolean
        Set(ByVal value As Boolean)
            ctlPgms.VisibleUpload = value
        End Set
    End Property

End Class
