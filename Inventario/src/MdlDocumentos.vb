Imports System.Data.SqlClient

''' <summary>
''' SQL with parameters for the classes and forms the program adds, and the header layout of the
''' document forms. Values are given in pairs (name, value), e.g.
''' SqlTabla(StrCon, "... WHERE coddoc = @coddoc", "@coddoc", 1); Nothing is sent as NULL. Errors
''' are thrown to the caller.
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

    Friend Function Boton(barra As FlowLayoutPanel, texto As String) As Button
        Dim b As New Button With {.Text = texto, .AutoSize = True}
        barra.Controls.Add(b)
        Return b
    End Function

    Friend Function Combo() As ComboBox
        Return New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    End Function

    ''' <summary>Binds a combo to table t: value column valor, shown column texto.</summary>
    Friend Sub Enlaza(cmb As ComboBox, t As DataTable, valor As String, texto As String)
        cmb.DataSource = t : cmb.DisplayMember = texto : cmb.ValueMember = valor
    End Sub

    ''' <summary>
    ''' Label and control of a document header in a small panel of their own, so hiding the panel
    ''' hides both; columns are paso pixels apart.
    ''' </summary>
    Friend Sub Campo(cab As Panel, etiqueta As String, ctrl As Control, col As Integer, fila As Integer, Optional paso As Integer = 225)
        Dim p As New Panel With {.Location = New Point(col * paso + 4, fila * 30 + 4), .Size = New Size(If(ctrl.Width > 200, 2 * paso - 10, paso - 3), 26)}
        p.Controls.Add(New Label With {.Text = etiqueta, .Location = New Point(0, 4), .Width = 92})
        ctrl.Location = New Point(94, 1)
        If ctrl.Width <= 200 Then ctrl.Width = paso - 103
        p.Controls.Add(ctrl)
        cab.Controls.Add(p)
    End Sub

End Module
