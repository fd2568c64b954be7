Imports System.Collections.Specialized
Imports System.Configuration
Imports Motors.LicenseManager

''' <summary>
''' The running toolbox: its licence and what the licence allows, the program's settings, and which
''' screen is driving the motor.
''' </summary>
Partial Public Class ECMApplication

    ''' <summary>
    ''' The program's own My.Settings. The program sets it at start, so every part reads and saves
    ''' the same settings.
    ''' </summary>
    Public Shared Property Settings As Object

    ''' <summary>
    ''' The one licence object for this instance, created when the instance is built. The
    ''' Allowed-initialised properties further down call Allowed during the same construction, so
    ''' this declaration must stay above them. VB runs initialisers in textual order, and if License
    ''' were still Nothing at that point each Allowed call would throw NullReferenceException.
    ''' ReadOnly only keeps the reference from being replaced, not the licence's contents from
    ''' changing.
    ''' </summary>
    Public ReadOnly Property License As New License()

    ''' <summary>
    ''' Which screen is currently driving the motor, one flag per screen. The five flags are
    ''' independent plain properties, and nothing in this class clears one when another is set, so
    ''' nothing here keeps them exclusive.
    ''' </summary>
    Public Property MotorIsRunningInAirflowSession As Boolean
    Public Property MotorIsRunningInEVRALIXSpaController As Boolean
    Public Property MotorIsRunningInMacroEditor As Boolean
    Public Property MotorIsRunningInPWMController As Boolean
    Public Property MotorIsRunningInX13Controller As Boolean

    ''' <summary>
    ''' The pass-through properties from here on read License on every call, so they reflect its
    ''' current state. The Allowed-initialised flags below differ: they are fixed once at
    ''' construction.
    ''' </summary>
    Public ReadOnly Property LicenseFileNotFound As Boolean
        Get
            Return License.LicenseFileNotFound
        End Get
    End Property

    Public ReadOnly Property ForInternalUse As Boolean
        Get
            Return License.InternalUse
        End Get
    End Property

    Public ReadOnly Property CanAccessForeignPrograms As Boolean
        Get
            Return License.AccessForeignPrograms
        End Get
    End Property

    Public ReadOnly Property CustomerID As String
        Get
            Return License.CustomerID
        End Get
    End Property

    Public ReadOnly Property CustomerName As String
        Get
            Return License.CustomerName
        End Get
    End Property

    ''' <summary>The customer's legal name where the licence shows a trade name in CustomerName.</summary>
    Public ReadOnly Property CustomerNameReal As String
        Get
            ' CStr of a Nothing entry gives Nothing, so If falls back to CustomerName. An entry
            ' holding an empty string is not Nothing, so it is returned as the empty string
            ' without the fallback.
            Return If(CStr(License("CustomerNameReal")), License.CustomerName)
        End Get
    End Property

    ''' <summary>Other names the customer's model files may carry; a new collection on each call.</summary>
    Public ReadOnly Property AlternativeCustomerNames As StringCollection
        Get
            ' The key is a string literal, not NameOf, so renaming this property does not change
            ' which licence entry is read.
            Return EntryList("AlternativeCustomerNames")
        End Get
    End Property

    ''' <summary>IDs of customers whose files this customer may open; a new collection on each call.</summary>
    Public ReadOnly Property RelatedCustomerIDS As StringCollection
        Get
            ' The literal key is "RelatedCustomerIDs", spelled with a lower-case s unlike the
            ' property name; it stays that whatever the property is called.
            Return EntryList("RelatedCustomerIDs")
        End Get
    End Property

    Public ReadOnly Property ExpirationDate As Date
        Get
            Return License.ExpirationDate
        End Get
    End Property

    Public ReadOnly Property Expired As Boolean
        Get
            ' Date.Today is midnight of the current day, so a licence expiring today is not yet
            ' expired. With ExpirationDate equal to today, today < today is False; with
            ' yesterday's date the result is True. A time of day on ExpirationDate keeps it
            ' unexpired for the whole of that day. This check does not look at
            ' EnforceExpirationDate, which is a separate property.
            Return License.ExpirationDate < Date.Today
        End Get
    End Property

    Public ReadOnly Property EnforceExpirationDate As Boolean
        Get
            Return License.EnforceExpirationDate
        End Get
    End Property

    Public ReadOnly Property EnforceUsageRestrictions As Boolean
        Get
            ' UsageAllowed tests this before it reads either usage count.
            Return License.EnforceUsageRestrictions
        End Get
    End Property

    Public ReadOnly Property MaxUsageCount As Integer
        Get
            ' CInt converts whatever the licence entry holds, on each call. A Nothing entry gives
            ' 0, and a string that is not a number throws InvalidCastException.
            Return CInt(License("MaxUsageCount"))
        End Get
    End Property

    ''' <summary>True unless usage is restricted and the licence's usage count has reached its maximum.</summary>
    Public Function UsageAllowed() As Boolean
        ' OrElse short-circuits, so when usage restrictions are off neither count is read, and a
        ' missing or non-numeric count cannot throw. When restrictions are on, a count of 4
        ' against a maximum of 5 gives 4 < 5, which is allowed; a count of 5 gives False. If
        ' MaxUsageCount comes out as 0, no count of 0 or more is allowed.
        Return Not License.EnforceUsageRestrictions OrElse CInt(License("UsageCount")) < MaxUsageCount
    End Function

    ''' <summary>The model file schema version this toolbox writes for a product type.</summary>
    Public ReadOnly Property SchemaVersion(ByVal productType As Integer) As String
        Get
            ' Settings is typed Object, so this default-property access is late bound and resolved
            ' at run time. It throws NullReferenceException if Settings has not been assigned yet,
            ' and the value found is converted with CStr.
            Return CStr(Settings("MODEL_COMPILER_VERSION"))
        End Get
    End Property

    ''' <summary>Stores the current settings, so the next start begins with them.</summary>
    Public Sub WriteCurrentConfigData()
        ' This call is also late bound on Settings, so the same precondition holds: Settings must
        ' be assigned before it is called.
        Settings.Save()
    End Sub

    ''' <summary>A licence entry that lists names separated by commas.</summary>
    Private Function EntryList(ByVal name As String) As StringCollection
        ' A fresh collection is built on each call, so a caller may change it without affecting
        ' the licence or other callers.
        Dim list As New StringCollection()
        ' A Nothing entry becomes "" and so gives an empty collection. RemoveEmptyEntries drops
        ' only zero-length pieces, and it does so before trimming. For example, "A, B,,C " gives
        ' "A", "B", "C". But "A, ,B" keeps the single-space piece, which Trim then turns into an
        ' empty string in the result.
        For Each item As String In If(CStr(License(name)), "").Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            list.Add(item.Trim())
        Next
        Return list
    End Function

    ''' <summary>Whether the licence grants the feature named <paramref name="feature"/>.</summary>
    Private Function Allowed(ByVal feature As String) As Boolean
        ' CBool of a Nothing entry gives False. A string entry is converted as a Boolean or a
        ' number, and one that is neither throws InvalidCastException. That exception would
        ' surface while the instance is being constructed, because the flags below call this from
        ' their initialisers.
        Return CBool(License(feature))
    End Function

    ''' <summary>
    ''' Each flag below is read once, through Allowed, while the instance is constructed. It keeps
    ''' that value for the instance's life, so a later change to the licence is not seen. NameOf
    ''' makes the licence entry key exactly the property's name, so renaming a property changes
    ''' which entry it reads.
    ''' </summary>
    Public ReadOnly Property ExpandedConfigureGridAllowed As Boolean = Allowed(NameOf(ExpandedConfigureGridAllowed))

    ''' <summary>
    ''' Each flag reads only its own entry. The general AllowAirflowFunctions and suffixed ones such
    ''' as AllowAirflowFunctions_5_0 are separate entries, and none implies another here.
    ''' </summary>
    Public ReadOnly Property AllowAirflowFunctions As Boolean = Allowed(NameOf(AllowAirflowFunctions))
    Public ReadOnly Property AllowAirflowFunctions_3_0 As Boolean = Allowed(NameOf(AllowAirflowFunctions_3_0))
    Public ReadOnly Property AllowAirflowFunctions_42fr As Boolean = Allowed(NameOf(AllowAirflowFunctions_42fr))
    Public ReadOnly Property AllowAirflowFunctions_59_H As Boolean = Allowed(NameOf(AllowAirflowFunctions_59_H))
    Public ReadOnly Property AllowAirflowFunctions_5_0 As Boolean = Allowed(NameOf(AllowAirflowFunctions_5_0))
    Public ReadOnly Property AllowAirflowFunctions_CR59_ICE As Boolean = Allowed(NameOf(AllowAirflowFunctions_CR59_ICE))
    Public ReadOnly Property AllowAirflowFunctions_DEC_Star As Boolean = Allowed(NameOf(AllowAirflowFunctions_DEC_Star))
    Public ReadOnly Property AllowAirflowFunctions_DEC_Star_EVRALIX As Boolean = Allowed(NameOf(AllowAirflowFunctions_DEC_Star_EVRALIX))
    Public ReadOnly Property AllowAirflowFunctions_EON_C As Boolean = Allowed(NameOf(AllowAirflowFunctions_EON_C))
    Public ReadOnly Property AllowAirflowFunctions_EON_Plus As Boolean = Allowed(NameOf(AllowAirflowFunctions_EON_Plus))
    Public ReadOnly Property AllowAirflowFunctions_FENVOVEL As Boolean = Allowed(NameOf(AllowAirflowFunctions_FENVOVEL))
    Public ReadOnly Property AllowAirflowFunctions_MPT_29 As Boolean = Allowed(NameOf(AllowAirflowFunctions_MPT_29))
    Public ReadOnly Property AllowAirflowFunctions_MPT_35 As Boolean = Allowed(NameOf(AllowAirflowFunctions_MPT_35))
    Public ReadOnly Property AllowAirflowFunctions_SyMAX_i56 As Boolean = Allowed(NameOf(AllowAirflowFunctions_SyMAX_i56))
    ''' <summary>
    ''' The distributor flag is its own licence entry; it is neither derived from
    ''' AllowApplicationAndProgramFunctions nor does it set that flag.
    ''' </summary>
    Public ReadOnly Property AllowApplicationAndProgramDistributorFunctions As Boolean = Allowed(NameOf(AllowApplicationAndProgramDistributorFunctions))
    Public ReadOnly Property AllowApplicationAndProgramFunctions As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_142R As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_142R))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_3_0 As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_3_0))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_42fr As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_42fr))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_59_H As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_59_H))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_5_0 As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_5_0))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_CR142_ICE As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_CR142_ICE))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_CR142_Lorrovex As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_CR142_Lorrovex))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_CR59_ICE As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_CR59_ICE))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_CR59_Lorrovex As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_CR59_Lorrovex))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_DEC_Star As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_DEC_Star))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_DEC_Star_EVRALIX As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_DEC_Star_EVRALIX))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_Endura As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_Endura))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_Endura_Pro As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_Endura_Pro))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_FENVOVEL As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_FENVOVEL))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_HERO As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_HERO))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_Leapfrog As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_Leapfrog))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_MPT_28 As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_MPT_28))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_MPT_29 As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_MPT_29))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_MPT_35 As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_MPT_35))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_SpaECM As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_SpaECM))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_SyMAX_i56 As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_SyMAX_i56))
    Public ReadOnly Property AllowApplicationAndProgramFunctions_X13 As Boolean = Allowed(NameOf(AllowApplicationAndProgramFunctions_X13))
    Public ReadOnly Property AllowCCFM2_5_0 As Boolean = Allowed(NameOf(AllowCCFM2_5_0))
    Public ReadOnly Property AllowCCFM2_DEC_Star As Boolean = Allowed(NameOf(AllowCCFM2_DEC_Star))
    Public ReadOnly Property AllowEVRALIXSpaFunctions As Boolean = Allowed(NameOf(AllowEVRALIXSpaFunctions))
    Public ReadOnly Property AllowEVRALIXSpaFunctions_SpaECM As Boolean = Allowed(NameOf(AllowEVRALIXSpaFunctions_SpaECM))
    Public ReadOnly Property AllowGroupAndMacroFunctions As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctions))
    Public ReadOnly Property AllowGroupAndMacroFunctionsEVRALIXDefault_CR59_ICE As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctionsEVRALIXDefault_CR59_ICE))
    Public ReadOnly Property AllowGroupAndMacroFunctions_142R As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctions_142R))
    Public ReadOnly Property AllowGroupAndMacroFunctions_3_0 As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctions_3_0))
    Public ReadOnly Property AllowGroupAndMacroFunctions_42fr As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctions_42fr))
    Public ReadOnly Property AllowGroupAndMacroFunctions_59_H As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctions_59_H))
    Public ReadOnly Property AllowGroupAndMacroFunctions_CR142_ICE As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctions_CR142_ICE))
    Public ReadOnly Property AllowGroupAndMacroFunctions_CR59_ICE As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctions_CR59_ICE))
    Public ReadOnly Property AllowGroupAndMacroFunctions_DEC_Star_EVRALIX As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctions_DEC_Star_EVRALIX))
    Public ReadOnly Property AllowGroupAndMacroFunctions_EON_C As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctions_EON_C))
    Public ReadOnly Property AllowGroupAndMacroFunctions_FENVOVEL As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctions_FENVOVEL))
    Public ReadOnly Property AllowGroupAndMacroFunctions_MPT_35 As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctions_MPT_35))
    Public ReadOnly Property AllowGroupAndMacroFunctions_SpaECM As Boolean = Allowed(NameOf(AllowGroupAndMacroFunctions_SpaECM))
    Public ReadOnly Property AllowHighSpeed_5_0 As Boolean = Allowed(NameOf(AllowHighSpeed_5_0))
    Public ReadOnly Property AllowHiLimitOscillation_5P0 As Boolean = Allowed(NameOf(AllowHiLimitOscillation_5P0))
    Public ReadOnly Property AllowProgramOutputBlink_MPT_29 As Boolean = Allowed(NameOf(AllowProgramOutputBlink_MPT_29))
    Public ReadOnly Property AllowProgramOutputRPM_MPT_29 As Boolean = Allowed(NameOf(AllowProgramOutputRPM_MPT_29))
    Public ReadOnly Property AllowProgramVSpd_Endura As Boolean = Allowed(NameOf(AllowProgramVSpd_Endura))
    Public ReadOnly Property AllowProgramVSpd_Endura_Pro As Boolean = Allowed(NameOf(AllowProgramVSpd_Endura_Pro))
    Public ReadOnly Property AllowProgramVSpd_MPT_28 As Boolean = Allowed(NameOf(AllowProgramVSpd_MPT_28))
    Public ReadOnly Property AllowProgramVSpd_MPT_29 As Boolean = Allowed(NameOf(AllowProgramVSpd_MPT_29))
    Public ReadOnly Property AllowProgramVSpd_SyMAX_i56 As Boolean = Allowed(NameOf(AllowProgramVSpd_SyMAX_i56))
    Public ReadOnly Property AllowProgramVSpd_X13 As Boolean = Allowed(NameOf(AllowProgramVSpd_X13))
    Public ReadOnly Property AllowPropFunctions_142R As Boolean = Allowed(NameOf(AllowPropFunctions_142R))
    Public ReadOnly Property AllowPWMConstantSpeedFunctions_3_0 As Boolean = Allowed(NameOf(AllowPWMConstantSpeedFunctions_3_0))
    ''' <summary>
    ''' AllowPWMFunctions likewise stands apart from the product-specific PWM flags around it;
    ''' granting it sets none of them, and none of them sets it.
    ''' </summary>
    Public ReadOnly Property AllowPWMFunctions As Boolean = Allowed(NameOf(AllowPWMFunctions))
    Public ReadOnly Property AllowPWMFunctions_142R As Boolean = Allowed(NameOf(AllowPWMFunctions_142R))
    Public ReadOnly Property AllowPWMFunctions_3_0 As Boolean = Allowed(NameOf(AllowPWMFunctions_3_0))
    Public ReadOnly Property AllowPWMFunctions_42fr As Boolean = Allowed(NameOf(AllowPWMFunctions_42fr))
    Public ReadOnly Property AllowPWMFunctions_59_H As Boolean = Allowed(NameOf(AllowPWMFunctions_59_H))
    Public ReadOnly Property AllowPWMFunctions_5_0 As Boolean = Allowed(NameOf(AllowPWMFunctions_5_0))
    Public ReadOnly Property AllowPWMFunctions_CR142_Ice As Boolean = Allowed(NameOf(AllowPWMFunctions_CR142_Ice))
    Public ReadOnly Property AllowPWMFunctions_CR59_ICE As Boolean = Allowed(NameOf(AllowPWMFunctions_CR59_ICE))
    Public ReadOnly Property AllowPWMFunctions_DEC_Star As Boolean = Allowed(NameOf(AllowPWMFunctions_DEC_Star))
    Public ReadOnly Property AllowPWMFunctions_DEC_Star_EVRALIX As Boolean = Allowed(NameOf(AllowPWMFunctions_DEC_Star_EVRALIX))
    Public ReadOnly Property AllowPWMFunctions_Endura As Boolean = Allowed(NameOf(AllowPWMFunctions_Endura))
    Public ReadOnly Property AllowPWMFunctions_Endura_Pro As Boolean = Allowed(NameOf(AllowPWMFunctions_Endura_Pro))
    Public ReadOnly Property AllowPWMFunctions_FENVOVEL As Boolean = Allowed(NameOf(AllowPWMFunctions_FENVOVEL))
    Public ReadOnly Property AllowPWMFunctions_MPT_28 As Boolean = Allowed(NameOf(AllowPWMFunctions_MPT_28))
    Public ReadOnly Property AllowPWMFunctions_MPT_29 As Boolean = Allowed(NameOf(AllowPWMFunctions_MPT_29))
    Public ReadOnly Property AllowPWMFunctions_MPT_35 As Boolean = Allowed(NameOf(AllowPWMFunctions_MPT_35))
    Public ReadOnly Property AllowPWMFunctions_SyMAX_i56 As Boolean = Allowed(NameOf(AllowPWMFunctions_SyMAX_i56))
    Public ReadOnly Property AllowPWMFunctions_X13 As Boolean = Allowed(NameOf(AllowPWMFunctions_X13))
    ''' <summary>
    ''' As with the other families, the general virtual development flag and each suffixed one come
    ''' from separate licence entries, all read once at construction.
    ''' </summary>
    Public ReadOnly Property AllowVirtualDevelopmentFunctions As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_142R As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_142R))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_3_0 As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_3_0))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_42fr As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_42fr))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_59_H As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_59_H))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_5_0 As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_5_0))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_CR142_ICE As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_CR142_ICE))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_CR142_Lorrovex As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_CR142_Lorrovex))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_CR59_ICE As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_CR59_ICE))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_CR59_Lorrovex As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_CR59_Lorrovex))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_DEC_Star As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_DEC_Star))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_DEC_Star_EVRALIX As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_DEC_Star_EVRALIX))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_Endura As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_Endura))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_Endura_Pro As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_Endura_Pro))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_FENVOVEL As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_FENVOVEL))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_MPT_28 As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_MPT_28))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_MPT_29 As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_MPT_29))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_MPT_35 As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_MPT_35))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_SpaECM As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_SpaECM))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_SyMax_i56 As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_SyMax_i56))
    Public ReadOnly Property AllowVirtualDevelopmentFunctions_X13 As Boolean = Allowed(NameOf(AllowVirtualDevelopmentFunctions_X13))

End Class
