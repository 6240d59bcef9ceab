' Hands out new CrpDevolucion report documents through ICachedReport, with fixed cache settings:
' always cacheable, no shared database logon, and the shared default timeout from
' CachedReportConstants.
Imports System.ComponentModel
Imports CrystalDecisions.ReportSource

<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedCrpDevolucion
   Inherits Component
   Implements ICachedReport

   Public Sub New()
   End Sub

   ''' <summary>
   ''' The setter discards the assigned value, so this reads True unless a subclass overrides the
   ''' property.
   ''' </summary>
   Public Overridable Property IsCacheable As Boolean Implements ICachedReport.IsCacheable
      Get
         Return True
      End Get
      Set
      End Set
   End Property

   Public Overridable Property ShareDBLogonInfo As Boolean Implements ICachedReport.ShareDBLogonInfo
      Get
         Return False
      End Get
      Set
      End Set
   End Property

   ''' <summary>
   ''' Assignments are ignored here as well; the timeout always comes from
   ''' CachedReportConstants.DEFAULT_TIMEOUT.
   ''' </summary>
   Public Overridable Property CacheTimeOut As TimeSpan Implements ICachedReport.CacheTimeOut
      Get
         Return CachedReportConstants.DEFAULT_TIMEOUT
      End Get
      Set
      End Set
   End Property

   Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements ICachedReport.CreateReport
      ' Each call builds a new instance instead of reusing an earlier one.
      Dim report As New CrpDevolucion
      ' Copies this component's Site so the report shares its container.
      report.Site = Me.Site
      Return report
   End Function

   Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
      ' The request is never read, so every request gets Nothing.
      Dim key As String = Nothing
      Return key
   End Function
End Class
