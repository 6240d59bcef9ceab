' A lookup dialog for inventory articles that builds a SQL query from four search boxes and an
' exact-match checkbox and shows up to 200 matching rows in dgvAyuda. Enter or a double-click
' writes the chosen row's codes into the shared variables codigobus, codigoart, codigofam and
' codigosub, then closes the form. Escape clears them and closes. When Me.Tag is 1, the dialog
' also returns article, family and subfamily codes, narrows results to the family and subfamily
' already held in those variables, and hides warehouse stock. FILTRAR must set the grid's
' DataSource before FormatGrid runs, because FormatGrid finds columns by the names the query
' returns.
Option Strict Off
Imports System.Data.SqlClient
Imports DevComponents.DotNetBar

Public Class ayuArticuloss
    ''' <summary>
    ''' When set to 1, FILTRAR keeps only rows where A.compuesto = 1.
    ''' </summary>
    Public compuesto As Integer = 0
    Public origen As Integer = 0
    ''' <summary>
    ''' Hides every column the query returned, then shows seven of them by name in a fixed order. A
    ''' column name missing from the query makes Columns(...) return Nothing and throws, which
    ''' FILTRAR's Try catches.
    ''' </summary>
    Private Sub FormatGrid()
        With dgvAyuda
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

        For Each column As DataGridViewColumn In dgvAyuda.Columns
            column.Visible = False
        Next

        With dgvAyuda.Columns("codbus")
            .Width = 150
            .HeaderText = "Código Búsqueda"
            .Visible = True
            .DisplayIndex = 0
        End With

        With dgvAyuda.Columns("codalt")
            .Width = 150
            .HeaderText = "Cód. Alternativo"
            .Visible = True
            .DisplayIndex = 1
        End With

        With dgvAyuda.Columns("nomart")
            .Width = 300
            .HeaderText = "Descripción Artículo"
            .Visible = True
            .DisplayIndex = 2
        End With

        With dgvAyuda.Columns("nomfam")
            .Width = 110
            .HeaderText = "FAMILIA"
            .Visible = True
            .DisplayIndex = 3
        End With

        With dgvAyuda.Columns("nomsub")
            .Width = 110
            .HeaderText = "SUB-FAMILIA"
            .Visible = True
            .DisplayIndex = 4
        End With

        With dgvAyuda.Columns("saltot")
            .Width = 90
            .HeaderText = "STOCK BODEGA"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Warehouse stock is hidden in Tag 1 mode. Load sets Tag to 0 when it is Nothing, so
            ' this late-bound comparison has a number to work with.
            .Visible = Not Me.Tag = 1
            .DisplayIndex = 5
        End With

        With dgvAyuda.Columns("stogen")
            .Width = 90
            .HeaderText = "STOCK GENERAL"
            .Visible = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Fill makes this last visible column take whatever width the fixed-width columns
            ' leave.
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .DisplayIndex = 6
        End With

        ' The count can never exceed 200 because of TOP(200) in FILTRAR.
        Me.Text = "Artículos (" & dgvAyuda.RowCount.ToString & ")"

    End Sub
    Private Sub ayuArticulo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A Tag left as Nothing by the opener is treated as normal mode (0).
        If IsNothing(Me.Tag) Then Me.Tag = 0
        FILTRAR()
        dgvAyuda.Refresh()
        ' Selecting the first row lets an immediate Enter pick it without further navigation.
        If Not dgvAyuda.RowCount < 1 Then
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(0)
            dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Redirects typing in the grid to the search box for the current data column: index 0 to
    ''' busCodbus, 1 to busNomart, 2 to busNomfam, 3 to busNomsub. These are data indexes, not
    ''' display positions. Any other column ignores the key.
    ''' </summary>
    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Try
            Dim columna As Integer

            If Not IsNothing(dgvAyuda.CurrentCell) Then
                columna = dgvAyuda.CurrentCell.ColumnIndex
            Else
                columna = 0
            End If

            Select Case e.KeyChar
                Case ChrW(Keys.Back)
                    Select Case columna
                        Case 0
                            busCodbus.Focus()
                        Case 1
                            busNomart.Focus()
                        Case 2
                            busNomfam.Focus()
                        Case 3
                            busNomsub.Focus()
                    End Select
                ' A printable character replaces the box's text instead of appending to it. For
                ' example, typing "t" on the nomart column sets busNomart to "t".
                Case " "c To "~"c
                    Select Case columna
                        Case 0
                            busCodbus.Text = e.KeyChar
                            busCodbus.Focus()
                            ' Moving the caret past the seeded character makes the next keystrokes
                            ' append after it.
                            busCodbus.SelectionStart = 1
                        Case 1
                            busNomart.Text = e.KeyChar
                            busNomart.Focus()
                            busNomart.SelectionStart = 1
                        Case 2
                            busNomfam.Text = e.KeyChar
                            busNomfam.Focus()
                            busNomfam.SelectionStart = 1
                        Case 3
                            busNomsub.Text = e.KeyChar
                            busNomsub.Focus()
                            busNomsub.SelectionStart = 1
                    End Select
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The outputs are cleared first, so a header double-click (RowIndex -1) leaves them empty and
    ''' keeps the form open.
    ''' </summary>
    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        codigobus = ""
        codigoart = ""
        codigofam = ""
        codigosub = ""
        Dim row As Integer
        row = e.RowIndex
        If row >= 0 Then
            ' Cells(0) is codbus, the first column in the SELECT list.
            codigobus = dgvAyuda.Rows(row).Cells(0).Value
            If Me.Tag = 1 Then
                codigoart = dgvAyuda.Rows(row).Cells("codart").Value.ToString
                codigofam = dgvAyuda.Rows(row).Cells("codfam").Value.ToString
                codigosub = dgvAyuda.Rows(row).Cells("codsub").Value.ToString
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds the query text and its parameters from the same conditions, fills a DataSet, binds it
    ''' and formats the grid. The connection is disposed in Finally whether or not the fill
    ''' succeeds.
    ''' </summary>
    Sub FILTRAR()
        Dim cx As New ClsConexion
        Dim cn As New SqlConnection(StrCon)
        Dim cs As String = ""
        Try
            cn.Open()
            ' COALESCE turns a missing stock row into 0, so an article with no stock in the chosen
            ' warehouse still shows a number.
            cs = " SELECT  TOP(200) A.codbus,A.nomart,F.nomfam,"
            cs &= " S.nomsub, COALESCE (INVStock.saltot, 0) AS saltot,"
            cs &= " dbo.StockGeneral(A.codbus) AS stogen, InvBodega.codbod, InvBodega.nombod,"
            cs &= " A.codart,A.codfam,A.codsub,"
            cs &= " controlstock = CASE F.controlstock WHEN 1 THEN 'SI' WHEN 0 THEN 'NO' ELSE 'NO' END"
            ' The RIGHT OUTER JOIN keeps every article, family and subfamily row even when no
            ' stock row in the chosen warehouse matches.
            cs &= " ,A.codalt FROM InvBodega INNER JOIN InvStock ON invBodega.codbod = InvStock.codbod RIGHT OUTER JOIN InvFamilia AS F "
            cs &= " INNER JOIN InvArticulos AS A ON F.codfam = A.codfam "
            cs &= " INNER JOIN InvSubFamilia AS S ON A.codsub = S.codsub "
            cs &= " AND F.codfam = S.codfam ON INVStock.codbus = A.codbus "
            ' The warehouse condition sits in the ON clause, not in WHERE, so it limits which
            ' stock rows join without dropping articles.
            cs &= " AND InvBodega.codbod = 0" & codigobod
            ' The always-true condition lets every optional filter below begin with AND.
            cs &= " WHERE 1=1 "
            If Me.compuesto = 1 Then
                cs &= " AND A.compuesto=1 "
            End If

            If busCodbus.Text <> "" Then
                ' When checked, searches use equality; when not, they use a substring LIKE. The
                ' code box matches either codbus or codalt.
                If CheckBox1.Checked = True Then
                    cs &= " AND (	 A.codbus = @codbus OR 	 A.codalt = @codbus ) "
                Else
                    cs &= " AND (	 A.codbus  LIKE '%' + @codbus + '%' OR	 A.codalt  LIKE '%' + @codbus + '%' ) "
                End If
            End If

            If busNomart.Text <> "" Then cs += " AND 	 A.nomart " & IIf(CheckBox1.Checked = True, "= @nomart", " LIKE '%' + @nomart + '%'")

            If busNomfam.Text <> "" Then cs += " AND 	 F.nomfam " & IIf(CheckBox1.Checked = True, "= @nomfam", " LIKE '%' + @nomfam + '%'")

            If busNomsub.Text <> "" Then cs += " AND 	 S.nomsub " & IIf(CheckBox1.Checked = True, "= @nomsub", " LIKE '%' + @nomsub + '%'")

            ' solofacturables is a shared flag; 1 limits results to families marked facturable.
            If solofacturables = 1 Then cs += " AND F.facturable = 1"

            ' In Tag 1 mode, codes from an earlier selection narrow the list to that family and
            ' subfamily.
            If Me.Tag = 1 Then
                If codigofam <> "" Then cs &= " AND A.codfam = @codfam"
                If codigosub <> "" Then cs &= " AND A.codsub = @codsub"
            End If


            cs &= " ORDER BY A.codbus"

            ' Each parameter is added under exactly the condition that put its placeholder in the
            ' text. A placeholder without its parameter fails with an undeclared-variable SQL
            ' error, so both sides must change together.
            Dim da As New SqlDataAdapter(cs, cn)
            With da.SelectCommand.Parameters
                ' Exact mode passes the text as typed, while substring mode trims it, so " 10 "
                ' searches for "10".
                If busCodbus.Text <> "" Then .AddWithValue("@codbus", If(CheckBox1.Checked, busCodbus.Text, busCodbus.Text.Trim))
                If busNomart.Text <> "" Then .AddWithValue("@nomart", If(CheckBox1.Checked, busNomart.Text, busNomart.Text.Trim))
                If busNomfam.Text <> "" Then .AddWithValue("@nomfam", If(CheckBox1.Checked, busNomfam.Text, busNomfam.Text.Trim))
                If busNomsub.Text <> "" Then .AddWithValue("@nomsub", If(CheckBox1.Checked, busNomsub.Text, busNomsub.Text.Trim))
                If Me.Tag = 1 Then
                    If codigofam <> "" Then .AddWithValue("@codfam", codigofam)
                    If codigosub <> "" Then .AddWithValue("@codsub", codigosub)
                End If
            End With
            Dim ds As New DataSet

            da.Fill(ds)
            ' The query returns one result set, so Tables(0) is its only table.
            dgvAyuda.DataSource = ds.Tables(0)
            FormatGrid()
            ubicar()
        Catch ex As Exception
            ' On failure the grid keeps its previous DataSource, and the code below still runs on
            ' it.
            MsgBox(ex.Message)
        Finally
            cn.Dispose()
        End Try
        Me.Text = "Artículos (" & dgvAyuda.RowCount.ToString & ")"
        dgvAyuda.Refresh()
        dgvAyuda.Focus()
        If Not dgvAyuda.RowCount < 1 Then
            ' The first row's codbus cell becomes current so Enter or typing starts from the code
            ' column.
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells("codbus")
            dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Enter returns the current row's codes, trimmed, and closes. Escape clears all four outputs
    ''' and closes, leaving them empty.
    ''' </summary>
    Private Sub dgvAyuda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAyuda.KeyDown
        If e.KeyCode = Keys.Enter Then
            codigobus = ""
            codigoart = ""
            codigosub = ""
            codigofam = ""

            If dgvAyuda.Rows.Count > 0 Then
                Dim row As DataGridViewRow = dgvAyuda.Rows(dgvAyuda.CurrentRow.Index)
                codigobus = row.Cells("codbus").Value.ToString.Trim
                If Me.Tag = 1 Then
                    codigoart = row.Cells("codart").Value.ToString.Trim
                    codigosub = row.Cells("codsub").Value.ToString.Trim
                    codigofam = row.Cells("codfam").Value.ToString.Trim
                End If
            End If

            ' The search boxes are emptied so a later filter starts unfiltered.
            busCodbus.Text = Nothing
            busNomart.Text = Nothing
            busNomfam.Text = Nothing
            busNomsub.Text = Nothing
            busCodbus.Focus()

            Me.Close()

        ElseIf e.KeyCode = Keys.Escape Then
            codigobus = ""
            codigoart = ""
            codigosub = ""
            codigofam = ""
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Clears every search box and the exact-match option, then reloads the unfiltered list.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        busCodbus.Text = Nothing
        busNomart.Text = Nothing
        busNomfam.Text = Nothing
        busNomsub.Text = Nothing
        CheckBox1.Checked = False
        FILTRAR()
        dgvAyuda.Focus()
    End Sub

    ''' <summary>
    ''' Also bound to each search box's Leave event, so moving focus out of any box reruns the
    ''' query.
    ''' </summary>
    Private Sub btnAyuda_Cliente_Click(sender As Object, e As EventArgs) Handles btnAyuda_Cliente.Click, busNomsub.Leave, busNomfam.Leave, busNomart.Leave, busCodbus.Leave
        FILTRAR()
    End Sub

    ''' <summary>
    ''' Enter in a search box runs the query, and Handled keeps the key from reaching the text box.
    ''' </summary>
    Private Sub busCodbus_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles busCodbus.KeyPress
        If e.KeyChar = Chr(13) Then
            Call FILTRAR()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same Enter behaviour as the code box, for the description filter.
    ''' </summary>
    Private Sub busNomart_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles busNomart.KeyPress
        If e.KeyChar = Chr(13) Then
            Call FILTRAR()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same Enter behaviour, for the family filter.
    ''' </summary>
    Private Sub busNomfam_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles busNomfam.KeyPress
        If e.KeyChar = Chr(13) Then
            Call FILTRAR()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same Enter behaviour, for the subfamily filter.
    ''' </summary>
    Private Sub busNomsub_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles busNomsub.KeyPress
        If e.KeyChar = Chr(13) Then
            Call FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub ubicar()
    End Sub


    ''' <summary>
    ''' Entering a search box moves the grid's current cell to the first row of that box's column
    ''' (indexes 0 to 3, matching the KeyPress mapping), so Backspace from the grid returns to the
    ''' same box.
    ''' </summary>
    Private Sub busCodbus_Enter(sender As Object, e As EventArgs) Handles busCodbus.Enter
        If Not dgvAyuda.RowCount < 1 Then
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(0)
            dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    Private Sub busNomart_Enter(sender As Object, e As EventArgs) Handles busNomart.Enter
        If Not dgvAyuda.RowCount < 1 Then
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(1)
            dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    Private Sub busNomfam_Enter(sender As Object, e As EventArgs) Handles busNomfam.Enter
        If Not dgvAyuda.RowCount < 1 Then
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(2)
            dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    Private Sub busNomsub_Enter(sender As Object, e As EventArgs) Handles busNomsub.Enter
        If Not dgvAyuda.RowCount < 1 Then
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(3)
            dgvAyuda.Rows(0).Selected = True
        End If
    End Sub


End Class
