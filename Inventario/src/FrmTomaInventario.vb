''' <summary>
''' Physical inventory count (menu Inventario Físico) of one warehouse on one date. The count
''' number keeps its header (invTomaEncabezado: sp_invRevisaEnc / sp_invGrabaEnc) and its lines
''' (invPreToma: sp_invPreToma_Ins); each line is also kept in InvToma with its logical and physical
''' stock (LeerToma / Grabar_Toma; uncounted rows cleared by Limpiar_Toma). Closing writes the
''' differences to InvCierreToma, makes one consumption (coddoc 2) with the shortages and one
''' internal receipt (coddoc 4) with the surpluses, records their numbers (Actualiza_Toma) and marks
''' the count closed (cierre). The count report (Informe 15) reads codToma, bodegaToma, fechaToma.
''' Permission nodes 063..068.
''' </summary>
Public Class FrmTomaInventario
    Inherits FrmMaestroBase

    ''' <summary>
    ''' NumeroToma reads this box and gives 0 for non-numeric text. The box is editable only for a
    ''' new count, so Enter can load an existing one by number.
    ''' </summary>
    Friend WithEvents txtCodtoma As TextBox
    Friend CmbCodbod As ComboBox
    Friend dtpFecha As DateTimePicker
    Friend txtGlosa As TextBox
    Friend lblEstado As Label
    ''' <summary>
    ''' The grid is the working copy of the count: GrabarToma and CerrarToma read every value from
    ''' its cells, not from the database.
    ''' </summary>
    Friend WithEvents dgvToma As DataGridView
    Friend WithEvents BtnCargar, BtnAgregar, BtnCerrar, BtnLotes As Button
    ''' <summary>True when the count shown is closed (invPreToma.cierre).</summary>
    Public cerrada As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmTomaInventario"
        Me.Text = "Inventario Físico"
        txtCodtoma = Texto("txtCodtoma", 80, 9)
        lblEstado = Etiqueta("lblEstado", 120)
        CmbCodbod = New ComboBox With {.Name = "CmbCodbod", .Width = 220, .DropDownStyle = ComboBoxStyle.DropDownList}
        dtpFecha = New DateTimePicker With {.Name = "dtpFecha", .Width = 110, .Format = DateTimePickerFormat.Short}
        txtGlosa = Texto("txtGlosa", 400, 255)
        Fila("Toma N°", txtCodtoma, lblEstado)
        Fila("Bodega / fecha", CmbCodbod, dtpFecha)
        Fila("Glosa", txtGlosa)
        BtnCargar = New Button With {.Name = "BtnCargar", .Text = "Cargar Artículos", .Size = New Size(120, 25)}
        BtnAgregar = New Button With {.Name = "BtnAgregar", .Text = "Agregar Artículo", .Size = New Size(120, 25)}
        BtnLotes = New Button With {.Name = "BtnLotes", .Text = "Series / Lotes", .Size = New Size(110, 25)}
        BtnCerrar = New Button With {.Name = "BtnCerrar", .Text = "Cerrar Toma", .Size = New Size(110, 25)}
        Fila("", BtnCargar, BtnAgregar, BtnLotes, BtnCerrar)
        dgvToma = New DataGridView With {.Name = "dgvToma", .Size = New Size(680, 330), .AllowUserToAddRows = False,
            .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.CellSelect,
            .AlternatingRowsDefaultCellStyle = New DataGridViewCellStyle With {.BackColor = Color.Beige}}
        Columna("codbus", "Código", 120, True)
        Columna("nomart", "Descripción", 300, True)
        Columna("stock_logico", "Stock Lógico", 80, True)
        Columna("stock_fisico", "Stock Físico", 80, False)
        Columna("diferencia", "Diferencia", 80, True)
        Bloque(dgvToma)
        Ajustar()
    End Sub

    ''' <summary>
    ''' Every column except codbus and nomart is a right-aligned Decimal column. The format
    ''' "#,##0.####" shows 1234.5 as "1,234.5" and drops trailing zeros up to four decimals.
    ''' </summary>
    Private Sub Columna(nombre As String, titulo As String, ancho As Integer, soloLectura As Boolean)
        Dim c As New DataGridViewTextBoxColumn With {.Name = nombre, .HeaderText = titulo, .Width = ancho, .ReadOnly = soloLectura}
        If nombre <> "codbus" AndAlso nombre <> "nomart" Then
            c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            c.DefaultCellStyle.Format = "#,##0.####"
            c.ValueType = GetType(Decimal)
        End If
        dgvToma.Columns.Add(c)
    End Sub

    Private Sub FrmTomaInventario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AplicarPermisos("nodo063", "nodo064", "nodo066", "nodo067", "nodo068")
        ' The warehouse list is filled before Nuevo, so the combo has its items when a count is
        ' created or loaded.
        Llenar(CmbCodbod, "SELECT codbod, nombod FROM InvBodega ORDER BY codbod", "codbod", "nombod")
        Nuevo()
    End Sub

    ''' <summary>
    ''' 0 stands for "no warehouse"; BtnCargar, BtnAgregar and GrabarToma stop on it.
    ''' </summary>
    Private ReadOnly Property CodBodega As Integer
        Get
            If CmbCodbod.SelectedValue Is Nothing OrElse Not IsNumeric(CmbCodbod.SelectedValue) Then Return 0
            Return CInt(CmbCodbod.SelectedValue)
        End Get
    End Property

    Private ReadOnly Property NumeroToma As Integer
        Get
            If Not IsNumeric(txtCodtoma.Text) Then Return 0
            Return CInt(txtCodtoma.Text)
        End Get
    End Property

    ''' <summary>The date the way InvToma compares it (CONVERT(DATE, fecha_toma) = 'dd-MM-yyyy').</summary>
    Private ReadOnly Property FechaTexto As String
        Get
            ' The format gives the day and month as two digits each, then the four-digit year,
            ' joined by hyphens. InvToma calls (Limpiar_Toma, Grabar_Toma, Actualiza_Toma)
            ' identify a count's rows by this text together with the warehouse.
            Return dtpFecha.Value.Date.ToString("dd-MM-yyyy")
        End Get
    End Property

    ''' <summary>
    ''' Three states follow from esNuevo and cerrada. NUEVA allows choosing the warehouse. ABIERTA
    ''' keeps the warehouse fixed but allows editing and closing. CERRADA locks everything. Saving
    ''' and deleting also need permission nodes 066 and 067.
    ''' </summary>
    Private Sub Estado()
        lblEstado.Text = If(esNuevo, "NUEVA", If(cerrada, "CERRADA", "ABIERTA"))
        Dim editable As Boolean = Not cerrada
        CmbCodbod.Enabled = editable AndAlso esNuevo
        dtpFecha.Enabled = editable
        txtGlosa.ReadOnly = Not editable
        dgvToma.Columns("stock_fisico").ReadOnly = Not editable
        BtnCargar.Enabled = editable
        BtnAgregar.Enabled = editable
        BtnCerrar.Enabled = editable AndAlso Not esNuevo
        BtnGrabar.Enabled = editable AndAlso Permitido("nodo066")
        BtnBorrar.Enabled = editable AndAlso Not esNuevo AndAlso Permitido("nodo067")
    End Sub

