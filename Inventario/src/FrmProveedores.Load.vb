' Prepares the supplier form when it loads. It builds the data-access objects from StrCon, fills
' the lookup combos, then resets every field through Limpiar. The shared flags edicion_rapida and
' nuevo_registro, together with codigocte, then pick the mode. Quick edit loads the given code
' through Consulta and hides two buttons, while a new record only pre-fills the code.
Imports DevComponents.DotNetBar
Imports PeldarexUtiles

Partial Public Class FrmProveedores
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Private Sub FrmProveedores_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblnombrefantasia.Text = "<b>" & FrmMenuPrincipal.unRegistro.nombrefantasia.ToUpper & "</b>"

        nuevo_registro_ok = False
        unproveedor = New Clientes(StrCon)
        uncentro = New UniNeg(StrCon)
        unContacto = New ClsContactos(StrCon)
        ' The combos are filled before Limpiar runs, because Limpiar selects index 0 only in
        ' combos that already have items.
        uncentro.Carga_Combo(CmbCodcen)
        CargaComuna()
        CargaVendedor()
        CargaCobrador()
        CargaListaPrecio()
        CargaComboFormas()
        TabControl2.SelectedTabIndex = 0

        Limpiar()

        ' Quick edit takes priority over nuevo_registro. If codigocte is empty in either mode,
        ' nothing is pre-filled and the form stays blank.
        If edicion_rapida = True Then
            If codigocte <> "" Then
                Me.Text = "Cliente Edición"
                txtRutcte.Text = codigocte
                Consulta()

                ButtonItem3.Visible = False
                ButtonItem9.Visible = False
                txtDigcte.Enabled = False
            End If
        Else

            If nuevo_registro = True Then
                If codigocte <> "" Then
                    txtRutcte.Text = codigocte
                    txtDigcte.Enabled = True
                    txtRutcte.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub Limpiar()
        txtRutcte.Text = Nothing
        txtNomcte.Clear()
        txtCodcte.Text = Nothing
        txtDircte.Clear()
        TxtGircte.Clear()
        txtFoncte1.Clear()
        txtFoncte2.Clear()
        txtFaxcte1.Clear()
        txtEmacte.Clear()
        txtComent.Clear()
        nudPlapag.Value = 0
        TxtDiscred.Clear()
        TxtMaxcred.Clear()
        TxtUticred.Clear()
        CmbStatus.SelectedIndex = 0
        DTPFecsta.Value = Now
        TxtMotivo.Clear()
        ' Each combo falls back to -1 when it is empty, so a combo with 0 items ends with no
        ' selection instead of an out-of-range index.
        CmbCodPag.SelectedIndex = IIf(CmbCodPag.Items.Count > 0, 0, -1)
        CmbMedpag.SelectedIndex = IIf(CmbMedpag.Items.Count > 0, 0, -1)
        CmbCodlis.SelectedIndex = IIf(CmbCodlis.Items.Count > 0, 0, -1)
        CmbCodven.SelectedIndex = IIf(CmbCodven.Items.Count > 0, 0, -1)
        CmbCodcen.SelectedIndex = IIf(CmbCodcen.Items.Count > 0, 0, -1)
        CmbCobrador.SelectedIndex = IIf(CmbCobrador.Items.Count > 0, 0, -1)
        txtRutcte.Enabled = True
        txtDigcte.Enabled = True
        TabControl2.SelectedTabIndex = 0
        txtRutcte.Focus()
        TxtCiudad.Clear()
        TxtRegion.Clear()
        ' The comuna combo starts with no selection, unlike the other combos, which start on their
        ' first entry.
        CmbComcte.SelectedIndex = -1
        ButtonX1.Enabled = False
        ButtonX2.Enabled = False
        txtDigcte.Enabled = True
        txtRutcte.Focus()
        txtRutcte.Select()

        txtDigcte.Text = Nothing
        Me.Text = "PROVEEDORES"
        lblIngreso.Text = ""
        lblModificado.Text = ""
    End Sub
End Class
