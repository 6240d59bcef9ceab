' Shows a read-only lookup grid of series and lots for a code, loaded from the sp_invLotesSeries
' stored procedure. On load the grid is styled, then FILTRAR clears it, runs the procedure with
' CODBUS, binds the first result table and calls FormatGrid, which hides every column except the
' ones meant for display. Focus, Leave and Enter-key events on the search boxes rerun FILTRAR or
' move the current cell to the first row. Callers set CODBUS and CONSALDO before the form loads,
' because Load reads them right away. Escape closes the form.
Imports System.Data
Imports System.Data.SqlClient

Public Class AyuConsultaSeriesLotes
    Public CODBUS As String
    Public NUMDOC, NUMLINDOC As Integer
    ''' <summary>
    ''' CONSALDO decides whether the balance quantity column shows: 0 hides it, any other value
    ''' shows it.
    ''' </summary>
    Public CODBOD, CONSALDO As Integer

    ''' <summary>
    ''' Must run after the grid is bound, since it finds columns by the names the procedure returns.
    ''' If a name is absent, the lookup gives Nothing and the With block throws, and FILTRAR's Catch
    ''' shows that as a message.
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
            ' This 10-point font replaces the 8-point one set on load, because FormatGrid runs
            ' later.
            .Font = New Font("Tahoma", 10)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With

        ' Every column is hidden first, so any extra column from the procedure stays hidden and
        ' only the columns turned back on below appear.
        For Each Columna As DataGridViewColumn In dgvAyuda.Columns
            Columna.Visible = False
        Next

        With dgvAyuda.Columns("codbus")
            .Width = 150
            .HeaderText = "Código Búsqueda"
            .Visible = True
            .ReadOnly = True
        End With

        If CONSALDO = 0 Then
            With dgvAyuda.Columns("cantidad")
                .Width = 115
                .HeaderText = "Cant. Saldo"
                .Visible = False
                .ReadOnly = True
            End With
        Else
            With dgvAyuda.Columns("cantidad")
                .Width = 115
                .HeaderText = "Cant. Saldo"
                .Visible = True
                .ReadOnly = True
            End With
        End If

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
            ' Fill lets the expiry column take up the width left in the grid.
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .ReadOnly = True
        End With

        With dgvAyuda.Columns("idlinea")
            .Width = 90
            .HeaderText = "idlinea"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Visible = False
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .ReadOnly = True
        End With

        With dgvAyuda.Columns("numlinDoc")
            .Width = 30
            .HeaderText = "numlinDoc"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Visible = False
            .ReadOnly = True
        End With

    End Sub

    ''' <summary>
    ''' Styles the grid, fills it, then selects the first cell.
    ''' </summary>
    Private Sub ayuArt2_Load(sender As Object, e As EventArgs) Handles Me.Load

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


        FILTRAR()
        dgvAyuda.Refresh()

        ' The first cell is selected only when rows exist, so an empty result never indexes
        ' Rows(0).
        If dgvAyuda.RowCount >= 1 Then
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(0)
            dgvAyuda.Rows(0).Selected = True
        End If

    End Sub

    Sub FILTRAR()
        ' X is read before the loop, so removing index 0 X times empties the grid whatever its
        ' size; for example, 3 rows give three removals.
        Dim X As Integer = dgvAyuda.Rows.Count
        For A = 1 To X
            dgvAyuda.Rows.RemoveAt(0)
        Next

        Dim cnx As New SqlConnection(StrCon)
        Dim cad As String = ""

        Try

            cnx.Open()

            ' The procedure gets the code plus two literal zeros.
            cad = "EXEC sp_invLotesSeries @codbus, 0, 0"

            Dim da As New SqlDataAdapter(cad, cnx)
            da.SelectCommand.Parameters.AddWithValue("@codbus", If(CODBUS, ""))
            Dim ds As New DataSet
            da.Fill(ds)

            ' Only the first result set is shown; any later tables are ignored.
            dgvAyuda.DataSource = ds.Tables(0)
            cnx.Close()
            ' FormatGrid runs only after a successful bind. On an exception the message is shown
            ' and the grid keeps whatever it held after clearing.
            FormatGrid()

        Catch ex As Exception
            MsgBox(ex.Message)

        Finally
            ' Dispose in Finally releases the connection even when Open or Fill fails.
            cnx.Dispose()

        End Try

        dgvAyuda.Refresh()
        dgvAyuda.Focus()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        busCodbus.Text = Nothing
        busNomart.Text = Nothing
        FILTRAR()
        dgvAyuda.Focus()
    End Sub

    ''' <summary>
    ''' Clicking the button or leaving either search box reruns the query, which reads CODBUS rather
    ''' than the boxes' text.
    ''' </summary>
    Private Sub btnAyuda_Cliente_Click(sender As Object, e As EventArgs) Handles btnAyuda_Cliente.Click, busNomart.Leave, busCodbus.Leave
        FILTRAR()
    End Sub


    Private Sub busCodbus_KeyPress(sender As Object, e As KeyPressEventArgs) Handles busCodbus.KeyPress
        ' Pressing Enter reruns the query, and Handled stops the text box from processing the key.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub busNomart_KeyPress(sender As Object, e As KeyPressEventArgs) Handles busNomart.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub busNomfam_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub busNomsub_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            FILTRAR()
            e.Handled = True
        End If
    End Sub

    Private Sub ubicar()

    End Sub

    ''' <summary>
    ''' Entering a search box moves the current cell to row 0, in the column matching the box: 0 for
    ''' code, 1 for name, 2 and 3 for the next two handlers.
    ''' </summary>
    Private Sub busCodbus_Enter(sender As Object, e As EventArgs) Handles busCodbus.Enter
        If dgvAyuda.RowCount >= 1 Then
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(0)
            dgvAyuda.Rows(0).Selected = True
        End If

    End Sub

    Private Sub busNomart_Enter(sender As Object, e As EventArgs) Handles busNomart.Enter
        If dgvAyuda.RowCount >= 1 Then
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(1)
            dgvAyuda.Rows(0).Selected = True
        End If

    End Sub

    Private Sub busNomfam_Enter(sender As Object, e As EventArgs)
        If dgvAyuda.RowCount >= 1 Then
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(2)
            dgvAyuda.Rows(0).Selected = True
        End If

    End Sub

    Private Sub busNomsub_Enter(sender As Object, e As EventArgs)
        If dgvAyuda.RowCount >= 1 Then
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(3)
            dgvAyuda.Rows(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Escape closes the form, yet every key, Escape included, is still passed to the base handler.
    ''' If anything throws, the message is shown as an alert and the function returns False, the
    ''' Boolean default.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean


        Try
            Select Case (keyData)

                Case Keys.Escape
                    Me.Close()

            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            Alerta_Msgbox(ex.Message, "Alerta")
        End Try
    End Function
End Class
