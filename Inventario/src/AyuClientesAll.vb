' Lets the user pick a customer account from a grid of conCtacte rows whose tipo is 1 or 9. Typing
' a printable key in the grid opens a search panel, and pressing Enter there runs FILTRAR, which
' requeries by name or rut depending on the column remembered in colum. Double-clicking a cell, or
' pressing Enter or Escape in the grid, stores the chosen row's rut in codigocte and closes the
' form. FormatGrid runs again after every rebind because the columns come from each new table.
Imports System.Data.SqlClient

Public Class ayuClientesAll
    ''' <summary>
    ''' Index of the grid column that was active when the search began, kept as text; FILTRAR reads
    ''' it to choose the searched field, 0 for nomcte and 1 for rutcte.
    ''' </summary>
    Dim colum As String
    ''' <summary>
    ''' Styles the grid and its rutcte, nomcte and status columns by name, so it must run after
    ''' DataSource is set; any exception, such as a missing column, stops formatting at that point
    ''' without a message.
    ''' </summary>
    Private Sub FormatGrid()
        Try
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
            With dgvAyuda.Columns.Item("rutcte")
                .Width = 100
                .HeaderText = "Rut"
            End With
            With dgvAyuda.Columns.Item("nomcte")
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .HeaderText = "Nombre"
            End With
            With dgvAyuda.Columns.Item("status")
                .Width = 10
                .HeaderText = "Nombre"
                .Visible = False
            End With
            ' Rows whose status is 2 are painted red, while rows with a null status keep the
            ' alternating colours.
            For Each Row As DataGridViewRow In dgvAyuda.Rows
                If Not IsDBNull(Row.Cells("status").Value) Then
                    If Row.Cells("status").Value = 2 Then
                        Row.DefaultCellStyle.BackColor = Color.Red
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Fills the grid with the first 200 matching accounts ordered by name, using StrCon as it
    ''' stands; errors are shown in a message box.
    ''' </summary>
    Private Sub ayuClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim vcCon As New ClsConexion, SQL As String
        Dim CoNNectdb As New SqlConnection(StrCon)
        Try
            CoNNectdb.Open()
            SQL = "SELECT TOP(200) nomcte, rutcte, status FROM conCtacte"
            SQL = SQL + " WHERE (tipo = 1 OR tipo = 9)"
            SQL = SQL + " ORDER BY nomcte"
            Dim AdapTador As New SqlDataAdapter(SQL, CoNNectdb)
            Dim DS As New DataSet
            AdapTador.Fill(DS)
            CoNNectdb.Close()
            CoNNectdb.Dispose()
            ' The column order in the SELECT fixes the indexes used elsewhere: nomcte is 0, rutcte
            ' is 1 and status is 2.
            dgvAyuda.DataSource = DS.Tables(0)
            FormatGrid()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            CoNNectdb.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Starts a search from a typed character; if reading the current cell fails, B stays 0 and the
    ''' search uses the name column.
    ''' </summary>
    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim A As DataGridViewRow, B As Integer
        Try
            A = dgvAyuda.CurrentRow
            B = dgvAyuda.CurrentCell.ColumnIndex

        Catch ex As Exception
        End Try
        Dim Tecla As Char = e.KeyChar
        ' Only printable ASCII from space to tilde opens the panel; the typed character seeds the
        ' search box, with the caret placed after it so typing continues.
        If Tecla >= " "c AndAlso Not (Tecla > "~"c) Then
            colum = B
            Pn_Buscar.Visible = True
            txtBuscar.Text = e.KeyChar
            txtBuscar.Focus()
            txtBuscar.SelectionStart = 1
        End If

    End Sub

    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        Dim columnaSeleccionada As Integer = e.ColumnIndex
        Dim renglonSeleccionado As Integer = e.RowIndex

        ' Header clicks give a row index of -1 and are ignored.
        If (columnaSeleccionada >= 0 And renglonSeleccionado >= 0) Then
            ' Cell 1 is rutcte; it is converted to an integer and back to text, so a value such as
            ' "0123" becomes "123".
            codigocte = CInt(dgvAyuda.Rows.Item(renglonSeleccionado).Cells(1).Value).ToString
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Calls BDD_("Contabilidad") before reading StrCon, requeries, then rebinds, reformats, hides
    ''' the search panel and returns focus to the grid.
    ''' </summary>
    Public Sub FILTRAR()
        Dim vcCon As New ClsConexion, SQL As String
        vcCon.BDD_("Contabilidad")
        Dim CoNNectdb As New SqlConnection(StrCon)
        SQL = ""
        Try
            CoNNectdb.Open()
            ' A blank search restores the 200-row list, but ordered by rut rather than by name.
            If Trim(txtBuscar.Text) = "" Then
                SQL = "SELECT  TOP(200) nomcte, rutcte, status FROM conCtacte"
                SQL = SQL + " WHERE (tipo = 1 OR tipo = 9)"
                SQL = SQL + " ORDER BY rutcte"
            Else
                ' Only column indexes 0 and 1 produce a query, and these searches have no TOP
                ' limit.
                Select Case colum
                    Case 1
                        SQL = "SELECT nomcte, rutcte, status FROM conCtacte"
                        SQL = SQL + " WHERE (tipo = 1 OR tipo = 9)"
                        ' The search text is passed as a parameter and wrapped in wildcards, so
                        ' "12" matches both "12345" and "9912".
                        SQL = SQL + "AND rutcte LIKE '%' + @buscar + '%'"
                        SQL = SQL + " ORDER BY rutcte"
                    Case 0
                        SQL = "SELECT nomcte, rutcte, status FROM conCtacte"
                        SQL = SQL + " WHERE (tipo = 1 OR tipo = 9)"
                        SQL = SQL + "AND nomcte LIKE '%' + @buscar + '%'"
                        SQL = SQL + " ORDER BY nomcte"
                End Select
            End If
            Dim AdapTador As New SqlDataAdapter(SQL, CoNNectdb)
            AdapTador.SelectCommand.Parameters.AddWithValue("@buscar", txtBuscar.Text.Trim)
            Dim DS As New DataSet
            AdapTador.Fill(DS)
            dgvAyuda.DataSource = DS.Tables(0)
            FormatGrid()
            Pn_Buscar.Visible = False
            dgvAyuda.Focus()
            CoNNectdb.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            CoNNectdb.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Enter runs the filter, and the panel is hidden here as well as inside FILTRAR.
    ''' </summary>
    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress
        '--------SI SE PRESIONA ENTER SE GOLPEA 1 VEZ-------------
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            Pn_Buscar.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Enter and Escape both confirm the current row; if no row is current, the exception sets
    ''' codigocte to 0 before the form closes.
    ''' </summary>
    Private Sub dgvAyuda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAyuda.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            Try
                Dim fila As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
                codigocte = fila.Cells(1).Value
            Catch ex As Exception
                codigocte = 0
            End Try
            Me.Close()
        End If

    End Sub

    Private Sub ayuClientesAll_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub
End Class
