' Hands out new CrpEntrada report documents through ICachedReport, with fixed cache settings:
' always cacheable, no shared database logon, and the shared default timeout from
' CachedReportConstants.
Imports System.ComponentModel
Imports CrystalDecisions.ReportSource

<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedCrpEntrada
   Inherits Component
   Implements ICachedReport

   Public Sub New()
   End Sub

   Public Overridable Property IsCacheable As Boolean Implements ICachedReport.IsCacheable
      Get
         Return True
      End Get
      Set
      End Set
   End Property

   ''' <summary>
   ''' Setting this has no effect, because the setter stores nothing, so it always reads False.
   ''' </summary>
   Public Overridable Property ShareDBLogonInfo As Boolean Implements ICachedReport.ShareDBLogonInfo
      Get
         Return False
      End Get
      Set
      End Set
   End Property

   ''' <summary>
   ''' The value is fixed at CachedReportConstants.DEFAULT_TIMEOUT, and assignments are dropped.
   ''' </summary>
   Public Overridable Property CacheTimeOut As TimeSpan Implements ICachedReport.CacheTimeOut
      Get
         Return CachedReportConstants.DEFAULT_TIMEOUT
      End Get
      Set
      End Set
   End Property

   Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements ICachedReport.CreateReport
      ' A fresh report is created on every call.
      Dim report As New CrpEntrada
      ' Shares this component's Site so the report belongs to the same container.
      report.Site = Me.Site
      Return report
   End Function

   Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
      ' The key ignores the request and is always Nothing.
      Dim key As String = Nothing
      Return key
   End Function
End Class
