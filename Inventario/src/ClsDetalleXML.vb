Public Class ClsDetalleXML
    Public Property NroLinDet As Integer
    Public Property TpoCodigo As String
    Public Property VlrCodigo As String
    Public Property NmbItem As String
    Public Property QtyItem As Integer
    Public Property UnmdItem As String
    Public Property PrcItem As Decimal
    Public Property MontoItem As Decimal
End Class
