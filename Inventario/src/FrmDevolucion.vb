''' <summary>
''' Recepción interna (devolución): goods returned into a warehouse (stock up). Document code 4 on
''' FrmDocumentoInventario.
''' </summary>
Public Class FrmDevolucion
    Inherits FrmDocumentoInventario

    Public Sub New()
        MyBase.New(4)
    End Sub
End Class
