' Shows a lookup list of payment conditions from the ventas database and hands the chosen row back
' through codigopag. Load fills the grid from sp_VenCondicionPago_Sel and formats it. Typing a
' printable character in the grid opens the search panel and remembers the current column. Enter
' in that box calls FILTRAR, which reruns the procedure with the text bound to the argument that
' matches that column. Double-clicking a row, or pressing Enter or Escape, stores the first cell's
' value and closes the form.
Imports System.Windows.Forms

Public Class AyuFormaPago
    ''' <summary>
    ''' Index of the grid column the last search started from, kept as text; FILTRAR reads it to
    ''' decide which procedure argument receives the search text.
    ''' </summary>
    Dim colum As String
    ''' <summary>
    ''' Looks up the codpag and nompag columns by name, so it can only run after the grid has been
    ''' bound to a result that contains them.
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

        With dgvAyuda.Columns("codpag")
            .Width = 70
            .HeaderText = "Código"
        End With

        With dgvAyuda.Columns("nompag")
            .Width = 210
            .HeaderText = "Nombre"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

    End Sub

    Private Sub AyuFormaPago_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim con As New ClsConexion
        ' Called before the connection is built from strcon.
        con.BDD_("ventas")

        Dim cn As New SqlClient.SqlConnection(strcon)
        Dim sql As String
        Dim cmd As SqlClient.SqlCommand
        Dim da As SqlClient.SqlDataAdapter
        Dim dte As DataSet
        Try
            Me.dgvAyuda.DataSource = Nothing
            cn.Open()
            ' A zero code and an empty name are the same arguments FILTRAR sends when the search
            ' box is blank, so clearing the search restores this list.
            sql = "exec sp_VenCondicionPago_Sel 0,''"
            cmd = New SqlClient.SqlCommand(sql, cn)
            da = New SqlClient.SqlDataAdapter
            da.SelectCommand = cmd
            dte = New DataSet()

            da.Fill(dte)
            Me.dgvAyuda.DataSource = dte.Tables(0)
            FormatGrid()
            cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            cn.Dispose()
        End Try
    End Sub

    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress

        Dim filaa As DataGridViewRow = dgvAyuda.CurrentRow
        ' Falls back to the remembered column when no cell is current, and to column 0 when
        ' neither exists.
        Dim columnaa As Integer = 0
        If dgvAyuda.CurrentCell IsNot Nothing Then
            columnaa = dgvAyuda.CurrentCell.ColumnIndex
        ElseIf colum IsNot Nothing Then
            columnaa = CInt(colum)
        End If

        Select Case e.KeyChar

            ' Only printable ASCII characters from space to tilde open the search; Enter and
            ' Escape are outside this range and are handled in KeyDown.
            Case " "c To "~"c
                colum = columnaa
                Me.Pn_Buscar.Visible = True
                ' The typed character seeds the box, and SelectionStart = 1 puts the caret after
                ' it, so further typing appends to that character instead of replacing it.
                Me.txtBuscar.Text = e.KeyChar
                Me.txtBuscar.Focus()
                Me.txtBuscar.SelectionStart = 1
        End Select

    End Sub

    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        If dgvAyuda.CurrentRow Is Nothing Then Exit Sub
        Dim row As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
        ' The value in the first column is handed back through codigopag before the form closes.
        codigopag = row.Cells(0).Value
        Me.Close()
    End Sub

    Sub FILTRAR()
        Dim con As New ClsConexion
        con.BDD_("ventas")

        Dim cn As New SqlClient.SqlConnection(strcon)
        Dim sqq As String
        sqq = ""
        Dim cmd As SqlClient.SqlCommand
        Dim da As SqlClient.SqlDataAdapter
        Dim dte As DataSet
        Try
            cn.Open()
            If Trim(Me.txtBuscar.Text) = "" Then
                sqq = "exec sp_VenCondicionPago_Sel 0,''"
            Else
                ' Column 0 sends the text as the first argument with an empty second one; column 1
                ' sends 0 with the text as the second. For example, typing "con" from the name
                ' column runs the procedure with 0 and "con".
                Select Case colum
                    Case 0
                        sqq = "exec sp_VenCondicionPago_Sel @valor,''"
                    Case 1
                        sqq = "exec sp_VenCondicionPago_Sel 0,@valor"
                End Select
            End If

            cmd = New SqlClient.SqlCommand(sqq, cn)
            ' The parameter is always added; when the box is blank, the command text has no @valor
            ' and the value goes unused.
            cmd.Parameters.AddWithValue("@valor", Trim(Me.txtBuscar.Text))
            da = New SqlClient.SqlDataAdapter
            da.SelectCommand = cmd
            dte = New DataSet()

            da.Fill(dte)
            dgvAyuda.DataSource = dte.Tables(0)
            Me.Pn_Buscar.Visible = False
            dgvAyuda.Focus()
            cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            cn.Dispose()
        End Try
    End Sub

    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress
        ' Chr(13) is Enter; FILTRAR already hides the panel, so the next line only repeats that.
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            Me.Pn_Buscar.Visible = False
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Escape selects just like Enter: both store the current row's first cell before closing.
        ' With no current row, the form closes and codigopag keeps its previous value.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            If dgvAyuda.CurrentRow IsNot Nothing Then
                Dim row As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
                codigopag = row.Cells(0).Value
            End If
            Me.Close()
        End If
    End Sub
End Class