#Region "Líneas"
    ''' <summary>Adds (or finds) the line of an article with its logical stock in the warehouse.</summary>
    Public Function AgregarLinea(codbus As String, Optional fisico As Object = Nothing) As DataGridViewRow
        ' Lines are matched by trimmed code, so an article never appears twice. When a count is
        ' given for an existing line, it replaces the physical stock and the difference is
        ' recomputed, while the logical stock stays.
        For Each r As DataGridViewRow In dgvToma.Rows
            If CStr(r.Cells("codbus").Value).Trim = codbus.Trim Then
                If fisico IsNot Nothing Then r.Cells("stock_fisico").Value = CDec(fisico) : Diferencia(r)
                Return r
            End If
        Next
        Dim art As New Articulos(StrCon)
        art.codbus = codbus.Trim
        ' An unknown article adds no line and returns Nothing, which callers check.
        If Not art.Leer() Then Return Nothing
        ' The logical stock is read for the selected warehouse at the moment the line is added.
        Dim logico As Decimal = art.StockBodegaTotal(art.codbus, CodBodega)
        ' Without a count, the physical cell is DBNull, meaning not counted. The difference cell
        ' is filled by the next call.
        Dim i As Integer = dgvToma.Rows.Add(art.codbus, art.nomart, logico, If(fisico, CObj(DBNull.Value)), DBNull.Value)
        Diferencia(dgvToma.Rows(i))
        Return dgvToma.Rows(i)
    End Function

    ''' <summary>
    ''' Nothing, DBNull and non-numeric values all count as 0.
    ''' </summary>
    Private Shared Function Dec(v As Object) As Decimal
        If v Is Nothing OrElse IsDBNull(v) OrElse Not IsNumeric(v) Then Return 0
        Return CDec(v)
    End Function

    ''' <summary>
    ''' The difference is physical minus logical: physical 8 and logical 10 give -2, a shortage. A
    ''' blank physical count gives a blank difference, so uncounted rows are skipped when saving and
    ''' closing.
    ''' </summary>
    Private Sub Diferencia(r As DataGridViewRow)
        If r.Cells("stock_fisico").Value Is Nothing OrElse IsDBNull(r.Cells("stock_fisico").Value) Then
            r.Cells("diferencia").Value = DBNull.Value
        Else
            r.Cells("diferencia").Value = Dec(r.Cells("stock_fisico").Value) - Dec(r.Cells("stock_logico").Value)
        End If
    End Sub

    Private Sub dgvToma_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvToma.CellEndEdit
        ' Header clicks give RowIndex -1 and are ignored.
        If e.RowIndex >= 0 Then Diferencia(dgvToma.Rows(e.RowIndex))
    End Sub

    ''' <summary>A typed count must be a number (or blank, not counted); Mono takes any other text as 0 and raises no DataError.</summary>
    Private Sub dgvToma_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvToma.CellValidating
        ' Only the physical column is checked, and only while it is being edited.
        If dgvToma.Columns(e.ColumnIndex).Name <> "stock_fisico" OrElse Not dgvToma.IsCurrentCellInEditMode Then Exit Sub
        Dim texto As String = If(e.FormattedValue, "").ToString.Trim
        If texto <> "" AndAlso Not IsNumeric(texto) Then
            Alerta_Msgbox("Debe ingresar una cantidad")
            e.Cancel = True
        End If
    End Sub

    Private Sub dgvToma_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvToma.DataError
        Alerta_Msgbox("Debe ingresar una cantidad")
        ' Cancelling keeps the cell in edit until a value the Decimal column accepts is typed.
        e.Cancel = True
    End Sub

    ''' <summary>Every article with a stock row in the warehouse, not yet in the grid.</summary>
    Private Sub BtnCargar_Click(sender As Object, e As EventArgs) Handles BtnCargar.Click
        ' Running this again adds only the articles still missing, because AgregarLinea returns
        ' lines that already exist.
        If CodBodega = 0 Then Exit Sub
        Dim t As DataTable = Tabla("SELECT s.codbus FROM InvStock s INNER JOIN InvArticulos a ON a.codbus = s.codbus" &
                                   " WHERE s.codbod = @codbod ORDER BY s.codbus", "@codbod", CodBodega)
        For Each r As DataRow In t.Rows
            AgregarLinea(r("codbus").ToString)
        Next
    End Sub

    Private Sub BtnAgregar_Click(sender As Object, e As EventArgs) Handles BtnAgregar.Click
        If CodBodega = 0 Then Exit Sub
        ' codigobod passes the warehouse to the dialog. codigobus is cleared so that an empty
        ' value afterwards means nothing was chosen.
        codigobus = ""
        codigobod = CodBodega.ToString
        Using f As New AyuConsultaArticulos
            f.tipo = 0
            f.ShowDialog(Me)
        End Using
        If codigobus Is Nothing OrElse codigobus.Trim = "" Then Exit Sub
        Dim r = AgregarLinea(codigobus)
        ' The cursor moves to the physical cell of the added or found line, ready for the count.
        If r IsNot Nothing Then dgvToma.CurrentCell = r.Cells("stock_fisico")
    End Sub

    Private Sub BtnLotes_Click(sender As Object, e As EventArgs) Handles BtnLotes.Click
        If dgvToma.CurrentRow Is Nothing Then Exit Sub
        Dim frm As New ayuCierreToma_Lotes
        frm.CODBUS = CStr(dgvToma.CurrentRow.Cells("codbus").Value)
        frm.NUMDOC = NumeroToma
        frm.NUMLINDOC = 0
        frm.CODBOD = CodBodega
        ' CONSALDO is 1 for a closed count and 0 for an open one.
        frm.CONSALDO = If(cerrada, 1, 0)
        frm.Text = "Series / Lotes " & frm.CODBUS
        frm.ShowDialog(Me)
    End Sub
#End Region

#Region "Acciones"
    Protected Overrides Sub Nuevo()
        esNuevo = True
        cerrada = False
        dgvToma.Rows.Clear()
        txtGlosa.Text = ""
        dtpFecha.Value = Date.Today
        ' If the query throws, max stays Nothing and numbering starts at 1. Otherwise the new
        ' number is one past the highest header, for example 41 gives 42.
        Dim max As Object = Nothing
        Try
            max = Valor("SELECT MAX(codtoma) FROM invTomaEncabezado")
        Catch ex As Exception
        End Try
        txtCodtoma.Text = (If(max Is Nothing, 0, CInt(max)) + 1).ToString
        txtCodtoma.ReadOnly = False
        Estado()
    End Sub

    ''' <summary>Loads a count by number: header, lines and whether it is closed.</summary>
    Public Function Cargar(numero As Integer) As Boolean
        Dim enc As DataTable = Tabla("SELECT codtoma, fecha, codbod, glosa FROM invTomaEncabezado WHERE codtoma = @codtoma", "@codtoma", numero)
        ' A number without a header returns False and leaves the form untouched.
        If enc.Rows.Count = 0 Then Return False
        esNuevo = False
        txtCodtoma.Text = numero.ToString
        txtCodtoma.ReadOnly = True
        ' The warehouse and date are set before the lines are added, because AgregarLinea and the
        ' InvToma lookup both filter by CodBodega and by the date.
        CmbCodbod.SelectedValue = CInt(enc.Rows(0)("codbod"))
        If Not IsDBNull(enc.Rows(0)("fecha")) Then dtpFecha.Value = CDate(enc.Rows(0)("fecha"))
        txtGlosa.Text = enc.Rows(0)("glosa").ToString
        Dim art As New Articulos(StrCon)
        art.codtoma = numero
        ' The count is closed only when the read succeeds and the flag is 1.
        cerrada = art.LeerValidaCierre() AndAlso art.validaCierre = 1
        dgvToma.Rows.Clear()
        Dim lineas As DataTable = Tabla("SELECT codbus, stockfisico FROM invPreToma WHERE idPreToma = @codtoma ORDER BY idlinea", "@codtoma", numero)
        For Each r As DataRow In lineas.Rows
            ' AgregarLinea first fills the current logical stock; the saved value from InvToma
            ' replaces it when one is found.
            Dim fila = AgregarLinea(r("codbus").ToString, CDec(r("stockfisico")))
            If fila IsNot Nothing Then
                ' The logical stock of the count is the one kept in InvToma when it was saved.
                Dim logico As Object = Valor("SELECT TOP 1 stock_logico FROM InvToma WHERE codbus = @codbus AND bodega = @bodega" &
                                             " AND CONVERT(DATE, fecha_toma) = @fecha", "@codbus", r("codbus").ToString, "@bodega", CodBodega,
                                             "@fecha", dtpFecha.Value.Date)
                If logico IsNot Nothing Then fila.Cells("stock_logico").Value = CDec(logico) : Diferencia(fila)
            End If
        Next
        Estado()
        Return True
    End Function

    Protected Overrides Sub Buscar()
        Dim t As DataTable = Tabla("SELECT e.codtoma AS [Toma], e.fecha AS [Fecha], b.nombod AS [Bodega], e.glosa AS [Glosa]" &
                                   " FROM invTomaEncabezado e LEFT JOIN InvBodega b ON b.codbod = e.codbod ORDER BY e.codtoma DESC")
        Dim elegido As Integer = 0
        Using f As New Form With {.Text = "Tomas de Inventario", .Size = New Size(520, 380), .StartPosition = FormStartPosition.CenterParent}
            Dim g As New DataGridView With {.Dock = DockStyle.Fill, .DataSource = t, .ReadOnly = True, .AllowUserToAddRows = False,
                                            .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
            AddHandler g.CellDoubleClick, Sub(s, ev)
                                              ' Cells(0) holds the Toma column. A double click or
                                              ' Enter sets elegido and closes the dialog; Escape
                                              ' closes it with elegido still 0, so nothing is
                                              ' loaded.
                                              If ev.RowIndex >= 0 Then elegido = CInt(g.Rows(ev.RowIndex).Cells(0).Value) : f.Close()
                                          End Sub
            AddHandler g.KeyDown, Sub(s, ev)
                                      If ev.KeyCode = Keys.Enter AndAlso g.CurrentRow IsNot Nothing Then elegido = CInt(g.CurrentRow.Cells(0).Value) : f.Close()
                                      If ev.KeyCode = Keys.Escape Then f.Close()
                                  End Sub
            f.Controls.Add(g)
            f.ShowDialog(Me)
        End Using
        If elegido > 0 Then Cargar(elegido)
    End Sub

    Private Sub txtCodtoma_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodtoma.KeyDown
        If e.KeyCode = Keys.Enter AndAlso NumeroToma > 0 Then Cargar(NumeroToma)
    End Sub

    ''' <summary>Saves header and counted lines; an empty physical count is not saved.</summary>
    Protected Overrides Sub Grabar()
        ' CerrarToma calls GrabarToma without avisar, so the save message appears only on this
        ' button.
        GrabarToma(True)
    End Sub

    Public Function GrabarToma(Optional avisar As Boolean = False) As Boolean
        ' Committing the cell still in edit makes a count typed just before saving part of the
        ' save.
        dgvToma.EndEdit()
        ' A closed count is never rewritten. The False result also stops CerrarToma before it
        ' writes anything.
        If cerrada Then Return False
        If NumeroToma <= 0 OrElse CodBodega = 0 Then
            Alerta_Msgbox("Debe indicar el número de toma y la bodega")
            Return False
        End If
        Dim art As New Articulos(StrCon)
        art.codtoma = NumeroToma
        art.fechatoma = dtpFecha.Value.Date
        art.codbodtoma = CodBodega
        art.glosa = txtGlosa.Text.Trim.Replace("'", "''")
        art.grabaEnc(If(art.revisaEncabezado(), 1, 0))

        ' The lines are written again from the grid: the open lines of the count, and the rows of
        ' InvToma of the warehouse and date that no document holds yet.
        Ejecutar("DELETE invPreToma WHERE idPreToma = @codtoma AND ISNULL(cierre, 0) = 0", "@codtoma", NumeroToma)
        art.bod_toma = CodBodega.ToString
        art.fec_toma = FechaTexto
        art.Limpiar_Toma()
        Dim linea As Integer = 0
        For Each r As DataGridViewRow In dgvToma.Rows
            If r.Cells("stock_fisico").Value Is Nothing OrElse IsDBNull(r.Cells("stock_fisico").Value) Then Continue For
            linea += 1
            Dim pre As New Articulos(StrCon)
            pre.codtoma = NumeroToma
            pre.fechatoma = dtpFecha.Value.Date
            pre.usuariotoma = If(login_id, "")
            pre.codbodtoma = CodBodega
            pre.codsuctoma = 0
            pre.codbustoma = CStr(r.Cells("codbus").Value)
            pre.stockfisicotoma = Dec(r.Cells("stock_fisico").Value)
            pre.cierretoma = 0
            pre.nuevapretoma = 1
            pre.idlineatoma = linea
            pre.Numlin = linea
            pre.stockAlt = 0
            pre.TipoToma = 0
            pre.guardarPreToma()

            Dim tom As New Articulos(StrCon)
            tom.codbus = pre.codbustoma
            tom.bod_toma = CodBodega.ToString
            tom.fec_toma = FechaTexto
            ' Invariant culture writes decimals with a point regardless of the machine's regional
            ' settings, for example "2.5".
            tom.stock_logico = Dec(r.Cells("stock_logico").Value).ToString(Globalization.CultureInfo.InvariantCulture)
            tom.stock_fisico = pre.stockfisicotoma.ToString(Globalization.CultureInfo.InvariantCulture)
            tom.LeerToma()
            tom.Grabar_Toma()
        Next
        ' Once saved, the count is open and existing: its number is locked, and closing and
        ' deleting become available.
        esNuevo = False
        txtCodtoma.ReadOnly = True
        Estado()
        If avisar Then Info_Msgbox("Toma de inventario grabada")
        Return True
    End Function

    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click
        If PreguntaSimple_Msgbox("¿ Cierra la toma de inventario N° " & NumeroToma & " ? Se generarán los ajustes de stock") <> DialogResult.Yes Then Exit Sub
        Dim espera As New FrmConteo
        espera.Text = "Cerrando toma, espere un momento..."
        espera.Show()
        ' DoEvents lets the wait form paint before the close runs on the interface thread.
        Application.DoEvents()
        Try
            Dim docs = CerrarToma()
            espera.Close()
            Info_Msgbox("Toma cerrada." & If(docs.Item1 > 0, vbCrLf & "Consumo de ajuste N° " & docs.Item1, "") &
                        If(docs.Item2 > 0, vbCrLf & "Recepción interna de ajuste N° " & docs.Item2, ""))
        Catch ex As Exception
            Error_Msgbox(ex.Message)
        Finally
            ' Close on a form shown with Show also disposes it, so this check skips the second
            ' close after a successful run.
            If Not espera.IsDisposed Then espera.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Saves, then writes the differences: shortages in a consumption (coddoc 2), surpluses in an
    ''' internal receipt (coddoc 4), each line valued at the article's cost. Returns the two numbers
    ''' (0 when there was nothing to adjust).
    ''' </summary>
    Public Function CerrarToma() As (Integer, Integer)
        ' Saving first makes the adjustments follow the grid as it is now. A refused save returns
        ' (0, 0) with nothing written.
        If Not GrabarToma() Then Return (0, 0)
        Dim faltantes As New List(Of DataGridViewRow), sobrantes As New List(Of DataGridViewRow)
        For Each r As DataGridViewRow In dgvToma.Rows
            If IsDBNull(r.Cells("diferencia").Value) OrElse r.Cells("diferencia").Value Is Nothing Then Continue For
            ' The sign decides the document. For example, logical 10 and physical 7 give -3, which
            ' goes to the consumption, while +2 goes to the internal receipt. Zero differences
            ' join neither.
            Dim d As Decimal = Dec(r.Cells("diferencia").Value)
            If d < 0 Then faltantes.Add(r)
            If d > 0 Then sobrantes.Add(r)
            ' Deleting before inserting keeps at most one InvCierreToma row per count, article and
            ' warehouse, and a zero difference leaves none.
            Ejecutar("DELETE InvCierreToma WHERE codtoma = @codtoma AND codbus = @codbus AND bodega = @bodega",
                     "@codtoma", NumeroToma, "@codbus", CStr(r.Cells("codbus").Value), "@bodega", CodBodega)
            If d <> 0 Then
                Ejecutar("INSERT INTO InvCierreToma (codtoma, tipodoc, documento, bodega, codbus, fecha_toma)" &
                         " VALUES (@codtoma, @tipodoc, 0, @bodega, @codbus, @fecha)",
                         "@codtoma", NumeroToma, "@tipodoc", If(d < 0, 2, 4), "@bodega", CodBodega,
                         "@codbus", CStr(r.Cells("codbus").Value), "@fecha", dtpFecha.Value.Date)
            End If
        Next
        ' An empty list creates no document, and its number stays 0.
        Dim consumo As Integer = Ajuste(2, faltantes)
        Dim devolucion As Integer = Ajuste(4, sobrantes)
        Dim calculo As New CalculoCostos(StrCon)
        For Each r As DataGridViewRow In dgvToma.Rows
            Dim art As New Articulos(StrCon)
            art.codbus = CStr(r.Cells("codbus").Value)
            art.bod_toma = CodBodega.ToString
            art.fec_toma = FechaTexto
            Dim d As Decimal = Dec(r.Cells("diferencia").Value)
            ' Each row is updated. A document number is passed only when the row's sign matches
            ' the document and the document was created; otherwise the text is empty. Costs are
            ' recomputed for the count's year only for articles with a difference.
            art.Actualiza_Toma(If(d < 0 AndAlso consumo > 0, consumo.ToString, ""), If(d > 0 AndAlso devolucion > 0, devolucion.ToString, ""))
            If d <> 0 Then calculo.Procesar_Stock(dtpFecha.Value.Year, art.codbus)
        Next
        ' The counted rows now belong to this count, so a later Limpiar_Toma keeps them.
        Ejecutar("UPDATE InvToma SET documento = @codtoma WHERE bodega = @bodega AND documento = 0 AND CONVERT(DATE, fecha_toma) = @fecha",
                 "@codtoma", NumeroToma, "@bodega", CodBodega, "@fecha", dtpFecha.Value.Date)
        Dim cierre As New Articulos(StrCon)
        cierre.codtoma = NumeroToma
        cierre.fechatoma = dtpFecha.Value.Date
        cierre.usuariotoma = If(login_id, "")
        cierre.codbodtoma = CodBodega
        cierre.codbustoma = ""
        cierre.cierretoma = 1
        cierre.nuevapretoma = 1
        cierre.idlineatoma = 0
        cierre.guardarPreToma()
        Ejecutar("DELETE invPreToma WHERE idPreToma = @codtoma AND idlinea = 0", "@codtoma", NumeroToma)
        ' Marking the count closed makes Estado lock the form and makes GrabarToma refuse any
        ' further save.
        cerrada = True
        Estado()
        Return (consumo, devolucion)
    End Function

    ''' <summary>
    ''' One inventory document of the given type with the lines; returns its number, 0 when no lines.
    ''' Lots settle as ClsLotesSeries records them: a shortage is taken from the lots, earliest expiry
    ''' first, a surplus goes to the article's last lot.
    ''' </summary>
    Private Function Ajuste(coddoc As Integer, lineas As List(Of DataGridViewRow)) As Integer
        If lineas.Count = 0 Then Return 0
        Dim max As Object = Valor("SELECT MAX(numinv) FROM invEncabezado WHERE coddoc = @coddoc", "@coddoc", coddoc)
        ' The number is one past the highest of that document type, for example 41 gives 42.
        Dim folio As Integer = If(max Is Nothing, 0, CInt(max)) + 1
        Dim fecha As Date = dtpFecha.Value.Date
        Dim glosa As String = "AJUSTE TOMA DE INVENTARIO N° " & NumeroToma
        Dim total As Decimal = 0
        Dim numlin As Integer = 0
        For Each r As DataGridViewRow In lineas
            numlin += 1
            Dim art As New Articulos(StrCon)
            art.codbus = CStr(r.Cells("codbus").Value)
            art.Leer()
            ' The quantity is always positive; the document type gives the direction, so -3
            ' becomes 3 on the consumption.
            Dim cantidad As Decimal = Math.Abs(Dec(r.Cells("diferencia").Value))
            ' A missing cost is valued at "0".
            Dim costo As Decimal = Numero(CStr(If(art.costo, "0")))
            ' Each line is rounded to whole units before being added: 3 × 1250.6 = 3751.8 becomes
            ' 3752. The header stores this same sum as both neto and total.
            total += Math.Round(cantidad * costo, 0)
            Ejecutar("INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, codbus, nomart, coduni, codbod, coddocorden, numorden," &
                     " cantidad, salcan, preuni, pretot, costo, glosa, loging, fecing, logmod, fecmod)" &
                     " VALUES (@coddoc, @numinv, @numlin, @fecdoc, @codbus, @nomart, @coduni, @codbod, 0, @codtoma," &
                     " @cantidad, 0, @costo, @pretot, @costo, @glosa, @login, GETDATE(), @login, GETDATE())",
                     "@coddoc", coddoc, "@numinv", folio, "@numlin", numlin, "@fecdoc", fecha, "@codbus", art.codbus,
                     "@nomart", If(art.nomart, ""), "@coduni", art.coduni, "@codbod", CodBodega, "@codtoma", NumeroToma,
                     "@cantidad", cantidad, "@costo", costo, "@pretot", Math.Round(cantidad * costo, 0), "@glosa", glosa,
                     "@login", If(login_id, ""))
            ' Lots are registered line by line, right after each detail row is inserted.
            ClsLotesSeries.Registrar(StrCon, coddoc, folio, numlin, CodBodega, art.codbus, cantidad, "", Nothing)
        Next
        ' The header goes in after all lines, once the total is known.
        Ejecutar("INSERT INTO invEncabezado (coddoc, numinv, fecdoc, codbod, docref1, neto, total, glosa, loging, fecing, logmod, fecmod)" &
                 " VALUES (@coddoc, @numinv, @fecdoc, @codbod, @codtoma, @total, @total, @glosa, @login, GETDATE(), @login, GETDATE())",
                 "@coddoc", coddoc, "@numinv", folio, "@fecdoc", fecha, "@codbod", CodBodega, "@codtoma", NumeroToma,
                 "@total", total, "@glosa", glosa, "@login", If(login_id, ""))
        Return folio
    End Function

    ''' <summary>An open count is removed with its lines; a closed one stays.</summary>
    Protected Overrides Sub Borrar()
        ' New and closed counts cannot be deleted, so a closed count keeps its adjustment
        ' documents.
        If esNuevo OrElse cerrada Then Exit Sub
        If PreguntaSimple_Msgbox("¿ Elimina la toma de inventario N° " & NumeroToma & " ?") <> DialogResult.Yes Then Exit Sub
        Dim art As New Articulos(StrCon)
        art.bod_toma = CodBodega.ToString
        art.fec_toma = FechaTexto
        ' Limpiar_Toma uses the same warehouse and date keys as the save, and removes those rows
        ' before the count's lines and header are deleted.
        art.Limpiar_Toma()
        Ejecutar("DELETE invPreToma WHERE idPreToma = @codtoma", "@codtoma", NumeroToma)
        Ejecutar("DELETE invTomaEncabezado WHERE codtoma = @codtoma", "@codtoma", NumeroToma)
        Nuevo()
    End Sub

    ''' <summary>The count report (Informe 15) of this count.</summary>
    Protected Overrides Sub Imprimir()
        ' An unsaved count has nothing to print.
        If esNuevo Then Exit Sub
        ' The report reads these shared values, so they are set before Informe runs. Finally
        ' closes the wait form even when the report fails.
        codToma = NumeroToma
        bodegaToma = CodBodega
        fechaToma = dtpFecha.Value.Date
        Dim espera As New FrmConteo
        espera.Show()
        Application.DoEvents()
        Try
            Informe(15, 0, Me)
        Finally
            espera.Close()
        End Try
    End Sub
#End Region

End Class
