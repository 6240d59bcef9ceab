' Lookup form that lists each user's login and name from the Usuarios table in a read-only grid
' and hands the chosen login back to the user form. Load first checks the connection, then calls
' BDD_ on a ClsConexion before building the connection from MdlVariables.StrCon, then fills and
' formats the grid. A double-click writes the row's login into the user form and closes this form.
Imports System.Data.SqlClient
Imports Inventario.MdlVariables
Public Class ayuUsuarios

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
            Call .DisplayedRowCount(True)
            .Dock = DockStyle.Fill
            .Font = New System.Drawing.Font("Tahoma", 8)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With
        With dgvAyuda.Columns("Login")
            .Width = 70
            .HeaderText = "Login"
        End With
        With dgvAyuda.Columns("Nombre")
            .Width = 210
            .HeaderText = "Nombre"
        End With
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        Dim frm As New FrmUsuarios
        Dim columnIndex As Integer = e.ColumnIndex
        Dim rowIndex As Integer = e.RowIndex
        ' Header clicks report an index of -1, so this check ignores them.
        If columnIndex >= 0 And rowIndex >= 0 Then
            ' Cells(0) is the Login column because the query selects login first; dragging columns
            ' to a new order changes only display order, not this index.
            Dim elarticulo As String = CStr(dgvAyuda.Rows(rowIndex).Cells(0).Value)
            ' Writes to the default FrmUsuarios instance from My.Forms, not to frm.
            My.Forms.FrmUsuarios.txtLogin.Text = elarticulo.ToString
            Me.Close()
        End If
    End Sub

    Private Sub ayuUsuarios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' When validation fails, the form closes before any query runs.
        If Not validar_coneccion(Me.Text, Me.Name & " " & sender.ToString) Then
            Me.Close()
            Exit Sub
        End If
        Dim clase As New ClsConexion
        Dim cns As String
        clase.BDD_("Inventario")
        Dim con As New SqlConnection(MdlVariables.StrCon)
        Try
            con.Open()
            cns = "select login as 'Login', nomusu as 'Nombre' from Usuarios"
            Dim cmd As New SqlCommand(cns, con)
            Dim da As SqlDataAdapter = New SqlDataAdapter
            da.SelectCommand = cmd
            Dim ds As DataSet = New DataSet
            ' Fill with no table name puts the result in Tables(0).
            da.Fill(ds)
            dgvAyuda.DataSource = ds.Tables(0)
            ' FormatGrid looks up columns by name, so it must run after the DataSource is bound;
            ' before that the grid has no "Login" or "Nombre" columns.
            Call FormatGrid()
            con.Close()
        Catch ex As Exception
            ' On failure, the error shows in a message box and the grid stays unbound.
            MsgBox(ex.Message)
        Finally
            con.Dispose()
        End Try
    End Sub

End Class
