''' <summary>
''' Lists active business units from conUnidadNegocio in the Contabilidad database so the user can
''' choose one by double-clicking or by pressing Enter or Escape. The chosen idunineg is returned
''' through both codigocen and retornoInteger. Typing a printable character in the grid records the
''' current column in colum and opens a search box, and Enter there calls FILTRAR, which reloads
''' only active rows whose code or description contains the text. Each query here keeps the activo =
''' 1 condition, so inactive units do not appear even in search results.
''' </summary>
Public Class ayuCentroCosto

    ''' <summary>
    ''' Search column as text, "0" for idunineg and "1" for descripcion, written by
    ''' dgvAyuda_KeyPress and read by FILTRAR.
    ''' </summary>
    Dim colum As String

    ''' <summary>
    ''' Styles the grid and labels the idunineg and descripcion columns, which it looks up by name,
    ''' so it must run after a table with those columns is bound.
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

        With dgvAyuda.Columns("idunineg")
            .Width = 70
            .HeaderText = "Código"
        End With

        With dgvAyuda.Columns("descripcion")
            .Width = 210
            .HeaderText = "Nombre"
            ' The description column stretches to fill the width left after the 70-pixel code
            ' column.
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    Private Sub ayuCentroCosto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objConn As New ClsConexion
        ' Selects the Contabilidad database, not Inventario, before StrCon is read for the
        ' connection below.
        objConn.BDD_("Contabilidad")

        Dim sql As String
        Dim con As New SqlClient.SqlConnection(StrCon)

        Try
            dgvAyuda.DataSource = Nothing
            con.Open()
            ' Only rows flagged activo = 1 are offered.
            sql = "SELECT idunineg, descripcion FROM conUnidadNegocio WHERE activo = 1 "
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
            ' Runs whether or not the query throws, so the connection is released even after the
            ' error message.
            con.Dispose()
        End Try
    End Sub

    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim row As DataGridViewRow
        row = dgvAyuda.CurrentRow

        ' Without a current cell there is no column to search, so the key is ignored.
        If dgvAyuda.CurrentCell Is Nothing Then Exit Sub

        Dim columIndex As Integer
        columIndex = dgvAyuda.CurrentCell.ColumnIndex

        ' Only printable ASCII 32 to 126 starts a search. Control keys such as Enter (13) and
        ' Escape (27) are left to the grid's other handlers.
        If AscW(e.KeyChar) >= 32 And AscW(e.KeyChar) <= AscW("~") Then
            colum = CStr(columIndex)

            Pn_Buscar.Visible = True
            txtBuscar.Text = e.KeyChar
            txtBuscar.Focus()
            ' The caret goes after the seeded character so typing continues the search text.
            txtBuscar.SelectionStart = 1
        End If
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        Dim row As DataGridViewRow
        Dim index As Integer

        ' Row index -1 is the header row, so a header double-click picks nothing.
        If e.RowIndex < 0 Then Exit Sub

        index = dgvAyuda.CurrentRow.Index
        row = dgvAyuda.Rows(index)
        ' Cell 0 is idunineg, the first column of the query, and the same value goes to both
        ' codigocen and retornoInteger before the form closes.
        codigocen = row.Cells(0).Value
        retornoInteger = row.Cells(0).Value
        Me.Close()
    End Sub

    Sub FILTRAR()
        Dim objConn As New ClsConexion
        objConn.BDD_("Contabilidad")

        Dim con As New SqlClient.SqlConnection(StrCon)
        Dim sql As String = ""
        Try
            con.Open()
            Dim com As SqlClient.SqlCommand
            Dim da As SqlClient.SqlDataAdapter
            ' An empty or blank search box brings back all active units.
            If Trim(txtBuscar.Text) = "" Then
                sql = "SELECT idunineg, descripcion FROM conUnidadNegocio WHERE activo = 1"
            Else
                ' colum is text such as "0", and Visual Basic converts it to compare with the
                ' numeric cases.
                Select Case colum
                    Case 0
                        sql = "SELECT idunineg, descripcion FROM conUnidadNegocio"
                        ' The activo = 1 condition is repeated in each search so filtering never
                        ' shows inactive units.
                        sql += " WHERE  activo = 1 AND idunineg LIKE @buscar"
                    Case 1
                        sql = "SELECT idunineg, descripcion FROM conUnidadNegocio"
                        sql += " WHERE  activo = 1 AND  descripcion LIKE @buscar"
                End Select
            End If

            com = New SqlClient.SqlCommand(sql, con)
            ' Trimmed text wrapped in % matches anywhere, so ' ven ' becomes '%ven%' and matches
            ' any description containing 'ven'. The parameter is added even to the unfiltered
            ' query, which ignores it.
            com.Parameters.AddWithValue("@buscar", "%" & Trim(txtBuscar.Text) & "%")
            da = New SqlClient.SqlDataAdapter With {.SelectCommand = com}
            Dim dts As New DataSet
            da.Fill(dts)

            dgvAyuda.DataSource = dts.Tables(0)

            Pn_Buscar.Visible = False
            ' Focus returns to the grid so Enter or Escape there can pick from the filtered rows.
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
            ' Hidden again here so the panel closes even when FILTRAR fails before hiding it.
            Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Enter and Escape both store the current row's code and close, and an empty grid closes
        ' without touching codigocen or retornoInteger.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim row As DataGridViewRow
                Dim index As Integer

                index = dgvAyuda.CurrentRow.Index
                row = dgvAyuda.Rows(index)
                codigocen = row.Cells(0).Value
                retornoInteger = row.Cells(0).Value
            End If
            Me.Close()
        End If
    End Sub


End Class
