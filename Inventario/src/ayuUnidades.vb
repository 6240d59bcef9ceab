' Lookup form that lists units of measure (code and name) from InvUnidadMedida and hands the
' chosen code back through codigouni before closing. The load handler fills the grid and
' FormatGrid styles it. Typing a printable key in the grid opens a search panel and stores the
' current column index in colum. Pressing Enter in that box runs FILTRAR, which queries again with
' LIKE on that column. A double click, Enter or Escape in the grid ends the lookup.
Imports System.Data
Imports System.Data.SqlClient
Imports System.String
Public Class ayuUnidades
    ''' <summary>
    ''' Column index captured by the grid's KeyPress; FILTRAR uses it to choose which field to
    ''' filter on.
    ''' </summary>
    Dim colum As String
    ''' <summary>
    ''' Refers to the coduni and nomuni columns by name, so it only works after DataSource has been
    ''' bound to a table that has them.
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
            .Dock = DockStyle.Fill
            .Font = New Font("Tahoma", 8)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With

        With dgvAyuda.Columns("coduni")
            .Width = 70
            .HeaderText = "Código"
        End With

        With dgvAyuda.Columns("nomuni")
            .Width = 210
            .HeaderText = "Nombre"
            ' Fill mode makes the name column take whatever width the code column leaves.
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    Private Sub ayuUnidades_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Ayu As New Peldarex.Ayudantes.ClsConexion
        ' Runs before the connection is built from StrCon.
        Ayu.BDD_("Inventario")
        Dim Rst As String
        Dim cnx As New SqlConnection(StrCon)
        Try
            ' Unbinding first keeps the old rows off the grid if the query fails.
            dgvAyuda.DataSource = Nothing
            cnx.Open()
            Rst = "SELECT coduni, nomuni FROM InvUnidadMedida"
            Dim cmd As New SqlCommand(Rst, cnx)
            Dim da As New SqlDataAdapter
            da.SelectCommand = cmd
            Dim ds As New DataSet
            da.Fill(ds)
            dgvAyuda.DataSource = ds.Tables(0)
            FormatGrid()
            cnx.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Finally closes the connection even when Open or Fill throws.
            cnx.Close()
        End Try
    End Sub

    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim fila As DataGridViewRow = dgvAyuda.CurrentRow
        Dim col As Integer = If(dgvAyuda.CurrentCell Is Nothing, 0, dgvAyuda.CurrentCell.ColumnIndex)
        Select Case AscW(e.KeyChar)
            ' Only printable ASCII characters start a search; control keys such as Enter and
            ' Escape are handled in KeyDown.
            Case 32 To 126
                colum = col
                Pn_Buscar.Visible = True
                ' The pressed character becomes the first character of the search text.
                txtBuscar.Text = e.KeyChar
                txtBuscar.Focus()
                ' Puts the caret after the seeded character so further typing appends to it.
                txtBuscar.SelectionStart = 1
            Case Else
        End Select
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        Dim Fila As Integer = e.RowIndex
        ' RowIndex is -1 for a header double click, which must not select anything.
        If Fila >= 0 Then
            ' Cells(0) is the coduni column, as selected first in the query.
            codigouni = dgvAyuda.Rows(Fila).Cells(0).Value
            Me.Close()
        End If
    End Sub
    Sub FILTRAR()
        Dim Ayu As New Peldarex.Ayudantes.ClsConexion
        Ayu.BDD_("Inventario")
        Dim cnx As New SqlConnection(StrCon)
        Dim Rst As String = ""
        Try
            cnx.Open()
            ' Blank or whitespace-only search text reloads every unit.
            If Microsoft.VisualBasic.Strings.Trim(txtBuscar.Text) = "" Then
                Rst = "SELECT coduni, nomuni FROM InvUnidadMedida"
            Else
                Select Case colum
                    Case 0
                        Rst = "SELECT coduni, nomuni FROM InvUnidadMedida "
                        Rst &= "WHERE coduni LIKE @buscar"
                    Case 1
                        Rst = "SELECT coduni, nomuni FROM InvUnidadMedida "
                        Rst &= "WHERE nomuni LIKE @buscar"
                End Select
            End If
            Dim cmd As New SqlCommand(Rst, cnx)
            ' Added in every case, and ignored when the query has no WHERE. The trimmed text is
            ' wrapped in wildcards, so " kg " becomes "%kg%", which matches any value containing
            ' kg.
            cmd.Parameters.AddWithValue("@buscar", "%" & txtBuscar.Text.Trim & "%")
            Dim da As New SqlDataAdapter
            da.SelectCommand = cmd
            Dim ds As New DataSet
            da.Fill(ds)
            dgvAyuda.DataSource = ds.Tables(0)
            FormatGrid()
            Pn_Buscar.Visible = False
            dgvAyuda.Focus()
            cnx.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            cnx.Close()
        End Try
    End Sub
    Private Sub txtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuscar.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            FILTRAR()
            Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Escape also returns the current row's code, like Enter.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim Fila As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
                codigouni = Fila.Cells(0).Value
            End If
            ' Closes even when no row is current, in which case codigouni keeps its earlier value.
            Me.Close()
        End If
    End Sub


End Class
