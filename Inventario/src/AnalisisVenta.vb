''' <summary>
''' Sales analysis codes: the conAnalisis rows of analysis type 1 (sales), which a sales line may
''' carry in codana.
''' </summary>
Public Class AnalisisVenta
    Private ReadOnly _con As String
    Public Const TipoVenta As Integer = 1

    Public Sub New(strCon As String)
        _con = strCon
    End Sub

    ''' <summary>
    ''' Fills cmb with the sales analysis codes (value codigoAnalisis, text descripcion) in
    ''' description order. False when they cannot be read; the combo is then left as it was.
    ''' </summary>
    Public Function Carga_Combo(cmb As ComboBox) As Boolean
        Try
            Dim t As DataTable = SqlTabla(_con, "SELECT codigoAnalisis, descripcion FROM conAnalisis WHERE tipoanalisis = @tipo ORDER BY descripcion", "@tipo", TipoVenta)
            cmb.DataSource = t
            cmb.DisplayMember = "descripcion"
            cmb.ValueMember = "codigoAnalisis"
            Return True
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Cargar Análisis de Venta " & ex.Message, ex.StackTrace)
            Return False
        End Try
    End Function
End Class
