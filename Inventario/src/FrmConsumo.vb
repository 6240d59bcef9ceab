''' <summary>
''' Consumo: goods taken out of a warehouse (stock down); may refer to a request of type INSUMO/MP.
''' Document code 2 on FrmDocumentoInventario.
''' </summary>
Public Class FrmConsumo
    Inherits FrmDocumentoInventario

    Public Sub New()
        MyBase.New(2)
    End Sub
End Class
