''' <summary>
''' Edits the extra fields of one document line held in the shared adicional_detalle collection:
''' discount percentage and amount, an alternate quantity, the codcen and codana codes, and the
''' additional tax. Load copies the values into the controls and keeps each starting text in the
''' control's Tag. The discount handlers keep percentage and amount consistent against pretot and
''' write changes back. Closing writes the remaining fields back. Both paths call
''' actualiza_linea(True) on the owner, so the form must be shown with a FrmDocumentos as Owner.
''' </summary>
Public Class FrmAdicional_LineaDetalle
    Dim row As String
    Dim porcdescuento, descuento, canalt, pretot As String
    Dim oConexion As New ClsConexion
    Dim unCentro As UniNeg
    Dim unImpAdi As ClsImpuestos
    Dim unanalisis As AnalisisVenta
    Dim maximo_descuento As Double
    Private Sub FrmAdicional_LineaDetalle_Load(sender As Object, e As EventArgs) Handles Me.Load
        unCentro = New UniNeg(StrCon)
        unImpAdi = New ClsImpuestos(StrCon)
        unanalisis = New AnalisisVenta(StrCon)
        Try
            ' The combos are filled before their SelectedValue is set further down; otherwise the
            ' stored codes would find no matching item.
            Call unanalisis.Carga_Combo(CmbCodAna)
            Call unCentro.Carga_Combo(CmbCodUni)

            row = adicional_detalle.Item("row")
            porcdescuento = adicional_detalle.Item("porcdescuento")
            descuento = adicional_detalle.Item("descuento")
            canalt = adicional_detalle.Item("canalt")
            ' pretot is unit price times quantity, rounded to whole units and held as a String.
            ' For example, 1250.4 × 3 = 3751.2 gives "3751". The later arithmetic on it relies on
            ' implicit conversion.
            pretot = Math.Round(adicional_detalle.Item("preuni") * adicional_detalle.Item("cantidad"), 0)

            TxtImp_Adi.Text = adicional_detalle.Item("porcadicional")
            TxtMon_Adi.Text = adicional_detalle.Item("adicional")
            TxtPorc_desc.Text = porcdescuento
            TxtMont_desc.Text = descuento
            TxtCant_alt.Text = canalt

            ' The Tags keep the last accepted values, so validation can restore them and closing
            ' can detect an amount change.
            TxtPorc_desc.Tag = TxtPorc_desc.Text
            TxtMont_desc.Tag = TxtMont_desc.Text
            maximo_descuento = adicional_detalle.Item("max_descuento")
            ' A codana of 0 means no analysis and is shown as no selection; closing writes 0 back
            ' for that case.
            If adicional_detalle.Item("codana") = 0 Then CmbCodAna.SelectedIndex = -1 Else CmbCodAna.SelectedValue = adicional_detalle.Item("codana")
            CmbCodUni.SelectedValue = adicional_detalle.Item("codcen")
            TxtCant_alt.Tag = TxtCant_alt.Text
            CmbCodAna.Tag = CmbCodAna.SelectedValue
            unImpAdi.codigo = CInt(adicional_detalle.Item("tip_impadi"))
            ' If the tax code is not found, the label shows the fallback text instead of a
            ' description.
            If unImpAdi.Leer Then DescImpAdi.Text = unImpAdi.descripcion Else DescImpAdi.Text = "Sin Impuesto Adicional"
        Catch ex As Exception
            ' Any failure only shows its message, which can leave the controls partly filled.
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Private Sub TxtCant_alt_Validated(sender As Object, e As EventArgs) Handles TxtCant_alt.Validated

    End Sub

    Private Sub TxtPorc_desc_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TxtPorc_desc.Validating
        Try
            ' An empty box counts as 0 so the conversions below do not throw.
            If TxtPorc_desc.Text = "" Then TxtPorc_desc.Text = 0
            ' Above the maximum, the text falls back to the Tag value, capped at maximo_descuento,
            ' or to 0 without a Tag. For example, with a maximum of 10 and a Tag of "15", the text
            ' becomes 10.
            If Convert.ToDouble(Convert.ToDecimal(TxtPorc_desc.Text)) > maximo_descuento Then
                Alerta_Msgbox("Maximo descuento excedido", "Alerta")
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
            Dim uValor As Decimal = CDec(TxtPorc_desc.Text)
            If TxtPorc_desc.Text = "" Then TxtPorc_desc.Text = 0

            ' The amount is pretot times the percentage over 100, rounded to whole units. For
            ' example, 10% of 3751 gives 375.1, which becomes 375.
            TxtMont_desc.Text = Math.Round(pretot * Decimal.Divide(uValor, 100))
            ' The percentage is recomputed from the rounded amount so both agree: 375 / 3751 × 100
            ' ≈ 9.997. e.Cancel is never set, so focus always leaves. Errors are swallowed and
            ' leave the text as typed.
            If pretot <> 0 Then TxtPorc_desc.Text = (TxtMont_desc.Text / pretot) * 100

        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtMont_desc_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TxtMont_desc.Validating
        Try
            ' If the typed amount cannot be converted, the catch restores the Tag value.
            Dim uValor As Double = Convert.ToDouble(TxtMont_desc.Text)
            uValor = Math.Round(uValor)
            ' The percentage follows from the amount as typed. For example, 500 on 3751 gives
            ' about 13.33. This path does not compare the result with maximo_descuento.
            If pretot <> 0 Then TxtPorc_desc.Text = (TxtMont_desc.Text / pretot) * 100
        Catch ex As Exception
            TxtMont_desc.Text = TxtMont_desc.Tag
        End Try
    End Sub

    Private Sub TxtMont_desc_Validated(sender As Object, e As EventArgs) Handles TxtPorc_desc.Validated, TxtMont_desc.Validated
        ' This handler is shared by both boxes. It exits when the amount text still equals its
        ' Tag. A percentage edit changes the amount during Validating, so it gets past this check.
        If TxtMont_desc.Tag = TxtMont_desc.Text = True And TxtMont_desc.Tag = TxtMont_desc.Text = True Then
            Exit Sub
        End If
        ' The Tags are refreshed before the write-back, so the closing handler sees no pending
        ' amount change afterwards.
        TxtPorc_desc.Tag = TxtPorc_desc.Text
        TxtMont_desc.Tag = TxtMont_desc.Text

        adicional_detalle.Item("porcdescuento") = Convert.ToDecimal(TxtPorc_desc.Text)
        adicional_detalle.Item("descuento") = Convert.ToDecimal(TxtMont_desc.Text)
        DirectCast(Me.Owner, FrmDocumentos).actualiza_linea(True)

    End Sub


    Private Sub TxtCant_alt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCant_alt.KeyPress
        ' Escape closes the form, and FormClosing still writes the values back.
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            ' The Enter chain runs TxtCant_alt → CmbCodUni → CmbCodAna → TxtPorc_desc →
            ' TxtMont_desc, where Enter closes.
            CmbCodUni.Focus()
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMont_desc_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMont_desc.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            Me.Close()
            e.Handled = True
        End If
    End Sub

    Private Sub TxtImp_Adi_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtImp_Adi.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            TxtMon_Adi.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMon_Adi_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMon_Adi.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            TxtPorc_desc.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TxtPorc_desc_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPorc_desc.KeyPress
        Dim letra As Char = e.KeyChar
        ' A typed dot is swallowed and a comma is sent instead, so the percentage uses a comma as
        ' its decimal separator for the culture-dependent conversions.
        If e.KeyChar = "." Then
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
        ' Focus starts on the alternate quantity, the first field of the Enter chain.
        TxtCant_alt.Focus()
    End Sub

    Private Sub CargaAnalisis()
    End Sub
    ''' <summary>
    ''' Fills CmbCodUni from CentroCosto, with nomcen as the display and codcen as the value.
    ''' BDD_("Contabilidad") runs before the connection is opened from StrCon. Errors are sent to
    ''' Log.
    ''' </summary>
    Private Sub CargaCC()
        oConexion.BDD_("Contabilidad")
        Dim cnx As New SqlClient.SqlConnection(StrCon)
        cnx.Open()
        Dim SQLStr As String = "SELECT [codcen],[nomcen] FROM [CentroCosto] ORDER BY codcen"
        Try
            Dim dad As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(SQLStr, cnx)
            Dim datos As DataTable = New DataTable("CentroCosto")
            dad.Fill(datos)

            With CmbCodUni
                .DataSource = datos
                .DisplayMember = "nomcen"
                .ValueMember = "codcen"
            End With

            cnx.Close()
            cnx.Dispose()
        Catch ex As Exception
            Log(dirdellog, (String.Format("ERROR – ‘{0}’", "al cargar combo" & ex.Source)), Me.Name & " " & ex.StackTrace.ToString(), True, MessageBoxIcon.Exclamation, "Alerta", True)
        End Try
    End Sub

    Private Sub FrmAdicional_LineaDetalle_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' When the amount differs from its Tag, for example after it was typed and the form was
        ' closed with Escape, the percentage is recomputed and both values are stored before
        ' closing.
        If TxtMont_desc.Tag <> TxtMont_desc.Text = True And TxtMont_desc.Tag <> TxtMont_desc.Text = True Then
            If pretot <> 0 Then TxtPorc_desc.Text = (TxtMont_desc.Text / pretot) * 100
            adicional_detalle.Item("porcdescuento") = Convert.ToDecimal(TxtPorc_desc.Text)
            adicional_detalle.Item("descuento") = Convert.ToDecimal(TxtMont_desc.Text)
            TxtPorc_desc.Tag = TxtPorc_desc.Text
            TxtMont_desc.Tag = TxtMont_desc.Text
        End If

        ' TxtCant_alt exposes Value, and an empty text is set to 0 first so the Decimal conversion
        ' does not throw.
        If TxtCant_alt.Text.Trim = "" Then TxtCant_alt.Value = 0

        adicional_detalle.Item("canalt") = Convert.ToDecimal(TxtCant_alt.Text)
        ' A missing centre selection is stored as 0.
        adicional_detalle.Item("codcen") = IIf(IsNothing(CmbCodUni.SelectedValue), 0, CmbCodUni.SelectedValue)
        ' No analysis is stored as 0, which Load reads back as no selection.
        If IsNothing(CmbCodAna.SelectedValue) Or CmbCodAna.SelectedIndex = -1 Then
            adicional_detalle.Item("codana") = 0
        Else

            adicional_detalle.Item("codana") = CmbCodAna.SelectedValue
        End If

        ' The owner recalculates the line on every close, even when nothing changed.
        DirectCast(Me.Owner, FrmDocumentos).actualiza_linea(True)
    End Sub

    Private Sub TxtCodcen_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            CmbCodAna.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCodAna_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            TxtImp_Adi.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCodUni_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) Then
            CmbCodAna.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCodUni_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles CmbCodUni.PreviewKeyDown
        ' Enter is caught in PreviewKeyDown on the combos to move focus forward.
        If e.KeyCode = Keys.Enter Then CmbCodAna.Focus()
    End Sub

    Private Sub CmbCodAna_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles CmbCodAna.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then TxtPorc_desc.Focus()
    End Sub

    Private Sub DescImpAdi_Click(sender As Object, e As EventArgs) Handles DescImpAdi.Click
        ' The additional tax of the line is picked in ayuImpAdicional, which returns its code in codigoadi.
        codigoadi = ""
        Using ayu As New ayuImpAdicional
            ayu.ShowDialog(Me)
        End Using
        If String.IsNullOrEmpty(codigoadi) Then Exit Sub
        ' The code is stored as returned. The label is updated only when Leer finds it.
        adicional_detalle.Item("tip_impadi") = codigoadi
        unImpAdi.codigo = CInt(codigoadi)
        If unImpAdi.Leer Then DescImpAdi.Text = unImpAdi.descripcion
    End Sub

    Private Sub TxtMont_desc_ValueChanged(sender As Object, e As EventArgs) Handles TxtMont_desc.ValueChanged

    End Sub
End Class
