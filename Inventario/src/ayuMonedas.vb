''' <summary>
''' A lookup form that loads currency codes and names from the ConMonedas table into a read-only
''' grid, lets the user type to search the current column, and passes the chosen code back through
''' codigomon before closing. The load and FILTRAR both call cnn.BDD_ with "Contabilidad", open a
''' connection from StrCon, fill a DataSet from a fresh query, bind its first table, and then run
''' FormatGrid. The field colum carries the column index from the grid's key press to FILTRAR, which
''' uses it to choose the LIKE clause.
''' </summary>
Public Class ayuMonedas
    ''' <summary>
    ''' Column index captured when a search starts, kept as text; it is read back through Val and
    ''' compared with 0 and 1 in FILTRAR.
    ''' </summary>
    Private colum As String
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

        ' Columns are found by name, so FormatGrid only works after a query returning codmon and
        ' nommon has been bound.
        With dgvAyuda.Columns.Item("codmon")
            .Width = 70
            .HeaderText = "Código"
        End With

        With dgvAyuda.Columns.Item("nommon")
            .Width = 210
            .HeaderText = "Nombre"
        End With
    End Sub
    Private Sub ayuMonedas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' If validation fails, the form closes before any database work.
        If Not validar_coneccion(Me.Text, Name & " " & sender.ToString) Then Me.Close() : Exit Sub
        Dim cnn As New ClsConexion
        cnn.BDD_("Contabilidad")
        Dim Str As String
        Dim Cnx As New SqlClient.SqlConnection(StrCon)

        Try
            Cnx.Open()

            Str = "SELECT codmon, nommon FROM ConMonedas"
            Dim Cmd As New SqlClient.SqlCommand(Str, Cnx)
            Dim Adp As New SqlClient.SqlDataAdapter
            Adp.SelectCommand = Cmd
            Dim Ds As New DataSet
            Adp.Fill(Ds)
            dgvAyuda.DataSource = Ds.Tables(0)
            ' Formatting runs after binding because the column lookups need the columns that
            ' binding creates.
            Me.FormatGrid()
            Cnx.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Cnx.Close()
        End Try
    End Sub

    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim FilaActual As DataGridViewRow = dgvAyuda.CurrentRow
        ' With no current cell, the last stored index is reused; Val of an unset colum gives 0,
        ' the code column.
        Dim ColumnaActual As Integer = If(dgvAyuda.CurrentCell Is Nothing, CInt(Val(colum)), dgvAyuda.CurrentCell.ColumnIndex)
        Select Case e.KeyChar
            ' Any printable ASCII key opens the search panel seeded with that character, and the
            ' caret goes after it so typing continues. For example, pressing "E" on the name
            ' column stores "1" and shows "E".
            Case " "c To "~"c
                colum = ColumnaActual
                Pn_Buscar.Visible = True
                txtBuscar.Text = e.KeyChar
                txtBuscar.Focus()
                txtBuscar.SelectionStart = 1
        End Select
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        ' Double-clicking a header gives RowIndex -1, which is ignored.
        If e.RowIndex < 0 OrElse dgvAyuda.CurrentRow Is Nothing Then Exit Sub
        Dim FilaActual As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
        ' Cells(0) is codmon because the query selects it first; reordering columns on screen does
        ' not change this index.
        codigomon = FilaActual.Cells(0).Value
        Me.Close()
    End Sub
    Public Sub FILTRAR()
        Dim cnn As New ClsConexion
        cnn.BDD_("Contabilidad")

        Dim Cnx As New SqlClient.SqlConnection(StrCon)
        Dim str As String = ""
        Try
            Cnx.Open()
            ' A blank search reloads every row; the @buscar parameter is still added but has no
            ' placeholder in this query.
            If Trim(txtBuscar.Text) = "" Then
                str = "SELECT codmon, nommon FROM ConMonedas"
            Else
                Select Case colum
                    Case 0
                        str = "SELECT codmon, nommon FROM ConMonedas "
                        ' The term is wrapped in % on both sides, so "US" matches any code
                        ' containing US. The value is passed as a parameter, not joined into the
                        ' SQL text.
                        str += "WHERE codmon LIKE '%' + @buscar + '%'"
                    Case 1
                        str = "SELECT codmon, nommon FROM ConMonedas "
                        str += "WHERE nommon LIKE '%' + @buscar + '%'"
                End Select
            End If
            Dim Cmd As New SqlClient.SqlCommand(str, Cnx)
            Cmd.Parameters.AddWithValue("@buscar", txtBuscar.Text.Trim)
            Dim Adp As New SqlClient.SqlDataAdapter
            Adp.SelectCommand = Cmd
            Dim Ds As New DataSet
            Adp.Fill(Ds)
            dgvAyuda.DataSource = Ds.Tables(0)
            Me.FormatGrid()
            Pn_Buscar.Visible = False
            dgvAyuda.Focus()
            Cnx.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Cnx.Close()
        End Try
    End Sub

    Private Sub txtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuscar.KeyPress
        ' Chr(13) is Enter, which runs the filter.
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Enter and Escape both store the current row's code before closing.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim FilaActual As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
                codigomon = FilaActual.Cells(0).Value
            End If
            Me.Close()
        End If
    End Sub

End Class
