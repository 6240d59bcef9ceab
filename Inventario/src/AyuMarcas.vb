' Shows a read-only lookup grid of brands from invArticulos, headed by the fixed entries TODAS and
' SIN MARCA, and hands the chosen text back through nombreMarca when the form closes. Load fills
' the grid. A printable key opens a search box, and Enter there runs FILTRAR to re-query.
' Double-click, Enter or Escape on the grid picks the current row.
Imports System.Data.SqlClient
Public Class ayuMarcas

    ''' <summary>
    ''' Holds the grid column index where typing began, stored as text, so 0 becomes "0". FILTRAR
    ''' builds a filtered query only for "0", the marca column.
    ''' </summary>
    Private colum As String
    Private Sub ayuMarcas_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim _Conexion As New ClsConexion
        ' Runs before the connection below is built from StrCon.
        _Conexion.BDD_("Inventario")

        Dim StrSQL As String

        Dim Cnn As SqlConnection = New SqlConnection(StrCon)

        Try

            dgvAyuda.DataSource = Nothing

            Cnn.Open()

            ' The fixed rows get cod 0 and 1 and every real brand gets cod 2. ORDER BY cod, marca
            ' therefore keeps TODAS first, SIN MARCA second and the brands alphabetical after
            ' them. GROUP BY lists each nonblank brand once.
            StrSQL = "SELECT 'TODAS' as marca, 0  as cod"
            StrSQL &= " UNION ALL "
            StrSQL &= " SELECT 'SIN MARCA' as marca, 1 as cod "
            StrSQL &= " UNION ALL "
            StrSQL &= " SELECT marca , 2 as cod "
            StrSQL &= " FROM invArticulos "
            StrSQL &= " WHERE marca <> '' "
            StrSQL &= " GROUP BY marca "
            StrSQL &= " ORDER BY cod, marca ASC "

            Dim Cmd As SqlCommand = New SqlCommand(StrSQL, Cnn)
            Dim Da As New SqlDataAdapter

            Da.SelectCommand = Cmd

            Dim Ds As New DataSet
            Da.Fill(Ds)

            Me.dgvAyuda.DataSource = Ds.Tables(0)

            ' carga el grid formateado

            FormatGrid()

            Cnn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs even when the query throws, so the connection is released on both paths.
            Cnn.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Looks columns up by the aliases marca and cod, so those names must match the queries in Load
    ''' and FILTRAR.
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
            .Font = New Font("Tahoma", 8)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With

        With Me.dgvAyuda.Columns("marca")
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .HeaderText = "Descripción"
        End With

        With Me.dgvAyuda.Columns("cod")
            .Width = 210
            .HeaderText = "cod"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' cod only drives the sort order, so marca is the one visible column.
            .Visible = False
        End With

    End Sub

    Private Sub dgvAyuda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvAyuda.KeyPress

        Dim Row As DataGridViewRow = Me.dgvAyuda.CurrentRow
        Dim CurrentColIndex As Integer = dgvAyuda.CurrentCell.ColumnIndex

        Select Case e.KeyChar
            ' A character from space to tilde opens the panel seeded with that character. The
            ' caret goes after it, so further typing appends instead of replacing it.
            Case " "c To "~"c

                colum = CurrentColIndex
                Pn_Buscar.Visible = True
                txtBuscar.Text = e.KeyChar
                txtBuscar.Focus()
                txtBuscar.SelectionStart = 1

        End Select

    End Sub

    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick

        Dim row As DataGridViewRow = Me.dgvAyuda.Rows(Me.dgvAyuda.CurrentRow.Index)
        ' Cell 0 is marca, so the text is returned as shown, including the literal TODAS or SIN
        ' MARCA.
        nombreMarca = row.Cells.Item(0).Value

        Me.Close()

    End Sub
    ''' <summary>
    ''' Realiza un filtrado por el texto ingresado en el textbox txtBuscar
    ''' </summary>
    ''' <remarks> Columna "marca" según el valor de la variable "colum"</remarks>
    Public Sub FILTRAR()

        Dim strSQL As String = ""
        Dim Cnn As SqlConnection = Nothing
        Try

            Cnn = New SqlConnection(StrCon)

            Cnn.Open()

            If Trim(txtBuscar.Text) = "" Then

                strSQL = "SELECT 'TODAS' as marca, 0  as cod"
                strSQL &= " UNION ALL"
                strSQL &= " SELECT 'SIN MARCA' as marca, 1 as cod "
                strSQL &= " UNION ALL"
                strSQL &= " SELECT marca , 2 as cod "
                strSQL &= " FROM invArticulos "
                strSQL &= " WHERE marca <> '' "
                strSQL &= " GROUP BY marca "
                strSQL &= " ORDER BY cod, marca ASC "

            Else

                Select Case colum

                    Case CStr(0)

                        strSQL = "SELECT 'TODAS' as marca, 0  as cod"
                        strSQL &= " UNION ALL"
                        strSQL &= " SELECT 'SIN MARCA' as marca, 1 as cod "
                        strSQL &= " UNION ALL"
                        strSQL &= " SELECT marca , 2 as cod "
                        strSQL &= " FROM invArticulos "
                        strSQL &= " WHERE marca <> '' "
                        ' The typed text is sent as @buscar and wrapped in % on the server, so
                        ' typing ab matches any brand containing ab. TODAS and SIN MARCA come from
                        ' the other branches and stay in every result.
                        strSQL &= " AND marca LIKE "
                        strSQL &= " '%' + @buscar + '%'"
                        strSQL &= " GROUP BY marca "
                        strSQL &= " ORDER BY cod, marca ASC "

                End Select

            End If

            Dim Da As New SqlDataAdapter(strSQL, Cnn)
            Da.SelectCommand.Parameters.AddWithValue("@buscar", Trim(txtBuscar.Text))
            Dim Ds As New DataSet
            Da.Fill(Ds)

            Me.dgvAyuda.DataSource = Ds.Tables(0)

            FormatGrid()

            Pn_Buscar.Visible = False
            dgvAyuda.Focus()

            Cnn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Cnn IsNot Nothing Then Cnn.Dispose()
        End Try

    End Sub
    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress

        If e.KeyChar = Chr(13) Then

            FILTRAR()
            ' Hides the panel even when FILTRAR failed and skipped its own hide through the Catch.
            Pn_Buscar.Visible = False

        End If

    End Sub

    Private Sub dgvAyuda_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvAyuda.KeyDown

        ' Enter (13) and Escape (27) both accept the current row and close, like a double-click.
        If e.KeyCode = 13 Or e.KeyCode = 27 Then

            Dim row As DataGridViewRow = Me.dgvAyuda.Rows(Me.dgvAyuda.CurrentRow.Index)

            nombreMarca = row.Cells.Item(0).Value

            Me.Close()

        End If

    End Sub

End Class
