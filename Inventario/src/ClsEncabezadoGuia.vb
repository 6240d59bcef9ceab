''' <summary>
''' Dispatch guide header: a sales document in venEncabezado (grudoc, coddoc, numinv) that the
''' guide file writer marks as printed.
''' </summary>
Public Class ClsEncabezadoGuia
    Inherits ClsEncabezadoVentas

    Public Sub New(strCon As String)
        MyBase.New(strCon)
    End Sub
End Class
