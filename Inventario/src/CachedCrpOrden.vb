' Hands out new CrpOrden report documents through ICachedReport, with fixed cache settings: always
' cacheable, no shared database logon, and the shared default timeout from CachedReportConstants.
Imports System.ComponentModel
Imports CrystalDecisions.ReportSource
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedCrpOrden
   Inherits Component
   Implements ICachedReport

   Public Sub New()
   End Sub

   ''' <summary>
   ''' Because the setter keeps nothing, this stays True unless a subclass overrides it.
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
   ''' The timeout always comes from CachedReportConstants.DEFAULT_TIMEOUT, and assigned values are
   ''' discarded.
   ''' </summary>
   Public Overridable Property CacheTimeOut As TimeSpan Implements ICachedReport.CacheTimeOut
      Get
         Return CachedReportConstants.DEFAULT_TIMEOUT
      End Get
      Set
      End Set
   End Property

   Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements ICachedReport.CreateReport
      ' A new CrpOrden is built on every call.
      Dim report As New CrpOrden
      ' Carries over this component's Site to the new report.
      report.Site = Me.Site
      Return report
   End Function

   Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
      ' No part of the request is used, and the result is always Nothing.
      Dim key As String = Nothing
      Return key
   End Function
End Class
