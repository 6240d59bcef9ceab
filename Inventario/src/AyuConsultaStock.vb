' Shows one stock grid row per warehouse for the search code held in CODBUS, with the warehouse
' code, name and quantities. FILTRAR clears the grid and refills it from the database. It runs on
' load, from the search button, when either search box loses focus, and when Enter is pressed in a
' box. Enter or a double click on the grid writes the chosen row's codes into codigobus,
' codigoart, codigofam and codigosub and closes the form, while Escape clears them and closes. Tag
' set to 1 makes the selection also return the article, family and sub-family codes.
Imports System.Data.SqlClient
Imports DevComponents.DotNetBar
Public Class AyuConsultaStock
    Public CODBUS As String

    ''' <summary>
    ''' Each Columns(name) lookup below needs that column to exist, since a missing name returns
    ''' Nothing and setting a property on it throws NullReferenceException.
    ''' </summary>
    Private Sub FormatGrid()
        With Me.dgvAyuda
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeRows = False
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .BackColor = Color.White
            .BackgroundColor = Color.Lavender
            .BorderStyle = BorderStyle.None
            .DisplayedRowCount(True)
            .Font = New Font("Tahoma", 8)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With
        ' Hiding every column first means any column not named below stays out of view.
        For Each col As DataGridViewColumn In Me.dgvAyuda.Columns
            col.Visible = False
        Next
        Dim colCodbus As DataGridViewColumn = Me.dgvAyuda.Columns("codbus")
        colCodbus.Width = 150
        colCodbus.HeaderText = "Código Búsqueda"
        colCodbus.Visible = True
        colCodbus = Nothing

        Dim colNomart As DataGridViewColumn = Me.dgvAyuda.Columns("nomart")
        colNomart.Width = 300
        colNomart.HeaderText = "Descripción Artículo"
        colNomart.Visible = True
        colNomart = Nothing

        Dim colNomfam As DataGridViewColumn = Me.dgvAyuda.Columns("nomfam")
        colNomfam.Width = 110
        colNomfam.HeaderText = "FAMILIA"
        colNomfam.Visible = True
        colNomfam = Nothing

        Dim colNomsub As DataGridViewColumn = Me.dgvAyuda.Columns("nomsub")
        colNomsub.Width = 110
        colNomsub.HeaderText = "SUB-FAMILIA"
        colNomsub.Visible = True
        colNomsub = Nothing

        Dim colStogen As DataGridViewColumn = Me.dgvAyuda.Columns("stogen")
        colStogen.Width = 90
        colStogen.HeaderText = "STOCK GENERAL"
        colStogen.Visible = True
        colStogen.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colStogen.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colStogen = Nothing

        Dim colSaltot As DataGridViewColumn = Me.dgvAyuda.Columns("saltot")
        colSaltot.Width = 90
        colSaltot.HeaderText = "STOCK BODEGA"
        colSaltot.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The warehouse stock column is shown only when Tag is not 1.
        colSaltot.Visible = Not Me.Tag = 1
        colSaltot.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colSaltot = Nothing

        Dim colControl As DataGridViewColumn = Me.dgvAyuda.Columns("controlstock")
        colControl.Width = 30
        colControl.HeaderText = "C/S"
        colControl.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        colControl.Visible = True
        ' DisplayIndex moves only where C/S is drawn, to position 4, and leaves its index in
        ' Columns unchanged, so code reading cells by index is unaffected.
        colControl.DisplayIndex = 4
        colControl = Nothing

        ' The title counts the rows already in the grid, so it reflects the last load.
        Me.Text = "Artículos (" + Me.dgvAyuda.RowCount.ToString() + ")"
    End Sub

    Private Sub ayuArticulo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'Aplicar formato al DataGridView
        With Me.dgvAyuda
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeRows = False
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .BackColor = Color.White
            .BackgroundColor = Color.Lavender
            .BorderStyle = BorderStyle.None
            .DisplayedRowCount(True)
            .Font = New Font("Tahoma", 8)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With
        'Se verifica si se selecciona el articulo o no
        If IsNothing(Me.Tag) Then
            ' Tag defaults to 0 when the caller set none, so the later Tag = 1 tests compare
            ' against a number instead of Nothing.
            Me.Tag = 0
        End If
        ' Rows are loaded before the first row is selected, and the selection is skipped when the
        ' query returned nothing.
        FILTRAR()
        Me.dgvAyuda.Refresh()
        If Me.dgvAyuda.RowCount >= 1 Then
            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells(0)
            Me.dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Try
            Dim nColumnaMostrar As Integer
            ' The current column decides which search box receives the key, and with no current
            ' cell the code box, column 0, is used.
            If Not IsNothing(Me.dgvAyuda.CurrentCell) Then
                nColumnaMostrar = Me.dgvAyuda.CurrentCell.ColumnIndex
            Else
                nColumnaMostrar = 0
            End If
            Select Case e.KeyChar
                ' Backspace only moves focus to the matching box and keeps that box's existing
                ' text.
                Case ChrW(Keys.Back)
                    Select Case nColumnaMostrar
                        Case 0 : Me.busCodbus.Focus()
                        Case 1 : Me.busNomart.Focus()
                    End Select
                ' Any printable ASCII character replaces the box text with just that character and
                ' puts the caret after it, so typing on the grid continues inside the box. Columns
                ' other than 0 and 1 ignore the key.
                Case " "c To "~"c
                    Select Case nColumnaMostrar
                        Case 0
                            Me.busCodbus.Text = e.KeyChar
                            Me.busCodbus.Focus()
                            Me.busCodbus.SelectionStart = 1
                        Case 1
                            Me.busNomart.Text = e.KeyChar
                            Me.busNomart.Focus()
                            Me.busNomart.SelectionStart = 1
                    End Select
            End Select
        Catch mierror As Exception
            MessageBox.Show(mierror.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the column header gives RowIndex -1, which leaves all four codes empty and
    ''' keeps the form open.
    ''' </summary>
    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        codigobus = ""
        codigoart = ""
        codigofam = ""
        codigosub = ""
        Dim nRowIndex As Integer = e.RowIndex
        If nRowIndex >= 0 Then
            ' Column 0 is read by position, while the extra codes are read by column name and only
            ' when Tag is 1.
            codigobus = Me.dgvAyuda.Rows(nRowIndex).Cells(0).Value
            If Me.Tag = 1 Then
                codigoart = Me.dgvAyuda.Rows(nRowIndex).Cells("codart").Value.ToString()
                codigofam = Me.dgvAyuda.Rows(nRowIndex).Cells("codfam").Value.ToString()
                codigosub = Me.dgvAyuda.Rows(nRowIndex).Cells("codsub").Value.ToString()
            End If
            Me.Close()
        End If
    End Sub

    Public Sub FILTRAR()
        Dim conexion As New ClsConexion

        Dim c As Integer = Me.dgvAyuda.Rows.Count()
        Dim i As Integer
        ' The count is taken before the loop, and row 0 is removed each time because the remaining
        ' rows shift up after every removal. For example, with 3 rows, three RemoveAt(0) calls
        ' empty the grid.
        For i = 1 To c
            Me.dgvAyuda.Rows.RemoveAt(0)
        Next

        Dim cn As New SqlConnection(MdlVariables.StrCon)
        Dim str As String = ""
        Try
            cn.Open()
            str = "  SELECT        invBodega.codbod, invBodega.nombod, invStock.salini, invStock.saltot, invStock.stofis, invStock.codbus"
            ' The left outer join keeps every warehouse even when it has no stock row for the
            ' code. Putting the codbus test in the ON clause rather than in WHERE is what
            ' preserves those warehouses, and WHERE 1=1 filters nothing.
            str = str + " FROM            invBodega LEFT OUTER JOIN  invStock ON invBodega.codbod = invStock.codbod"
            str = str + " AND " & vbTab & "codbus = @codbus"
            str = str + " WHERE 1=1 "

            Dim da As New SqlDataAdapter(str, cn)
            ' The value is passed as a parameter rather than joined into the SQL text, so the
            ' code's content cannot change the query.
            da.SelectCommand.Parameters.AddWithValue("@codbus", If(Me.CODBUS, ""))
            Dim dats As New DataSet()
            da.Fill(dats)
            Dim f As DataRow
            Dim fil As Integer
            Dim Row As DataGridViewRow
            For Each f In dats.Tables(0).Rows
                fil = Me.dgvAyuda.Rows.Add()
                Row = Me.dgvAyuda.Rows(fil)
                Row.Cells(0).Value = f("codbod")
                ' Warehouses without a matching stock row come back with NULL quantities, which
                ' are replaced by 0 before display. For example, with three warehouses where only
                ' one holds the code, two rows show 0.
                If IsDBNull(f("salini")) Then
                    f("salini") = 0
                End If
                If IsDBNull(f("saltot")) Then
                    f("saltot") = 0
                End If
                If IsDBNull(f("stofis")) Then
                    f("stofis") = 0
                End If
                Row.Cells(1).Value = f("nombod")
                Row.Cells(2).Value = f("salini")
                Row.Cells(3).Value = f("stofis")
                Row.Cells(3).Value = f("saltot")
            Next
        Catch exc As Exception
            ' On failure the message is shown, and the grid keeps whatever rows were added before
            ' the error.
            MsgBox(exc.Message)
        Finally
            ' The connection is disposed whether or not the query failed.
            cn.Dispose()
        End Try
        Me.dgvAyuda.Refresh()
        Me.dgvAyuda.Focus()
        If Me.dgvAyuda.RowCount >= 1 Then
            ' After every reload the first row is selected in the ColumnCodBod column.
            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells(Me.ColumnCodBod.Index)
            Me.dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAyuda.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The four codes are cleared first, so Enter on an empty grid closes the form with all
            ' of them empty.
            codigobus = "" : codigoart = "" : codigosub = "" : codigofam = ""
            If Me.dgvAyuda.Rows.Count > 0 Then
                Dim fila As DataGridViewRow = Me.dgvAyuda.Rows(Me.dgvAyuda.CurrentRow.Index)
                ' The selected code is read from the row holding the current cell and trimmed of
                ' padding.
                codigobus = fila.Cells("codbus").Value.ToString.Trim()
                If Me.Tag = 1 Then
                    codigoart = fila.Cells("codart").Value.ToString.Trim()
                    codigosub = fila.Cells("codsub").Value.ToString.Trim()
                    codigofam = fila.Cells("codfam").Value.ToString.Trim()
                End If
            End If
            ' The search boxes are emptied before closing so they are blank if this form instance
            ' is shown again.
            Me.busCodbus.Text = Nothing
            Me.busNomart.Text = Nothing
            Me.busCodbus.Focus()
            Me.Close()
        End If
        ' Escape cancels by clearing every code before closing.
        If e.KeyCode = Keys.Escape Then
            codigobus = "" : codigoart = "" : codigosub = "" : codigofam = ""
            Me.Close()
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Both search boxes are cleared before reloading, but FILTRAR reads only CODBUS, so the
        ' rows depend on CODBUS and not on the boxes.
        Me.busCodbus.Text = Nothing
        Me.busNomart.Text = Nothing
        FILTRAR()
        Me.dgvAyuda.Focus()
    End Sub

    ''' <summary>
    ''' Also handles Leave for both search boxes, so moving focus out of either box reruns the
    ''' query.
    ''' </summary>
    Private Sub btnAyuda_Cliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAyuda_Cliente.Click, busCodbus.Leave, busNomart.Leave
        FILTRAR()
    End Sub

    Private Sub busCodbus_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles busCodbus.KeyPress
        ' Character 13 is Enter, and marking it handled stops the text box from processing the key
        ' further after the reload.
        If e.KeyChar = ChrW(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub busNomart_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles busNomart.KeyPress
        If e.KeyChar = ChrW(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub busNomfam_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Same Enter-to-reload handling as the code and description boxes.
        If e.KeyChar = ChrW(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub busNomsub_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub ubicar()

    End Sub

    Private Sub busCodbus_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles busCodbus.Enter
        ' Entering a search box moves the grid selection to row 0 in the column that box matches:
        ' 0 for the code box, 1 for the description box, and 2 and 3 in the two handlers below.
        If Me.dgvAyuda.RowCount >= 1 Then
            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells(0)
            Me.dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    Private Sub busNomart_Enter(sender As Object, e As EventArgs) Handles busNomart.Enter
        If Me.dgvAyuda.RowCount >= 1 Then
            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells(1)
            Me.dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    Private Sub busNomfam_Enter(sender As Object, e As EventArgs)
        If Me.dgvAyuda.RowCount >= 1 Then
            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells(2)
            Me.dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    Private Sub busNomsub_Enter(sender As Object, e As EventArgs)
        If Me.dgvAyuda.RowCount >= 1 Then
            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells(3)
            Me.dgvAyuda.Rows(0).Selected = True
        End If
    End Sub
End Class
