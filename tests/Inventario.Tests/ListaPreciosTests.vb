Imports System.Reflection
Imports System.Windows.Forms
Imports DevComponents.AdvTree
Imports Inventario
Imports Stimulsoft.Report.Components

''' <summary>
''' Price lists by range and simple ones (FrmListaPrecios, report 004) and the line prices they give
''' to purchase orders and sales documents, the article's critical stock and alternative code, the
''' usage counts of warehouses and units, and the subline's line and accounts.
''' </summary>
Public Class ListaPreciosTests

    ''' <summary>
    ''' Numero is the only user of this shared generator, and it reads it under a lock.
    ''' </summary>
    Private Shared ReadOnly Azar As New Random()

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the database is prepared again before every
    ''' test in this class.
    ''' </summary>
    Public Sub New()
        BaseDeDatos.Preparar()
    End Sub

#Region "Apoyo"
    Private Shared Function Sql(texto As String, ParamArray pares() As Object) As Object
        Return SqlValor(StrCon, texto, pares)
    End Function

    ''' <summary>
    ''' Next excludes its upper bound, so the result has six digits, from 100000 to 999998.
    ''' </summary>
    Private Shared Function Numero() As Integer
        SyncLock Azar
            Return Azar.Next(100000, 999999)
        End SyncLock
    End Function

    ''' <summary>
    ''' One generated code, such as LP123456, fills codbus, codart and nomart, under family and
    ''' subline 'LP'; coduni lets a test tie the article to a unit it created.
    ''' </summary>
    Private Shared Function Articulo(Optional coduni As Integer = 0) As String
        Dim codbus As String = "LP" & Numero()
        Sql("INSERT INTO InvArticulos (codbus, codfam, codsub, codart, nomart, coduni, activo) VALUES (@c, 'LP', 'LP', @c, @c, @u, 1)",
            "@c", codbus, "@u", coduni)
        Return codbus
    End Function

    ''' <summary>A new range list with the code after the last one.</summary>
    Private Shared Function Lista() As ClsListaPrecio
        ' Folio fills NumFolio, and the new code is the number after it: with NumFolio 41 the list
        ' gets code "42" and the name "LISTA 42".
        Dim lp As New ClsListaPrecio(StrCon)
        lp.Folio()
        lp.codigo = (lp.NumFolio + 1).ToString
        lp.Nombre = "LISTA " & lp.codigo
        lp.F_Inicio = Date.Today : lp.F_Termino = Date.Today
        lp.Grabar_Rango()
        Return lp
    End Function

    ''' <summary>Runs accion on the form that cumple picks as soon as it is open (for modal dialogs).</summary>
    Private Shared Sub AlAbrir(cumple As Func(Of Form, Boolean), accion As Action(Of Form))
        ' A Windows Forms timer ticks only while the UI thread pumps messages, for example inside
        ' a modal ShowDialog, so callers arm it before the click that opens the dialog.
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(cumple)
                                   ' Ticks before the awaited form appears change nothing; polling
                                   ' goes on every 100 ms.
                                   If f Is Nothing Then Return
                                   ' The timer is stopped before accion runs, because accion may
                                   ' pump messages again, for instance by clicking a button; a
                                   ' second tick would then find the same form and act on it
                                   ' twice.
                                   reloj.Stop()
                                   reloj.Dispose()
                                   accion(f)
                               End Sub
        reloj.Start()
    End Sub

    ''' <summary>
    ''' Message boxes are told apart from other forms only by their title.
    ''' </summary>
    Private Shared Function Alerta(f As Form) As Boolean
        Return f.Text = "Alerta" OrElse f.Text = "Información"
    End Function
