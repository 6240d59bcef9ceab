''' <summary>
''' Recepción de compra: goods received from a supplier into a warehouse (stock up); may refer to a
''' purchase order. Document code 1 on FrmDocumentoInventario.
''' </summary>
Public Class FrmEntrada
    Inherits FrmDocumentoInventario

    Public Sub New()
        MyBase.New(1)
    End Sub
End Class
