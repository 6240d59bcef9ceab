' A lookup dialog that lists inventory documents with coddoc 8 that still have a pending quantity
' on at least one line, and returns the one the user picks. Load reads the parameters and the Tag
' array, then FILTRAR queries the database, binds the grid and calls FormatGrid to lay out the
' columns. Typing a printable character in one of the first three columns opens a search box, and
' Enter there runs FILTRAR again. A double-click or Enter/Escape on a row puts its numinv in
' retornoInteger and closes the form, but when tipo is 2 and approvals are enabled, unapproved
' rows are refused.
Imports DevComponents.DotNetBar
Imports System.Data.SqlClient

Public Class ayuSolicitudes
    ''' <summary>
    ''' Holds the column index of the cell where typing opened the search box. FILTRAR reads it to
    ''' decide which filter to add, so it keeps the last column used.
    ''' </summary>
    Dim colum As String
    Dim parametrosInv As ParametrosInv
    ''' <summary>
    ''' Tag element 0. It is the e.tipo value the query filters on and also switches on the approval
    ''' check.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Tag element 2. The value 2 leaves e.cerrado unfiltered, and any other value must equal
    ''' e.cerrado.
    ''' </summary>
    Dim cerrada As Integer
    ''' <summary>
    ''' Tag element 3. When it is 2, documents of tipo 2 are added to those of tipo.
    ''' </summary>
    Dim tipo2 As Integer = 0
    ''' <summary>
    ''' Looks up columns by the names the query returns, so it must run after DataSource is set. It
    ''' hides every column, then shows the chosen ones in a fixed order. aprobacion stays hidden but
    ''' is still read by the selection handlers.
    ''' </summary>
    Private Sub FormatGrid()

        With dgvAyuda
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = True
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

        For Each Col As DataGridViewColumn In dgvAyuda.Columns
            Col.Visible = False
        Next

        With dgvAyuda.Columns("numinv")
            .Width = 70
            .HeaderText = "Número Documento"
            .Visible = True
            .DisplayIndex = 0
        End With


        With dgvAyuda.Columns("fecdoc")
            .Width = 70
            .HeaderText = "Fecha Documento"
            .Visible = True
            .DisplayIndex = 1
        End With

        With dgvAyuda.Columns("docref1")
            .Width = 70
            .HeaderText = "Número Referencia"
            .Visible = True
            .DisplayIndex = 2
        End With

        With dgvAyuda.Columns("glosa")
            .Width = 270
            .HeaderText = "Glosa"
            .Visible = True
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .DisplayIndex = 3
        End With

        With dgvAyuda.Columns("tipodoc")
            .Width = 100
            .HeaderText = "Tipo"
            .Visible = True
            .DisplayIndex = 4
        End With

        With dgvAyuda.Columns("aprobacion")
            .Width = 70
            .HeaderText = "codAprobacion"
            .Visible = False
            .DisplayIndex = 5
        End With

        With dgvAyuda.Columns("nomestado")
            .Width = 120
            .HeaderText = "Estado Aprobación"
            ' The status column shows only under the same condition the selection handlers use to
            ' refuse unapproved documents.
            If tipo = 2 Then
                If parametrosInv.aprobaciones = 1 Then
                    .Visible = True
                Else
                    .Visible = False
                End If
            Else
                .Visible = False
            End If
            .DisplayIndex = 6
        End With


    End Sub

    Private Sub dgvAyuda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvAyuda.KeyPress

        If IsNothing(dgvAyuda.CurrentCell) Then
            Exit Sub
        End If

        Dim row As DataGridViewRow = dgvAyuda.CurrentRow
        Dim col As Integer = dgvAyuda.CurrentCell.ColumnIndex
        ' The Integer index is stored in a String field and compared against numeric ranges below.
        colum = col

        Select Case colum
            Case 0 To 2
                Select Case e.KeyChar
                    ' Only printable ASCII from space to tilde opens the search box. The typed
                    ' character seeds the text, and the caret goes after it so later keys append.
                    Case " "c To "~"c
                        Pn_Buscar.Visible = True
                        txtBuscar.Text = e.KeyChar
                        txtBuscar.Focus()
                        txtBuscar.SelectionStart = 1
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Tag must hold a String array with at least four elements. Element 1 is not read here.
    ''' </summary>
    Private Sub FrmAyuPartes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        parametrosInv = New ParametrosInv(StrCon)
        parametrosInv.Leer()
        If titulo_lookup <> "" Then
            Me.TitleText = titulo_lookup
        End If
        ' Cleared after use so the next lookup does not inherit this title.
        titulo_lookup = ""
        txtBuscar.Text = ""
        Dim arr(3) As String
        arr = CType(Me.Tag, String())

        tipo = arr(0)
        cerrada = arr(2)
        tipo2 = arr(3)

        FILTRAR()
    End Sub

    'SELECCIÓN CON DOBLE CLICK EN UNA FILA
    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick

        Dim columna As Integer
        Dim fila As Integer
        columna = e.ColumnIndex
        fila = e.RowIndex

        ' The header row and the header column have index -1, so clicks on headers are ignored.
        If columna >= 0 And fila >= 0 Then
            If tipo = 2 Then
                If parametrosInv.aprobaciones = 1 Then
                    ' aprobacion 0 means not approved (see nomestado in the query), and the dialog
                    ' stays open.
                    If dgvAyuda.Rows(fila).Cells("aprobacion").Value = 0 Then
                        MessageBoxEx.Show("Solicitud no Aprobada", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            End If

            retornoInteger = CLng(dgvAyuda.Rows(fila).Cells("numinv").Value.ToString)
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Clears the grid, runs the query and rebinds, then hides the search box. On success the grid
    ''' gets focus.
    ''' </summary>
    Sub FILTRAR()
        dgvAyuda.DataSource = Nothing
        Dim clsConexion As New ClsConexion
        Dim conn As New SqlConnection(StrCon)

        Dim sql As String = ""
        Dim numinvFiltro As String = Nothing
        Try
            conn.Open()

            sql = ""
            ' For every line of a coddoc 8 document, sums the quantities of lines in other
            ' documents whose docref1 points to it with the same codbus and numlinorden. For tipo
            ' 1 it counts coddoc 2 documents, for tipo 2 coddoc 6, and for any other tipo it uses
            ' 0.
            sql += ";WITH SaldosPorLinea AS ("
            sql += "    SELECT "
            sql += "        d.numinv,"
            sql += "        d.numlin,"
            sql += "        d.codbus,"
            sql += "        d.cantidad,"
            sql += "        e.tipo,"
            sql += "        CASE "
            sql += "            WHEN e.tipo = 1 THEN "
            sql += "                ISNULL(("
            sql += "                    SELECT SUM(d2.cantidad)"
            sql += "                    FROM invDetalle d2"
            sql += "                    INNER JOIN invEncabezado e2 ON d2.coddoc = e2.coddoc AND d2.numinv = e2.numinv"
            sql += "                    WHERE e2.coddoc = 2 AND e2.docref1 = d.numinv "
            sql += "                    AND d2.codbus = d.codbus AND d2.numlinorden = d.numlin"
            sql += "                ), 0)"
            sql += "            WHEN e.tipo = 2 THEN "
            sql += "                ISNULL(("
            sql += "                    SELECT SUM(d2.cantidad)"
            sql += "                    FROM invDetalle d2"
            sql += "                    INNER JOIN invEncabezado e2 ON d2.coddoc = e2.coddoc AND d2.numinv = e2.numinv"
            sql += "                    WHERE e2.coddoc = 6 AND e2.docref1 = d.numinv "
            sql += "                    AND d2.codbus = d.codbus AND d2.numlinorden = d.numlin"
            sql += "                ), 0)"
            sql += "            ELSE 0"
            sql += "        END AS cantidadUsada"
            sql += "    FROM invDetalle d"
            sql += "    INNER JOIN invEncabezado e ON d.coddoc = e.coddoc AND d.numinv = e.numinv"
            sql += "    WHERE d.coddoc = 8"
            sql += "),"
            ' Keeps a document only when its largest per-line remainder is positive. Lines of 10
            ' and 5 with 10 and 3 used leave remainders 0 and 2, so the max is 2 and the document
            ' is listed. If both lines are fully used, it is dropped.
            sql += "SaldosPorSolicitud AS ("
            sql += "    SELECT numinv, MAX(cantidad - cantidadUsada) AS maxSalcan"
            sql += "    FROM SaldosPorLinea"
            sql += "    GROUP BY numinv"
            sql += "    HAVING MAX(cantidad - cantidadUsada) > 0"
            sql += ")"
            sql += " SELECT e.numinv, e.fecdoc, e.docref1, e.glosa, e.aprobacion, "
            sql += " CASE WHEN e.aprobacion = 0 THEN 'NO APROBADO' WHEN e.aprobacion = 1 THEN 'APROBADO' END AS nomestado,"
            sql += " CASE WHEN e.tipo = 1 THEN 'INSUMO/MP' WHEN e.tipo = 2 THEN 'ABASTECIMIENTO' END AS tipodoc"
            sql += " FROM invEncabezado e"
            sql += " INNER JOIN SaldosPorSolicitud s ON e.numinv = s.numinv"
            sql += " WHERE ((e.coddoc = 8"
            ' Opens a group so the optional OR stays inside it. With tipo 1 and tipo2 2 the
            ' condition becomes ((coddoc 8 and tipo 1) OR (coddoc 8 and tipo 2)), and cerrado is
            ' ANDed after it.
            sql += " AND e.tipo =" & tipo & ") "
            If tipo2 = 2 Then
                sql += " OR (e.coddoc = 8 AND e.tipo =" & tipo2 & ")"
            End If
            sql += ")"
            sql += IIf(cerrada = 2, "", " AND e.cerrado = " & cerrada)

            If Trim(txtBuscar.Text) <> "" Then
                ' Only column 0 narrows the list, by an exact numinv match through a parameter.
                ' Columns 1 and 2 append the tipo condition.
                Select Case colum
                    Case 0
                        sql += " AND e.numinv = @numinv"
                        numinvFiltro = txtBuscar.Text.Trim
                    Case 1
                        sql += " AND e.tipo =" & tipo
                    Case 2
                        sql += " AND e.tipo =" & tipo
                End Select
            End If

            sql += " ORDER BY e.fecdoc DESC, e.numinv DESC"

            Dim da As New SqlDataAdapter(sql, conn)
            ' The parameter is added only when its placeholder was appended, so the two always go
            ' together.
            If numinvFiltro IsNot Nothing Then
                da.SelectCommand.Parameters.AddWithValue("@numinv", numinvFiltro)
            End If
            Dim ds As New DataSet
            da.Fill(ds)

            dgvAyuda.DataSource = ds.Tables(0)
            FormatGrid()
            Pn_Buscar.Visible = False
            dgvAyuda.Focus()
            conn.Close()
        Catch ex As Exception
            ' On error the message is shown and the grid stays empty, because its DataSource was
            ' cleared at the start.
            MsgBox(ex.Message)
        Finally
            ' SqlConnection.Close may be called again on an already closed connection without
            ' error.
            conn.Close()
        End Try
    End Sub

    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress
        ' Enter filters with the typed text. Escape clears it and reloads the full list.
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            Pn_Buscar.Visible = False
        End If

        If e.KeyChar = Chr(27) Then
            txtBuscar.Text = ""
            FILTRAR()
            Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Both Enter and Escape select the current row; neither cancels the dialog.
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Escape Then
            If dgvAyuda.CurrentRow Is Nothing Then
                Exit Sub
            End If
            Dim row As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)

            'VALIDA ESTADO DE APROBACION
            If tipo = 2 AndAlso parametrosInv.aprobaciones = 1 Then
                If row.Cells("aprobacion").Value = 0 Then
                    MessageBoxEx.Show("Solicitud no Aprobada", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' Converts the cell value directly, while the double-click handler converts through
            ' ToString first.
            retornoInteger = CLng(row.Cells("numinv").Value)

            Me.Close()
        End If

        ' F5 clears the search text and reloads. The colum value is kept but has no effect while
        ' the text is empty.
        If e.KeyCode = Keys.F5 Then
            txtBuscar.Text = ""
            FILTRAR()
        End If

    End Sub

End Class
