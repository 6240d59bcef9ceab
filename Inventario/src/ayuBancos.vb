' Shows a read-only lookup grid of banks (code and name) from the Contabilidad database and lets
' the user pick one, storing its code in codigoban and closing the form. On load the full list is
' bound and FormatGrid styles it. Typing a printable character in the grid opens a search panel
' seeded with that character and remembers which column was active. Enter in the search box runs
' FILTRAR, which re-queries with a LIKE on that column and rebinds the grid. A double-click on a
' data row, or Enter or Escape in the grid, ends the lookup.
Imports System.Data.SqlClient
Public Class ayuBancos
    ''' <summary>
    ''' Holds, as text, the grid column index that was active when the search panel opened; FILTRAR
    ''' compares it with 0 (codban) and 1 (nomban) to pick the filtered column.
    ''' </summary>
    Private colum As String

    ''' <summary>
    ''' Columns are addressed by the names the query returns, so this must run after DataSource is
    ''' bound; each rebind regenerates the columns, which is why both the load and FILTRAR call it
    ''' again.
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
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Font = New System.Drawing.Font("Tahoma", 8.0!)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With

        With dgvAyuda.Columns.Item("codban")
            .Width = 70
            .HeaderText = "Código"
        End With

        With dgvAyuda.Columns.Item("nomban")
            .Width = 210
            .HeaderText = "Nombre"
        End With
    End Sub

    Private Sub ayuBodegas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' When validar_coneccion reports failure, the form closes before any query is attempted.
        If Not validar_coneccion(Me.Text, Me.Name & " " & sender.ToString) Then
            Me.Close()
            Exit Sub
        End If

        ' BDD_ is called with the database name before StrCon is read to build the connection.
        Dim pcnx As New ClsConexion
        pcnx.BDD_("Contabilidad")

        'Conexion y Sentencia SQL, para llenar la grilla.
        Dim Cn As New SqlConnection(StrCon)
        Dim Sql As String
        Dim dts As DataSet
        Dim dta As SqlDataAdapter

        Try
            Cn.Open()
            'primer listado
            Sql = "SELECT codban, nomban FROM Bancos"

            Dim Cmd As New SqlCommand(Sql, Cn)
            dta = New SqlDataAdapter
            dta.SelectCommand = Cmd
            dts = New DataSet
            dta.Fill(dts)
            ' Columns are generated from the table, so codban lands at index 0 and nomban at index
            ' 1; the selection handlers read Cells(0) as the bank code.
            dgvAyuda.DataSource = dts.Tables(0)

            Call FormatGrid()
            Cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Cn.Close()
        End Try
    End Sub

    Private Sub dgvAyuda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim DGVR As DataGridViewRow = dgvAyuda.CurrentRow
        ' With no current cell, the search defaults to column 0, the code.
        Dim i As Integer = If(dgvAyuda.CurrentCell Is Nothing, 0, dgvAyuda.CurrentCell.ColumnIndex)
        Select Case e.KeyChar
            ' Only printable ASCII starts a search; Enter and Escape are left to KeyDown.
            Case Chr(32) To Chr(126)
                colum = CStr(i)
                Pn_Buscar.Visible = True
                txtBuscar.Text = e.KeyChar
                txtBuscar.Focus()
                ' The caret goes after the seeded character so the next keystrokes append to it;
                ' typing "b" on a name cell leaves colum "1" and txtBuscar "b".
                txtBuscar.SelectionStart = 1
        End Select
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        'procedimiento 1: tecla ENTER y DOBLE CLICK para seleccionar el resultado del filtro.
        If e.RowIndex < 0 Then Exit Sub
        Dim DGVR As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
        ' This reads CurrentRow, not e.RowIndex; header double-clicks are ignored above.
        codigoban = CStr(DGVR.Cells(0).Value)
        Me.Close()
    End Sub

    'busqueda rapida
    Public Sub FILTRAR()
        Dim pcnx As New ClsConexion
        pcnx.BDD_("Contabilidad")

        Dim Cn As New SqlConnection(StrCon)
        Dim sql As String = ""
        Dim dta As SqlDataAdapter
        Dim dts As DataSet
        Try
            Cn.Open()
            sql = "SELECT codban, nomban FROM Bancos"

            ' Empty or all-space text adds no WHERE clause, so the @buscar parameter goes unused
            ' and the full list returns.
            If Trim(txtBuscar.Text) <> "" Then
                Select Case colum
                    Case 0 'codigo de bco
                        sql = sql & " WHERE codban LIKE @buscar"
                    Case 1 'nombre de bco
                        sql = sql & " WHERE nomban LIKE @buscar"
                End Select
            End If
            Dim cmd As New SqlCommand(sql, Cn)
            ' The % on both sides makes a contains match: "nac" becomes "%nac%" and matches that
            ' text anywhere in the chosen column.
            cmd.Parameters.AddWithValue("@buscar", "%" & Trim(txtBuscar.Text) & "%")
            dta = New SqlDataAdapter
            dta.SelectCommand = cmd
            dts = New DataSet
            dta.Fill(dts)
            dgvAyuda.DataSource = dts.Tables(0)

            FormatGrid()

            Pn_Buscar.Visible = False
            ' Focus returns to the grid so Enter or Escape there picks from the filtered rows.
            dgvAyuda.Focus()

            Cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Cn.Close()
        End Try
    End Sub

    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            FILTRAR()

            ' FILTRAR hides the panel only on success; this also hides it after an error has been
            ' reported.
            Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Escape takes the current row's code just as Enter does; with no current row, codigoban
        ' keeps whatever value it already had.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim DGVR As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
                codigoban = CStr(DGVR.Cells(0).Value)
            End If
            Me.Close()
        End If
    End Sub
End Class
