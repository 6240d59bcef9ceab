''' <summary>
''' Generates a purchase order (coddoc 6) from the pending lines (salcan &gt; 0) of approved
''' ABASTECIMIENTO requests (coddoc 8, tipo 2) dated between DTPInicial and DTPFinal, of business
''' unit cmbUniNeg (0 = all). A double-click on an article lists its requests (ayuSolicitudesOC,
''' which reads these filters from the default instance); its pending purchase orders (ayuOC) and
''' requests with balance (ayuSolicitudesSinSaldo) open from their buttons.
''' </summary>
Public Class FrmGenerarOC
    Inherits DevComponents.DotNetBar.Office2007Form

    Friend DTPInicial, DTPFinal As DateTimePicker
    Friend cmbUniNeg, CmbCodbod As ComboBox
    Friend txtRutcte As TextBox
    Friend WithEvents dgvArticulos As DataGridView
    Friend WithEvents btnBuscar, btnGenerar, btnSalir, btnOrdenes, btnSaldos As Button

    Private Const Filtro As String = " FROM invDetalle d INNER JOIN invEncabezado e ON e.coddoc = d.coddoc AND e.numinv = d.numinv WHERE d.coddoc = 8 AND e.[tipo] = 2 AND d.salcan > 0 AND d.fecdoc BETWEEN @fecini AND @fecfin AND (e.codcen = @codcen OR @codcen = 0) AND (e.aprobacion = 1 OR @aprobaciones = 0)"

    Public Sub New()
        SuspendLayout()
        Name = "FrmGenerarOC"
        Text = "GENERAR ORDEN DE COMPRA DESDE SOLICITUDES"
        Size = New Size(760, 520)
        StartPosition = FormStartPosition.CenterScreen
        Dim cab As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 64}
        ' The range defaults to the first of the current month. DTPFinal keeps the picker's
        ' default of today.
        DTPInicial = New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Width = 100, .Value = New Date(Today.Year, Today.Month, 1)}
        DTPFinal = New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Width = 100}
        cmbUniNeg = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 170}
        CmbCodbod = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 150}
        txtRutcte = New TextBox With {.Width = 90}
        btnBuscar = New Button With {.Text = "Buscar", .AutoSize = True}
        btnGenerar = New Button With {.Text = "Generar OC", .AutoSize = True}
        btnOrdenes = New Button With {.Text = "OC Pendientes", .AutoSize = True}
        btnSaldos = New Button With {.Text = "Solicitudes con Saldo", .AutoSize = True}
        btnSalir = New Button With {.Text = "Salir", .AutoSize = True}
        ' The controls flow left to right in this order and wrap when the header panel runs out of
        ' width.
        For Each c As Control In New Control() {Etiqueta("Desde"), DTPInicial, Etiqueta("Hasta"), DTPFinal, Etiqueta("Unidad Negocio"), cmbUniNeg, btnBuscar, btnOrdenes, btnSaldos,
                                                 Etiqueta("Bodega"), CmbCodbod, Etiqueta("RUT Proveedor"), txtRutcte, btnGenerar, btnSalir}
            cab.Controls.Add(c)
        Next
        dgvArticulos = New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .RowHeadersVisible = False,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .BackgroundColor = Color.White}
        ' The grid is added before the top-docked header, so the header takes its strip first and
        ' the grid fills the space left below it.
        Controls.Add(dgvArticulos) : Controls.Add(cab)
        ResumeLayout(False)
    End Sub

    Private Shared Function Etiqueta(texto As String) As Label
        Return New Label With {.Text = texto, .AutoSize = True, .Margin = New Padding(6, 7, 0, 0)}
    End Function

    Private Sub FrmGenerarOC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim cen As DataTable = SqlTabla(StrCon, "SELECT idunineg, descripcion FROM conUnidadNegocio WHERE activo = 1 ORDER BY descripcion")
            Dim todas As DataRow = cen.NewRow
            ' The id 0 row lines up with the @codcen = 0 test in Filtro, so choosing (TODAS)
            ' removes the business-unit filter.
            todas("idunineg") = 0 : todas("descripcion") = "(TODAS)"
            cen.Rows.InsertAt(todas, 0)
            cmbUniNeg.DataSource = cen : cmbUniNeg.DisplayMember = "descripcion" : cmbUniNeg.ValueMember = "idunineg"
            CmbCodbod.DataSource = SqlTabla(StrCon, "SELECT codbod, nombod FROM InvBodega ORDER BY codbod")
            CmbCodbod.DisplayMember = "nombod" : CmbCodbod.ValueMember = "codbod"
        Catch ex As Exception
            ' A failure loading the lists is logged, and Buscar still runs with whatever the
            ' combos hold.
            Log(dirdellog, "ERROR – Al Cargar Listas " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
        End Try
        Buscar()
    End Sub

    Private Function Pares(ParamArray mas() As Object) As Object()
        Dim par As New ParametrosInv(StrCon)
        Dim l As New List(Of Object) From {"@fecini", DTPInicial.Value.Date, "@fecfin", DTPFinal.Value.Date.AddDays(1).AddSeconds(-1),
            "@codcen", CInt(Num(cmbUniNeg.SelectedValue)), "@aprobaciones", If(par.Leer AndAlso par.aprobaciones = 1, 1, 0)}
        l.AddRange(mas)
        Return l.ToArray
    End Function

    ''' <summary>Articles with pending request balance, one row each with the summed balance.</summary>
    Private Sub Buscar()
        Try
            Dim t As DataTable = SqlTabla(StrCon, "SELECT d.codbus, MAX(d.nomart) AS nomart, SUM(d.salcan) AS saldo" & Filtro & " GROUP BY d.codbus ORDER BY d.codbus", Pares())
            ' The checkbox column is placed first. Each row is set to False because a new column
            ' starts as DBNull, which CBool in btnGenerar cannot convert.
            t.Columns.Add("Sel", GetType(Boolean)).SetOrdinal(0)
            For Each r As DataRow In t.Rows
                r("Sel") = False
            Next
            dgvArticulos.DataSource = t
            For Each c As DataGridViewColumn In dgvArticulos.Columns
                ' Only the checkbox can be edited. Every column other than the three known ones,
                ' including Sel, gets a blank header.
                c.ReadOnly = c.Name <> "Sel"
                c.HeaderText = If(c.Name = "codbus", "Código", If(c.Name = "nomart", "Descripción", If(c.Name = "saldo", "Saldo", "")))
            Next
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Buscar Solicitudes " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Buscar()
    End Sub

    Private Sub dgvArticulos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvArticulos.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        ' codigoart is the shared value that ayuSolicitudesOC reads to know which article to list.
        codigoart = dgvArticulos.Rows(e.RowIndex).Cells("codbus").Value.ToString
        Dim ayu As New ayuSolicitudesOC
        ayu.ShowDialog(Me)
    End Sub

    ''' <summary>Lists of the selected article; a double-click there opens the order or request.</summary>
    Private Sub Consultas_Click(sender As Object, e As EventArgs) Handles btnOrdenes.Click, btnSaldos.Click
        If dgvArticulos.CurrentRow Is Nothing Then Exit Sub
        codigoart = dgvArticulos.CurrentRow.Cells("codbus").Value.ToString
        ' The sender picks which list to open. These lists are shown modeless, so several can stay
        ' open alongside this form.
        Dim ayu As Form = If(sender Is btnOrdenes, CType(New ayuOC, Form), New ayuSolicitudesSinSaldo)
        ayu.Show(Me)
    End Sub

    ''' <summary>
    ''' One order line per pending request line of the checked articles (coddocorden 8, numorden the
    ''' request, numlinorden its line), so saving lowers those balances. The order opens after.
    ''' </summary>
    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        ' Commits a checkbox still in edit, so its last click reaches the DataTable before the
        ' rows are read.
        dgvArticulos.EndEdit()
        If Num(txtRutcte.Text) = 0 Then Alerta_Msgbox("Debe indicar el proveedor", "Alerta") : Exit Sub
        If Num(CmbCodbod.SelectedValue) = 0 Then Alerta_Msgbox("Debe indicar la bodega", "Alerta") : Exit Sub
        Dim det As DataTable = ClsEncabezado.TablaDetalle()
        Dim solicitudes As New HashSet(Of Long)
        Try
            For Each a As DataRow In CType(dgvArticulos.DataSource, DataTable).Rows
                If Not CBool(a("Sel")) Then Continue For
                ' The filter query is run again for each checked article using the filters as they
                ' stand now. If the dates or business unit changed since Buscar, the lines follow
                ' the new values.
                Dim t As DataTable = SqlTabla(StrCon, "SELECT d.numinv, d.numlin, d.codbus, d.nomart, d.coduni, d.salcan, d.preuni, d.codcen, d.item, d.fecent" & Filtro & " AND d.codbus = @codbus ORDER BY d.numinv, d.numlin", Pares("@codbus", a("codbus")))
                For Each l As DataRow In t.Rows
                    Dim r As DataRow = det.NewRow
                    For Each c As String In {"codbus", "nomart", "coduni", "preuni", "codcen", "item"}
                        r(c) = l(c)
                    Next
                    ' Each order line takes the request line's whole pending balance as its
                    ' quantity.
                    r("cantidad") = l("salcan") : r("fecent") = Txt(l, "fecent") : r("coddocorden") = 8
                    r("numorden") = l("numinv") : r("numlinorden") = l("numlin") : r("codbod") = CmbCodbod.SelectedValue
                    det.Rows.Add(r)
                    ' The HashSet keeps each request number once, however many lines that request
                    ' adds.
                    solicitudes.Add(CLng(l("numinv")))
                Next
            Next
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Solicitudes " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            ' Any read failure abandons the whole order, so an order is never saved from a partial
            ' set of lines.
            Exit Sub
        End Try
        If det.Rows.Count = 0 Then Alerta_Msgbox("Debe marcar al menos un artículo", "Alerta") : Exit Sub
        codigodoc = "6"
        ' folio is cleared before FrmNumeroCorrelativo runs, so cancelling it leaves folio empty
        ' and nothing is saved. codigodoc "6" is set for that dialog.
        folio = ""
        Dim f As New FrmNumeroCorrelativo
        f.ShowDialog(Me)
        If String.IsNullOrEmpty(folio) Then Exit Sub
        Dim enc As New ClsEncabezado(StrCon) With {.coddoc = "6", .numinv = folio, .fecdoc = Today.ToShortDateString, .fecven = Today.ToShortDateString,
            .rutcte = CStr(Num(txtRutcte.Text)), .codbod = CStr(Num(CmbCodbod.SelectedValue)), .codcen = CStr(Num(cmbUniNeg.SelectedValue)),
            .glosa = "GENERADA DESDE SOLICITUDES"}
        ' The header references a request only when every line comes from a single request. For
        ' example, lines from requests 15 and 18 leave tipref1 and docref1 unset.
        If solicitudes.Count = 1 Then enc.tipref1 = "8" : enc.docref1 = solicitudes.First.ToString
        ' Only after a successful save is the grid refreshed, which drops articles whose balances
        ' were used up. abrirdoc and numerodoc are set before FrmOrdendeCompra is created.
        If enc.Grabar(det) Then
            Buscar()
            abrirdoc = True
            numerodoc = folio
            Dim oc As New FrmOrdendeCompra
            oc.Show()
        End If
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Close()
    End Sub
End Class
