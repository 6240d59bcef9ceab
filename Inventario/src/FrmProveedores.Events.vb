' Event handlers for a supplier maintenance form: Enter-key navigation between fields, delete and
' save buttons, dialogs for contacts and dispatch addresses, and three exports to Excel. Each
' export first fills the shared grid dgvdetalle from a stored procedure, then GridAExcel copies
' that grid into a new worksheet while driving the progress bar on FrmWait2. The flags
' edicion_rapida and nuevo_registro set how closing behaves: whether the form saves, whether it
' disposes, and what code it leaves in codigocte. Other dialogs receive supplier data through
' shared state: DicDatos, txtrutCliente_G and the default instance of FrmDirDespacho.
Imports DevComponents.DotNetBar
Imports DevComponents.AdvTree

Imports System.Data.SqlClient
Partial Public Class FrmProveedores
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Private Sub DTPFecing_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DTPFecing.KeyPress
        ' ChrW(13) is the Enter key. Marking the event handled stops the key from also reaching
        ' the date picker after focus moves to the name field.
        If e.KeyChar = ChrW(13) Then
            txtNomcte.Focus()
            e.Handled = True
        End If
    End Sub
    Private Sub Evento_KeyPress_Tab_Enter(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles  _
        txtEmacte.KeyPress, _
        txtNomcte.KeyPress, _
        TxtGircte.KeyPress, _
        nudPlapag.KeyPress, _
        txtDircte.KeyPress, TxtCiudad.KeyPress, TxtRegion.KeyPress

        ' Enter is turned into a Tab keystroke, so focus follows the form's tab order and is not
        ' hard-wired to a particular next control.
        If (e.KeyChar = ChrW(13)) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Gives each tab page its first field: page 0 the name, page 1 the credit limit, page 2
        ' the seller combo.
        Select Case TabControl2.SelectedTabIndex
            Case 0
                txtNomcte.Focus()
            Case 1
                TxtMaxcred.Focus()
            Case 2
                CmbCodven.Focus()
        End Select
    End Sub

    Private Sub ButtonItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Limpiar()
    End Sub

    Private Sub ButtonItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim R As String = MsgBox("Está Seguro ?", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "EliminaProveedor")
        ' MsgBox returns 6 (MsgBoxResult.Yes) when Yes is chosen. The form is cleared only if
        ' unproveedor.Borrar reports success.
        If R = 6 Then
            If unproveedor.Borrar Then
                Limpiar()
                MsgBox("Registro borrado",
                       MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            End If
        End If
    End Sub

    Private Sub ButtonItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grabar(True)

    End Sub

    Private Sub ButtonItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub CmbGrupo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CmbGrupo2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbMedpag.KeyPress
        If e.KeyChar = ChrW(13) Then
            ' Leaving the payment-method combo switches to the second tab and lands on its first
            ' field, the same field TabControl1_SelectedIndexChanged picks for page 1.
            TabControl2.SelectedTabIndex = 1
            TxtMaxcred.Focus()
        End If
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        ' In VB a Text equal to Nothing also matches an empty string, so nothing opens until a
        ' supplier name is present.
        If txtNomcte.Text = Nothing Then Exit Sub
        ' The contacts dialog gets no arguments and relies on these DicDatos entries being written
        ' first. If no comuna is selected, "Comuna" is stored as 0.
        DicDatos("DirCte") = txtDircte.Text
        DicDatos("Foncte1") = txtFoncte1.Text
        DicDatos("Faxcte1") = txtFaxcte1.Text
        DicDatos("Ciudad") = TxtCiudad.Text
        DicDatos("Rutcte") = txtRutcte.Text
        DicDatos("Nomcte") = txtNomcte.Text
        DicDatos("Digcte") = txtDigcte.Text
        DicDatos("Comuna") = IIf(IsNothing(CmbComcte.SelectedValue), 0, CmbComcte.SelectedValue)
        Dim obj As New FrmContactosProveedor
        obj.StartPosition = FormStartPosition.CenterParent
        obj.Text = "CONTACTOS PROVEEDOR"
        obj.ShowDialog()

    End Sub

    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        If txtNomcte.Text = Nothing Then Exit Sub
        ' The dispatch form reads the RUT from the shared txtrutCliente_G, so it must be set
        ' before the dialog opens.
        txtrutCliente_G = txtRutcte.Text
        FrmDirDespacho.Owner = Me
        FrmDirDespacho.StartPosition = FormStartPosition.CenterParent
        FrmDirDespacho.Text = "DESPACHOS PROVEEDOR:" & txtRutcte.Text & "-" & txtDigcte.Text & " ( " & txtNomcte.Text & " )"
        FrmDirDespacho.ShowDialog()
        ' FrmDirDespacho is the reused default instance, so its title goes back to the generic
        ' text once the modal dialog returns.
        FrmDirDespacho.Text = "DESPACHOS PROVEEDOR"
    End Sub

    Private Sub ContextMenuBar1_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ContextMenuBar1_BarDock(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ContextMenuBar1_PopupShowing(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Function CargaRegionComuna(Optional ByVal tipo As Integer = 1) As Boolean
        ' Returns False whatever tipo is.
        Return False
    End Function

    Private Sub CheckBoxX1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbRegCom_PopupOpen(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub cmbRegCom_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtFoncte1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFoncte1.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtFoncte2.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub cmbRegCom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then

            TxtCiudad.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub cmbRegCom_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        ' Enter is caught in PreviewKeyDown, before the combo handles the key itself.
        If e.KeyCode = Keys.Enter Then TxtCiudad.Focus()
    End Sub

    Private Sub CmbComcte_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles CmbComcte.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then TxtCiudad.Focus()
    End Sub

    Private Sub CmbCodlis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbCodlis.KeyPress
        If e.KeyChar = ChrW(13) Then CmbMedpag.Focus()
    End Sub


    Private Sub txtCodcte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            txtNomcte.Focus()
            e.Handled = True
        End If
    End Sub


    Private Sub CmbComcte_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbComcte.SelectedValueChanged
        ' Skipped until ValueMember is set, so SelectedValue is read as a comuna id only after the
        ' combo has been bound.
        If CmbComcte.ValueMember = "" Then Exit Sub
        unproveedor.idcomuna = CmbComcte.SelectedValue
        ' Sets the comuna on the supplier object first, because Region_PorComuna works from that
        ' value. The region box then shows the result.
        TxtRegion.Text = unproveedor.Region_PorComuna()
    End Sub

    Private Sub FrmClientes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The form disposes itself only when it was not opened for quick editing.
        If Not edicion_rapida Then Dispose()
        ' Both flags go back to False after closing. FormClosing runs first, so it still sees
        ' their values.
        edicion_rapida = False
        nuevo_registro = False
    End Sub

    Private Sub FrmClientes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' In quick-edit mode, closing saves the record with Grabar(False). ButtonItem4 calls
        ' Grabar(True) instead.
        If edicion_rapida Then
            'grabar con mensajes
            Grabar(False)
        Else
            codigocte = ""
        End If
        ' This line decides the final value. codigocte ends holding the RUT only for a new record,
        ' and is empty otherwise.
        If nuevo_registro Then codigocte = txtRutcte.Text Else codigocte = ""
    End Sub

    Private Sub TxtCiudad_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TxtCiudad.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then txtFoncte1.Focus()
    End Sub

    Private Sub ButtonItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem10.Click
        ' The grid must be filled before GridAExcel runs, since the export reads dgvdetalle.
        ' FrmWait2 must be shown because GridAExcel updates its Barra2 progress bar.
        Genera_Grid_Extendido()
        FrmWait2.StartPosition = FormStartPosition.CenterScreen
        FrmWait2.Show()
        GridAExcel("Extendido")
        FrmWait2.Close()

    End Sub

    Private Sub ButtonItem11_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem11.Click
        Genera_Grid_Despachos()
        FrmWait2.Show()
        GridAExcel("Direcciones de Despacho")
        FrmWait2.Close()

    End Sub

    Private Sub ButtonItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem12.Click
        Genera_Grid_Contactos()
        FrmWait2.Show()
        GridAExcel("Contactos")
        FrmWait2.Close()

    End Sub

    ''' <summary>
    ''' Loads the extended supplier listing into dgvdetalle. It builds the connection from StrCon as
    ''' it stands, without the oConexion.BDD_ call the contacts and dispatch versions make first.
    ''' </summary>
    Private Sub Genera_Grid_Extendido()

        Dim sql As String

        Dim cn As SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim cmd As SqlCommand

        Dim mCodProd As String = ""
        Dim mNomProd As String = ""
        Dim mCodMon As String = ""
        Dim mTotart As Integer = 0
        Dim mTotDesc As String = ""

        cn = New SqlConnection(StrCon)

        Try
            cn.Open()
            ' The procedure is called with fixed arguments 0, 99999999 and 1 as plain SQL text, so
            ' the adapter runs it without an explicit SqlCommand.
            sql = "sp_ConCuentaCorriente_Extendido 0, 99999999, 1"

            da = New SqlDataAdapter(sql, cn)
            ds = New DataSet

            da.Fill(ds)


            dgvdetalle.DataSource = ds.Tables(0)
            dgvdetalle.Focus()

            Dim ss As String = ""

            Dim dg As DataGridView = dgvdetalle
            ' Headers come from the column names, uppercased, with underscores turned into spaces.
            ' For example "nom_prov" becomes "NOM PROV".
            For k = 0 To dg.ColumnCount - 1
                dg.Columns(k).HeaderText = dg.Columns(k).Name.ToString.ToUpper
                dg.Columns(k).HeaderText = dg.Columns(k).HeaderText.Replace("_", " ")
            Next
            cn.Close()
        Catch ex As Exception
            ' On any failure the grid is unbound, so a later export sees no rows, and the error
            ' text is shown. The connection is closed again in Finally, which is harmless on an
            ' already closed connection.
            dgvdetalle.DataSource = Nothing
            MsgBox(ex.Message)
        Finally
            cn.Close()
        End Try

    End Sub


    Private Sub Genera_Grid_Contactos()

        Dim sql As String

        Dim cn As SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim cmd As SqlCommand

        Dim mCodProd As String = ""
        Dim mNomProd As String = ""
        Dim mCodMon As String = ""
        Dim mTotart As Integer = 0
        Dim mTotDesc As String = ""

        ' Calls BDD_ with "Contabilidad" before the connection is built from StrCon.
        oConexion.BDD_("Contabilidad")
        cn = New SqlConnection(StrCon)

        Try
            cn.Open()
            sql = "sp_ConCuentaCorriente_Contactos 0, 99999999, 1"

            da = New SqlDataAdapter(sql, cn)
            ds = New DataSet

            'Create the SqlCommand object
            da.Fill(ds)
            ' This command is created after the adapter has already filled the DataSet, so the
            ' query is not run a second time.
            cmd = New SqlCommand(sql, cn)

            dgvdetalle.DataSource = ds.Tables(0)
            dgvdetalle.Focus()

            Dim ss As String = ""

            Dim dg As DataGridView = dgvdetalle
            For k = 0 To dg.ColumnCount - 1
                dg.Columns(k).HeaderText = dg.Columns(k).Name.ToString.ToUpper
                dg.Columns(k).HeaderText = dg.Columns(k).HeaderText.Replace("_", " ")
            Next
            cn.Close()
        Catch ex As Exception
            dgvdetalle.DataSource = Nothing
            MsgBox(ex.Message)
        Finally
            cn.Close()
        End Try

    End Sub


    Private Sub Genera_Grid_Despachos()

        Dim sql As String

        Dim cn As SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim cmd As SqlCommand


        Dim mCodProd As String = ""
        Dim mNomProd As String = ""
        Dim mCodMon As String = ""
        Dim mTotart As Integer = 0
        Dim mTotDesc As String = ""

        ' Same setup as the contacts export: BDD_ with "Contabilidad", then a connection from
        ' StrCon.
        oConexion.BDD_("Contabilidad")
        cn = New SqlConnection(StrCon)

        Try
            cn.Open()
            ' The dispatch-address query uses the same fixed arguments as the other two exports.
            ' Headers are formatted the same way below.
            sql = "sp_ConCuentaCorriente_Despachos 0, 99999999, 1"

            da = New SqlDataAdapter(sql, cn)
            ds = New DataSet

            da.Fill(ds)


            dgvdetalle.DataSource = ds.Tables(0)
            dgvdetalle.Focus()

            Dim ss As String = ""

            Dim dg As DataGridView = dgvdetalle
            For k = 0 To dg.ColumnCount - 1
                dg.Columns(k).HeaderText = dg.Columns(k).Name.ToString.ToUpper
                dg.Columns(k).HeaderText = dg.Columns(k).HeaderText.Replace("_", " ")
            Next
            cn.Close()
        Catch ex As Exception
            dgvdetalle.DataSource = Nothing
            MsgBox(ex.Message)
        Finally
            cn.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Sets the grid's look, then copies each row's trimmed "nomprod" into "nomart". Rows whose
    ''' nomprod is DBNull or empty are skipped. Both columns must exist in the bound data.
    ''' </summary>
    Private Sub FormatGrid()
        Dim mNomart As String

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
            .RowHeadersVisible = False ' set it to false if not needed
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
        End With

        For Each FilaGrid As DataGridViewRow In dgvdetalle.Rows

            If Not IsDBNull(FilaGrid.Cells("nomprod").Value) Then

                mNomart = FilaGrid.Cells("nomprod").Value

                If mNomart <> vbNullString Then
                FilaGrid.Cells("nomart").Value = FilaGrid.Cells("nomprod").Value.ToString.Trim
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns an Object holding True or False. It is False
    ''' only when an exception occurred, and True even when there was nothing to export.
    ''' </summary>
    Public Function GridAExcel(ByVal titulo As String)

        Dim my_app As New Microsoft.Office.Interop.Excel.Application
        Dim my_book As Microsoft.Office.Interop.Excel.Workbook
        Dim my_sheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim nColumnas As Integer
        Dim nFilas As Integer
        Dim t As Integer = 0
        Try
            my_book = my_app.Workbooks.Add

            my_sheet = my_book.Worksheets.Add
            my_sheet.Name = titulo
            nColumnas = dgvdetalle.Columns.Count
            nFilas = dgvdetalle.Rows.Count
            ' The progress bar counts cells, not rows: 5 columns by 10 rows gives a maximum of 50,
            ' and t rises by 1 per cell.
            t = nColumnas * nFilas
            FrmWait2.Barra2.Maximum = t
            ' One row or fewer counts as nothing to export. Excel quits with alerts off, so no
            ' save prompt appears for the blank workbook.
            If nFilas <= 1 Then
                MsgBox("No hay información por exportar a Excel", MsgBoxStyle.Information, "Reporte Notas de Pedido")
                my_app.DisplayAlerts = False
                my_app.Quit()
            Else

                t = 0
                ' Excel cells are 1-based, so grid column i-1 goes to sheet column i. Hidden
                ' columns leave their sheet column blank instead of shifting the others left.
                For i As Integer = 1 To nColumnas

                    If dgvdetalle.Columns(i - 1).Visible Then
                        my_sheet.Cells(1, i) = dgvdetalle.Columns(i - 1).Name.ToString
                        my_sheet.Cells(1, i).HorizontalAlignment = 3
                    End If
                Next

                For j As Integer = 0 To nFilas - 1
                    For i As Integer = 0 To nColumnas - 1
                        t += 1
                        FrmWait2.Barra2.Value = t
                        FrmWait2.Barra2.Text = t.ToString + " Registros de " + FrmWait2.Barra2.Maximum.ToString + " Fila " + j.ToString
                        If dgvdetalle.Columns(i).Visible Then
                            ' Row 1 is rewritten for every data row, and ends up holding
                            ' HeaderText, replacing the raw Name written above.
                            my_sheet.Cells(1, i + 1) = dgvdetalle.Columns(i).HeaderText

                            ' Grid row j goes to sheet row j+2, below the header. For example,
                            ' grid row 0, column 2 goes to Cells(2, 3). Null cells stay empty, and
                            ' line breaks inside a value become spaces so each value stays on one
                            ' line.
                            If Not IsNothing(dgvdetalle.Rows(j).Cells(i).Value) Then
                                Dim valor As String = dgvdetalle.Rows(j).Cells(i).Value.ToString.Trim
                                valor = valor.Replace(vbCrLf, " ")
                                my_sheet.Cells(j + 2, i + 1) = valor
                            End If

                            my_sheet.Cells(j + 2, i + 1).HorizontalAlignment = 2
                        End If
                    Next
                Next
                my_sheet.Rows(1).Font.Bold = 1
                my_sheet.Rows(1).HorizontalAlignment = 3
                my_sheet.Columns.AutoFit()

                ' On success Excel is left open and visible for the user. The local references are
                ' then dropped without closing the workbook.
                my_app.Application.Visible = True
            End If
            my_app = Nothing
            my_sheet = Nothing
            my_book = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error al exportar a Excel")
            ' After an error Excel quits without prompts, so no unsaved partial workbook is left
            ' behind.
            my_app.DisplayAlerts = False
            my_app.Quit()
            Return False
        End Try
        Return True
    End Function

    Private Sub mostrar_tooltip(ByVal ctrl As Control, ByVal msg As String)


        ' A new ToolTip is created on every call and attached to ctrl.
        Dim toolTip1 As New ToolTip()

        toolTip1.ToolTipTitle = "  Tooltip"
        toolTip1.UseFading = True
        toolTip1.UseAnimation = True
        toolTip1.IsBalloon = True
        toolTip1.ShowAlways = True

        ' Set up the delays for the ToolTip.
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 1000
        toolTip1.ReshowDelay = 500
        toolTip1.IsBalloon = True

        toolTip1.SetToolTip(ctrl, msg)
    End Sub

    Private Sub ButtonItem2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem2.Click

    End Sub

    ''' <summary>
    ''' Enter steps through the phone and fax fields in a fixed order (TxtCiudad, phone 1, phone 2,
    ''' fax, email) rather than by tab order.
    ''' </summary>
    Private Sub txtFoncte2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFoncte2.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtFaxcte1.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub txtFaxcte1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFaxcte1.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtEmacte.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub actualiza_estado(ByVal tipo As Integer)
        ' Type 9 adds " UNIVERSAL" to the title. Otherwise the title is "PROVEEDOR  " plus RUT and
        ' check digit, for example "PROVEEDOR  100-K".
        Select Case tipo
            Case 9
                Me.Text = "PROVEEDOR  " & txtRutcte.Text & "-" & txtDigcte.Text & " UNIVERSAL"
            Case Else
                Me.Text = "PROVEEDOR  " & txtRutcte.Text & "-" & txtDigcte.Text
        End Select

    End Sub

End Class
