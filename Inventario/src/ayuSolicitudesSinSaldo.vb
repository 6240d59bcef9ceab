''' <summary>
''' Lists the requisition detail lines (document code 8) for the article in codigoart that still
''' have a pending balance and whose document date falls in the range chosen on FrmGenerarOC's date
''' pickers. On load it checks the connection, runs a parameterized query joining detail, header and
''' user tables, binds the result to the grid and formats its columns. Double-clicking a row stores
''' the requisition number in the shared numerodoc and abrirdoc values, then either brings forward
''' an open FrmSolicitud already showing that number or opens a new one.
''' </summary>
Public Class ayuSolicitudesSinSaldo
    Dim colum As String

    ''' <summary>
    ''' Columns are looked up by the aliases the query returns, so renaming an alias in the SQL
    ''' means changing the matching name here.
    ''' </summary>
    Private Sub FormatGrid()
        With dgvAyuda
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeRows = False
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .BackColor() = Color.White
            .BackgroundColor = Color.Lavender
            .BorderStyle = System.Windows.Forms.BorderStyle.None
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .DisplayedRowCount(True)
            .Dock = DockStyle.Fill
            .Font = New Font("Tahoma", 8)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With

        With dgvAyuda.Columns("numinv")
            .Width = 70
            .HeaderText = "N° Solic."
            ' With comma grouping, a requisition number of 12345 shows as 12,345.
            .DefaultCellStyle.Format = "###,###,##0"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With dgvAyuda.Columns("fecdoc")
            .Width = 70
            .HeaderText = "Fecha Emisión"
        End With
        With dgvAyuda.Columns("cantidad")
            .Width = 70
            .HeaderText = "Cantidad"
            ' Shows up to two decimals and drops trailing zeros: 1500.5 becomes 1,500.5 and 3
            ' becomes 3.
            .DefaultCellStyle.Format = "###,###,###,##0.##"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With dgvAyuda.Columns("salcan")
            .Width = 60
            .HeaderText = "Saldo"
            .DefaultCellStyle.Format = "###,###,###,##0.##"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With dgvAyuda.Columns("tipo")
            .Width = 130
            .HeaderText = "Destino"
            
        End With
        With dgvAyuda.Columns("fecent")
            .Width = 70
            .HeaderText = "Fecha Entrega"
            .DefaultCellStyle.Format = "d"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With dgvAyuda.Columns("nombre")
            .Width = 170
            .HeaderText = "Solicitante"
            ' Fill lets the requester column take whatever width the fixed-width columns leave.
            .AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub
    Private Sub ayuBodegas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When validation fails the form closes before any query runs.
        If validar_coneccion(Me.Text, Me.Name & " " & sender.ToString) = False Then Me.Close() : Exit Sub
        Dim cn As New ClsConexion
        Dim sql As String
        cn.BDD_("Contabilidad")
        Dim miConexion As New SqlClient.SqlConnection(StrCon)
        Try
            miConexion.Open()
            ' tipref1 9 builds a label from docref1 (45 gives "NOTA DE PEDIDO N° 45"), 1 gives
            ' "CONSUMO INTERNO", and any other value leaves the destination NULL.
            sql = "SELECT     invDetalle.numinv, invDetalle.fecdoc, invDetalle.cantidad, invDetalle.salcan, CASE tipref1 WHEN 9 THEN ('NOTA DE PEDIDO N° ' + CONVERT(nvarchar, docref1)) "
            sql &= " WHEN 1 THEN 'CONSUMO INTERNO' END AS tipo, invDetalle.fecent, COALESCE (PELDAREX.dbo.Usuarios.nombre, 'NO EXISTE') AS nombre"
            ' The right outer join keeps lines whose header login has no matching user, and the
            ' COALESCE above then shows "NO EXISTE".
            sql &= " FROM         Peldarex.dbo.Usuarios RIGHT OUTER JOIN"
            sql &= " invDetalle INNER JOIN"
            sql &= " invEncabezado ON invDetalle.coddoc = invEncabezado.coddoc AND invDetalle.numinv = invEncabezado.numinv ON "
            sql &= " Peldarex.dbo.Usuarios.login = invEncabezado.loging"
            sql &= " WHERE   (invEncabezado.coddoc = 8) AND (invDetalle.codbus = @codbus)"
            sql &= " AND       (invDetalle.fecdoc BETWEEN @fecini AND @fecfin) "
            ' Only lines with a balance above zero are listed, which is what makes these
            ' requisitions still unserved.
            sql &= " AND    (invDetalle.salcan > 0)"

            Dim micomando As New SqlClient.SqlCommand(sql, miConexion)
            micomando.Parameters.AddWithValue("@codbus", codigoart)
            ' BETWEEN is inclusive at both ends and compares the picker values with their time
            ' part.
            micomando.Parameters.AddWithValue("@fecini", FrmGenerarOC.DTPInicial.Value)
            micomando.Parameters.AddWithValue("@fecfin", FrmGenerarOC.DTPFinal.Value)
            Dim dr As SqlClient.SqlDataAdapter
            dr = New SqlClient.SqlDataAdapter
            dr.SelectCommand = micomando
            Dim ds As New DataSet
            dr.Fill(ds)
            dgvAyuda.DataSource = ds.Tables(0)
            ' FormatGrid sets this header to "Saldo", so the check stops the formatting from being
            ' applied twice to the same grid.
            If dgvAyuda.Columns("salcan").HeaderText <> "Saldo" Then FormatGrid()
            miConexion.Close()
        Catch ex As Exception
            ' On failure the connection is closed, the error text is shown, and the grid keeps no
            ' new data.
            miConexion.Close()
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            ' The cell value is converted to Boolean, so a requisition number of zero opens
            ' nothing.
            If dgvAyuda.Rows(e.RowIndex).Cells.Item("numinv").Value Then
                abrirdoc = True
                numerodoc = dgvAyuda.Rows(e.RowIndex).Cells.Item("numinv").Value
                Dim window As New FrmSolicitud
                Dim ventana_id As Integer = 0

                ' If an open FrmSolicitud already shows this number it is activated and no second
                ' copy is created.
                For Each f As Form In Application.OpenForms

                    If f.Name = FrmSolicitud.Name Then
                        window = f
                        If window.txtNuminv.Text = numerodoc Then
                            window.Activate()
                            Exit Sub
                        End If
                    End If
                Next


                ' Reached only when no open requisition form matches, so a new one is opened for
                ' the stored number.
                window = New FrmSolicitud
                window.Show()
                window.WindowState = FormWindowState.Normal

            End If
        End If
    End Sub
End Class
