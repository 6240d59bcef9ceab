' Shows the lots, series and expiry dates that a stock-count closing procedure returns for one
' item, in a read-only lookup grid. The caller fills the public fields before showing the form. On
' load, when CONSALDO is 1, the form first reads the consumption and return document numbers for
' the count from invCierreToma. FILTRAR then passes every field to sp_invCierreTomaLotes_Sel and
' binds the first result table to the grid. FormatGrid picks the visible columns from CONSALDO,
' the search-box events re-run FILTRAR, and Escape closes the form.
Imports PeldarexUtiles.MSSQL
Imports System.Data.SqlClient.SqlConnection

Imports DevComponents.DotNetBar
Imports PeldarexUtiles

Public Class ayuCierreToma_Lotes
    Inherits Office2007Form
    'ESTAS VARIABLES DEBEN CARGARSE ANTES DE  ABRIR EL FORMULARIO
    Public CODBUS As String
    Public NUMDOC As Integer
    Public NUMLINDOC As Integer
    Public CODBOD As Integer
    ''' <summary>
    ''' A value of 0 gives the layout without document columns. Any other value gives the layout
    ''' with codDoc and numDoc, but only 1 loads the document numbers and relabels the document
    ''' codes.
    ''' </summary>
    Public CONSALDO As Integer
    ''' <summary>
    ''' When CONSALDO is 1, the Load handler overwrites these two fields with the values read from
    ''' invCierreToma. Otherwise they keep whatever the caller set, or 0.
    ''' </summary>
    Public NUMDOCCONSUMO As Integer
    Public NUMDOCDEVOLUCION As Integer
    ''' <summary>
    ''' Runs only after the grid is bound, because the columns are generated from the result table.
    ''' A column name listed here that the table lacks comes back as Nothing, and the resulting
    ''' error ends in FILTRAR's message box.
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
            ' Font size 10 here replaces the size 8 set in the Load handler, because this runs
            ' after each bind.
            .Font = New Font("Tahoma", 10)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False

            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With
        'PERMITE VER O NO QUE COLUMNAS DEL GRID
        For Each dgc As DataGridViewColumn In dgvAyuda.Columns
            ' Every column is hidden first, so only those explicitly shown below appear, even if
            ' the procedure returns extra columns.
            dgc.Visible = False
        Next

        If CONSALDO = 0 Then
            With dgvAyuda.Columns("codbus")
                .Width = 150
                .HeaderText = "Código Búsqueda"
                .AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
                .Visible = True
                .ReadOnly = True
            End With

            With dgvAyuda.Columns("cantidad")
                .Width = 115
                .HeaderText = "Cant."

                .Visible = True
                .ReadOnly = True
            End With

            With dgvAyuda.Columns("saldo")
                .Width = 115
                .HeaderText = "Cant. Saldo"

                ' The balance column is fetched but kept hidden in both layouts.
                .Visible = False
                .ReadOnly = True
            End With
            With dgvAyuda.Columns("serie")
                .Width = 110
                .HeaderText = "SERIE"
                .Visible = True
                .ReadOnly = True
            End With
            With dgvAyuda.Columns("lote")
                .Width = 110
                .HeaderText = "LOTE"
                .Visible = True
                .ReadOnly = True
            End With

            With dgvAyuda.Columns("fechaVencimiento")
                .Width = 120
                .HeaderText = "Fec. Vencimiento"
                .Visible = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .ReadOnly = True
            End With

            With dgvAyuda.Columns("idlinea")
                .Width = 90
                .HeaderText = "idlinea"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
                .AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
                .ReadOnly = True
            End With

            With dgvAyuda.Columns("numlinDoc")
                .Width = 30
                .HeaderText = "numlinDoc"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Visible = False
                .ReadOnly = True
            End With


        Else
            ' This layout also expects codDoc and numDoc in the result table, which the procedure
            ' is given @consaldo to supply.
            With dgvAyuda.Columns("codbus")
                .Width = 150
                .HeaderText = "Código Búsqueda"
                .AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
                .Visible = True
                .ReadOnly = True
            End With

            With dgvAyuda.Columns("cantidad")
                .Width = 115
                .HeaderText = "Cant."

                .Visible = True
                .ReadOnly = True
            End With

            With dgvAyuda.Columns("saldo")
                .Width = 115
                .HeaderText = "Cant. Saldo"

                .Visible = False
                .ReadOnly = True
            End With
            With dgvAyuda.Columns("serie")
                .Width = 110
                .HeaderText = "SERIE"
                .Visible = True
                .ReadOnly = True
            End With
            With dgvAyuda.Columns("lote")
                .Width = 110
                .HeaderText = "LOTE"
                .Visible = True
                .ReadOnly = True
            End With

            With dgvAyuda.Columns("fechaVencimiento")
                .Width = 120
                .HeaderText = "Fec. Vencimiento"
                .Visible = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .ReadOnly = True
            End With

            With dgvAyuda.Columns("idlinea")
                .Width = 90
                .HeaderText = "idlinea"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
                .AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
                .ReadOnly = True
            End With

            ' After binding, FILTRAR replaces the raw codes in this column with CONS or DEVO.
            With dgvAyuda.Columns("codDoc")
                .Width = 90
                .HeaderText = "Documento"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Visible = True
                .ReadOnly = True
            End With

            With dgvAyuda.Columns("numDoc")
                .Width = 90
                .HeaderText = "N Documento"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Visible = True
                .ReadOnly = True
            End With

        End If
    End Sub
    ''' <summary>
    ''' Styles the grid and then clears its columns and rows, so auto-generation starts from the
    ''' bound table instead of any designed columns. The document numbers are fetched before FILTRAR
    ''' because they are sent as procedure parameters.
    ''' </summary>
    Private Sub ayuArt2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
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
        dgvAyuda.Columns.Clear()
        dgvAyuda.Rows.Clear()
        If CONSALDO = 1 Then
            Dim documentos As (Integer, Integer) = ObtenerNumerosDocumentos()
            NUMDOCCONSUMO = documentos.Item1
            NUMDOCDEVOLUCION = documentos.Item2
        End If

        FILTRAR()

        dgvAyuda.Refresh()

        ' Preselects the first row so the user lands on a result when there is at least one.
        If dgvAyuda.RowCount >= 1 Then
            dgvAyuda.Rows(0).Selected = True
        End If


    End Sub
    ''' <summary>
    ''' Runs two scalar queries against invCierreToma for the count NUMDOC: tipodoc 2 fills Item1
    ''' and tipodoc 4 fills Item2. When no row matches, ExecuteScalar yields Nothing, which passes
    ''' the IsDBNull test and converts to 0. For example, a type-2 row with documento 57 and no
    ''' type-4 row gives (57, 0).
    ''' </summary>
    Private Function ObtenerNumerosDocumentos() As (Integer, Integer)
        Dim datos As (Integer, Integer) = (0, 0)
        Dim cmd_invCierreToma As String = ""
        Dim cn As New SqlClient.SqlConnection(StrCon)

        Try
            cn.Open()
            'Cargar numeros de documento desde invCierreToma
            cmd_invCierreToma =
                String.Format("SELECT documento FROM invCierreToma WHERE codtoma = {0} AND tipodoc = 2", NUMDOC)

            Dim cmd As New SqlClient.SqlCommand(cmd_invCierreToma, cn)
            Dim documento = cmd.ExecuteScalar
            If Not IsDBNull(documento) Then
                datos.Item1 = Convert.ToInt32(documento)
            End If


            cmd.Dispose()
            cmd_invCierreToma =
                String.Format("SELECT documento FROM invCierreToma WHERE codtoma = {0} AND tipodoc = 4", NUMDOC)
            cmd = New SqlClient.SqlCommand(cmd_invCierreToma, cn)
            Dim documento2 = cmd.ExecuteScalar
            If Not IsDBNull(documento2) Then
                datos.Item2 = Convert.ToInt32(documento2)
            End If

        Catch exc As Exception
            ' On any database error this returns what was read so far, for example (n, 0) when
            ' only the second query fails, and the error message is shown.
            MsgBox(exc.Message)
            Return datos
        Finally
            ' Closes the connection on both the normal path and the error path; the values already
            ' read are still returned.
            If cn IsNot Nothing AndAlso cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Return datos
    End Function
    ''' <summary>
    ''' Empties the grid, runs the selection procedure with all seven public fields, and binds the
    ''' first result table. It is called from Load and from every search-box event.
    ''' </summary>
    Public Sub FILTRAR()

        ' The count is taken before the loop so that removing row 0 each time does not shift the
        ' bound. With zero rows the loop does not run.
        Dim rows = dgvAyuda.Rows.Count

        For i = 1 To rows
            dgvAyuda.Rows.RemoveAt(0)
        Next

        Dim cn As New SqlClient.SqlConnection(StrCon)
        Dim cmd_invCierreTomaLotes_Sel As String = ""
        Try
            cn.Open()
            'para tomar encuenta elimaras o no  los ya vencidos 
            cmd_invCierreTomaLotes_Sel =
            "EXEC sp_invCierreTomaLotes_Sel @codbus, @numlindoc, @codbod, @consaldo, @numdocconsumo, @numdocdevolucion, @numdoc"
            ' The query depends only on the public fields, so re-running it from the search-box
            ' events reads the data again with the same parameters.
            Dim Cmd_dataAdapter As New SqlClient.SqlDataAdapter(cmd_invCierreTomaLotes_Sel, cn)
            With Cmd_dataAdapter.SelectCommand.Parameters
                ' A CODBUS of Nothing is sent as an empty string instead of as a missing value.
                .AddWithValue("@codbus", If(CODBUS, ""))
                .AddWithValue("@numlindoc", NUMLINDOC)
                .AddWithValue("@codbod", CODBOD)
                .AddWithValue("@consaldo", CONSALDO)
                .AddWithValue("@numdocconsumo", NUMDOCCONSUMO)
                .AddWithValue("@numdocdevolucion", NUMDOCDEVOLUCION)
                .AddWithValue("@numdoc", NUMDOC)
            End With
            Dim ds_saldos As New DataSet
            Cmd_dataAdapter.Fill(ds_saldos)
            ' Only the first result set is displayed; any further tables the procedure returns are
            ' ignored.
            dgvAyuda.DataSource = ds_saldos.Tables(0)
            cn.Close()
            ' Must follow the DataSource assignment, since the named columns exist only once the
            ' table is bound.
            FormatGrid()

            If CONSALDO = 1 Then
                For Each row As DataGridViewRow In dgvAyuda.Rows
                    ' Codes "2" and "4" match the tipodoc values used in ObtenerNumerosDocumentos,
                    ' labelled consumption and return. Any other code is left as it came.
                    If row.Cells("coddoc").Value = "2" Then
                        row.Cells("codDoc").Value = "CONS"
                    ElseIf row.Cells("codDoc").Value = "4" Then
                        row.Cells("codDoc").Value = "DEVO"
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Dispose in Finally releases the connection even when Fill or FormatGrid throws
            ' partway through.
            cn.Dispose()
        End Try

        dgvAyuda.Refresh()
        dgvAyuda.Focus()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        ' Clears both search boxes before reloading the grid.
        busCodbus.Text = Nothing
        busNomart.Text = Nothing
        FILTRAR()
        dgvAyuda.Focus()
    End Sub

    ''' <summary>
    ''' One handler covers the button click and leaving either search box, so moving focus away also
    ''' reloads the grid.
    ''' </summary>
    Private Sub btnAyuda_Cliente_Click(sender As Object, e As EventArgs) Handles btnAyuda_Cliente.Click, busCodbus.Leave, busNomart.Leave
        FILTRAR()
    End Sub

    Private Sub busCodbus_KeyPress(sender As Object, e As KeyPressEventArgs) Handles busCodbus.KeyPress
        ' Chr(13) is the Enter key. Setting Handled stops the text box from processing that
        ' character further once the reload has run.
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub busNomart_KeyPress(sender As Object, e As KeyPressEventArgs) Handles busNomart.KeyPress
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same Enter-to-reload pattern as the other search boxes; this handler has no Handles clause
    ''' of its own.
    ''' </summary>
    Private Sub busNomfam_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub busNomsub_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub ubicar()

    End Sub


    Private Sub busCodbus_Enter(sender As Object, e As EventArgs) Handles busCodbus.Enter
        ' An empty grid is left alone. Otherwise the current cell moves to column 0 of the first
        ' row when the code box gains focus.
        If dgvAyuda.RowCount < 1 Then

        Else
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(0)
            dgvAyuda.Rows(0).Selected = True
        End If

    End Sub

    Private Sub busNomart_Enter(sender As Object, e As EventArgs) Handles busNomart.Enter
        If dgvAyuda.RowCount < 1 Then

        Else
            ' Same as the code box, but targets column index 1 of the first row.
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(1)
            dgvAyuda.Rows(0).Selected = True

        End If

    End Sub

    Private Sub busNomfam_Enter(sender As Object, e As EventArgs)
        If dgvAyuda.RowCount < 1 Then

        Else
            ' Targets column index 2 of the first row when the grid has rows.
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(2)
            dgvAyuda.Rows(0).Selected = True
        End If

    End Sub

    Private Sub busNomsub_Enter(sender As Object, e As EventArgs)
        If dgvAyuda.RowCount < 1 Then

        Else
            ' Targets column index 3 of the first row when the grid has rows.
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(3)
            dgvAyuda.Rows(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Escape closes the form, and every key, Escape included, is then passed to the base handler.
    ''' If an exception occurs, it is shown as an alert and the function returns its default of
    ''' False.
    ''' </summary>
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Try
            Select Case keyData
                Case Keys.Escape
                    Me.Close()
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            Alerta_Msgbox(ex.Message, "Alerta")
        End Try

    End Function

End Class
