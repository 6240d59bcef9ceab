' Lets the user pick a tax code from the VenImpuestos table in a read-only grid. On load all rows
' are bound to the grid and FormatGrid styles them. Typing a printable key opens a search box
' pre-filled with that key and remembers the column the cursor was in. Enter in the box runs
' FILTRAR, which rebinds the grid to the rows matching that column. Double-clicking a row, or
' pressing Enter or Escape in the grid, stores the row's first cell in codigoadi and closes the
' form.
Imports System.Data
Imports System.Data.SqlClient

Public Class ayuImpAdicional
    ''' <summary>
    ''' Index of the grid column active when the search began, kept as text; FILTRAR compares it
    ''' with 0 and 1 to choose the column to filter.
    ''' </summary>
    Dim colum As String
    ''' <summary>
    ''' Must run after each binding, because it looks up the codigo, descripcion and valor columns
    ''' by name, and those exist only once DataSource is set.
    ''' </summary>
    Sub FormatGrid()
        With dgvAyuda
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = True
            .AllowUserToResizeRows = False
            .AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.Beige
            .BackColor = System.Drawing.Color.White
            .BackgroundColor = System.Drawing.Color.Lavender
            .BorderStyle = Windows.Forms.BorderStyle.None
            .ColumnHeadersHeightSizeMode = Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .DisplayedRowCount(True)
            .Dock = Windows.Forms.DockStyle.Fill
            .Font = New System.Drawing.Font("Tahoma", 8)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = System.Drawing.Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With
        With dgvAyuda.Columns("codigo")
            .Width = 70
            .HeaderText = "Código"
        End With
        With dgvAyuda.Columns("descripcion")
            .Width = 300
            .HeaderText = "Nombre"
        End With
        ' Fill lets the rate column take whatever width is left after the two fixed columns.
        With dgvAyuda.Columns("valor")
            .Width = 210
            .HeaderText = "Tasa"
            .AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    Private Sub ayuBodegas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clears any earlier binding before the table is loaded again.
        dgvAyuda.DataSource = Nothing
        Dim conec As New ClsConexion
        ' StrCon is read only after BDD_ has been called with "Ventas".
        conec.BDD_("Ventas")
        Dim cx As New SqlConnection(StrCon)
        Try
            cx.Open()
            Dim SQLstring As String
            SQLstring = "SELECT codigo, descripcion,valor FROM VenImpuestos"
            Dim Sqlcomm As New SqlCommand(SQLstring, cx)
            Dim sqladapt As New SqlDataAdapter
            sqladapt.SelectCommand = Sqlcomm
            Dim ds As New DataSet
            sqladapt.Fill(ds)
            dgvAyuda.DataSource = ds.Tables(0)
            FormatGrid()
            cx.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            cx.Close()
        End Try
    End Sub
    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim row As DataGridViewRow = dgvAyuda.CurrentRow
        ' Falls back to column 0, the code, when no cell is current.
        Dim columna As Integer = If(dgvAyuda.CurrentCell Is Nothing, 0, dgvAyuda.CurrentCell.ColumnIndex)
        Select Case e.KeyChar
            ' Only printable ASCII characters, space through tilde, open the search panel; control
            ' keys such as Enter and Escape go to the KeyDown handler.
            Case Chr(32) To Chr(126)
                colum = columna
                Pn_Buscar.Visible = True
                txtBuscar.Text = e.KeyChar
                txtBuscar.Focus()
                ' Puts the caret after the typed character so the user's next key is appended to
                ' it.
                txtBuscar.SelectionStart = 1
        End Select
    End Sub
    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        If e.RowIndex < 0 OrElse dgvAyuda.CurrentRow Is Nothing Then Exit Sub
        Dim IntRowIndex As Integer = dgvAyuda.CurrentRow.Index
        Dim row As DataGridViewRow = dgvAyuda.Rows(IntRowIndex)
        ' The first cell holds codigo, because of the SELECT column order.
        codigoadi = row.Cells(0).Value
        Me.Close()
    End Sub
    Sub FILTRAR()
        Dim conex As New ClsConexion
        conex.BDD_("Ventas")
        Dim cx As New SqlConnection(StrCon)
        Dim SQLstring As String = ""
        Try
            cx.Open()
            ' A blank or all-space search reloads every row whatever the column.
            If Trim(Me.txtBuscar.Text) = "" Then
                SQLstring = "SELECT codigo, descripcion,valor FROM VenImpuestos"
            Else
                Select Case colum
                    Case 0
                        SQLstring = "SELECT codigo, descripcion,valor FROM VenImpuestos"
                        SQLstring = SQLstring & " WHERE codigo LIKE '%' + @buscar + '%'"
                    Case 1
                        SQLstring = "SELECT codigo, descripcion,valor FROM VenImpuestos"
                        SQLstring = SQLstring & " WHERE descripcion LIKE '%' + @buscar + '%'"
                    ' Any other column, such as the rate, is not filtered and returns all rows.
                    Case Else
                        SQLstring = "SELECT codigo, descripcion,valor FROM VenImpuestos"
                End Select
            End If

            Dim sqlcom As New SqlCommand(SQLstring, cx)
            ' The parameter is added even when the query has no @buscar; with text "IV" from
            ' column 1 the query becomes descripcion LIKE '%IV%'.
            sqlcom.Parameters.AddWithValue("@buscar", Trim(Me.txtBuscar.Text))
            Dim sqladapt As New SqlDataAdapter
            sqladapt.SelectCommand = sqlcom
            Dim ds As New DataSet

            sqladapt.Fill(ds)
            dgvAyuda.DataSource = ds.Tables(0)
            FormatGrid()
            Pn_Buscar.Visible = False
            dgvAyuda.Focus()
            cx.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
            cx.Close()
        End Try
    End Sub
    Private Sub txtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuscar.KeyPress
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            Pn_Buscar.Visible = False
        End If
    End Sub
    Private Sub dgvAyuda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Both keys store the current row's code before closing, so Escape does not leave the
        ' previous value untouched when a row is current.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim IntRowIndex As Integer = dgvAyuda.CurrentRow.Index
                Dim row As DataGridViewRow = dgvAyuda.Rows(IntRowIndex)
                codigoadi = row.Cells(0).Value
            End If
            Me.Close()
        End If
    End Sub
End Class
