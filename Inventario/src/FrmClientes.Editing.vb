' Handles the editing side of the client form. It fills the lookup combos from SQL tables, checks
' the required fields and copies the controls into the shared `unCliente` object to save, delete
' or reload a client by RUT. It also moves focus in a fixed order when Enter is pressed. The flags
' `nuevo`, `nuevo_registro` and `edicion_rapida`, and the variable `codigocte`, carry state
' between these handlers and the code that opens the form. Saving always goes through
' `Validaciones` and then `Grabar`, except when the form closes in quick-edit mode, where
' `Grabar(False)` is called directly.
Imports DevComponents.DotNetBar
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.AdvTree
Imports System.Data
Imports System.Net.Mail
Imports System.Windows.Forms
Partial Public Class FrmClientes
    Inherits Office2007RibbonForm


    ''' <summary>
    ''' Fills CmbCodlis from VenListaEncabezadoRango, sorted by list name. It shows nomlis and keeps
    ''' codlis as the value, which Grabar stores as codlisp. The Open call sits outside the Try, so
    ''' a connection failure goes to the caller; errors while filling or binding only show a message
    ''' box.
    ''' </summary>
    Private Sub CargaListaPrecio()
        ' Runs before StrCon is read, so the connection below uses StrCon as it stands after this
        ' call.
        oConexion.BDD_("Ventas")
        Dim con As New SqlConnection(StrCon)
        Dim sql As String
        con.Open()
        sql = "SELECT * FROM VenListaEncabezadoRango ORDER BY nomlis"
        Try
            Dim da As New SqlDataAdapter(sql, con)
            Dim tabla As New DataTable("ListaEncabezado")
            da.Fill(tabla)
            With CmbCodlis
                .DataSource = tabla
                .DisplayMember = "nomlis"
                .ValueMember = "codlis"

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        con.Close()
    End Sub
    ''' <summary>
    ''' Same pattern for sellers, bound to CmbCodven (nomven shown, codven as value). There is no
    ''' BDD_ call here, so StrCon keeps whatever value it held before this call.
    ''' </summary>
    Private Sub CargaVendedor()
        Dim con As New SqlConnection(StrCon)
        Dim sql As String
        con.Open()
        sql = "SELECT * FROM VenVendedores ORDER BY nomven"
        Try
            Dim da As New SqlDataAdapter(sql, con)
            Dim tabla As New DataTable("Vendedores")
            da.Fill(tabla)
            With CmbCodven
                .DataSource = tabla
                .DisplayMember = "nomven"
                .ValueMember = "codven"

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        con.Close()
    End Sub

    ''' <summary>
    ''' Same pattern for collectors, bound to CmbCobrador; Grabar stores its SelectedValue as
    ''' cobrador.
    ''' </summary>
    Private Sub CargaCobrador()
        Dim con As New SqlConnection(StrCon)
        Dim sql As String
        con.Open()
        sql = "SELECT * FROM CobCobradores ORDER BY nomcob"
        Try
            Dim da As New SqlDataAdapter(sql, con)
            Dim tabla As New DataTable("Cobradores")
            da.Fill(tabla)
            With CmbCobrador
                .DataSource = tabla
                .DisplayMember = "nomcob"
                .ValueMember = "codcob"

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        con.Close()
    End Sub

    Private Sub CargaNegocios()

    End Sub

    ''' <summary>
    ''' Loads payment conditions sorted by code rather than by name. It shows nompag and keeps
    ''' codpag as the value, which Grabar copies into unCliente.codpag.
    ''' </summary>
    Private Sub CargaComboFormas()
        oConexion.BDD_("Ventas")
        Dim con As New SqlConnection(StrCon)
        Dim sql As String
        con.Open()
        sql = "SELECT * FROM VenCondicionPago ORDER BY codpag"
        Try
            Dim da As New SqlDataAdapter(sql, con)
            Dim tabla As New DataTable("CondicionPago")
            da.Fill(tabla)
            With CmbCodPag
                .DataSource = tabla
                .DisplayMember = "nompag"
                .ValueMember = "codpag"

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        con.Close()
    End Sub
    Private Function CargaRegion() As Boolean

    End Function

    Private Function CargaCiudad() As Boolean

    End Function
    ''' <summary>
    ''' Binds CmbComcte to PriComuna with the names upper-cased. The DataSource is assigned before
    ''' the Try, so a failing query is not caught here. While ValueMember is still empty,
    ''' CmbComcte_SelectedValueChanged returns early; once ValueMember is set, it runs and looks up
    ''' the region.
    ''' </summary>
    Private Function CargaComuna() As Boolean
        Using Con As New SqlConnection(StrCon)
        Dim sql As String
        Con.Open()
        sql = "SELECT     IdComuna, UPPER(descripcion) as Descripcion " &
        "FROM  PriComuna " &
         "ORDER BY descripcion"
        Dim da As New SqlDataAdapter(sql, Con)
        Dim ds As New DataSet()
        da.Fill(ds)
        CmbComcte.DataSource = ds.Tables(0)
        Try
            With CmbComcte
                .DisplayMember = "descripcion"
                .ValueMember = "IdComuna"
            End With
            ' With DropDownList the user can only pick listed items, and Append completes typed
            ' text from the list. Validaciones relies on this by checking SelectedIndex >= 0.
            CmbComcte.AutoCompleteMode = AutoCompleteMode.Append
            CmbComcte.DropDownStyle = ComboBoxStyle.DropDownList
            CmbComcte.AutoCompleteSource = AutoCompleteSource.ListItems
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Con.Close()
        End Using
    End Function

    ''' <summary>
    ''' Reads Grupo1 from the Contabilidad database into a local table sorted by nomgru1. The
    ''' function never assigns its result, so it returns False.
    ''' </summary>
    Private Function CargaGrupo1() As Boolean
        oConexion.BDD_("Contabilidad")
        Dim sql As String
        Dim con As New SqlConnection(StrCon)
        con.Open()
        sql = "SELECT * FROM Grupo1 ORDER BY nomgru1"
        Try
            Dim da As New SqlDataAdapter(sql, con)
            Dim tabla As New DataTable("grupo1")
            da.Fill(tabla)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        con.Close()

    End Function
    Private Function CargaGrupo2() As Boolean
        Dim sql As String = ""
        oConexion.BDD_("Contabilidad")
        Dim con As New SqlConnection(StrCon)
        con.Open()
        Try
            Dim da As New SqlDataAdapter(sql, con)
            Dim tabla As New DataTable("grupo2")
            da.Fill(tabla)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        con.Close()

    End Function
    Private Function CargaGrupo3() As Boolean
        oConexion.BDD_("Contabilidad")
        Dim con As New SqlConnection(StrCon)
        con.Open()
        Try
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        con.Close()
    End Function
    ''' <summary>
    ''' Binds CmbComcte to the Comuna table of the Alremex database. The RIGHT OUTER JOIN keeps
    ''' comunas that have no region; COALESCE turns a missing region into ''. Both this and
    ''' CargaComuna set CmbComcte's DataSource, so the one called last decides the list.
    ''' </summary>
    Private Function ObtenerRegion() As Boolean
        oConexion.BDD_("Alremex")
        Using Con As New SqlConnection(StrCon)
        Dim sql As String
        Con.Open()
        sql = "SELECT     Comuna.Id, UPPER(Comuna.Comuna) AS Comuna, COALESCE (UPPER(Region.Region), '', UPPER(Region.Region)) AS Region " _
              & "FROM         Region RIGHT OUTER JOIN Comuna ON Region.Id = Comuna.Id_region " _
              & "ORDER BY Comuna"
        Dim da As New SqlDataAdapter(sql, Con)
        Dim ds As New DataSet()
        da.Fill(ds)
        CmbComcte.DataSource = ds.Tables(0)
        Try
            Dim dd As New SqlDataAdapter(sql, Con)
            With CmbComcte
                ' Column names differ from CargaComuna (Comuna and Id instead of descripcion and
                ' IdComuna), so the members must match the query used.
                .DisplayMember = "Comuna"
                .ValueMember = "Id"
            End With
            CmbComcte.AutoCompleteMode = AutoCompleteMode.Append
            CmbComcte.DropDownStyle = ComboBoxStyle.DropDownList
            CmbComcte.AutoCompleteSource = AutoCompleteSource.ListItems
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Con.Close()
        End Using
    End Function

    ''' <summary>
    ''' Closing still raises FormClosing, so in quick-edit mode the record is saved silently on
    ''' cancel.
    ''' </summary>
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem18.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates first. Credit fields that are not numeric are replaced by 0 before saving; for
    ''' example, an empty TxtMaxcred becomes "0".
    ''' </summary>
    Private Sub btn_Grabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem8.Click
        If Validaciones() = True Then
            TxtMaxcred.Text = IIf(IsNumeric(TxtMaxcred.Text), TxtMaxcred.Text, 0)
            TxtUticred.Text = IIf(IsNumeric(TxtUticred.Text), TxtUticred.Text, 0)
            Grabar()
        End If
    End Sub
    ''' <summary>
    ''' Collects one line per missing field and shows them all in a single box. Some names come from
    ''' label captions, others are literal text. Returns True only when no check failed.
    ''' </summary>
    Private Function Validaciones() As Boolean

        Validaciones = True
        Dim Mensaje As String = ""

        ' Only the RUT is trimmed before the empty check; the other text fields are compared as
        ' typed.
        If txtRutcte.Text.Trim = "" Then
            Mensaje &= "Rut" & vbCrLf
            Validaciones = False
        End If
        If txtNomcte.Text = "" Then
            Mensaje = Mensaje & LabelX4.Text & vbCrLf
            Validaciones = False
        End If
        If TxtGircte.Text = "" Then
            Mensaje = Mensaje & LabelX5.Text & vbCrLf
            Validaciones = False
        End If
        If CmbComcte.SelectedIndex < 0 Then
            Mensaje = Mensaje & LabelX8.Text & vbCrLf
            Validaciones = False
        End If
        If TxtCiudad.Text = "" Then
            Mensaje = Mensaje & LabelX9.Text & vbCrLf
            Validaciones = False
        End If
        If CmbMedpag.Text = "" Then
            Mensaje &= "Medio de Pago" & vbCrLf
            Validaciones = False
        End If
        If txtDigcte.Text = "" Then
            Mensaje &= "Digito Verificador" & vbCrLf
            Validaciones = False
        End If
        If Not Validaciones Then
            MessageBoxEx.Show(vbCrLf & Mensaje, "Complete los Siguientes Campos:", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Copies every control into unCliente and calls unCliente.Grabar. Leer on the RUT decides
    ''' whether the client exists: an existing one keeps the form's tipo, a new one gets tipo 1.
    ''' Pass mostrar_mensaje False to save without the confirmation box, as FormClosing does.
    ''' </summary>
    Private Sub Grabar(Optional ByVal mostrar_mensaje As Boolean = True)
        unCliente.rutcte = txtRutcte.Text
        ' Set to True before the lookup, so it stays True only when Leer finds no client.
        ' txtDigcte_Leave also reads it to set the title.
        nuevo = True
        If unCliente.Leer Then
            nuevo = False
            unCliente.tipo = tipo
        Else
            unCliente.tipo = 1
        End If

        unCliente.nomcte = txtNomcte.Text
        unCliente.codcte = txtCodcte.Text
        unCliente.digcte = txtDigcte.Text
        unCliente.dircte = txtDircte.Text
        unCliente.gircte = TxtGircte.Text
        unCliente.comcte = CmbComcte.SelectedValue
        unCliente.foncte1 = txtFoncte1.Text
        unCliente.foncte2 = txtFoncte2.Text
        unCliente.faxcte1 = txtFaxcte1.Text
        unCliente.emacte = txtEmacte.Text
        unCliente.coment = txtComent.Text
        unCliente.codpag = CmbCodPag.SelectedValue
        unCliente.plapag = nudPlapag.Value
        ' Dots are removed as thousands separators; for example, "1.500.000" becomes "1500000".
        unCliente.maxcred = TxtMaxcred.Text.Replace(".", "")
        unCliente.uticred = TxtUticred.Text.Replace(".", "")
        ' Status and payment method are stored as list positions, not values, so reordering those
        ' combo items changes what is saved.
        unCliente.status = CmbStatus.SelectedIndex
        unCliente.fecsta = DTPFecsta.Value
        unCliente.motivo = TxtMotivo.Text

        unCliente.ingcte = DTPFecing.Value
        unCliente.codlisp = CmbCodlis.SelectedValue
        unCliente.codven = CmbCodven.SelectedValue
        unCliente.codcen = CmbCodcen.SelectedValue

        unCliente.cobrador = CmbCobrador.SelectedValue
        unCliente.ciudad = TxtCiudad.Text.Trim
        unCliente.medpag = CmbMedpag.SelectedIndex

        ' Codes and display names are saved together: the comuna code from SelectedValue, and the
        ' comuna, city and region names as shown in the controls.
        unCliente.comcte = CmbComcte.SelectedValue 'codigo comuna
        unCliente.nomciu = TxtCiudad.Text 'nombre ciudad
        unCliente.nomcom = CmbComcte.Text 'nombre comuna
        unCliente.nomreg = TxtRegion.Text 'nombre region

        If unCliente.Grabar Then  'si graba cliente, sucursal o actualizar cliente sucursal, éstos estan dentro del procedimiento
            ' A newly created client gets default branch 1. LeerSucursal_Cliente runs before
            ' GrabarSucursal_Cliente with codsuc set to 1.
            If nuevo Then 'Graba direccion predeterminada
                unCliente.codsuc = 1
                unCliente.LeerSucursal_Cliente()
                If unCliente.GrabarSucursal_Cliente Then
                End If
            End If
            If mostrar_mensaje Then MessageBoxEx.Show("Cliente Grabado", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Tells the caller that opened the form for a new record that the save succeeded.
            If nuevo_registro Then nuevo_registro_ok = True
            txtNomcte.Focus()
            ' These buttons are enabled only after a successful save; ButtonX2 opens the dispatch
            ' addresses for the saved RUT.
            ButtonX1.Enabled = True
            ButtonX2.Enabled = True
            actualiza_estado(unCliente.tipo)

        End If
    End Sub

    ''' <summary>
    ''' Offers to save only when a RUT is present. If validation fails, the handler exits without
    ''' clearing the form; answering No clears it without saving.
    ''' </summary>
    Private Sub btn_Nuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem3.Click
        If txtRutcte.Text <> "" Then
            Dim Ans As String
            Ans = MessageBoxEx.Show("¿Desea Grabar antes de Limpiar ?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Ans = vbYes Then
                If Not Validaciones() Then Exit Sub
                TxtMaxcred.Text = IIf(IsNumeric(TxtMaxcred.Text), TxtMaxcred.Text, 0)
                TxtUticred.Text = IIf(IsNumeric(TxtUticred.Text), TxtUticred.Text, 0)
                Grabar()

            End If
        End If
        Limpiar()
        Me.Text = "CLIENTE NUEVO"
    End Sub

    ''' <summary>
    ''' Refuses to delete when Cliente_Uso returns a non-empty message listing where the client is
    ''' used. After confirmation, the client is reloaded and deleted. The form is cleared on Yes
    ''' even if Leer or Borrar returns False.
    ''' </summary>
    Private Sub btn_Elimina_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem9.Click
        If txtRutcte.Text.Trim = "" Then Exit Sub
        unCliente.rutcte = txtRutcte.Text
        Dim msjeComercial As String = unCliente.Cliente_Uso()
        If msjeComercial <> "" Then
            MessageBoxEx.Show("Imposible Eliminar - Cliente se encuentra en Uso " & vbCrLf & msjeComercial, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim Respuesta As String = ""
        Respuesta = MessageBoxEx.Show("¿Está Seguro ?", "Elimina Sucursal", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If Respuesta = vbYes Then
            If unCliente.Leer Then
                If unCliente.Borrar Then
                    MsgBox("Cliente  ha Eliminado", MsgBoxStyle.Information)
                End If
            End If
            Limpiar()
        End If
    End Sub

    ''' <summary>
    ''' Enter in these combos moves to the next control by sending Tab; Handled stops the Enter key
    ''' from being processed any further.
    ''' </summary>
    Private Sub CmbRegcte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbCobrador.KeyPress, CmbCodcen.KeyPress, CmbCodven.KeyPress
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCiucte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Enter in the comuna combo jumps straight to the city box. CmbComcte_PreviewKeyDown does the
    ''' same for the Enter key.
    ''' </summary>
    Private Sub CmbComcte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbComcte.KeyPress
        If e.KeyChar = Chr(13) Then
            TxtCiudad.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCodPag_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbCodPag.KeyPress
        If e.KeyChar = Chr(13) Then
            nudPlapag.Focus()
        End If
    End Sub


    Private Sub CmbCiucte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' A True result from SoloNumeros rejects the key. Enter then moves focus to the check-digit
    ''' box.
    ''' </summary>
    Private Sub txtRutcte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRutcte.KeyPress
        If clsUtiles.SoloNumeros(e.KeyChar) Then e.Handled = True
        If e.KeyChar = Chr(13) Then
            txtDigcte.Focus()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' F4 opens the client lookup and reads codigocte after it closes. Consulta runs only when the
    ''' chosen RUT differs from the loaded client, so picking the same client does not reload it.
    ''' </summary>
    Private Sub txtRutcte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F4 Then
            ayuClientesAll.ShowDialog()
            txtRutcte.Text = codigocte
            If txtRutcte.Text <> "" And unCliente.rutcte <> txtRutcte.Text Then
                Consulta()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Leaving the RUT box loads the client whenever the box is enabled and not empty.
    ''' </summary>
    Private Sub txtRutcte_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRutcte.Leave
        If txtRutcte.Enabled And txtRutcte.Text <> "" Then
            Consulta()
        End If
    End Sub

    ''' <summary>
    ''' For a new client, the window title shows RUT-digit. If the digit is missing, focus goes back
    ''' to the RUT box when that is empty too, and otherwise a tooltip asks for the digit.
    ''' </summary>
    Private Sub txtDigcte_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDigcte.Leave
        If nuevo Then Me.Text = "CLIENTE " & txtRutcte.Text & "-" & txtDigcte.Text
        If Me.txtDigcte.Text.Trim = "" Then
            If txtRutcte.Text.Trim = "" Then    'Si falta el rut y dig
                txtRutcte.Focus()
                Exit Sub
            End If

            mostrar_tooltip(txtDigcte, "Falta Digito Verificador")
            txtDigcte.Focus()
            Exit Sub
        End If

        ' A wrong digit clears the RUT and sends focus back to it. A valid pair copies the RUT
        ' into txtCodcte, so the client code equals the RUT number.
        If clsUtiles.ValidarRut(txtRutcte.Text, txtDigcte.Text) = False Then
            MsgBox("Rut Erróneo o Dígito Verficador Incorrecto", MsgBoxStyle.Critical, "Error")
            Me.txtRutcte.Text = Nothing
            Me.txtRutcte.Focus()
        Else
            txtCodcte.Text = txtRutcte.Text
        End If

    End Sub

    Private Sub txtDigcte_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyValue
            Case Keys.Enter : clsUtiles.tab(e)
        End Select
    End Sub


    ''' <summary>
    ''' Shared by the client-code and check-digit boxes. Enter moves focus to the entry date, and
    ''' other keys are filtered by ValoresRut.
    ''' </summary>
    Private Sub txtDigcte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodcte.KeyPress, txtDigcte.KeyPress
        If e.KeyChar = Chr(13) Then
            DTPFecing.Focus()
            e.Handled = True
        End If
        If clsUtiles.ValoresRut(e.KeyChar) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Clicking the check-digit box opens the client lookup and disposes it. unCliente is then
    ''' replaced by a new Clientes built from StrCon after BDD_("Contabilidad"), and Consulta runs
    ''' when a RUT was chosen.
    ''' </summary>
    Private Sub btnAyuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDigcte.Click
        ayuClientesAll.ShowDialog()
        ayuClientesAll.Dispose()
        oConexion.BDD_("Contabilidad")
        unCliente = New Clientes(StrCon)
        If codigocte <> "" Then txtRutcte.Text = codigocte
        If txtRutcte.Text <> "" And unCliente.rutcte <> txtRutcte.Text Then
            Consulta()
        End If

    End Sub

    ''' <summary>
    ''' The credit limit accepts only keys that SoloNumeros lets through, and Enter tabs on. Grabar
    ''' later strips dots from the text.
    ''' </summary>
    Private Sub TxtMaxcred_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMaxcred.KeyPress
        If clsUtiles.SoloNumeros(e.KeyChar) Then e.Handled = True
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If

    End Sub

    Private Sub TxtUticred_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtUticred.KeyPress
        If clsUtiles.SoloNumeros(e.KeyChar) Then e.Handled = True
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDiscred_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscred.KeyPress
        If clsUtiles.SoloNumeros(e.KeyChar) Then e.Handled = True
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub CmbStatus_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbStatus.KeyPress
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub DTPFecsta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DTPFecsta.KeyPress
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Ends the second tab: Enter switches to tab 2 and puts focus on the seller combo.
    ''' </summary>
    Private Sub TxtMotivo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMotivo.KeyPress
        If e.KeyChar = Chr(13) Then
            TabControl2.SelectedTabIndex = 2
            CmbCodven.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the entry date goes back to the client name, continuing the order RUT, digit, date,
    ''' name.
    ''' </summary>
    Private Sub DTPFecing_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DTPFecing.KeyPress
        If e.KeyChar = Chr(13) Then
            txtNomcte.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub Evento_KeyPress_Tab_Enter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmacte.KeyPress, txtDircte.KeyPress, txtNomcte.KeyPress, nudPlapag.KeyPress, TxtGircte.KeyPress, TxtCiudad.KeyPress, TxtRegion.KeyPress
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Puts focus on the first field of the selected tab: 0 is the name, 1 the credit limit, 2 the
    ''' seller.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Select Case (TabControl2.SelectedTabIndex)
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

    ''' <summary>
    ''' Deletes the client currently held in unCliente after confirmation; the form is cleared only
    ''' if Borrar returns True.
    ''' </summary>
    Private Sub ButtonItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Respuesta As String
        Respuesta = MsgBox("Está Seguro ?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Elimina Cliente")
        If Respuesta = vbYes Then
            If unCliente.Borrar Then
                Limpiar()

                MsgBox("Registro borrado", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    Private Sub ButtonItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grabar()
    End Sub

    Private Sub ButtonItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub CmbGrupo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CmbGrupo2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter on the payment method switches to tab 1 and puts focus on the credit limit.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbMedpag.KeyPress
        If e.KeyChar = Chr(13) Then
            TabControl2.SelectedTabIndex = 1
            TxtMaxcred.Focus()
        End If
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click

    End Sub

    ''' <summary>
    ''' Requires a client name. The RUT is passed to the dispatch form through txtrutCliente_G, and
    ''' that form opens modally with the client in its title. The title is reset after it closes, so
    ''' the next opening starts from the default caption.
    ''' </summary>
    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        If txtNomcte.Text <> Nothing Then
            txtrutCliente_G = txtRutcte.Text
            FrmDirDespacho.Owner = Me
            FrmDirDespacho.StartPosition = FormStartPosition.CenterParent
            FrmDirDespacho.Text = "DESPACHOS CLIENTE:" & txtRutcte.Text & "-" & txtDigcte.Text & " ( " & txtNomcte.Text & " )"

            FrmDirDespacho.ShowDialog()

            FrmDirDespacho.Text = "DESPACHOS CLIENTE"
        End If
    End Sub

    Private Sub ContextMenuBar1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ContextMenuBar1_BarDock(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub ContextMenuBar1_PopupShowing(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Function CargaRegionComuna(Optional ByVal tipo As Integer = 1) As Boolean

    End Function

    Private Sub CheckBoxX1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbRegCom_PopupOpen(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbRegCom_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter in the first phone box moves to the second one.
    ''' </summary>
    Private Sub txtFoncte1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFoncte1.KeyPress
        If e.KeyChar = Chr(13) Then
            txtFoncte2.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub cmbRegCom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            TxtCiudad.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub cmbRegCom_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        If e.KeyCode = Keys.Enter Then
            TxtCiudad.Focus()
        End If
    End Sub

    Private Sub CmbComcte_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles CmbComcte.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCiudad.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the price list moves focus to the payment method.
    ''' </summary>
    Private Sub CmbCodlis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbCodlis.KeyPress
        If e.KeyChar = Chr(13) Then
            CmbMedpag.Focus()
        End If
    End Sub

    Private Sub txtCodcte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            txtNomcte.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns early while ValueMember is empty, which happens while the combo is being rebound.
    ''' Otherwise it passes the chosen comuna to unCliente and shows the region returned by
    ''' Region_PorComuna.
    ''' </summary>
    Private Sub CmbComcte_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbComcte.SelectedValueChanged
        If CmbComcte.ValueMember = "" Then Exit Sub
        unCliente.idcomuna = CmbComcte.SelectedValue
        TxtRegion.Text = unCliente.Region_PorComuna()
    End Sub

    ''' <summary>
    ''' In quick-edit mode the form is closed without Dispose, so the instance can be opened again.
    ''' Both flags are then reset, so the next opening starts in normal mode.
    ''' </summary>
    Private Sub FrmClientes_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If edicion_rapida = False Then Me.Dispose()
        edicion_rapida = False
        nuevo_registro = False
    End Sub


    ''' <summary>
    ''' In quick-edit mode the record is saved through Grabar(False), with no confirmation box.
    ''' codigocte returns the RUT only when the form was opened for a new record, and is cleared
    ''' otherwise.
    ''' </summary>
    Private Sub FrmClientes_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If edicion_rapida Then
            Me.Grabar(False)
        Else
            codigocte = ""
        End If
        If nuevo_registro Then
            codigocte = txtRutcte.Text
        Else
            codigocte = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter in the city box moves focus to the first phone box.
    ''' </summary>
    Private Sub TxtCiudad_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TxtCiudad.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then
            txtFoncte1.Focus()
        End If

    End Sub
End Class
