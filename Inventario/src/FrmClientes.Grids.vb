' Fills the shared grid dgvdetalle with client data from one of three stored procedures and copies
' it into a new Excel worksheet through COM interop. Each export button reloads the grid first,
' then opens FrmWait2 and calls GridAExcel. GridAExcel drives FrmWait2.Barra2 as a per-cell
' progress bar, so the wait form must be shown before the export starts. The three loaders share
' one pattern: open a connection from StrCon, fill a DataSet, bind its first table and rewrite the
' column headers. Smaller helpers style the grid, build balloon tooltips, move focus on Enter and
' set the window title.
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Validator
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class FrmClientes
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Private Sub ButtonItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem10.Click
        'exportar clientes caracteristicas extendidas
        Genera_Grid_Extendido()

        ' Only this export centres the wait form; the other two leave it at its own StartPosition.
        FrmWait2.StartPosition = FormStartPosition.CenterScreen
        FrmWait2.Show()
        GridAExcel("Extendido")
        FrmWait2.Close()
        'FIN exportar clientes caracteristicas extendidas
    End Sub

    Private Sub ButtonItem11_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem11.Click
        'inicio exportar clientes direcciones de despacho
        Genera_Grid_Despachos()

        FrmWait2.Show()
        GridAExcel("Direcciones de Despacho")
        FrmWait2.Close()
        'FIN exportar clientes direcciones de despacho
    End Sub

    Private Sub ButtonItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem12.Click
        'inicio exportar clientes caracteristicas contactos
        Genera_Grid_Contactos()

        FrmWait2.Show()
        GridAExcel("Contactos")
        FrmWait2.Close()
        'FIN exportar clientes caracteristicas contactos
    End Sub

    ''' <summary>
    ''' Reloads dgvdetalle from the extended-attributes procedure with fixed arguments 0, 99999999,
    ''' 1. On any error the message is shown and the grid is cleared.
    ''' </summary>
    Private Sub Genera_Grid_Extendido()
        Dim Sql As String
        Dim sedevi As String = ""
        Dim tipfac As String = ""
        Dim subdev As String = ""
        Dim i As Integer = 0
        Dim vloredit As String = ""
        Dim conn As SqlClient.SqlConnection

        conn = New SqlClient.SqlConnection(StrCon)
        Try
            conn.Open()
            Sql = "sp_ConCuentaCorriente_Extendido 0, 99999999, 1"

            Dim da As New SqlClient.SqlDataAdapter(Sql, conn)
            Dim ds As DataSet = New DataSet
            ' The connection is already open, so Fill leaves it open and the explicit Close calls
            ' end it.
            da.Fill(ds)

            dgvdetalle.DataSource = ds.Tables(0)
            dgvdetalle.Focus()
            Dim ordenencode As String = ""
            With dgvdetalle
                ' Headers come from column names, so a column named fecha_ingreso shows as FECHA
                ' INGRESO; GridAExcel writes HeaderText into the sheet, so these become the Excel
                ' headers.
                For col As Integer = 0 To (.ColumnCount - 1)

                    .Columns(col).HeaderText = .Columns(col).Name.ToString.ToUpper
                    .Columns(col).HeaderText = .Columns(col).HeaderText.Replace("_", " ")

                Next

            End With
            conn.Close()
        Catch ex As Exception
            ' Unbinding leaves the grid empty, so the export that follows reports nothing to
            ' export instead of writing rows from an earlier load; closing an already closed
            ' connection in Finally does nothing.
            MsgBox(ex.Message)
            dgvdetalle.DataSource = Nothing
        Finally
            conn.Close()
        End Try

    End Sub

    Private Sub Genera_Grid_Contactos()
        Dim Sql As String

        Dim sedevi As String = ""
        Dim tipfac As String = ""
        Dim subdev As String = ""
        Dim i As Integer = 0
        Dim vloredit As String = ""
        ' Called before StrCon is read below, so the connection uses whatever StrCon holds after
        ' this call.
        oConexion.BDD_("Contabilidad")
        Dim conn As SqlClient.SqlConnection

        conn = New SqlClient.SqlConnection(StrCon)
        Try
            conn.Open()
            Sql = "sp_ConCuentaCorriente_Contactos 0, 99999999, 1"

            Dim da As New SqlClient.SqlDataAdapter(Sql, conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)

            Dim command As SqlCommand
            command = New SqlCommand(Sql, conn)

            ' Binding regenerates the grid's columns, so the header rewrite has to come after it.
            dgvdetalle.DataSource = ds.Tables(0)
            dgvdetalle.Focus()
            Dim ordenencode As String = ""
            With dgvdetalle
                For col As Integer = 0 To (.ColumnCount - 1)

                    .Columns(col).HeaderText = .Columns(col).Name.ToString.ToUpper
                    .Columns(col).HeaderText = .Columns(col).HeaderText.Replace("_", " ")

                Next

            End With
            conn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            dgvdetalle.DataSource = Nothing
        Finally
            conn.Close()
        End Try
       
    End Sub

    Private Sub Genera_Grid_Despachos()
        Dim Sql As String

        Dim sedevi As String = ""
        Dim tipfac As String = ""
        Dim subdev As String = ""
        Dim i As Integer = 0
        Dim vloredit As String = ""
        oConexion.BDD_("Contabilidad")
        Dim conn As SqlClient.SqlConnection

        conn = New SqlClient.SqlConnection(StrCon)
        Try
            conn.Open()
            Sql = "sp_ConCuentaCorriente_Despachos 0, 99999999, 1"

            Dim da As New SqlClient.SqlDataAdapter(Sql, conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)


            dgvdetalle.DataSource = ds.Tables(0)
            dgvdetalle.Focus()
            Dim ordenencode As String = ""
            With dgvdetalle
                For col As Integer = 0 To (.ColumnCount - 1)

                    .Columns(col).HeaderText = .Columns(col).Name.ToString.ToUpper
                    .Columns(col).HeaderText = .Columns(col).HeaderText.Replace("_", " ")

                Next

            End With
            conn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            dgvdetalle.DataSource = Nothing
        Finally
            conn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Applies fixed styling and then copies the trimmed nomprod value into nomart for each row;
    ''' both columns must exist in the bound data or the lookup by name throws.
    ''' </summary>
    Private Sub FormatGrid()
        Dim articulo As String
        With dgvdetalle
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .AllowUserToOrderColumns = False
            .AllowUserToResizeRows = False
            .ScrollBars = ScrollBars.Both
            .BackColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .DisplayedRowCount(True)
            .Font = New Font("Tahoma", 8)
            .MultiSelect = False
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
        End With
        For Each r As DataGridViewRow In dgvdetalle.Rows

            If Not IsDBNull(r.Cells("nomprod").Value) Then
                articulo = CStr(r.Cells("nomprod").Value)

                ' Comparing a string with Nothing treats Nothing as an empty string, so empty
                ' names are skipped as well as DBNull ones.
                If articulo <> Nothing Then
                    r.Cells("nomart").Value = (r.Cells("nomprod").Value.ToString.Trim)
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Writes visible columns to a new sheet named titulo, with headers in row 1 and grid row f in
    ''' sheet row f + 2, then shows Excel to the user without saving. Returns False only after an
    ''' error.
    ''' </summary>
    Function GridAExcel(ByVal titulo As String)
        Dim ap As New Microsoft.Office.Interop.Excel.Application
        Dim [lib] As Microsoft.Office.Interop.Excel.Workbook
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet
        Dim col As Integer
        Dim fila As Integer
        Dim max As Integer = 0
        Try
            [lib] = ap.Workbooks.Add
            hoja = [lib].Worksheets.Add
            hoja.Name = titulo

            col = dgvdetalle.Columns.Count
            fila = dgvdetalle.Rows.Count
            ' The progress maximum counts every cell, hidden columns included: 6 columns by 40
            ' rows gives 240, and the loop steps once per cell.
            max = col * fila

            FrmWait2.Barra2.Maximum = max
            '- si no hay información avisemos de este hecho
            If fila <= 1 Then
                ' A grid with zero or one row counts as empty, and Excel is quit without
                ' prompting.
                MsgBox("No hay información por exportar a Excel", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Reporte Notas de Pedido")
                ap.DisplayAlerts = False
                ap.Quit()
            Else

                max = 0

                ' Excel cells are 1-based, so grid column c - 1 goes to sheet column c. The cell
                ' loop then overwrites these Names with HeaderText.
                For c As Integer = 1 To col
                    If dgvdetalle.Columns(c - 1).Visible = True Then
                        hoja.Cells(1, c) = dgvdetalle.Columns(c - 1).Name.ToString
                        hoja.Cells(1, c).horizontalalignment = 3
                    End If
                Next
                For f As Integer = 0 To fila - 1
                    For c As Integer = 0 To col - 1
                        max = max + 1
                        FrmWait2.Barra2.Value = max

                        ' With 6 columns, the first cell of grid row 6 reads 37 Registros de 240
                        ' Fila 6 when the total is 240.
                        FrmWait2.Barra2.Text = max.ToString & " Registros de " & FrmWait2.Barra2.Maximum.ToString & " Fila " & f.ToString

                        If dgvdetalle.Columns(c).Visible Then
                            hoja.Cells(1, c + 1) = dgvdetalle.Columns(c).HeaderText
                            ' DBNull is not Nothing, so such cells pass this test and are written
                            ' as an empty string.
                            If Not IsNothing(dgvdetalle.Rows(f).Cells(c).Value) Then
                                Dim valor As String = dgvdetalle.Rows(f).Cells(c).Value.ToString.Trim
                                valor = valor.Replace(vbCrLf, " ")
                                hoja.Cells(f + 2, c + 1) = valor
                            End If
                            hoja.Cells(f + 2, c + 1).horizontalalignment = 2
                        End If
                    Next
                Next

                hoja.Rows(1).Font.Bold = 1
                hoja.Rows(1).horizontalalignment = 3

                hoja.Columns.AutoFit()
                ap.Application.Visible = True
            End If
            ap = Nothing
            hoja = Nothing
            [lib] = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error al exportar a Excel")
            If ap IsNot Nothing Then
                ap.DisplayAlerts = False
                ap.Quit()
            End If
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Each call creates a new balloon ToolTip for ctrl that appears after 1 s, stays 5 s and
    ''' reappears after 0.5 s; ShowAlways lets it show while the form is inactive.
    ''' </summary>
    Private Sub mostrar_tooltip(ByVal ctrl As Control, ByVal msg As String)
        Dim tip As New ToolTip
        tip.ToolTipTitle = "  Tooltip"
        tip.UseFading = True
        tip.UseAnimation = True
        tip.IsBalloon = True
        tip.ShowAlways = True

        tip.AutoPopDelay = 5000
        tip.InitialDelay = 1000
        tip.ReshowDelay = 500
        tip.IsBalloon = True
        tip.SetToolTip(ctrl, msg)
    End Sub


    Private Sub ButtonItem2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem2.Click

    End Sub

    Private Sub txtFoncte2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFoncte2.KeyPress
        ' Enter (character 13) moves focus to txtFaxcte1, and Handled keeps the keystroke out of
        ' the text box.
        If e.KeyChar = Chr(13) Then
            txtFaxcte1.Focus()
            e.Handled = True
        End If

    End Sub

    Private Sub txtFaxcte1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFaxcte1.KeyPress
        If e.KeyChar = Chr(13) Then
            txtEmacte.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Joins txtRutcte and txtDigcte with a dash, so 100 and 7 give CLIENTE 100-7; tipo 9 also
    ''' appends UNIVERSAL.
    ''' </summary>
    Private Sub actualiza_estado(ByVal tipo As Object)
        Select Case tipo
            Case 9
                Me.Text = "CLIENTE " & txtRutcte.Text & "-" & txtDigcte.Text & " UNIVERSAL"
            Case Else
                Me.Text = "CLIENTE " & txtRutcte.Text & "-" & txtDigcte.Text
        End Select
    End Sub


End Class
