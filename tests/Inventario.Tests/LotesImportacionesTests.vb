Imports System.Windows.Forms
Imports Inventario

''' <summary>
''' Requests of an article in Generar OC, a receipt loaded from its order, lots from receipt to
''' count closing, an import from creation to payment and the rate it proposes, and designers opened
''' one after another.
''' </summary>
Public Class LotesImportacionesTests

    Public Sub New()
        BaseDeDatos.Preparar()
        ' The two fixed articles are recreated before each test: LIT-01 carries sistema 'LOTE',
        ' LIT-02 does not.
        SqlEjecutar(StrCon, "DELETE FROM InvArticulos WHERE codbus IN ('LIT-01', 'LIT-02')")
        SqlEjecutar(StrCon, "INSERT INTO InvArticulos (codbus, codfam, codart, nomart, coduni, activo, sistema) VALUES ('LIT-01', '91', '1', 'REACTIVO', 1, 1, 'LOTE'), ('LIT-02', '91', '2', 'VALVULA', 1, 1, '')")
    End Sub

    ''' <summary>Saves document coddoc/numinv of warehouse bod (any earlier one is removed); lines are (codbus, cantidad, lote, vencimiento).</summary>
    Private Shared Function Documento(coddoc As Integer, numinv As Long, bod As Integer, ParamArray lineas()() As Object) As ClsEncabezado
        ' Header, lines and lot records of the same document are removed first, so a test can run
        ' again with the same numbers.
        SqlEjecutar(StrCon, "DELETE FROM invEncabezado WHERE coddoc = @c AND numinv = @n", "@c", coddoc, "@n", numinv)
        SqlEjecutar(StrCon, "DELETE FROM invDetalle WHERE coddoc = @c AND numinv = @n", "@c", coddoc, "@n", numinv)
        SqlEjecutar(StrCon, "DELETE FROM invLotesSeries WHERE coddoc = @c AND numinv = @n", "@c", coddoc, "@n", numinv)
        Dim enc As New ClsEncabezado(StrCon) With {.coddoc = CStr(coddoc), .numinv = CStr(numinv), .fecdoc = Today.ToShortDateString, .codbod = CStr(bod), .rutcte = "76555444", .tipo = "2", .aprobacion = "1"}
        Dim t As DataTable = ClsEncabezado.TablaDetalle()
        For Each l As Object() In lineas
            t.Rows.Add(t.NewRow)
            ' ItemArray follows the column order of TablaDetalle: the code is second, the quantity
            ' fifth and the unit price, always 1000, sixth.
            t.Rows(t.Rows.Count - 1).ItemArray = New Object() {Nothing, l(0), Nothing, Nothing, l(1), 1000D}
            ' Only four-element lines carry a lot and an expiry date.
            If l.Length > 2 Then t.Rows(t.Rows.Count - 1)("lote") = l(2) : t.Rows(t.Rows.Count - 1)("fechaVencimiento") = l(3)
        Next
        Assert.True(enc.Grabar(t))
        Return enc
    End Function

    Private Shared Function Saldo(lote As String) As Decimal
        ' Balances are added up over the rows with coddoc 1 and 4 for that lot of LIT-01: a
        ' receipt of 10 from which 4 are consumed leaves 6.
        Return CDec(SqlValor(StrCon, "SELECT SUM(saldo) FROM invLotesSeries WHERE codbus = 'LIT-01' AND coddoc IN (1, 4) AND lote = @l", "@l", lote))
    End Function

    <Fact>
    Public Sub Generar_OC_lista_las_solicitudes_del_articulo()
        ' Document 8 holds a request for 7 of LIT-02.
        Documento(8, 930001, 1, New Object() {"LIT-02", 7D})
        Dim generar As FrmGenerarOC = Global.Inventario.My.MyProject.Forms.FrmGenerarOC
        generar.Show()
        ' The lookup reads the global codigoart when it opens, so it is set first.
        codigoart = "LIT-02"
        Using ayu As New ayuSolicitudesOC
            ayu.Show()
            Assert.Equal(1, ayu.dgvAyuda.Rows.Count)
            Assert.Equal("CONSUMO INTERNO", ayu.dgvAyuda.Rows(0).Cells("tipo").Value)
            Assert.Equal(7D, CDec(ayu.dgvAyuda.Rows(0).Cells("salcan").Value))
        End Using
        generar.Close()
    End Sub

    <Fact>
    Public Sub Recepcion_cargada_desde_la_orden_toma_su_proveedor()
        ' Document 6 is the order from which the receipt is loaded.
        Documento(6, 930002, 1, New Object() {"LIT-02", 4D})
        Using f As New FrmEntrada
            f.Show()
            f.txtDocref.Text = "930002"
            ' The reference loads the order's supplier and its single line.
            f.btnReferencia.PerformClick()
            Assert.Equal("76555444", f.txtRutcte.Text)
            Assert.Equal(1, CType(f.dgvDetalle.DataSource, DataTable).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Lotes_se_reciben_se_consumen_y_se_cierran_en_la_toma()
        Const bod As Integer = 931
        ' Warehouse 931 and every stock and lot row of LIT-01 are reset, so the balances below
        ' start from these documents only.
        SqlEjecutar(StrCon, "DELETE FROM InvBodega WHERE codbod = @b", "@b", bod)
        SqlEjecutar(StrCon, "INSERT INTO InvBodega (codbod, nombod) VALUES (@b, 'BODEGA LOTES')", "@b", bod)
        SqlEjecutar(StrCon, "DELETE FROM InvStock WHERE codbus = 'LIT-01'")
        SqlEjecutar(StrCon, "DELETE FROM invLotesSeries WHERE codbus = 'LIT-01'")
        ' L-A brings 10 expiring in 2031 and L-B brings 5 expiring in 2030.
        Documento(1, 930003, bod, New Object() {"LIT-01", 10D, "L-A", "31-12-2031"}, New Object() {"LIT-01", 5D, "L-B", "30-06-2030"})
        Dim consumo As ClsEncabezado = Documento(2, 930004, bod, New Object() {"LIT-01", 4D, "L-A", ""})
        Assert.Equal(6D, Saldo("L-A"))
        ' Saving the consumption again takes the lot once, not twice.
        consumo.Grabar(consumo.LeerDetalle())
        Assert.Equal(6D, Saldo("L-A"))
        ' A lot never received in this warehouse does not exist.
        Assert.False(ClsLotesSeries.Existe(StrCon, "LIT-01", bod, "L-Z"))
        Using ayu As New AyuConsultaSeriesLotes With {.CODBUS = "LIT-01"}
            ayu.Show()
            Assert.Equal(2, ayu.dgvAyuda.Rows.Count)
        End Using

        ' The count finds 8 of 11: the shortage of 3 is taken from the lot that expires first.
        Using toma As New FrmTomaInventario
            toma.Show()
            toma.CmbCodbod.SelectedValue = bod
            ' Lots hold 6 + 5 = 11 and the count finds 8; the shortage of 3 comes from L-B
            ' (expiring in 2030), which drops from 5 to 2, while L-A keeps 6.
            toma.AgregarLinea("LIT-01", 8D)
            Dim docs = toma.CerrarToma()
            Assert.Equal(2D, Saldo("L-B"))
            ' CerrarToma's first item is the consumption document it created; with CONSALDO 1 the
            ' lookup shows the single CONS row that took the lot.
            Using lotes As New ayuCierreToma_Lotes With {.CODBUS = "LIT-01", .NUMDOC = CInt(toma.txtCodtoma.Text), .CODBOD = bod, .CONSALDO = 1}
                lotes.Show()
                Assert.Equal(1, lotes.dgvAyuda.Rows.Count)
                Assert.Equal("CONS", lotes.dgvAyuda.Rows(0).Cells("codDoc").Value)
                Assert.Equal("L-B", lotes.dgvAyuda.Rows(0).Cells("lote").Value)
                Assert.Equal(docs.Item1, CInt(lotes.dgvAyuda.Rows(0).Cells("numDoc").Value))
            End Using
        End Using
    End Sub

    ''' <summary>Movimientos Internos moves the lot to the destination, where its consumption asks nothing.</summary>
    <Fact>
    Public Sub Lote_traspasado_se_consume_en_la_bodega_de_destino_sin_preguntar()
        Const origen As Integer = 932, destino As Integer = 933
        SqlEjecutar(StrCon, "DELETE FROM InvBodega WHERE codbod IN (932, 933)")
        SqlEjecutar(StrCon, "INSERT INTO InvBodega (codbod, nombod) VALUES (932, 'ORIGEN LOTES'), (933, 'DESTINO LOTES')")
        SqlEjecutar(StrCon, "DELETE FROM invLotesSeries WHERE codbus = 'LIT-01'")
        ' The transfer and consumption numbers used below are cleared, so both forms save new
        ' documents.
        SqlEjecutar(StrCon, "DELETE FROM invEncabezado WHERE (coddoc = 3 AND numinv = 930009) OR (coddoc = 2 AND numinv = 930010)")
        Documento(1, 930008, origen, New Object() {"LIT-01", 6D, "L-T", "31-12-2031"})
        Dim preguntas As Integer = 0
        ' One timer serves both forms: it closes any modal box and counts the lot-missing
        ' questions.
        Using reloj As New Timer With {.Interval = 100}, traspaso As New FrmTraspaso, consumo As New FrmConsumo
            AddHandler reloj.Tick, Sub()
                                       Dim caja = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                       If TypeOf caja Is FrmLoteNoExiste Then preguntas += 1
                                       caja?.Close()
                                   End Sub
            reloj.Start()
            ' The transfer is saved first, so lot L-T is already in the destination when the
            ' consumption is saved there.
            For Each f As FrmDocumentoInventario In New FrmDocumentoInventario() {traspaso, consumo}
                f.Show()
                f.txtNuminv.Text = If(f Is traspaso, "930009", "930010")
                f.CmbCodbod.SelectedValue = If(f Is traspaso, origen, destino)
                f.CmbBoddes.SelectedValue = destino
                Dim t = CType(f.dgvDetalle.DataSource, DataTable)
                ' The transfer moves all 6 units; the consumption takes 4 in the destination.
                t.Rows.Add(Nothing, "LIT-01", Nothing, Nothing, If(f Is traspaso, 6D, 4D), 1000D)
                If f Is consumo Then
                    t.Rows(0)("lote") = "L-T"
                    ' The end-edit handler runs after the lot is typed, so the lot is checked in
                    ' the destination warehouse.
                    GetType(DataGridView).GetMethod("OnCellEndEdit", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                        .Invoke(f.dgvDetalle, {New DataGridViewCellEventArgs(f.dgvDetalle.Columns("lote").Index, 0)})
                End If
                f.btnGrabar.PerformClick()
            Next
        End Using
        Assert.Equal(0, preguntas)
        ' The origin is left at 0 and the destination at 6 − 4 = 2.
        Assert.Equal(0D, CDec(SqlValor(StrCon, "SELECT SUM(saldo) FROM invLotesSeries WHERE codbus = 'LIT-01' AND codbod = @b AND lote = 'L-T'", "@b", origen)))
        Assert.Equal(2D, CDec(SqlValor(StrCon, "SELECT SUM(saldo) FROM invLotesSeries WHERE codbus = 'LIT-01' AND codbod = @b AND lote = 'L-T'", "@b", destino)))
    End Sub

    <Fact>
    Public Sub Importacion_se_crea_se_busca_se_asocia_a_orden_y_recepcion_y_se_paga()
        For Each t As String In {"invImportEnc", "invImportDet", "InvImportAnexos"}
            SqlEjecutar(StrCon, "DELETE FROM " & t & " WHERE nimport IN (9301, 9302)")
        Next
        Documento(6, 930005, 1, New Object() {"LIT-02", 15D})
        Using f As New FrmImportaciones
            f.Show()
            ' 9302 is created first, so 9301 is the import open when the loop ends.
            For Each n As Integer In {9302, 9301}
                f.btnNuevo.PerformClick()
                f.txtNimport.Text = n.ToString : f.txtRut.Text = "76555444" : f.txtParidad.Text = "800"
                f.Detalle().Rows.Add("LIT-02", Nothing, 1, 10D, 5D) : f.Detalle().Rows.Add("LIT-01", Nothing, 1, 5D, 10D)
                f.Anexos().Rows.Add(1, 55, 76555444, 20000D, Today)
                Assert.Equal("", f.Grabar())
            Next
            ' The two lines are worth the same (10 × 5 and 5 × 10), so the 20000 annex is split
            ' into 10000 for each; with rate 800, LIT-02's unit cost comes to 5 × 800 + 10000 / 10
            ' = 5000.
            Assert.Equal(5000D, CDec(SqlValor(StrCon, "SELECT costoUniFin FROM invImportDet WHERE nimport = 9301 AND numlinea = 1")))
            Assert.Equal(1, f.Detalle().Select("codigo = 'LIT-01' AND asigGastoAnex = 10000").Length)
            ' Lista filters by date range and supplier; the final -1 leaves the state unfiltered.
            Assert.Equal(1, FrmImportaciones.Lista(Today, Today, "76555444", "", -1).Select("nimport = 9301").Length)

            ' A receipt cannot be linked before the order is.
            Assert.Equal("Debe asociar la Orden de Compra de la importación", f.AsociarRecepcion(930006))
            Assert.Equal("", f.AsociarOC(930005))
            Assert.True(f.Abrir(9302))
            ' An order linked to one import is refused for another.
            Assert.Equal("La Orden de Compra N° 930005 ya es de la importación N° 9301", f.AsociarOC(930005))
            Assert.True(f.Abrir(9301))
            Documento(1, 930006, 1, New Object() {"LIT-02", 15D})
            Assert.Equal("La Recepción N° 930006 no es de la Orden de Compra N° 930005", f.AsociarRecepcion(930006))
            ' Once the receipt references order 6/930005, it can be linked to the import.
            SqlEjecutar(StrCon, "UPDATE invEncabezado SET tipref1 = 6, docref1 = 930005 WHERE coddoc = 1 AND numinv = 930006")
            Assert.Equal("", f.AsociarRecepcion(930006))
            Assert.Equal("", f.Pagar())
            ' Paying a second time is refused.
            Assert.Equal("La importación N° 9301 ya está pagada", f.Pagar())
            Assert.Equal(1, FrmImportaciones.Lista(Today, Today, "", "", 2).Select("nimport = 9301 AND numrecepcion = 930006 AND pagado = 1").Length)
        End Using
    End Sub

    ''' <summary>
    ''' An import line saved again on the same object is updated, not inserted a second time; a
    ''' header or line that another object inserts again is reported as not saved.
    ''' </summary>
    <Fact>
    Public Sub Linea_de_importacion_grabada_de_nuevo_se_actualiza()
        SqlEjecutar(StrCon, "DELETE FROM invImpDetalle WHERE nimport = 9310")
        SqlEjecutar(StrCon, "DELETE FROM invImpEncabezado WHERE nimport = 9310")
        Dim imp As New ClsImportacion(StrCon) With {.nimport = 9310, .numerolinea = 1, .codbus = "LIT-01", .cantidad = 2, .fechaemision = Today}
        ' A second object with the same import number and line, to try a duplicate insert.
        Dim otra As New ClsImportacion(StrCon) With {.nimport = 9310, .numerolinea = 1, .codbus = "LIT-01", .cantidad = 7, .fechaemision = Today}
        CerrandoCajas(Sub()
                          Assert.True(imp.GrabarEncabezado())
                          Assert.True(imp.GrabarDetalle())
                          ' Saving the line again on the same object updates its quantity, so the
                          ' table ends with 5, not 7.
                          imp.cantidad = 5
                          Assert.True(imp.GrabarDetalle())
                          Assert.False(otra.GrabarEncabezado())
                          Assert.False(otra.GrabarDetalle())
                      End Sub)
        Assert.Equal(5D, CDec(SqlValor(StrCon, "SELECT cantidad FROM invImpDetalle WHERE nimport = 9310")))
    End Sub

    ''' <summary>Opens the designer of documento from Utilidades, answering respuesta to each box it shows; returns the last box's title.</summary>
    Private Shared Function Disenar(documento As String, respuesta As DialogResult) As String
        Dim titulo As String = Nothing
        ' The timer answers each modal box by setting DialogResult, which closes it, and keeps its
        ' title; Using disposes the menu form afterwards.
        Using reloj As New Timer With {.Interval = 100}, menu As New FrmMenuPrincipal
            AddHandler reloj.Tick, Sub()
                                       Dim caja = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                       If caja IsNot Nothing Then titulo = caja.Text : caja.DialogResult = respuesta
                                   End Sub
            reloj.Start()
            ' The document is reached through the Utilidades > Diseño de Documentos menu path.
            Dim diseno = menu.MenuPrincipal.Items.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = "Utilidades").DropDownItems.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = "Diseño de Documentos")
            diseno.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = documento).PerformClick()
        End Using
        Return titulo
    End Function

    ''' <summary>No to a blank template from the menu leaves no designer open, no error and no template.</summary>
    <Fact>
    Public Sub Disenador_sin_plantilla_no_se_abre_si_no_se_quiere_una_en_blanco()
        ' Removing the Traspaso template makes the menu ask whether to start a blank one.
        SqlEjecutar(StrCon, "DELETE FROM VenFormatos WHERE nombre_archivo = 'plantillaTRA'")
        Assert.Equal("Confirmación", Disenar("Traspaso", DialogResult.No))
        Assert.Empty(Application.OpenForms.OfType(Of FrmDiseñadorDocumentos))
        Assert.Equal(0, CInt(SqlValor(StrCon, "SELECT COUNT(*) FROM VenFormatos WHERE nombre_archivo = 'plantillaTRA'")))
    End Sub

    ''' <summary>An import, also a new one after Nuevo, proposes the rate Ventas &gt; Monedas keeps for its currency on its issue date.</summary>
    <Fact>
    Public Sub Importacion_propone_la_paridad_de_su_moneda_en_su_fecha()
        SqlEjecutar(StrCon, "DELETE FROM ConMonedas WHERE codmon = 93; DELETE FROM venParidades WHERE codmon = 93")
        SqlEjecutar(StrCon, "INSERT INTO ConMonedas (codmon, nommon, sigmon, mandec) VALUES (93, 'DOLAR IMPORTACION', 'US$', 2)")
        ' Rates sit in one row per currency, year and day, with one column per month: mes03 on day
        ' 5 is 5 March 2024.
        SqlEjecutar(StrCon, "INSERT INTO venParidades (codmon, [año], dia, mes03) VALUES (93, 2024, 5, 950.25)")
        Using f As New FrmImportaciones
            f.Show()
            f.btnNuevo.PerformClick()
            f.CmbMoneda.SelectedValue = 93
            f.dtpFemision.Value = New Date(2024, 3, 5)
            Assert.Equal("950,25", f.txtParidad.Text)
            f.dtpFemision.Value = New Date(2024, 3, 6)
            ' With no row for 6 March the proposed rate falls back to 1.
            Assert.Equal("1", f.txtParidad.Text)
            ' The month column is built from today's date; in April it would be mes04.
            SqlEjecutar(StrCon, "INSERT INTO venParidades (codmon, [año], dia, mes" & Today.ToString("MM") & ") VALUES (93, @a, @d, 990)", "@a", Today.Year, "@d", Today.Day)
            f.dtpFemision.Value = Today
            f.btnNuevo.PerformClick()
            Assert.Equal("990", f.txtParidad.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Disenadores_abiertos_uno_tras_otro_guardan_solo_su_plantilla()
        ' A blank report's bytes are stored as both templates.
        Dim plantilla() As Byte = New Stimulsoft.Report.StiReport().SaveToByteArray()
        For Each nombre As String In {"plantillaPE", "plantillaCON"}
            SqlEjecutar(StrCon, "DELETE FROM VenFormatos WHERE nombre_archivo = @n", "@n", nombre)
            SqlEjecutar(StrCon, "INSERT INTO VenFormatos (nombre_archivo, archivo) VALUES (@n, @a)", "@n", nombre, "@a", plantilla)
        Next
        ' The first designer is opened and closed before the stored template is replaced with
        ' three bytes.
        Dim primero As New FrmDiseñadorDocumentos With {.Tag = 1}
        primero.Show()
        primero.Close()
        SqlEjecutar(StrCon, "UPDATE VenFormatos SET archivo = @a WHERE nombre_archivo = 'plantillaPE'", "@a", New Byte() {1, 2, 3})
        Using segundo As New FrmDiseñadorDocumentos With {.Tag = 2}
            segundo.Show()
            Dim barra = segundo.designerControl1.Controls.OfType(Of Windows.Forms.ToolStrip)().First()
            barra.Items.Cast(Of Windows.Forms.ToolStripItem)().First(Function(i) i.Text = "Guardar").PerformClick()
            ' The second designer's save does not write the first one's template, which still
            ' holds its three bytes.
            Assert.Equal(3, CType(SqlValor(StrCon, "SELECT archivo FROM VenFormatos WHERE nombre_archivo = 'plantillaPE'"), Byte()).Length)
            segundo.Close()
        End Using
        ' A stored template that cannot be read is reported, closes the designer and is kept, even when a blank one would be accepted.
        Disenar("Recepción de Compra", DialogResult.Yes)
        ' No designer is left open, and the unreadable template is still stored.
        Assert.Empty(Application.OpenForms.OfType(Of FrmDiseñadorDocumentos))
        Assert.Equal(3, CType(SqlValor(StrCon, "SELECT archivo FROM VenFormatos WHERE nombre_archivo = 'plantillaPE'"), Byte()).Length)
    End Sub

End Class
