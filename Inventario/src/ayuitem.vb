''' <summary>
''' Item lookup dialog that lists active conitem rows (code and description) and returns the chosen
''' code through retornoInteger. On load it checks the connection, binds the rows and styles the
''' grid. Typing a printable character in the grid opens a search panel seeded with that key and
''' remembers the current column. Enter in the search box calls FILTRAR, which reloads the grid with
''' an exact code match for column 0 or a description substring match for column 1. A double-click,
''' or Enter or Escape in the grid, stores the current row's code and closes the form.
''' </summary>
Public Class ayuitem
    ''' <summary>
    ''' Column index of the cell that started a search. It is stored as text and compared with 0 and
    ''' 1 in FILTRAR.
    ''' </summary>
    Private colum As String

    ''' <summary>
    ''' Refers to the columns named codigo and descripcion, so it must run after DataSource is bound
    ''' to a query that returns them.
    ''' </summary>
    Private Sub FormatGrid()
        With Me.dgvAyuda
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
            .Font = New Drawing.Font("Tahoma", 8)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With

        With Me.dgvAyuda.Columns("codigo")
            .Width = 70
            .HeaderText = "Código"
        End With

        With Me.dgvAyuda.Columns("descripcion")
            .Width = 210
            .HeaderText = "Nombre"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    Private Sub ayuBodegas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.dgvAyuda.DataSource = Nothing
        ' If the connection check fails, the form closes before any query runs.
        If Not validar_coneccion(Me.Text, Me.Name + " " + sender.ToString) = True Then
            Me.Close()
            Exit Sub
        End If
        Dim xClsConexion As New ClsConexion()
        Dim sSql As String

        Dim xSqlConexion As New SqlClient.SqlConnection(StrCon)
        Try
            xSqlConexion.Open()
            sSql = "SELECT codigo, descripcion FROM conitem"
            sSql &= " WHERE activo = 1"
            Dim xSqlCom As New SqlClient.SqlCommand(sSql, xSqlConexion)
            Dim xSqlDat As New SqlClient.SqlDataAdapter
            xSqlDat.SelectCommand = xSqlCom
            Dim xDts As New DataSet
            xSqlDat.Fill(xDts)

            dgvAyuda.DataSource = xDts.Tables(0)
            Me.FormatGrid()
            xSqlConexion.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            xSqlConexion.Close()
        End Try
    End Sub

    Private Sub dgvAyuda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim row As DataGridViewRow
        Dim cols As Integer
        row = Me.dgvAyuda.CurrentRow
        ' With no current cell, cols stays 0, so the next search matches on code.
        If Me.dgvAyuda.CurrentCell IsNot Nothing Then
            cols = Me.dgvAyuda.CurrentCell.ColumnIndex
        End If
        Select Case e.KeyChar
            ' Covers the printable ASCII range from space through tilde. The pressed key becomes
            ' the first search character, with the caret placed after it so typing continues. For
            ' example, pressing "a" on a description cell leaves "a" in txtBuscar and sets colum
            ' to 1.
            Case " "c To "~"c
                colum = cols
                Pn_Buscar.Visible = True
                txtBuscar.Text = e.KeyChar
                txtBuscar.Focus()
                txtBuscar.SelectionStart = 1

        End Select
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        ' Double-clicking a header (RowIndex -1) or an empty grid returns nothing and leaves the
        ' form open.
        If e.RowIndex < 0 OrElse Me.dgvAyuda.CurrentRow Is Nothing Then Exit Sub
        Dim fila As DataGridViewRow = Me.dgvAyuda.Rows(Me.dgvAyuda.CurrentRow.Index)
        ' Cell 0 holds codigo and is converted to an integer when stored.
        retornoInteger = fila.Cells(0).Value

        Me.Close()
    End Sub

    Sub FILTRAR()
        Dim xClsConexion As New ClsConexion()
        xClsConexion.BDD_("Peldarex_" & rutempresa)


        Dim xSql As String
        Dim xSqlConexion As New SqlClient.SqlConnection(StrCon)
        xSql = ""
        Try
            xSqlConexion.Open()
            xSql = "SELECT codigo, descripcion FROM conitem "
            xSql &= " WHERE activo = 1"

            ' Blank search text adds no condition, so every active item comes back. Any colum
            ' value other than 0 or 1 also adds none.
            If Trim(txtBuscar.Text) <> "" Then
                Select Case colum
                    Case 0
                        xSql &= " AND codigo = @buscar"
                    Case 1
                        ' The text is concatenated inside SQL around the parameter. For example,
                        ' @buscar "a" matches any description that contains "a".
                        xSql &= " AND descripcion LIKE '%' + @buscar + '%'"
                End Select
            End If

            Dim xSqlCom As New SqlClient.SqlCommand(xSql, xSqlConexion)
            ' Added even when no condition uses it; an unused parameter does not change the
            ' result.
            xSqlCom.Parameters.AddWithValue("@buscar", Trim(txtBuscar.Text))
            Dim xSqlDat As New SqlClient.SqlDataAdapter
            xSqlDat.SelectCommand = xSqlCom
            Dim xDts As New DataSet
            xSqlDat.Fill(xDts)

            dgvAyuda.DataSource = xDts.Tables(0)
            Me.FormatGrid()
            Me.Pn_Buscar.Visible = False
            Me.dgvAyuda.Focus()
            xSqlConexion.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            xSqlConexion.Close()
        End Try
    End Sub

    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress
        ' Keys.Enter equals 13, the character code that Enter produces in KeyPress.
        If Asc(e.KeyChar) = Keys.Enter Then
            FILTRAR()
            Me.Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Escape also stores the current row's code before closing, just as Enter does.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            If Me.dgvAyuda.CurrentRow IsNot Nothing Then
                Dim fila As DataGridViewRow = Me.dgvAyuda.Rows(Me.dgvAyuda.CurrentRow.Index)
                retornoInteger = fila.Cells(0).Value
            End If
            Me.Close()
        End If
    End Sub
End Class
