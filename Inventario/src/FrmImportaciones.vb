''' <summary>
''' Importaciones (Abastecimiento): an import's header (invImportEnc), its detail lines (invImportDet)
''' and its annexes, the documents of its costs (InvImportAnexos), saved through ClsImportaciones one
''' line at a time. The annexes' net amounts are spread over the lines by their amount in pesos
''' (asigGastoAnex), which gives each line's final unit cost. The import is then tied to the purchase
''' order that buys it (estado 1; the order's tipref2 2 and docref2 the import, as LeerOC reads it), to
''' the receipt that takes it in (estado 2) and marked paid. Buscar lists imports (grilla_importacion)
''' and opens the one picked through abrirImport / numeroImport.
''' </summary>
Public Class FrmImportaciones
    Inherits DevComponents.DotNetBar.Office2007Form

    Private Shared ReadOnly Estados() As String = {"INGRESADA", "CON ORDEN DE COMPRA", "RECEPCIONADA"}

    Friend WithEvents txtNimport, txtRut As TextBox
    Friend txtDin, txtParidad, txtTransporte, txtPtoEmbarque, txtPtoDestino, txtGlosa, txtArchivo, txtOC, txtRecepcion, txtComentarioPago As TextBox
    Friend WithEvents dtpFemision, dtpEntrega As DateTimePicker
    Friend WithEvents CmbMoneda, CmbCpago As ComboBox
    Friend lblNomcte, lblEstado As Label
    Friend WithEvents dgvDetalle, dgvAnexos As DataGridView
    Friend WithEvents btnNuevo, btnGrabar, btnBuscar, btnAgregar, btnAnexo, btnQuitar, btnOrden, btnRecepcion, btnPagar, btnSalir As Button
    Private tabs As TabControl
    ''' <summary>
    ''' State of the import on screen. Abrir loads it from the header and Limpiar resets it to 0;
    ''' Calcular only uses it for the status label.
    ''' </summary>
    Private estado As Integer

    Public Sub New()
        SuspendLayout()
        Name = "FrmImportaciones"
        Text = "IMPORTACIONES"
        Size = New Size(1000, 620)
        StartPosition = FormStartPosition.CenterScreen
        Dim barra As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
        btnNuevo = Boton(barra, "Nuevo") : btnGrabar = Boton(barra, "Grabar") : btnBuscar = Boton(barra, "Buscar")
        btnAgregar = Boton(barra, "Agregar Artículo") : btnAnexo = Boton(barra, "Agregar Anexo") : btnQuitar = Boton(barra, "Quitar Línea")
        btnOrden = Boton(barra, "Asociar OC") : btnRecepcion = Boton(barra, "Asociar Recepción")
        btnPagar = Boton(barra, "Pagar") : btnSalir = Boton(barra, "Salir")
        Dim cab As New Panel With {.Dock = DockStyle.Top, .Height = 160}
        txtNimport = New TextBox : Campo(cab, "N° Importación", txtNimport, 0, 0)
        dtpFemision = New DateTimePicker With {.Format = DateTimePickerFormat.Short} : Campo(cab, "Fecha Emisión", dtpFemision, 1, 0)
        txtDin = New TextBox : Campo(cab, "DIN", txtDin, 2, 0)
        txtRut = New TextBox : Campo(cab, "RUT Proveedor", txtRut, 3, 0)
        dtpEntrega = New DateTimePicker With {.Format = DateTimePickerFormat.Short} : Campo(cab, "Fecha Entrega", dtpEntrega, 0, 1)
        CmbMoneda = Combo() : Campo(cab, "Moneda", CmbMoneda, 1, 1)
        txtParidad = New TextBox : Campo(cab, "Paridad", txtParidad, 2, 1)
        lblNomcte = New Label With {.Location = New Point(3 * 225 + 8, 34), .AutoSize = True}
        cab.Controls.Add(lblNomcte)
        CmbCpago = Combo() : Campo(cab, "Cond. Pago", CmbCpago, 0, 2)
        txtTransporte = New TextBox : Campo(cab, "Transporte", txtTransporte, 1, 2)
        txtPtoEmbarque = New TextBox : Campo(cab, "Pto. Embarque", txtPtoEmbarque, 2, 2)
        txtPtoDestino = New TextBox : Campo(cab, "Pto. Destino", txtPtoDestino, 3, 2)
        txtGlosa = New TextBox With {.Width = 330} : Campo(cab, "Glosa", txtGlosa, 0, 3)
        txtArchivo = New TextBox With {.Width = 330} : Campo(cab, "Archivo", txtArchivo, 2, 3)
        txtOC = New TextBox : Campo(cab, "Orden Compra", txtOC, 0, 4)
        txtRecepcion = New TextBox : Campo(cab, "Recepción N°", txtRecepcion, 1, 4)
        txtComentarioPago = New TextBox With {.Width = 330} : Campo(cab, "Coment. Pago", txtComentarioPago, 2, 4)
        tabs = New TabControl With {.Dock = DockStyle.Fill}
        dgvDetalle = Grilla() : dgvAnexos = Grilla()
        tabs.TabPages.Add("Detalle") : tabs.TabPages(0).Controls.Add(dgvDetalle)
        tabs.TabPages.Add("Anexos") : tabs.TabPages(1).Controls.Add(dgvAnexos)
        lblEstado = New Label With {.Dock = DockStyle.Bottom, .Height = 24, .TextAlign = ContentAlignment.MiddleRight, .Font = New Font("Tahoma", 9, FontStyle.Bold)}
        ' The order matters for docking, because WinForms docks the last-added control first. The
        ' result is barra at the very top, cab below it, lblEstado at the bottom, and the Fill
        ' tabs in the space left over.
        Controls.Add(tabs) : Controls.Add(lblEstado) : Controls.Add(cab) : Controls.Add(barra)
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Keys are the column names of the two SELECTs in Lineas and of the list from
    ''' grilla_importacion. A column missing from this map keeps its field name as its title.
    ''' </summary>
    Private Shared ReadOnly Titulos As New Dictionary(Of String, String) From {{"codigo", "Código"}, {"nomart", "Descripción"}, {"unimed", "Unidad"},
        {"cantidad", "Cantidad"}, {"ValorUni", "Valor Unit."}, {"valorUniPesos", "Valor Unit. $"}, {"TotalLinea", "Total"}, {"totalLineaPesos", "Total $"},
        {"asigGastoAnex", "Gastos Anexos"}, {"costoUniFin", "Costo Unit. Final"}, {"tipo", "Tipo Doc."}, {"numero", "Número"}, {"rut", "RUT"},
        {"valorneto", "Valor Neto $"}, {"femision", "Fecha Emisión"}, {"nimport", "N° Importación"}, {"din", "DIN"}, {"nomcte", "Proveedor"},
        {"fechaemision", "Fecha Emisión"}, {"fechaentrega", "Fecha Entrega"}, {"moneda", "Moneda"}, {"paridad", "Paridad"}, {"estado", "Estado"},
        {"numrecepcion", "Recepción N°"}, {"pagado", "Pagado"}, {"glosa", "Glosa"}}

    ''' <summary>A grid whose columns take their titles when bound; only quantities, unit values and annexes are edited.</summary>
    Private Shared Function Grilla() As DataGridView
        Dim g As New DataGridView With {.Dock = DockStyle.Fill, .RowHeadersVisible = False, .BackgroundColor = Color.White,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .AllowUserToAddRows = False}
        ' Titles and read-only flags are set again on every DataBindingComplete, so each new table
        ' bound by Lineas or the search keeps them.
        AddHandler g.DataBindingComplete,
            Sub(s, e)
                For Each c As DataGridViewColumn In g.Columns
                    If Titulos.ContainsKey(c.Name) Then c.HeaderText = Titulos(c.Name)
                    ' Only cantidad and ValorUni stay editable in the detail, plus the five annex
                    ' columns. Every amount Calcular derives becomes read-only, so those amounts
                    ' always come from Calcular and never from typing.
                    If Array.IndexOf({"cantidad", "ValorUni", "tipo", "numero", "rut", "valorneto", "femision"}, c.Name) < 0 Then c.ReadOnly = True
                    If c.ValueType Is GetType(Decimal) Then c.DefaultCellStyle.Format = "#,##0.##"
                Next
            End Sub
        Return g
    End Function

    Private Sub FrmImportaciones_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' A failure here is logged and the form still opens, with empty lists.
            Enlaza(CmbMoneda, SqlTabla(StrCon, "SELECT codmon, nommon FROM ConMonedas ORDER BY codmon"), "codmon", "nommon")
            Dim pagos As DataTable = SqlTabla(StrCon, "SELECT codpag, nompag FROM VenCondicionPago ORDER BY codpag")
            ' A first row with codpag 0 stands for "no payment condition", so an import without
            ' one can be shown and saved with cpago 0.
            Dim ninguna As DataRow = pagos.NewRow
            ninguna("codpag") = 0 : ninguna("nompag") = "(NINGUNA)"
            pagos.Rows.InsertAt(ninguna, 0)
            Enlaza(CmbCpago, pagos, "codpag", "nompag")
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Cargar Listas " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
        End Try
        ' Limpiar binds empty tables through Lineas(0), so Detalle() and Anexos() already have the
        ' right columns before any button is used.
        Limpiar()
        ' When a caller flagged abrirImport with a number, that import opens at once. The flag is
        ' reset so the next Load starts empty.
        If abrirImport AndAlso numeroImport > 0 Then Abrir(numeroImport)
        abrirImport = False
    End Sub

    Private ReadOnly Property Numero As Integer
        Get
            ' 0 means no number: Grabar rejects it and the Enter key ignores it.
            Return CInt(Num(txtNimport.Text))
        End Get
    End Property

    Friend Function Detalle() As DataTable
        ' Edits made in the grid land in this DataTable, which Calcular and Grabar read.
        Return CType(dgvDetalle.DataSource, DataTable)
    End Function

    Friend Function Anexos() As DataTable
        Return CType(dgvAnexos.DataSource, DataTable)
    End Function

    Private Sub Limpiar()
        For Each t As TextBox In {txtNimport, txtRut, txtDin, txtParidad, txtTransporte, txtPtoEmbarque, txtPtoDestino, txtGlosa, txtArchivo, txtOC, txtRecepcion, txtComentarioPago}
            t.Text = ""
        Next
        lblNomcte.Text = ""
        dtpFemision.Value = Today : dtpEntrega.Value = Today
        ' Called directly because setting dtpFemision to Today raises ValueChanged only when the
        ' date actually changes.
        ProponeParidad(Me, EventArgs.Empty)
        estado = 0 : pagadoImport = False
        Lineas(0)
        Calcular()
    End Sub

    ''' <summary>Lines and annexes of import n (none for 0), with the article name and unit.</summary>
    Private Sub Lineas(n As Integer)
        ' The LEFT JOIN keeps lines whose code is no longer in InvArticulos, with an empty name.
        ' Ordering by numlinea gives the same order in which Grabar numbers them from 1.
        dgvDetalle.DataSource = SqlTabla(StrCon, "SELECT d.codigo, a.nomart, d.unimed, d.cantidad, d.ValorUni, d.valorUniPesos, d.TotalLinea, d.totalLineaPesos, d.asigGastoAnex, d.costoUniFin FROM invImportDet d LEFT JOIN InvArticulos a ON a.codbus = d.codigo WHERE d.nimport = @n ORDER BY d.numlinea", "@n", n)
        dgvAnexos.DataSource = SqlTabla(StrCon, "SELECT [tipo], numero, rut, valorneto, femision FROM InvImportAnexos WHERE nimport = @n ORDER BY numlinea", "@n", n)
    End Sub

    ''' <summary>Shows stored import n; False when it does not exist.</summary>
    Friend Function Abrir(n As Integer) As Boolean
        Dim imp As New ClsImportaciones(StrCon) With {.numimport = n}
        ' Returns before Limpiar, so an unknown number leaves the screen as it was.
        If Not imp.LeerEncabezado() Then Alerta_Msgbox("Importación N° " & n & " no existe", "Alerta") : Return False
        Limpiar()
        txtNimport.Text = n.ToString
        dtpFemision.Value = imp.femision : dtpEntrega.Value = imp.fechaentrega
        txtDin.Text = imp.din.ToString : txtRut.Text = imp.rut.ToString : lblNomcte.Text = NombreProveedor()
        ' Setting the currency and issue date fires ProponeParidad, which overwrites txtParidad.
        ' That is why the stored rate is written afterwards, so it wins over the proposed one.
        CmbMoneda.SelectedValue = CInt(imp.moneda) : CmbCpago.SelectedValue = imp.cpago
        txtParidad.Text = imp.paridad.ToString("0.####")
        txtTransporte.Text = imp.transporte : txtPtoEmbarque.Text = imp.ptoembarque : txtPtoDestino.Text = imp.ptodestino
        txtGlosa.Text = imp.glosa : txtArchivo.Text = imp.nombrearchivo
        ' Paid only when pago is exactly 1.
        estado = imp.estado : pagadoImport = imp.pago = 1
        ' A receipt number of 0 means no receipt and is shown empty.
        txtRecepcion.Text = If(imp.numrecepcion = 0, "", imp.numrecepcion.ToString)
        txtComentarioPago.Text = imp.comentariopago
        ' txtOC is filled only when LeerOC finds the order; Limpiar left it empty otherwise.
        If imp.LeerOC() Then txtOC.Text = imp.existeOC.ToString
        Lineas(n)
        ' Calcular recomputes every derived column from cantidad, ValorUni and the rate now on
        ' screen, and refreshes the status label.
        Calcular()
        Return True
    End Function

    Private Function NombreProveedor() As String
        ' An empty or 0 RUT gives no name. An RUT not found in conCtacte gives "NO EXISTE".
        If Num(txtRut.Text) = 0 Then Return ""
        Return CStr(If(SqlValor(StrCon, "SELECT nomcte FROM conCtacte WHERE rutcte = @rut", "@rut", CInt(Num(txtRut.Text))), "NO EXISTE")).Trim
    End Function

    Private Sub txtRut_Leave(sender As Object, e As EventArgs) Handles txtRut.Leave
        lblNomcte.Text = NombreProveedor()
    End Sub

    ''' <summary>
    ''' Proposes the rate (paridad) of the import's currency on its issue date, as Ventas > Monedas
    ''' keeps it (ClsMonedasVentas.LeerParidad); 1 when that day has none.
    ''' </summary>
    Private Sub ProponeParidad(sender As Object, e As EventArgs) Handles CmbMoneda.SelectedIndexChanged, dtpFemision.ValueChanged
        Dim codmon As Integer = CInt(Num(CmbMoneda.SelectedValue))
        Dim fecha As Date = dtpFemision.Value.Date
        Dim mon As New ClsMonedasVentas(StrCon) With {.codmon = codmon.ToString, .fecpar = fecha.ToShortDateString}
        ' AndAlso stops at codmon 0, so LeerParidad is not called without a currency. A missing or
        ' non-positive rate falls back to "1".
        txtParidad.Text = If(codmon > 0 AndAlso mon.LeerParidad(codmon, fecha) AndAlso Num(mon.monpar) > 0, Num(mon.monpar).ToString("0.####"), "1")
    End Sub

    Private Sub txtNimport_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNimport.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Numero > 0 Then Abrir(Numero)
    End Sub

    ''' <summary>
    ''' Line amounts at the rate (paridad) and the annexes' net total spread over the lines by their
    ''' amount in pesos: e.g. annexes of 300 over lines of 1000 and 2000 give them 100 and 200.
    ''' </summary>
    Friend Sub Calcular()
        ' An empty rate, or one Num reads as 0, counts as 1, so amounts in pesos equal the foreign
        ' amounts.
        Dim paridad As Decimal = If(Num(txtParidad.Text) = 0, 1, Num(txtParidad.Text))
        Dim gastos As Decimal = 0, pesos As Decimal = 0
        ' Select() with no filter skips rows marked deleted by btnQuitar, so removed annexes no
        ' longer add to gastos.
        For Each a As DataRow In Anexos().Select()
            gastos += Num(a("valorneto"))
        Next
        Dim lineas() As DataRow = Detalle().Select()
        For Each r As DataRow In lineas
            ' Example: cantidad 10, ValorUni 2.5 and paridad 900 give valorUniPesos 2250,
            ' TotalLinea 25 and totalLineaPesos 22500. The peso total comes from the rounded
            ' TotalLinea, not from cantidad × valorUniPesos.
            r("valorUniPesos") = Math.Round(Num(r("ValorUni")) * paridad, 2)
            r("TotalLinea") = Math.Round(Num(r("cantidad")) * Num(r("ValorUni")), 2)
            r("totalLineaPesos") = Math.Round(Num(r("TotalLinea")) * paridad, 2)
            pesos += CDec(r("totalLineaPesos"))
        Next
        For Each r As DataRow In lineas
            ' Each line's share is gastos × its pesos ÷ all pesos, and nothing is spread when
            ' pesos is 0. Shares are rounded one by one, so they may not add up exactly: 100 over
            ' three equal lines gives 33.33 each, 99.99 in all.
            r("asigGastoAnex") = If(pesos = 0, 0, Math.Round(gastos * CDec(r("totalLineaPesos")) / pesos, 2))
            ' Example: 22500 in pesos plus 500 of annexes over 10 units gives 2300. A quantity of
            ' 0 gives 0 instead of dividing by zero.
            r("costoUniFin") = If(Num(r("cantidad")) = 0, 0, Math.Round((CDec(r("totalLineaPesos")) + CDec(r("asigGastoAnex"))) / Num(r("cantidad")), 2))
        Next
        ' Math.Min shows any state above 2 as RECEPCIONADA.
        lblEstado.Text = "Estado: " & Estados(Math.Min(estado, 2)) & If(pagadoImport, " - PAGADA", "") & "     Total $: " & pesos.ToString("N0") & "     Gastos Anexos $: " & gastos.ToString("N0") & "  "
    End Sub

    Private Sub Grillas_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDetalle.CellEndEdit, dgvAnexos.CellEndEdit
        ' Posted with BeginInvoke so Calcular runs after the grid finishes ending the edit,
        ' instead of rewriting row values inside the grid's own event.
        BeginInvoke(New MethodInvoker(AddressOf Calcular))
    End Sub

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        ' codigobus is what the lookup hands back. Clearing it before and after keeps a cancelled
        ' lookup from adding the previously picked article again.
        codigobus = ""
        Using ayu As New AyuConsultaArticulos With {.lookup = True}
            ayu.ShowDialog(Me)
        End Using
        Dim a As DataTable = SqlTabla(StrCon, "SELECT codbus, nomart, coduni FROM InvArticulos WHERE codbus = @codbus", "@codbus", If(codigobus, ""))
        codigobus = ""
        If a.Rows.Count = 0 Then Exit Sub
        ' Values go by position into the first five columns of the detail SELECT: codigo, nomart,
        ' unimed, cantidad 1 and ValorUni 0. Calcular fills the rest, so that column order must
        ' stay.
        Detalle().Rows.Add(a.Rows(0)("codbus"), a.Rows(0)("nomart"), CInt(Num(a.Rows(0)("coduni"))), 1D, 0D)
        tabs.SelectedIndex = 0
        Calcular()
    End Sub

    Private Sub btnAnexo_Click(sender As Object, e As EventArgs) Handles btnAnexo.Click
        ' By position: tipo 0, numero 0, the header's supplier RUT, valorneto 0 and today's date.
        ' No Calcular is needed while valorneto is 0.
        Anexos().Rows.Add(0, 0, CInt(Num(txtRut.Text)), 0D, Today)
        tabs.SelectedIndex = 1
    End Sub

    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        Dim g As DataGridView = If(tabs.SelectedIndex = 0, dgvDetalle, dgvAnexos)
        If g.CurrentRow Is Nothing Then Exit Sub
        ' A row added on screen is removed outright; a loaded row is only marked deleted. Either
        ' way it drops out of Calcular and Grabar, which read with Select().
        CType(g.CurrentRow.DataBoundItem, DataRowView).Row.Delete()
        Calcular()
    End Sub

    Private Sub Grillas_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvDetalle.DataError, dgvAnexos.DataError
        ' A typed value the column type cannot take is rejected quietly, without the grid's own
        ' error dialog.
        e.Cancel = True
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        Limpiar()
        ' Proposes the number after the highest stored one. Nothing is written until Grabar.
        txtNimport.Text = (CInt(Num(SqlValor(StrCon, "SELECT MAX(nimport) FROM invImportEnc"))) + 1).ToString
    End Sub

    ''' <summary>Header, lines and annexes of the import on screen; "" when saved, else the reason.</summary>
    Friend Function Grabar() As String
        ' Commits any cell still being edited, so its value is in the tables before the checks and
        ' Calcular.
        dgvDetalle.EndEdit() : dgvAnexos.EndEdit()
        If Numero = 0 Then Return "Debe indicar el número de la importación"
        If Num(txtRut.Text) = 0 Then Return "Debe indicar el proveedor"
        ' Rows without a code, and rows marked deleted, are not saved and do not count as lines.
        Dim lineas() As DataRow = Detalle().Select("codigo IS NOT NULL AND codigo <> ''")
        If lineas.Length = 0 Then Return "La importación no tiene líneas"
        ' Recomputed so the saved amounts match the current rate and annexes.
        Calcular()
        Dim imp As New ClsImportaciones(StrCon) With {.numimport = Numero}
        ' The stored header is read first when there is one, so imp starts from its stored values
        ' and only the fields set below are replaced.
        imp.LeerEncabezado()
        imp.femision = dtpFemision.Value.Date : imp.fechaentrega = dtpEntrega.Value.Date
        imp.din = CInt(Num(txtDin.Text)) : imp.rut = CInt(Num(txtRut.Text)) : imp.nombrearchivo = txtArchivo.Text.Trim
        imp.transporte = txtTransporte.Text.Trim : imp.ptoembarque = txtPtoEmbarque.Text.Trim : imp.ptodestino = txtPtoDestino.Text.Trim
        imp.moneda = Num(CmbMoneda.SelectedValue) : imp.paridad = If(Num(txtParidad.Text) = 0, 1, Num(txtParidad.Text))
        imp.cpago = CInt(Num(CmbCpago.SelectedValue)) : imp.glosa = txtGlosa.Text.Trim
        imp.loging = If(login_id, "") : imp.logmod = imp.loging
        imp.GrabarEncabezado()
        Dim guardadas As Integer = CInt(Num(SqlValor(StrCon, "SELECT COUNT(*) FROM invImportDet WHERE nimport = @n", "@n", Numero)))
        For i As Integer = 1 To lineas.Length
            Dim r As DataRow = lineas(i - 1)
            imp.numlineadetalle = i : imp.nuevodetalle = If(i > guardadas, 1, 0)
            ' cantidad goes through CInt, so a quantity of 2.5 is stored as 2.
            imp.codigo = Txt(r, "codigo") : imp.unimed = CInt(Num(r("unimed"))) : imp.cantidad = CInt(Num(r("cantidad")))
            imp.valoruni = Num(r("ValorUni")) : imp.valorunipesos = Num(r("valorUniPesos")) : imp.totallinea = Num(r("TotalLinea"))
            imp.totallineapesos = Num(r("totalLineaPesos")) : imp.asiggastoanexo = Num(r("asigGastoAnex")) : imp.costounifinal = Num(r("costoUniFin"))
            imp.GrabarDetalle()
        Next
        ' Eliminar gets the number of lines just written; EliminarLineaAnexo below gets the same
        ' for annexes.
        imp.Eliminar(lineas.Length)
        Dim filasAnexo() As DataRow = Anexos().Select()
        guardadas = CInt(Num(SqlValor(StrCon, "SELECT COUNT(*) FROM InvImportAnexos WHERE nimport = @n", "@n", Numero)))
        For i As Integer = 1 To filasAnexo.Length
            Dim a As DataRow = filasAnexo(i - 1)
            imp.numlineaanexo = i : imp.nuevoanexo = If(i > guardadas, 1, 0)
            imp.tipo = CInt(Num(a("tipo"))) : imp.numero = CInt(Num(a("numero"))) : imp.rutanexo = CInt(Num(a("rut")))
            ' An annex without a valid date takes the header's issue date.
            imp.valorneto = Num(a("valorneto")) : imp.femisionanexo = If(IsDate(a("femision")), CDate(a("femision")), dtpFemision.Value.Date)
            imp.GrabarAnexos()
        Next
        imp.EliminarLineaAnexo(filasAnexo.Length)
        ' Reloads the import from the database, so the screen shows what was stored and the row
        ' states are fresh.
        Abrir(Numero)
        Return ""
    End Function

    ''' <summary>Ties the saved import to purchase order oc (estado 1); "" when done, else the reason.</summary>
    Friend Function AsociarOC(oc As Long) As String
        Dim imp As New ClsImportaciones(StrCon) With {.numimport = Numero}
        ' A false validaParteEntrada is reported as an unsaved import.
        If Not imp.validaParteEntrada() Then Return "Debe grabar la importación"
        ' Purchase orders are the invEncabezado rows with coddoc 6; tipref2 2 with docref2 marks
        ' the import they belong to.
        Dim orden As DataTable = SqlTabla(StrCon, "SELECT tipref2, docref2 FROM invEncabezado WHERE coddoc = 6 AND numinv = @oc", "@oc", oc)
        If orden.Rows.Count = 0 Then Return "Orden de Compra N° " & oc & " no existe"
        Dim otra As Long = CLng(Num(orden.Rows(0)("docref2")))
        ' Rejects only an order already tied to another import. A docref2 of 0, or this same
        ' import, passes, so the order can be tied again.
        If Num(orden.Rows(0)("tipref2")) = 2 AndAlso otra <> 0 AndAlso otra <> Numero Then Return "La Orden de Compra N° " & oc & " ya es de la importación N° " & otra
        Dim anterior As New ClsImportacion(StrCon) With {.nimport = Numero}
        ' The order's reference is written through ClsImportacion with nimport; the Long order
        ' number is narrowed with CInt.
        anterior.ActualizaDocRefOrdenCompra(CInt(oc))
        ' The state becomes 1 only while imp.numrecepcion is 0, so tying an order cannot move a
        ' received import back.
        If imp.numrecepcion = 0 Then
            imp.estado = 1
            imp.ActualizaEstado()
        End If
        Abrir(Numero)
        Return ""
    End Function

    ''' <summary>
    ''' Ties the import to receipt rec (estado 2): the receipt must exist, belong to no other import
    ''' and refer to the import's purchase order. "" when done, else the reason.
    ''' </summary>
    Friend Function AsociarRecepcion(rec As Integer) As String
        Dim imp As New ClsImportaciones(StrCon) With {.numimport = Numero}
        If Not imp.validaParteEntrada() Then Return "Debe grabar la importación"
        ' LeerOC also sets existeOC, which the receipt must match below.
        If Not imp.LeerOC() Then Return "Debe asociar la Orden de Compra de la importación"
        ' Receipts are the coddoc 1 rows; tipref1 6 with docref1 names the purchase order they
        ' receive.
        Dim recepcion As DataTable = SqlTabla(StrCon, "SELECT tipref1, docref1 FROM invEncabezado WHERE coddoc = 1 AND numinv = @rec", "@rec", rec)
        If recepcion.Rows.Count = 0 Then Return "Recepción N° " & rec & " no existe"
        Dim otra As New ClsImportaciones(StrCon) With {.numrecepcion = rec}
        ' Looks up the import that already holds this receipt. Only a different import is an
        ' error, so the same receipt can be tied again.
        If otra.LeerEncabezadoDeParteEntrada() AndAlso otra.numimport <> Numero Then Return "La Recepción N° " & rec & " ya es de la importación N° " & otra.numimport
        If Num(recepcion.Rows(0)("tipref1")) <> 6 OrElse Num(recepcion.Rows(0)("docref1")) <> imp.existeOC Then Return "La Recepción N° " & rec & " no es de la Orden de Compra N° " & imp.existeOC
        imp.estado = 2 : imp.numrecepcion = rec
        imp.ActualizaEstadoRecepcion()
        Abrir(Numero)
        Return ""
    End Function

    ''' <summary>Marks the saved import paid with the comment typed; "" when done, else the reason.</summary>
    Friend Function Pagar() As String
        Dim imp As New ClsImportaciones(StrCon) With {.numimport = Numero}
        If Not imp.LeerEncabezado() Then Return "Debe grabar la importación"
        ' Paying twice is refused, so the first payment comment is kept.
        If imp.pago = 1 Then Return "La importación N° " & Numero & " ya está pagada"
        imp.pago = 1 : imp.comentariopago = txtComentarioPago.Text.Trim
        imp.pagarImportacion()
        Abrir(Numero)
        Return ""
    End Function

    Private Sub Resultado(mensaje As String, hecho As String)
        ' An empty message means success and shows a balloon; any other text is the reason and
        ' goes in an alert.
        If mensaje = "" Then Mensaje_Balloom(Me, "Notificación", hecho, 5, 1) Else Alerta_Msgbox(mensaje, "Alerta")
    End Sub

    Private Sub btnGrabar_Click(sender As Object, e As EventArgs) Handles btnGrabar.Click
        ' Numero is read after Grabar, which keeps the same number on screen.
        Resultado(Grabar(), "Importación N° " & Numero & " grabada")
    End Sub

    Private Sub btnOrden_Click(sender As Object, e As EventArgs) Handles btnOrden.Click
        If Num(txtOC.Text) > 0 Then Resultado(AsociarOC(CLng(Num(txtOC.Text))), "Orden de Compra asociada") Else Alerta_Msgbox("Debe indicar la Orden de Compra", "Alerta")
    End Sub

    Private Sub btnRecepcion_Click(sender As Object, e As EventArgs) Handles btnRecepcion.Click
        If Num(txtRecepcion.Text) > 0 Then Resultado(AsociarRecepcion(CInt(Num(txtRecepcion.Text))), "Recepción asociada") Else Alerta_Msgbox("Debe indicar la Recepción", "Alerta")
    End Sub

    Private Sub btnPagar_Click(sender As Object, e As EventArgs) Handles btnPagar.Click
        If PreguntaSimple_Msgbox("¿ Marca la importación N° " & Numero & " como pagada ?") = DialogResult.Yes Then Resultado(Pagar(), "Importación pagada")
    End Sub

    ''' <summary>Imports by issue date, supplier, DIN and state (-1 all), through grilla_importacion.</summary>
    Friend Shared Function Lista(desde As Date, hasta As Date, rut As String, din As String, estadoImp As Integer) As DataTable
        ' Dates go as dd-MM-yyyy text; an estado of -1 means every state.
        Dim filtro As New Dictionary(Of String, String) From {{"fecIni", desde.ToString("dd-MM-yyyy")}, {"FecFin", hasta.ToString("dd-MM-yyyy")},
            {"rut", rut.Trim}, {"din", din.Trim}, {"estado", estadoImp.ToString}}
        Return New ClsImportaciones(StrCon).grilla_importacion(filtro).Tables(0)
    End Function

    ''' <summary>The search window: filters, the list, and a double-click that opens the import.</summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Dim f As New Form With {.Text = "Buscar Importaciones", .Size = New Size(820, 420), .StartPosition = FormStartPosition.CenterParent}
        Dim filtros As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
        ' The default range runs from 1 January of this year to today.
        Dim desde As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Width = 100, .Value = New Date(Today.Year, 1, 1)}
        Dim hasta As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Width = 100}
        Dim rut As New TextBox With {.Width = 80}, din As New TextBox With {.Width = 80}
        Dim est As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 150}
        est.Items.Add("(TODOS)") : est.Items.AddRange(Estados) : est.SelectedIndex = 0
        Dim ir As New Button With {.Text = "Buscar", .AutoSize = True}
        Dim g As DataGridView = Grilla()
        g.ReadOnly = True
        For Each c As Control In New Control() {New Label With {.Text = "Desde", .AutoSize = True}, desde, New Label With {.Text = "Hasta", .AutoSize = True}, hasta,
                                                 New Label With {.Text = "RUT", .AutoSize = True}, rut, New Label With {.Text = "DIN", .AutoSize = True}, din, est, ir}
            filtros.Controls.Add(c)
        Next
        AddHandler ir.Click, Sub() g.DataSource = Lista(desde.Value, hasta.Value, rut.Text, din.Text, est.SelectedIndex - 1)
        ' Double-clicking the header (row -1) does nothing. Otherwise the flags record the picked
        ' number and the window closes.
        AddHandler g.CellDoubleClick, Sub(s, ev)
                                          If ev.RowIndex < 0 Then Exit Sub
                                          abrirImport = True : numeroImport = CInt(g.Rows(ev.RowIndex).Cells("nimport").Value)
                                          f.Close()
                                      End Sub
        f.Controls.Add(g) : f.Controls.Add(filtros)
        ' The first search runs as soon as the window shows, with the default filters.
        AddHandler f.Shown, Sub() ir.PerformClick()
        f.ShowDialog(Me)
        ' Opened after the dialog closes, then the flag is reset so a later Load does not reopen
        ' it.
        If abrirImport Then Abrir(numeroImport)
        abrirImport = False
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Close()
    End Sub
End Class
