''' <summary>
''' Period cost and stock recalculation (menu Costos) over CalculoCostos for a chosen month and
''' year: runs sp_InvCalculo_Costo, then walks the movements of the year up to that month article
''' by article (weighted average cost: receipts coddoc 1 at their price, internal receipts coddoc 4
''' at their cost or the running average, exits at the running average), writes that cost on each
''' line (invDetalle.costo), records each movement in
''' dtproceso_final and the last cost of each article, warehouse and month in
''' diccionarioultimocosto, writes the resulting cost of each article (ActualizaCostos) and rebuilds
''' the stock of every article (Limpia_Stock_Articulo, Procesar_Total_Documento, Procesar_Stock).
''' Permission node 078.
''' </summary>
Public Class FrmCalculoCostos
    Inherits DevComponents.DotNetBar.Office2007Form

    ''' <summary>Movements processed; the columns follow CalculoCostos.Actualiza_Movimiento.</summary>
    Public dtproceso_final As DataTable
    ''' <summary>Row layout of the last cost per key "ano-mes-'articulo'-bodega".</summary>
    Public dtUltimoCosto As DataTable
    ''' <summary>
    ''' Procesar clears it at the start of every run, so entries never carry over from an earlier
    ''' month.
    ''' </summary>
    Public diccionarioultimocosto As New Dictionary(Of String, DataRow)

    Friend txtMes, txtAgno As NumericUpDown
    Friend WithEvents BtnProcesar, BtnSalir As Button
    Friend lblEstado As Label
    Friend Progreso As ProgressBar
    Friend dgvProceso As DataGridView

    Public Sub New()
        InitializeComponent()
        ' The tables are built here so Procesar can clear them on its first run.
        CrearTablas()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmCalculoCostos"
        Me.Text = "Cálculo de Costos"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Font = New Font("Tahoma", 8.25!)
        Me.ClientSize = New Size(720, 420)
        txtMes = New NumericUpDown With {.Name = "txtMes", .Minimum = 1, .Maximum = 12, .Value = Date.Today.Month, .Width = 50, .Location = New Point(90, 12)}
        txtAgno = New NumericUpDown With {.Name = "txtAgno", .Minimum = 1990, .Maximum = 2100, .Value = Date.Today.Year, .Width = 70, .Location = New Point(200, 12)}
        BtnProcesar = New Button With {.Name = "BtnProcesar", .Text = "Procesar", .Size = New Size(90, 25), .Location = New Point(290, 10)}
        BtnSalir = New Button With {.Name = "BtnSalir", .Text = "Salir", .Size = New Size(90, 25), .Location = New Point(390, 10)}
        Progreso = New ProgressBar With {.Name = "Progreso", .Location = New Point(12, 44), .Size = New Size(696, 16)}
        lblEstado = New Label With {.Name = "lblEstado", .Location = New Point(12, 64), .Size = New Size(696, 18)}
        dgvProceso = New DataGridView With {.Name = "dgvProceso", .Location = New Point(12, 86), .Size = New Size(696, 322),
            .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False,
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
        Controls.AddRange(New Control() {New Label With {.Text = "Mes", .AutoSize = True, .Location = New Point(12, 15)}, txtMes,
                                         New Label With {.Text = "Año", .AutoSize = True, .Location = New Point(160, 15)}, txtAgno,
                                         BtnProcesar, BtnSalir, Progreso, lblEstado, dgvProceso})
        Me.AcceptButton = BtnProcesar
        Me.CancelButton = BtnSalir
    End Sub

    Private Sub CrearTablas()
        dtproceso_final = New DataTable("proceso")
        For Each c In New String() {"periodo", "mes", "articulo", "sistema", "grupo", "documento", "numero", "linea", "saldo",
                                    "stockGeneral", "costo", "precio", "fechacosto", "costoBodega", "stockBodega",
                                    "stockBodegaOrigen", "stockBodegaDestino", "stockGeneralOrigen", "stockGeneralDestino", "tipo", "codsii"}
            ' Columns are typed Object, so any value type can be stored in them.
            dtproceso_final.Columns.Add(c, GetType(Object))
        Next
        dtUltimoCosto = New DataTable("ultimocosto")
        For Each c In New String() {"periodo", "mes", "articulo", "bodega", "saldo", "saldocodbod", "stock", "costo", "precio",
                                    "costoBodega", "stockBodega", "ordenid"}
            dtUltimoCosto.Columns.Add(c, GetType(Object))
        Next
    End Sub

    Private Sub BtnSalir_Click(sender As Object, e As EventArgs) Handles BtnSalir.Click
        Me.Close()
    End Sub

    Private Sub BtnProcesar_Click(sender As Object, e As EventArgs) Handles BtnProcesar.Click
        ' The month is padded to two digits, e.g. month 3 of 2024 shows "03/2024".
        If PreguntaSimple_Msgbox("¿ Recalcula costos y stock de " & CInt(txtMes.Value).ToString("00") & "/" & txtAgno.Value & " ?") <> DialogResult.Yes Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' Avance calls DoEvents during the run, so disabling the button keeps a second click from
        ' starting another run.
        BtnProcesar.Enabled = False
        Try
            Dim n As Integer = Procesar(CInt(txtMes.Value), CInt(txtAgno.Value))
            dgvProceso.DataSource = dtproceso_final
            Info_Msgbox("Proceso terminado: " & n & " movimientos procesados")
        Catch ex As Exception
            Error_Msgbox(ex.Message)
        Finally
            BtnProcesar.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub Avance(texto As String, valor As Integer, maximo As Integer)
        lblEstado.Text = texto
        ' Maximum is at least 1 and the value is clamped to 0..Maximum, so Avance(texto, 0, 0)
        ' still works. DoEvents repaints the label and bar inside the long loops.
        Progreso.Maximum = Math.Max(1, maximo)
        Progreso.Value = Math.Min(Progreso.Maximum, Math.Max(0, valor))
        Application.DoEvents()
    End Sub

    ''' <summary>Runs the recalculation of the month; returns the number of movements processed.</summary>
    Public Function Procesar(mes As Integer, agno As Integer) As Integer
        dtproceso_final.Rows.Clear()
        diccionarioultimocosto.Clear()
        Dim calculo As New CalculoCostos(StrCon)
        calculo._FrmCalculoCostos = Me
        calculo.mes = mes.ToString
        calculo.ano = agno.ToString
        calculo.codsii = "0"

        Avance("Calculando costos...", 0, 1)
        calculo.Procesar_Costo()
        ' The loop below resets its running totals whenever codbus changes, so the rows must come
        ' grouped by article. An article split across groups would restart from its initial stock.
        Dim movimientos As DataTable = FrmMaestroBase.Tabla("EXEC sp_InvCalculo_Costo @mes, @ano", "@mes", mes, "@ano", agno)
        Dim inicial As DataTable = FrmMaestroBase.Tabla("SELECT codbus, SUM(stock) AS stock, MAX(costo) AS costo FROM invCalculoStockInicial" &
                                                        " WHERE periodo = @periodo GROUP BY codbus", "@periodo", agno)
        ' Last day of the month, e.g. month 2 of 2024 gives 1 March minus one day, 29 February
        ' 2024.
        Dim fechaCosto As Date = New Date(agno, mes, 1).AddMonths(1).AddDays(-1)

        Dim actual As String = Nothing
        Dim stock As Decimal = 0, costo As Decimal = 0
        Dim stockBod As New Dictionary(Of Integer, Decimal)
        Dim i As Integer = 0
        For Each m As DataRow In movimientos.Rows
            i += 1
            Dim articulo As String = m("codbus").ToString.Trim
            If articulo <> actual Then
                actual = articulo
                stock = 0 : costo = 0
                stockBod.Clear()
                ' Quotes are doubled for the DataTable.Select filter, e.g. A'B becomes 'A''B'.
                ' Without an initial row the article starts at stock 0 and cost 0.
                Dim ini() As DataRow = inicial.Select("codbus = '" & articulo.Replace("'", "''") & "'")
                If ini.Length > 0 Then stock = Dec(ini(0)("stock")) : costo = Dec(ini(0)("costo"))
                ' Progress is shown only on a new article whose running count i is 1, 21, 41 and
                ' so on.
                If i Mod 20 = 1 Then Avance("Artículo " & articulo, i, movimientos.Rows.Count)
            End If
            Dim coddoc As Integer = CInt(m("coddoc"))
            Dim bodega As Integer = CInt(Dec(m("codbod")))
            Dim cantidad As Decimal = Dec(m("cantidad"))
            Dim precio As Decimal = Dec(m("preuni"))
            Dim signo As Integer = CInt(Dec(m("signo")))
            If Not stockBod.ContainsKey(bodega) Then stockBod(bodega) = 0
            Dim origen As Decimal = stockBod(bodega)
            ' The line is costed at what it moves: a receipt at its unit cost, an exit or a transfer at
            ' the average before it.
            Dim costoLinea As Decimal = costo
            If signo > 0 Then
                ' Receipts with coddoc 1 use their unit price. Other receipts use the line's cost
                ' when it is non-zero, otherwise the running average.
                Dim unitario As Decimal = If(coddoc = 1, precio, If(Dec(m("costo")) <> 0, Dec(m("costo")), costo))
                costoLinea = unitario
                ' Weighted average, with negative stock counted as 0. Stock 10 at 100 plus 5 at
                ' 130 gives (1000 + 650) / 15 = 110. Stock −3 plus 5 at 130 gives 650 / 5 = 130.
                ' When stock plus quantity is 0 or less the average is kept.
                If stock + cantidad > 0 Then costo = Math.Round((Math.Max(stock, 0) * costo + cantidad * unitario) / (Math.Max(stock, 0) + cantidad), 4)
                stock += cantidad
                stockBod(bodega) += cantidad
            ElseIf signo < 0 Then
                stock -= cantidad
                stockBod(bodega) -= cantidad
            Else
                stockBod(bodega) -= cantidad
            End If
            FrmMaestroBase.Ejecutar("UPDATE invDetalle SET costo = @costo WHERE coddoc = @coddoc AND numinv = @numinv AND numlin = @numlin",
                                    "@costo", costoLinea, "@coddoc", coddoc, "@numinv", m("numinv"), "@numlin", m("numlin"))
            Dim fecdoc As Date = If(IsDBNull(m("fecdoc")), fechaCosto, CDate(m("fecdoc")))
            ' Values are rounded to whole units, e.g. 15 × 110 = 1650.
            Dim saldo As Decimal = Math.Round(stock * costo, 0)
            Dim saldoBod As Decimal = Math.Round(stockBod(bodega) * costo, 0)
            calculo.codbod = bodega.ToString
            ' origen is the warehouse stock before this movement; the value passed after it is the
            ' stock after the movement.
            calculo.Actualiza_Movimiento("I", coddoc, CInt(m("numinv")), CInt(m("numlin")), stock, saldo, costo,
                                         stockBod(bodega), saldoBod, costo, i, precio, articulo, "", fecdoc,
                                         origen, stockBod(bodega), stock, stock)
            ' mes is switched to the movement's own month only for NuevoCostoUltimo, then restored
            ' to the month being processed.
            calculo.mes = fecdoc.Month.ToString
            calculo.NuevoCostoUltimo(stock, saldo, costo, stockBod(bodega), saldoBod, costo, precio, articulo, i)
            calculo.mes = mes.ToString
        Next

        Dim j As Integer = 0
        For Each par In calculo.costoarticulos
            j += 1
            Avance("Actualizando costo " & par.Key, j, calculo.costoarticulos.Count)
            calculo.codbus = par.Key
            ' Invariant culture keeps the decimal point a dot, e.g. 110.5 is written "110.5"
            ' whatever the machine's regional settings.
            calculo.costo = par.Value.ToString(Globalization.CultureInfo.InvariantCulture)
            calculo.ActualizaCostos(fechaCosto)
        Next

        Dim articulos As DataTable = FrmMaestroBase.Tabla("SELECT codbus FROM InvArticulos ORDER BY codbus")
        ' The stock tables are cleared first, and then the stock of every article in InvArticulos
        ' is rebuilt, including articles with no movements this month.
        calculo.LimpiarPasoStockGeneral()
        calculo.Limpia_Stock_Articulo()
        j = 0
        For Each a As DataRow In articulos.Rows
            j += 1
            Dim codbus As String = a("codbus").ToString
            If j Mod 20 = 1 Then Avance("Stock " & codbus, j, articulos.Rows.Count)
            calculo.Procesar_Total_Documento(agno, codbus)
            calculo.Procesar_Stock(agno, codbus)
        Next
        Avance("Proceso terminado", 1, 1)
        ' The count is the number of movement rows read, one per line costed.
        Return movimientos.Rows.Count
    End Function

    Private Shared Function Dec(v As Object) As Decimal
        ' Null, DBNull and non-numeric values, including an empty string, all count as 0.
        If v Is Nothing OrElse IsDBNull(v) OrElse Not IsNumeric(v) Then Return 0
        Return CDec(v)
    End Function

End Class
