''' <summary>
''' A lookup dialog that lists subfamily codes and names from InvSubFamilia, limited to the family
''' in codigofam when that value is non-empty, and returns the chosen code through codigosub before
''' closing. Load fills the grid. Typing a printable character in the grid opens a search panel
''' seeded with that character and remembers the current column; Enter in the search box then runs
''' FILTRAR, which re-queries with a substring match on that column. Both queries bind a new
''' DataTable and then call FormatGrid. A double-click, Enter or Escape on the grid records the
''' current row's code and closes the form.
''' </summary>
Public Class ayuSubFamilias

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

        ' Columns are looked up by the names the SELECT returns, so this must run after DataSource
        ' is bound; before binding these lookups find no column.
        With dgvAyuda.Columns("codsub")
            .Width = 70
            .HeaderText = "Código"
        End With

        With dgvAyuda.Columns("nomsub")
            .Width = 210
            .HeaderText = "Nombre"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

    End Sub

    Private Sub AyuSubFamilias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            dgvAyuda.DataSource = Nothing
            Dim sql As String = "  SELECT codsub, nomsub FROM InvSubFamilia"
            ' An empty codigofam applies no family filter, so every subfamily is listed.
            If codigofam <> "" Then
                sql = sql & " WHERE codfam = @codfam"
            End If
            Using cn As New SqlClient.SqlConnection(StrCon)
            cn.Open()
            Dim da As New SqlClient.SqlDataAdapter(sql, cn)
            If codigofam <> "" Then
                da.SelectCommand.Parameters.AddWithValue("@codfam", codigofam)
            End If
            Dim dt As New DataTable
            da.Fill(dt)
            dgvAyuda.DataSource = dt
            FormatGrid()
            cn.Close()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        Dim fila As DataGridViewRow
        ' A negative RowIndex means the header was double-clicked, which selects nothing.
        If e.RowIndex < 0 OrElse Me.dgvAyuda.CurrentRow Is Nothing Then Exit Sub
        fila = Me.dgvAyuda.Rows(Me.dgvAyuda.CurrentRow.Index)
        ' Cells(0) is always codsub, even if the user drags columns to a new display position,
        ' because Cells is indexed by column Index, not DisplayIndex.
        codigosub = fila.Cells(0).Value
        Me.Close()
    End Sub

    ''' <summary>
    ''' Holds the column index where the search started; FILTRAR compares it with 0 (code) and 1
    ''' (name).
    ''' </summary>
    Dim colum As String
    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress

        Dim fila As DataGridViewRow = Me.dgvAyuda.CurrentRow
        Dim columna As Integer = If(Me.dgvAyuda.CurrentCell Is Nothing, 0, Me.dgvAyuda.CurrentCell.ColumnIndex)

        Select Case AscW(e.KeyChar)
            ' Only printable ASCII opens the search, so control keys such as Enter, Escape and
            ' Backspace keep their grid behaviour.
            Case 32 To 126
                colum = columna
                Pn_Buscar.Visible = True
                txtBuscar.Text = e.KeyChar
                txtBuscar.Focus()
                ' Puts the caret after the seeded character, so the next keystrokes append to it
                ' instead of replacing it.
                txtBuscar.SelectionStart = 1
        End Select

    End Sub

    Sub FILTRAR()
        Dim sql As String = ""
        Try
            ' Blank search text restores the full list, still limited by family.
            If Trim(txtBuscar.Text) = "" Then

                sql = "SELECT codsub, nomsub FROM InvSubFamilia"
                If codigofam <> "" Then
                    sql = sql & " WHERE codfam = @codfam"
                End If
            Else
                Select Case colum
                    Case 0 'Codigo
                        sql = "SELECT codsub, nomsub FROM InvSubFamilia"
                        ' Substring match, e.g. searching "12" matches codes "A123" and "120".
                        sql = sql & " WHERE codsub LIKE '%' + @buscar + '%'"
                        If codigofam <> "" Then
                            sql = sql & " AND codfam = @codfam"
                        End If
                    Case 1 'Nombre
                        sql = "SELECT codsub, nomsub FROM InvSubFamilia"
                        sql = sql & " WHERE nomsub LIKE '%' + @buscar + '%'"
                        If codigofam <> "" Then
                            sql = sql & " AND codfam = @codfam"
                        End If
                End Select
            End If

            Using cn As New SqlClient.SqlConnection(StrCon)
            cn.Open()
            Dim da As New SqlClient.SqlDataAdapter(sql, cn)
            da.SelectCommand.Parameters.AddWithValue("@buscar", txtBuscar.Text.Trim)
            If codigofam <> "" Then
                da.SelectCommand.Parameters.AddWithValue("@codfam", codigofam)
            End If
            Dim dt As New DataTable
            da.Fill(dt)
            dgvAyuda.DataSource = dt
            FormatGrid()
            Pn_Buscar.Visible = False
            dgvAyuda.Focus()
            cn.Close()
            End Using

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuscar.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            FILTRAR()
            ' FILTRAR hides the panel only when its query succeeds, so this also closes it after a
            ' failed query.
            Pn_Buscar.Visible = False

        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvAyuda.KeyDown

        ' Escape does not cancel: like Enter, it returns the current row's code.
        If (e.KeyCode = Keys.Enter) Or (e.KeyCode = Keys.Escape) Then
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim Frow As DataGridViewRow
                Frow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
                ' Unlike the double-click path, the code is trimmed here.
                codigosub = Frow.Cells(0).Value.ToString.Trim
            End If
            Me.Close()
        End If

    End Sub
End Class
