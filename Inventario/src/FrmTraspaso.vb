''' <summary>
''' Traspaso: goods moved from one warehouse to another. Document code 3 on FrmDocumentoInventario.
''' </summary>
Public Class FrmTraspaso
    Inherits FrmDocumentoInventario

    Public Sub New()
        MyBase.New(3)
    End Sub
End Class
