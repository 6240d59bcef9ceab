''' <summary>
''' Additional tax of a sales line (VenImpuestos): code, description and rate.
''' </summary>
Public Class ClsImpuestos
    Private ReadOnly _con As String

    Public Property codigo As Integer
    Public Property descripcion As String = ""
    Public Property valor As Decimal

    Public Sub New(strCon As String)
        _con = strCon
    End Sub

    ''' <summary>Reads tax codigo. Code 0 means no additional tax: False without a query.</summary>
    Public Function Leer() As Boolean
        descripcion = "" : valor = 0
        If codigo = 0 Then Return False
        Try
            Dim t As DataTable = SqlTabla(_con, "SELECT descripcion, valor FROM VenImpuestos WHERE codigo = @codigo", "@codigo", codigo)
            If t.Rows.Count = 0 Then Return False
            descripcion = Txt(t.Rows(0), "descripcion")
            valor = Num(t.Rows(0)("valor"))
            Return True
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Impuesto Adicional " & ex.Message, ex.StackTrace)
            Return False
        End Try
    End Function
End Class
