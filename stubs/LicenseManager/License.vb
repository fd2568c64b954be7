' Stands in for Motors.LicenseManager.License, the licence file reader of the maker's products.
' This machine has no licence and the stand-in reads none: the licence is never found, it has
' expired, its usage is used up and it allows nothing. There is no key, file, setting or date
' that makes it pass.

''' <summary>The customer's licence: who holds it, until when, and what it allows.</summary>
Public Class License

    ''' <summary>The licence file format this reader understands.</summary>
    Public Shared ReadOnly Property CurrentLicenseFormat As Integer = 1

    ''' <summary>Always True: there is no licence file to find. Assignments do not change it.</summary>
    Public Property LicenseFileNotFound As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>The licence's entry under <paramref name="name"/>; Nothing, as no licence is read.</summary>
    Default Public ReadOnly Property Item(ByVal name As String) As Object
        Get
            Return Nothing
        End Get
    End Property

    Public Property InternalUse As Boolean
    Public Property AccessForeignPrograms As Boolean
    Public Property EnforceExpirationDate As Boolean = True
    Public Property EnforceUsageRestrictions As Boolean = True
    Public Property UseNagWhenExpired As Boolean = True
    Public ReadOnly Property ExpirationDate As Date = Date.MinValue
    Public ReadOnly Property CustomerID As String = ""
    Public ReadOnly Property CustomerName As String = ""

    Public ReadOnly Property NDA_Agreement_Duration_In_Years As Integer
    Public ReadOnly Property Year_NDA_Agreement_Expires As Integer
    Public ReadOnly Property NDA_Agreement_Signed_By As String = ""
    Public ReadOnly Property NDA_Agreement_Signed_On As String = ""
    Public ReadOnly Property RAM_EMail As String = ""

    Public ReadOnly Property AllowAirflowFunctions_SyMAX_i56 As Boolean
    Public ReadOnly Property AllowApplicationAndProgramFunctions_Endura As Boolean
    Public ReadOnly Property AllowApplicationAndProgramFunctions_MPT_28 As Boolean
    Public ReadOnly Property AllowLowerMinRPMX13 As Boolean
    Public ReadOnly Property AllowLowerMinRPM_Endura As Boolean
    Public ReadOnly Property AllowLowerMinRPM_Endura_Pro As Boolean
    Public ReadOnly Property AllowLowerMinRPM_MPT_28 As Boolean
    Public ReadOnly Property AllowOnDelay_Endura_Pro As Boolean
    Public ReadOnly Property AllowThreeQuarterHD42HP_DecStar As Boolean

End Class
