''' <summary>
''' Accounting voucher (conComprobantes). The factoring number dialog only builds it on the current
''' connection; the number it returns is the one typed.
''' </summary>
Public Class ClsComprobante
    Private ReadOnly _con As String

    Public Sub New(strCon As String)
        _con = strCon
    End Sub
End Class
