''' <summary>
''' Shows an about dialog by hosting a WPF control in an ElementHost, first copying customer,
''' license and version details from App and the license manager into it. The control raises Close,
''' which shuts the dialog, and GrantSuperUserAccess, which lifts expiration and usage enforcement
''' on App.License and shows the serial log menu in MainForm.
''' </summary>
Public Class dlgAbout
#Region "********************Load Dialog Box ********************"

    Sub New()
        InitializeComponent()
        ' Replaces the instance made by the field initializer; because the field is WithEvents,
        ' the Handles clauses move to this new instance.
        _ctlAbout = New WPF_Controls.ctlAbout
        _ctlAbout.CustomerNameReal = App.CustomerNameReal
        _ctlAbout.CustomerName = App.CustomerName
        _ctlAbout.CustomerID = App.CustomerID
        _ctlAbout.ExpirationDate = App.ExpirationDate
        _ctlAbout.ForInternalUse = App.ForInternalUse
        _ctlAbout.MaxUsageCount = App.MaxUsageCount
        _ctlAbout.Expired = App.Expired
        _ctlAbout.EnforceExpirationDate = App.EnforceExpirationDate
        _ctlAbout.EnforceUsageRestrictions = App.EnforceUsageRestrictions
        _ctlAbout.ProductVersion = ECM_Objects.Globals.GetApplicationVersionDisplay
        _ctlAbout.NDAAgreementDurationInYears = App.License.NDA_Agreement_Duration_In_Years.ToString
        _ctlAbout.YearNDAAgreementExpires = App.License.Year_NDA_Agreement_Expires.ToString
        _ctlAbout.NDAAgreementSignedBy = App.License.NDA_Agreement_Signed_By
        _ctlAbout.NDAAgreementSignedOn = App.License.NDA_Agreement_Signed_On
        _ctlAbout.RAMEmail = App.License.RAM_EMail
        _ctlAbout.SuperUserPassword = SuperUserPassword
        ' The license format is passed as its integer value.
        _ctlAbout.LicenseNumber = CInt(Motors.LicenseManager.License.CurrentLicenseFormat)
        'set the host property.
        Me.ElementHost1.Child = _ctlAbout
    End Sub

#End Region

#Region "***************Toolbar Events ********************"
    Private Sub _ctlAbout_Close() Handles _ctlAbout.Close
        Me.Close()
    End Sub

    ''' <summary>
    ''' Changes only in-memory App.License flags and menu visibility; nothing here saves them.
    ''' </summary>
    Private Sub _ctlAbout_GrantSuperUserAccess() Handles _ctlAbout.GrantSuperUserAccess
        'Give super user access
        App.License.InternalUse = True
        App.License.AccessForeignPrograms = True
        App.License.EnforceExpirationDate = False
        App.License.EnforceUsageRestrictions = False
        App.License.LicenseFileNotFound = False
        App.License.UseNagWhenExpired = False
        MainForm.mnuViewSerialLog.Visible = True
    End Sub

#End Region

#Region "***************Controls Declarations********************"
    Private WithEvents _ctlAbout As New WPF_Controls.ctlAbout
#End Region

End Class
