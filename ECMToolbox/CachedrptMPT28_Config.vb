Imports System.ComponentModel

''' <summary>
''' Cached report source for rptMPT28_Config; the toolbox icon is the report.bmp resource found
''' beside ExportOptions.
''' </summary>
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedrptMPT28_Config
    Inherits Component
    Implements CrystalDecisions.ReportSource.ICachedReport

#Region " Private Variables used by the public properties "

    Private m_isCacheable As Boolean = True

    ''' <summary>
    ''' False keeps the logon info in the default cache key, as the note in GetCustomizedCacheKey
    ''' says.
    ''' </summary>
    Private m_sharedDBLogonInfo As Boolean = False

    ''' <summary>
    ''' Starts at the library default; the setter stores any span as given, zero included.
    ''' </summary>
    Private m_cacheTimeOut As TimeSpan = CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT

#End Region

#Region " Default Implementation "

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport

        ' Each call builds a new report instance.
        Dim rpt As New rptMPT28_Config
        ' The report takes this component's site, which is Nothing when the component is not
        ' sited.
        rpt.Site = Site

        Return rpt
    End Function

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return m_isCacheable
        End Get
        Set(ByVal value As Boolean)
            m_isCacheable = value
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return m_sharedDBLogonInfo

        End Get
        Set(ByVal value As Boolean)
            m_sharedDBLogonInfo = value
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return m_cacheTimeOut
        End Get
        Set(ByVal value As TimeSpan)
            m_cacheTimeOut = value
        End Set
    End Property

    ''' <summary>
    ''' Returning Nothing leaves the library to build its default key.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The default for the CacheKey is the URL + the Report Name +
        ' the Export Format + the Parameter fields + the Logon info (if
        ' ShareDBLogonInfo is False) + The user ID + User Roles that
        ' have been specified.  This works in most cases (and in poor
        ' performing cases like when used in Web Gardens) you will want to
        ' override this function and return a string that is cachekey that
        ' either is shared application wide or per user.
        Return Nothing
    End Function

#End Region

End Class
