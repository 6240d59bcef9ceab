' Wraps two Crystal Reports documents, CrpListaUsuario and CrpGuias, as components that expose
' them through ICachedReport. On each request a wrapper builds a fresh report and reports fixed
' cache settings: cacheable, no shared database logon, and the default timeout. The two classes
' differ only in the report type they create.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedCrpListaUsuario
    Inherits Component

    Implements ICachedReport
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        ' A new report is built on every call and given this component's Site, so it sits in the
        ' same container.
        Dim report As CrpListaUsuario = New CrpListaUsuario
        report.Site = Me.Site
        Return report
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' No key is derived from the request, so this returns Nothing for every call.
        Dim key As String = Nothing
        Return key
    End Function

    ''' <summary>
    ''' The setter discards its value, so this always reads True.
    ''' </summary>
    Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Reads False whatever is assigned.
    ''' </summary>
    Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Always the library's default timeout; assigned values are ignored.
    ''' </summary>
    Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property
End Class
<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedCrpGuias
    Inherits Component

    Implements ICachedReport
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        ' Same pattern as above: a new CrpGuias per call, sharing this component's Site.
        Dim report As CrpGuias = New CrpGuias
        report.Site = Me.Site
        Return report
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' Returns Nothing for every request.
        Dim key As String = Nothing
        Return key
    End Function

    Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            ' Fixed to the default timeout, because the empty setter ignores assignments.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property
End Class
