''' <summary>
''' Pops up a lookup grid of warehouses from the InvBodega table so the user can pick one, either by
''' double-clicking a row or by pressing Enter or Escape, and hands the chosen code out through
''' codigobod. Typing a printable character in the grid opens a search panel seeded with that
''' character. Enter in that box runs FILTRAR, which reloads the grid with rows whose code or name
''' contains the text, depending on the column the user was in. The colum field carries that column
''' choice from the grid's key handler to FILTRAR.
''' </summary>
Public Class ayuBodegas

    ''' <summary>
    ''' Index of the grid column the search applies to, held as text ("0" for codbod, "1" for
    ''' nombod). It is set only when a search starts in dgvAyuda_KeyPress and is read by FILTRAR.
    ''' </summary>
    Dim colum As String

    ''' <summary>
    ''' Applies the grid's look and read-only behavior, then names and sizes the codbod and nombod
    ''' columns by looking them up by name, so it has to run after a table with those columns is
    ''' bound.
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

        With dgvAyuda.Columns("codbod")
            .Width = 70
            .HeaderText = "Código"
        End With

        With dgvAyuda.Columns("nombod")
            .Width = 210
            .HeaderText = "Nombre"
            ' The name column takes whatever width is left once the 70-pixel code column is
            ' placed.
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    Private Sub ayuBodegas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objConn As New ClsConexion
        ' Runs before StrCon is read to build the connection below.
        objConn.BDD_("Inventario")

        Dim sql As String

        Dim con As New SqlClient.SqlConnection(StrCon)

        Try
            dgvAyuda.DataSource = Nothing
            con.Open()
            sql = "SELECT codbod, nombod FROM InvBodega"
            Dim com As New SqlClient.SqlCommand(sql, con)
            Dim dta As New SqlClient.SqlDataAdapter With {.SelectCommand = com}
            Dim dts As New DataSet
            dta.Fill(dts)
            dgvAyuda.DataSource = dts.Tables(0)

            FormatGrid()
            con.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Dispose runs on both success and failure, so the connection is released even when
            ' the query throws and only a message box is shown.
            con.Dispose()
        End Try
    End Sub

    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim row As DataGridViewRow
        row = dgvAyuda.CurrentRow

        ' With no current cell there is no column to search in, so the key is ignored.
        If dgvAyuda.CurrentCell Is Nothing Then Exit Sub

        Dim columIndex As Integer
        columIndex = dgvAyuda.CurrentCell.ColumnIndex

        ' Only printable ASCII from space (32) through tilde (126) opens the search, so typing 'a'
        ' (97) starts one while Enter (13) or Backspace (8) does not.
        If AscW(e.KeyChar) >= 32 And AscW(e.KeyChar) <= AscW("~") Then
            colum = CStr(columIndex)

            Pn_Buscar.Visible = True
            txtBuscar.Text = e.KeyChar
            txtBuscar.Focus()
            ' Puts the caret after the seeded character so further typing continues the search
            ' text.
            txtBuscar.SelectionStart = 1
        End If
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        Dim row As DataGridViewRow
        Dim index As Integer

        ' A negative row index means the column header was double-clicked, which picks nothing.
        If e.RowIndex < 0 Then Exit Sub

        index = dgvAyuda.CurrentRow.Index
        row = dgvAyuda.Rows(index)
        ' Cell 0 is codbod because the query lists it first, and the form then closes with
        ' codigobod holding that value.
        codigobod = row.Cells(0).Value
        Me.Close()
    End Sub

    Sub FILTRAR()
        Dim objConn As New ClsConexion
        objConn.BDD_("Inventario")

        Dim con As New SqlClient.SqlConnection(StrCon)
        Dim sql As String = ""
        Try
            con.Open()
            ' A blank or all-space box reloads the whole table instead of filtering.
            If Trim(txtBuscar.Text) = "" Then
                sql = "SELECT codbod, nombod FROM InvBodega"
            Else
                ' colum holds text such as "1", which Visual Basic converts to compare with the
                ' numeric cases.
                Select Case colum
                    Case 0
                        sql = " SELECT codbod, nombod FROM InvBodega "
                        sql += "WHERE codbod LIKE @buscar"
                    Case 1
                        sql = " SELECT codbod, nombod FROM InvBodega "
                        sql += "WHERE nombod LIKE @buscar"
                End Select
            End If

            Dim dta As New SqlClient.SqlDataAdapter(sql, con)
            ' The search text is trimmed and wrapped in % wildcards so it matches anywhere in the
            ' value. For example, ' 01 ' becomes '%01%' and matches codes 010 and 101. The
            ' parameter is added even to the unfiltered query, which ignores it.
            dta.SelectCommand.Parameters.AddWithValue("@buscar", "%" & Trim(txtBuscar.Text) & "%")
            Dim dts As New DataSet
            dta.Fill(dts)

            dgvAyuda.DataSource = dts.Tables(0)
            ' Binding a new table regenerates the grid's columns, so the headers and widths are
            ' applied again.
            FormatGrid()

            Pn_Buscar.Visible = False
            dgvAyuda.Focus()
            con.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            con.Dispose()
        End Try
    End Sub

    Private Sub txtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuscar.KeyPress
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            ' The panel is hidden here as well, so it closes even when FILTRAR fails before its
            ' own hiding step.
            Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Enter and Escape both take the current row as the choice before closing, and only an
        ' empty grid closes without setting codigobod.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim row As DataGridViewRow
                Dim index As Integer

                index = dgvAyuda.CurrentRow.Index
                row = dgvAyuda.Rows(index)
                codigobod = row.Cells(0).Value
            End If
            Me.Close()
        End If
    End Sub
End Class
