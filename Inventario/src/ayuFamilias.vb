''' <summary>
''' Shows a lookup dialog that lists every InvFamilia record by code and name and lets the user pick
''' one into codigofam. On load the grid is filled and formatted. Typing a printable key in the grid
''' opens a search panel seeded with that key and remembers the active column. Enter in the search
''' box then calls FILTRAR to requery with a LIKE match on that column. A double-click, or Enter or
''' Escape in the grid, stores the first cell of the chosen row and closes the form.
''' </summary>
Public Class ayuFamilias

    ''' <summary>
    ''' Index of the grid column that was current when the search began, set by dgvAyuda_KeyPress
    ''' and read by FILTRAR; the Int32 is stored here as a String by implicit conversion.
    ''' </summary>
    Dim colum As String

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
        ' Columns are looked up by name, so they must already exist from the bound DataTable;
        ' calling FormatGrid before binding would leave these lookups with Nothing.
        With dgvAyuda.Columns("codfam")
            .Width = 70
            .HeaderText = "Código"
        End With
        With dgvAyuda.Columns("nomfam")
            .Width = 210
            .HeaderText = "Nombre"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    Private Sub ayuFamilias_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim cls As New ClsConexion
        Try

            dgvAyuda.DataSource = Nothing
            Dim sql As String
            Using conn As New System.Data.SqlClient.SqlConnection(StrCon)
            conn.Open()
            sql = "SELECT codfam, nomfam FROM InvFamilia"
            Dim da As New System.Data.SqlClient.SqlDataAdapter(sql, conn)
            Dim dt As New DataTable
            da.Fill(dt)
            dgvAyuda.DataSource = dt
            ' Runs after DataSource is set, because only then are the codfam and nomfam columns
            ' generated.
            FormatGrid()

            conn.Close()
            End Using

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        ' Clicks on the column header give a RowIndex of -1, which has no data row to read.
        If e.RowIndex < 0 Then Exit Sub
        Dim drAyuda As DataGridViewRow = dgvAyuda.Rows(e.RowIndex)
        ' The value is stored as it is, without the trimming the Enter and Escape path applies.
        codigofam = drAyuda.Cells(0).Value
        Me.Close()
    End Sub


    Private Sub dgvAyuda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim dr As DataGridViewRow = dgvAyuda.CurrentRow
        Dim col As Int32 = If(dgvAyuda.CurrentCell Is Nothing, 0, dgvAyuda.CurrentCell.ColumnIndex)
        Select Case e.KeyChar
            ' Only printable ASCII from space to tilde opens the search, so Enter, Escape and
            ' Backspace keep their grid behaviour.
            Case " "c To "~"c
                colum = col
                Pn_Buscar.Visible = True
                txtBuscar.Text = e.KeyChar
                txtBuscar.Focus()
                ' Puts the caret after the seeded character, so the next keystroke appends to it
                ' rather than replacing it.
                txtBuscar.SelectionStart = 1
        End Select
    End Sub

    Public Sub FILTRAR()
        Dim strsql As String = "SELECT codfam, nomfam FROM InvFamilia"

        ' Blank or whitespace-only text reloads the full list.
        If Trim(txtBuscar.Text) = "" Then
            strsql = "SELECT codfam, nomfam FROM InvFamilia"

        Else
            ' For example, typing "ab" while the name column is current and pressing Enter gives
            ' WHERE nomfam LIKE '%ab%'.
            Select Case colum
                Case 0
                    strsql = "  SELECT codfam, nomfam FROM InvFamilia"
                    strsql = strsql & " WHERE codfam LIKE '%' + @buscar + '%'"

                Case 1
                    strsql = "  SELECT codfam, nomfam FROM InvFamilia"
                    strsql = strsql & " WHERE nomfam LIKE '%' + @buscar + '%'"
            End Select
        End If

        Try
            Using conn1 As New System.Data.SqlClient.SqlConnection(StrCon)
            conn1.Open()
            Dim da As New System.Data.SqlClient.SqlDataAdapter(strsql, conn1)
            ' The percent signs are joined inside SQL, so the typed text stays a parameter value;
            ' the query without a filter simply ignores it.
            da.SelectCommand.Parameters.AddWithValue("@buscar", Trim(txtBuscar.Text))
            Dim dt As New DataTable
            da.Fill(dt)
            Me.dgvAyuda.DataSource = dt
            conn1.Close()
            End Using
            ' Hides the panel and returns focus so the grid's selection keys work again.
            Me.Pn_Buscar.Visible = False
            Me.dgvAyuda.Focus()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Escape also picks the current row; it closes without a choice only when the grid is empty.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim drAyuda As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
                ' Trimmed here, unlike the double-click path.
                codigofam = drAyuda.Cells(0).Value.ToString.Trim
            End If
            Me.Close()

        End If
    End Sub

End Class
