' Wraps the CrpConsumo report as a component that implements ICachedReport, so a caching layer can
' request new report instances and read its cache settings from it. CreateReport builds a separate
' report on each call, and every setting the getters return is a fixed constant.
Imports System
Imports System.ComponentModel
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


<System.Drawing.ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")> _
Public Class CachedCrpConsumo
    Inherits System.ComponentModel.Component
    Implements ICachedReport

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport

        Dim _report As New CrpConsumo

        ' Passes this component's Site on to the report, so the report is placed in the same
        ' container as its wrapper.
        _report.Site = Me.Site
        CreateReport = _report
    End Function
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' The key will be automatically generated in this case.
        Return Nothing
    End Function

    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            ' The getter returns True whatever value is assigned.
            Return True
        End Get
        Set(value As Boolean)
            value = True
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            ' The getter returns False, so database logon details are not shared between cached
            ' instances.
            Return False
        End Get
        Set(value As Boolean)
            value = False
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            ' The timeout comes from the shared constant, so every wrapper that reads it expires
            ' its reports the same way.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(value As TimeSpan)
            value = CachedReportConstants.DEFAULT_TIMEOUT
        End Set
    End Property

End Class
