''' <summary>
''' Screen shared by the inventory documents (header, detail grid, stock effect through
''' ClsEncabezado.Grabar). Each document form only fixes its coddoc. The document shown is the one
''' in Tag (the datos array of the report viewer, number in datos(2)) or numerodoc when abrirdoc is
''' set; a new one takes its number from FrmNumeroCorrelativo.
''' </summary>
Public Class FrmDocumentoInventario
    Inherits DevComponents.DotNetBar.Office2007Form

    ''' <summary>
    ''' Document type fixed by the constructor. The titles in Load map it as 1 receipt, 2
    ''' consumption, 3 transfer, 4 internal receipt, 6 purchase order and 8 request. It drives field
    ''' visibility, validations, pricing and references throughout.
    ''' </summary>
    Protected ReadOnly coddoc As Integer
    ''' <summary>
    ''' True only after the document on screen was read or saved. Printing requires it, and Limpiar
    ''' and PideNumero set it back to False.
    ''' </summary>
    Private existe As Boolean
    ''' <summary>Set by the omit box of FrmLoteNoExiste: no more missing-lot questions in this document.</summary>
    Private omitirLote As Boolean
    ''' <summary>Price each order line was given by PrecioLista; a line whose price differs from it was typed.</summary>
    Private ReadOnly propuestos As New Dictionary(Of DataRow, Decimal)

    Friend WithEvents txtNuminv As TextBox
    Friend dtpFecDoc, dtpFecVen As DateTimePicker
    Friend CmbCodbod, CmbBoddes, CmbCodcen, CmbTipo As ComboBox
    Friend WithEvents txtRutcte As TextBox
    Friend txtDocref, txtGlosa As TextBox
    Friend lblNomcte, lblTotal As Label
    Friend WithEvents dgvDetalle As DataGridView
    Friend WithEvents btnNuevo, btnGrabar, btnImprimir, btnAgregar, btnQuitar, btnReferencia, btnOfertas, btnSalir As Button

    ''' <summary>
    ''' Without a document code the screen gets coddoc 0 and the generic title "DOCUMENTO".
    ''' </summary>
    Public Sub New()
        Me.New(0)
    End Sub

    ''' <summary>
    ''' coddoc is assigned before InitializeComponent, so everything built afterwards sees the final
    ''' document type.
    ''' </summary>
    Protected Sub New(documento As Integer)
        coddoc = documento
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        SuspendLayout()
        Name = [GetType]().Name
        Size = New Size(940, 580)
        StartPosition = FormStartPosition.CenterScreen
        Dim barra As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
        btnNuevo = Boton(barra, "Nuevo") : btnGrabar = Boton(barra, "Grabar") : btnImprimir = Boton(barra, "Imprimir")
        btnAgregar = Boton(barra, "Agregar Artículos") : btnQuitar = Boton(barra, "Quitar Línea")
        btnReferencia = Boton(barra, "Cargar Referencia") : btnOfertas = Boton(barra, "Ofertas") : btnSalir = Boton(barra, "Salir")
        Dim cab As New Panel With {.Dock = DockStyle.Top, .Height = 100}
        txtNuminv = New TextBox : Campo(cab, "Número", txtNuminv, 0, 0)
        dtpFecDoc = New DateTimePicker With {.Format = DateTimePickerFormat.Short} : Campo(cab, "Fecha", dtpFecDoc, 1, 0)
        dtpFecVen = New DateTimePicker With {.Format = DateTimePickerFormat.Short} : Campo(cab, "Fecha Entrega", dtpFecVen, 2, 0)
        txtRutcte = New TextBox : Campo(cab, "RUT Proveedor", txtRutcte, 3, 0)
        CmbCodbod = Combo() : Campo(cab, "Bodega", CmbCodbod, 0, 1)
        CmbBoddes = Combo() : Campo(cab, "Bodega Destino", CmbBoddes, 1, 1)
        CmbCodcen = Combo() : Campo(cab, "Unidad Negocio", CmbCodcen, 2, 1)
        CmbTipo = Combo() : Campo(cab, "Tipo", CmbTipo, 3, 1)
        txtDocref = New TextBox : Campo(cab, "Referencia N°", txtDocref, 0, 2)
        txtGlosa = New TextBox With {.Width = 330} : Campo(cab, "Glosa", txtGlosa, 1, 2)
        lblNomcte = New Label With {.Location = New Point(3 * 225 + 8, 26), .AutoSize = True}
        cab.Controls.Add(lblNomcte)
        dgvDetalle = New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .RowHeadersVisible = False,
            .BackgroundColor = Color.White}
        lblTotal = New Label With {.Dock = DockStyle.Bottom, .Height = 24, .TextAlign = ContentAlignment.MiddleRight, .Font = New Font("Tahoma", 9, FontStyle.Bold)}
        Controls.Add(dgvDetalle) : Controls.Add(lblTotal) : Controls.Add(cab) : Controls.Add(barra)
        ResumeLayout(False)
    End Sub

    Private Sub FrmDocumentoInventario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Titles are indexed by coddoc. Out-of-range codes fall back to the generic entry 0.
        Dim titulos() As String = {"DOCUMENTO", "RECEPCIÓN DE COMPRA", "CONSUMO", "TRASPASO", "RECEPCIÓN INTERNA", "", "ORDEN DE COMPRA", "", "SOLICITUD"}
        Text = If(coddoc > 0 AndAlso coddoc < titulos.Length, titulos(coddoc), titulos(0))
        ' Fields are hidden through their Parent, which also hides their captions. Only receipts,
        ' returns and orders carry a RUT.
        txtRutcte.Parent.Visible = (coddoc = 1 OrElse coddoc = 4 OrElse coddoc = 6)
        ' A return comes from a customer or goes back to a supplier.
        If coddoc = 4 Then txtRutcte.Parent.Controls(0).Text = "RUT Cli./Prov."
        ' Destination warehouse only for transfers; due date only for orders and requests; type
        ' only for requests; business unit for all but receipts and transfers. A reference, with
        ' its button, exists on receipts, consumptions and orders.
        CmbBoddes.Parent.Visible = (coddoc = 3)
        dtpFecVen.Parent.Visible = (coddoc = 6 OrElse coddoc = 8)
        CmbTipo.Parent.Visible = (coddoc = 8)
        CmbCodcen.Parent.Visible = (coddoc <> 1 AndAlso coddoc <> 3)
        txtDocref.Parent.Visible = (coddoc = 1 OrElse coddoc = 2 OrElse coddoc = 6)
        btnReferencia.Visible = txtDocref.Parent.Visible
        btnOfertas.Visible = (coddoc = 8)
        Try
            Dim bod As DataTable = SqlTabla(StrCon, "SELECT codbod, nombod FROM InvBodega ORDER BY codbod")
            Enlaza(CmbCodbod, bod, "codbod", "nombod")
            ' A copy of the warehouse table is used so the two combos do not share one binding
            ' position and move together.
            Enlaza(CmbBoddes, bod.Copy, "codbod", "nombod")
            Dim cen As DataTable = SqlTabla(StrCon, "SELECT idunineg, descripcion FROM conUnidadNegocio WHERE activo = 1 ORDER BY descripcion")
            ' A "(NINGUNA)" row with id 0 goes first. Limpiar selects it, so a document without a
            ' business unit saves codcen 0.
            Dim ninguna As DataRow = cen.NewRow
            ninguna("idunineg") = 0 : ninguna("descripcion") = "(NINGUNA)"
            cen.Rows.InsertAt(ninguna, 0)
            Enlaza(CmbCodcen, cen, "idunineg", "descripcion")
            Dim tipos As New DataTable
            tipos.Columns.Add("tipo", GetType(Integer)) : tipos.Columns.Add("nombre")
            tipos.Rows.Add(1, "INSUMO/MP") : tipos.Rows.Add(2, "ABASTECIMIENTO")
            Enlaza(CmbTipo, tipos, "tipo", "nombre")
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Cargar Listas " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
        End Try
        ' A number passed in Tag by the report viewer wins over numerodoc. abrirdoc is cleared so
        ' a later open does not reopen the same document.
        Dim numero As String = ""
        If TypeOf Tag Is String() Then
            numero = CType(Tag, String())(2)
        ElseIf abrirdoc AndAlso Not String.IsNullOrEmpty(numerodoc) Then
            numero = numerodoc
        End If
        abrirdoc = False
        Limpiar()
        If Not String.IsNullOrEmpty(numero) Then Abrir(numero)
    End Sub

    ''' <summary>
    ''' Matches by the text of the ValueMember column, e.g. "3" selects the row whose codbod is 3.
    ''' When nothing matches, the previous selection stays.
    ''' </summary>
    Private Shared Sub Selecciona(cmb As ComboBox, valor As String)
        Dim t As DataTable = TryCast(cmb.DataSource, DataTable)
        If t Is Nothing Then Exit Sub
        For i As Integer = 0 To t.Rows.Count - 1
            If t.Rows(i)(cmb.ValueMember).ToString = valor Then cmb.SelectedIndex = i : Exit Sub
        Next
    End Sub

    ''' <summary>
    ''' btnGrabar treats a result of 0 as no selection.
    ''' </summary>
    Private Shared Function Valor(cmb As ComboBox) As Integer
        Return CInt(Num(cmb.SelectedValue))
    End Function

    ''' <summary>
    ''' The detail table is whatever Limpiar or Abrir bound to the grid; every line operation works
    ''' on it directly.
    ''' </summary>
    Private Function Detalle() As DataTable
        Return CType(dgvDetalle.DataSource, DataTable)
    End Function

    ''' <summary>
    ''' Resets the header and binds a fresh empty detail from ClsEncabezado.TablaDetalle. Warehouse
    ''' selections are left as they were.
    ''' </summary>
    Private Sub Limpiar()
        existe = False
        omitirLote = False
        txtNuminv.Text = "" : txtRutcte.Text = "" : lblNomcte.Text = "" : txtDocref.Text = "" : txtGlosa.Text = ""
        dtpFecDoc.Value = Today : dtpFecVen.Value = Today
        If CmbCodcen.Items.Count > 0 Then CmbCodcen.SelectedIndex = 0
        dgvDetalle.DataSource = ClsEncabezado.TablaDetalle()
        TotalesdedeLookup()
    End Sub

    ''' <summary>Shows stored document numero; an unknown number leaves the screen as it was.</summary>
    Private Sub Abrir(numero As String)
        ' The number is always looked up within this form's coddoc.
        Dim enc As New ClsEncabezado(StrCon) With {.coddoc = CStr(coddoc), .numinv = numero}
        If Not enc.Leer Then
            Alerta_Msgbox("Documento N° " & numero & " no existe", "Alerta")
            Exit Sub
        End If
        txtNuminv.Text = enc.numinv
        ' Dates are taken only when they parse; otherwise the pickers keep today.
        If IsDate(enc.fecdoc) Then dtpFecDoc.Value = CDate(enc.fecdoc)
        If IsDate(enc.fecven) Then dtpFecVen.Value = CDate(enc.fecven)
        ' A stored "0" RUT or reference is shown as blank.
        txtRutcte.Text = If(enc.rutcte = "0", "", enc.rutcte)
        MuestraProveedor()
        Selecciona(CmbCodbod, enc.codbod) : Selecciona(CmbBoddes, enc.boddes)
        Selecciona(CmbCodcen, enc.codcen) : Selecciona(CmbTipo, enc.tipo)
        txtDocref.Text = If(enc.docref1 = "0", "", enc.docref1)
        txtGlosa.Text = enc.glosa
        Dim det As DataTable = enc.LeerDetalle()
        ' Request lines get their offers attached before binding, so the "oferta" column already
        ' exists when the grid formats.
        If coddoc = 8 Then LeerOfertas(enc.numinv, det)
        dgvDetalle.DataSource = det
        existe = True
        TotalesdedeLookup()
    End Sub

    ''' <summary>Asks the new number; False when cancelled.</summary>
    Private Function PideNumero() As Boolean
        ' The dialog receives the document type and returns the number through the globals
        ' codigodoc and folio. folio is cleared first, so an empty folio after it means cancelled.
        codigodoc = CStr(coddoc)
        folio = ""
        Dim f As New FrmNumeroCorrelativo
        f.ShowDialog(Me)
        If String.IsNullOrEmpty(folio) Then Return False
        txtNuminv.Text = folio
        existe = False
        Return True
    End Function

    Private Sub MuestraProveedor()
        lblNomcte.Text = NombreProveedor(txtRutcte.Text)
    End Sub

    ''' <summary>Name of supplier rut, "NO EXISTE" when unknown, "" when no rut.</summary>
    Private Shared Function NombreProveedor(rut As Object) As String
        ' A RUT that is 0 or non-numeric gives "" without querying. A RUT with no row in conCtacte
        ' gives "NO EXISTE". It is Shared so the offers grid in btnOfertas can use it too.
        If Num(rut) = 0 Then Return ""
        Try
            Dim v As Object = SqlValor(StrCon, "SELECT nomcte FROM conCtacte WHERE rutcte = @rutcte", "@rutcte", CInt(Num(rut)))
            Return If(v Is Nothing, "NO EXISTE", v.ToString.Trim)
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Proveedor " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function

    Private Sub txtRutcte_Leave(sender As Object, e As EventArgs) Handles txtRutcte.Leave
        MuestraProveedor()
    End Sub

    ''' <summary>
    ''' F2 on the RUT lists the suppliers (ayuClientes) of a receipt or order, and customers and
    ''' suppliers (ayuClientesProv) of a return; the chosen RUT comes back in codigocte.
    ''' </summary>
    Private Sub txtRutcte_KeyDown(sender As Object, e As KeyEventArgs) Handles txtRutcte.KeyDown
        If e.KeyCode <> Keys.F2 Then Exit Sub
        e.Handled = True
        ' codigocte is cleared so that, after the dialog, an empty value means nothing was chosen.
        codigocte = "" : rutProveedorOrden = True
        ' The CType gives both branches of If the common type Form.
        Using ayu As Form = If(coddoc = 4, CType(New ayuClientesProv, Form), New ayuClientes)
            ayu.ShowDialog(Me)
        End Using
        If String.IsNullOrEmpty(codigocte) Then Exit Sub
        txtRutcte.Text = codigocte
        MuestraProveedor()
    End Sub

    Private Sub txtNuminv_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNuminv.KeyDown
        ' Enter opens the typed number only when it is numeric.
        If e.KeyCode = Keys.Enter AndAlso IsNumeric(txtNuminv.Text) Then Abrir(txtNuminv.Text.Trim)
    End Sub

    ''' <summary>Renumbers the lines, recomputes line totals and the document total.</summary>
    Public Sub TotalesdedeLookup()
        ' Skips deleted rows, renumbers numlin 1..n and sets pretot = round(cantidad × preuni, 2),
        ' e.g. 3 × 1250.5 = 3751.5. The label shows the sum with "N0", so 3751.5 displays without
        ' decimals.
        Dim t As DataTable = Detalle()
        If t Is Nothing Then Exit Sub
        Dim n As Integer = 0
        Dim suma As Decimal = 0
        For Each r As DataRow In t.Rows
            If r.RowState = DataRowState.Deleted Then Continue For
            n += 1
            r("numlin") = n
            r("pretot") = Math.Round(Num(r("cantidad")) * Num(r("preuni")), 2)
            suma += CDec(r("pretot"))
        Next
        lblTotal.Text = "Líneas: " & n & "     Total: " & suma.ToString("N0") & "  "
        FormatoGrilla()
    End Sub

    ''' <summary>Writes back the line extras edited in FrmAdicional_LineaDetalleOC (adicional_detalle).</summary>
    Public Sub actualiza_linea(actualizar As Boolean)
        ' CellDoubleClick stores the grid row index as text under "row"; an index out of range is
        ' ignored.
        If Not actualizar OrElse Not adicional_detalle.ContainsKey("row") Then Exit Sub
        Dim i As Integer = CInt(Num(adicional_detalle("row")))
        If i < 0 OrElse i >= dgvDetalle.Rows.Count Then Exit Sub
        Dim r As DataRow = CType(dgvDetalle.Rows(i).DataBoundItem, DataRowView).Row
        For Each c As String In {"codcen", "item", "unialt"}
            ' codcen, item and unialt come back as integers; canalt is written to cantidadalt.
            If adicional_detalle.ContainsKey(c) Then r(c) = CInt(Num(adicional_detalle(c)))
        Next
        If adicional_detalle.ContainsKey("canalt") Then r("cantidadalt") = Num(adicional_detalle("canalt"))
        TotalesdedeLookup()
    End Sub

    Private Sub FormatoGrilla()
        ' Only columns with a title are shown, and the optional ones depend on coddoc.
        Dim titulos As New Dictionary(Of String, String) From {{"numlin", "N°"}, {"codbus", "Código"}, {"nomart", "Descripción"}, {"abruni", "Unidad"}, {"cantidad", "Cantidad"}, {"preuni", "Precio Unit."}, {"pretot", "Total"}}
        If coddoc = 6 Then titulos.Add("fecent", "Entrega")
        If coddoc = 6 OrElse coddoc = 8 Then titulos.Add("salcan", "Saldo")
        If coddoc = 1 OrElse coddoc = 2 OrElse coddoc = 6 Then titulos.Add("numorden", "Referencia")
        If coddoc = 1 OrElse coddoc = 2 OrElse coddoc = 4 Then titulos.Add("lote", "Lote / Serie")
        If coddoc = 1 OrElse coddoc = 4 Then titulos.Add("fechaVencimiento", "Vencimiento")
        For Each c As DataGridViewColumn In dgvDetalle.Columns
            c.Visible = titulos.ContainsKey(c.Name)
            If c.Visible Then c.HeaderText = titulos(c.Name)
            ' Only the listed columns are editable. CellDoubleClick opens the line extras only on
            ' read-only cells, so editable cells keep normal editing.
            c.ReadOnly = Not {"codbus", "cantidad", "preuni", "fecent", "lote", "fechaVencimiento"}.Contains(c.Name)
            c.Width = If(c.Name = "nomart", 330, 95)
            If c.ValueType Is GetType(Decimal) Then c.DefaultCellStyle.Format = "#,##0.####"
        Next
    End Sub

    Private Sub dgvDetalle_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvDetalle.DataBindingComplete
        ' Each new DataSource regenerates the columns, so visibility, titles and formats are
        ' applied again.
        FormatoGrilla()
    End Sub

    Private Sub dgvDetalle_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDetalle.CellEndEdit
        Dim r As DataRow = CType(dgvDetalle.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
        ' A changed code reloads the article, a changed quantity reprices an order line, and a
        ' changed lot is checked on consumptions.
        If dgvDetalle.Columns(e.ColumnIndex).Name = "codbus" Then DatosArticulo(r, r("codbus").ToString.Trim)
        If dgvDetalle.Columns(e.ColumnIndex).Name = "cantidad" Then PrecioLista(r)
        If dgvDetalle.Columns(e.ColumnIndex).Name = "lote" Then RevisaLote(r)
        ' Totals run after the event returns, through BeginInvoke, so renumbering and reformatting
        ' happen outside the grid's end-edit handling.
        BeginInvoke(New MethodInvoker(AddressOf TotalesdedeLookup))
    End Sub

    ''' <summary>
    ''' A consumption takes the lot typed on a line of an article managed by lot or series; a lot
    ''' without balance in the line's warehouse shows FrmLoteNoExiste, until its omit box is checked.
    ''' </summary>
    Private Sub RevisaLote(r As DataRow)
        ' Applies only to consumptions with a typed lot, while the omit box was never checked.
        ' ClsLotesSeries.Sistema returning "" means the article is not managed by lot or series.
        If coddoc <> 2 OrElse omitirLote OrElse Txt(r, "lote") = "" OrElse ClsLotesSeries.Sistema(StrCon, Txt(r, "codbus")) = "" Then Exit Sub
        ' The warehouse is the line's codbod when set, else the header warehouse.
        If ClsLotesSeries.Existe(StrCon, Txt(r, "codbus"), CInt(If(Num(r("codbod")) > 0, Num(r("codbod")), Valor(CmbCodbod))), Txt(r, "lote")) Then Exit Sub
        Using f As New FrmLoteNoExiste
            f.ShowDialog(Me)
            omitirLote = f.checkOmitir
        End Using
    End Sub

    ''' <summary>
    ''' A value that cannot be converted to the column's type is refused without the grid's error
    ''' dialog.
    ''' </summary>
    Private Sub dgvDetalle_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvDetalle.DataError
        e.Cancel = True
    End Sub

    ''' <summary>Fills name, unit and codes of the line from InvArticulos; False when the code is unknown.</summary>
    Private Function DatosArticulo(r As DataRow, codbus As String) As Boolean
        ' The code may be the main or the alternate code. The line always stores the main codbus
        ' of the first match.
        Dim t As DataTable = SqlTabla(StrCon, "SELECT a.codbus, a.nomart, a.coduni, a.codfam, a.codsub, a.codart, u.abruni FROM InvArticulos a LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni WHERE a.codbus = @codbus OR a.codalt = @codbus", "@codbus", codbus)
        If t.Rows.Count = 0 Then
            Alerta_Msgbox("Artículo " & codbus & " no existe", "Alerta")
            ' The line keeps its empty name. btnAgregar then does not add it, and a line edited in
            ' the grid stays as typed.
            r("nomart") = "" : Return False
        End If
        For Each c As String In {"codbus", "nomart", "coduni", "codfam", "codsub", "codart", "abruni"}
            r(c) = t.Rows(0)(c)
        Next
        ' Defaults are filled only on empty cells: quantity 1, price 0, the header warehouse and
        ' the due date. A line loaded from a reference keeps its values.
        If IsDBNull(r("cantidad")) Then r("cantidad") = 1
        If IsDBNull(r("preuni")) Then r("preuni") = 0
        If IsDBNull(r("codbod")) Then r("codbod") = Valor(CmbCodbod)
        If IsDBNull(r("fecent")) Then r("fecent") = dtpFecVen.Value.ToShortDateString
        PrecioLista(r)
        Return True
    End Function

    ''' <summary>
    ''' Price of a purchase order line: the supplier's purchase list (codlisp) for the line's quantity
    ''' (TraerPrecioRango), else, with no list or no price in it, the last receipt's price
    ''' (TraerPrecioUltimaCompra). A price typed, or taken from an offer or a reference, stays: only a
    ''' price of zero or the one proposed before is replaced.
    ''' </summary>
    Private Sub PrecioLista(r As DataRow)
        ' Only purchase order lines with an article code are priced.
        If coddoc <> 6 OrElse Txt(r, "codbus") = "" Then Exit Sub
        ' A non-zero price stays unless it equals the one this method last proposed for the row. A
        ' proposed 100 is repriced when the quantity changes, but a typed 95 stays.
        If Num(r("preuni")) <> 0 AndAlso Not (propuestos.ContainsKey(r) AndAlso propuestos(r) = Num(r("preuni"))) Then Exit Sub
        Dim lp As New ClsListaPrecio(StrCon) With {.CodBus = Txt(r, "codbus"), .cantidad = Num(r("cantidad")), .codigo = "0"}
        Dim prov As New Clientes(StrCon) With {.rutcte = CStr(CLng(Num(txtRutcte.Text)))}
        ' The supplier's list code is used only for a positive RUT that reads; otherwise codigo
        ' stays "0".
        If Num(txtRutcte.Text) > 0 AndAlso prov.Leer() Then lp.codigo = CStr(prov.codlisp)
        ' The last-purchase price is used when there is no list, the range lookup fails, or the
        ' list price is 0.
        If Not (CInt(lp.codigo) > 0 AndAlso lp.TraerPrecioRango() AndAlso Num(lp.PreLis) <> 0) Then lp.TraerPrecioUltimaCompra()
        r("preuni") = Num(lp.PreLis)
        propuestos(r) = Num(lp.PreLis)
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        ' A cancelled number request leaves a blank document without number; Grabar asks again
        ' before saving.
        Limpiar()
        PideNumero()
    End Sub

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        ' The dialog takes the warehouse in codigobod and returns the chosen code in codigobus.
        ' codigobus is cleared before and after so a stale code is never added.
        codigobod = CStr(Valor(CmbCodbod))
        codigobus = ""
        Dim ayu As New AyuConsultaArticulos With {.frmorigen = Me, .Grillaorigen = dgvDetalle, .lookup = True}
        ayu.ShowDialog(Me)
        If Not String.IsNullOrEmpty(codigobus) Then
            Dim r As DataRow = Detalle().NewRow
            If DatosArticulo(r, codigobus) Then Detalle().Rows.Add(r)
        End If
        codigobus = ""
        TotalesdedeLookup()
    End Sub

    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        If dgvDetalle.CurrentRow Is Nothing Then Exit Sub
        ' Delete followed by AcceptChanges removes the row from the table at once, so no Deleted
        ' rows remain; it also marks every other row unchanged.
        CType(dgvDetalle.CurrentRow.DataBoundItem, DataRowView).Row.Delete()
        Detalle().AcceptChanges()
        TotalesdedeLookup()
    End Sub

    ''' <summary>
    ''' Loads the pending lines (salcan &gt; 0) of the referenced purchase order (receipt) or request
    ''' (consumption, purchase order; picked in ayuSolicitudes when no number is typed).
    ''' </summary>
    Private Sub btnReferencia_Click(sender As Object, e As EventArgs) Handles btnReferencia.Click
        ' Receipts reference purchase orders (6); consumptions and orders reference requests (8).
        Dim refdoc As Integer = If(coddoc = 1, 6, 8)
        If txtDocref.Text.Trim = "" AndAlso refdoc = 8 Then
            retornoInteger = 0
            ' The first Tag element filters the requests by type: "1" (INSUMO/MP) for
            ' consumptions, "2" (ABASTECIMIENTO) for orders. The chosen number returns in
            ' retornoInteger.
            Dim ayu As New ayuSolicitudes With {.Tag = New String() {If(coddoc = 2, "1", "2"), "", "0", "0"}}
            ayu.ShowDialog(Me)
            If retornoInteger = 0 Then Exit Sub
            txtDocref.Text = retornoInteger.ToString
        End If
        If Not IsNumeric(txtDocref.Text) Then Exit Sub
        Try
            ' Only lines with pending balance are loaded, each with quantity = salcan. They are
            ' appended to the lines already on screen.
            Dim t As DataTable = SqlTabla(StrCon, "SELECT d.numlin, d.codbus, d.nomart, d.coduni, d.salcan, d.preuni, d.codcen, d.item, d.fecent, u.abruni FROM invDetalle d LEFT JOIN InvUnidadMedida u ON u.coduni = d.coduni WHERE d.coddoc = @coddoc AND d.numinv = @numinv AND d.salcan > 0 ORDER BY d.numlin",
                "@coddoc", refdoc, "@numinv", CLng(txtDocref.Text))
            If t.Rows.Count = 0 Then
                Alerta_Msgbox("El documento de referencia no existe o no tiene saldo pendiente", "Alerta")
                Exit Sub
            End If
            Dim det As DataTable = Detalle()
            For Each l As DataRow In t.Rows
                Dim r As DataRow = det.NewRow
                For Each c As String In {"codbus", "nomart", "coduni", "preuni", "codcen", "item", "abruni"}
                    r(c) = l(c)
                Next
                r("cantidad") = l("salcan") : r("fecent") = Txt(l, "fecent")
                ' coddocorden, numorden and numlinorden tie each new line to its source document
                ' line.
                r("codbod") = Valor(CmbCodbod) : r("coddocorden") = refdoc
                r("numorden") = CLng(txtDocref.Text) : r("numlinorden") = l("numlin")
                det.Rows.Add(r)
            Next
            If coddoc = 1 Then
                ' A receipt takes its supplier from the header of the referenced purchase order.
                txtRutcte.Text = Num(SqlValor(StrCon, "SELECT rutcte FROM invEncabezado WHERE coddoc = 6 AND numinv = @numinv", "@numinv", CLng(txtDocref.Text))).ToString("0")
                MuestraProveedor()
            End If
            ' An order loaded from a request may take its supplier and prices from the request's
            ' offers.
            If coddoc = 6 Then ElegirOferta(CLng(txtDocref.Text))
            TotalesdedeLookup()
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Cargar Referencia " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A request with supplier offers (invOfertas): the offer picked in ayuOfertaOC gives the order's
    ''' supplier and the price of each line loaded from the request.
    ''' </summary>
    Private Sub ElegirOferta(solicitud As Long)
        ' Each offer row lists up to three supplier RUTs for one request line. A request without
        ' offers leaves prices untouched.
        Dim lineas As DataTable = SqlTabla(StrCon, "SELECT numlin, rutProveedor1, rutProveedor2, rutProveedor3 FROM InvOfertas WHERE coddoc = 8 AND numinv = @numinv", "@numinv", solicitud)
        If lineas.Rows.Count = 0 Then Exit Sub
        retornoInteger = 0 : retornoString = "" : codigodoc = "8"
        Dim ayu As New ayuOfertaOC With {.numinv = CInt(solicitud)}
        ayu.ShowDialog(Me)
        ' ayuOfertaOC returns the chosen offer number 1..3 in retornoInteger and its supplier RUT
        ' in retornoString; 0 means cancelled.
        If retornoInteger = 0 Then Exit Sub
        txtRutcte.Text = retornoString : MuestraProveedor()
        For Each r As DataRow In Detalle().Rows
            If CLng(Num(r("numorden"))) <> solicitud Then Continue For
            ' Only lines offered by the supplier picked (a line without offers keeps its price).
            If lineas.Select("numlin = " & CInt(Num(r("numlinorden"))) & " AND rutProveedor" & retornoInteger & " = " & CLng(Num(retornoString))).Length = 0 Then Continue For
            Dim ofertas As DataTable = New ClsOfertas(StrCon) With {.Numinv = CStr(solicitud), .Numlin = CStr(r("numlinorden"))}.ObtenerOfertas(retornoInteger)
            ' The price comes from the first offer row returned for that line.
            If ofertas.Rows.Count > 0 Then r("preuni") = Num(ofertas.Rows(0)("preuni"))
        Next
    End Sub

    ''' <summary>Line extras of orders and requests (unit, business unit, item, alternate quantity).</summary>
    Private Sub dgvDetalle_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDetalle.CellDoubleClick
        ' Only orders and requests; an editable cell is left to normal editing.
        If e.RowIndex < 0 OrElse (coddoc <> 6 AndAlso coddoc <> 8) Then Exit Sub
        If dgvDetalle.Columns(e.ColumnIndex).ReadOnly = False Then Exit Sub
        Dim r As DataRow = CType(dgvDetalle.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
        ' Line values go to FrmAdicional_LineaDetalleOC as text. Discounts and surcharges start at
        ' 0 with a maximum discount of 100, then actualiza_linea writes the edited extras back.
        adicional_detalle.Clear()
        adicional_detalle("row") = e.RowIndex.ToString
        For Each c As String In {"codbus", "cantidad", "preuni", "codcen", "item", "unialt"}
            adicional_detalle(c) = Num(r(c)).ToString
        Next
        adicional_detalle("canalt") = Num(r("cantidadalt")).ToString
        For Each c As String In {"porcdescuento", "descuento", "porcadicional", "adicional", "codana", "tip_impadi"}
            adicional_detalle(c) = "0"
        Next
        adicional_detalle("max_descuento") = "100"
        Dim f As New FrmAdicional_LineaDetalleOC
        f.ShowDialog(Me)
        actualiza_linea(True)
    End Sub

    Private Sub btnGrabar_Click(sender As Object, e As EventArgs) Handles btnGrabar.Click
        ' EndEdit commits a cell still being typed before totals and validation.
        dgvDetalle.EndEdit()
        TotalesdedeLookup()
        Dim lineas As Integer = 0
        For Each r As DataRow In Detalle().Rows
            ' Lines without an article code are not counted.
            If r.RowState <> DataRowState.Deleted AndAlso r("codbus").ToString.Trim <> "" Then lineas += 1
        Next
        If lineas = 0 Then Alerta_Msgbox("El documento no tiene líneas", "Alerta") : Exit Sub
        If Valor(CmbCodbod) = 0 Then Alerta_Msgbox("Debe indicar la bodega", "Alerta") : Exit Sub
        If coddoc = 3 AndAlso (Valor(CmbBoddes) = 0 OrElse Valor(CmbBoddes) = Valor(CmbCodbod)) Then
            Alerta_Msgbox("La bodega de destino debe ser distinta de la de origen", "Alerta") : Exit Sub
        End If
        If (coddoc = 1 OrElse coddoc = 6) AndAlso Num(txtRutcte.Text) = 0 Then Alerta_Msgbox("Debe indicar el proveedor", "Alerta") : Exit Sub
        For Each r As DataRow In Detalle().Rows
            ' Receipts need a lot or series on every line of a lot-managed article.
            If coddoc = 1 AndAlso r.RowState <> DataRowState.Deleted AndAlso Txt(r, "lote") = "" AndAlso ClsLotesSeries.Sistema(StrCon, Txt(r, "codbus")) <> "" Then
                Alerta_Msgbox("Debe indicar el lote o serie del artículo " & Txt(r, "codbus"), "Alerta") : Exit Sub
            End If
        Next
        ' A document still without number asks for one now; cancelling stops the save.
        If txtNuminv.Text.Trim = "" AndAlso Not PideNumero() Then Exit Sub
        Dim enc As New ClsEncabezado(StrCon) With {.coddoc = CStr(coddoc), .numinv = txtNuminv.Text.Trim,
            .fecdoc = dtpFecDoc.Value.ToShortDateString, .rutcte = CStr(Num(txtRutcte.Text)), .codbod = CStr(Valor(CmbCodbod)),
            .boddes = CStr(If(coddoc = 3, Valor(CmbBoddes), 0)), .codcen = CStr(Valor(CmbCodcen)), .glosa = txtGlosa.Text.Trim}
        ' The due date is stored only where the field is shown (orders and requests).
        If dtpFecVen.Parent.Visible Then enc.fecven = dtpFecVen.Value.ToShortDateString
        If coddoc = 8 Then
            ' Type is at least 1. Approval starts at "0" only when the parameters read and demand
            ' approvals, otherwise "1".
            enc.tipo = CStr(Math.Max(1, Valor(CmbTipo)))
            Dim par As New ParametrosInv(StrCon)
            enc.aprobacion = If(par.Leer AndAlso par.aprobaciones = 1, "0", "1")
        End If
        If Num(txtDocref.Text) > 0 Then
            ' The reference type follows btnReferencia: 6 for receipts, 8 otherwise.
            enc.docref1 = CStr(CLng(Num(txtDocref.Text)))
            enc.tipref1 = If(coddoc = 1, "6", "8")
        End If
        ' The save with its stock effect runs while FrmWait ("Espere un momento...") is up.
        Dim espera As New FrmWait
        espera.Show() : espera.Refresh()
        Dim grabado As Boolean = enc.Grabar(Detalle())
        espera.Close()
        If grabado Then
            ' Offers are written after the save, then Abrir reloads the document as stored.
            If coddoc = 8 Then GrabarOfertas(enc.numinv, Detalle())
            existe = True
            Abrir(enc.numinv)
            Mensaje_Balloom(Me, "Notificación", Text & " N° " & enc.numinv & " grabado", 5, 1)
        End If
    End Sub

    ''' <summary>
    ''' Property name prefixes of ClsOfertas; each is joined with 1..3, e.g. "Preuni2".
    ''' </summary>
    Private Shared ReadOnly CamposOferta() As String = {"RutProveedor", "Preuni", "RutaArchivo"}

    ''' <summary>
    ''' Offers of request numinv from invOfertas into column "oferta" of its lines (a ClsOfertas per
    ''' line, matched by numlin; DBNull when the line has none).
    ''' </summary>
    Friend Shared Sub LeerOfertas(numinv As String, t As DataTable)
        ' Offer rows are matched to detail rows by numlin. Empty fields get "0", or "" for
        ' RutaArchivo, as Txt's third argument.
        If Not t.Columns.Contains("oferta") Then t.Columns.Add("oferta", GetType(ClsOfertas))
        For Each l As DataRow In SqlTabla(StrCon, "SELECT * FROM InvOfertas WHERE coddoc = 8 AND numinv = @numinv", "@numinv", CLng(numinv)).Rows
            For Each r As DataRow In t.Select("numlin = " & CInt(l("numlin")))
                Dim o As New ClsOfertas(StrCon) With {.Numinv = numinv, .Numlin = Txt(l, "numlin"), .IdLinea = Txt(l, "idLinea")}
                For n As Integer = 1 To 3
                    For Each c As String In CamposOferta
                        CallByName(o, c & n, CallType.Let, Txt(l, c & n, If(c = "RutaArchivo", "", "0")))
                    Next
                Next
                r("oferta") = o
            Next
        Next
        ' AcceptChanges keeps the attached offers from marking the lines as modified.
        t.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Replaces the offers of request numinv (codigodoc 8) by those in column "oferta" of its saved
    ''' lines: Borrar_Ofertas, then Grabar_Ofertas per line with numlin, article and quantity of the
    ''' line and pretot n = cantidad × preuni n.
    ''' </summary>
    Friend Shared Sub GrabarOfertas(numinv As String, t As DataTable)
        codigodoc = "8"
        Dim ofertas As New ClsOfertas(StrCon) With {.Numinv = numinv}
        ' All offers of the request are deleted first, so a line without offer ends with none.
        ofertas.Borrar_Ofertas()
        If Not t.Columns.Contains("oferta") Then Exit Sub
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        For Each r As DataRow In t.Rows
            If r.RowState = DataRowState.Deleted OrElse IsDBNull(r("oferta")) OrElse Txt(r, "codbus") = "" Then Continue For
            Dim o As ClsOfertas = CType(r("oferta"), ClsOfertas)
            ' Quantity and prices use invariant format, e.g. cantidad 3 and Preuni1 1234.5 give
            ' Pretot1 "3703.5".
            Dim cant As Decimal = Num(r("cantidad"))
            ' Grabar_Ofertas writes the numbers into the SQL text, so they go without the comma of es-CL.
            Dim g As New ClsOfertas(StrCon) With {.Numinv = numinv, .Numlin = CStr(r("numlin")), .Codbus = Txt(r, "codbus"), .Nomart = Txt(r, "nomart"),
                .Cantidad = cant.ToString(inv), .IdLinea = If(o.IdLinea, "")}
            For n As Integer = 1 To 3
                Dim p As Decimal = Num(CallByName(o, "Preuni" & n, CallType.Get))
                ' The RUT is written as a whole number.
                CallByName(g, "RutProveedor" & n, CallType.Let, CLng(Num(CallByName(o, "RutProveedor" & n, CallType.Get))).ToString)
                CallByName(g, "Preuni" & n, CallType.Let, p.ToString(inv))
                CallByName(g, "Pretot" & n, CallType.Let, Math.Round(cant * p, 2).ToString(inv))
                CallByName(g, "RutaArchivo" & n, CallType.Let, If(CallByName(o, "RutaArchivo" & n, CallType.Get), ""))
            Next
            g.Grabar_Ofertas()
        Next
    End Sub

    ''' <summary>
    ''' Offers 1..3 of the selected request line: supplier RUT and unit price typed in the grid, the
    ''' file of an offer chosen in AyuOfertas (double-click on Archivo). Kept in the line until the
    ''' request is saved; a line whose three RUTs are empty keeps no offer.
    ''' </summary>
    Private Sub btnOfertas_Click(sender As Object, e As EventArgs) Handles btnOfertas.Click
        dgvDetalle.EndEdit()
        If dgvDetalle.CurrentRow Is Nothing Then Exit Sub
        Dim r As DataRow = CType(dgvDetalle.CurrentRow.DataBoundItem, DataRowView).Row
        If Txt(r, "codbus") = "" Then Exit Sub
        ' The column is added on first use, and FormatoGrilla hides it.
        If Not Detalle().Columns.Contains("oferta") Then Detalle().Columns.Add("oferta", GetType(ClsOfertas)) : FormatoGrilla()
        ' An existing offer object is edited in place; a line without one gets a new object.
        Dim o As ClsOfertas = If(IsDBNull(r("oferta")), New ClsOfertas(StrCon), CType(r("oferta"), ClsOfertas))
        Dim t As New DataTable
        t.Columns.Add("Oferta", GetType(Integer)) : t.Columns.Add("RUT Proveedor", GetType(Integer)) : t.Columns.Add("Proveedor")
        t.Columns.Add("Precio Unit.", GetType(Decimal)) : t.Columns.Add("Archivo")
        For n As Integer = 1 To 3
            Dim rut As Integer = CInt(Num(CallByName(o, "RutProveedor" & n, CallType.Get)))
            t.Rows.Add(n, rut, NombreProveedor(rut), Num(CallByName(o, "Preuni" & n, CallType.Get)), CallByName(o, "RutaArchivo" & n, CallType.Get))
        Next
        Dim g As New DataGridView With {.Dock = DockStyle.Fill, .DataSource = t, .AllowUserToAddRows = False, .RowHeadersVisible = False,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .BackgroundColor = Color.White}
        Dim ok As New Button With {.Text = "Aceptar", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
        Dim f As New Form With {.Text = "Ofertas de " & Txt(r, "nomart"), .Size = New Size(700, 190), .StartPosition = FormStartPosition.CenterParent}
        f.Controls.Add(g) : f.Controls.Add(ok)
        ' Offer number, supplier name and file are read-only; this runs at Shown, after the grid
        ' has created its columns.
        AddHandler f.Shown, Sub() Array.ForEach({0, 2, 4}, Sub(i) g.Columns(i).ReadOnly = True)
        AddHandler g.DataError, Sub(s, ev) ev.Cancel = True
        ' Editing the RUT refreshes the supplier name in the same row.
        AddHandler g.CellEndEdit, Sub(s, ev) If ev.ColumnIndex = 1 Then t.Rows(ev.RowIndex)(2) = NombreProveedor(t.Rows(ev.RowIndex)(1))
        AddHandler g.CellDoubleClick,
            Sub(s, ev)
                If ev.RowIndex < 0 OrElse ev.ColumnIndex <> 4 Then Exit Sub
                ' The offer number sent is the row index + 1.
                Dim ayu As New AyuOfertas With {.oferta = ev.RowIndex + 1, .nomart = Txt(r, "nomart")}
                ayu.TextBoxX1.Text = Txt(t.Rows(ev.RowIndex), "Archivo")
                ayu.ShowDialog(f)
                t.Rows(ev.RowIndex)("Archivo") = ayu.TextBoxX1.Text
            End Sub
        ' Cancelling the window discards the edits, because the offer object is written only after
        ' OK.
        If f.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        g.EndEdit()
        Dim hay As Boolean = False
        For n As Integer = 1 To 3
            Dim l As DataRow = t.Rows(n - 1)
            ' An offer counts when any of its three RUTs is non-zero.
            hay = hay OrElse Num(l(1)) <> 0
            CallByName(o, "RutProveedor" & n, CallType.Let, CStr(Num(l(1))))
            CallByName(o, "Preuni" & n, CallType.Let, CStr(Num(l(3))))
            CallByName(o, "RutaArchivo" & n, CallType.Let, Txt(l, "Archivo"))
        Next
        ' A line with no RUTs gets DBNull, so GrabarOfertas skips it.
        r("oferta") = If(hay, o, CObj(DBNull.Value))
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' Only a document read or saved can be printed, and it is printed by the number on screen.
        If Not existe Then Alerta_Msgbox("Debe grabar el documento antes de imprimirlo", "Alerta") : Exit Sub
        Imprimir_Documentos(False, coddoc, CLng(txtNuminv.Text))
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Close()
    End Sub
End Class
