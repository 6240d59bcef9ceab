' Article lookup form: it queries the sp_invArticulos stored procedure with the text typed in five
' search boxes plus filters set by the caller, can narrow the result with a local exact pass, and
' shows it in dgvAyuda. The caller must set the public fields (tipo, Grillaorigen, frmorigen,
' compuestos, facturables, balanza, origen, lookup) before the form loads, because Load and every
' FILTRAR call read them. Picking a row with double-click or Enter writes its codes into the
' shared variables codigobus, codigoart, codigofam and codigosub and closes the form. When a
' target grid is supplied, checked rows can instead be appended in bulk to that grid's DataTable,
' after which the originating form recalculates its totals. Toolbar buttons open stock, image,
' location, document and series/lot views for the current row.
Imports DevComponents.DotNetBar
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class AyuConsultaArticulos
    ''' <summary>
    ''' tipo selects the mode. With 0 the title shows the warehouse name and warehouse stock is
    ''' visible. With 1 a selection also returns codart, codfam and codsub, and a preset
    ''' family/subfamily filter is kept. With 3 the form only consults: Enter does nothing,
    ''' double-click opens stock and bulk insert is hidden.
    ''' </summary>
    Public tipo As Integer = 0
    Public lookup As Boolean = False
    ''' <summary>
    ''' Load overwrites this with the shared codigobod, so a value set by the caller is not kept.
    ''' FormatGrid shows warehouse stock only when this is above zero and tipo is 0.
    ''' </summary>
    Public bodega As Integer = 0
    ''' <summary>
    ''' compuestos, facturables, balanza and origen are passed unchanged as stored procedure
    ''' parameters on every FILTRAR call. facturables has no initializer, so it goes as 0 unless the
    ''' caller sets it.
    ''' </summary>
    Public compuestos As Integer = 0
    Public facturables As Integer
    Public origen As String = 0
    Public codfam As String
    Public codsub As String
    Public balanza As Integer = 0
    Public sistema As String = ""
    ' para el programa de avance de obras 
    Public frmorigen As System.Windows.Forms.Form
    ''' <summary>
    ''' This is the target grid for bulk insert. Whether it is set at load decides mostrarseleccion.
    ''' BtnMasivoClick expects its DataSource to be a DataTable.
    ''' </summary>
    Public Grillaorigen As System.Windows.Forms.DataGridView
    Public unarticulo As Articulos
    Public desdeformulario As Integer
    ''' <summary>
    ''' Load recomputes this from Grillaorigen, so the initializer is only a default. When True and
    ''' tipo is not 3, the Sel checkbox column is shown and bulk insert is offered.
    ''' </summary>
    Public mostrarseleccion As Boolean = True
    Public masivo As Integer = 0

    Private Sub ayuArticulo_Load(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load

        If IsNothing(Grillaorigen) = False Then
            mostrarseleccion = True
        Else
            mostrarseleccion = False
        End If

        ' This reads the inventory parameters to preset exact search. If this changes the box's
        ' state, CheckedChanged runs FILTRAR right here, before sistema and the family codes below
        ' are set; Load then calls FILTRAR again at the end.
        Dim par As New ParametrosInv(strCon)
        If par.Leer = True Then
            Me.CheckBox1.Checked = If(par.BusquedaExacta = 1, True, False)
        End If

        Label1.Text = ""
        bodega = codigobod

        unarticulo = New Articulos(strCon)

        ' ProductName is the assembly's product name, so the same form sends a different system
        ' code when hosted in the sales application.
        If Me.ProductName.Contains("Ventas") = True Then
            sistema = "Ven"
        Else
            sistema = "Inv"
        End If

        '' para el caso del avance de obras , limpio todo
        If tipo <> 1 Then
            ' Only tipo 1 keeps a family/subfamily preset by the caller. Every other mode clears
            ' them so the search is not restricted by them.
            codigofam = ""
            codigosub = ""
        End If

        ' These guards make the codes reach the stored procedure as empty strings rather than
        ' Nothing.
        If IsNothing(codigofam) Then
            codigofam = ""
        End If

        If IsNothing(codigosub) Then
            codigosub = ""
        End If

        ' The warehouse name appears in the title only in tipo 0. After Leer, the title uses
        ' bod.nombod for the warehouse in codbod.
        If tipo = 0 Then
            Dim bod As New Bodega(strCon)
            bod.codbod = bodega
            bod.Leer()
            Me.Text = "Consulta Artículos - Bodega : " & bod.nombod
        End If

        If tipo = 3 Then
            Me.Text = "Consulta Artículos"
            Me.BtnMasivo.Visible = False
        End If

        ' BtnMasivo is made visible only when there is a target grid and tipo is not 3. Otherwise
        ' it keeps whatever visibility it already had.
        If tipo <> 3 And mostrarseleccion = True Then
            Me.BtnMasivo.Visible = True
        End If

        FILTRAR()

        ' Making row 0 the current cell gives Enter and the stock button a row to act on straight
        ' away.
        If Me.dgvAyuda.RowCount >= 1 Then

            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells("codbus")
            Me.dgvAyuda.Rows(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch. It unbinds the grid, calls sp_invArticulos with the trimmed
    ''' search boxes and the caller's filters, and applies FiltrarExactoLocal when exact search is
    ''' checked. It then rebinds, formats and updates the count label. It runs on load, on Enter in
    ''' or on leaving any search box, on the search and clear buttons, and when the exact checkbox
    ''' changes, so every filter change queries the database again.
    ''' </summary>
    Public Sub FILTRAR()

        Dim Cn As New SqlConnection(strCon)

        ' Unbinding first means an exception below leaves the grid empty instead of showing stale
        ' rows.
        Me.dgvAyuda.DataSource = Nothing
        Dim Sql As String = ""

        Try

            Cn.Open()

            Sql = "sp_invArticulos"

            Dim da As New SqlDataAdapter(Sql, Cn)
            Dim ds As New DataSet

            da.SelectCommand.CommandType = CommandType.StoredProcedure
            da.SelectCommand.CommandText = Sql
            da.SelectCommand.Parameters.Clear()
            ' @tipo is always 1 here. The form's own tipo field is not sent.
            da.SelectCommand.Parameters.AddWithValue("@tipo", 1)

            'ENVIO LO BUSCADO
            Dim codbus As String = Me.busCodbus.Text.Trim
            Dim codalt As String = Me.Codalt.Text.Trim
            Dim nomart As String = Me.busNomart.Text.Trim
            Dim nomfam As String = Me.busNomfam.Text.Trim
            Dim nomsub As String = Me.busNomsub.Text.Trim

            da.SelectCommand.Parameters.AddWithValue("@codbus", codbus)
            da.SelectCommand.Parameters.AddWithValue("@codalt", codalt)
            da.SelectCommand.Parameters.AddWithValue("@nomart", nomart)
            da.SelectCommand.Parameters.AddWithValue("@nomfam", nomfam)
            da.SelectCommand.Parameters.AddWithValue("@nomsub", nomsub)
            da.SelectCommand.Parameters.AddWithValue("@codfam", codigofam)
            da.SelectCommand.Parameters.AddWithValue("@codsub", codigosub)
            da.SelectCommand.Parameters.AddWithValue("@codbod", codigobod)
            ' @exacta is always 0. When the checkbox asks for exact search, the narrowing is done
            ' locally afterwards on the returned table.
            da.SelectCommand.Parameters.AddWithValue("@exacta", 0)
            da.SelectCommand.Parameters.AddWithValue("@compuestos", compuestos)
            da.SelectCommand.Parameters.AddWithValue("@facturables", facturables)
            da.SelectCommand.Parameters.AddWithValue("@balanza", balanza)
            da.SelectCommand.Parameters.AddWithValue("@origen", origen)
            da.SelectCommand.Parameters.AddWithValue("@sistema", sistema)

            ' @activo is only added in lookup mode; otherwise the command omits it.
            If lookup = True Then
                da.SelectCommand.Parameters.AddWithValue("@activo", 1)
            End If

            da.Fill(ds)
            Cn.Close()

            ' agrego columna check si no esta
            If (Not Me.dgvAyuda.Columns.Contains("Sel")) Then
                Dim chkSeleccion As New DataGridViewCheckBoxColumn
                chkSeleccion.Visible = False
                chkSeleccion.Name = "Sel"
                Me.dgvAyuda.Columns.Add(chkSeleccion)
            End If

            ' Tabla devuelta por el SP
            Dim tbl = ds.Tables(0)

            ' Aplicar filtro EXACTO LOCAL por campo
            If Me.CheckBox1.Checked Then
                ' Exact mode can only shrink the result. It keeps the rows of the returned table
                ' whose fields contain every typed text after normalization.
                tbl = FiltrarExactoLocal(ds.Tables(0),
                                         codbus, codalt, nomart, nomfam, nomsub)
            End If

            ' Enlazar resultado final
            Me.dgvAyuda.DataSource = tbl
            ' FormatGrid hides every column, Sel included, so Sel has to be shown again after it.
            Call FormatGrid()

            If tipo <> 3 Then
                If mostrarseleccion = True Then
                    Me.dgvAyuda.Columns("Sel").Visible = True
                    ' Display index 0 places the checkbox before codbus.
                    Me.dgvAyuda.Columns("Sel").DisplayIndex = 0
                    Me.dgvAyuda.Columns("Sel").ReadOnly = False
                    Me.dgvAyuda.Columns("Sel").Width = 15
                    Me.dgvAyuda.Columns("Sel").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                End If
            End If


            ubicar()

        Catch ex As Exception
            ' The error is shown and swallowed. The label and the first-row selection below still
            ' run on whatever the grid holds.
            MsgBox(ex.Message)
        Finally
            Cn.Dispose()
        End Try

        ' The count is taken after the local exact filter. For example, if 40 rows are returned
        ' and 3 are kept, the label shows "3 Artículos ".
        Label1.Text = Me.dgvAyuda.RowCount.ToString & " Artículos "

        Me.dgvAyuda.Refresh()
        Me.dgvAyuda.Focus()


        'puesto para el avance de obras
        If Me.dgvAyuda.RowCount >= 1 Then

            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells("codbus")
            Me.dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Hides every column, then shows and orders a fixed set by name. Each named column must exist
    ''' in the procedure's result; otherwise Columns returns Nothing, the With block throws, and
    ''' FILTRAR's Catch reports it.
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

        For Each column As DataGridViewColumn In Me.dgvAyuda.Columns
            column.Visible = False
        Next

        With Me.dgvAyuda.Columns("codbus")
            .Width = 100
            .HeaderText = "Código Búsqueda"
            .Visible = True
            .DisplayIndex = 0
        End With

        With Me.dgvAyuda.Columns("codalt")
            .Width = 70
            .HeaderText = "Código Alternativo"
            .Visible = True
            .DisplayIndex = 1
        End With

        With Me.dgvAyuda.Columns("nomart")
            .Width = 300
            .HeaderText = "Descripción Artículo"
            .Visible = True
            .DisplayIndex = 2
        End With

        With Me.dgvAyuda.Columns("nomfam")
            .Width = 110
            .HeaderText = "FAMILIA"
            .Visible = True
            .DisplayIndex = 3
        End With

        With Me.dgvAyuda.Columns("nomsub")
            .Width = 110
            .HeaderText = "SUB-FAMILIA"
            .Visible = True
            .DisplayIndex = 4
        End With

        With Me.dgvAyuda.Columns("sistema")
            .Width = 30
            .HeaderText = "S/L"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Visible = True
            .DisplayIndex = 5
        End With

        With Me.dgvAyuda.Columns("controlstock")
            .Width = 30
            .HeaderText = "C/S"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Visible = True
            .DisplayIndex = 6
        End With

        With Me.dgvAyuda.Columns("saltot")
            .Width = 90
            .HeaderText = "STOCK BODEGA"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Warehouse stock is shown only with a specific warehouse in tipo 0. For example,
            ' bodega 2 with tipo 1 hides it, while general stock stays visible.
            .Visible = If(bodega > 0 And tipo = 0, True, False)
            .DisplayIndex = 7
            .DefaultCellStyle.Format = "N2"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        With Me.dgvAyuda.Columns("stogen")
            .Width = 90
            .HeaderText = "STOCK GENERAL"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DisplayIndex = 8
            .DefaultCellStyle.Format = "N2"
            .Visible = True
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        ' medalt stays hidden but must exist, because bulk insert for FrmSolicitud copies it into
        ' unialt.
        With Me.dgvAyuda.Columns("medalt")
            .Width = 70
            .HeaderText = "codUniMedAlt"
            .Visible = False
            .DisplayIndex = 9
        End With

    End Sub

    ''' <summary>
    ''' Gives the grid type-to-search. A printable key replaces the search box of the current column
    ''' with that character and moves focus there. Backspace only focuses that box. Columns without
    ''' a matching case, such as codalt, ignore the key.
    ''' </summary>
    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Try
            Dim columna As String

            If IsNothing(Me.dgvAyuda.CurrentCell) = False Then
                columna = Me.dgvAyuda.CurrentCell.OwningColumn.Name

            Else
                columna = 0
            End If

            If e.KeyChar = ChrW(Keys.Back) Then
                Select Case columna
                    Case "codbus"
                        Me.busCodbus.Focus()
                    Case "nomart"
                        Me.busNomart.Focus()
                    Case "nomfam"
                        Me.busNomfam.Focus()
                    Case "nomsub"
                        Me.busNomsub.Focus()
                End Select

            ElseIf e.KeyChar >= " "c AndAlso e.KeyChar <= "~"c Then
                Select Case columna

                    Case "codbus"
                        Me.busCodbus.Text = e.KeyChar
                        Me.busCodbus.Focus()
                        ' Putting the caret after the seeded character lets further typing
                        ' continue rather than overwrite it.
                        Me.busCodbus.SelectionStart = 1
                    Case "nomart"
                        Me.busNomart.Text = e.KeyChar
                        Me.busNomart.Focus()
                        Me.busNomart.SelectionStart = 1
                    Case "nomfam"
                        Me.busNomfam.Text = e.KeyChar
                        Me.busNomfam.Focus()
                        Me.busNomfam.SelectionStart = 1
                    Case "nomsub"
                        Me.busNomsub.Text = e.KeyChar
                        Me.busNomsub.Focus()
                        Me.busNomsub.SelectionStart = 1

                End Select

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick

        ' A double-click on the checkbox column is ignored, so toggling a check never selects and
        ' closes.
        If e.ColumnIndex = Me.dgvAyuda.Columns("Sel").Index Then Exit Sub

        ' In tipo 3, double-click opens the stock view instead of returning a selection.
        If tipo = 3 Then
            Me.ButtonX1.PerformClick()
            Exit Sub
        End If

        ' The shared results are cleared first. A header double-click (RowIndex -1) therefore
        ' leaves them empty and keeps the form open.
        codigobus = ""
        codigoart = ""
        codigofam = ""
        codigosub = ""

        Dim i As Integer = e.RowIndex

        If Not i < 0 Then
            codigobus = Me.dgvAyuda.Rows(i).Cells("codbus").Value
            ' Only tipo 1 returns the article, family and subfamily codes. Other modes return just
            ' codbus.
            If tipo = 1 Then
                codigoart = Me.dgvAyuda.Rows(i).Cells("codart").Value.ToString
                codigofam = Me.dgvAyuda.Rows(i).Cells("codfam").Value.ToString
                codigosub = Me.dgvAyuda.Rows(i).Cells("codsub").Value.ToString
            End If
            Me.Close()
        End If
    End Sub

    Private Sub dgvAyuda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAyuda.KeyDown
        ' Enter returns the current row like a double-click, but trims every value.
        If e.KeyCode = Keys.Enter Then

            If tipo = 3 Then
                Exit Sub
            End If

            codigobus = ""
            codigoart = ""
            codigosub = ""
            codigofam = ""

            If Me.dgvAyuda.Rows.Count > 0 Then

                ' This relies on CurrentRow being set whenever rows exist. Load and FILTRAR make
                ' row 0 current after binding.
                Dim selectedRow As DataGridViewRow = Me.dgvAyuda.Rows(Me.dgvAyuda.CurrentRow.Index)

                codigobus = selectedRow.Cells("codbus").Value.ToString.Trim
                If tipo = 1 Then
                    codigoart = selectedRow.Cells("codart").Value.ToString.Trim
                    codigosub = selectedRow.Cells("codsub").Value.ToString.Trim
                    codigofam = selectedRow.Cells("codfam").Value.ToString.Trim
                End If

            End If

            ' The search boxes are emptied before closing, so a later showing of the same instance
            ' starts with no text.
            Me.busCodbus.Text = Nothing
            Me.busNomart.Text = Nothing
            Me.busNomfam.Text = Nothing
            Me.busNomsub.Text = Nothing
            Me.busCodbus.Focus()

            Me.Close()

        End If

        If e.KeyCode = Keys.Escape Then
            codigobus = ""
            codigoart = ""
            codigosub = ""
            codigofam = ""
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' The clear button empties every search box, turns exact mode off and queries again. If exact
    ''' mode was on, unchecking it already runs FILTRAR through CheckedChanged, so the query runs
    ''' twice.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.busCodbus.Text = Nothing
        Me.Codalt.Text = Nothing
        Me.busNomart.Text = Nothing
        Me.busNomfam.Text = Nothing
        Me.busNomsub.Text = Nothing
        Me.CheckBox1.Checked = False
        FILTRAR()
        Me.dgvAyuda.Focus()
    End Sub

    ''' <summary>
    ''' The search button and leaving any of these four boxes all query again. Codalt has its own
    ''' Leave handler that does the same.
    ''' </summary>
    Private Sub btnAyuda_Cliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAyuda_Cliente.Click, busNomart.Leave, busNomsub.Leave, busCodbus.Leave, busNomfam.Leave
        FILTRAR()
    End Sub

    Private Sub busCodbus_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles busCodbus.KeyPress
        ' Enter (character 13) in a search box runs the query. Setting Handled keeps the key from
        ' being processed further by the box.
        If e.KeyChar = ChrW(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub busNomart_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles busNomart.KeyPress
        If e.KeyChar = ChrW(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub busNomfam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles busNomfam.KeyPress
        If e.KeyChar = ChrW(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub busNomsub_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles busNomsub.KeyPress
        If e.KeyChar = ChrW(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub ubicar()

    End Sub

    ''' <summary>
    ''' Entering a search box makes row 0's cell in the matching column current. That column is what
    ''' grid KeyPress later uses to choose which box to send keys to.
    ''' </summary>
    Private Sub busCodbus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles busCodbus.Enter
        If Me.dgvAyuda.RowCount >= 1 Then

            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells("codbus")
            Me.dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    Private Sub busNomart_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles busNomart.Enter
        If Me.dgvAyuda.RowCount >= 1 Then

            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells("nomart")
            Me.dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    Private Sub busNomfam_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles busNomfam.Enter
        If Me.dgvAyuda.RowCount >= 1 Then

            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells("nomfam")
            Me.dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    Private Sub busNomsub_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles busNomsub.Enter
        If Me.dgvAyuda.RowCount >= 1 Then

            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells("nomsub")
            Me.dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        If IsNothing(Me.dgvAyuda.CurrentRow) Then Exit Sub
        ' The current row's codbus goes to LlamaStock, with this form as the owner.
        Dim Codbus As String = Me.dgvAyuda.CurrentRow.Cells("codbus").Value
        LlamaStock(Codbus, Me)
    End Sub

    ''' <summary>
    ''' Keeps one stock window per article code. An open AyuConsultaStock with the same CODBUS is
    ''' brought forward. Otherwise the article is read to get its name for the caption, and a new
    ''' non-modal window owned by padre is shown.
    ''' </summary>
    Public Function LlamaStock(ByVal Codbus As String, padre As Form, Optional touch As Boolean = False)


        For Each Ventana As Form In My.Application.OpenForms
            If Ventana.Name = AyuConsultaStock.Name Then
                If CType(Ventana, Inventario.AyuConsultaStock).CODBUS = Codbus Then
                    Ventana.Show()
                    Ventana.Activate()
                    Exit Function
                End If
            End If
        Next

        Dim art As New Articulos(strCon)

        art.codbus = Codbus
        art.Leer(False)

        Dim FrmSad As New AyuConsultaStock
        FrmSad.Owner = padre
        FrmSad.Text = "Saldos por Bodega Articulo " & Codbus & " " & art.nomart
        FrmSad.CODBUS = Codbus
        FrmSad.Show()
    End Function

    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        If IsNothing(Me.dgvAyuda.CurrentRow) Then Exit Sub
        Dim codbus As String = Me.dgvAyuda.CurrentRow.Cells("codbus").Value
        Dim nomart As String = Me.dgvAyuda.CurrentRow.Cells("nomart").Value
        LLamaImagenes(codbus, nomart)
    End Sub

    ''' <summary>
    ''' Works on the default instance of FormImagenesArticulo, so each call replaces the caption and
    ''' article of that single window, then calls CargaDocumentacion(True, False, False) on it.
    ''' </summary>
    Public Sub LLamaImagenes(codbus As String, nomart As String)
        FormImagenesArticulo.Owner = Me
        FormImagenesArticulo.Text = "IMAGENES " & codbus & " " & nomart
        FormImagenesArticulo.codigoarticulo = codbus
        FormImagenesArticulo.CargaDocumentacion(True, False, False)
    End Sub

    ''' <summary>
    ''' Shown modally through the default instance, with the article code passed in Tag.
    ''' </summary>
    Public Sub LLamaUbicaciones(codbus As String, nomart As String)
        AyuUbicaciones.Text = "UBICACIONES " & codbus & " " & nomart
        AyuUbicaciones.Tag = codbus
        AyuUbicaciones.ShowDialog()
    End Sub

    Private Sub ButtonX3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX3.Click
        If IsNothing(Me.dgvAyuda.CurrentRow) Then Exit Sub
        Dim codbus As String = Me.dgvAyuda.CurrentRow.Cells("codbus").Value
        Dim nomart As String = Me.dgvAyuda.CurrentRow.Cells("nomart").Value
        LLamaUbicaciones(codbus, nomart)
    End Sub

    ''' <summary>
    ''' The alternative-code box behaves like the other search boxes: Enter and leaving the box
    ''' query again, and focusing it makes codalt current in the grid.
    ''' </summary>
    Private Sub TextBoxX1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Codalt.KeyPress
        If e.KeyChar = ChrW(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxX1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Codalt.Leave
        FILTRAR()
    End Sub

    Private Sub TextBoxX1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Codalt.Enter
        If Me.dgvAyuda.RowCount >= 1 Then

            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells("codalt")
            Me.dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Works like LlamaStock: there is one documents window per article code. An open one is
    ''' reactivated, otherwise a new one is created and shown.
    ''' </summary>
    Private Sub BtnDocumentacion_Click(sender As Object, e As EventArgs) Handles BtnDocumentacion.Click
        If IsNothing(Me.dgvAyuda.CurrentRow) Then Exit Sub
        Dim codbus As String = Me.dgvAyuda.CurrentRow.Cells("codbus").Value
        Dim nomart As String = Me.dgvAyuda.CurrentRow.Cells("nomart").Value

        Dim frmo As New Form
        For Each frmo In My.Application.OpenForms
            If frmo.Name = FormDocumentosArticulo.Name Then
                If CType(frmo, FormDocumentosArticulo).codigoarticulo = codbus Then
                    frmo.Show()
                    frmo.Activate()
                    Exit Sub
                End If
            End If
        Next

        Dim Formulario As New FormDocumentosArticulo
        Formulario.Text = "Documentación " & codbus & " " & nomart
        Formulario.codigoarticulo = codbus
        Formulario.Show()
        Formulario.Activate()
    End Sub

    Private Sub dgvAyuda_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellClick
        If IsNothing(Me.dgvAyuda.CurrentCell) Then Exit Sub
        ' A click on a Sel cell flips its value in code.
        If Me.dgvAyuda.CurrentCell.OwningColumn.Name = "Sel" Then

            Me.dgvAyuda.CurrentCell.Value = Not Me.dgvAyuda.CurrentCell.Value

        End If

        ' The series/lots button is enabled only when the row's sistema value is neither DBNull
        ' nor "N/A".
        If Me.dgvAyuda.CurrentRow.Index <> -1 Then
            If Not IsDBNull(Me.dgvAyuda.CurrentRow.Cells("sistema").Value) Then
                If Me.dgvAyuda.CurrentRow.Cells("sistema").Value = "N/A" Then
                    Me.BtnSeriesLotes.Enabled = False
                Else
                    Me.BtnSeriesLotes.Enabled = True
                End If
            Else
                Me.BtnSeriesLotes.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends every checked row to a copy of the target grid's DataTable, then binds the target
    ''' grid to that copy. Each new line gets quantity 1 and price 0. Warehouse, alternative unit or
    ''' purchase-order fields are filled depending on which form frmorigen is. Checks are cleared as
    ''' rows are taken.
    ''' </summary>
    Private Sub BtnMasivoClick(sender As Object, e As EventArgs) Handles BtnMasivo.Click
        ' Saved so the Finally block can restore it whatever happens.
        Dim enabled As Boolean = Grillaorigen.AllowUserToAddRows

        Try
            Dim nuevo As DataRow
            Dim dt As DataTable
            ' Copy keeps the target's schema and rows, and AcceptChanges marks the existing rows
            ' as unchanged. If DataSource is not a DataTable, DirectCast throws and the Catch
            ' reports it.
            dt = DirectCast(Grillaorigen.DataSource, DataTable).Copy
            dt.AcceptChanges()

            For Each fila As DataGridViewRow In Me.dgvAyuda.Rows
                ' A Sel cell that was never clicked holds Nothing, which compares as False here,
                ' so that row is skipped.
                If fila.Cells("Sel").Value = False Then Continue For


                ' Every column named below must exist in the copied table. Otherwise the
                ' assignment throws, the rebinding after the loop is skipped, and the target grid
                ' keeps its old table.
                nuevo = dt.NewRow

                nuevo("codbus") = fila.Cells("codbus").Value
                nuevo("nomart") = fila.Cells("nomart").Value
                nuevo("abruni") = fila.Cells("abruni").Value
                nuevo("cantidad") = 1
                nuevo("abruni") = fila.Cells("abruni").Value
                nuevo("preuni") = 0

                ' For entries and consumptions, the warehouse comes from the origin form's combo.
                ' Other forms leave codbod unset.
                If frmorigen.Name = FrmEntrada.Name Then
                    nuevo("codbod") = CType(frmorigen, FrmEntrada).CmbCodbod.SelectedValue

                End If

                If frmorigen.Name = FrmConsumo.Name Then
                    nuevo("codbod") = CType(frmorigen, FrmConsumo).CmbCodbod.SelectedValue

                End If
                If frmorigen.Name = FrmSolicitud.Name Then
                   nuevo("unialt") = fila.Cells("medalt").Value

                End If

                If frmorigen.Name = FrmOrdendeCompra.Name Then

                    ' Purchase orders also take fecent from the form's due-date picker as a short
                    ' date string, plus exento, codfam, codsub, codart and coduni from the row.
                    nuevo("fecent") = CType(frmorigen, FrmOrdendeCompra).dtpFecVen.Value.ToShortDateString
                    nuevo("exento") = fila.Cells("exento").Value
                    nuevo("codfam") = fila.Cells("codfam").Value
                    nuevo("codsub") = fila.Cells("codsub").Value
                    nuevo("codart") = fila.Cells("codart").Value
                    nuevo("nomart") = fila.Cells("nomart").Value
                    nuevo("coduni") = fila.Cells("coduni").Value


                End If

                ' Each row is unchecked as it is copied, so a second click does not add the same
                ' articles again.
                fila.Cells("Sel").Value = False

                codigobus = ""
                dt.Rows.Add(nuevo)

                nuevo.AcceptChanges()
                dt.AcceptChanges()
            Next

            ' The target grid is rebound to the enlarged copy rather than receiving the rows into
            ' its existing table.
            Grillaorigen.DataSource = dt

            ''''' para el caso de la entrada

            Select Case frmorigen.Name
                ' Each listed origin form recalculates its totals. A form whose name is not listed
                ' gets no recalculation.
                Case "FrmEntrada"
                    CType(frmorigen, FrmEntrada).TotalesdedeLookup()
                Case "FrmSolicitud"
                    CType(frmorigen, FrmSolicitud).TotalesdedeLookup()
                Case "FrmConsumo"
                    CType(frmorigen, FrmConsumo).TotalesdedeLookup()
                Case "FrmDevolucion"
                    CType(frmorigen, FrmDevolucion).TotalesdedeLookup()
                Case "FrmOrdendeCompra"
                    CType(frmorigen, FrmOrdendeCompra).TotalesdedeLookup()
                Case "FrmTraspaso"
                    CType(frmorigen, FrmTraspaso).TotalesdedeLookup()
                Case "FrmDocumentos"
                    CType(frmorigen, FrmDocumentos).TotalesdedeLookup()
            End Select

        Catch ex As Exception

            Alerta_Msgbox(ex.Message, "Alerta")
        Finally
            ' codigobus is cleared in every case, so a bulk insert never leaves a single-item
            ' selection behind, and the target grid is re-enabled.
            codigobus = ""
            Grillaorigen.Enabled = True
            Grillaorigen.AllowUserToAddRows = enabled
        End Try

    End Sub

    ''' <summary>
    ''' Escape is caught here before any control's key events: only codigobus is cleared, then the
    ''' form closes. For other keys the function falls through and returns False.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As Keys) As Boolean

        If keyData = Keys.Escape Then
            codigobus = ""
            Me.Close()

            Return True

        End If

    End Function

    Private Sub SeleccionarTodosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeleccionarTodosToolStripMenuItem.Click
        MarcaChek(True)
    End Sub

    Private Sub DesmarcarTodosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesmarcarTodosToolStripMenuItem.Click
        MarcaChek(False)
    End Sub

    ''' <summary>
    ''' Backs the select-all and clear-all menu items by writing the value into every row's Sel
    ''' cell. The next FILTRAR discards these marks when it rebinds.
    ''' </summary>
    Private Sub MarcaChek(valor As Boolean)
        For Each FILA As DataGridViewRow In Me.dgvAyuda.Rows
            FILA.Cells("Sel").Value = valor
        Next
    End Sub

    Private Sub BtnSeriesLotes_Click(sender As Object, e As EventArgs) Handles BtnSeriesLotes.Click
        ' Opens a new series/lots window on each click for the current row's codbus.
        If Not IsNothing(Me.dgvAyuda.CurrentRow) AndAlso Me.dgvAyuda.CurrentRow.Index <> -1 Then
            Dim frm As New AyuConsultaSeriesLotes
            frm.CODBUS = Me.dgvAyuda.CurrentRow.Cells("codbus").Value
            frm.Show()
            frm.Activate()
        End If

    End Sub

    ''' <summary>
    ''' Keeps the rows in which every non-empty search text appears as an ordinal substring of its
    ''' column, after both sides are normalized to upper case. For example, the nomart search
    ''' "tornillo  3" becomes "TORNILLO 3", which keeps "TORNILLO 3/8 ZINC" and drops "TORNILLO
    ''' 1/2".
    ''' </summary>
    Private Function FiltrarExactoLocal(
   ByVal dt As DataTable,
   ByVal txtCodbus As String,
   ByVal txtCodalt As String,
   ByVal txtNomart As String,
   ByVal txtNomfam As String,
   ByVal txtNomsub As String) As DataTable

        ' When all texts are empty, the original table itself is returned, not a copy.
        If txtCodbus = "" AndAlso txtCodalt = "" AndAlso txtNomart = "" AndAlso txtNomfam = "" AndAlso txtNomsub = "" Then
            Return dt
        End If

        ' Clone copies the schema only. ImportRow then adds each matching row with its values.
        Dim dtFiltrado As DataTable = dt.Clone()

        txtCodbus = NormalizarTexto(txtCodbus)
        txtCodalt = NormalizarTexto(txtCodalt)
        txtNomart = NormalizarTexto(txtNomart)
        txtNomfam = NormalizarTexto(txtNomfam)
        txtNomsub = NormalizarTexto(txtNomsub)

        For Each rw As DataRow In dt.Rows

            ' Once a column fails, ok skips the remaining checks for that row.
            Dim ok As Boolean = True

            ' ================================
            ' 1) CODBUS
            ' ================================
            If ok AndAlso txtCodbus <> "" Then
                ' A DBNull value becomes an empty string, so that row fails whenever this search
                ' text is non-empty.
                Dim valor = NormalizarTexto(If(IsDBNull(rw("codbus")), "", rw("codbus").ToString()))
                If valor.IndexOf(txtCodbus, StringComparison.Ordinal) < 0 Then
                    ok = False
                End If
            End If
            ' ================================
            ' 2) CODALT
            ' ================================
            If ok AndAlso txtCodalt <> "" Then
                Dim valor = NormalizarTexto(If(IsDBNull(rw("codalt")), "", rw("codalt").ToString()))
                If valor.IndexOf(txtCodalt, StringComparison.Ordinal) < 0 Then
                    ok = False
                End If
            End If
            ' ================================
            ' 3) NOMART
            ' ================================
            If ok AndAlso txtNomart <> "" Then
                Dim valor = NormalizarTexto(If(IsDBNull(rw("nomart")), "", rw("nomart").ToString()))
                If valor.IndexOf(txtNomart, StringComparison.Ordinal) < 0 Then
                    ok = False
                End If
            End If
            ' ================================
            ' 4) NOMFAM
            ' ================================
            If ok AndAlso txtNomfam <> "" Then
                Dim valor = NormalizarTexto(If(IsDBNull(rw("nomfam")), "", rw("nomfam").ToString()))
                If valor.IndexOf(txtNomfam, StringComparison.Ordinal) < 0 Then
                    ok = False
                End If
            End If
            ' ================================
            ' 5) NOMSUB
            ' ================================
            If ok AndAlso txtNomsub <> "" Then
                Dim valor = NormalizarTexto(If(IsDBNull(rw("nomsub")), "", rw("nomsub").ToString()))
                If valor.IndexOf(txtNomsub, StringComparison.Ordinal) < 0 Then
                    ok = False
                End If
            End If

            If ok Then
                dtFiltrado.ImportRow(rw)
            End If

        Next

        Return dtFiltrado
    End Function

    ''' <summary>
    ''' Upper-cases with the current culture, turns non-breaking spaces and tabs into plain spaces,
    ''' trims, and collapses runs of spaces. For example, " a" &amp; vbTab &amp; "b   c" becomes "A
    ''' B C".
    ''' </summary>
    Private Function NormalizarTexto(ByVal texto As String) As String
        If String.IsNullOrEmpty(texto) Then Return ""

        Dim r As String = texto.ToUpper()
        r = r.Replace(ChrW(160), " "c)
        r = r.Replace(vbTab, " ")
        r = r.Trim()

        ' Replacing pairs repeatedly handles runs of any length. Four spaces become two, then one.
        While r.Contains("  ")
            r = r.Replace("  ", " ")
        End While

        Return r
    End Function

    ''' <summary>
    ''' Toggling exact mode queries the database again, rather than only refiltering the current
    ''' table.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        FILTRAR()

    End Sub
End Class
