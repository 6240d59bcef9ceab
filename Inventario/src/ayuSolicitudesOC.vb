' Lists the purchase request lines (document code 8) for the article in codigoart that fall within
' the date range and business unit currently chosen on FrmGenerarOC. Double-clicking a line opens
' that request. The load handler checks the connection, runs a parameterized query, binds the
' result and formats the grid once. The double-click handler passes the document number through
' the shared abrirdoc and numerodoc, then shows a FrmSolicitud, reusing one already open for the
' same number.
Imports System.Data.SqlClient
Public Class ayuSolicitudesOC
    Dim colum As String
    Private Sub FormatGrid()
        With dgvAyuda
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeRows = False
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .BackColor = Color.White
            .BackgroundColor = Color.Lavender
            .BorderStyle = BorderStyle.None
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
            ' Thousands separators with no decimals, so 1234567 displays as 1,234,567 using the
            ' current culture's separator.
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
            ' Up to two decimals, shown only when present: 12.5 displays as 12.5 and 12 as 12.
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
            ' "d" is the short date pattern of the current culture.
            .DefaultCellStyle.Format = "d"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With dgvAyuda.Columns("nombre")
            .Width = 170
            .HeaderText = "Solicitante"
            ' Fill makes this column take up the width left over by the fixed-width columns.
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

    End Sub

    Private Sub ayuBodegas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' If the connection check fails, the form closes before any query runs.
        If Not validar_coneccion(Me.Text, Me.Name & " " & sender.ToString) Then
            Me.Close()
            Exit Sub
        End If

        Dim ClsConexion As New ClsConexion
        ClsConexion.BDD_("Contabilidad")

        Dim sCon As New SqlConnection(StrCon)

        Dim StrSql As String
        Try
            Call sCon.Open()
            ' A tipref1 of 9 shows the order note number taken from docref1 and 1 shows internal
            ' consumption; any other value yields NULL in the Destino column.
            StrSql = "SELECT     invDetalle.numinv, invDetalle.fecdoc, invDetalle.cantidad, invDetalle.salcan, CASE tipref1 WHEN 9 THEN ('NOTA DE PEDIDO N° ' + CONVERT(nvarchar, docref1)) "

            StrSql += " WHEN 1 THEN 'CONSUMO INTERNO' END AS tipo, invDetalle.fecent, COALESCE (PELDAREX.dbo.Usuarios.nombre, 'NO EXISTE') AS nombre"
            ' The right outer join keeps detail lines whose header login matches no user, and
            ' COALESCE labels those lines 'NO EXISTE'.
            StrSql += " FROM         Peldarex.dbo.Usuarios RIGHT OUTER JOIN"
            StrSql += " invDetalle INNER JOIN"
            StrSql += " invEncabezado ON invDetalle.coddoc = invEncabezado.coddoc AND invDetalle.numinv = invEncabezado.numinv ON "
            StrSql += " Peldarex.dbo.Usuarios.login = invEncabezado.loging"
            StrSql += " WHERE  (invEncabezado.coddoc = 8) AND (invDetalle.codbus = @codbus)"
            StrSql += " AND    (invDetalle.fecdoc BETWEEN @fecini AND @fecfin) "
            ' A business unit value of 0 switches off the unit filter, so lines from all units are
            ' returned.
            StrSql += " AND    (invEncabezado.codcen = @codcen"
            StrSql += " OR     @codcen = 0)"

            Dim cmd As New SqlCommand(StrSql, sCon)
            ' If codigoart is Nothing, an empty code is sent instead, and the query then matches
            ' only lines whose codbus is empty.
            cmd.Parameters.AddWithValue("@codbus", If(codigoart, ""))
            ' The date range and unit come from FrmGenerarOC's default instance, so that form's
            ' current selections decide which lines are listed.
            cmd.Parameters.AddWithValue("@fecini", FrmGenerarOC.DTPInicial.Value)
            cmd.Parameters.AddWithValue("@fecfin", FrmGenerarOC.DTPFinal.Value)
            cmd.Parameters.AddWithValue("@codcen", FrmGenerarOC.cmbUniNeg.SelectedValue.ToString)
            Dim da As New SqlDataAdapter
            da.SelectCommand = cmd
            Dim ds As New DataSet
            da.Fill(ds)
            dgvAyuda.DataSource = ds.Tables(0)
            ' FormatGrid is skipped when the Saldo header is already present, meaning the grid was
            ' formatted earlier; a freshly bound grid carries the header salcan and does get
            ' formatted.
            If dgvAyuda.Columns("salcan").HeaderText = "Saldo" Then Exit Try
            FormatGrid()

            sCon.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            sCon.Close()
        End Try
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            ' The numinv value is converted to Boolean, so a row with document number zero is
            ' ignored.
            If dgvAyuda.Rows(e.RowIndex).Cells("numinv").Value Then
                abrirdoc = True
                numerodoc = dgvAyuda.Rows(e.RowIndex).Cells("numinv").Value
                Dim frmRecepcion As New FrmSolicitud

                Dim cerrada As Integer = 0
                ' Open FrmSolicitud windows are scanned, and one already showing this numinv in
                ' txtNuminv is brought to the front instead of opening a duplicate.
                For Each frm As Form In Application.OpenForms
                    If frm.Name = FrmSolicitud.Name Then
                        frmRecepcion = DirectCast(frm, FrmSolicitud)
                        If frmRecepcion.txtNuminv.Text = numerodoc Then
                            frmRecepcion.Activate()
                            Exit Sub ' si esta el form recepcion abierto, activamos el form y salimos
                        End If
                    End If
                Next

                ' A new instance is created only when no matching form was found; abrirdoc and
                ' numerodoc were set above, before it is shown.
                frmRecepcion = New FrmSolicitud

                frmRecepcion.Show()
                frmRecepcion.WindowState = FormWindowState.Normal

            End If
        End If
    End Sub

End Class
