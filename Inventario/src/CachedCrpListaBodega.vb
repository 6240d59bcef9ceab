' Exposes the CrpListaBodega report to the Crystal Reports caching service through ICachedReport.
' The settings are constants, and every CreateReport call builds a separate report instance.
Imports System.ComponentModel
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")> _
Public Class CachedCrpListaBodega
  Inherits Component
  Implements ICachedReport

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Fixed at True; values written to the setter are discarded.
  ''' </summary>
  Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
    Get
      Return True
    End Get
    Set(ByVal Value As Boolean)

    End Set
  End Property

  Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
    Get
      Return False
    End Get
    Set(ByVal Value As Boolean)

    End Set
  End Property

  ''' <summary>
  ''' Always the shared default from CachedReportConstants, whatever is assigned.
  ''' </summary>
  Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
    Get
      Return CachedReportConstants.DEFAULT_TIMEOUT
    End Get
    Set(ByVal Value As TimeSpan)

    End Set
  End Property

  ''' <summary>
  ''' A fresh CrpListaBodega is created on each call and given this component's Site.
  ''' </summary>
  Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
    Dim rpt As ReportDocument = New CrpListaBodega()
    rpt.Site = Site
    Return rpt
  End Function

  ''' <summary>
  ''' No custom key is built; the result is Nothing whatever request holds.
  ''' </summary>
  Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
    Dim key As String = Nothing

    Return key
  End Function
End Class
