Imports System.IO
Imports System.Windows.Forms
Imports CrystalDecisions.Shared
Imports Inventario

''' <summary>
''' Sales documents of the shipped types numbered inside their folio range and written in the layout
''' the sales parameters choose, with the receiver's commune; the article images report; the
''' settings screens; the customer screen's empty commune after Nuevo.
''' </summary>
Public Class VentasArchivosTests
    Inherits PruebaConBase

    ''' <summary>
    ''' The receiving customer's RUT, deleted and inserted again on every Preparar.
    ''' </summary>
    Private Const Rut As Integer = 12121212

    ''' <summary>Fresh file folders and the layout setting; a customer in ANCUD and an article; returns (directorio1, directorio2).</summary>
    Private Shared Function Preparar(layout As Integer) As String()
        ' A new GUID folder per call, so files left by earlier runs cannot make a check pass.
        Dim raiz As String = Path.Combine(Path.GetTempPath(), "archivos_" & Guid.NewGuid.ToString("N"))
        Dim d() As String = {Path.Combine(raiz, "d1"), Path.Combine(raiz, "d2")}
        Ejecutar("UPDATE VenParametros SET directorio1 = @d1, directorio2 = @d2, doctoelectronico = @l", "@d1", d(0), "@d2", d(1), "@l", layout)
        Ejecutar("DELETE FROM conCtacte WHERE rutcte = @r", "@r", Rut)
        ' The city (CASTRO) differs from the commune (ANCUD, found through its id in PriComuna),
        ' so the checks can tell which of the two the file carries.
        Ejecutar("INSERT INTO conCtacte (rutcte, digcte, codcte, nomcte, gircte, dircte, ciudad, comcte, tipo, status) VALUES (@r, '4', 'C2', 'RECEPTOR', 'COMERCIO', 'CALLE DOS 2', 'CASTRO', (SELECT IdComuna FROM PriComuna WHERE descripcion = 'ANCUD'), 1, 0)", "@r", Rut)
        Ejecutar("DELETE FROM InvArticulos WHERE codbus = 'ARC-001'")
        ' Price 500 and not exempt; the amounts in the checks below are built from this price.
        Ejecutar("INSERT INTO InvArticulos (codbus, codfam, codart, nomart, precio, exento) VALUES ('ARC-001', '10', '300', 'ARANDELA', 500, 0)")
        Return d
    End Function

    ''' <summary>Saves document grudoc/coddoc number n of the shipped type with one line, after antes when given.</summary>
    Private Shared Sub Grabar(grudoc As Integer, coddoc As Integer, n As Integer, Optional antes As Action(Of FrmDocumentos) = Nothing)
        ' Header and lines for this number are deleted first so the same number can be saved again
        ' on every run.
        Ejecutar("DELETE FROM venEncabezado WHERE grudoc = @g AND coddoc = @c AND numinv = @n", "@g", grudoc, "@c", coddoc, "@n", n)
        Ejecutar("DELETE FROM venDetalle WHERE grudoc = @g AND coddoc = @c AND numinv = @n", "@g", grudoc, "@c", coddoc, "@n", n)
        Using f As New FrmDocumentos
            f.Cargar()
            ' Cargar has to run before the document type can be chosen, and SeleccionaTipo must
            ' accept the type.
            Assert.True(f.SeleccionaTipo(CStr(grudoc), CStr(coddoc)))
            f.txtNuminv.Text = n.ToString
            f.txtRutcte.Text = Rut.ToString
            ' The row is built from the detail table's schema, filled by DatosArticulo from the
            ' article's code, and only then added.
            Dim r As DataRow = f.Detalle.NewRow
            Assert.True(f.DatosArticulo(r, "ARC-001"))
            f.Detalle.Rows.Add(r)
            ' The hook runs after the line is added and before saving, so it can change the date,
            ' the references or the quantities.
            If antes IsNot Nothing Then antes(f)
            Assert.True(f.Grabar())
        End Using
    End Sub

    Private Shared Function Leer(ParamArray partes() As String) As String
        Dim ruta As String = Path.Combine(partes)
        ' When the combined path does not exist, the parts are joined with backslashes instead;
        ' for example, d2, "33", "33_992.txt" becomes d2\33\33_992.txt.
        If Not File.Exists(ruta) Then ruta = partes(0) & "\" & String.Join("\", partes.Skip(1))
        Return File.ReadAllText(ruta)
    End Function

    <Fact>
    Public Sub Boleta_39_del_rango_sembrado_lleva_la_comuna_del_receptor_y_fechas_yyyy_MM_dd()
        Dim d() As String = Preparar(0)
        Dim tipo As New ClsMDocumentos(StrCon) With {.Grupo = "10", .coddoc = "39"}
        Assert.True(tipo.Leer())
        ' InRange(990, 1, Folio) checks that 1 ≤ 990 ≤ Folio, so number 990 lies inside the type's
        ' folio range.
        Assert.InRange(990L, 1L, tipo.Folio)
        Grabar(10, 39, 990)
        ' Lines are split on CRLF or LF and empty ones dropped, so index 2 is the third non-empty
        ' line and field 5 holds the commune.
        Dim lineas() As String = Leer(d(0), "39_990.txt").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal("ANCUD", lineas(2).Split("|"c)(5))
        ' The line is found by its "SANTIAGO CENTRO" field; its field 0 must be today's date and
        ' its field 2 a fixed date, both in yyyy-MM-dd form.
        Dim ted() As String = lineas.First(Function(l) l.Contains("|" & "SANTIAGO CENTRO|")).Split("|"c)
        Assert.Equal(Today.ToString("yyyy-MM-dd"), ted(0))
        Assert.Equal("2020-01-01", ted(2))
        Assert.True(impresion_ok)
    End Sub

    ''' <summary>doctoelectronico 1 ArchivoDLL, 2 the hotel layout, 3 the signature files (guides Archivo_Guias).</summary>
    <Theory>
    <InlineData(1, 10, 33, 991, "33_991.txt", "INT1|ARC-001|")>
    <InlineData(2, 10, 33, 992, "d2/33/33_992.txt", "|ARANDELA ")>
    <InlineData(3, 10, 33, 993, "033_NPG_FACAFE_993.SPF", "ANCUD")>
    Public Sub El_parametro_de_ventas_elige_el_formato_del_archivo(layout As Integer, grudoc As Integer, coddoc As Integer, n As Integer, archivo As String, contiene As String)
        Dim d() As String = Preparar(layout)
        Try
            Grabar(grudoc, coddoc, n)
            Dim partes() As String = archivo.Split("/"c)
            ' A name with "/" such as "d2/33/33_992.txt" splits into three parts and is read from
            ' subfolder 33 of directorio2; a plain name is read from directorio1.
            Dim texto As String = If(partes.Length = 1, Leer(d(0), archivo), Leer(d(1), partes(1), partes(2)))
            Assert.Contains(contiene, texto)
        Finally
            ' The layout is set back to 0 even when a check fails, since the other tests expect
            ' layout 0.
            Ejecutar("UPDATE VenParametros SET doctoelectronico = 0")
        End Try
    End Sub

    ''' <summary>The SIGNATURE guide file carries the company's comuna and, as dispatch address, the customer's address, city and comuna.</summary>
    <Fact>
    Public Sub Guia_SIGNATURE_lleva_la_comuna_de_la_empresa_y_la_direccion_del_cliente()
        Dim d() As String = Preparar(3)
        Try
            Grabar(50, 52, 994)
            ' StringSplitOptions.None keeps empty lines, and Assert.Contains on the array needs a
            ' whole line to match exactly.
            Dim lineas() As String = Leer(d(0), "052_NPG_GUIADES_994.SPF").Split({vbCrLf, vbLf}, StringSplitOptions.None)
            ' Each expected line is 12 spaces, then a text padded to 40 or 57 characters, then an
            ' amount padded to 10; 595 is 500 plus 95.
            For Each l As String In {"SANTIAGO".PadRight(40), "CALLE DOS 2".PadRight(57) & "500".PadLeft(10), "CASTRO".PadRight(57) & "95".PadLeft(10), "ANCUD".PadRight(57) & "595".PadLeft(10)}
                Assert.Contains(Space(12) & l, lineas)
            Next
        Finally
            Ejecutar("UPDATE VenParametros SET doctoelectronico = 0")
        End Try
    End Sub

    ''' <summary>A line of 1000 with the shipped 10 % tax (27) carries 100; the DLL file's totals carry code, rate and amount.</summary>
    <Fact>
    Public Sub Impuesto_adicional_de_la_linea_entra_al_total_y_al_archivo()
        Dim d() As String = Preparar(1)
        Try
            Grabar(10, 33, 995, Sub(f)
                                    ' Quantity 2 at price 500 makes a line of 1000, the base of
                                    ' the 10 % tax.
                                    f.Detalle.Rows(0)("cantidad") = 2
                                    ' adicional_detalle is shared state; it is cleared and then
                                    ' filled with the row index and tax code before
                                    ' actualiza_linea reads it.
                                    adicional_detalle.Clear()
                                    adicional_detalle("row") = "0" : adicional_detalle("tip_impadi") = "27"
                                    f.actualiza_linea(True)
                                    Assert.Equal(100D, CDec(f.Detalle.Rows(0)("adicional")))
                                    ' The label shows the total with a dot as thousands separator,
                                    ' "1.290", the same total the header stores as 1290.
                                    Assert.EndsWith("Total: 1.290  ", f.lblTotal.Text)
                                End Sub)
            Assert.Equal(1290D, CDec(Ejecutar("SELECT total FROM venEncabezado WHERE grudoc = 10 AND coddoc = 33 AND numinv = 995")))
            Assert.Contains("|27|10|100|", Leer(d(0), "33_995.txt"))
        Finally
            Ejecutar("UPDATE VenParametros SET doctoelectronico = 0")
        End Try
    End Sub

    ''' <summary>A reference set to the collector (1) carries the customer's collector in the DLL file.</summary>
    <Fact>
    Public Sub Referencia_del_cobrador_lleva_el_del_cliente()
        Dim d() As String = Preparar(1)
        Try
            ' Collector 97 is deleted and inserted again so each run starts from one known row,
            ' then assigned to the receiving customer.
            Ejecutar("DELETE FROM CobCobradores WHERE codcob = 97")
            Ejecutar("INSERT INTO CobCobradores (codcob, nomcob) VALUES (97, 'COBRADOR T97')")
            Ejecutar("UPDATE conCtacte SET codcob = 97 WHERE rutcte = @r", "@r", Rut)
            Ejecutar("UPDATE VenParametros SET referencia1 = '1', etiq_ref1 = 'COB'")
            Grabar(10, 33, 997)
            Assert.Contains("|COB,COBRADOR T97|", Leer(d(0), "33_997.txt"))
        Finally
            ' referencia1 is reset with the layout so the reference does not carry over to other
            ' tests.
            Ejecutar("UPDATE VenParametros SET doctoelectronico = 0, referencia1 = '0'")
        End Try
    End Sub

    ''' <summary>
    ''' A credit note typed against invoice 981 refers to that invoice's date, and its line with a
    ''' null description (as a stored line without one loads) still leaves a complete file.
    ''' </summary>
    <Fact>
    Public Sub Nota_de_credito_refiere_la_fecha_de_su_factura()
        Dim d() As String = Preparar(0)
        ' The invoice is dated 1 March 2024, the date the credit note must refer to.
        Grabar(10, 33, 981, Sub(f) f.dtpFecDoc.Value = New Date(2024, 3, 1))
        ' The credit note's save runs inside CerrandoCajas, as does the parameters screen's save
        ' further down.
        CerrandoCajas(Sub() Grabar(10, 61, 982, Sub(f)
                                                    f.txtDocref.Text = "981"
                                                    f.Detalle.Rows(0)("nomart") = DBNull.Value
                                                End Sub))
        Assert.True(impresion_ok)
        Dim texto As String = Leer(d(0), "61_982.txt")
        ' The reference line starts after a line feed: type 33, 0, invoice 981, and the invoice's
        ' date in yyyy-MM-dd form.
        Assert.Contains(vbLf & "33|0|981|2024-03-01|", texto)
        ' Even with the null description, the trimmed file still has to end in a backslash.
        Assert.EndsWith("\", texto.TrimEnd())
    End Sub

    ''' <summary>
    ''' An invoice made from guide 201 with no customer takes the guide's customer and refers to it
    ''' (52, 201, its date) in its file, and its lines keep their article's unit; the guide is then
    ''' no longer offered.
    ''' </summary>
    <Fact>
    Public Sub Factura_desde_una_guia_toma_su_cliente_y_la_referencia()
        Dim d() As String = Preparar(0)
        Ejecutar("DELETE FROM InvUnidadMedida WHERE coduni = 91")
        ' Unit 91 with abbreviation KG is given to the article, so every line taken from the guide
        ' should show KG.
        Ejecutar("INSERT INTO InvUnidadMedida (coduni, nomuni, abruni) VALUES (91, 'KILO', 'KG')")
        Ejecutar("UPDATE InvArticulos SET coduni = 91 WHERE codbus = 'ARC-001'")
        Grabar(50, 52, 201, Sub(f) f.dtpFecDoc.Value = New Date(2024, 2, 1))
        ' Reads the Numero cell of every row in the help grid, which gives the guide numbers on
        ' offer.
        Dim ofrecidas As Func(Of ayuGuias, String()) = Function(a) a.dgvAyuda.Rows.Cast(Of DataGridViewRow).Select(Function(x) x.Cells("Numero").Value.ToString).ToArray
        Grabar(10, 33, 996, Sub(f)
                                ' The customer is cleared, so it can only come from the guide.
                                f.txtRutcte.Text = ""
                                ' The form is shown before the guides button is clicked.
                                f.Show()
                                ' The choice is made from the Tick handler, which fires while the
                                ' help window is open; it checks every 100 ms until that window
                                ' appears.
                                Using reloj As New Timer With {.Interval = 100}
                                    AddHandler reloj.Tick, Sub()
                                                               Dim ayu = Application.OpenForms.OfType(Of ayuGuias).FirstOrDefault
                                                               If ayu Is Nothing Then Return
                                                               ' The timer stops once the window is found, so the
                                                               ' row is chosen only once.
                                                               reloj.Stop()
                                                               Dim i As Integer = Array.IndexOf(ofrecidas(ayu), "201")
                                                               ayu.dgvAyuda.CurrentCell = ayu.dgvAyuda.Rows(i).Cells("Numero")
                                                               ' The grid's double-click handler is private, so it
                                                               ' is called by reflection with a cell event for the
                                                               ' row of guide 201.
                                                               GetType(ayuGuias).GetMethod("dgvAyuda_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                                                   Invoke(ayu, {ayu.dgvAyuda, New DataGridViewCellEventArgs(0, i)})
                                                           End Sub
                                    reloj.Start()
                                    f.btnGuias.PerformClick()
                                End Using
                                Assert.All(f.Detalle.Rows.Cast(Of DataRow), Sub(l) Assert.Equal("KG", l("abruni")))
                            End Sub)
        Dim cab As DataTable = FrmMaestroBase.Tabla("SELECT rutcte, tipref1, docref1, fecref1 FROM venEncabezado WHERE grudoc = 10 AND coddoc = 33 AND numinv = 996")
        ' The header's reference date reads back as 01-02-2024, day first, and the customer comes
        ' from the guide.
        Assert.Equal({CStr(Rut), "52", "201", "01-02-2024"}, {Txt(cab.Rows(0), "rutcte"), Txt(cab.Rows(0), "tipref1"), Txt(cab.Rows(0), "docref1"), Txt(cab.Rows(0), "fecref1")})
        ' In the file, the same reference is written with the date in yyyy-MM-dd form.
        Assert.Contains(vbLf & "52||201|2024-02-01||}", Leer(d(0), "33_996.txt"))
        Assert.DoesNotContain("|SER|", Leer(d(0), "33_996.txt"))
        Using ayu As New ayuGuias
            ayu.Show()
            ' A new help window no longer lists guide 201 once an invoice has used it.
            Assert.DoesNotContain("201", ofrecidas(ayu))
        End Using
    End Sub

    <Fact>
    Public Sub Articulos_mas_imagenes_lista_los_articulos_del_rango_con_su_imagen()
        For Each c As String In {"IMGA1", "IMGA2", "IMGB1"}
            Ejecutar("DELETE FROM InvArticulos WHERE codbus = @c", "@c", c)
            Ejecutar("INSERT INTO InvArticulos (codbus, codfam, codart, nomart) VALUES (@c, '10', @c, 'ARTICULO ' + @c)", "@c", c)
        Next
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "img_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(carpeta)
        ' Only IMGA1 gets an image file, of three bytes, and the report is expected to show that
        ' size.
        File.WriteAllBytes(Path.Combine(carpeta, "IMGA1.png"), {1, 2, 3})
        Dim rp As New Articulos_mas_imagenes
        ' The range IMGA to IMGA9 takes in IMGA1 and IMGA2 but not IMGB1; family "*" and the image
        ' folder come as parameters too.
        For Each p As String() In {({"@codbusi", "IMGA"}), ({"@codbusf", "IMGA9"}), ({"@codfami", "*"}), ({"Path_Imagenes", carpeta})}
            Dim valores As New ParameterValues From {New ParameterDiscreteValue With {.Value = p(1)}}
            rp.DataDefinition.ParameterFields(p(0)).ApplyCurrentValues(valores)
        Next
        Using f As New FrmCrystalReport
            f.crvInforme.ReportSource = rp
            Dim filas() As String = f.crvInforme.Text.Split({vbCrLf}, StringSplitOptions.None)
            Assert.Contains(filas, Function(l) l.StartsWith("IMGA1") AndAlso l.Contains("(imagen, 3 bytes)"))
            Assert.Contains(filas, Function(l) l.StartsWith("IMGA2") AndAlso Not l.Contains("imagen,"))
            Assert.DoesNotContain(filas, Function(l) l.StartsWith("IMGB1"))
        End Using
    End Sub

    <Fact>
    Public Sub Parametros_de_ventas_grabados_se_leen_de_nuevo()
        Dim antes As New ParametrosVen(StrCon)
        ' The current directorio1 is read first so the cleanup at the end can put it back.
        antes.Leer()
        Ejecutar("UPDATE VenParametros SET periodo = NULL") ' a column left empty is saved empty
        Using f As New FrmParametrosVen
            f.Show()
            f.Controls.Find("directorio1", True)(0).Text = "/tmp/dte-prueba"
            ' Index 2 of the combo is expected to be saved as doctoelectronico "2".
            CType(f.Controls.Find("doctoelectronico", True)(0), ComboBox).SelectedIndex = 2
            ' A decimal typed with a comma must be saved as 12.5.
            f.Controls.Find("Max_desc_lineal", True)(0).Text = "12,5"
            ' chkMeses(11) is the twelfth box, so mes12 must read back as False for the current
            ' year.
            f.chkMeses(11).Checked = False
            Dim grabado As Boolean
            CerrandoCajas(Sub() grabado = f.Guardar())
            Assert.True(grabado)
        End Using
        Dim par As New ParametrosVen(StrCon)
        Assert.True(par.Leer())
        Assert.Equal("/tmp/dte-prueba", par.directorio1)
        Assert.Equal("2", par.doctoelectronico)
        Assert.Equal(12.5D, CDec(Ejecutar("SELECT max_desc_lineal FROM VenParametros")))
        par.año = Today.Year.ToString
        Assert.True(par.Leer_Periodo())
        Assert.False(par.mes12)
        ' The changed parameters and month 12 are put back so later tests find the usual values.
        Ejecutar("UPDATE VenParametros SET directorio1 = @d, doctoelectronico = 0, max_desc_lineal = 0, periodo = YEAR(GETDATE())", "@d", If(antes.directorio1, ""))
        Ejecutar("UPDATE VenPeriodos SET mes12 = 1")
    End Sub

    ''' <summary>A year without months is inserted on the first save and updated on the next.</summary>
    <Fact>
    Public Sub Meses_de_inventario_de_un_año_nuevo_se_insertan_y_luego_se_actualizan()
        Ejecutar("DELETE FROM InvPeriodos WHERE año = '2031'")
        Using f As New FrmParametrosInv
            f.Show()
            f.nudAño.Value = 2031
            ' For a year with no row, the month boxes start unchecked.
            Assert.False(f.chkMeses(0).Checked)
            f.chkMeses(0).Checked = True
            ' The first Guardar inserts the year; the second, on the same form, updates it, which
            ' leaves one row with months 1 and 2 set and month 3 clear.
            Assert.True(f.Guardar())
            f.chkMeses(1).Checked = True
            Assert.True(f.Guardar())
        End Using
        Assert.Equal(1, CInt(Ejecutar("SELECT COUNT(*) FROM InvPeriodos WHERE año = '2031'")))
        Assert.Equal("1", Ejecutar("SELECT mes01 FROM InvPeriodos WHERE año = '2031'").ToString)
        Assert.Equal("1", Ejecutar("SELECT mes02 FROM InvPeriodos WHERE año = '2031'").ToString)
        Assert.Equal("0", Ejecutar("SELECT mes03 FROM InvPeriodos WHERE año = '2031'").ToString)
    End Sub

    <Fact>
    Public Sub Clientes_Nuevo_deja_la_comuna_vacia()
        Using f As New FrmClientes
            f.Show()
            ' A commune is chosen first, so the -1 checked below comes from clicking ButtonItem3
            ' and not from the form's starting state.
            f.CmbComcte.SelectedIndex = 3
            f.ButtonItem3.PerformClick()
            Assert.Equal(-1, f.CmbComcte.SelectedIndex)
        End Using
    End Sub

End Class
