Imports System.Data.SqlClient

''' <summary>
''' SQL with parameters for the document classes and forms. Values are given in pairs (name,
''' value), e.g. SqlTabla(StrCon, "... WHERE coddoc = @coddoc", "@coddoc", 1); Nothing is sent as
''' NULL. Errors are thrown to the caller.
''' </summary>
Friend Module MdlDocumentos

    Private Function Comando(cn As SqlConnection, sql As String, pares() As Object) As SqlCommand
        Dim cmd As New SqlCommand(sql, cn)
        For i As Integer = 0 To pares.Length - 2 Step 2
            cmd.Parameters.AddWithValue(CStr(pares(i)), If(pares(i + 1), DBNull.Value))
        Next
        Return cmd
    End Function

    Friend Function SqlTabla(con As String, sql As String, ParamArray pares() As Object) As DataTable
        Dim t As New DataTable
        Using cn As New SqlConnection(con)
            Dim da As New SqlDataAdapter(Comando(cn, sql, pares))
            da.Fill(t)
        End Using
        Return t
    End Function

    ''' <summary>Returns the number of rows affected.</summary>
    Friend Function SqlEjecutar(con As String, sql As String, ParamArray pares() As Object) As Integer
        Using cn As New SqlConnection(con)
            cn.Open()
            Return Comando(cn, sql, pares).ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>First column of the first row; Nothing when there is no row or it is NULL.</summary>
    Friend Function SqlValor(con As String, sql As String, ParamArray pares() As Object) As Object
        Using cn As New SqlConnection(con)
            cn.Open()
            Dim v As Object = Comando(cn, sql, pares).ExecuteScalar()
            If IsDBNull(v) Then Return Nothing
            Return v
        End Using
    End Function

    ''' <summary>
    ''' Column text, "" when the column is missing or NULL. Dates come as short dates, decimals
    ''' without trailing zeros ("12,5").
    ''' </summary>
    Friend Function Txt(r As DataRow, col As String, Optional defecto As String = "") As String
        If r Is Nothing OrElse Not r.Table.Columns.Contains(col) OrElse IsDBNull(r(col)) Then Return defecto
        Dim v As Object = r(col)
        If TypeOf v Is Date Then Return CDate(v).ToShortDateString
        If TypeOf v Is Decimal OrElse TypeOf v Is Double Then Return CDec(v).ToString("0.####")
        Dim s As String = v.ToString.Trim
        Return If(s = "", defecto, s)
    End Function

    ''' <summary>Amount as whole units without separators, e.g. 12345,6 gives "12346".</summary>
    Friend Function Monto(r As DataRow, col As String) As String
        Return Num(Txt(r, col, "0")).ToString("0")
    End Function

    Friend Function Num(v As Object) As Decimal
        If v Is Nothing OrElse IsDBNull(v) Then Return 0
        If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
        Dim s As String = v.ToString.Trim
        If s = "" OrElse Not IsNumeric(s) Then Return 0
        Return CDec(s)
    End Function

    Friend Function FechaONula(v As Object) As Object
        If v Is Nothing OrElse IsDBNull(v) OrElse Not IsDate(v) Then Return DBNull.Value
        Return CDate(v)
    End Function

End Module
