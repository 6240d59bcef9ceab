''' <summary>
''' Orden de compra: goods ordered from a supplier, pending balance per line in salcan; may refer to
''' a request of type ABASTECIMIENTO. Document code 6 on FrmDocumentoInventario.
''' </summary>
Public Class FrmOrdendeCompra
    Inherits FrmDocumentoInventario

    Public Sub New()
        MyBase.New(6)
    End Sub
End Class