#End Region

    ''' <summary>
    ''' Nuevo takes the code after the last list; the lines left at zero are dropped, a 10 %
    ''' readjustment raises every price and report 004 prints the prices of that list.
    ''' </summary>
    <Fact>
    Public Sub Lista_se_crea_se_llena_se_reajusta_y_se_imprime()
        ' The list is saved before the form opens, so the code Nuevo proposes must be this list's
        ' code plus one.
        Dim otra As ClsListaPrecio = Lista()
        Dim a As String = Articulo(), b As String = Articulo()
        Using f As New FrmListaPrecios
            f.Show()
            ' The number dialog is modal, so its answer is armed before BtnNuevo opens it.
            AlAbrir(Function(x) TypeOf x Is FrmNumeroListaPrecio, Sub(x) CType(x, FrmNumeroListaPrecio).BtnAceptar.PerformClick())
            f.BtnNuevo.PerformClick()
            Dim codlis As Integer = CInt(f.txtCodlis.Text)
            Assert.Equal(CInt(otra.codigo) + 1, codlis)
            ' GrabarLista returns an error message and an empty string on success; an unnamed list
            ' is refused.
            Assert.Equal("Debe ingresar el nombre de la lista", f.GrabarLista())
            f.txtNomlis.Text = "Mayorista"
            Dim r = f.Linea(a)
            ' Two ranges: from quantity 1 at 1000 and from quantity 10 at 900.
            r.Cells("Rf1").Value = 1D : r.Cells("Valor1").Value = 1000D
            r.Cells("Rf2").Value = 10D : r.Cells("Valor2").Value = 900D
            f.Linea(b)
            Assert.Equal("", f.GrabarLista())
            ' A 10 % raise turns 1000 into 1100 and 900 into 990; the second save stores these
            ' values.
            f.Reajustar(True, 10)
            Assert.Equal("", f.GrabarLista())
            Assert.Equal(1, f.dgvLista.Rows.Count)
            Assert.Equal(1100D, CDec(Sql("SELECT Valor1 FROM invListaDetalleRango WHERE codlis = @l AND codbus = @c", "@l", codlis, "@c", a)))
            Assert.Equal(990D, CDec(Sql("SELECT Valor2 FROM invListaDetalleRango WHERE codlis = @l AND codbus = @c", "@l", codlis, "@c", a)))

            f.BtnImprimir.PerformClick()
            ' Last picks the viewer that Imprimir has just opened, even when earlier viewers are
            ' still open.
            Dim visor = Application.OpenForms.OfType(Of FrmVisorStimulsoft)().Last()
            Dim textos = visor.StiViewerControl1.Report.RenderedPages.SelectMany(Function(p) p.Components.OfType(Of StiText)()).Select(Function(t) t.TextValue).ToList()
            visor.Close()
            Assert.Contains("Lista de Precios", textos)
            Assert.Contains(a, textos)
            ' The raised price is looked for as the report renders it, so this depends on the
            ' report's number format.
            Assert.Contains("1,100", textos)
            Assert.DoesNotContain(b, textos)
        End Using
    End Sub

    ''' <summary>In a range list ActualizaPrecio (Agregar Artículo) sets the first price of the article's line.</summary>
    <Fact>
    Public Sub ActualizaPrecio_en_una_lista_por_rango_deja_el_primer_precio()
        Dim lp As ClsListaPrecio = Lista()
        lp.CodBus = Articulo()
        ' The price is passed as text with a point as its decimal mark.
        lp.PreLis = "2500.5"
        lp.ActualizaPrecio()
        Assert.Equal(2500.5D, CDec(Sql("SELECT Valor1 FROM invListaDetalleRango WHERE codlis = @l AND codbus = @c", "@l", CInt(lp.codigo), "@c", lp.CodBus)))
        ' A range list writes only to invListaDetalleRango; the simple-list table gets no row.
        Assert.Null(Sql("SELECT prelis FROM VenListaDetalle WHERE codlis = @l AND codbus = @c", "@l", CInt(lp.codigo), "@c", lp.CodBus))
    End Sub

    ''' <summary>
    ''' An order line takes its supplier's range list price for its quantity (5 at 1000, 12 at 900)
    ''' and keeps a typed price; an article outside the list takes its last receipt's price.
    ''' </summary>
    <Fact>
    Public Sub Orden_de_compra_toma_la_lista_del_proveedor_o_la_ultima_compra()
        Dim lp As ClsListaPrecio = Lista()
        Dim a As String = Articulo(), b As String = Articulo(), rut As Integer = Numero()
        ' The article gets 1000 from quantity 1 and 900 from quantity 10; b is left out of the
        ' list.
        lp.CodBus = a : lp.Rf1 = 1 : lp.Valor1 = 1000 : lp.Rf2 = 10 : lp.Valor2 = 900
        lp.Grabar_Detalle_Rango()
        ' codlisp ties the new supplier to the range list.
        Sql("INSERT INTO conCtacte (rutcte, digcte, nomcte, tipo, status, codlisp) VALUES (@r, '1', 'PROVEEDOR LISTA', 2, 0, @l)", "@r", rut, "@l", CInt(lp.codigo))
        ' The saved document gives b a last price of 750 from this supplier, outside any list.
        Dim recepcion As New ClsEncabezado(StrCon) With {.coddoc = "1", .numinv = CStr(Numero()), .fecdoc = Today.ToShortDateString, .codbod = "1", .rutcte = CStr(rut)}
        Dim t As DataTable = ClsEncabezado.TablaDetalle()
        t.Rows.Add(t.NewRow)
        t.Rows(0)("codbus") = b : t.Rows(0)("cantidad") = 3D : t.Rows(0)("preuni") = 750D
        Assert.True(recepcion.Grabar(t))
        Using f As New FrmOrdendeCompra
            f.Show()
            f.txtRutcte.Text = rut.ToString
            ' a is added twice and b once, so there are three lines; each click opens the modal
            ' article lookup, whose timer sets the global codigobus before closing it.
            For Each c As String In {a, a, b}
                AlAbrir(Function(x) TypeOf x Is AyuConsultaArticulos, Sub(x)
                                                                          codigobus = c
                                                                          x.Close()
                                                                      End Sub)
                f.btnAgregar.PerformClick()
            Next
            ' The value is set directly, then the grid's protected OnCellEndEdit is called through
            ' reflection, so the form's end-edit handler runs as it would after a user edit.
            Dim edita = Sub(fila As Integer, col As String, v As Decimal)
                            f.dgvDetalle.Rows(fila).Cells(col).Value = v
                            GetType(DataGridView).GetMethod("OnCellEndEdit", BindingFlags.Instance Or BindingFlags.NonPublic).
                                Invoke(f.dgvDetalle, {New DataGridViewCellEventArgs(f.dgvDetalle.Columns(col).Index, fila)})
                        End Sub
            ' 5 falls in the range from 1, giving 1000; 12 falls in the range from 10, giving 900;
            ' b's line keeps 750.
            edita(0, "cantidad", 5) : edita(1, "cantidad", 12)
            Dim det As DataTable = CType(f.dgvDetalle.DataSource, DataTable)
            Assert.Equal({1000D, 900D, 750D}, det.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("preuni"))))
            ' After the price is typed as 950, a quantity of 20 (which would give 900) leaves that
            ' price in place.
            edita(0, "preuni", 950) : edita(0, "cantidad", 20)
            Assert.Equal(950D, CDec(det.Rows(0)("preuni")))
        End Using
    End Sub

    ''' <summary>
    ''' A simple list is created, filled and reopened in Listas de Precios; its code is then in use
    ''' and the next one is proposed. Chosen on a sales document, it prices both lines.
    ''' </summary>
    <Fact>
    Public Sub Lista_simple_se_crea_se_reabre_y_da_el_precio_de_la_venta()
        Dim a As String = Articulo(), b As String = Articulo(), codlis As Integer
        Dim propuesto As String = "", rechazado As String = ""
        Using f As New FrmListaPrecios
            f.Show()
            f.CmbTipo.SelectedIndex = 1
            AlAbrir(Function(x) TypeOf x Is FrmNumeroListaPrecio, Sub(x) CType(x, FrmNumeroListaPrecio).BtnAceptar.PerformClick())
            f.BtnNuevo.PerformClick()
            codlis = CInt(f.txtCodlis.Text)
            f.txtNomlis.Text = "Publico"
            ' A simple list keeps one price per article, in Valor1.
            f.Linea(a).Cells("Valor1").Value = 1500D
            f.Linea(b).Cells("Valor1").Value = 2500D
            Assert.Equal("", f.GrabarLista())
            ' Reloading shows the name in upper case and both lines, since neither was left at
            ' zero.
            Assert.True(f.Cargar(codlis.ToString))
            Assert.False(f.CmbTipo.Enabled)
            Assert.Equal("PUBLICO", f.txtNomlis.Text)
            Assert.Equal(2, f.dgvLista.Rows.Count)
            Assert.Equal(2500D, CDec(f.Linea(b).Cells("Valor1").Value))
            ' On the second Nuevo the dialog's proposed code is captured, then the code already in
            ' use is typed and accepted.
            AlAbrir(Function(x) TypeOf x Is FrmNumeroListaPrecio,
                    Sub(x)
                        Dim n = CType(x, FrmNumeroListaPrecio)
                        propuesto = n.Txt_Codigo.Text
                        n.Txt_Codigo.Text = codlis.ToString
                        ' The alert that rejects the code is modal inside the dialog, so its
                        ' closer is armed before BtnAceptar.
                        AlAbrir(AddressOf Alerta, Sub(m) m.Close())
                        n.BtnAceptar.PerformClick()
                        ' After the rejection the code box holds "0"; Button2 then leaves the
                        ' dialog without a new list.
                        rechazado = n.Txt_Codigo.Text
                        n.Button2.PerformClick()
                    End Sub)
            f.BtnNuevo.PerformClick()
        End Using
        Assert.Equal((codlis + 1).ToString, propuesto)
        Assert.Equal("0", rechazado)
        Using d As New FrmDocumentos
            d.Show()
            ' Choosing the list on the sales document makes DatosArticulo price each new row from
            ' it: 1500 and 2500.
            d.CmbCodlis.SelectedValue = codlis
            For Each c As String In {a, b}
                Dim r As DataRow = d.Detalle.NewRow
                Assert.True(d.DatosArticulo(r, c))
                d.Detalle.Rows.Add(r)
            Next
            Assert.Equal({1500D, 2500D}, d.Detalle.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("preuni"))))
        End Using
    End Sub

    ''' <summary>
    ''' The warehouse minimum and maximum go to invCritico (StockCritico, report 13, which lists it at
    ''' stock 0 before any receipt), the alternative code to invArticulosAlt, so another article
    ''' cannot take it; Imprimir lists the articles.
    ''' </summary>
    <Fact>
    Public Sub Articulo_graba_su_critico_por_bodega_y_su_codigo_alternativo()
        ' Mod binds tighter than &, so the family is "C" plus one digit: 123457 gives "C7".
        Dim fam As String = "C" & Numero() Mod 10, subl As String = "S" & Numero()
        Sql("INSERT INTO InvFamilia (codfam, nomfam) VALUES (@f, 'LINEA'); INSERT INTO InvSubFamilia (codfam, codsub, nomsub) VALUES (@f, @s, 'SUB')", "@f", fam, "@s", subl)
        Dim alt As String = "ALT" & Numero(), codbus As String
        Using f As New FrmMaestroArticulos
            f.Show()
            f.txtCodfam.Text = fam : f.txtCodsub.Text = subl
            f.ProponerCodigo()
            f.txtNomart.Text = "LLAVE"
            f.txtCodalt.Text = alt
            f.CmbBodega.SelectedValue = 1
            ' Minimum 10 and maximum 50 for warehouse 1.
            f.txtMinBodega.Text = "10" : f.txtMaxBodega.Text = "50"
            Assert.Equal("", f.GrabarArticulo())
            codbus = f.txtCodbus.Text
            Assert.Equal("Mínimo 10  Máximo 50", f.lblCritico.Text)
            ' After Nuevo a second article takes the same alternative code; Validar refuses it and
            ' names the first article.
            f.BtnNuevo.PerformClick()
            f.txtCodfam.Text = fam : f.txtCodsub.Text = subl
            f.ProponerCodigo()
            f.txtNomart.Text = "OTRA LLAVE"
            f.txtCodalt.Text = alt
            Assert.Equal("El código alternativo está en uso por el artículo " & codbus, f.Validar())
            f.Close()
        End Using
        ' Report 13 lists the minimum of a warehouse the article never entered, at stock 0.
        Dim filtro = Global.Inventario.My.MyProject.Forms.FrmStockCritico
        filtro.Show()
        filtro.Txtcodbusi.Text = codbus : filtro.Txtcodbusf.Text = codbus
        filtro.BtnAceptar.PerformClick()
        filtro.Close()
        Dim visor13 = Application.OpenForms.OfType(Of FrmVisorStimulsoft).Last()
        ' SkipWhile starts at the text that holds the article's code, so each First below finds
        ' the first field of that name from the article's row on.
        Dim fila = visor13.StiViewerControl1.Report.RenderedPages.SelectMany(Function(p) p.Components.OfType(Of StiText)).SkipWhile(Function(t) t.TextValue <> codbus).ToList
        visor13.Close()
        ' Stock is printed with four decimals and a decimal comma; the minimum is 10.
        Assert.Equal({"0,0000", "10"}, {fila.First(Function(t) t.Name = "Datasp_invStock_Valorizado_saltot").TextValue, fila.First(Function(t) t.Name = "Text9").TextValue})
        ' With stock 4 in warehouse 1, the stored procedure still returns a single row for the
        ' article, with minimum 10.
        Sql("INSERT INTO InvStock (codbus, codbod, saltot) VALUES (@c, 1, 4)", "@c", codbus)
        ' The code is passed as both ends of its range, and so are the family and the subline.
        Dim critico As DataTable = FrmMaestroBase.Tabla("EXEC sp_invStock_Critico @c, @c, 1, 1, @f, @f, @s, @s, 0", "@c", codbus, "@f", fam, "@s", subl)
        Assert.Equal(10D, CDec(critico.Rows.Cast(Of DataRow).Single()("stockminimo")))
        Using visor As New CrystalDecisions.Windows.Forms.CrystalReportViewer
            visor.ReportSource = New CachedCrpListaArticulos
            Assert.Contains(codbus, visor.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Uso_de_bodega_y_unidad_cuenta_las_ventas_y_cotizaciones()
        ' One number is the warehouse code, the unit code and the document numbers, so the usage
        ' checks find only this test's rows.
        Dim cod As Integer = Numero()
        Dim bod As New Bodega(StrCon) With {.codbod = cod.ToString, .nombod = "B"}
        bod.Grabar()
        Dim uni As New Unidades(StrCon) With {.coduni = cod.ToString, .nomuni = "U", .abruni = "U"}
        uni.Grabar()
        Dim art As String = Articulo(cod)
        ' A sales line and a quotation line both use the article and the new warehouse.
        Sql("INSERT INTO venDetalle (grudoc, coddoc, numinv, numlin, codbus, codbod) VALUES (10, 33, @n, 1, @c, @b)", "@n", cod, "@c", art, "@b", cod)
        Sql("INSERT INTO cotNotaPedidoDetalle (coddoc, numdoc, numlin, cod_articulo, codbod) VALUES (2, @n, 1, @c, @b)", "@n", cod, "@c", art, "@b", cod)
        Assert.Equal("* Sistema de Ventas" & vbCrLf & "* Cotizaciones" & vbCrLf, bod.Uso(0))
        Assert.Equal("* Sistema de Ventas" & vbCrLf & "* Cotizaciones" & vbCrLf & "* Sistema de Inventario" & vbCrLf, uni.Uso(0))
    End Sub

    ''' <summary>
    ''' Buscar asks for the line before the subline lookup, which then takes that line; each account
    ''' box takes the account picked in ayuPlandeCuentaItem, filtered by code or by description.
    ''' </summary>
    <Fact>
    Public Sub Sublinea_pide_la_linea_y_sus_cuentas_se_eligen_del_plan()
        Dim anio As Integer = Date.Today.Year
        ' Accounts starting with 8 for the current year are deleted, so the tree built below holds
        ' only these five.
        Sql("DELETE FROM conPlanCuentas WHERE Periodo = @p AND Cuenta LIKE '8%'", "@p", anio)
        ' Each tuple is (account, class, subclass, imputation, description); the codes nest 8 >
        ' 801 > 80101 > two leaf accounts.
        For Each c In {("8", 0, 0, 0, "ORDEN"), ("801", 1, 0, 0, "CLASE"), ("80101", 1, 1, 0, "SUBCLASE"), ("80101001", 1, 1, 1, "BODEGA UNO"), ("80101002", 1, 1, 2, "BODEGA DOS")}
            Sql("INSERT INTO conPlanCuentas (Cuenta, descripcion, Naturaleza, Clase, Subclase, imputacion, Periodo, marcaItem) VALUES (@c, @d, 8, @cl, @s, @i, @p, 1)",
                "@c", c.Item1, "@d", c.Item5, "@cl", c.Item2, "@s", c.Item3, "@i", c.Item4, "@p", anio)
        Next
        Dim fam As String = "Q" & Numero() Mod 10, subl As String = "T" & Numero()
        Sql("INSERT INTO InvFamilia (codfam, nomfam) VALUES (@f, 'LINEA'); INSERT INTO InvSubFamilia (codfam, codsub, nomsub) VALUES (@f, @s, 'EN LA LINEA')", "@f", fam, "@s", subl)
        ' The same subline code under another family, so the lookup must use the line to find "EN
        ' LA LINEA".
        Sql("INSERT INTO InvSubFamilia (codfam, codsub, nomsub) VALUES ('@@', @s, 'EN OTRA LINEA')", "@s", subl)
        Using f As New FrmSubFamilias
            f.Show()
            Dim avisado As Boolean = False
            ' Without a line, Buscar shows an alert and fills in no name.
            AlAbrir(AddressOf Alerta, Sub(x)
                                          avisado = True
                                          x.Close()
                                      End Sub)
            f.BtnBuscar.PerformClick()
            Assert.True(avisado)
            Assert.Equal("", f.txtNomsub.Text)
            f.txtCodfam.Text = fam
            Dim linea As String = Nothing
            ' The lookup reads the global codigofam set by Buscar, and the answer goes back
            ' through codigosub.
            AlAbrir(Function(x) TypeOf x Is ayuSubFamilias, Sub(x)
                                                                linea = codigofam
                                                                codigosub = subl
                                                                x.Close()
                                                            End Sub)
            f.BtnBuscar.PerformClick()
            Assert.Equal(fam, linea)
            Assert.Equal("EN LA LINEA", f.txtNomsub.Text)

            ' Two cases: (button, filter index, text, box to check); one searches by account code
            ' and the other by lower-case description.
            For Each caso In {(f.BtnCtacontable, 1, "80101002", f.txtCtacontable), (f.BtnCtaexistencias, 0, "bodega uno", f.txtCtaexistencias)}
                AlAbrir(Function(x) TypeOf x Is ayuPlandeCuentaItem,
                        Sub(x)
                            Dim ayu = CType(x, ayuPlandeCuentaItem)
                            ayu.ComboBox1.SelectedIndex = caso.Item2
                            ayu.TextBox1.Text = caso.Item3
                            ayu.Button1.PerformClick()
                            ' The matching leaf account is found at the deepest level of the tree;
                            ' Single fails unless exactly one node there has a Style.
                            Dim hallada = ayu.AdvTree1.Nodes(0).Nodes.Cast(Of Node).SelectMany(Function(n) n.Nodes.Cast(Of Node)).SelectMany(Function(n) n.Nodes.Cast(Of Node)).
                                SelectMany(Function(n) n.Nodes.Cast(Of Node)).Single(Function(n) n.Style IsNot Nothing)
                            ' The private double-click handler is invoked through reflection with
                            ' a left click on that node, which picks the account and closes the
                            ' lookup.
                            GetType(ayuPlandeCuentaItem).GetMethod("AdvTree2_NodeDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                                Invoke(ayu, {ayu.AdvTree1, New TreeNodeMouseEventArgs(hallada, MouseButtons.Left)})
                        End Sub)
                caso.Item1.PerformClick()
            Next
            Assert.Equal("80101002", f.txtCtacontable.Text)
            Assert.Equal("80101001", f.txtCtaexistencias.Text)
        End Using
    End Sub

End Class
