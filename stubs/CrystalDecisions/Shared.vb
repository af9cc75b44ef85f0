' Stand-in for the report library's shared types.
Namespace Global.CrystalDecisions.Shared

    Public Enum PaperSize
        DefaultPaperSize = 0
        PaperA4 = 9
    End Enum

    ''' <summary>
    ''' Empty here, unlike the library's ExportOptions, which carries the export format and
    ''' destination settings.
    ''' </summary>
    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class

End Namespace

Namespace Global.CrystalDecisions.ReportSource

    Public Interface ICachedReport
        Property IsCacheable() As Boolean
        Property ShareDBLogonInfo() As Boolean
        Property CacheTimeOut() As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromHours(6)
    End Class

End Namespace
