''' <summary>
''' Shows a lookup list of account holders from conCtacte in the dgvAyuda grid and stores the chosen
''' one in codigocte before closing. On load it checks module access, then fills the grid with up to
''' 200 rows whose tipo is 1, 2 or 9 and whose status is not 1. Typing a printable key in the grid
''' opens the search panel and remembers the current column. Enter in the search box runs FILTRAR,
''' which requeries by rut or by name depending on that column and rebinds the grid. Double-clicking
''' a cell, or pressing Enter or Escape in the grid, stores the row's first cell in codigocte and
''' closes the form.
''' </summary>
Public Class ayuClientesProv

    ''' <summary>
    ''' Column index where the search was started, read by FILTRAR to pick rut (0) or name (1) as
    ''' the search field.
    ''' </summary>
    Private colum As String

    ''' <summary>
    ''' Styles the grid and its columns after each data bind; it must run after DataSource is set,
    ''' because the rutcte, nomcte and status columns only exist then.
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
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Font = New Font("Tahoma", 8)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With

        'ANCHO DE COLUMNAS
        With Me.dgvAyuda.Columns("rutcte")
            .Width = 70
            .HeaderText = "Rut"
        End With

        With Me.dgvAyuda.Columns("nomcte")
            .Width = 210
            .HeaderText = "Nombre"
        End With

        ' status stays bound but hidden, so the row loop below can still read it.
        With Me.dgvAyuda.Columns("status")
            .Width = 210
            .HeaderText = "Nombre"
            .Visible = False
        End With


        ' Rows with status 2 are painted red; status 1 never arrives because every query excludes
        ' it, and a null status keeps the default colors.
        For Each filas As DataGridViewRow In Me.dgvAyuda.Rows
            If Not IsDBNull(filas.Cells("status").Value) Then
                If filas.Cells("status").Value = 2 Then
                    filas.DefaultCellStyle.BackColor = Color.Red
                End If
            End If
        Next

    End Sub


    Private Sub ayuClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Control de Acceso al Modulo
        If Not MDLVARIABLES.validar_coneccion(Me.Text, Me.Name & " " & sender.ToString) Then
            Me.Close()
            Exit Sub
        End If

        Dim auxConexión As New ClsConexion
        ' BDD_ runs with "Contabilidad" before the connection is built from STRCON.
        auxConexión.BDD_("Contabilidad")

        Dim Cn As New SqlClient.SqlConnection(STRCON)
        Dim SqlStr As String

        Try
            Cn.Open()
            ' TOP(200) caps the first load; the filtered queries in FILTRAR carry no such cap.
            SqlStr = "SELECT  TOP(200) rutcte, nomcte, status FROM conCtacte"
            SqlStr += " WHERE (tipo = 1 OR tipo = 2 OR tipo = 9) AND status <> 1"
            SqlStr += " ORDER BY rutcte"

            Dim Cmd As New SqlClient.SqlCommand(SqlStr, Cn)
            Dim Da As New SqlClient.SqlDataAdapter
            Dim Ds As New Data.DataSet
            Da.SelectCommand = Cmd
            Da.Fill(Ds)
            dgvAyuda.DataSource = Ds.Tables(0)

            ' FormatGrid is called inside the Try, so an error while styling is reported by the
            ' same message box.
            FormatGrid()
            Cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Cn.Close()
        End Try


    End Sub

    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim fila As DataGridViewRow = dgvAyuda.CurrentRow
        Dim col As Integer
        Try
            ' CurrentCell can be Nothing on an empty grid; the error is ignored and col stays 0,
            ' so the search then goes by rut.
            col = dgvAyuda.CurrentCell.ColumnIndex
        Catch ex As Exception
        End Try

        Select Case e.KeyChar
            ' Covers printable ASCII from space to tilde; for example, pressing "a" opens the
            ' panel with "a" already typed and the caret after it, so the user keeps typing the
            ' search text.
            Case " "c To "~"c
                colum = col
                Pn_Buscar.Visible = True
                txtBuscar.Text = e.KeyChar
                txtBuscar.Focus()
                txtBuscar.SelectionStart = 1
        End Select
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        Dim colm As Integer = e.ColumnIndex
        Dim fila As Integer = e.RowIndex

        ' Header clicks give an index of -1 and are ignored.
        If colm >= 0 And fila >= 0 Then
            ' The first cell is rutcte; CInt then ToString drops leading zeros, so a text value
            ' "0123" is stored as "123".
            codigocte = CInt(dgvAyuda.Rows(fila).Cells(0).Value).ToString
            Me.Close()
        End If
    End Sub
    Sub FILTRAR()

        Dim auxConexión As New ClsConexion
        auxConexión.BDD_("Contabilidad")

        Dim Cn As New SqlClient.SqlConnection(STRCON)
        Dim SqlStr As String = ""

        Try
            Cn.Open()
            ' A blank search restores the same capped list shown on load.
            If Trim(Me.txtBuscar.Text) = "" Then
                SqlStr = "SELECT  TOP(200) rutcte, nomcte, status FROM conCtacte"
                SqlStr += " WHERE (tipo = 1 OR tipo = 2 OR tipo = 9) AND status <> 1"
                SqlStr += " ORDER BY rutcte"
            Else
                Select Case colum
                    Case 0 ' RUT 
                        SqlStr = "SELECT rutcte, nomcte, status FROM conCtacte"
                        SqlStr += " WHERE (tipo = 1 OR tipo = 2 OR tipo = 9) AND status <> 1"
                        ' The value is passed as a parameter and wrapped in wildcards, so "123"
                        ' matches any rut containing 123, such as "9123456".
                        SqlStr += "AND rutcte LIKE '%' + @buscar + '%'"
                        SqlStr += " ORDER BY rutcte"
                    Case 1 ' RAZON SOCIAL
                        SqlStr = "SELECT rutcte, nomcte, status FROM conCtacte"
                        SqlStr += " WHERE (tipo = 1 OR tipo = 2 OR tipo = 9) AND status <> 1"
                        SqlStr += "AND nomcte LIKE '%' + @buscar + '%'"
                        SqlStr += " ORDER BY rutcte"
                End Select
            End If

            Dim Cmd As New SqlClient.SqlCommand(SqlStr, Cn)
            Cmd.Parameters.AddWithValue("@buscar", Me.txtBuscar.Text.Trim)
            Dim Da As New SqlClient.SqlDataAdapter
            Dim Ds As New Data.DataSet
            Da.SelectCommand = Cmd
            Da.Fill(Ds)
            dgvAyuda.DataSource = Ds.Tables(0)

            FormatGrid()
            ' Hides the panel and returns focus to the grid, so Enter there picks a row.
            Pn_Buscar.Visible = False
            dgvAyuda.Focus()
            Cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Cn.Close()
        End Try

    End Sub

    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Escape, like Enter, returns the current row rather than cancelling; with no current row
        ' the form closes and codigocte is left unchanged.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim filas As DataGridViewRow = dgvAyuda.Rows.Item(dgvAyuda.CurrentRow.Index)
                codigocte = filas.Cells(0).Value
            End If
            Me.Close()
        End If
    End Sub
End Class
