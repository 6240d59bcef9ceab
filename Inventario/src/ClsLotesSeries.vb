''' <summary>
''' Lots and series of the articles the article master marks as managed by lot or by series
''' (InvArticulos.sistema LOTE or SERIE), kept in invLotesSeries with one row per document line and
''' lot (column lote, or serie for a series). A receipt (coddoc 1) or internal receipt (4) adds a row
''' whose saldo is what is still left of it; a consumption (2) takes from those rows of its warehouse,
''' earliest expiry first, and keeps one row per lot taken. A transfer (3) takes the same way from
''' its origin, keeping what it took as a negative row there, and adds each lot taken to its
''' destination as a receipt does. Other documents have no lots.
''' </summary>
Public Class ClsLotesSeries

    Private Const Entradas As String = "SELECT idlinea, cantidad, saldo, lote, serie, fechaVencimiento FROM invLotesSeries WHERE coddoc IN (1, 3, 4) AND cantidad > 0 AND codbus = @codbus AND codbod = @codbod AND (@lote = '' OR lote = @lote OR serie = @lote)"

    ''' <summary>"LOTE" or "SERIE" when the article is managed that way, else "".</summary>
    Public Shared Function Sistema(con As String, codbus As String) As String
        Dim s As String = CStr(If(SqlValor(con, "SELECT sistema FROM InvArticulos WHERE codbus = @codbus", "@codbus", codbus), "")).Trim.ToUpper
        Return If(s = "LOTE" OrElse s = "SERIE", s, "")
    End Function

    ''' <summary>True when lot (or series) lote of codbus has a balance in warehouse codbod.</summary>
    Public Shared Function Existe(con As String, codbus As String, codbod As Integer, lote As String) As Boolean
        Return SqlTabla(con, Entradas & " AND saldo > 0", "@codbus", codbus, "@codbod", codbod, "@lote", lote).Rows.Count > 0
    End Function

    ''' <summary>
    ''' Records the lot of document line numlin. An entry without a lot goes to the article's last
    ''' lot in the warehouse (a count's surplus); a consumption without a lot takes any. What a
    ''' consumption finds no balance for stays recorded under the lot typed. usados (from Deshacer)
    ''' keeps taken what had already been taken from an entry saved again. A transfer takes from
    ''' codbod as a consumption does and adds what it takes to boddes.
    ''' </summary>
    Public Shared Sub Registrar(con As String, coddoc As Integer, numinv As Long, numlin As Integer, codbod As Integer, codbus As String,
                                cantidad As Decimal, lote As String, vencimiento As Object, Optional usados As Dictionary(Of String, Decimal) = Nothing,
                                Optional boddes As Integer = 0)
        Dim sis As String = Sistema(con, codbus)
        If sis = "" OrElse cantidad <= 0 OrElse coddoc > 4 Then Exit Sub
        Dim columna As String = If(sis = "SERIE", "serie", "lote")
        If coddoc = 1 OrElse coddoc = 4 Then
            If lote = "" Then
                Dim ultima As DataTable = SqlTabla(con, Entradas & " ORDER BY idlinea DESC", "@codbus", codbus, "@codbod", codbod, "@lote", "")
                If ultima.Rows.Count = 0 Then Exit Sub
                lote = Txt(ultima.Rows(0), columna) : vencimiento = ultima.Rows(0)("fechaVencimiento")
            End If
            Entrada(con, coddoc, numinv, numlin, codbod, codbus, cantidad, columna, lote, vencimiento, usados)
            Exit Sub
        End If
        Dim resto As Decimal = cantidad
        For Each r As DataRow In SqlTabla(con, Entradas & " AND saldo > 0 ORDER BY fechaVencimiento, idlinea", "@codbus", codbus, "@codbod", codbod, "@lote", lote).Rows
            If resto <= 0 Then Exit For
            Dim toma As Decimal = Math.Min(resto, CDec(r("saldo")))
            SqlEjecutar(con, "UPDATE invLotesSeries SET saldo = saldo - @toma WHERE idlinea = @id", "@toma", toma, "@id", r("idlinea"))
            Salida(con, coddoc, numinv, numlin, codbod, boddes, codbus, toma, columna, Txt(r, columna), r("fechaVencimiento"), usados)
            resto -= toma
        Next
        If resto > 0 AndAlso lote <> "" Then Salida(con, coddoc, numinv, numlin, codbod, boddes, codbus, resto, columna, lote, Nothing, usados)
    End Sub

    ''' <summary>An entry of a lot with what is left of it, less what usados says was already taken.</summary>
    Private Shared Sub Entrada(con As String, coddoc As Integer, numinv As Long, numlin As Integer, codbod As Integer, codbus As String,
                               cantidad As Decimal, columna As String, lote As String, vencimiento As Object, usados As Dictionary(Of String, Decimal))
        Dim clave As String = codbus & "|" & lote
        Dim tomado As Decimal = 0
        If usados IsNot Nothing AndAlso usados.TryGetValue(clave, tomado) Then usados(clave) = Math.Max(0, tomado - cantidad)
        Fila(con, coddoc, numinv, numlin, codbod, codbus, cantidad, Math.Max(0, cantidad - tomado), columna, lote, vencimiento)
    End Sub

    ''' <summary>What a consumption took of a lot; for a transfer, the same taken out of codbod (negative) and entered in boddes.</summary>
    Private Shared Sub Salida(con As String, coddoc As Integer, numinv As Long, numlin As Integer, codbod As Integer, boddes As Integer, codbus As String,
                              cantidad As Decimal, columna As String, lote As String, vencimiento As Object, usados As Dictionary(Of String, Decimal))
        If coddoc = 2 Then
            Fila(con, 2, numinv, numlin, codbod, codbus, cantidad, 0, columna, lote, vencimiento)
            Exit Sub
        End If
        Fila(con, 3, numinv, numlin, codbod, codbus, -cantidad, 0, columna, lote, vencimiento)
        Entrada(con, 3, numinv, numlin, boddes, codbus, cantidad, columna, lote, vencimiento, usados)
    End Sub

    Private Shared Sub Fila(con As String, coddoc As Integer, numinv As Long, numlin As Integer, codbod As Integer, codbus As String,
                            cantidad As Decimal, saldo As Decimal, columna As String, lote As String, vencimiento As Object)
        SqlEjecutar(con, "INSERT INTO invLotesSeries (coddoc, numinv, numlinDoc, codbod, codbus, cantidad, saldo, " & columna & ", fechaVencimiento) VALUES (@coddoc, @numinv, @numlin, @codbod, @codbus, @cantidad, @saldo, @lote, @vence)",
            "@coddoc", coddoc, "@numinv", numinv, "@numlin", numlin, "@codbod", codbod, "@codbus", codbus, "@cantidad", cantidad,
            "@saldo", saldo, "@lote", lote, "@vence", FechaONula(vencimiento))
    End Sub

    ''' <summary>
    ''' Removes the lots of document coddoc/numinv. A consumption, and a transfer in its origin, gives
    ''' back what it took (latest taken first); an entry, and a transfer in its destination, returns
    ''' what had been taken from each of its lots (key codbus|lote), for Registrar when the document
    ''' is saved again.
    ''' </summary>
    Public Shared Function Deshacer(con As String, coddoc As Integer, numinv As Long) As Dictionary(Of String, Decimal)
        Dim usados As New Dictionary(Of String, Decimal)
        For Each r As DataRow In SqlTabla(con, "SELECT codbus, codbod, lote, serie, cantidad, saldo FROM invLotesSeries WHERE coddoc = @coddoc AND numinv = @numinv", "@coddoc", coddoc, "@numinv", numinv).Rows
            Dim lote As String = Txt(r, "lote") & Txt(r, "serie")
            If coddoc <> 2 AndAlso Num(r("cantidad")) > 0 Then
                Dim clave As String = Txt(r, "codbus") & "|" & lote
                usados(clave) = If(usados.ContainsKey(clave), usados(clave), 0) + Num(r("cantidad")) - Num(r("saldo"))
                Continue For
            End If
            Dim resto As Decimal = Math.Abs(Num(r("cantidad")))
            For Each e As DataRow In SqlTabla(con, Entradas & " AND saldo < cantidad ORDER BY fechaVencimiento DESC, idlinea DESC", "@codbus", Txt(r, "codbus"), "@codbod", r("codbod"), "@lote", lote).Rows
                If resto <= 0 Then Exit For
                Dim vuelve As Decimal = Math.Min(resto, CDec(e("cantidad")) - CDec(e("saldo")))
                SqlEjecutar(con, "UPDATE invLotesSeries SET saldo = saldo + @vuelve WHERE idlinea = @id", "@vuelve", vuelve, "@id", e("idlinea"))
                resto -= vuelve
            Next
        Next
        SqlEjecutar(con, "DELETE FROM invLotesSeries WHERE coddoc = @coddoc AND numinv = @numinv", "@coddoc", coddoc, "@numinv", numinv)
        Return usados
    End Function

End Class
