''' <summary>
''' Solicitud: request of goods (INSUMO/MP or ABASTECIMIENTO), pending balance per line in salcan.
''' Document code 8 on FrmDocumentoInventario.
''' </summary>
Public Class FrmSolicitud
    Inherits FrmDocumentoInventario

    Public Sub New()
        MyBase.New(8)
    End Sub
End Class
