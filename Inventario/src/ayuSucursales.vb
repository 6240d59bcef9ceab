' Shows a read-only lookup grid of branches (code and name) from the alremex database and lets the
' user pick one, storing its code in codigosuc before closing. Loading binds the full Sucursales
' list and styles it through FormatGrid. A printable keystroke in the grid opens a search panel,
' seeded with that character, and records the active column in colum. Enter in the search box
' calls FILTRAR, which rebuilds the query with a LIKE on that column and rebinds the grid. A
' double-click on a cell, or Enter or Escape in the grid, ends the lookup.
Imports System.Data.SqlClient
Public Class ayuSucursales
    ''' <summary>
    ''' Column index, as text, that FILTRAR uses to choose between codsuc (0) and nomsuc (1).
    ''' </summary>
    Private colum As String

    ''' <summary>
    ''' Looks columns up by the query's names, so it only works once the grid is bound, and it must
    ''' be repeated after each rebind.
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

        With dgvAyuda.Columns.Item("codsuc")
            .Width = 70
            .HeaderText = "Código"
        End With

        With dgvAyuda.Columns.Item("nomsuc")
            .Width = 210
            .HeaderText = "Nombre"
        End With
    End Sub

    Private Sub ayuProveedores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not validar_coneccion(Me.Text, Me.Name & " " & sender.ToString) Then
            Me.Close()
            Exit Sub
        End If

        Dim pcnx As New ClsConexion
        ' BDD_ receives the database name before StrCon is read for the connection.
        pcnx.BDD_("alremex")

        'Conexion y Sentencia SQL, para llenar la grilla.
        Dim Cn As New SqlConnection(StrCon)
        Dim Sql As String
        Dim dts As DataSet
        Dim dta As SqlDataAdapter

        Try
            Cn.Open()
            'primer listado
            Sql = "SELECT codsuc, nomsuc FROM Sucursales"

            Dim Cmd As New SqlCommand(Sql, Cn)
            dta = New SqlDataAdapter
            dta.SelectCommand = Cmd
            dts = New DataSet
            dta.Fill(dts)
            ' The generated columns put codsuc at index 0, which every selection path reads as
            ' Cells(0).
            dgvAyuda.DataSource = dts.Tables(0)

            Call FormatGrid()
            Cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs whether the fill succeeded or failed; a failure has already been shown in a
            ' message box.
            Cn.Dispose()
        End Try
    End Sub

    Private Sub dgvAyuda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim DGVR As DataGridViewRow = dgvAyuda.CurrentRow
        ' Without a current cell, the column from the previous search is reused.
        Dim i As Integer = If(dgvAyuda.CurrentCell IsNot Nothing, dgvAyuda.CurrentCell.ColumnIndex, CInt(colum))
        Select Case e.KeyChar
            Case Chr(32) To Chr(126)
                colum = CStr(i)
                Pn_Buscar.Visible = True
                txtBuscar.Text = e.KeyChar
                txtBuscar.Focus()
                ' Places the caret after the seeded character so further typing extends it, e.g.
                ' "m" on a code cell gives colum "0" and txtBuscar "m".
                txtBuscar.SelectionStart = 1
        End Select
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        Dim col As Integer = e.ColumnIndex
        Dim row As Integer = e.RowIndex

        ' Header clicks carry index -1 for the row or column, so only real cells select.
        If col >= 0 And row >= 0 Then
            ' The cell goes through CInt before ToString, so the stored code is the integer's
            ' text, e.g. 12 gives "12"; KeyDown uses CStr instead.
            codigosuc = CInt(dgvAyuda.Rows(row).Cells(0).Value).ToString()

            Me.Close()
        End If
    End Sub

    'busqueda rapida
    Public Sub FILTRAR()
        Dim pcnx As New ClsConexion
        pcnx.BDD_("alremex")

        Dim Cn As New SqlConnection(StrCon)
        Dim sql As String = ""
        Dim dta As SqlDataAdapter
        Dim dts As DataSet
        Try
            Cn.Open()
            ' Blank search text returns every branch; the @buscar parameter is still added but
            ' unused.
            If Trim(txtBuscar.Text) = "" Then
                sql = "SELECT codsuc, nomsuc FROM Sucursales"
            Else

                Select Case colum
                    Case 0 'codigo de sucursal
                        sql = "SELECT codsuc, nomsuc FROM Sucursales"
                        sql = sql & " WHERE codsuc LIKE @buscar"
                    Case 1 'nombre de sucursal
                        sql = "SELECT codsuc, nomsuc FROM Sucursales"
                        sql = sql & " WHERE nomsuc LIKE @buscar"
                End Select
            End If
            Dim cmd As New SqlCommand(sql, Cn)
            ' Surrounding % signs give a contains match, so "nor" finds any branch with that text
            ' anywhere in the chosen column.
            cmd.Parameters.AddWithValue("@buscar", "%" & Trim(txtBuscar.Text) & "%")
            dta = New SqlDataAdapter
            dta.SelectCommand = cmd
            dts = New DataSet
            dta.Fill(dts)
            dgvAyuda.DataSource = dts.Tables(0)

            FormatGrid()

            Pn_Buscar.Visible = False
            ' Returns focus to the grid so Enter or Escape selects from the filtered rows.
            dgvAyuda.Focus()

            Cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Cn.Dispose()
        End Try
    End Sub

    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Call FILTRAR()

            ' Hides the panel even if FILTRAR hit an error and skipped its own hide.
            Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Enter and Escape both store the current row's code before closing; with no current row,
        ' codigosuc is left unchanged.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim DGVR As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
                codigosuc = CStr(DGVR.Cells(0).Value)
            End If
            Me.Close()
        End If
    End Sub
End Class
