' Lets a user look up, edit, save and delete a supplier record keyed by RUT on a ribbon form.
' Leaving the RUT box or choosing from the lookup dialog runs Consulta, which reads the record
' through a Clientes object into the controls and may offer to turn a non-supplier RUT into type
' 9. The save buttons run Validaciones before Grabar, which writes the controls back through the
' same form-level unproveedor and, for a new supplier, adds a default branch, contact and dispatch
' address. The Carga and ObtenerRegion routines bind the combo boxes, giving them the ValueMember
' that the SelectedValue assignments in Consulta and Grabar depend on.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports CrystalDecisions.ReportSource
Imports DevComponents.DotNetBar
Partial Public Class FrmProveedores
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Builds a new Clientes on StrCon on every call, so nothing from an earlier lookup carries
    ''' over. Does nothing when the RUT is blank after trimming.
    ''' </summary>
    Private Sub Consulta()
        unproveedor = New Clientes(StrCon)
        If txtRutcte.Text.Trim <> "" Then
            unproveedor.rutcte = txtRutcte.Text
            If unproveedor.Leer Then
                ' tipo is form-level; Grabar writes it back for an existing record, so the value
                ' read here survives a later save.
                tipo = unproveedor.tipo
                nudPlapag.Value = unproveedor.plapag
                txtNomcte.Text = unproveedor.nomcte
                txtComent.Text = unproveedor.coment
                txtCodcte.Text = unproveedor.codcte
                txtDigcte.Text = unproveedor.digcte
                txtDircte.Text = unproveedor.dircte
                TxtGircte.Text = unproveedor.gircte

                txtEmacte.Text = unproveedor.emacte
                ' Assigns only when comcte is not Nothing, so a record with no commune leaves the
                ' combo's current selection in place.
                If unproveedor.comcte <> Nothing Then
                    CmbComcte.SelectedValue = unproveedor.comcte
                End If
                If unproveedor.codpag <> Nothing Then
                    CmbCodPag.SelectedValue = unproveedor.codpag
                End If
                txtFoncte1.Text = unproveedor.foncte1
                txtFoncte2.Text = unproveedor.foncte2
                txtFaxcte1.Text = unproveedor.faxcte1

                ' The credit figures go through an Int32 and then a grouped format. For example,
                ' 1500000 shows as "1.500.000" under a culture whose group separator is ".".
                ' Grabar strips those dots before saving.
                Dim ent As Int32 = unproveedor.maxcred
                TxtMaxcred.Text = Format(ent, "###,###,###,##0")

                ent = unproveedor.uticred
                TxtUticred.Text = Format(ent, "###,###,###,##0")

                ent = unproveedor.discred
                TxtDiscred.Text = Format(ent, "###,###,###,##0")

                ' The status number is used directly as the combo index, so stored status values
                ' must follow the item order. Grabar writes SelectedIndex back.
                CmbStatus.SelectedIndex = unproveedor.status
                If unproveedor.fecsta <> Nothing Then DTPFecsta.Value = unproveedor.fecsta
                TxtMotivo.Text = unproveedor.motivo
                ' Locks the RUT and check digit once a record is loaded. txtRutcte_Leave checks
                ' Enabled, so leaving the box does not run the lookup again, and a disabled
                ' check-digit box cannot get focus and run its Leave validation.
                txtRutcte.Enabled = False
                txtDigcte.Enabled = False

                ' VB names ignore case, so this is the same variable that btnAyuda_Click clears
                ' and reads as CodigoCte.
                codigocte = unproveedor.rutcte
                txtCodcte.Focus()

                If unproveedor.cobrador <> Nothing Then
                    CmbCobrador.SelectedValue = unproveedor.cobrador
                End If
                CmbCodven.SelectedValue = unproveedor.codven
                CmbCodPag.SelectedValue = unproveedor.codpag

                CmbCodlis.SelectedValue = unproveedor.codlisp
                CmbCodcen.SelectedValue = unproveedor.codcen
                TxtCiudad.Text = unproveedor.ciudad

                ' Only types 2 and 9 count as suppliers. For example, a type 1 record brings up
                ' the prompt. Yes sets tipo to 9 and saves without a message through
                ' Grabar(False). No clears the form and leaves before the buttons are enabled.
                If unproveedor.tipo <> 2 And unproveedor.tipo <> 9 Then
                    Dim salida As String
                    salida = MsgBox("      Rut NO es del tipo Proveedor" & Chr(13) & _
                                    "¿ Desea cambiarlo a RUT UNIVERSAL ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Información")
                    If salida = vbYes Then
                        tipo = 9
                        Grabar(False)
                    Else
                        Limpiar()
                        Exit Sub
                    End If
                End If

                ButtonX1.Enabled = True
                ButtonX2.Enabled = True

                ' Audit labels show the creating and modifying login with its date, as read from
                ' the record.
                lblIngreso.Text = "Creado por: " & unproveedor.loging & " (" & unproveedor.fecing & ")"
                lblModificado.Text = "    Modificado por: " & unproveedor.logmod & " (" & unproveedor.fecmod & ")"

            Else
                ' The RUT is not on file, so the form treats it as a new supplier; typed fields
                ' stay as they are.
                tipo = 2


            End If
            ' Uses the object's tipo, not the form-level field. After the Yes branch, Grabar has
            ' already set it to 9 and re-read the record.
            actualiza_estado(unproveedor.tipo)


        End If
    End Sub

    ''' <summary>
    ''' Binds price-list headers, ordered by name, to CmbCodlis with codlis as the value. On an
    ''' error the message is shown and the combo stays unbound.
    ''' </summary>
    Private Sub CargaListaPrecio()

        Dim CONECCION As New SqlClient.SqlConnection(StrCon)
        CONECCION.Open()
        Dim comandoSQL As SqlClient.SqlCommand
        Dim strSQL As String = ""
        strSQL = "SELECT * FROM InvListaEncabezadoRango ORDER BY nomlis"
        Try
            Dim adaptador As New SqlClient.SqlDataAdapter(strSQL, CONECCION)

            Dim Dt As New DataTable("ListaEncabezado")

            adaptador.Fill(Dt)

            With Me.CmbCodlis
                .DataSource = Dt
                .DisplayMember = "nomlis"
                .ValueMember = "codlis"

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' Closed after the Try block, so it also runs when the fill fails inside it.
        CONECCION.Close()
    End Sub
    ''' <summary>
    ''' Binds salespeople, ordered by name, to CmbCodven with codven as the value that Consulta and
    ''' Grabar exchange.
    ''' </summary>
    Private Sub CargaVendedor()

        Dim CONECCION As New SqlClient.SqlConnection(StrCon)
        CONECCION.Open()
        Dim comandoSQL As SqlClient.SqlCommand
        Dim strSQL As String = ""
        strSQL = "SELECT * FROM VenVendedores ORDER BY nomven"
        Try
            Dim adaptador As New SqlClient.SqlDataAdapter(strSQL, CONECCION)

            Dim Dt As New DataTable("Vendedores")

            adaptador.Fill(Dt)

            With Me.CmbCodven
                .DataSource = Dt
                .DisplayMember = "nomven"
                .ValueMember = "codven"

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        CONECCION.Close()
    End Sub
    ''' <summary>
    ''' Binds collectors to CmbCobrador, showing nomcob and using codcob as the value.
    ''' </summary>
    Private Sub CargaCobrador()

        Dim CONECCION As New SqlClient.SqlConnection(StrCon)
        CONECCION.Open()
        Dim comandoSQL As SqlClient.SqlCommand
        Dim strSQL As String = ""
        strSQL = "SELECT * FROM CobCobradores ORDER BY nomcob"
        Try
            Dim adaptador As New SqlClient.SqlDataAdapter(strSQL, CONECCION)

            Dim Dt As New DataTable("Cobradores")

            adaptador.Fill(Dt)

            With Me.CmbCobrador
                .DataSource = Dt
                .DisplayMember = "nomcob"
                .ValueMember = "codcob"

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        CONECCION.Close()
    End Sub
    Private Sub CargaNegocios()
    End Sub

    ''' <summary>
    ''' Binds payment conditions, ordered by code, to CmbCodPag: nompag is shown and codpag is the
    ''' value.
    ''' </summary>
    Private Sub CargaComboFormas()
        oConexion.BDD_("Ventas")
        Dim CONECCION As New SqlClient.SqlConnection(StrCon)
        CONECCION.Open()
        Dim comandoSQL As SqlClient.SqlCommand
        Dim strSQL As String = ""
        strSQL = "SELECT * FROM VenCondicionPago ORDER BY codpag"
        Try
            Dim adaptador As New SqlClient.SqlDataAdapter(strSQL, CONECCION)

            Dim Dt As New DataTable("CondicionPago")

            adaptador.Fill(Dt)

            With Me.CmbCodPag
                .DataSource = Dt
                .DisplayMember = "nompag"
                .ValueMember = "codpag"

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        CONECCION.Close()
    End Sub
    Private Function CargaRegion() As Boolean

    End Function

    Private Function CargaCiudad() As Boolean

    End Function

    ''' <summary>
    ''' Binds communes to CmbComcte with IdComuna as the value. The column alias Descripcion still
    ''' matches the DisplayMember "descripcion" because DataTable column lookup falls back to a
    ''' case-insensitive match.
    ''' </summary>
    Private Function CargaComuna() As Boolean

        Dim CONECCION As New SqlClient.SqlConnection(StrCon)
        CONECCION.Open()
        Dim comandoSQL As SqlClient.SqlCommand
        Dim strSQL As String = "SELECT     IdComuna, UPPER(descripcion) as Descripcion FROM  PriComuna ORDER BY descripcion"
        Try
        Dim adaptador As New SqlClient.SqlDataAdapter(strSQL, CONECCION)

        Dim Ds As New DataSet

        adaptador.Fill(Ds)

        Me.CmbComcte.DataSource = Ds.Tables(0)

            With Me.CmbComcte
                .DisplayMember = "descripcion"
                .ValueMember = "IdComuna"
            End With
            ' DropDownList with Append autocomplete lets typing jump to a matching item but allows
            ' no free text. So a SelectedIndex below zero in Validaciones means no commune was
            ' picked.
            CmbComcte.AutoCompleteMode = AutoCompleteMode.Append
            CmbComcte.DropDownStyle = ComboBoxStyle.DropDownList
            CmbComcte.AutoCompleteSource = AutoCompleteSource.ListItems

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        CONECCION.Close()
    End Function
    Private Function CargaGrupo1() As Boolean
        oConexion.BDD_("Contabilidad")
        Dim CONECCION As New SqlClient.SqlConnection(StrCon)
        CONECCION.Open()
        Dim strSQL As String = ""
        strSQL = "SELECT * FROM Grupo1 ORDER BY nomgru1"
        Try
            Dim adaptador As New SqlClient.SqlDataAdapter(strSQL, CONECCION)

            Dim Dt As New DataTable("grupo1")

            adaptador.Fill(Dt)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        CONECCION.Close()
    End Function
    Private Function CargaGrupo2() As Boolean
        Dim strSQL As String = ""
        oConexion.BDD_("Contabilidad")
        Dim CONECCION As New SqlClient.SqlConnection(StrCon)
        CONECCION.Open()
        Try
            Dim adaptador As New SqlClient.SqlDataAdapter(strSQL, CONECCION)

            Dim Dt As New DataTable("grupo2")

            adaptador.Fill(Dt)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        CONECCION.Close()
    End Function
    Private Function CargaGrupo3() As Boolean
        oConexion.BDD_("Contabilidad")
        Dim CONECCION As New SqlClient.SqlConnection(StrCon)
        CONECCION.Open()
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        CONECCION.Close()
    End Function
    ''' <summary>
    ''' Rebinds CmbComcte from communes joined to regions, replacing what CargaComuna bound.
    ''' Whichever of the two runs last decides which Id the commune value holds.
    ''' </summary>
    Private Function ObtenerRegion() As Boolean
        oConexion.BDD_("Alremex")
        Dim CONECCION As New SqlClient.SqlConnection(StrCon)
        CONECCION.Open()
        Dim comandoSQL As SqlClient.SqlCommand
        Dim strSQL As String

        ' The RIGHT OUTER JOIN keeps communes that have no region, and COALESCE turns their null
        ' region into ''. For example, a commune whose Id_region matches no region row comes back
        ' with Region ''.
        strSQL = "SELECT     Comuna.Id, UPPER(Comuna.Comuna) AS Comuna, COALESCE (UPPER(Region.Region), '', UPPER(Region.Region)) AS Region "
        strSQL = strSQL & "FROM         Region RIGHT OUTER JOIN Comuna ON Region.Id = Comuna.Id_region "
        strSQL = strSQL & "ORDER BY Comuna"
        Try
        Dim adaptador As New SqlClient.SqlDataAdapter(strSQL, CONECCION)

        Dim ds As New DataSet
        Dim dt1 As DataTable
        adaptador.Fill(ds)
        dt1 = ds.Tables(0)
        dt1.TableName = "Comuna"
        Me.CmbComcte.DataSource = ds.Tables(0)
            Dim adaptador1 As New SqlClient.SqlDataAdapter(strSQL, CONECCION)
            Dim Dt As New DataTable("Comuna")
            With Me.CmbComcte
                .DisplayMember = "Comuna"
                .ValueMember = "Id"
            End With
            CmbComcte.AutoCompleteMode = AutoCompleteMode.Append
            CmbComcte.DropDownStyle = ComboBoxStyle.DropDownList
            CmbComcte.AutoCompleteSource = AutoCompleteSource.ListItems

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        CONECCION.Close()
    End Function
    ''' <summary>
    ''' Closes the form without saving.
    ''' </summary>
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem18.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves only after validation passes. Credit boxes that fail IsNumeric are set to 0 first; for
    ''' example, an empty maximum-credit box becomes "0".
    ''' </summary>
    Private Sub btn_Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem8.Click
        If Validaciones() Then
            TxtMaxcred.Text = IIf(IsNumeric(TxtMaxcred.Text), TxtMaxcred.Text, 0)
            TxtUticred.Text = IIf(IsNumeric(TxtUticred.Text), TxtUticred.Text, 0)
            Grabar()

        End If
    End Sub
    ''' <summary>
    ''' Checks every required field instead of stopping at the first gap, adding each missing
    ''' caption on its own line. It shows a single message and returns False if any field is
    ''' missing. Only the RUT is trimmed before its empty check.
    ''' </summary>
    Private Function Validaciones() As Boolean
        Validaciones = True
        Dim camposRequeridos As String = ""
        If txtRutcte.Text.Trim = "" Then
            camposRequeridos &= "Rut" & vbCrLf
            Validaciones = False
        End If

        If txtNomcte.Text = "" Then
            ' Uses the label captions so the message names fields as they appear on screen.
            camposRequeridos &= LabelX4.Text & vbCrLf
            Validaciones = False
        End If

        If TxtGircte.Text = "" Then
            camposRequeridos &= LabelX5.Text & vbCrLf
            Validaciones = False
        End If

        If CmbComcte.SelectedIndex < 0 Then
            camposRequeridos &= LabelX8.Text & vbCrLf
            Validaciones = False
        End If

        If TxtCiudad.Text = "" Then
            camposRequeridos &= LabelX9.Text & vbCrLf
            Validaciones = False
        End If

        ' Checks the combo's text, while Grabar stores CmbMedpag's SelectedIndex.
        If CmbMedpag.Text = "" Then
            camposRequeridos &= "Medio de Pago" & vbCrLf
            Validaciones = False
        End If

        If txtDigcte.Text = "" Then
            camposRequeridos += "Digito Verificador" + vbCrLf
            Validaciones = False
        End If

        If Validaciones = False Then

            MessageBoxEx.Show(vbCrLf & camposRequeridos, "Complete los Siguientes Campos:", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else


        End If


    End Function
    ''' <summary>
    ''' Re-reads by RUT to decide between insert and update. A new record always gets type 2. An
    ''' existing one takes the form-level tipo, which Consulta takes from the loaded record or sets to 9.
    ''' </summary>
    Private Sub Grabar(Optional ByVal mostrar_mensaje As Boolean = True)

        ' Every control value is copied onto the object after this read, so the form's contents
        ' are what gets written.
        unproveedor.rutcte = txtRutcte.Text
        If unproveedor.Leer Then
            nuevo = False
            unproveedor.tipo = tipo
        Else
            nuevo = True
            unproveedor.tipo = 2
        End If

        unproveedor.nomcte = txtNomcte.Text
        unproveedor.codcte = txtCodcte.Text
        unproveedor.digcte = txtDigcte.Text
        unproveedor.dircte = txtDircte.Text

        unproveedor.gircte = TxtGircte.Text
        unproveedor.comcte = CmbComcte.SelectedValue

        unproveedor.foncte1 = txtFoncte1.Text
        unproveedor.foncte2 = txtFoncte2.Text
        unproveedor.faxcte1 = txtFaxcte1.Text

        unproveedor.emacte = txtEmacte.Text
        unproveedor.coment = txtComent.Text
        unproveedor.codpag = CmbCodPag.SelectedValue
        unproveedor.plapag = nudPlapag.Value
        ' Removes "." group separators that the Consulta format may have added; for example,
        ' "1.500.000" becomes "1500000". Only dots are removed.
        unproveedor.maxcred = TxtMaxcred.Text.Replace(".", "")
        unproveedor.uticred = TxtUticred.Text.Replace(".", "")
        unproveedor.status = CmbStatus.SelectedIndex
        unproveedor.fecsta = DTPFecsta.Value
        unproveedor.motivo = TxtMotivo.Text
        unproveedor.ingcte = DTPFecing.Value
        ' Forces codlis to 0 when it is not numeric; codlisp, taken from CmbCodlis below, is a
        ' separate field.
        If Not IsNumeric(unproveedor.codlis) Then
            unproveedor.codlis = 0
        End If

        unproveedor.codlisp = CmbCodlis.SelectedValue
        unproveedor.codven = CmbCodven.SelectedValue
        unproveedor.codcen = CmbCodcen.SelectedValue
        unproveedor.cobrador = CmbCobrador.SelectedValue
        unproveedor.ciudad = TxtCiudad.Text.Trim
        unproveedor.medpag = CmbMedpag.SelectedIndex
        unproveedor.comcte = CmbComcte.SelectedValue

        ' City, commune and region are also stored as display text next to their codes.
        unproveedor.nomciu = TxtCiudad.Text
        unproveedor.nomcom = CmbComcte.Text
        unproveedor.nomreg = TxtRegion.Text

        ' When the object's save returns False, the routine exits with no message: the buttons,
        ' state and audit labels stay unchanged.
        If unproveedor.Grabar() Then
            ' Only a new supplier gets branch 1, "CASA MATRIZ", built from the main address and
            ' phones with ciusuc and regsuc set to 0. It is written only when LeerSucursal finds
            ' no such branch.
            If nuevo = True Then
                unproveedor.codsuc = 1
                If Not unproveedor.LeerSucursal Then
                    unproveedor.nomsuc = "CASA MATRIZ"
                    unproveedor.dirdes = txtDircte.Text
                    unproveedor.dirsuc = txtDircte.Text
                    unproveedor.comsuc = CmbComcte.SelectedValue
                    unproveedor.ciusuc = 0
                    unproveedor.regsuc = 0
                    unproveedor.ciudad = TxtCiudad.Text
                    unproveedor.fonsuc = txtFoncte1.Text
                    unproveedor.faxsuc = txtFaxcte1.Text
                    ' Contact 1 of branch 1 is created from the main data only when the branch
                    ' save succeeded and no such contact exists. unContacto is form-level and is
                    ' not recreated here.
                    If unproveedor.GrabarSucursal Then
                        unContacto.rutcte = unproveedor.rutcte
                        unContacto.codsuc = 1
                        unContacto.codcon = 1
                        If Not unContacto.Leer Then
                            unContacto.nomcon = txtNomcte.Text
                            unContacto.dircon = txtDircte.Text
                            unContacto.carcon = ""
                            unContacto.emacon = txtEmacte.Text
                            unContacto.foncon1 = txtFoncte1.Text
                            unContacto.foncon2 = txtFoncte2.Text
                            unContacto.Grabar()
                        End If
                    End If
                    ' The dispatch address is keyed by RUT and address text, and is written only
                    ' when none matches. Commune, city and region are stored as text. This runs
                    ' only on the path that created branch 1.
                    unproveedor.dirdes = txtDircte.Text.Trim
                    If Not unproveedor.LeerDespachoNombre(txtRutcte.Text, txtDircte.Text) Then
                        unproveedor.dirdes = txtDircte.Text.Trim
                        unproveedor.comdes = CmbComcte.Text
                        unproveedor.ciudes = TxtCiudad.Text
                        unproveedor.regdes = TxtRegion.Text
                        If unproveedor.GrabarDespacho() Then
                        End If

                    End If
                End If
            End If


        Else
            Exit Sub
        End If
        If mostrar_mensaje Then
            MessageBoxEx.Show("Proveedor Grabado", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' When nuevo_registro is True, a successful save sets nuevo_registro_ok.
        If nuevo_registro Then
            nuevo_registro_ok = True
        End If
        txtNomcte.Focus()
        ButtonX1.Enabled = True
        ButtonX2.Enabled = True
        actualiza_estado(unproveedor.tipo)
        ' Re-reads the record so the audit labels show the login and dates the save produced.
        unproveedor.Leer()
        lblIngreso.Text = "Creado por: " & unproveedor.loging & " (" & unproveedor.fecing & ")"
        lblModificado.Text = "    Modificado por: " & unproveedor.logmod & " (" & unproveedor.fecmod & ")"
    End Sub


    ''' <summary>
    ''' The save offer only appears when a RUT has been entered. If a save is chosen and fields
    ''' are missing, the form is kept; otherwise it is then cleared.
    ''' </summary>
    Private Sub btn_Nuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem3.Click
        If txtRutcte.Text <> "" Then
            Dim resp As String = MessageBoxEx.Show("¿Desea Grabar antes de Limpiar ?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If resp = MsgBoxResult.Yes Then
                If Not Validaciones() Then Exit Sub
                ' Applies the same zero fill as the save button before Grabar.
                TxtMaxcred.Text = IIf(IsNumeric(TxtMaxcred.Text), TxtMaxcred.Text, 0)
                TxtUticred.Text = IIf(IsNumeric(TxtUticred.Text), TxtUticred.Text, 0)
                Grabar()

            End If

        End If
        ' Runs whether or not a save was chosen or succeeded, since Grabar reports no result.
        Limpiar()
        Me.Text = "PROVEEDOR NUEVO"
    End Sub

    ''' <summary>
    ''' Deletion is blocked when Cliente_Uso returns text, and that text is shown as the reason.
    ''' Otherwise, after confirmation, the record is re-read before Borrar and the form is cleared
    ''' whether or not the delete succeeded.
    ''' </summary>
    Private Sub btn_Elimina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem9.Click
        Dim Salida As String
            If txtRutcte.Text.Trim = "" Then Exit Sub
            unproveedor.rutcte = txtRutcte.Text
            Salida = unproveedor.Cliente_Uso
            If Salida <> "" Then
                MessageBoxEx.Show("Imposible Eliminar -Proveedor se encuentra en Uso " & vbCrLf & Salida, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Dim resp As String = MessageBoxEx.Show("¿Está Seguro ?", "Elimina Sucursal", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If resp = MsgBoxResult.Yes Then
                    If unproveedor.Leer Then
                        If unproveedor.Borrar Then
                            MsgBox("Cliente  ha Eliminado", 64)
                        End If
                    End If
                    Limpiar()
                End If
            End If

    End Sub

    ''' <summary>
    ''' Shared by three combos: Enter sends a Tab to move to the next control, and Handled keeps the
    ''' key from going further.
    ''' </summary>
    Private Sub CmbRegcte_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbCobrador.KeyPress, CmbCodven.KeyPress, CmbCodcen.KeyPress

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
    ''' Enter in the commune combo moves straight to the city box.
    ''' </summary>
    Private Sub CmbComcte_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbComcte.KeyPress
        If e.KeyChar = Chr(13) Then
            TxtCiudad.Focus()
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Enter moves to the payment-term spinner; the key is not marked handled.
    ''' </summary>
    Private Sub CmbCodPag_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbCodPag.KeyPress
        If e.KeyChar = Chr(13) Then
            nudPlapag.Focus()

        End If
    End Sub


    Private Sub CmbCiucte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Characters for which clsUtiles.SoloNumeros returns True are rejected. Enter moves to the
    ''' check digit.
    ''' </summary>
    Private Sub txtRutcte_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRutcte.KeyPress
        If clsUtiles.SoloNumeros(e.KeyChar) Then e.Handled = True
        If e.KeyChar = Chr(13) Then
            txtDigcte.Focus()
            e.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Runs the lookup only while the RUT is editable, which is only before a record is loaded.
    ''' </summary>
    Private Sub txtRutcte_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRutcte.Leave

        If txtRutcte.Enabled And txtRutcte.Text <> "" Then
            Consulta()

        End If


    End Sub

    ''' <summary>
    ''' An empty check digit sends focus back to the RUT if that is also empty; otherwise a tooltip
    ''' asks for the digit. A filled digit is checked with clsUtiles.ValidarRut: a failure clears
    ''' the RUT and refocuses it, and a success copies the RUT into the code box.
    ''' </summary>
    Private Sub txtDigcte_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDigcte.Leave

        Dim validar As String

        If txtDigcte.Text.Trim = "" Then
            If txtRutcte.Text.Trim = "" Then
                txtRutcte.Focus()
            Else
                mostrar_tooltip(txtDigcte, "Falta Digito Verificador")
                txtDigcte.Focus()
            End If
        Else
            validar = txtDigcte.Text


            If Not clsUtiles.ValidarRut(txtRutcte.Text, validar) Then
                MsgBox("Rut Erróneo o Dígito Verficador Incorrecto", MsgBoxStyle.Critical, "Error")
                txtRutcte.Text = Nothing
                txtRutcte.Focus()
            Else
                txtCodcte.Text = txtRutcte.Text
            End If
        End If

    End Sub

    ''' <summary>
    ''' Despite its name, this handles KeyUp on the RUT box and passes Enter to clsUtiles.tab.
    ''' </summary>
    Private Sub txtDigcte_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRutcte.KeyUp

        Select Case e.KeyValue
            Case Keys.Enter
                clsUtiles.tab(e)

        End Select

    End Sub

    ''' <summary>
    ''' Shared by the code and check-digit boxes: Enter jumps to the entry date, and characters for
    ''' which clsUtiles.ValoresRut returns True are rejected.
    ''' </summary>
    Private Sub txtDigcte_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodcte.KeyPress, txtDigcte.KeyPress

        If e.KeyChar = Chr(13) Then
            DTPFecing.Focus()
            e.Handled = True

        End If
        If clsUtiles.ValoresRut(e.KeyChar) Then e.Handled = True


    End Sub
    ''' <summary>
    ''' Clears CodigoCte, shows the modal supplier lookup and then disposes it. A non-empty
    ''' CodigoCte afterwards replaces the RUT, and Consulta runs only when that RUT differs from the
    ''' one held by unproveedor.
    ''' </summary>
    Private Sub btnAyuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDigcte.ButtonCustomClick
        CodigoCte = ""
        ayuProveedores.ShowDialog()
        ayuProveedores.Dispose()
        If CodigoCte <> "" Then
            txtRutcte.Text = CodigoCte

        End If
        If txtRutcte.Text <> "" And unproveedor.rutcte <> txtRutcte.Text Then
            Consulta()
        End If
    End Sub

    ''' <summary>
    ''' Rejects characters flagged by SoloNumeros and turns Enter into a Tab; the next two credit
    ''' boxes do the same.
    ''' </summary>
    Private Sub TxtMaxcred_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMaxcred.KeyPress
        If clsUtiles.SoloNumeros(e.KeyChar) Then e.Handled = True
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub TxtUticred_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtUticred.KeyPress
        If clsUtiles.SoloNumeros(e.KeyChar) Then e.Handled = True
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDiscred_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscred.KeyPress
        If clsUtiles.SoloNumeros(e.KeyChar) Then e.Handled = True
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter sends a Tab here without marking the key handled.
    ''' </summary>
    Private Sub CmbStatus_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbStatus.KeyPress
        If e.KeyChar = Chr(13) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub DTPFecsta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DTPFecsta.KeyPress
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The next field is on another tab, so Enter switches TabControl2 to index 2 before focusing
    ''' the salesperson combo.
    ''' </summary>
    Private Sub TxtMotivo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMotivo.KeyPress
        If e.KeyChar = Chr(13) Then
            TabControl2.SelectedTabIndex = 2

            CmbCodven.Focus()
            e.Handled = True
        End If
    End Sub

End Class
