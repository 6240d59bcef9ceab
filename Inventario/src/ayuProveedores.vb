' A lookup form that lists suppliers from the conCtacte table, filters them by RUT and name as the
' user types, and writes the chosen row's rutcte value to codigocte before closing. On load it
' runs FILTRAR once with empty filters and then starts a timer. Each tick compares the filter row
' against the last-applied values in filtros, and it queries again only when they differ. Enter,
' double-click and Escape lead to selection or closing. Down moves focus from the filter row to
' the results grid, and printable keys typed in the results grid are sent back to the name filter.
Imports System.Data.SqlClient

Public Class ayuProveedores

    Const keyRut As String = "Rut"
    Const keyNombre As String = "Nombre"

    ''' <summary>
    ''' Holds the last-applied filter text per key, already trimmed and upper-cased; FILTRAR reads
    ''' it, and the timer compares it against the filter row to decide whether to query again.
    ''' </summary>
    Dim filtros As New Dictionary(Of String, String) From {
        {keyRut, ""},
        {keyNombre, ""}
        }

    Private Sub ayuProveedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If the connection check fails, the form closes before any query runs.
        If Not validar_coneccion(Me.Text, Me.Name & " " & sender.ToString()) Then Me.Close() : Exit Sub

        Dim _Conx As New ClsConexion
        _Conx.BDD_("Contabilidad")

        dgvConsultasTipo.ReadOnly = True
        ' The filter grid has a single row holding RUT, name and a read-only type fixed to
        ' PROVEEDOR, and every handler addresses it as row 0.
        dgvConsultas.Rows.Add("", "", "PROVEEDOR")

        ' Seeds filtros from the empty row just added, so the first timer tick sees no change and
        ' does not repeat the initial query.
        ActualizarDicFiltros()

        ' Keeps the filter columns aligned with the result columns whenever the user resizes a
        ' result column.
        AddHandler dgvDetalles.ColumnWidthChanged, AddressOf dgvDetalles_ColumnWidthChanged

        FILTRAR()

        If (dgvDetalles.Rows.Count > 0) Then
            dgvDetalles.CurrentCell = dgvDetalles(dgvDetalles.Columns("nomcte").Index, 0)
        End If

        dgvConsultas.Select()
        dgvConsultas.CurrentCell = dgvConsultas(dgvConsultasNombre.Index, 0)

        ' Polling for filter changes begins only after the initial query and focus setup are done.
        Timer1.Start()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        SeleccionarFilaActual()
    End Sub

    Private Sub btnLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click
        dgvConsultas(dgvConsultasRut.Index, 0).Value = String.Empty
        dgvConsultas(dgvConsultasNombre.Index, 0).Value = String.Empty

        dgvConsultas.CurrentCell = dgvConsultas(dgvConsultasNombre.Index, 0)
    End Sub

    Private Sub ayuProveedores_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Stop()
    End Sub

    Private Sub ayuProveedores_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MyBase.Dispose()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Enter and Escape act only outside edit mode, so while a filter cell is being edited the
        ' base handler processes the key instead. Down is not consumed: after moving focus it
        ' still falls through to the base handler.
        If keyData = Keys.Enter AndAlso Not dgvConsultas.IsCurrentCellInEditMode Then
            SeleccionarFilaActual()
            Return True
        ElseIf keyData = Keys.Escape AndAlso Not dgvConsultas.IsCurrentCellInEditMode Then
            Me.Close()
            Return True
        ElseIf (keyData = Keys.Down) Then
            If dgvDetalles.Rows.Count > 0 AndAlso dgvConsultas.ContainsFocus Then
                dgvConsultas.EndEdit()
                Application.DoEvents()
                dgvDetalles.Select()
                dgvDetalles.Focus()
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub dgvDetalles_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvDetalles.CellMouseDoubleClick
        ' A header double-click arrives with RowIndex -1 and must not select anything.
        If e.RowIndex < 0 Then Exit Sub

        SeleccionarFila(dgvDetalles.Rows(e.RowIndex))
    End Sub

    Private Sub dgvDetalles_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvDetalles.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SeleccionarFilaActual()
        ElseIf Not Char.IsControl(e.KeyChar) Then
            dgvConsultas.CurrentCell = dgvConsultas(dgvConsultasNombre.Index, 0)
            dgvConsultas.Select()
            SendKeys.Send(e.KeyChar.ToString)
        End If
    End Sub

    Private Sub dgvDetalles_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        AjustarColumnas()
    End Sub

    Private Sub dgvConsultas_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvConsultas.CellFormatting
        ' Upper-casing here affects only the display; the stored value keeps its case, and RevStr
        ' upper-cases it before it is used as a filter.
        e.Value = e.Value?.ToString.ToUpper
    End Sub

    Private Sub FormatGrid()
        Try
            With dgvDetalles
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToOrderColumns = True
                .AllowUserToResizeRows = False
                .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
                .MultiSelect = False
                .ReadOnly = True
                .RowHeadersVisible = False
                .RowTemplate.Height = 24
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .ShowEditingIcon = False
            End With
            With dgvDetalles.Columns("rutcte")
                .Width = 70
                .HeaderText = keyRut
            End With
            With dgvDetalles.Columns("nomcte")
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .HeaderText = keyNombre
            End With
            With dgvDetalles.Columns("tipodesc")
                .Width = 90
                .HeaderText = "Tipo"
            End With

            dgvDetalles.Columns("tipo").Visible = False
            dgvDetalles.Columns("status").Visible = False
            dgvDetalles.Columns("digcte").Visible = False
            dgvDetalles.Columns("rut").Visible = False

            For Each _r As DataGridViewRow In dgvDetalles.Rows
                ' Rows with status 2 are painted red; the DBNull check comes first because the
                ' numeric comparison cannot be made against DBNull.
                If Not IsDBNull(_r.Cells("status").Value) AndAlso _r.Cells("status").Value = 2 Then _r.DefaultCellStyle.BackColor = Color.Red
            Next

            AjustarColumnas()

        Catch _ex As Exception
            MsgBox(_ex.Message)
        End Try
    End Sub

    Private Sub AjustarColumnas()
        ' These columns are absent while DataSource is Nothing in FILTRAR, so width changes at
        ' that moment must not index them.
        If dgvDetalles.Columns.Contains("rutcte") Then dgvConsultasRut.Width = dgvDetalles.Columns("rutcte").Width
        If dgvDetalles.Columns.Contains("tipodesc") Then dgvConsultasTipo.Width = dgvDetalles.Columns("tipodesc").Width
    End Sub

    Sub FILTRAR()
        Dim xCon As New SqlConnection(StrCon)
        Dim rutxx As String = filtros.Item(keyRut)
        Dim nombre As String = filtros.Item(keyNombre)
        Dim tipo1 As String = "PROVEEDOR"

        Try
            xCon.Open()

            ' At most 500 rows are returned, so the status label never reports more than 500.
            Dim _sql As String = "SELECT TOP(500)"
            ' Builds the displayed RUT as number, hyphen, check digit: for example, rutcte 12345
            ' and digcte 6 give "12345-6".
            _sql &= " RTRIM(CONVERT(char, rutcte)) + '-' + RTRIM(CONVERT(char, digcte)) as rut,"
            _sql &= " rutcte, digcte, nomcte,"
            _sql &= " CASE tipo"
            _sql &= "     WHEN 1 THEN 'CLIENTE'"
            _sql &= "     WHEN 2 THEN 'PROVEEDOR'"
            _sql &= "     WHEN 3 THEN 'EMPLEADO'"
            _sql &= "     WHEN 4 THEN 'HONORARIO'"
            _sql &= "     WHEN 5 THEN 'CONSUMIDOR FINAL'"
            _sql &= "     WHEN 6 THEN 'EXTRANJERO'"
            _sql &= "     WHEN 9 THEN 'UNIVERSAL'"
            _sql &= "     ELSE 'N/A'"
            _sql &= " END AS tipodesc,"
            _sql &= " tipo, status"
            _sql &= " FROM conCtacte"
            ' Rows with status 1 are excluded entirely; rows with status 2 are still listed and
            ' are later painted red.
            _sql &= " WHERE status <> 1"

            ' An empty parameter disables its condition. Because rutcte is converted to text, a
            ' partial entry matches anywhere in the number: for example, "234" matches 12345.
            _sql &= " AND (CONVERT(VARCHAR, rutcte) LIKE '%' + @rut + '%' OR @rut = '')"
            _sql &= " AND (nomcte LIKE '%' + @nombre + '%' OR @nombre = '')"

            _sql &= " AND ("
            ' With tipo1 fixed to PROVEEDOR, this block reduces to tipo IN (2, 9), which covers
            ' suppliers plus rows labelled UNIVERSAL.
            _sql &= "     '" & tipo1 & "' = ''"
            _sql &= "     OR (tipo IN (1, 9) AND '" & tipo1 & "' = 'CLIENTE')"
            _sql &= "     OR (tipo IN (2, 9) AND '" & tipo1 & "' = 'PROVEEDOR')"
            _sql &= " )"

            _sql &= " ORDER BY nomcte"

            Dim ad As New SqlDataAdapter(_sql, xCon)
            ad.SelectCommand.Parameters.AddWithValue("@rut", rutxx)
            ad.SelectCommand.Parameters.AddWithValue("@nombre", nombre)
            Dim ds As New DataSet
            ad.Fill(ds)

            ' Clearing first drops the old columns, so the columns are regenerated from the new
            ' table before FormatGrid addresses them by name.
            dgvDetalles.DataSource = Nothing
            dgvDetalles.DataSource = ds.Tables(0)

            FormatGrid()
            ActualizarEtiquetaStatus()

        Catch _ex As Exception
            MsgBox(_ex.Message)
        Finally
            ' The connection is released even when Fill throws; in that case the grid keeps its
            ' previous rows.
            xCon.Close()
            xCon.Dispose()
        End Try

    End Sub

    Private Sub ActualizarEtiquetaStatus()
        lblStatus.Text = " Se encontraron " & dgvDetalles.Rows.Count.ToString & " registros."
    End Sub

    ''' <summary>
    ''' Both sides are normalised through RevStr, so edits that change only case or surrounding
    ''' spaces count as unchanged: for example, "acme " against a stored "ACME" gives True.
    ''' </summary>
    Private Function FiltrosSinCambios() As Boolean
        Dim _sinCambios As Boolean = True

        Dim filtro As String = filtros(keyRut)
        Dim txt As String = dgvConsultas(dgvConsultasRut.Index, 0).Value?.ToString
        If filtro <> RevStr(txt) Then _sinCambios = False

        filtro = filtros(keyNombre)
        txt = dgvConsultas(dgvConsultasNombre.Index, 0).Value?.ToString
        If filtro <> RevStr(txt) Then _sinCambios = False

        Return _sinCambios
    End Function

    Private Sub ActualizarDicFiltros()
        filtros.Item(keyRut) = RevStr(dgvConsultas(dgvConsultasRut.Index, 0).Value?.ToString)
        filtros.Item(keyNombre) = RevStr(dgvConsultas(dgvConsultasNombre.Index, 0).Value?.ToString)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' A reload happens only when the normalised text differs, so continuous typing triggers at
        ' most one query per tick.
        If Not FiltrosSinCambios() Then
            ActualizarDicFiltros()
            FILTRAR()
        End If
    End Sub

    Private Sub SeleccionarFilaActual()
        ' The form closes even with no current row, leaving codigocte unchanged; SeleccionarFila,
        ' by contrast, closes only for a valid row.
        If dgvDetalles.CurrentRow IsNot Nothing AndAlso dgvDetalles.CurrentRow.Index >= 0 Then
            codigocte = dgvDetalles.CurrentRow.Cells("rutcte").Value?.ToString
        End If
        Me.Close()
    End Sub

    Private Sub SeleccionarFila(ByVal row As DataGridViewRow)
        If row IsNot Nothing AndAlso row.Index >= 0 Then
            codigocte = row.Cells("rutcte").Value?.ToString
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns "" for Nothing, empty or whitespace-only input, and otherwise the trimmed upper-case
    ''' text; the ByRef argument itself is not modified.
    ''' </summary>
    Private Function RevStr(ByRef objeto As String) As String
        Dim _s As String = ""
        If Not IsNothing(objeto) AndAlso Not String.IsNullOrEmpty(objeto.Trim) Then _s = objeto.Trim.ToUpper
        Return _s
    End Function

End Class
