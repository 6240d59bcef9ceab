''' <summary>
''' Shows the price-list headers in a lookup grid and returns the chosen code through codigolis
''' before closing. On load, a Tag of 1 reads invlistaencabezado and any other Tag reads
''' invListaencabezadoRango. Typing a printable key in the grid opens the search panel seeded with
''' that key and records the current column in colum. Enter in the search box calls FILTRAR, which
''' queries again and filters on code or name depending on that column. A double-click, Enter or
''' Escape in the grid takes the first cell of the current row and closes the form.
''' </summary>
Public Class ayuListaPrecio
    ''' <summary>
    ''' Column index stored as text. The grid KeyPress sets it and FILTRAR reads it; before any
    ''' search Val of the empty string gives 0.
    ''' </summary>
    Dim colum As String

    'Formato al Grid de Listas de Precios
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

        ' The named columns exist only after DataSource is bound, so this runs after each fill,
        ' and the names must match the SELECT aliases.
        With dgvAyuda.Columns("codlis")
            .Width = 70
            .HeaderText = "Código"
        End With

        With dgvAyuda.Columns("nomlis")
            .Width = 210
            .HeaderText = "Nombre"
        End With

        With dgvAyuda.Columns("fecini")
            .Width = 75
            .HeaderText = "Fecha Inicio"
        End With

        With dgvAyuda.Columns("fecfin")
            .Width = 75
            .HeaderText = "Fecha Término"
        End With
    End Sub

    Private Sub ayuListaPrecio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ConsultaSQL As String
        Dim Consulta As SqlClient.SqlCommand
        Dim DataAdapter As SqlClient.SqlDataAdapter
        Dim DataSet As DataSet
        Dim Conect = New SqlClient.SqlConnection(StrCon)
        Try
            Conect.Open()
            ' Tag picks the source table; both queries return the same four columns so FormatGrid
            ' fits either.
            If Me.Tag = 1 Then
                ConsultaSQL = "SELECT codlis, nomlis, fecini, fecfin FROM invlistaencabezado ORDER BY codlis"
            Else
                ConsultaSQL = "SELECT codlis, rtrim(nomlis) AS nomlis, fecini, fecfin FROM invListaencabezadoRango ORDER BY codlis"
            End If
            Consulta = New SqlClient.SqlCommand(ConsultaSQL, Conect)
            DataAdapter = New SqlClient.SqlDataAdapter
            DataAdapter.SelectCommand = Consulta
            DataSet = New DataSet
            DataAdapter.Fill(DataSet)
            dgvAyuda.DataSource = DataSet.Tables(0)
            FormatGrid()
            Conect.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Conect.Close()
        End Try
    End Sub

    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim rowCliente As DataGridViewRow = dgvAyuda.CurrentRow
        ' Falls back to the remembered column when no cell is current.
        Dim colCliente As Integer = CInt(Val(colum))
        If dgvAyuda.CurrentCell IsNot Nothing Then colCliente = dgvAyuda.CurrentCell.ColumnIndex
        Select Case e.KeyChar
            ' Covers printable ASCII only, so Enter and Escape reach KeyDown instead. Example:
            ' pressing "a" in the Nombre column stores "1", shows the panel holding "a", and puts
            ' the caret after it so later keys append.
            Case " "c To "~"c
                colum = colCliente
                Pn_Buscar.Visible = True
                txtBuscar.Text = e.KeyChar
                txtBuscar.Focus()
                txtBuscar.SelectionStart = 1
        End Select
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        ' RowIndex is -1 for a header double-click, which must not select anything.
        If e.RowIndex < 0 OrElse dgvAyuda.CurrentRow Is Nothing Then Exit Sub
        Dim rowCliente As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
        ' Cells(0) is codlis by column index, even if the user has dragged the columns into
        ' another display order.
        codigolis = rowCliente.Cells(0).Value
        Me.Close()
    End Sub

    Sub FILTRAR()
        Dim Conect = New SqlClient.SqlConnection(StrCon)
        Dim ConsultaSQL As String
        Dim Consulta As SqlClient.SqlCommand
        Dim DataAdapter As SqlClient.SqlDataAdapter
        Dim DataSet As DataSet
        ConsultaSQL = ""
        Try
            Conect.Open()
            If Me.Tag = 1 Then
                ConsultaSQL = "SELECT codlis, nomlis, fecini, fecfin FROM invlistaencabezado"
            Else
                ConsultaSQL = "SELECT codlis, nomlis, fecini, fecfin FROM InvListaencabezadoRango"
            End If
            ' Blank or all-space search text adds no WHERE, so the whole table is listed again.
            If Trim(txtBuscar.Text) <> "" Then
                ' Column 0 filters codlis and 1 filters nomlis; columns 2 and 3 add no filter.
                ' Example: colum "1" with text "may" yields WHERE nomlis LIKE '%may%', matching
                ' anywhere in the name.
                Select Case colum
                    Case 0
                        ConsultaSQL += " WHERE codlis LIKE '%' + @buscar + '%'"
                    Case 1
                        ConsultaSQL += " WHERE nomlis LIKE '%' + @buscar + '%'"
                End Select
            End If
            ConsultaSQL += " ORDER BY codlis"
            Consulta = New SqlClient.SqlCommand(ConsultaSQL, Conect)
            ' The search text goes in as a parameter, and the % wildcards are joined to it in the
            ' SQL.
            Consulta.Parameters.AddWithValue("@buscar", Trim(txtBuscar.Text))
            DataAdapter = New SqlClient.SqlDataAdapter
            DataAdapter.SelectCommand = Consulta
            DataSet = New DataSet
            DataAdapter.Fill(DataSet)
            dgvAyuda.DataSource = DataSet.Tables(0)
            FormatGrid()
            Pn_Buscar.Visible = False
            dgvAyuda.Focus()
            Conect.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Conect.Close()
        End Try
    End Sub

    Private Sub txtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuscar.KeyPress
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Escape also returns the current row's code, just as Enter does.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            ' With an empty grid codigolis keeps whatever value it held before.
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim rowCliente As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
                codigolis = rowCliente.Cells(0).Value
            End If
            Me.Close()
        End If
    End Sub
End Class
