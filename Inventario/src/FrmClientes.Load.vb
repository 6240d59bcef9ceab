' Sets up the client maintenance form and fills it from a stored client record looked up by RUT.
' On load it creates the data objects over StrCon, fills the lookup combos, blanks the fields
' through Limpiar, and then either opens the client in codigocte for quick editing through
' Consulta or only prefills that RUT for a new record. Consulta needs the combos loaded first so
' that SelectedValue can find the stored codes. The shared fields tipo and codigocte hold the type
' and RUT of the last client read.
Partial Public Class FrmClientes
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Private Sub FrmProveedores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        nuevo_registro_ok = False
        unCliente = New Clientes(StrCon)
        uncentro = New UniNeg(StrCon)
        unContacto = New ClsContactos(StrCon)

        uncentro.Carga_Combo(Me.CmbCodcen)

        CargaComuna()
        CargaVendedor()
        CargaCobrador()
        CargaListaPrecio()
        CargaComboFormas()

        Me.TabControl2.SelectedTabIndex = 0

        Limpiar()

        ' Quick edit loads the client at once, hides ButtonItem3 and ButtonItem9 and locks the
        ' check digit. New-record mode only prefills the RUT and leaves the check digit editable.
        ' With neither flag, or an empty codigocte, the form stays blank.
        If edicion_rapida Then
            If codigocte <> "" Then
                Me.Text = "Cliente Edición"
                Me.txtRutcte.Text = codigocte
                Consulta()
                Me.ButtonItem3.Visible = False
                Me.ButtonItem9.Visible = False
                Me.txtDigcte.Enabled = False
            End If
        Else
            If nuevo_registro Then
                If codigocte <> "" Then
                    Me.txtRutcte.Text = codigocte
                    Me.txtDigcte.Enabled = True
                    Me.txtRutcte.Focus()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Each combo goes to its first item, or to -1 when it is empty, since index 0 on an empty list
    ''' would raise. ButtonX1 and ButtonX2 stay disabled until Consulta finds a client.
    ''' </summary>
    Private Sub Limpiar()

        Me.txtRutcte.Text = Nothing

        Me.txtNomcte.Clear()

        Me.txtCodcte.Text = Nothing
        Me.txtDircte.Clear()
        Me.TxtGircte.Clear()
        Me.txtFoncte1.Clear()
        Me.txtFoncte2.Clear()
        Me.txtFaxcte1.Clear()
        Me.txtEmacte.Clear()
        Me.txtComent.Clear()
        Me.nudPlapag.Value = 0
        Me.TxtDiscred.Clear()
        Me.TxtMaxcred.Clear()
        Me.TxtUticred.Clear()
        Me.CmbStatus.SelectedIndex = 0
        DTPFecsta.Value = Now
        Me.TxtMotivo.Clear()

        Me.CmbCodPag.SelectedIndex = IIf(Me.CmbCodPag.Items.Count > 0, 0, -1)
        Me.CmbMedpag.SelectedIndex = IIf(Me.CmbMedpag.Items.Count > 0, 0, -1)
        Me.CmbCodlis.SelectedIndex = IIf(Me.CmbCodlis.Items.Count > 0, 0, -1)
        Me.CmbCodven.SelectedIndex = IIf(Me.CmbCodven.Items.Count > 0, 0, -1)
        Me.CmbCodcen.SelectedIndex = IIf(Me.CmbCodcen.Items.Count > 0, 0, -1)
        Me.CmbCobrador.SelectedIndex = IIf(Me.CmbCobrador.Items.Count > 0, 0, -1)

        Me.txtRutcte.Enabled = True
        Me.txtDigcte.Enabled = True
        Me.TabControl2.SelectedTabIndex = 0
        Me.txtRutcte.Focus()
        Me.TxtCiudad.Clear()
        Me.TxtRegion.Clear()
        Me.CmbComcte.SelectedIndex = -1
        ' A bound combo under Mono takes the first -1 as its first entry; the second leaves none.
        Me.CmbComcte.SelectedIndex = -1
        Me.ButtonX1.Enabled = False
        Me.ButtonX2.Enabled = False

        Me.txtDigcte.Enabled = True
        Me.txtRutcte.Focus()
        Me.txtRutcte.Select()
        Me.txtDigcte.Text = Nothing
        Me.Text = "CLIENTES "

    End Sub

    ''' <summary>
    ''' A blank RUT does nothing. When no client is found, tipo becomes 1 so a new entry counts as a
    ''' client, and the typed RUT stays editable.
    ''' </summary>
    Private Sub Consulta()
        If Me.txtRutcte.Text.Trim = "" Then Exit Sub

        unCliente.rutcte = Me.txtRutcte.Text
        If unCliente.Leer Then
            tipo = unCliente.tipo
            Me.txtRutcte.Enabled = False
            Me.txtDigcte.Enabled = False
            Me.nudPlapag.Value = unCliente.plapag
            Me.txtNomcte.Text = unCliente.nomcte
            Me.txtComent.Text = unCliente.coment
            Me.txtCodcte.Text = unCliente.codcte
            Me.txtDigcte.Text = unCliente.digcte
            Me.txtDircte.Text = unCliente.dircte
            Me.TxtGircte.Text = unCliente.gircte
            Me.txtEmacte.Text = unCliente.emacte
            ' A comuna of 0 leaves the combo empty, as Limpiar left it.
            If unCliente.comcte <> 0 Then Me.CmbComcte.SelectedValue = unCliente.comcte

            If unCliente.codpag <> Nothing Then Me.CmbCodPag.SelectedValue = unCliente.codpag
            Me.txtFoncte1.Text = unCliente.foncte1
            Me.txtFoncte2.Text = unCliente.foncte2
            Me.txtFaxcte1.Text = unCliente.faxcte1
            ' Credit amounts pass through an Integer and are shown in thousands groups with at
            ' least one digit, so 1234567 shows as 1,234,567 in the culture's separator and 0
            ' shows as 0.
            Dim minteros As Integer
            minteros = unCliente.maxcred
            Me.TxtMaxcred.Text = Format(minteros, "###,###,###,##0")
            minteros = unCliente.uticred
            Me.TxtUticred.Text = Format(minteros, "###,###,###,##0")
            minteros = unCliente.discred
            Me.TxtDiscred.Text = Format(minteros, "###,###,###,##0")

            ' The stored status is used directly as the combo index, so it must fall within
            ' CmbStatus items.
            Me.CmbStatus.SelectedIndex = unCliente.status

            ' A missing status date keeps the current time set by Limpiar.
            If unCliente.fecsta <> Nothing Then DTPFecsta.Value = unCliente.fecsta
            Me.TxtMotivo.Text = unCliente.motivo

            codigocte = unCliente.rutcte
            Me.txtCodcte.Focus()

            If unCliente.cobrador <> Nothing Then Me.CmbCobrador.SelectedValue = unCliente.cobrador
            Me.CmbCodven.SelectedValue = unCliente.codven
            Me.CmbCodPag.SelectedValue = unCliente.codpag
            Me.CmbCodlis.SelectedValue = unCliente.codlisp
            Me.CmbCodcen.SelectedValue = unCliente.codcen
            Me.TxtCiudad.Text = unCliente.ciudad
            Me.ButtonX1.Enabled = True
            Me.ButtonX2.Enabled = True

            ' Only types 1 and 9 are accepted here. For any other type, Yes sets tipo to 9 and
            ' saves at once through Grabar(False) with the form still filled, and No clears the
            ' form. Accepted clients go on to actualiza_estado(1).
            If unCliente.tipo <> 1 And unCliente.tipo <> 9 Then
                Dim res As String
                res = MsgBox("      Rut No es del tipo CLIENTE " & Chr(13) & "¿ Desea cambiarlo a RUT UNIVERSAL ?", vbYesNo + vbQuestion, "Información")
                If res = MsgBoxResult.Yes Then
                    tipo = 9
                    Grabar(False)
                Else
                    Limpiar()
                End If
            Else

                actualiza_estado(1)

            End If
        Else
            tipo = 1
        End If
    End Sub


End Class
