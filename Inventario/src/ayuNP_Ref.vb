' Lookup window that lists the distinct Num_Np values in cotReferencias for the reference type in
' codigodoc and the reference number in numerodoc1. It hands the chosen value back through
' numerodoc and numerodoc2. Load fills the grid, and typing a printable key over it opens a search
' panel; pressing Enter there runs FILTRAR to narrow the list with a LIKE match. The column last
' typed over, kept in colum, links the key handler to the filter. Double-click, Enter or Escape on
' the grid store the current row's first cell and close the form.
Imports System.Data.SqlClient
Public Class ayuNP_Ref
    ''' <summary>
    ''' Column index of the current cell, kept as text; the KeyPress handler writes it and FILTRAR
    ''' reads it to choose which LIKE condition to add.
    ''' </summary>
    Dim colum As String

    ''' <summary>
    ''' Styles dgvAyuda as a read-only, single-cell-selection list and relabels the Num_NP column;
    ''' errors are caught here, so a failure keeps the loaded rows with whatever styling was already
    ''' applied.
    ''' </summary>
    Private Sub FormatGrid()

        Try

            dgvAyuda.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgvAyuda.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            dgvAyuda.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            dgvAyuda.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells

            With dgvAyuda

                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToOrderColumns = True
                .AllowUserToResizeRows = False
                .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                .BackColor = Color.White
                .BackgroundColor = Color.Lavender
                .BorderStyle = BorderStyle.None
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

            ' Found by name; the grouped query returns this as its only column.
            With dgvAyuda.Columns("Num_NP")

                .Width = 74 : .HeaderText = "Número Documento"

            End With

        Catch ex As Exception


        End Try

    End Sub

    Private Sub ayuDoctos_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim oconex As New ClsConexion

        ' Called before the connection is built from StrCon.
        oconex.BDD_("ventas")

        Dim Sql As String
        Dim cnn As New SqlConnection(StrCon)
        Try
            cnn.Open()

            ' Sql starts as Nothing, which string concatenation treats as empty, so the first +=
            ' yields just the SELECT text.
            Sql += " SELECT Num_Np"
            Sql += " FROM cotReferencias "
            Sql += " WHERE     Tip_ref =  @tipref"
            Sql += " AND    Num_Ref =  @numref"
            ' Grouping on the single selected column returns each Num_Np once, even when several
            ' reference rows share it.
            Sql += " GROUP BY Num_Np"

            Dim da As New SqlDataAdapter(Sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@tipref", codigodoc)
            da.SelectCommand.Parameters.AddWithValue("@numref", numerodoc1)
            Dim ds As New DataSet
            da.Fill(ds)
            dgvAyuda.DataSource = ds.Tables(0)
            FormatGrid()

            cnn.Close()
            cnn.Dispose()
        Catch ex As Exception
            ' On failure the grid stays empty and the stack trace goes to Log, tagged with this
            ' form's name.
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Error al Cargar Datos " & Me.Name), ex.StackTrace, True, MessageBoxIcon.Exclamation, "Error Conexión ", True)

        End Try

    End Sub

    Private Sub dgvAyuda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvAyuda.KeyPress

        Dim oRow As DataGridViewRow
        oRow = dgvAyuda.CurrentRow

        Dim intCurrentColumn As Integer
        ' When no cell is current, the last saved column is reused; Val turns the stored text back
        ' into a number, and empty text gives 0.
        intCurrentColumn = If(dgvAyuda.CurrentCell Is Nothing, CInt(Val(colum)), dgvAyuda.CurrentCell.ColumnIndex)
        colum = intCurrentColumn
        Select Case colum
            Case 0 To 2

                Select Case e.KeyChar
                    ' Space to tilde is the printable ASCII range, so Enter, Backspace or Escape
                    ' do not open the panel. The typed character seeds the search box and the
                    ' caret is placed after it so typing continues; for example, pressing 4 shows
                    ' the panel holding "4".
                    Case " "c To "~"c
                        Pn_Buscar.Visible = True
                        txtBuscar.Text = e.KeyChar
                        txtBuscar.Focus()
                        txtBuscar.SelectionStart = 1
                End Select

        End Select
        Exit Sub

    End Sub


    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick

        Dim nRow As DataGridViewRow
        ' Header double-clicks arrive with RowIndex -1 and are ignored.
        If e.RowIndex < 0 OrElse dgvAyuda.CurrentRow Is Nothing Then Exit Sub
        nRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
        ' The first cell holds Num_Np; both shared variables get the same value before Close.
        numerodoc = nRow.Cells(0).Value
        numerodoc2 = nRow.Cells(0).Value
        Me.Close()

    End Sub

    ''' <summary>
    ''' Re-runs the base query with an extra LIKE on the column chosen by colum, wrapping the
    ''' trimmed search text in % so it matches anywhere: searching " 12 " binds %12%. Any other
    ''' colum value leaves the grid unchanged.
    ''' </summary>
    Sub FILTRAR()

        Dim oconex As New ClsConexion
        oconex.BDD_("ventas")

        Dim sql As String
        Dim cnn As New SqlConnection(StrCon)
        Try

            cnn.Open()

            sql = ""
            sql += " SELECT Num_Np"
            sql += " FROM cotReferencias "
            sql += " WHERE     Tip_ref =  @tipref"
            sql += " AND    Num_Ref =  @numref"

            Select Case colum
                Case 0
                    sql += " AND Num_Np like @buscar"
                Case 1
                    sql += " AND VenEncabezado.rutcte like @buscar"
                Case 2
                    sql += " AND conCtacte.nomcte like @buscar"
                Case Else
                    ' Closed here because Exit Sub skips the Close further down.
                    cnn.Close()
                    Exit Sub
            End Select
            ' GROUP BY has to follow the added condition, so it is appended last.
            sql += " GROUP BY Num_Np"

            Dim da As New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@tipref", codigodoc)
            da.SelectCommand.Parameters.AddWithValue("@numref", numerodoc1)
            da.SelectCommand.Parameters.AddWithValue("@buscar", "%" & txtBuscar.Text.Trim & "%")
            Dim ds As New DataSet
            da.Fill(ds)
            dgvAyuda.DataSource = ds.Tables(0)
            FormatGrid()

            cnn.Close()
            cnn.Dispose()
            da.Dispose()
            ds.Dispose()

            Pn_Buscar.Visible = False

            dgvAyuda.Focus()
            ' After a filter, focus returns to the grid; when rows come back, the first row's cell
            ' in the searched column becomes current, ready for Enter.
            If dgvAyuda.RowCount < 1 Then Exit Sub
            Select Case colum
                Case 0
                    dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells("Num_Np")
                Case 1
                    dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells("rutcte")
                Case 2
                    dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells("nomcte")
                Case Else
                    Exit Sub
            End Select

        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Error al Cargar Datos " & Me.Name), ex.StackTrace, True, MessageBoxIcon.Exclamation, "Error Conexión ", True)
        End Try

    End Sub

    ''' <summary>
    ''' Enter runs the filter. The panel is also hidden here because FILTRAR skips its own hide when
    ''' it exits early or fails.
    ''' </summary>
    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            FILTRAR()
            Pn_Buscar.Visible = False
        End If

    End Sub

    Private Sub dgvAyuda_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvAyuda.KeyDown

        ' Enter and Escape both close the form; with no current row the catch stores 0 in both
        ' numbers rather than leaving earlier values.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            Dim nRow As DataGridViewRow

            Try
                nRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
                numerodoc = nRow.Cells(0).Value
                numerodoc2 = nRow.Cells(0).Value

            Catch ex As Exception
                numerodoc = 0
                numerodoc2 = 0
            End Try
            Me.Close()
        End If

    End Sub

    Private Sub ayuDoctos2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Tag is cleared on every close, whichever handler closed the form.
        Me.Tag = ""
    End Sub

    Private Sub dgvAyuda_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellContentClick

    End Sub
End Class
