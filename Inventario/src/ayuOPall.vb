' A lookup form that lists production orders joined to their article code and description and
' hands the chosen order number back through retornoInteger. On load and on every search, FILTRAR
' rebuilds the grid from the database, and FormatGrid styles it. Typing a printable key in one of
' the first three grid columns opens the search box. The form remembers that column in colum, and
' Enter then reruns FILTRAR with a contains filter on it. Escape clears the filter, while Enter or
' a double-click on a row returns that row's order number and closes the form.
Imports System.Data.SqlClient

Public Class ayuOPall

    ''' <summary>
    ''' Index of the grid column the search applies to, kept as text, and reused when no cell is
    ''' current.
    ''' </summary>
    Private colum As String

    ''' <summary>
    ''' FormatGrid looks columns up by the names the query returns, so it only works after the grid
    ''' is bound; fecha_ingreso keeps its default styling.
    ''' </summary>
    Private Sub FormatGrid()
        Try
            With Me.dgvAyuda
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
            With Me.dgvAyuda.Columns("idOP")
                .Width = 80
                .HeaderText = "OP N°"
                .Visible = True
            End With
            With Me.dgvAyuda.Columns("codbus")
                .Width = 100
                .HeaderText = "Articulo"
            End With
            With Me.dgvAyuda.Columns("nomart")
                .Width = 200
                .HeaderText = "Descripción"
                .ReadOnly = True
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
        Catch ex As Exception
            ' Formatting errors are passed to Log instead of stopping the form.
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Error al Formatear Celdas ", Name), ex.StackTrace, True, MessageBoxIcon.Warning, "Error", True)
        End Try
    End Sub
    Private Sub ayuDoctos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "LISTADO ORDENES DE PRODUCCIÓN "
            ' The first load runs with an empty search box, so no WHERE clause is added and every
            ' order is listed.
            FILTRAR()
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Error al Cargar Datos ", Name), ex.StackTrace, True, MessageBoxIcon.Warning, "Error Conexión ", True)
        End Try
    End Sub

    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim Row As DataGridViewRow = Me.dgvAyuda.CurrentRow
        Dim idd As Integer
        ' Falls back to the remembered column when the grid has no current cell, for example after
        ' an empty result.
        idd = If(Me.dgvAyuda.CurrentCell Is Nothing, CInt(Val(colum)), Me.dgvAyuda.CurrentCell.ColumnIndex)
        colum = idd
        ' Only columns 0 to 2 have a matching filter in FILTRAR, so other columns ignore typing.
        Select Case colum
            Case Is < 0
            Case Is > 2
            Case Else
                Select Case e.KeyChar
                    ' Printable ASCII only; the typed character seeds the search box and the caret
                    ' moves after it so typing continues there.
                    Case " " To "~"
                        Me.Pn_Buscar.Visible = True
                        Me.txtBuscar.Text = e.KeyChar
                        Me.txtBuscar.Focus()
                        Me.txtBuscar.SelectionStart = 1
                End Select
        End Select

    End Sub

    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        ' A double-click on the header row (RowIndex -1) does nothing.
        If e.RowIndex < 0 OrElse Me.dgvAyuda.CurrentRow Is Nothing Then Exit Sub
        Dim Row As DataGridViewRow = Me.dgvAyuda.Rows(Me.dgvAyuda.CurrentRow.Index)
        ' Cells(0) is idOP because the SELECT lists it first; reordering columns on screen does
        ' not change this index.
        retornoInteger = Row.Cells(0).Value
        Close()
    End Sub

    Public Sub FILTRAR()

        ' Unbinding first leaves the grid empty if the query below fails.
        dgvAyuda.DataSource = Nothing

        Dim conG As New SqlConnection(StrCon)
        Dim dta_Grilla As SqlDataAdapter = Nothing
        Dim sqlStr As String = ""
        Try
            conG.Open()
            sqlStr &= "  SELECT     proOP.idOP, proOP.fecha_ingreso, invArticulos.codbus, invArticulos.nomart"
            sqlStr &= "  FROM         invArticulos INNER JOIN"
            sqlStr &= "  proOP ON invArticulos.codbus = proOP.codbus "
            ' The typed text filters the column it was typed in, as a contains match.
            If Trim(txtBuscar.Text) <> "" Then
                Select Case colum
                    Case 0
                        sqlStr &= "  WHERE proOP.idOP LIKE @buscar"
                    Case 1
                        ' Style 105 turns the date into dd-mm-yyyy text, so the user searches by
                        ' typing part of that form.
                        sqlStr &= "  WHERE CONVERT(VARCHAR(10), proOP.fecha_ingreso, 105) LIKE @buscar"
                    Case 2
                        sqlStr &= "  WHERE invArticulos.codbus LIKE @buscar"
                End Select
            End If

            dta_Grilla = New SqlDataAdapter(sqlStr, conG)
            ' The value is wrapped in % on both sides; typing 12 matches any value containing 12.
            ' When no WHERE was added, the parameter is simply not referenced.
            dta_Grilla.SelectCommand.Parameters.AddWithValue("@buscar", "%" & Trim(txtBuscar.Text) & "%")
            Dim dts_Grilla As New DataSet
            dta_Grilla.Fill(dts_Grilla)
            dgvAyuda.DataSource = dts_Grilla.Tables(0)

            FormatGrid()
            conG.Close()
            conG.Dispose()
            dta_Grilla.Dispose()
            dts_Grilla.Dispose()
            Pn_Buscar.Visible = False
            Me.dgvAyuda.Focus()

            If dgvAyuda.RowCount < 1 Then
                Return
            Else
                ' Puts the cursor on the first row in the searched column, so the next keystroke
                ' searches the same column again.
                Select Case colum
                    Case 0
                        Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells("idOP")
                    Case 1
                        Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells("fecha_ingreso")
                    Case 2
                        Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells("codbus")
                    Case Else
                        Return
                End Select
            End If
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Error al Cargar Datos ", Name), ex.StackTrace, True, MessageBoxIcon.Warning, "Error Conexión ", True)
        Finally
            ' Releases the adapter and connection also when the query throws before the explicit
            ' disposal above.
            If dta_Grilla IsNot Nothing Then dta_Grilla.Dispose()
            conG.Dispose()
        End Try

    End Sub

    Private Sub txtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuscar.KeyPress
        Select Case e.KeyChar
            ' Enter applies the typed text; other keys just edit the search box.
            Case ChrW(Keys.Enter)
                FILTRAR()
                Me.Pn_Buscar.Visible = False
        End Select
    End Sub

    Private Sub dgvAyuda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Enter closes the form even when no row is current, and then leaves retornoInteger
        ' unchanged.
        If e.KeyCode = Keys.Enter Then
            Dim Row As DataGridViewRow = Me.dgvAyuda.CurrentRow
            If Not IsNothing(Row) Then
                retornoInteger = Row.Cells(0).Value
            End If
            Close()
        End If
        If e.KeyCode = Keys.Escape Then
            ' Clearing the text makes FILTRAR drop its WHERE clause, which reloads the full list.
            Me.txtBuscar.Text = ""
            FILTRAR()
        End If
    End Sub

End Class
