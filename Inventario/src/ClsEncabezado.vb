''' <summary>
''' Document header. Inventory documents are invEncabezado/invDetalle rows keyed by coddoc and
''' numinv: 1 recepción de compra, 2 consumo, 3 traspaso, 4 recepción interna, 6 orden de compra,
''' 8 solicitud. LeerSignature and MarcaImpreso work on the sales document (venEncabezado) with
''' the same grudoc/coddoc/numinv. Values are kept as text, the way the callers pad and join them.
''' </summary>
Public Class ClsEncabezado
    ''' <summary>
    ''' Connection string given at construction. Every query of the class runs on it, so an instance
    ''' keeps using the catalog it was built with, whatever the shared StrCon holds later.
    ''' </summary>
    Private ReadOnly _con As String

    ''' <summary>
    ''' grudoc, coddoc and numinv are the key. Doc and Numero below pass coddoc and numinv through
    ''' Num and CInt or CLng before binding them, so these two properties decide which rows every
    ''' query reads or changes.
    ''' </summary>
    Public Property grudoc As String = ""
    Public Property coddoc As String = ""
    Public Property numinv As String = ""
    Public Property fecdoc As String = ""
    Public Property fecven As String = ""
    ''' <summary>
    ''' Grabar saves rutcte through aprobacion from these properties, together with glosa, tipref1
    ''' and docref1, so a new document needs them set before it is saved.
    ''' </summary>
    Public Property rutcte As String = "0"
    Public Property codbod As String = "0"
    Public Property boddes As String = "0"
    Public Property codcen As String = "0"
    Public Property tipo As String = "0"
    Public Property aprobacion As String = "0"
    Public Property cerrado As String = "0"
    Public Property glosa As String = ""
    Public Property loging As String = ""
    ''' <summary>
    ''' Leer and LeerSignature fill neto, iva and total from the row. Grabar ignores the neto and
    ''' total held here and stores the sum of the lines in both; iva is never written.
    ''' </summary>
    Public Property neto As String = "0"
    Public Property iva As String = "0"
    Public Property total As String = "0"
    Public Property descuentos As String = "0"
    Public Property motivo As String = "0"
    ''' <summary>
    ''' Of the three reference slots, Leer fills the first two and LeerSignature all three. Grabar
    ''' writes only tipref1 and docref1, which also serve as the order reference of any line that
    ''' carries none.
    ''' </summary>
    Public Property tipref1 As String = "0"
    Public Property tipref2 As String = "0"
    Public Property tipref3 As String = "0"
    Public Property docref1 As String = "0"
    Public Property docref2 As String = "0"
    Public Property docref3 As String = "0"
    Public Property fecref1 As String = ""
    Public Property fecref2 As String = ""
    Public Property fecref3 As String = ""
    ' Sales document and its customer, filled by LeerSignature.
    Public Property codsii As String = "0"
    Public Property codpag As String = "0"
    ''' <summary>
    ''' Starts at "1", the same fallback LeerSignature passes to Txt for maniva.
    ''' </summary>
    Public Property maniva As String = "1"
    Public Property digcte As String = ""
    Public Property nomcte As String = ""
    Public Property gircte As String = ""
    Public Property dirsuc As String = ""

    Public Sub New(strCon As String)
        _con = strCon
    End Sub

    ''' <summary>
    ''' Evaluated on every access, so changing coddoc between calls changes the document that all
    ''' later queries address.
    ''' </summary>
    Private ReadOnly Property Doc As Integer
        Get
            Return CInt(Num(coddoc))
        End Get
    End Property

    ''' <summary>
    ''' numinv goes through CLng, so document numbers are not limited to the Integer range that
    ''' coddoc uses.
    ''' </summary>
    Private ReadOnly Property Numero As Long
        Get
            Return CLng(Num(numinv))
        End Get
    End Property

    ''' <summary>True when the inventory document coddoc/numinv exists; its header is loaded.</summary>
    Public Function Leer() As Boolean
        Try
            Dim t As DataTable = SqlTabla(_con, "SELECT * FROM invEncabezado WHERE coddoc = @coddoc AND numinv = @numinv", "@coddoc", Doc, "@numinv", Numero)
            ' A missing document returns False without touching any property, so the values from
            ' an earlier read or assignment stay.
            If t.Rows.Count = 0 Then Return False
            Dim r As DataRow = t.Rows(0)
            fecdoc = Txt(r, "fecdoc") : fecven = Txt(r, "fecven")
            rutcte = Txt(r, "rutcte", "0") : codbod = Txt(r, "codbod", "0") : boddes = Txt(r, "boddes", "0")
            codcen = Txt(r, "codcen", "0") : tipo = Txt(r, "tipo", "0") : aprobacion = Txt(r, "aprobacion", "0")
            cerrado = Txt(r, "cerrado", "0") : glosa = Txt(r, "glosa") : loging = Txt(r, "loging")
            ' Amounts go through Monto rather than Txt; descuentos and the sales fields are left
            ' as they were.
            neto = Monto(r, "neto") : iva = Monto(r, "iva") : total = Monto(r, "total")
            tipref1 = Txt(r, "tipref1", "0") : docref1 = Txt(r, "docref1", "0") : fecref1 = Txt(r, "fecref1")
            tipref2 = Txt(r, "tipref2", "0") : docref2 = Txt(r, "docref2", "0") : fecref2 = Txt(r, "fecref2")
            motivo = Txt(r, "motivo", "0")
            Return True
        Catch ex As Exception
            ' Errors are logged with their stack trace and turned into False, so callers cannot
            ' tell a failed read from a missing document.
            Log(dirdellog, "ERROR – Al Leer Documento " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Highest number used for coddoc into numinv; False when there is none yet.</summary>
    Public Function UltimoDocto() As Boolean
        Try
            Dim v As Object = SqlValor(_con, "SELECT MAX(numinv) FROM invEncabezado WHERE coddoc = @coddoc", "@coddoc", Doc)
            If v Is Nothing Then Return False
            ' numinv is overwritten only when a value comes back; on False it keeps its previous
            ' content.
            numinv = CLng(v).ToString
            Return True
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Último Documento " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Empty table with the columns of the document forms' detail grid.</summary>
    Public Shared Function TablaDetalle() As DataTable
        Dim t As New DataTable("Detalle")
        For Each c As String In "numlin:I codbus:S nomart:S abruni:S cantidad:D preuni:D pretot:D codbod:I fecent:S salcan:D coduni:I codcen:I item:I unialt:I cantidadalt:D coddocorden:I numorden:L numlinorden:I codfam:S codsub:S codart:S exento:O glosa:S lote:S fechaVencimiento:S".Split(" "c)
            Dim p() As String = c.Split(":"c)
            Dim tipoCol As Type = GetType(String)
            Select Case p(1)
                Case "I" : tipoCol = GetType(Integer)
                Case "L" : tipoCol = GetType(Long)
                Case "D" : tipoCol = GetType(Decimal)
                Case "O" : tipoCol = GetType(Object)
            End Select
            t.Columns.Add(p(0), tipoCol)
        Next
        Return t
    End Function

    ''' <summary>Lines of coddoc/numinv in TablaDetalle form, ordered by line number.</summary>
    Public Function LeerDetalle() As DataTable
        Dim t As DataTable = TablaDetalle()
        ' The LEFT JOIN keeps lines whose coduni has no unit row; their abruni comes back null.
        Dim l As DataTable = SqlTabla(_con, "SELECT d.*, u.abruni FROM invDetalle d LEFT JOIN InvUnidadMedida u ON u.coduni = d.coduni WHERE d.coddoc = @coddoc AND d.numinv = @numinv ORDER BY d.numlin", "@coddoc", Doc, "@numinv", Numero)
        For Each r As DataRow In l.Rows
            Dim n As DataRow = t.NewRow
            For Each c As DataColumn In t.Columns
                ' Only columns that the query returns and that are not null are copied; every
                ' other column stays DBNull in the new row.
                If l.Columns.Contains(c.ColumnName) AndAlso Not IsDBNull(r(c.ColumnName)) Then
                    ' String columns go through Txt, so numbers or dates stored in them arrive as
                    ' text; other types are copied as stored.
                    n(c) = If(c.DataType Is GetType(String), CObj(Txt(r, c.ColumnName)), r(c.ColumnName))
                End If
            Next
            t.Rows.Add(n)
        Next
        ' Marks every loaded row Unchanged, so later grid edits show up as changes against what
        ' was read.
        t.AcceptChanges()
        Return t
    End Function

    ''' <summary>
    ''' Writes the header and replaces the lines of coddoc/numinv. The effect of the lines stored
    ''' before is undone and the new one applied: stock (InvStock.saltot, InvArticulos.stogen and
    ''' s&lt;bodega&gt;) goes up on 1 and 4, down on 2, and moves from codbod to boddes on 3; 6 and 8
    ''' keep their pending balance in salcan; a line that refers to an order or request (coddocorden
    ''' 6 or 8, numorden, numlinorden) lowers that line's salcan. A request without a reference is for
    ''' internal consumption (tipref1 1). The lots of the lines go to invLotesSeries (ClsLotesSeries).
    ''' </summary>
    Public Function Grabar(detalle As DataTable) As Boolean
        Try
            ' previo decides between UPDATE and INSERT. It also gives the warehouses the stored
            ' lines used, which the header may no longer name.
            Dim previo As DataTable = SqlTabla(_con, "SELECT codbod, boddes FROM invEncabezado WHERE coddoc = @coddoc AND numinv = @numinv", "@coddoc", Doc, "@numinv", Numero)
            ' The stored lines must be read before the DELETE below, because they are needed both
            ' to undo their stock effect and to recover the balances already used.
            Dim anteriores As DataTable = LeerDetalle()
            If previo.Rows.Count > 0 Then
                ' The undo uses the stored warehouses. A document moved from bodega 1 to 2
                ' therefore gives its stock back in 1, and the later apply takes it in 2.
                Movimientos(anteriores, -1, CInt(Num(previo.Rows(0)("codbod"))), CInt(Num(previo.Rows(0)("boddes"))))
            End If

            Dim lineas As New List(Of DataRow)
            For Each r As DataRow In detalle.Rows
                ' A line still being edited in the grid keeps its typed values as proposed ones, which
                ' ImportRow below would not copy.
                If r.RowState <> DataRowState.Deleted Then r.EndEdit()
                ' A line counts only when it is not deleted and has a non-blank codbus; empty grid
                ' rows are dropped silently.
                If r.RowState <> DataRowState.Deleted AndAlso Not IsDBNull(r("codbus")) AndAlso CStr(r("codbus")).Trim <> "" Then lineas.Add(r)
            Next
            Dim suma As Decimal = 0
            For Each r As DataRow In lineas
                ' Each line is rounded to 2 decimals before adding. For example, 2 × 10.333 gives
                ' 20.67 and 1 × 5 gives 5, so neto and total are 25.67, matching the pretot stored
                ' per line.
                suma += Math.Round(Num(r("cantidad")) * Num(r("preuni")), 2)
            Next

            ' The property itself changes too, so after saving, a request without a reference
            ' reads back with tipref1 1.
            If Doc = 8 AndAlso Num(tipref1) = 0 Then tipref1 = "1"
            ' An empty fecdoc falls back to Today; the same expression is used again for every
            ' line's fecdoc.
            Dim pares() As Object = {"@coddoc", Doc, "@numinv", Numero, "@fecdoc", FechaONula(If(fecdoc = "", CObj(Today), fecdoc)), "@fecven", FechaONula(fecven),
                "@rutcte", CInt(Num(rutcte)), "@codbod", CInt(Num(codbod)), "@boddes", CInt(Num(boddes)), "@codcen", CInt(Num(codcen)),
                "@tipo", CInt(Num(tipo)), "@aprobacion", CInt(Num(aprobacion)), "@tipref1", CInt(Num(tipref1)), "@docref1", CLng(Num(docref1)),
                "@glosa", glosa, "@neto", suma, "@total", suma, "@login", If(login_id, "")}
            If previo.Rows.Count > 0 Then
                ' The UPDATE leaves cerrado and loging as they were and records the change in
                ' logmod and fecmod.
                SqlEjecutar(_con, "UPDATE invEncabezado SET fecdoc = @fecdoc, fecven = @fecven, rutcte = @rutcte, codbod = @codbod, boddes = @boddes, codcen = @codcen, [tipo] = @tipo, aprobacion = @aprobacion, tipref1 = @tipref1, docref1 = @docref1, glosa = @glosa, neto = @neto, total = @total, logmod = @login, fecmod = GETDATE() WHERE coddoc = @coddoc AND numinv = @numinv", pares)
            Else
                ' A new header always starts with cerrado 0 and records its creator in loging and
                ' fecing.
                SqlEjecutar(_con, "INSERT INTO invEncabezado (coddoc, numinv, fecdoc, fecven, rutcte, codbod, boddes, codcen, [tipo], aprobacion, cerrado, tipref1, docref1, glosa, neto, total, loging, fecing) VALUES (@coddoc, @numinv, @fecdoc, @fecven, @rutcte, @codbod, @boddes, @codcen, @tipo, @aprobacion, 0, @tipref1, @docref1, @glosa, @neto, @total, @login, GETDATE())", pares)
            End If

            ' A balance already used on a stored line of an order or request is kept, e.g. 10
            ' ordered with 4 received leaves 6 pending, and 12 after raising the quantity to 16.
            Dim usado As New Dictionary(Of String, Decimal)
            For Each r As DataRow In anteriores.Rows
                ' The key is line number and article, e.g. "2|ABC". Because lines are renumbered
                ' 1..n on save, a line that ends up at another position or with another article
                ' starts over with its full quantity as balance.
                usado(r("numlin").ToString & "|" & r("codbus").ToString) = Num(r("cantidad")) - Num(r("salcan"))
            Next
            ' The dictionary it returns goes unchanged to every Registrar call below.
            Dim usadosLote As Dictionary(Of String, Decimal) = ClsLotesSeries.Deshacer(_con, Doc, Numero)
            ' All stored lines are removed and rewritten, so numbering restarts at 1 with no gaps.
            SqlEjecutar(_con, "DELETE FROM invDetalle WHERE coddoc = @coddoc AND numinv = @numinv", "@coddoc", Doc, "@numinv", Numero)

            Dim n As Integer = 0
            For Each r As DataRow In lineas
                n += 1
                ' The new number is written back into the caller's row, so the grid shows the
                ' renumbered lines.
                r("numlin") = n
                Dim cant As Decimal = Num(r("cantidad"))
                Dim saldo As Decimal = 0
                If Doc = 6 OrElse Doc = 8 Then
                    Dim clave As String = n & "|" & r("codbus").ToString
                    ' Only 6 and 8 keep a balance; every other document stores salcan 0. Math.Max
                    ' stops at 0 when the quantity drops below what was used, e.g. 3 with 4 used.
                    saldo = Math.Max(0, cant - If(usado.ContainsKey(clave), usado(clave), 0))
                End If
                ' A line without a unit takes the article's coduni, at the cost of one query per
                ' such line.
                If Num(r("coduni")) = 0 Then r("coduni") = CInt(Num(SqlValor(_con, "SELECT coduni FROM InvArticulos WHERE codbus = @codbus", "@codbus", CStr(r("codbus")).Trim)))
                Dim bod As Integer = CInt(Num(r("codbod")))
                ' Transfer lines always use the header's codbod; other lines keep their own
                ' warehouse unless it is 0.
                If bod = 0 OrElse Doc = 3 Then bod = CInt(Num(codbod))
                r("codbod") = bod
                r("salcan") = saldo
                Dim tref As Integer = CInt(Num(r("coddocorden")))
                Dim dref As Long = CLng(Num(r("numorden")))
                ' A line without numorden inherits the header reference when docref1 is above 0.
                ' Its numlinorden stays as in the row, and a 0 there makes Movimientos match every
                ' line of that article.
                If dref = 0 AndAlso CLng(Num(docref1)) > 0 Then tref = CInt(Num(tipref1)) : dref = CLng(Num(docref1))
                ' codbod, salcan, coddocorden and numorden are set back into the row, so the
                ' Movimientos call after the loop works from the same values that are inserted.
                r("coddocorden") = tref : r("numorden") = dref
                SqlEjecutar(_con, "INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, fecent, codbus, nomart, coduni, codbod, codcen, item, coddocorden, numlinorden, numorden, cantidad, salcan, preuni, pretot, cantidadalt, lote, fechaVencimiento, glosa, loging, fecing) VALUES (@coddoc, @numinv, @numlin, @fecdoc, @fecent, @codbus, @nomart, @coduni, @codbod, @codcen, @item, @coddocorden, @numlinorden, @numorden, @cantidad, @salcan, @preuni, @pretot, @cantidadalt, @lote, @vence, @glosa, @login, GETDATE())",
                    "@coddoc", Doc, "@numinv", Numero, "@numlin", n, "@fecdoc", FechaONula(If(fecdoc = "", CObj(Today), fecdoc)), "@fecent", FechaONula(r("fecent")),
                    "@codbus", CStr(r("codbus")).Trim, "@nomart", Txt(r, "nomart"), "@coduni", CInt(Num(r("coduni"))), "@codbod", bod,
                    "@codcen", CInt(If(Num(r("codcen")) = 0, Num(codcen), Num(r("codcen")))), "@item", CInt(Num(r("item"))), "@coddocorden", tref,
                    "@numlinorden", CInt(Num(r("numlinorden"))), "@numorden", dref, "@cantidad", cant, "@salcan", saldo,
                    "@preuni", Num(r("preuni")), "@pretot", Math.Round(cant * Num(r("preuni")), 2), "@cantidadalt", Num(r("cantidadalt")),
                    "@lote", Txt(r, "lote"), "@vence", FechaONula(r("fechaVencimiento")), "@glosa", Txt(r, "glosa"), "@login", If(login_id, ""))
                ' Runs once per line, right after its insert, with the line's warehouse and the
                ' header's boddes.
                ClsLotesSeries.Registrar(_con, Doc, Numero, n, bod, CStr(r("codbus")).Trim, cant, Txt(r, "lote"), r("fechaVencimiento"), usadosLote, CInt(Num(boddes)))
            Next
            ' Clone copies only the columns; ImportRow then copies each saved line with the values
            ' set above.
            Dim nuevas As DataTable = detalle.Clone
            For Each r As DataRow In lineas
                nuevas.ImportRow(r)
            Next
            ' Applies the new effect with the current header warehouses, completing the sequence:
            ' undo the old lines, rewrite them, apply the new ones.
            Movimientos(nuevas, 1, CInt(Num(codbod)), CInt(Num(boddes)))
            Return True
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Grabar Documento " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Applies (signo 1) or undoes (signo -1) the stock and balance effect of lines.</summary>
    Private Sub Movimientos(lineas As DataTable, signo As Integer, bod As Integer, bodDestino As Integer)
        For Each r As DataRow In lineas.Rows
            ' The sign is folded into the quantity, so one body serves both applying and undoing.
            Dim cant As Decimal = Num(r("cantidad")) * signo
            Dim codbus As String = r("codbus").ToString.Trim
            ' Same warehouse choice as Grabar: transfers and lines with warehouse 0 use the
            ' header's warehouse.
            Dim bodLinea As Integer = If(Doc = 3 OrElse Num(r("codbod")) = 0, bod, CInt(Num(r("codbod"))))
            Select Case Doc
                Case 1, 4 : Stock(codbus, bodLinea, cant)
                Case 2 : Stock(codbus, bodLinea, -cant)
                ' A transfer of 5 from 1 to 2 gives 1 −5 and 2 +5, and the undo gives the reverse.
                ' Codes 6 and 8 change no stock.
                Case 3 : Stock(codbus, bod, -cant) : Stock(codbus, bodDestino, cant)
            End Select
            Dim tref As Integer = CInt(Num(r("coddocorden")))
            Dim dref As Long = CLng(Num(r("numorden")))
            ' A request (8) never lowers another document's balance. Receiving 4 against an order
            ' line of 10 leaves its salcan at 6, and undoing that receipt adds the 4 back.
            If (tref = 6 OrElse tref = 8) AndAlso dref > 0 AndAlso Doc <> 8 Then
                Dim linea As Integer = CInt(Num(r("numlinorden")))
                ' With @numlin 0 the update reaches every line of that article in the referenced
                ' document.
                SqlEjecutar(_con, "UPDATE invDetalle SET salcan = ISNULL(salcan, 0) - @cantidad WHERE coddoc = @ref AND numinv = @docref AND codbus = @codbus AND (numlin = @numlin OR @numlin = 0)",
                    "@cantidad", cant, "@ref", tref, "@docref", dref, "@codbus", codbus, "@numlin", linea)
            End If
        Next
    End Sub

    Private Sub Stock(codbus As String, bod As Integer, cantidad As Decimal)
        ' A warehouse of 0 or below, a zero quantity or a blank codbus changes nothing.
        If bod <= 0 OrElse cantidad = 0 OrElse codbus = "" Then Exit Sub
        ' When the UPDATE returns 0, the pair has no InvStock row yet; the INSERT creates it with
        ' salini and stofis 0 and saltot equal to the amount.
        If SqlEjecutar(_con, "UPDATE InvStock SET saltot = ISNULL(saltot, 0) + @cantidad WHERE codbus = @codbus AND codbod = @codbod", "@cantidad", cantidad, "@codbus", codbus, "@codbod", bod) = 0 Then
            SqlEjecutar(_con, "INSERT INTO InvStock (codbus, codbod, salini, saltot, stofis) VALUES (@codbus, @codbod, 0, @cantidad, 0)", "@cantidad", cantidad, "@codbus", codbus, "@codbod", bod)
        End If
        ' stogen changes by the same amount whichever warehouse is involved.
        SqlEjecutar(_con, "UPDATE InvArticulos SET stogen = ISNULL(stogen, 0) + @cantidad WHERE codbus = @codbus", "@cantidad", cantidad, "@codbus", codbus)
        Try
            ' Per-warehouse column, e.g. bodega 3 is s3 (see CalculoCostos.Trae_Datos_Articulo).
            SqlEjecutar(_con, "UPDATE InvArticulos SET s" & bod & " = ISNULL(s" & bod & ", 0) + @cantidad WHERE codbus = @codbus", "@cantidad", cantidad, "@codbus", codbus)
        Catch ex As SqlClient.SqlException
            ' A warehouse without its own column keeps its stock in InvStock only.
        End Try
    End Sub

    ''' <summary>
    ''' Data for the document templates: tables "Encabezado" (header with warehouse, supplier and
    ''' business unit names) and "Detalle" (lines with unit). tipo 1 is the designer's call with
    ''' numinv 0, which gives the same columns without rows.
    ''' </summary>
    Public Function Ds_Plantilla(tipo As Integer) As DataSet
        ' The DataSet is always returned. After an error it lacks the tables that were not yet
        ' added.
        Dim ds As New DataSet("Documento")
        Try
            ' LEFT JOINs keep the header even when the warehouse, customer or business unit is not
            ' found; those names then come back null.
            Dim enc As DataTable = SqlTabla(_con, "SELECT e.*, b.nombod, bd.nombod AS nombod_destino, c.nomcte, c.digcte, c.dircte, c.gircte, u.descripcion AS nomcen FROM invEncabezado e LEFT JOIN InvBodega b ON b.codbod = e.codbod LEFT JOIN InvBodega bd ON bd.codbod = e.boddes LEFT JOIN conCtacte c ON c.rutcte = e.rutcte LEFT JOIN conUnidadNegocio u ON u.idunineg = e.codcen WHERE e.coddoc = @coddoc AND e.numinv = @numinv", "@coddoc", Doc, "@numinv", Numero)
            enc.TableName = "Encabezado"
            ' codalt and the unit names are joined per line; lines are ordered by numlin, as in
            ' LeerDetalle.
            Dim det As DataTable = SqlTabla(_con, "SELECT d.*, a.codalt, u.abruni, u.nomuni FROM invDetalle d LEFT JOIN InvArticulos a ON a.codbus = d.codbus LEFT JOIN InvUnidadMedida u ON u.coduni = d.coduni WHERE d.coddoc = @coddoc AND d.numinv = @numinv ORDER BY d.numlin", "@coddoc", Doc, "@numinv", Numero)
            det.TableName = "Detalle"
            ds.Tables.Add(enc)
            ds.Tables.Add(det)
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Datos de Plantilla " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Reads the sales document grudoc/coddoc/numinv (grudoc from dic_documento when not set)
    ''' with its customer and branch address, for the .SPF files.
    ''' </summary>
    Public Function LeerSignature() As Boolean
        Try
            ' grudoc is taken from dic_documento only when empty, and the value stays in the
            ' property for MarcaImpreso.
            If grudoc = "" AndAlso dic_documento.ContainsKey("GruDoc") Then grudoc = dic_documento("GruDoc")
            Dim t As DataTable = SqlTabla(_con, "SELECT * FROM venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv", "@grudoc", CInt(Num(grudoc)), "@coddoc", Doc, "@numinv", Numero)
            If t.Rows.Count = 0 Then Return False
            Dim r As DataRow = t.Rows(0)
            codsii = Txt(r, "codsii", "0") : codpag = Txt(r, "codpag", "0") : maniva = Txt(r, "maniva", "1")
            fecdoc = Txt(r, "fecdoc") : fecven = Txt(r, "fecven") : rutcte = Txt(r, "rutcte", "0")
            neto = Monto(r, "neto") : iva = Monto(r, "iva") : total = Monto(r, "total") : descuentos = Monto(r, "descuentos")
            motivo = Txt(r, "motivo", "0")
            tipref1 = Txt(r, "tipref1", "0") : docref1 = Txt(r, "docref1", "0") : fecref1 = Txt(r, "fecref1")
            tipref2 = Txt(r, "tipref2", "0") : docref2 = Txt(r, "docref2", "0") : fecref2 = Txt(r, "fecref2")
            tipref3 = Txt(r, "tipref3", "0") : docref3 = Txt(r, "docref3", "0") : fecref3 = Txt(r, "fecref3")
            ' The branch comes from the sales document's codsuc; the LEFT JOIN still returns the
            ' customer when that branch does not exist.
            Dim c As DataTable = SqlTabla(_con, "SELECT c.digcte, c.nomcte, c.gircte, c.dircte, s.dirsuc FROM conCtacte c LEFT JOIN ConSucursales s ON s.rutcte = c.rutcte AND s.codsuc = @codsuc WHERE c.rutcte = @rutcte", "@codsuc", CInt(Num(Txt(r, "codsuc", "0"))), "@rutcte", CInt(Num(rutcte)))
            If c.Rows.Count > 0 Then
                digcte = Txt(c.Rows(0), "digcte") : nomcte = Txt(c.Rows(0), "nomcte") : gircte = Txt(c.Rows(0), "gircte")
                ' Without a branch address, the customer's dircte is passed as the fallback.
                dirsuc = Txt(c.Rows(0), "dirsuc", Txt(c.Rows(0), "dircte"))
            End If
            ' Returns True even when the customer is not found; the customer fields then keep
            ' their previous values.
            Return True
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Documento de Venta " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Marks the sales document grudoc/coddoc/numinv as printed (flgimp 1).</summary>
    Public Function MarcaImpreso() As Boolean
        ' Passes grudoc, coddoc and numinv as the text the properties hold, without Num
        ' conversion.
        Return ClsEncabezadoVentas.Marcar(_con, grudoc, coddoc, numinv)
    End Function
End Class
