''' <summary>
''' Supplies CrystalReport1 documents to the Crystal Reports caching system through ICachedReport,
''' with fixed settings: the report is always cacheable, never shares database logon info, and uses
''' the library's default cache timeout. Every setter discards its value, so callers cannot change
''' these settings. CreateReport builds each report instance on request, and GetCustomizedCacheKey
''' adds no custom key.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(Global.CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedCrystalReport1
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' do nothing - report is always cacheable
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            'do nothing as it is always false.
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Return the default
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
            ' do nothing - a fixed value is used
        End Set
    End Property

    ''' <summary>
    ''' Builds a new CrystalReport1 on every call and passes on this component's Site, so the report
    ''' reaches the same container services as the component that created it.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim TempReport As CrystalReport1
        TempReport = New CrystalReport1

        TempReport.Site = Me.Site
        Return TempReport

    End Function

    ''' <summary>
    ''' The request is never read. Returning Nothing means no customized key is supplied for any
    ''' request.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        Return key

    End Function
End Class
