Imports System.Data.SqlClient

''' <summary>
''' Sales document (venEncabezado / venDetalle): type of the VenDocumentos master, customer, dates,
''' payment condition, price list, references and lines. A new document takes its number from
''' FrmNumeroDocto (FrmNumeroDoctoDespachoSol for dispatch guides, FrmNumeroFactoring for factoring
''' types). After saving, an electronic type (SII code) writes its file for the e-invoicing service
''' in the layout chosen by VenParametros.doctoelectronico. The document shown on opening is
''' the one in Tag (the datos array of the report viewer: group, code, number) or the one given to
''' AbrirDocumento.
''' </summary>
Public Class FrmDocumentos
    Inherits DevComponents.DotNetBar.Office2007Form

    ''' <summary>
    ''' IVA rate in percent; TotalesdedeLookup applies it to neto and LlenaDatosArchivo writes it as
    ''' PorIva. Example: neto 3 900 gives IVA Round(3 900 × 19 / 100) = 741.
    ''' </summary>
    Public Const PorIva As Integer = 19
    ''' <summary>SII codes written as electronic documents; 39 and 41 are receipts.</summary>
    Public Shared ReadOnly CodigosElectronicos As Integer() = {33, 34, 39, 41, 43, 46, 52, 56, 61, 110, 111, 112}

    Private oConexion As New ClsConexion
    ''' <summary>
    ''' True while the shown document is stored (set by AbrirDocumento and Grabar, cleared by
    ''' Limpiar and PideNumero). It keeps a number on type change, stops customer defaults from
    ''' overwriting stored values, allows replacing a stored folio in Grabar, and is required by
    ''' GenerarArchivo.
    ''' </summary>
    Private existe As Boolean
    ''' <summary>
    ''' Rows of VenDocumentos in the same order as the items of Cmb_TipoDocto; Tipo() reads it by
    ''' SelectedIndex, so the two must stay bound together.
    ''' </summary>
    Private tipos As New DataTable
    ''' <summary>
    ''' Totals of the last TotalesdedeLookup run; Grabar saves them and LlenaDatosArchivo writes
    ''' them, so both recompute first to avoid stale values.
    ''' </summary>
    Private neto, exento, iva, adicional, total As Decimal
    ''' <summary>SII type and date of the first reference (the guide chosen with Guías); 0 and Nothing when typed.</summary>
    Private tipref As Integer, fecref As Date?

    ''' <summary>
    ''' Bound to tipos with ValueMember coddoc; a coddoc can repeat across groups, so the selection
    ''' is found by index through Tipo() and SeleccionaTipo, not by value.
    ''' </summary>
    Public WithEvents Cmb_TipoDocto As ComboBox
    Public WithEvents CmbCodlis As ComboBox
    Public WithEvents txtNuminv As TextBox
    ''' <summary>
    ''' txtCodsuc is mirrored into the shared codigosuc by its TextChanged handler; Grabar and the
    ''' file writers read codigosuc, not the box.
    ''' </summary>
    Public WithEvents txtRutcte, txtCodpag, txtCodsuc As TextBox
    Public dtpFecDoc, dtpFecVen As DateTimePicker
    Public txtDocref, txtDocref2, txtCodmot, txtMotivo, txtComent As TextBox
    Public lblNomcte, lblNompag, lblTotal As Label
    Public WithEvents dgvDetalle As DataGridView
    Friend WithEvents btnNuevo, btnGrabar, btnAgregar, btnQuitar, btnListas, btnGuias, btnNotas, btnSalir As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        SuspendLayout()
        Name = "FrmDocumentos"
        Text = "DOCUMENTOS DE VENTA"
        Size = New Size(980, 600)
        StartPosition = FormStartPosition.CenterScreen
        Dim barra As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
        btnNuevo = Boton(barra, "Nuevo") : btnGrabar = Boton(barra, "Grabar") : btnAgregar = Boton(barra, "Agregar Artículos")
        btnQuitar = Boton(barra, "Quitar Línea") : btnListas = Boton(barra, "Lista de Precios") : btnGuias = Boton(barra, "Guías")
        btnNotas = Boton(barra, "Notas de Pedido") : btnSalir = Boton(barra, "Salir")
        Dim cab As New Panel With {.Dock = DockStyle.Top, .Height = 130}
        Cmb_TipoDocto = Combo() : Campo(cab, "Documento", Cmb_TipoDocto, 0, 0, 240)
        txtNuminv = New TextBox : Campo(cab, "Número", txtNuminv, 1, 0, 240)
        dtpFecDoc = New DateTimePicker With {.Format = DateTimePickerFormat.Short} : Campo(cab, "Fecha", dtpFecDoc, 2, 0, 240)
        dtpFecVen = New DateTimePicker With {.Format = DateTimePickerFormat.Short} : Campo(cab, "Vencimiento", dtpFecVen, 3, 0, 240)
        txtRutcte = New TextBox : Campo(cab, "RUT Cliente", txtRutcte, 0, 1, 240)
        txtCodpag = New TextBox : Campo(cab, "Cond. Pago", txtCodpag, 2, 1, 240)
        txtCodpag.Width = 40 : lblNompag = New Label With {.Location = New Point(138, 4), .AutoSize = True} : txtCodpag.Parent.Controls.Add(lblNompag)
        CmbCodlis = Combo() : Campo(cab, "Lista Precios", CmbCodlis, 3, 1, 240)
        txtDocref = New TextBox : Campo(cab, "Referencia N°", txtDocref, 0, 2, 240)
        txtDocref2 = New TextBox : Campo(cab, "Nota Pedido", txtDocref2, 1, 2, 240)
        txtCodmot = New TextBox : Campo(cab, "Cód. Motivo", txtCodmot, 2, 2, 240)
        txtMotivo = New TextBox : Campo(cab, "Motivo", txtMotivo, 3, 2, 240)
        txtComent = New TextBox With {.Width = 330} : Campo(cab, "Comentario", txtComent, 0, 3, 240)
        txtCodsuc = New TextBox : Campo(cab, "Sucursal", txtCodsuc, 2, 3, 240)
        lblNomcte = New Label With {.Location = New Point(225 + 8, 34), .AutoSize = True}
        cab.Controls.Add(lblNomcte)
        dgvDetalle = New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .RowHeadersVisible = False,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .BackgroundColor = Color.White}
        lblTotal = New Label With {.Dock = DockStyle.Bottom, .Height = 24, .TextAlign = ContentAlignment.MiddleRight, .Font = New Font("Tahoma", 9, FontStyle.Bold)}
        Controls.Add(dgvDetalle) : Controls.Add(lblTotal) : Controls.Add(cab) : Controls.Add(barra)
        ResumeLayout(False)
    End Sub

    ''' <summary>Empty detail table with the columns the line editor and the file writers read.</summary>
    Public Shared Function TablaDetalle() As DataTable
        ' String columns get no default, so a new row holds DBNull in them until filled; Grabar
        ' turns those into "" when saving.
        Dim t As New DataTable("venDetalle")
        t.Columns.Add("numlin", GetType(Integer))
        For Each c As String In {"codbus", "nomart", "abruni", "glolin"}
            t.Columns.Add(c, GetType(String))
        Next
        For Each c As String In {"cantidad", "preuni", "pretot", "porcdescuento", "descuento", "porcadicional", "adicional", "canalt"}
            ' Numeric columns default to 0 so a line added by NewRow can be totalled before every
            ' value is typed.
            t.Columns.Add(c, GetType(Decimal)).DefaultValue = 0D
        Next
        For Each c As String In {"tip_impadi", "codana", "codcen", "exento"}
            t.Columns.Add(c, GetType(Integer)).DefaultValue = 0
        Next
        Return t
    End Function

    Private Sub FrmDocumentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cargar()
        ' Tag is expected to be a String array (group, code, number); any other Tag, or an empty
        ' number, opens nothing.
        Dim datos() As String = TryCast(Tag, String())
        If datos IsNot Nothing AndAlso datos.Length >= 3 AndAlso Not String.IsNullOrEmpty(datos(2)) Then
            ' "1@52@n" comes from the inventory reports: the dispatch guide with SII code 52.
            If datos(0) = "1" Then
                ' With "1" first, the second item is an SII code, not a document code. The first
                ' grudoc/coddoc with that SII code and number is taken, lowest group and code
                ' first, when several types share the code.
                Dim t As DataTable = SqlTabla(StrCon, "SELECT TOP 1 grudoc, coddoc FROM venEncabezado WHERE codsii = @codsii AND numinv = @numinv ORDER BY grudoc, coddoc",
                    "@codsii", CInt(Num(datos(1))), "@numinv", CLng(Num(datos(2))))
                ' When no stored document matches, the form stays empty and shows no alert.
                If t.Rows.Count > 0 Then AbrirDocumento(t.Rows(0)("grudoc").ToString, t.Rows(0)("coddoc").ToString, datos(2))
            Else
                ' Here the items are taken as group, code and number as they stand.
                AbrirDocumento(datos(0), datos(1), datos(2))
            End If
        End If
        ' The shared abrirdoc flag is cleared whether or not a document was opened.
        abrirdoc = False
    End Sub

    ''' <summary>Loads the lists (types, price lists) and clears the screen; once.</summary>
    Public Sub Cargar()
        ' The bound type combo marks the lists as loaded, so later calls (AbrirDocumento calls
        ' this too, possibly before Load) return at once without clearing the screen.
        If Cmb_TipoDocto.DataSource IsNot Nothing Then Exit Sub
        oConexion.BDD_("ventas")
        Try
            tipos = SqlTabla(StrCon, "SELECT grudoc, coddoc, nombre, codsii FROM VenDocumentos ORDER BY grudoc, coddoc")
            Enlaza(Cmb_TipoDocto, tipos, "coddoc", "nombre")
            Dim listas As DataTable = SqlTabla(StrCon, "SELECT codlis, nomlis FROM VenListaEncabezado ORDER BY nomlis")
            ' A "(SIN LISTA)" row with codlis 0 goes first, so Limpiar's SelectedIndex 0 means no
            ' list, Grabar stores codlis 0 and DatosArticulo asks list "0" for a price before
            ' falling back to the article price.
            Dim ninguna As DataRow = listas.NewRow
            ninguna("codlis") = 0 : ninguna("nomlis") = "(SIN LISTA)"
            listas.Rows.InsertAt(ninguna, 0)
            Enlaza(CmbCodlis, listas, "codlis", "nomlis")
        Catch ex As Exception
            ' When the types query fails the combo stays unbound, so the next Cargar tries again;
            ' Limpiar still runs.
            Log(dirdellog, "ERROR – Al Cargar Listas " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
        End Try
        Limpiar()
    End Sub

    ''' <summary>
    ''' Compares the ValueMember text of each row with valor and selects the first match; with no
    ''' match the selection is left as it was. Example: valor "0" selects "(SIN LISTA)".
    ''' </summary>
    Private Shared Sub Selecciona(cmb As ComboBox, valor As String)
        Dim t As DataTable = TryCast(cmb.DataSource, DataTable)
        If t Is Nothing Then Exit Sub
        For i As Integer = 0 To t.Rows.Count - 1
            If t.Rows(i)(cmb.ValueMember).ToString = valor Then cmb.SelectedIndex = i : Exit Sub
        Next
    End Sub

    ''' <summary>
    ''' The grid's bound DataTable; Nothing only before Limpiar or AbrirDocumento binds one.
    ''' </summary>
    Public Function Detalle() As DataTable
        Return CType(dgvDetalle.DataSource, DataTable)
    End Function

    ''' <summary>Row of the selected document type, Nothing when none is selected.</summary>
    Private Function Tipo() As DataRow
        ' Guards against an index past tipos, which can happen while the combo is unbound or
        ' rebinding.
        If Cmb_TipoDocto.SelectedIndex < 0 OrElse Cmb_TipoDocto.SelectedIndex >= tipos.Rows.Count Then Return Nothing
        Return tipos.Rows(Cmb_TipoDocto.SelectedIndex)
    End Function

    ''' <summary>Selects the type grudoc/coddoc; False when the master does not hold it.</summary>
    Public Function SeleccionaTipo(grudoc As String, coddoc As String) As Boolean
        ' Only the arguments are trimmed and the comparison is on text, so grudoc "1 " matches 1
        ' but "01" does not.
        For i As Integer = 0 To tipos.Rows.Count - 1
            If tipos.Rows(i)("grudoc").ToString = grudoc.Trim AndAlso tipos.Rows(i)("coddoc").ToString = coddoc.Trim Then
                Cmb_TipoDocto.SelectedIndex = i
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' 0 when no type is selected; GenerarArchivo relies on 0 not being an electronic code.
    ''' </summary>
    Public ReadOnly Property CodSII As Integer
        Get
            Dim r As DataRow = Tipo()
            Return If(r Is Nothing, 0, CInt(Num(r("codsii"))))
        End Get
    End Property

    Private Sub Cmb_TipoDocto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cmb_TipoDocto.SelectedIndexChanged
        Dim r As DataRow = Tipo()
        If r Is Nothing Then Exit Sub
        ' Keeps the shared grupodoc and codigodoc in step with the selected type.
        grupodoc = r("grudoc").ToString
        codigodoc = r("coddoc").ToString
        ' For an unsaved document a number taken for another type is dropped; a stored document
        ' keeps its number.
        If Not existe Then txtNuminv.Text = ""
    End Sub

    Private Sub Limpiar()
        existe = False
        txtNuminv.Text = "" : txtRutcte.Text = "" : lblNomcte.Text = ""
        txtDocref.Text = "" : txtDocref2.Text = "" : txtCodmot.Text = "" : txtMotivo.Text = "" : txtComent.Text = ""
        ' Setting txtCodsuc also rewrites the shared codigosuc through its TextChanged handler.
        txtCodpag.Text = "" : lblNompag.Text = "" : txtCodsuc.Text = codigosuc
        tipref = 0 : fecref = Nothing
        dtpFecDoc.Value = Today : dtpFecVen.Value = Today
        If CmbCodlis.Items.Count > 0 Then CmbCodlis.SelectedIndex = 0
        ' A fresh empty table replaces the old one, and TotalesdedeLookup then resets the totals
        ' and label to zero.
        dgvDetalle.DataSource = TablaDetalle()
        TotalesdedeLookup()
    End Sub

    ''' <summary>Shows stored document grudoc/coddoc/numinv; False (screen unchanged) when it does not exist.</summary>
    Public Function AbrirDocumento(grudoc As String, coddoc As String, numinv As String) As Boolean
        ' Makes sure tipos and the combos are loaded before the type is looked up.
        Cargar()
        Dim t As DataTable
        Try
            t = SqlTabla(StrCon, "SELECT * FROM venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv",
                "@grudoc", CInt(Num(grudoc)), "@coddoc", CInt(Num(coddoc)), "@numinv", CLng(Num(numinv)))
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Documento de Venta " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return False
        End Try
        ' A missing row short-circuits before SeleccionaTipo, so neither the type nor the screen
        ' changes when the document does not exist.
        If t.Rows.Count = 0 OrElse Not SeleccionaTipo(grudoc, coddoc) Then
            Alerta_Msgbox("Documento N° " & numinv & " no existe", "Alerta")
            Return False
        End If
        Dim r As DataRow = t.Rows(0)
        ' existe is set only after SeleccionaTipo: the type change handler clears the number while
        ' existe is still False, and the number is written back right after.
        existe = True
        ' The number is normalised, so "00123" shows as 123.
        txtNuminv.Text = CLng(Num(numinv)).ToString
        txtRutcte.Text = Txt(r, "rutcte", "")
        ' Only the name is shown; the customer's default payment and list are not applied, the
        ' stored ones are set next.
        MuestraCliente()
        If IsDate(Txt(r, "fecdoc")) Then dtpFecDoc.Value = CDate(Txt(r, "fecdoc"))
        If IsDate(Txt(r, "fecven")) Then dtpFecVen.Value = CDate(Txt(r, "fecven"))
        MuestraPago(Txt(r, "codpag", "0")) : Selecciona(CmbCodlis, Txt(r, "codlis", "0"))
        txtCodsuc.Text = Txt(r, "codsuc", "0")
        ' Stored zero references show as blank boxes.
        txtDocref.Text = Cero(Txt(r, "docref1")) : txtDocref2.Text = Cero(Txt(r, "docref2"))
        ' The first reference type and date are restored so a file written again keeps a guide
        ' reference.
        tipref = CInt(Num(Txt(r, "tipref1", "0"))) : fecref = If(IsDate(Txt(r, "fecref1")), CDate(Txt(r, "fecref1")), CType(Nothing, Date?))
        txtCodmot.Text = Cero(Txt(r, "codmot")) : txtMotivo.Text = Txt(r, "motivo") : txtComent.Text = Txt(r, "coment1")
        ' Lines go into a new table that is bound only once filled; binding raises
        ' DataBindingComplete, which formats the grid.
        Dim det As DataTable = TablaDetalle()
        AgregaLineas(det, CInt(Num(grudoc)), CInt(Num(coddoc)), CLng(Num(numinv)))
        dgvDetalle.DataSource = det
        TotalesdedeLookup()
        Return True
    End Function

    ''' <summary>Adds to det the stored lines of document grudoc/coddoc/numinv, each with its article's unit.</summary>
    Private Shared Sub AgregaLineas(det As DataTable, grudoc As Integer, coddoc As Integer, numinv As Long)
        ' LEFT JOINs keep lines whose article or unit is missing; their abruni is DBNull and is
        ' skipped below.
        Dim lineas As DataTable = SqlTabla(StrCon, "SELECT d.*, u.abruni FROM venDetalle d LEFT JOIN InvArticulos a ON a.codbus = d.codbus LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni WHERE d.grudoc = @grudoc AND d.coddoc = @coddoc AND d.numinv = @numinv ORDER BY d.numlin",
            "@grudoc", grudoc, "@coddoc", coddoc, "@numinv", numinv)
        For Each l As DataRow In lineas.Rows
            Dim n As DataRow = det.NewRow
            For Each c As DataColumn In det.Columns
                ' Only columns present in both tables are copied, and DBNull values are skipped so
                ' det keeps its default (0 for numbers).
                If lineas.Columns.Contains(c.ColumnName) AndAlso Not IsDBNull(l(c.ColumnName)) Then n(c.ColumnName) = l(c.ColumnName)
            Next
            ' Lines are appended after any already in det; btnGuias relies on this, and numlin is
            ' renumbered by TotalesdedeLookup.
            det.Rows.Add(n)
        Next
    End Sub

    Private Shared Function Cero(s As String) As String
        ' Shows a stored zero reference or motive as blank.
        Return If(s = "0", "", s)
    End Function

    Private Function MuestraCliente() As Clientes
        lblNomcte.Text = ""
        ' A RUT that reads as zero leaves the name blank and returns Nothing.
        If Num(txtRutcte.Text) = 0 Then Return Nothing
        Dim cli As New Clientes(StrCon)
        ' The RUT is normalised to a whole number before the lookup, so "0012345" reads customer
        ' 12345.
        cli.rutcte = CStr(CLng(Num(txtRutcte.Text)))
        If cli.Leer() Then
            lblNomcte.Text = cli.nomcte.Trim
            Return cli
        End If
        lblNomcte.Text = "NO EXISTE"
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills the customer's payment condition and price list only for an unsaved document and only
    ''' when each is positive.
    ''' </summary>
    Private Sub txtRutcte_Leave(sender As Object, e As EventArgs) Handles txtRutcte.Leave
        Dim cli As Clientes = MuestraCliente()
        If cli Is Nothing OrElse existe Then Exit Sub
        If Num(cli.codpag) > 0 Then MuestraPago(CStr(cli.codpag))
        If Num(cli.codlis) > 0 Then Selecciona(CmbCodlis, CStr(cli.codlis))
    End Sub

    ''' <summary>Payment condition codpag with its name from VenCondicionPago ("" when it has none).</summary>
    Private Sub MuestraPago(codpag As String)
        ' The code is normalised through CInt, so "007" shows as 7 and a zero code shows blank
        ' with no name.
        Dim pago As New FormaPago(StrCon) With {.codpag = CStr(CInt(Num(codpag)))}
        txtCodpag.Text = If(pago.codpag = "0", "", pago.codpag)
        ' The master is read only for a non-zero code; when it has no such code the name stays
        ' blank.
        lblNompag.Text = If(pago.codpag <> "0" AndAlso pago.Leer(), If(pago.nompag, "").Trim, "")
    End Sub

    ''' <summary>
    ''' F2 lists the customers (ayuClientes), payment conditions (AyuFormaPago) or branches
    ''' (ayuSucursales); the chosen code comes back in codigocte, codigopag or codigosuc.
    ''' </summary>
    Private Sub Ayuda_KeyDown(sender As Object, e As KeyEventArgs) Handles txtRutcte.KeyDown, txtCodpag.KeyDown, txtCodsuc.KeyDown
        If e.KeyCode <> Keys.F2 Then Exit Sub
        e.Handled = True
        If sender Is txtRutcte Then
            ' codigocte is cleared first so an empty value after the dialog means nothing was
            ' chosen.
            codigocte = "" : rutProveedorOrden = False
            Using ayu As New ayuClientes
                ayu.ShowDialog(Me)
            End Using
            ' The Leave handler is called directly so the chosen customer's name and defaults
            ' appear without leaving the box.
            If Not String.IsNullOrEmpty(codigocte) Then txtRutcte.Text = codigocte : txtRutcte_Leave(sender, e)
        ElseIf sender Is txtCodpag Then
            codigopag = ""
            Using ayu As New AyuFormaPago
                ayu.ShowDialog(Me)
            End Using
            If Not String.IsNullOrEmpty(codigopag) Then MuestraPago(codigopag)
        Else
            codigosuc = ""
            Using ayu As New ayuSucursales
                ayu.ShowDialog(Me)
            End Using
            ' codigosuc was cleared for the dialog, so on cancel it is restored from the box; a
            ' chosen branch goes into the box, whose handler copies it back.
            If String.IsNullOrEmpty(codigosuc) Then codigosuc = txtCodsuc.Text.Trim Else txtCodsuc.Text = codigosuc
        End If
    End Sub

    Private Sub txtCodpag_Leave(sender As Object, e As EventArgs) Handles txtCodpag.Leave
        MuestraPago(txtCodpag.Text)
    End Sub

    ''' <summary>The branch shown is the one the numbering of new documents uses (codigosuc).</summary>
    Private Sub txtCodsuc_TextChanged(sender As Object, e As EventArgs) Handles txtCodsuc.TextChanged
        ' Every change of the box, typed or set in code, reaches codigosuc at once.
        codigosuc = txtCodsuc.Text.Trim
    End Sub

    Private Sub txtNuminv_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNuminv.KeyDown
        ' Enter with a numeric number opens that number of the selected type; a number not on file
        ' leaves the screen unchanged.
        If e.KeyCode = Keys.Enter AndAlso IsNumeric(txtNuminv.Text) AndAlso Tipo() IsNot Nothing Then
            AbrirDocumento(Tipo()("grudoc").ToString, Tipo()("coddoc").ToString, txtNuminv.Text.Trim)
        End If
    End Sub

    ''' <summary>
    ''' Renumbers the lines and recomputes them: line total = Round(quantity × price, 0) − discount;
    ''' additional tax = Round(line total × rate of its code tip_impadi in VenImpuestos, 0);
    ''' exempt lines (every line of codes 34 and 41) go to exento, the rest to neto; IVA 19 % of neto
    ''' rounded; total = neto + exento + IVA + additional taxes.
    ''' </summary>
    Public Sub TotalesdedeLookup()
        Dim t As DataTable = Detalle()
        If t Is Nothing Then Exit Sub
        ' For SII 34 and 41 each line is forced exempt below, overriding the article's own flag.
        Dim todoExento As Boolean = (CodSII = 34 OrElse CodSII = 41)
        Dim n As Integer = 0
        neto = 0 : exento = 0 : adicional = 0
        For Each r As DataRow In t.Rows
            ' Deleted rows are skipped for the count and totals; btnQuitar accepts changes, so
            ' they seldom remain.
            If r.RowState = DataRowState.Deleted Then Continue For
            n += 1
            r("numlin") = n
            If todoExento Then r("exento") = 1
            ' Quantity × price is rounded to whole units (Math.Round on Decimal rounds halves to
            ' even) before the discount. Example: 3 × 1 333.40 = 4 000.20 → 4 000, minus discount
            ' 100 = 3 900.
            r("pretot") = Math.Round(Num(r("cantidad")) * Num(r("preuni")), 0) - Num(r("descuento"))
            ' Only a flag of exactly 1 sends the line to exento; any other value counts as neto.
            If Num(r("exento")) = 1 Then exento += CDec(r("pretot")) Else neto += CDec(r("pretot"))
            ' The rate of the line's additional-tax code is read again for every line on each
            ' recalculation, and stored in porcadicional.
            Dim imp As New ClsImpuestos(StrCon) With {.codigo = CInt(Num(r("tip_impadi")))}
            imp.Leer()
            r("porcadicional") = imp.valor
            ' Example: line total 3 900 at rate 10 gives 390; exempt lines are taxed the same way.
            r("adicional") = Math.Round(CDec(r("pretot")) * imp.valor / 100D, 0)
            adicional += Num(r("adicional"))
        Next
        ' IVA applies to neto only. Example: neto 3 900 gives 741, and with 390 of additional tax
        ' the total is 3 900 + 0 + 741 + 390 = 5 031.
        iva = Math.Round(neto * PorIva / 100D, 0)
        total = neto + exento + iva + adicional
        lblTotal.Text = "Líneas: " & n & "   Neto: " & neto.ToString("N0") & "   Exento: " & exento.ToString("N0") & "   IVA: " & iva.ToString("N0") & "   Total: " & total.ToString("N0") & "  "
        FormatoGrilla()
    End Sub

    ''' <summary>Writes back the line extras edited in FrmAdicional_LineaDetalle (adicional_detalle).</summary>
    Public Sub actualiza_linea(actualizar As Boolean)
        ' Acts only when actualizar is True and adicional_detalle carries the row index stored by
        ' dgvDetalle_CellDoubleClick.
        If Not actualizar OrElse Not adicional_detalle.ContainsKey("row") Then Exit Sub
        Dim i As Integer = CInt(Num(adicional_detalle("row")))
        ' An index outside the grid, for example after lines were removed, is ignored.
        If i < 0 OrElse i >= dgvDetalle.Rows.Count Then Exit Sub
        Dim r As DataRow = CType(dgvDetalle.Rows(i).DataBoundItem, DataRowView).Row
        ' Only these six values are written back; quantity and price stay as edited in the grid,
        ' and descuento is not derived from porcdescuento here.
        For Each c As String In {"porcdescuento", "descuento", "canalt", "codcen", "codana", "tip_impadi"}
            If adicional_detalle.ContainsKey(c) Then r(c) = Num(adicional_detalle(c))
        Next
        TotalesdedeLookup()
    End Sub

    Private Sub FormatoGrilla()
        ' Columns missing from this list (such as tip_impadi, exento or porcdescuento) are hidden.
        Dim titulos As New Dictionary(Of String, String) From {{"numlin", "N°"}, {"codbus", "Código"}, {"nomart", "Descripción"}, {"abruni", "Unidad"},
            {"cantidad", "Cantidad"}, {"preuni", "Precio Unit."}, {"descuento", "Descuento"}, {"pretot", "Total"}, {"adicional", "Imp. Adicional"}, {"glolin", "Glosa"}}
        For Each c As DataGridViewColumn In dgvDetalle.Columns
            c.Visible = titulos.ContainsKey(c.Name)
            If c.Visible Then c.HeaderText = titulos(c.Name)
            ' Only code, quantity, price and line gloss are editable; read-only cells open the
            ' line extras on double-click instead.
            c.ReadOnly = Not {"codbus", "cantidad", "preuni", "glolin"}.Contains(c.Name)
            If c.Name = "nomart" Then c.FillWeight = 300
        Next
    End Sub

    Private Sub dgvDetalle_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvDetalle.DataBindingComplete
        ' Binding a new table rebuilds the columns, so titles, visibility and read-only flags are
        ' applied again.
        FormatoGrilla()
    End Sub

    Private Sub dgvDetalle_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDetalle.CellEndEdit
        Dim r As DataRow = CType(dgvDetalle.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
        ' A typed code is looked up at once; totals are recomputed through BeginInvoke so the
        ' bound table is rewritten only after the grid has finished ending the edit.
        If dgvDetalle.Columns(e.ColumnIndex).Name = "codbus" Then DatosArticulo(r, r("codbus").ToString.Trim)
        BeginInvoke(New MethodInvoker(AddressOf TotalesdedeLookup))
    End Sub

    Private Sub dgvDetalle_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvDetalle.DataError
        ' Cancelling suppresses the grid's default error dialog for values a typed column rejects.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Fills the line from InvArticulos: name, unit, exempt flag, additional tax and the price of the
    ''' chosen list (TraerPrecio; the article price when the list has none). False when the code is unknown.
    ''' </summary>
    Public Function DatosArticulo(r As DataRow, codbus As String) As Boolean
        ' The typed code matches either the main or the alternate code; only the first match is
        ' used and the main code is stored.
        Dim t As DataTable = SqlTabla(StrCon, "SELECT a.codbus, a.nomart, a.exento, a.precio, a.imp_adi, u.abruni FROM InvArticulos a LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni WHERE a.codbus = @codbus OR a.codalt = @codbus",
            "@codbus", codbus)
        If t.Rows.Count = 0 Then
            Alerta_Msgbox("Artículo " & codbus & " no existe", "Alerta")
            ' An unknown code blanks the name; btnAgregar then adds no row, while a row edited in
            ' the grid keeps the typed code.
            r("nomart") = "" : Return False
        End If
        Dim a As DataRow = t.Rows(0)
        r("codbus") = a("codbus") : r("nomart") = Txt(a, "nomart") : r("abruni") = a("abruni")
        r("exento") = CInt(Num(a("exento"))) : r("tip_impadi") = CInt(Num(a("imp_adi")))
        ' Quantity becomes 1 only when it is zero, and the price is fetched only when it is zero,
        ' so retyping a code keeps a price already typed.
        If Num(r("cantidad")) = 0 Then r("cantidad") = 1
        If Num(r("preuni")) = 0 Then
            ' The list code comes from the combo, "0" when "(SIN LISTA)" is selected.
            Dim lp As New ClsListaPrecio(StrCon) With {.codigo = CStr(CInt(Num(CmbCodlis.SelectedValue))), .CodBus = Txt(a, "codbus")}
            ' A list price is used only when TraerPrecio succeeds and gives a non-zero price;
            ' otherwise the article price is used.
            r("preuni") = If(lp.TraerPrecio() AndAlso Num(lp.PreLis) <> 0, Num(lp.PreLis), Num(a("precio")))
        End If
        Return True
    End Function

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        ' The screen is cleared before the number is asked, so the new number belongs to an empty
        ' document.
        Limpiar()
        PideNumero()
    End Sub

    ''' <summary>
    ''' Asks the number of a new document of the selected type: FrmNumeroFactoring for factoring
    ''' types, FrmNumeroDoctoDespachoSol for dispatch guides (SII 50, 52), else FrmNumeroDocto.
    ''' False when cancelled.
    ''' </summary>
    Private Function PideNumero() As Boolean
        Dim r As DataRow = Tipo()
        If r Is Nothing Then Alerta_Msgbox("Debe seleccionar el tipo de documento", "Alerta") : Return False
        ' The shared type globals are set before any numbering dialog opens.
        grupodoc = r("grudoc").ToString : codigodoc = r("coddoc").ToString
        Dim numero As String = ""
        ' Factoring types are recognised by "FACTORING" anywhere in the type name, in any case.
        If Txt(r, "nombre").ToUpper.Contains("FACTORING") Then
            ' retornoInteger is cleared first, so 0 afterwards means the dialog was cancelled.
            retornoInteger = 0
            Using f As New FrmNumeroFactoring
                f.ShowDialog(Me)
            End Using
            If retornoInteger > 0 Then numero = retornoInteger.ToString
        ElseIf CodSII = 50 OrElse CodSII = 52 Then
            retornoInteger = 0
            ' The dialog receives "1", group and code through Tag, and the type name as its
            ' caption.
            Using f As New FrmNumeroDoctoDespachoSol With {.Tag = New String() {"1", grupodoc, codigodoc}, .Text = Txt(r, "nombre")}
                f.ShowDialog(Me)
            End Using
            If retornoInteger > 0 Then numero = retornoInteger.ToString
            abrirdoc = False
        Else
            ' folio is cleared first, so an empty value afterwards means no number was given.
            folio = ""
            Using f As New FrmNumeroDocto With {.Tag = Txt(r, "nombre")}
                f.ShowDialog(Me)
            End Using
            numero = folio
        End If
        ' On cancel the number box stays blank and the caller stops.
        If String.IsNullOrEmpty(numero) Then Return False
        txtNuminv.Text = numero
        ' A number just taken is for a new document, so Grabar treats a stored row with it as a
        ' folio in use.
        existe = False
        Return True
    End Function

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        codigobus = ""
        ' The article picker receives this form and its grid; the chosen code comes back in the
        ' shared codigobus.
        Dim ayu As New AyuConsultaArticulos With {.frmorigen = Me, .Grillaorigen = dgvDetalle, .lookup = True, .facturables = 1}
        ayu.ShowDialog(Me)
        If Not String.IsNullOrEmpty(codigobus) Then
            Dim r As DataRow = Detalle().NewRow
            ' The row is added only when the article exists, so an unknown code adds nothing.
            If DatosArticulo(r, codigobus) Then Detalle().Rows.Add(r)
        End If
        ' Cleared again so a later picker call does not see this code.
        codigobus = ""
        TotalesdedeLookup()
    End Sub

    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        If dgvDetalle.CurrentRow Is Nothing Then Exit Sub
        ' Delete removes an added row at once; AcceptChanges removes any row left marked Deleted,
        ' which is enough because Grabar rewrites every line of the document.
        CType(dgvDetalle.CurrentRow.DataBoundItem, DataRowView).Row.Delete()
        Detalle().AcceptChanges()
        TotalesdedeLookup()
    End Sub

    ''' <summary>The price list picker writes its choice into CmbCodlis of this form.</summary>
    Private Sub btnListas_Click(sender As Object, e As EventArgs) Handles btnListas.Click
        Using ayu As New ayuListadoPrecioALL
            ayu.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Picks a dispatch guide; its lines are copied, its SII type, number and date become the first
    ''' reference, and its customer becomes the document's when none was chosen.
    ''' </summary>
    Private Sub btnGuias_Click(sender As Object, e As EventArgs) Handles btnGuias.Click
        ' numerodoc is set to "0" first, so zero afterwards means no guide was chosen; the typed
        ' RUT goes to the picker through Tag.
        numerodoc = "0"
        Dim g() As String
        Using ayu As New ayuGuias With {.Tag = txtRutcte.Text.Trim}
            ayu.ShowDialog(Me)
            g = ayu.Elegida
        End Using
        ' Elegida holds the guide's group, code and number; both it and a non-zero numerodoc are
        ' required.
        If Num(numerodoc) = 0 OrElse g Is Nothing Then Exit Sub
        ' The guide's lines are appended to those already on screen; choosing the same guide twice
        ' copies its lines twice.
        AgregaLineas(Detalle(), CInt(g(0)), CInt(g(1)), CLng(g(2)))
        txtDocref.Text = g(2)
        Dim guia As DataTable = SqlTabla(StrCon, "SELECT rutcte, codsii, fecdoc FROM venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv",
            "@grudoc", CInt(g(0)), "@coddoc", CInt(g(1)), "@numinv", CLng(g(2)))
        If guia.Rows.Count > 0 Then
            ' The guide's own SII type and date become the first reference used by
            ' LlenaDatosArchivo.
            tipref = CInt(Num(guia.Rows(0)("codsii")))
            fecref = If(IsDBNull(guia.Rows(0)("fecdoc")), CType(Nothing, Date?), CDate(guia.Rows(0)("fecdoc")))
            ' The guide's customer is taken only when none is typed; the Leave handler then shows
            ' it and applies its defaults to an unsaved document.
            If Num(txtRutcte.Text) = 0 Then txtRutcte.Text = Txt(guia.Rows(0), "rutcte", "") : txtRutcte_Leave(sender, e)
        End If
        TotalesdedeLookup()
    End Sub

    ''' <summary>Order notes that refer to this document (ayuNP_Ref); the chosen one is kept as second reference.</summary>
    Private Sub btnNotas_Click(sender As Object, e As EventArgs) Handles btnNotas.Click
        ' Order notes are looked up only for a selected type with a non-zero number.
        If Tipo() Is Nothing OrElse Num(txtNuminv.Text) = 0 Then Exit Sub
        codigodoc = Tipo()("coddoc").ToString
        numerodoc1 = txtNuminv.Text.Trim
        ' numerodoc is cleared so zero afterwards means no note was chosen; codigodoc and
        ' numerodoc1 are set before the picker opens.
        numerodoc = "0"
        Using ayu As New ayuNP_Ref
            ayu.ShowDialog(Me)
        End Using
        If Num(numerodoc) > 0 Then txtDocref2.Text = numerodoc
    End Sub

    ''' <summary>Line extras (discount, alternate quantity, business unit, analysis, additional tax) in FrmAdicional_LineaDetalle.</summary>
    Private Sub dgvDetalle_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDetalle.CellDoubleClick
        ' Editable cells are edited in place, so only read-only cells open the extras window.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse Not dgvDetalle.Columns(e.ColumnIndex).ReadOnly Then Exit Sub
        Dim r As DataRow = CType(dgvDetalle.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
        adicional_detalle.Clear()
        ' The row index is stored so actualiza_linea can find the line when the extras come back.
        adicional_detalle("row") = e.RowIndex.ToString
        For Each c As String In {"cantidad", "preuni", "porcdescuento", "descuento", "porcadicional", "adicional", "canalt", "codana", "codcen", "tip_impadi"}
            adicional_detalle(c) = Num(r(c)).ToString
        Next
        Dim par As New ParametrosVen(StrCon)
        ' The largest line discount comes from the sales parameters; 100 is used when they cannot
        ' be read or hold no positive value.
        adicional_detalle("max_descuento") = If(par.Leer() AndAlso Num(par.Max_desc_lineal) > 0, Num(par.Max_desc_lineal).ToString, "100")
        Using f As New FrmAdicional_LineaDetalle
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnGrabar_Click(sender As Object, e As EventArgs) Handles btnGrabar.Click
        If Grabar() Then
            Mensaje_Balloom(Me, "Notificación", Cmb_TipoDocto.Text & " N° " & txtNuminv.Text & " grabado", 5, 1)
        End If
    End Sub

    ''' <summary>
    ''' Checks and saves header and lines in one transaction (a stored document is replaced), then
    ''' writes its electronic-document file. False when a check fails or the save fails.
    ''' </summary>
    Public Function Grabar() As Boolean
        ' Commits a cell still being edited and recomputes totals, so the header amounts saved
        ' match the lines.
        dgvDetalle.EndEdit()
        TotalesdedeLookup()
        Dim r As DataRow = Tipo()
        If r Is Nothing Then Alerta_Msgbox("Debe seleccionar el tipo de documento", "Alerta") : Return False
        Dim lineas As Integer = 0
        For Each l As DataRow In Detalle().Rows
            ' A line counts when it has a code or a name; at least one is required.
            If l.RowState <> DataRowState.Deleted AndAlso (l("codbus").ToString.Trim <> "" OrElse l("nomart").ToString.Trim <> "") Then lineas += 1
        Next
        If lineas = 0 Then Alerta_Msgbox("El documento no tiene líneas", "Alerta") : Return False
        If Num(txtRutcte.Text) = 0 Then Alerta_Msgbox("Debe indicar el cliente", "Alerta") : Return False
        ' A document without a number asks for one; cancelling stops the save.
        If txtNuminv.Text.Trim = "" AndAlso Not PideNumero() Then Return False
        Dim grudoc As Integer = CInt(Num(r("grudoc"))), coddoc As Integer = CInt(Num(r("coddoc")))
        Dim numinv As Long = CLng(Num(txtNuminv.Text))
        ' Grabando shows the lines saved so far and closes itself on the last one.
        Dim barra As New Grabando
        Try
            Using cn As New SqlConnection(StrCon)
                cn.Open()
                Using tr As SqlTransaction = cn.BeginTransaction
                    Dim llave() As Object = {"@grudoc", grudoc, "@coddoc", coddoc, "@numinv", numinv}
                    ' The existence check runs inside the transaction; a row found for a document
                    ' not opened from the database means the folio is taken, so nothing is
                    ' written.
                    Dim hay As Boolean = CInt(Ejecuta(cn, tr, "SELECT COUNT(*) FROM venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv", llave, True)) > 0
                    If hay AndAlso Not existe Then
                        tr.Rollback()
                        Alerta_Msgbox("Folio en Uso", "Alerta")
                        Return False
                    End If
                    ' The header parameters start with the key ones, so UPDATE and INSERT share
                    ' the same list.
                    Dim cab As New List(Of Object)(llave)
                    ' A missing first-reference date (fecref Nothing) or login reaches SQL as
                    ' DBNull or "" through Ejecuta.
                    cab.AddRange({"@codsii", CodSII, "@rutcte", CInt(Num(txtRutcte.Text)), "@codsuc", CInt(Num(codigosuc)),
                        "@fecdoc", dtpFecDoc.Value.Date, "@fecven", dtpFecVen.Value.Date, "@neto", neto, "@exento", exento, "@iva", iva, "@total", total,
                        "@codpag", CInt(Num(txtCodpag.Text)), "@codlis", CInt(Num(CmbCodlis.SelectedValue)),
                        "@tipref1", tipref, "@docref1", CLng(Num(txtDocref.Text)), "@fecref1", fecref, "@docref2", CLng(Num(txtDocref2.Text)), "@codmot", CInt(Num(txtCodmot.Text)),
                        "@motivo", txtMotivo.Text.Trim, "@coment1", txtComent.Text.Trim, "@login", If(login_id, "")})
                    ' A stored document is replaced: the header is updated and all its lines
                    ' deleted, then every line on screen is inserted again below.
                    If hay Then
                        Ejecuta(cn, tr, "UPDATE venEncabezado SET codsii = @codsii, rutcte = @rutcte, codsuc = @codsuc, fecdoc = @fecdoc, fecven = @fecven, neto = @neto, exento = @exento, iva = @iva, total = @total, codpag = @codpag, codlis = @codlis, tipref1 = @tipref1, docref1 = @docref1, fecref1 = @fecref1, docref2 = @docref2, codmot = @codmot, motivo = @motivo, coment1 = @coment1, logmod = @login, fecmod = GETDATE() WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv", cab.ToArray)
                        Ejecuta(cn, tr, "DELETE FROM venDetalle WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv", llave)
                    Else
                        ' A new header starts with flgimp 0 and the same login and time as creator
                        ' and last editor.
                        Ejecuta(cn, tr, "INSERT INTO venEncabezado (grudoc, coddoc, numinv, codsii, rutcte, codsuc, flgimp, fecdoc, fecven, neto, exento, iva, total, codpag, codlis, tipref1, docref1, fecref1, docref2, codmot, motivo, coment1, loging, logmod, fecing, fecmod) VALUES (@grudoc, @coddoc, @numinv, @codsii, @rutcte, @codsuc, 0, @fecdoc, @fecven, @neto, @exento, @iva, @total, @codpag, @codlis, @tipref1, @docref1, @fecref1, @docref2, @codmot, @motivo, @coment1, @login, @login, GETDATE(), GETDATE())", cab.ToArray)
                    End If
                    For Each l As DataRow In Detalle().Rows
                        If l.RowState = DataRowState.Deleted Then Continue For
                        ' Progress is given as total row count and the index of the current row.
                        barra.Estado_Grabacion(Detalle().Rows.Count, Detalle().Rows.IndexOf(l))
                        Dim p As New List(Of Object)(llave)
                        For Each c As DataColumn In l.Table.Columns
                            ' Every column except abruni becomes a parameter of the same name;
                            ' DBNull becomes "" for strings and 0 otherwise. A column added to
                            ' TablaDetalle is saved only when this INSERT names it.
                            If c.ColumnName <> "abruni" Then p.AddRange({"@" & c.ColumnName, If(IsDBNull(l(c)), If(c.DataType Is GetType(String), CObj(""), CObj(0)), l(c))})
                        Next
                        Ejecuta(cn, tr, "INSERT INTO venDetalle (grudoc, coddoc, numinv, numlin, codbus, nomart, glolin, cantidad, preuni, pretot, porcdescuento, descuento, porcadicional, adicional, canalt, tip_impadi, codana, codcen, exento) VALUES (@grudoc, @coddoc, @numinv, @numlin, @codbus, @nomart, @glolin, @cantidad, @preuni, @pretot, @porcdescuento, @descuento, @porcadicional, @adicional, @canalt, @tip_impadi, @codana, @codcen, @exento)", p.ToArray)
                    Next
                    ' Any exception before Commit leaves the Using block with the transaction
                    ' uncommitted, so disposing it rolls back header and lines together.
                    tr.Commit()
                End Using
            End Using
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Grabar Documento de Venta " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return False
        Finally
            ' The progress window is disposed whether the save succeeds or fails.
            barra.Dispose()
        End Try
        ' The document now counts as stored; a failed file write is logged by GenerarArchivo and
        ' does not change Grabar's result.
        existe = True
        GenerarArchivo()
        Return True
    End Function

    ''' <summary>
    ''' pares alternates parameter name and value; a Nothing value is sent as DBNull and a trailing
    ''' unpaired item is ignored. escalar chooses ExecuteScalar over ExecuteNonQuery.
    ''' </summary>
    Private Shared Function Ejecuta(cn As SqlConnection, tr As SqlTransaction, sql As String, pares() As Object, Optional escalar As Boolean = False) As Object
        Using cmd As New SqlCommand(sql, cn, tr)
            For i As Integer = 0 To pares.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(pares(i)), If(pares(i + 1), DBNull.Value))
            Next
            If escalar Then Return cmd.ExecuteScalar()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' Writes the electronic-document file of the shown document when its type has an electronic SII
    ''' code and VenParametros.directorio1 names a folder. VenParametros.doctoelectronico chooses the
    ''' layout: 0 (the default) receipts (39, 41) through ClsAcepta.ArchivoDLLBoletas
    ''' (directorio1\&lt;SII&gt;_&lt;n&gt;.txt), the rest through ClsAcepta.Archivo
    ''' (directorio2\&lt;SII&gt;\&lt;SII&gt;_&lt;n&gt;.txt and its copy in directorio1; the header is
    ''' then marked printed); 1 the same with ClsAcepta.ArchivoDLL (directorio1\&lt;SII&gt;_&lt;n&gt;.txt)
    ''' in place of Archivo; 2 ClsAceptaHotel.Archivo (as Archivo); 3 ClsSignatureDocto.Archivo
    ''' (directorio1\0&lt;SII&gt;_NPG_&lt;type&gt;_&lt;n&gt;.SPF), dispatch guides (52) through
    ''' Archivo_Guias. The writers read dic_documento and dgvdetalle_g, filled here. Returns
    ''' impresion_ok, False when no file is due.
    ''' </summary>
    Public Function GenerarArchivo() As Boolean
        ' Reset first so a call that writes nothing returns False.
        impresion_ok = False
        ' Unsaved documents and types whose SII code is not in CodigosElectronicos write nothing;
        ' a type with no selection has code 0 and is excluded here.
        If Not existe OrElse Array.IndexOf(CodigosElectronicos, CodSII) < 0 Then Return False
        Dim par As New ParametrosVen(StrCon)
        ' The parameters must be readable and name a non-blank first folder.
        If Not par.Leer() OrElse String.IsNullOrEmpty(par.directorio1) OrElse par.directorio1.Trim = "" Then Return False
        ' CreateDirectory does nothing when the folder already exists.
        IO.Directory.CreateDirectory(par.directorio1)
        If If(par.directorio2, "").Trim <> "" Then IO.Directory.CreateDirectory(par.directorio2)
        ' The writers read dic_documento and dgvdetalle_g, so both are set before any of them
        ' runs.
        LlenaDatosArchivo()
        dgvdetalle_g = dgvDetalle
        Try
            Select Case CInt(Num(par.doctoelectronico))
                Case 2
                    Call New ClsAceptaHotel().Archivo()
                Case 3
                    If CodSII = 52 Then Call New ClsSignatureDocto().Archivo_Guias() Else Call New ClsSignatureDocto().Archivo()
                Case Else
                    Dim acepta As New ClsAcepta
                    If CodSII = 39 OrElse CodSII = 41 Then
                        acepta.ArchivoDLLBoletas()
                        ' For receipts the result is whether the expected file now exists in
                        ' directorio1.
                        impresion_ok = IO.File.Exists(par.directorio1 & "\" & CodSII & "_" & txtNuminv.Text.Trim & ".txt")
                    ElseIf Num(par.doctoelectronico) = 1 Then
                        acepta.ArchivoDLL()
                    Else
                        acepta.Archivo()
                    End If
            End Select
        Catch ex As Exception
            ' A writer failure is logged as a warning and the method returns whatever impresion_ok
            ' holds.
            Log(dirdellog, "ERROR – Al Generar Archivo " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Exclamation)
        End Try
        Return impresion_ok
    End Function

    ''' <summary>Fills dic_documento with every key the writers read: document, company, customer, totals, references.</summary>
    Private Sub LlenaDatosArchivo()
        ' The dictionary is cleared and the keys this form does not fill are set blank, so the
        ' writers find every key they read.
        dic_documento.Clear()
        For Each k As String In {"Analisis", "Bodega", "Centro", "CmbCodven", "Contacto", "Digtra",
                "Docref3", "Docref4", "Docref5", "Glosa", "Pattra", "Ruttra", "Sucursal", "Vendedor"}
            dic_documento(k) = ""
        Next
        ' The hotel and DLL layouts read each reference type as a number (0 none) and its date as a date.
        For i As Integer = 2 To 5
            dic_documento("cmbTipref" & i) = "0" : dic_documento("dtpFecref" & i) = dtpFecDoc.Value.ToShortDateString
        Next
        ' The branch sent is codigosuc as a whole number.
        dic_documento("CodlocAct") = "False" : dic_documento("Codloc") = CStr(CInt(Num(codigosuc)))
        Dim r As DataRow = Tipo()
        ' Tipo() is not Nothing here because GenerarArchivo returns early when CodSII is 0.
        dic_documento("GruDoc") = r("grudoc").ToString : dic_documento("CodDoc") = r("coddoc").ToString
        ' The number is normalised, so "00123" is written as 123.
        dic_documento("Numinv") = CLng(Num(txtNuminv.Text)).ToString
        dic_documento("F_Dto") = dtpFecDoc.Value.ToShortDateString : dic_documento("F_Vto") = dtpFecVen.Value.ToShortDateString
        Dim reg As New Registro(StrCon)
        ' Company data comes from the Registro record.
        reg.Leer()
        dic_documento("RutEmpresa") = CStr(reg.rutemp) : dic_documento("DigEmpresa") = If(reg.digemp, "")
        dic_documento("RazonEmpresa") = If(reg.empresa, "").Trim : dic_documento("GiroEmpresa") = If(reg.giremp, "").Trim
        dic_documento("CodActiEmpresa") = CStr(reg.codact) : dic_documento("DirSucursal") = If(reg.dirsuc, "").Trim
        dic_documento("ComSucursal") = If(reg.comuna, "").Trim : dic_documento("CiuSucursal") = If(reg.ciudad, "").Trim
        Dim cli As New Clientes(StrCon)
        cli.rutcte = CStr(CLng(Num(txtRutcte.Text)))
        cli.Leer()
        ' The customer's comuna code is looked up again to get its name in nomcom, used for the
        ' filial and dispatch addresses.
        cli.idcomuna = cli.comcte
        cli.leer_comuna()
        dic_documento("Rutcte") = cli.rutcte : dic_documento("Digver") = If(cli.digcte, "").Trim
        dic_documento("CodCte") = If(cli.codcte, "").Trim : dic_documento("Nomcte") = If(cli.nomcte, "").Trim
        dic_documento("GiroCte") = If(cli.gircte, "").Trim : dic_documento("Codcon") = ""
        dic_documento("DirFilial") = If(cli.dircte, "").Trim : dic_documento("ComFilial") = If(cli.nomcom, "").Trim
        dic_documento("CiuFilial") = If(cli.ciudad, "").Trim : dic_documento("Foncte") = If(cli.foncte1, "").Trim
        dic_documento("EmailCliente") = If(cli.emacte, "").Trim
        ' The dispatch address is the customer's.
        dic_documento("Dirdes") = If(cli.dircte, "").Trim : dic_documento("Ciudad") = If(cli.ciudad, "").Trim : dic_documento("Comuna") = If(cli.nomcom, "").Trim
        dic_documento("CodPag") = CStr(CInt(Num(txtCodpag.Text)))
        dic_documento("CodpagText") = lblNompag.Text
        dic_documento("PlapagText") = CStr(CInt(Num(cli.plapag)))
        ' Amounts are written as whole numbers without separators.
        dic_documento("Neto") = neto.ToString("0") : dic_documento("Exento") = exento.ToString("0")
        dic_documento("PorIva") = CStr(PorIva) : dic_documento("Iva") = iva.ToString("0") : dic_documento("Total") = total.ToString("0")
        dic_documento("Descuento") = "0" : dic_documento("Monpar") = "0"
        ' Up to three additional taxes (code, rate, amount), each summed over the lines of its code.
        Dim impuestos As New List(Of Decimal())
        ' Lines are grouped by additional-tax code, taking the rate of the first line with that
        ' code. Example: two lines of code 27 with 390 and 100 give one entry (27, rate, 490).
        For Each l As DataRow In Detalle().Rows
            If l.RowState = DataRowState.Deleted OrElse Num(l("tip_impadi")) = 0 Then Continue For
            Dim imp As Decimal() = impuestos.Find(Function(x) x(0) = Num(l("tip_impadi")))
            If imp Is Nothing Then imp = {Num(l("tip_impadi")), Num(l("porcadicional")), 0D} : impuestos.Add(imp)
            imp(2) += Num(l("adicional"))
        Next
        For i As Integer = 1 To 3
            ' Only the first three codes, in order of first appearance, are written; unused slots
            ' stay blank.
            Dim imp As Decimal() = If(i <= impuestos.Count, impuestos(i - 1), Nothing)
            dic_documento("CodImpAdi" & i) = If(imp Is Nothing, "", imp(0).ToString("0"))
            ' The rate keeps up to two decimals and always uses a dot, whatever the culture: 10.5
            ' becomes "10.5".
            dic_documento("TasImpAdi" & i) = If(imp Is Nothing, "", imp(1).ToString("0.##").Replace(",", "."))
            dic_documento("MonImpAdi" & i) = If(imp Is Nothing, "", imp(2).ToString("0"))
        Next
        dic_documento("Docref1") = txtDocref.Text.Trim : dic_documento("Docref2") = txtDocref2.Text.Trim
        ' A typed reference is taken as an invoice (33), of that invoice's date when it is on file, else of the
        ' document's date; a guide's carries its own type and date.
        dic_documento("cmbTipref1") = If(txtDocref.Text.Trim = "", "0", If(tipref > 0, CStr(tipref), "33"))
        ' The invoice date is queried only when there is no guide date; MAX(fecdoc) picks the
        ' latest invoice 33 with that number.
        Dim fechaFactura As Object = If(fecref.HasValue, Nothing, SqlValor(StrCon, "SELECT MAX(fecdoc) FROM venEncabezado WHERE codsii = 33 AND numinv = @n", "@n", CLng(Num(txtDocref.Text))))
        ' Date order: the guide's date, then the invoice found, then the document's own date.
        dic_documento("dtpFecref1") = If(fecref, If(IsDate(fechaFactura), CDate(fechaFactura), dtpFecDoc.Value)).ToShortDateString
        dic_documento("CodMotivo") = CStr(CInt(Num(txtCodmot.Text))) : dic_documento("Motivo") = txtMotivo.Text.Trim
        dic_documento("Coment1") = txtComent.Text.Trim
        For i As Integer = 2 To 10
            dic_documento("Coment" & i) = ""
        Next
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Close()
    End Sub
End Class
