''' <summary>
''' Edits the extra fields of one order line, held in the shared adicional_detalle row and read by
''' column name: discount percent and amount, alternate quantity and unit, cost center, analysis
''' code and expense item. It also shows the line's additional tax. Load fills the combos and copies
''' row values into the controls, keeping the loaded discount and quantity values in each control's
''' Tag. The validating handlers keep percent and amount consistent against pretot, and FormClosing
''' writes every field back to the row before calling the owner's actualiza_linea. When the owner is
''' FrmSolicitud, the discount and tax controls are hidden.
''' </summary>
Public Class FrmAdicional_LineaDetalleOC
    ''' <summary>
    ''' These are copied from adicional_detalle on load. pretot holds the line total (unit price
    ''' times quantity, rounded to whole units), and every percent-to-amount conversion uses it as
    ''' its base.
    ''' </summary>
    Dim row, porcdescuento, descuento, canalt, pretot As String
    Dim oConexion As New ClsConexion
    Private unCentro As UniNeg
    Private unImpAdi As ClsImpuestos
    Private unanalisis As AnalisisVenta
    Private unamedida As Unidades
    ''' <summary>
    ''' Upper limit for the discount percent, taken from the row's max_descuento column and enforced
    ''' only in TxtPorc_desc_Validating.
    ''' </summary>
    Dim maximo_descuento As Double
    Dim unArticulo As Articulos
    Dim unParametro As ParametrosInv
    ''' <summary>
    ''' Everything from the combo loading onward sits in one Try, so a failure shows its message and
    ''' leaves the remaining controls unset. The owner check after the Try still runs.
    ''' </summary>
    Private Sub FrmAdicional_LineaDetalle_Load(sender As Object, e As EventArgs) Handles Me.Load
        unCentro = New UniNeg(MdlVariables.StrCon)
        unImpAdi = New ClsImpuestos(MdlVariables.StrCon)
        unanalisis = New AnalisisVenta(MdlVariables.StrCon)
        unamedida = New Unidades(MdlVariables.StrCon)
        unArticulo = New Articulos(MdlVariables.StrCon)

        ' Leer must run before unidadAlternativa is tested below.
        unParametro = New ParametrosInv(StrCon)
        unParametro.Leer()

        Try
            unanalisis.Carga_Combo(CmbCodAna)
            unCentro.Carga_Combo(CmbCodUni)
            unamedida.Carga_Combo(cmbUniMedAlt)
            CargaAnalisis()
            row = adicional_detalle("row")
            porcdescuento = adicional_detalle("porcdescuento")
            descuento = adicional_detalle("descuento")
            canalt = adicional_detalle("canalt")

            ' Math.Round rounds halves to even, so preuni 1250.5 with cantidad 3 gives 3751.5,
            ' stored as 3752.
            pretot = Math.Round(CDbl(adicional_detalle("preuni")) * CDbl(adicional_detalle("cantidad")), 0)
            TxtImp_Adi.Text = adicional_detalle("porcadicional")
            TxtMon_Adi.Text = adicional_detalle("adicional")
            TxtPorc_desc.Text = porcdescuento
            TxtMont_desc.Text = descuento

            ' With the alternate-unit parameter at 0, the stored canalt is shown unchanged.
            ' Otherwise a zero canalt is replaced by cantidad times the article's factorAlt, e.g.
            ' cantidad 4 and factorAlt 12 show 48.
            If unParametro.unidadAlternativa = 0 Then
                TxtCant_alt.Text = canalt
            Else
                If CDec(canalt) = 0 Then
                    unArticulo.codbus = adicional_detalle("codbus")
                    unArticulo.Leer(False)
                    TxtCant_alt.Text = CDbl(adicional_detalle("cantidad")) * Convert.ToDouble(unArticulo.factorAlt)
                Else
                    TxtCant_alt.Text = canalt
                End If
            End If


            ' A unialt of 0 means no alternate unit was saved, so the article's own medalt is
            ' preselected.
            If adicional_detalle("unialt") = 0 Then
                unArticulo.codbus = adicional_detalle("codbus")
                unArticulo.Leer(False)
                cmbUniMedAlt.SelectedValue = unArticulo.medalt
            Else
                cmbUniMedAlt.SelectedValue = adicional_detalle("unialt")
            End If

            ' The Tags keep the loaded values; the Validated handler and FormClosing compare Text
            ' against Tag to detect an edit.
            TxtPorc_desc.Tag = TxtPorc_desc.Text
            TxtMont_desc.Tag = TxtMont_desc.Text
            maximo_descuento = adicional_detalle("max_descuento")

            If adicional_detalle("codana") = 0 Then
                CmbCodAna.SelectedIndex = -1
            Else
                CmbCodAna.SelectedValue = adicional_detalle("codana")
            End If


            ' Clearing the selection first makes the next assignment a selection change. That
            ' raises CmbCodUni_SelectedIndexChanged, which loads CmbItem for this unit before the
            ' item is selected further down.
            CmbCodUni.SelectedIndex = -1
            CmbCodUni.SelectedValue = CInt(adicional_detalle("codcen"))

            TxtCant_alt.Tag = TxtCant_alt.Text

            CmbCodAna.Tag = CmbCodAna.SelectedValue

            'Mostramos impuesto por linea
            unImpAdi.codigo = CInt(adicional_detalle("tip_impadi")).ToString
            If unImpAdi.Leer = True Then
                DescImpAdi.Text = unImpAdi.descripcion
            Else
                DescImpAdi.Text = "Sin Impuesto Adicional"
            End If
            CmbItem.SelectedValue = CInt(adicional_detalle("item"))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' Owner.Equals is called directly, so the form must be shown with an owner set.
        If Me.Owner.Equals(FrmSolicitud) Then
            TxtPorc_desc.Visible = False
            Label16.Visible = False
            LabelX2.Visible = False
            TxtMont_desc.Visible = False
            TxtImp_Adi.Visible = False
            LabelX5.Visible = False
            DescImpAdi.Visible = False
            TxtMon_Adi.Visible = False
            Label1.Visible = False
        End If
    End Sub
    Private Sub TxtCant_alt_Validated(sender As Object, e As EventArgs) Handles TxtCant_alt.Validated
    End Sub

    ''' <summary>
    ''' Empty text counts as 0. A percent above maximo_descuento raises an alert and reverts to the
    ''' Tag, clamped to the maximum if the Tag itself exceeds it. The amount is then round(pretot ×
    ''' percent / 100), and the percent is recomputed from that rounded amount so both fields agree:
    ''' pretot 3752 at 10% gives 375.2, which rounds to 375, and the percent becomes about 9.9947.
    ''' Any conversion error leaves the text as typed.
    ''' </summary>
    Private Sub TxtPorc_desc_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TxtPorc_desc.Validating

        Try
            If TxtPorc_desc.Text = "" Then
                TxtPorc_desc.Text = 0
            End If

            'Mira si el maximo no es superado
            If Convert.ToDouble(Convert.ToDecimal(TxtPorc_desc.Text)) > maximo_descuento Then
                MdlVariables.Alerta_Msgbox("Maximo descuento excedido", "Alerta")
                If IsNothing(TxtPorc_desc.Tag) Then
                    TxtPorc_desc.Text = 0
                Else
                    If TxtPorc_desc.Tag > maximo_descuento Then
                        TxtPorc_desc.Text = maximo_descuento
                    Else
                        TxtPorc_desc.Text = TxtPorc_desc.Tag
                    End If
                End If
            End If

            Dim prcdes As Decimal = TxtPorc_desc.Text

            TxtMont_desc.Text = Math.Round(CDbl(pretot) * Convert.ToDouble(prcdes / 100))
            If pretot <> 0 Then TxtPorc_desc.Text = (TxtMont_desc.Text / pretot) * 100

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' The amount is rounded to whole units and the percent is derived from it. Non-numeric text
    ''' restores the Tag value; the maximum-discount limit is applied only in the percent handler.
    ''' </summary>
    Private Sub TxtMont_desc_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TxtMont_desc.Validating
        Dim total_desc As Double
        Try
            Dim monto_desc As Double = Convert.ToDouble(TxtMont_desc.Text)
            monto_desc = Math.Round(monto_desc)
            TxtMont_desc.Text = monto_desc

            If pretot <> 0 Then TxtPorc_desc.Text = (monto_desc / pretot) * 100

        Catch ex As Exception
            TxtMont_desc.Text = TxtMont_desc.Tag
            Exit Sub
        End Try

    End Sub
    'Donde se asigna el valor de la grilla
    Private Sub TxtMont_desc_Validated(sender As Object, e As EventArgs) Handles TxtPorc_desc.Validated, TxtMont_desc.Validated

        If TxtMont_desc.Tag = TxtMont_desc.Text And TxtMont_desc.Tag = TxtMont_desc.Text Then
            Exit Sub
        End If
        TxtPorc_desc.Tag = TxtPorc_desc.Text
        TxtMont_desc.Tag = TxtMont_desc.Text

        adicional_detalle("porcdescuento") = Convert.ToDecimal(TxtPorc_desc.Text)
        adicional_detalle("descuento") = Convert.ToDecimal(TxtMont_desc.Text)

        'Mando la señal al padre para que este actualize los totales
        CType(Owner, FrmOrdendeCompra).actualiza_linea(True)

    End Sub

    ''' <summary>
    ''' Keyboard path through the form: TxtCant_alt, CmbCodUni, CmbCodAna, TxtPorc_desc,
    ''' TxtMont_desc, CmbItem, and then close. Escape closes from any box, which still commits the
    ''' fields through FormClosing.
    ''' </summary>
    Private Sub TxtCant_alt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCant_alt.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            CmbCodUni.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMont_desc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMont_desc.KeyPress

        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then

            CmbItem.Focus()

            e.Handled = True
        End If
    End Sub


    Private Sub TxtImp_Adi_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtImp_Adi.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            TxtMon_Adi.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMon_Adi_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMon_Adi.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            TxtPorc_desc.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A typed period is swallowed and a comma is sent in its place, so decimals are entered with a
    ''' comma separator.
    ''' </summary>
    Private Sub TxtPorc_desc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPorc_desc.KeyPress
        Dim c As Char = e.KeyChar

        If e.KeyChar = "."c Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            TxtMont_desc.Focus()

            e.Handled = True
        End If
    End Sub

    Private Sub FrmAdicional_LineaDetalle_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TxtCant_alt.Focus()
    End Sub

    ''' <summary>
    ''' Lists the conItem rows for the selected unit or for unit 0, plus a synthetic row with code
    ''' '0' for "no expense item", sorted by code. The synthetic row matches FormClosing's rule of
    ''' saving 0 when nothing is chosen.
    ''' </summary>
    Private Sub CargaComboItem()
        Using con As New SqlClient.SqlConnection(StrCon)
        con.Open()

        Dim consulta As String

        consulta = "  SELECT     codigo, descripcion"
        consulta = consulta & " FROM conItem"
        consulta = consulta & " WHERE (unineg = 0" & CInt(CmbCodUni.SelectedValue) & " OR unineg = 0)"
        consulta = consulta & " UNION ALL "
        consulta = consulta & " SELECT     '0' AS codigo, '(SIN ITEM DE GASTO)' AS descripcion"
        consulta = consulta & " ORDER BY 1"

        Try
            Dim adapt As New SqlClient.SqlDataAdapter(consulta, con)
            Dim dt As New DataTable("Item")
            adapt.Fill(dt)

            With CmbItem
                .DataSource = dt
                .DisplayMember = "descripcion"
                .ValueMember = "codigo"
            End With
            con.Close()
            con.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        End Using
    End Sub

    Private Sub CargaAnalisis()
    End Sub

    ''' <summary>
    ''' Selects the Contabilidad database through oConexion, then fills CmbCodUni from CentroCosto.
    ''' Failures are logged through MdlVariables.Log instead of shown directly.
    ''' </summary>
    Private Sub CargaCC()
        oConexion.BDD_("Contabilidad")
        Dim con As New SqlClient.SqlConnection(StrCon)
        con.Open()

        Dim consulta As String
        consulta = "SELECT [codcen],[nomcen] FROM [CentroCosto] ORDER BY codcen"

        Try
            Dim adapt As New SqlClient.SqlDataAdapter(consulta, con)
            Dim dt As New DataTable("CentroCosto")
            adapt.Fill(dt)

            With CmbCodUni
                .DataSource = dt
                .DisplayMember = "nomcen"
                .ValueMember = "codcen"
            End With
            con.Close()
            con.Dispose()

        Catch ex As Exception
            MdlVariables.Log(MdlVariables.dirdellog, String.Format("ERROR – ‘{0}’", "al cargar combo" & ex.Source), Me.Name & " " & ex.StackTrace.ToString, True, MessageBoxIcon.Warning, "Alerta", True)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Every close path, whether Escape, Enter on the item combo or the window's close box, runs
    ''' through here, so this is where all fields reach adicional_detalle. If the amount differs
    ''' from its Tag, the percent is recomputed from it before both are stored.
    ''' </summary>
    Private Sub FrmAdicional_LineaDetalle_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If TxtMont_desc.Tag <> TxtMont_desc.Text And TxtMont_desc.Tag <> TxtMont_desc.Text Then
            'Calculando porcentaje del nuevo monto
            If pretot <> 0 Then TxtPorc_desc.Text = (TxtMont_desc.Text / pretot) * 100
            adicional_detalle("porcdescuento") = Convert.ToDecimal(TxtPorc_desc.Text)
            adicional_detalle("descuento") = Convert.ToDecimal(TxtMont_desc.Text)

            TxtPorc_desc.Tag = TxtPorc_desc.Text
            TxtMont_desc.Tag = TxtMont_desc.Text

        End If

        ' The box exposes a Value property; setting it to 0 keeps Convert.ToDecimal from failing
        ' on empty text.
        If TxtCant_alt.Text.Trim = "" Then
            TxtCant_alt.Value = 0
        End If
        adicional_detalle("canalt") = Convert.ToDecimal(TxtCant_alt.Text)

        If IsNothing(cmbUniMedAlt.SelectedValue) Then
            adicional_detalle("unialt") = 0
        Else
            adicional_detalle("unialt") = cmbUniMedAlt.SelectedValue
        End If

        adicional_detalle("codcen") = IIf(IsNothing(CmbCodUni.SelectedValue), 0, CmbCodUni.SelectedValue)

        ' A null value and index -1 are both saved as 0, the same value Load treats as "no
        ' selection".
        If IsNothing(CmbCodAna.SelectedValue) Or CmbCodAna.SelectedIndex = -1 Then
            adicional_detalle("codana") = 0
        Else
            adicional_detalle("codana") = CmbCodAna.SelectedValue
        End If
        If IsNothing(CmbItem.SelectedValue) Or CmbItem.SelectedIndex = -1 Then
            adicional_detalle("item") = 0
        Else
            adicional_detalle("item") = CmbItem.SelectedValue
        End If

        ' Only these two owner forms get their line refreshed.
        If Me.Owner.Equals(FrmOrdendeCompra) Then
            CType(Owner, FrmOrdendeCompra).actualiza_linea(True)
        ElseIf Me.Owner.Equals(FrmSolicitud) Then
            CType(Owner, FrmSolicitud).actualiza_linea(True)

        End If

    End Sub

    Private Sub TxtCodcen_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            CmbCodAna.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCodAna_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            TxtImp_Adi.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCodUni_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) Then
            CmbCodAna.Focus()
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter in a combo box moves focus forward along the same path the KeyPress handlers use for
    ''' text boxes.
    ''' </summary>
    Private Sub CmbCodUni_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles CmbCodUni.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then
            CmbCodAna.Focus()
        End If
    End Sub

    Private Sub CmbCodAna_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles CmbCodAna.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPorc_desc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The item combo is the last stop, so Enter as well as Escape closes the form and commits the
    ''' line.
    ''' </summary>
    Private Sub CmbItem_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles CmbItem.PreviewKeyDown
        If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Enter Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Only numeric values reload the item list, which skips empty selections such as the -1 reset
    ''' in Load.
    ''' </summary>
    Private Sub CmbCodUni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCodUni.SelectedIndexChanged
        If IsNumeric(CmbCodUni.SelectedValue) Then
            CargaComboItem()
        End If
    End Sub

    Private Sub CmbCodAna_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCodAna.SelectedIndexChanged
    End Sub


End Class
