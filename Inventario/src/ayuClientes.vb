' Shows a read-only lookup grid of accounts from conCtacte and passes the picked code back through
' the shared codigocte variable as the form closes. The global rutProveedorOrden flag chooses
' which tipo values are listed and sets the title. Load runs the first query. Typing a printable
' key in the grid opens the search panel and remembers the current column in colum. Enter in
' txtBuscar then calls FILTRAR, which reruns the query with a LIKE filter on that column.
' FormatGrid runs after every rebind, since it styles columns and rows of the newly bound table.
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Public Class ayuClientes

    ''' <summary>
    ''' Holds the column index as text ("0" or "1"), set when a search starts; FILTRAR's Select Case
    ''' compares against these strings.
    ''' </summary>
    Dim colum As String
    Public lookup As Boolean = False
    Public frmorigen As Form
    Public Grillaorigen As DataGridView
    ''' <summary>
    ''' Reset to 0 at the start of each cell double-click; the Enter/Escape path leaves it
    ''' unchanged.
    ''' </summary>
    Public rutcliente As Integer = 0

    ''' <summary>
    ''' Looks up columns by name, so it needs a bound table with rutcte, nomcte and status, and must
    ''' follow each DataSource assignment.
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
            .Font = New System.Drawing.Font("Tahoma", 8)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With

        With dgvAyuda.Columns("rutcte")
            .Width = 70
            .HeaderText = "Rut"
        End With

        With dgvAyuda.Columns("nomcte")
            .Width = 210
            .HeaderText = "Nombre"
        End With

        With dgvAyuda.Columns("status")
            .Width = 210
            .HeaderText = "Nombre"
            .Visible = False
        End With

        ' Rows with status 2 are painted red; status 1 never appears because every query excludes
        ' it, and rows with a null status keep the default colors.
        For Each fila As DataGridViewRow In dgvAyuda.Rows
            If IsDBNull(fila.Cells("status").Value) = False Then
                If fila.Cells("status").Value = 2 Then fila.DefaultCellStyle.BackColor = Color.Red
            End If
        Next

    End Sub

    Private Sub ayuClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If the check fails the form closes before any query runs.
        If validar_coneccion(Me.Text, Me.Name & " " & sender.ToString()) = False Then Me.Close() : Exit Sub

        If rutProveedorOrden Then
            Me.Text = "Lista Proveedores"
        Else
            Me.Text = "Lista Clientes"
        End If

        With New ClsConexion
            .BDD_("Contabilidad")
        End With

        Dim sqlConn As New SqlConnection(strCon)
        Try
            sqlConn.Open()
            Dim Str As String

            ' The same base query appears again in FILTRAR, so a change to the column list or
            ' filters must be made in both places.
            Str = "SELECT rutcte, nomcte, status FROM conCtacte"

            If rutProveedorOrden Then
                Str = Str & " WHERE (tipo = 2 OR tipo = 9) AND status <> 1"
            Else
                Str = Str & " WHERE (tipo = 1 OR tipo = 9) AND status <> 1"
            End If

            Str = Str & " ORDER BY rutcte"

            Dim sqlCmd As New SqlCommand(Str, sqlConn)
            Dim sqlDa As New SqlDataAdapter
            sqlDa.SelectCommand = sqlCmd
            Dim dts As New DataSet
            sqlDa.Fill(dts)

            ' Fill returns one result set, so Tables(0) holds every row.
            dgvAyuda.DataSource = dts.Tables(0)

            FormatGrid()

            sqlConn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs even when Open or Fill throws; in that case the error only goes to a message
            ' box and the grid keeps its previous contents.
            sqlConn.Dispose()
        End Try
    End Sub

    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress

        Dim fila As DataGridViewRow = dgvAyuda.CurrentRow
        Dim colIndex As Int32

        ' With no current cell the exception is swallowed and colIndex stays 0, so the search
        ' falls back to the rutcte column.
        Try
            colIndex = dgvAyuda.CurrentCell.ColumnIndex
        Catch ex As Exception
        End Try

        Select Case e.KeyChar
            ' Space through tilde is the printable ASCII range, so the first typed character seeds
            ' the search text; for example, pressing "a" on the nomcte column sets colum to "1"
            ' and shows "a" in txtBuscar.
            Case " "c To "~"c
                colum = colIndex
                Pn_Buscar.Visible = True
                txtBuscar.Text = e.KeyChar
                txtBuscar.Focus()
                ' Places the caret after the seeded character so further typing appends to it.
                txtBuscar.SelectionStart = 1
        End Select
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick

        Dim colIndex As Integer = e.ColumnIndex
        Dim rowIndex As Integer = e.RowIndex
        rutcliente = 0
        ' Header cells report index -1, so double-clicks on headers return nothing and do not
        ' close the form.
        If colIndex >= 0 And rowIndex >= 0 Then

            'Codigo
            Dim vKey As Integer = dgvAyuda.Rows(rowIndex).Cells(0).Value
            ' Cells(0) is rutcte because it comes first in the SELECT, and the column index does
            ' not change when the user reorders columns, so vKey and rutcliente hold the same
            ' value.
            rutcliente = dgvAyuda.Rows(rowIndex).Cells("rutcte").Value

            ' Retornamos
            codigocte = vKey.ToString()
            Me.Close()
        End If

    End Sub

    Public Sub FILTRAR()
        With New ClsConexion
            .BDD_("Contabilidad")
        End With

        Dim sqlConn As New SqlConnection(strCon)
        Dim Str As String = ""
        Try
            sqlConn.Open()
            ' A blank search reloads the unfiltered list.
            If Trim(txtBuscar.Text) = "" Then
                Str = "SELECT rutcte, nomcte, status FROM conCtacte"
                If rutProveedorOrden Then
                    Str = Str & " WHERE (tipo = 2 OR tipo = 9) AND status <> 1"
                Else
                    Str = Str & " WHERE (tipo = 1 OR tipo = 9) AND status <> 1"
                End If

                Str = Str & " ORDER BY rutcte"
            Else
                Select Case colum
                    Case "0" ' CODIGO
                        Str = "SELECT rutcte, nomcte, status FROM conCtacte"
                        If rutProveedorOrden Then
                            Str = Str & " WHERE (tipo = 2 OR tipo = 9) AND status <> 1"
                        Else
                            Str = Str & " WHERE (tipo = 1 OR tipo = 9) AND status <> 1"
                        End If
                        Str = Str & " AND rutcte LIKE @buscar"
                        Str = Str & " ORDER BY rutcte"
                    Case "1" 'DESCRIPCION
                        Str = "SELECT rutcte, nomcte, status FROM conCtacte"
                        If rutProveedorOrden Then
                            Str = Str & " WHERE (tipo = 2 OR tipo = 9) AND status <> 1"
                        Else
                            Str = Str & " WHERE (tipo = 1 OR tipo = 9) AND status <> 1"
                        End If
                        Str = Str & " AND nomcte LIKE @buscar"
                        Str = Str & " ORDER BY rutcte"
                End Select
            End If

            Dim sqlCmd As New SqlCommand(Str, sqlConn)
            ' The trimmed text is wrapped in wildcards, so "ana" becomes "%ana%" and matches
            ' anywhere in the value; the parameter is added even when the blank-search query does
            ' not use it.
            sqlCmd.Parameters.AddWithValue("@buscar", "%" & txtBuscar.Text.Trim() & "%")
            Dim sqlDa As New SqlDataAdapter
            sqlDa.SelectCommand = sqlCmd
            Dim dts As New DataSet
            sqlDa.Fill(dts)

            dgvAyuda.DataSource = dts.Tables(0)

            FormatGrid()
            Pn_Buscar.Visible = False
            dgvAyuda.Focus()

            sqlConn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            sqlConn.Dispose()
        End Try
    End Sub

    Private Sub txtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuscar.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            FILTRAR()
            ' Hides the panel here as well, so it also closes when FILTRAR throws before hiding
            ' it.
            Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Enter and Escape behave the same: both return the current row's first cell and close the
        ' form.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            ' With an empty grid there is no current row, so codigocte keeps whatever value it
            ' held before.
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim row As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
                codigocte = CStr(row.Cells(0).Value)
            End If
            Me.Close()
        End If
    End Sub

End Class
