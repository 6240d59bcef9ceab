' Lookup window listing lines of document type 6 that carry the article in codigoart and still
' have a balance, on headers not closed, with supplier, quantities and prices. Load checks the
' connection, queries through the Contabilidad database and formats the grid once. A double-click
' stores the chosen numinv in numerodoc and sets abrirdoc. It then brings forward an open
' FrmOrdendeCompra already showing that number, or shows a new one.
Imports System.Data.SqlClient
Public Class ayuOC
    Dim colum As String

    ''' <summary>
    ''' Sets the look and the headers, widths and number formats of the eight query columns; each is
    ''' found by its SELECT alias except the supplier name, taken by position.
    ''' </summary>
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

            .Width = 70 : .HeaderText = "N° OC"
            ' Whole numbers with group separators: 1234567 shows as 1,234,567 under a culture that
            ' groups with commas.
            .DefaultCellStyle.Format = "###,###,##0"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With

        With dgvAyuda.Columns("fecdoc")

            .Width = 70 : .HeaderText = "Fecha Emisión"

        End With

        With dgvAyuda.Columns("rutcte")

            .Width = 80 : .HeaderText = "Rut Prov."

        End With


        ' Index 3 is nomcte, the fourth SELECT column; Fill lets it take the width the fixed
        ' columns leave.
        With dgvAyuda.Columns(3)

            .Width = 200 : .HeaderText = "Nombre Proveedor"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        End With

        With dgvAyuda.Columns("cantidad")

            .Width = 70 : .HeaderText = "Cantidad"
            ' Up to two decimals, dropped when zero: 12.5 shows as 12.5, 3 as 3 and 2.456 as 2.46.
            .DefaultCellStyle.Format = "###,###,###,##0.##"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With
        With dgvAyuda.Columns("salcan")

            .Width = 60 : .HeaderText = "Saldo"
            .DefaultCellStyle.Format = "###,###,###,##0.##"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With
        With dgvAyuda.Columns("preuni")

            .Width = 70 : .HeaderText = "Precio Unit."
            .DefaultCellStyle.Format = "###,###,###,##0.##"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With
        With dgvAyuda.Columns("pretot")

            .Width = 70 : .HeaderText = "Precio Total"
            .DefaultCellStyle.Format = "###,###,###,##0.##"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With

    End Sub

    Private Sub ayuBodegas_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' If the connection check fails, the form closes before any query runs.
        If Not validar_coneccion(Me.Text, String.Concat(Me.Name, " ", sender.ToString)) Then Me.Close() : Exit Sub

        Dim oconex As New ClsConexion
        ' Selects the database before StrCon is read on the lines below.
        oconex.BDD_("Contabilidad")

        Dim sql As String
        Dim cnn As New SqlConnection(StrCon)
        Try

            cnn.Open()

            ' The supplier rut is converted to text and joined to its check digit, so 12345678
            ' with digit K gives 12345678-K, under the alias rutcte that FormatGrid looks up.
            sql = "SELECT     invDetalle.numinv, invDetalle.fecdoc, CONVERT(nvarchar, conCtacte.rutcte) + '-' + conCtacte.digcte AS rutcte, conCtacte.nomcte, invDetalle.cantidad, invDetalle.salcan, invDetalle.preuni, invDetalle.pretot"
            sql += " FROM         invDetalle INNER JOIN"
            sql += " invEncabezado ON invDetalle.coddoc = invEncabezado.coddoc AND invDetalle.numinv = invEncabezado.numinv INNER JOIN"
            sql += " conCtacte ON invEncabezado.rutcte = conCtacte.rutcte"
            ' A line with salcan 0, or on a header whose cerrado is 1, is left out.
            sql += " WHERE (invEncabezado.coddoc = 6) AND (invDetalle.codbus = @codbus)"
            sql += " AND (invDetalle.salcan > 0)"
            sql += " AND invEncabezado.cerrado <> 1"

            Dim cmd As New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codbus", codigoart)
            Dim da As New SqlDataAdapter
            da.SelectCommand = cmd
            Dim ds As New DataSet
            da.Fill(ds)
            dgvAyuda.DataSource = ds.Tables(0)

            ' A Saldo header shows FormatGrid has already run, so reloading does not format twice.
            If dgvAyuda.Columns("salcan").HeaderText <> "Saldo" Then
                FormatGrid()
            End If


            cnn.Close()


        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Disposes the connection on both success and error.
            cnn.Dispose()
        End Try

    End Sub

    Private Sub dgvAyuda_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvAyuda.CellMouseDoubleClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            ' The cell value is converted to Boolean, so a numinv of 0 counts as False and nothing
            ' opens.
            If dgvAyuda.Rows(e.RowIndex).Cells("numinv").Value Then
                ' Both values are set before any order form is activated or created.
                abrirdoc = True
                numerodoc = dgvAyuda.Rows(e.RowIndex).Cells("numinv").Value

                Dim frm As New FrmOrdendeCompra

                Dim I As Int32 = 0

                ' Only an order form whose txtNuminv matches numerodoc is reused, so a different
                ' order still gets its own window.
                For Each f As Form In Application.OpenForms
                    If f.Name = FrmOrdendeCompra.Name Then
                        frm = CType(f, FrmOrdendeCompra)
                        If frm.txtNuminv.Text = numerodoc Then  '  documento abierto 
                            frm.Activate()
                            Exit Sub
                        End If
                    End If
                Next
                ' With no match, a new form is shown and set to Normal so it is neither minimized
                ' nor maximized.
                frm = New FrmOrdendeCompra
                frm.Show()
                frm.WindowState = FormWindowState.Normal

            End If
        End If
    End Sub


End Class
