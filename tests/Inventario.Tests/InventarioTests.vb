Imports System.Data.SqlClient
Imports Inventario

''' <summary>
''' Inventory masters, physical count and costing against the SQL Server stand-in, through the
''' program's classes and screens (the screens are created and shown, never clicked).
''' </summary>
Public Class InventarioTests

    ''' <summary>
    ''' One generator is shared by every test in the class. Codigo and Numero take a lock on it
    ''' before each draw, because Random is not thread-safe.
    ''' </summary>
    Private Shared ReadOnly Azar As New Random()

    Public Sub New()
        BaseDeDatos.Preparar()
    End Sub

#Region "Apoyo"
    ''' <summary>
    ''' Returns the number of affected rows. pares alternates parameter names and values.
    ''' </summary>
    Private Shared Function Sql(texto As String, ParamArray pares() As Object) As Integer
        Using cn As New SqlConnection(StrCon)
            cn.Open()
            Dim cmd As New SqlCommand(texto, cn)
            For i As Integer = 0 To pares.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(pares(i)), pares(i + 1))
            Next
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' Returns the first column of the first row: Nothing when there is no row, and DBNull for a
    ''' NULL value.
    ''' </summary>
    Private Shared Function Escalar(texto As String, ParamArray pares() As Object) As Object
        Using cn As New SqlConnection(StrCon)
            cn.Open()
            Dim cmd As New SqlCommand(texto, cn)
            For i As Integer = 0 To pares.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(pares(i)), pares(i + 1))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A code not used by earlier runs, e.g. Codigo("Z", 4) gives "Z0412".</summary>
    Private Shared Function Codigo(prefijo As String, digitos As Integer) As String
        SyncLock Azar
            ' 10 ^ digitos is a Double, converted to the exclusive upper bound. The number is
            ' left-padded to digitos digits, so Codigo("F", 1) gives "F0" to "F9".
            Return prefijo & Azar.Next(0, CInt(10 ^ digitos)).ToString.PadLeft(digitos, "0"c)
        End SyncLock
    End Function

    Private Shared Function Numero() As Integer
        SyncLock Azar
            ' The upper bound is exclusive, so the result runs from 100000 to 999998. It serves as
            ' a document number, unit code or warehouse code.
            Return Azar.Next(100000, 999999)
        End SyncLock
    End Function

    ''' <summary>
    ''' The line is saved first, then the subline under it, since the subline carries the line's
    ''' codfam.
    ''' </summary>
    Private Shared Sub LineaYSublinea(codfam As String, codsub As String)
        Dim fam As New Familias(StrCon)
        fam.codfam = codfam
        fam.nomfam = "LINEA " & codfam
        fam.Grabar()
        Dim sf As New SubFamilias(StrCon)
        sf.codfam = codfam
        sf.codsub = codsub
        sf.nomsub = "SUBLINEA " & codsub
        sf.Grabar()
    End Sub

    ''' <summary>
    ''' The warehouse code is saved as text but returned as a number for the integer columns codbod
    ''' and bodega.
    ''' </summary>
    Private Shared Function NuevaBodega() As Integer
        Dim cod As Integer = Numero()
        Dim bod As New Bodega(StrCon)
        bod.codbod = cod.ToString
        bod.nombod = "BODEGA " & cod
        bod.Grabar()
        Return cod
    End Function

    ''' <summary>
    ''' Writes a header and its single line directly to the tables without the program's saving.
    ''' costo starts at 0 for the cost run to fill, and InvStock is not touched.
    ''' </summary>
    Private Shared Sub Movimiento(coddoc As Integer, numinv As Integer, codbus As String, codbod As Integer, cantidad As Decimal, precio As Decimal, fecha As Date)
        Sql("INSERT INTO invEncabezado (coddoc, numinv, fecdoc, codbod) VALUES (@d, @n, @f, @b)", "@d", coddoc, "@n", numinv, "@f", fecha, "@b", codbod)
        Sql("INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, codbus, codbod, cantidad, preuni, costo) VALUES (@d, @n, 1, @f, @c, @b, @q, @p, 0)",
            "@d", coddoc, "@n", numinv, "@f", fecha, "@c", codbus, "@b", codbod, "@q", cantidad, "@p", precio)
    End Sub
#End Region

#Region "Artículos (J10, J11)"
    <Fact>
    Public Sub Articulo_se_crea_con_el_codigo_siguiente_se_busca_se_modifica_y_no_se_borra_en_uso()
        ' The article code proposed is the next five-digit number within this new family and
        ' subline.
        Dim fam As String = Codigo("F", 1), subl As String = Codigo("S", 4)
        LineaYSublinea(fam, subl)
        Dim codbus As String
        Using f As New FrmMaestroArticulos
            f.Show()
            f.txtCodfam.Text = fam
            f.txtCodsub.Text = subl
            f.ProponerCodigo()
            ' The subline has no articles, so the proposal is 00001. codbus joins family, subline
            ' and article, e.g. "F3" + "S0412" + "00001".
            Assert.Equal("00001", f.txtCodart.Text)
            codbus = fam & subl & "00001"
            Assert.Equal(codbus, f.txtCodbus.Text)
            f.txtNomart.Text = "Tornillo 3/8"
            f.txtCodbar.Text = "B" & codbus
            ' The price is typed with a point for thousands and a comma for decimals, and is
            ' stored as 1234.5.
            f.txtPrecio.Text = "1.234,5"
            ' GrabarArticulo returns "" on success and the messages otherwise. The name is stored
            ' in upper case.
            Assert.Equal("", f.GrabarArticulo())
            f.Close()
        End Using

        Dim art As New Articulos(StrCon)
        art.codbus = codbus
        Assert.True(art.Leer())
        Assert.Equal("TORNILLO 3/8", art.nomart)
        Assert.Equal(1234.5D, CDec(Escalar("SELECT precio FROM InvArticulos WHERE codbus = @c", "@c", codbus)))

        Using f As New FrmMaestroArticulos
            f.Show()
            f.txtCodfam.Text = fam
            f.txtCodsub.Text = subl
            f.ProponerCodigo()
            ' The first article now exists, so the proposal moves on to 00002.
            Assert.Equal("00002", f.txtCodart.Text)
            ' The bar code belongs to the first article.
            f.txtNomart.Text = "TUERCA"
            f.txtCodbar.Text = "B" & codbus
            ' Validar's message names the article that already holds this bar code.
            Assert.Contains(codbus, f.Validar())
            ' Changing the first article.
            Assert.True(f.Cargar(codbus))
            f.txtNomart.Text = "Tornillo 1/2"
            Assert.Equal("", f.GrabarArticulo())
            f.Close()
        End Using
        art = New Articulos(StrCon)
        art.codbus = codbus
        Assert.True(art.Leer())
        Assert.Equal("TORNILLO 1/2", art.nomart)

        ' Unused: no usage lines. Used by a receipt: refused with the inventory line.
        Assert.Equal("", FrmMaestroArticulos.UsoArticulo(art))
        ' A single receipt line in warehouse 1 is enough to count as use by inventory.
        Movimiento(1, Numero(), codbus, 1, 1D, 10D, Date.Today)
        Assert.Equal("* Sistema de Inventario" & vbCrLf, FrmMaestroArticulos.UsoArticulo(art))
    End Sub

    <Fact>
    Public Sub CodigoBarraenUso_deja_el_codigo_del_otro_articulo()
        Dim a As String = Codigo("CB", 6), b As String = Codigo("CB", 6)
        Sql("INSERT INTO InvArticulos (codbus, codbar, nomart) VALUES (@c, @b, 'A')", "@c", a, "@b", "X" & a)
        Dim art As New Articulos(StrCon)
        art.codbus = b
        art.codbar = "X" & a
        ' When the bar code belongs to another article, CodigoBarraenUso returns True and replaces
        ' codbus with that article's code. For the owner itself it returns False.
        Assert.True(art.CodigoBarraenUso())
        Assert.Equal(a, art.codbus)
        art.codbus = a
        Assert.False(art.CodigoBarraenUso())
    End Sub
#End Region

#Region "Maestros (J13..J16)"
    <Fact>
    Public Sub Unidad_se_graba_se_modifica_y_su_uso_se_informa()
        ' The code is numeric text, because coduni is an integer column; the queries convert it
        ' with CInt.
        Dim cod As String = Numero().ToString
        Dim u As New Unidades(StrCon)
        u.coduni = cod
        ' Borrar deletes only after a Leer or Grabar that found the row.
        Assert.False(u.Borrar())
        ' Leer of a code not yet saved returns False, and the following Grabar inserts the unit.
        Assert.False(u.Leer())
        u.nomuni = "CAJA"
        u.abruni = "CJ"
        Assert.True(u.Grabar())
        u.nomuni = "CAJA X 12"
        ' A second Grabar on the same object updates the row, so the count stays at 1.
        u.Grabar()
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM InvUnidadMedida WHERE coduni = @c", "@c", CInt(cod))))
        Dim u2 As New Unidades(StrCon)
        u2.coduni = cod
        Assert.True(u2.Leer())
        Assert.Equal("CAJA X 12", u2.nomuni)
        Assert.Equal("", u2.Uso(0))
        Sql("INSERT INTO InvArticulos (codbus, coduni) VALUES (@c, @u)", "@c", Codigo("UN", 6), "@u", CInt(cod))
        ' One article with this unit is enough for Uso(0) to report use by inventory.
        Assert.Equal("* Sistema de Inventario" & vbCrLf, u2.Uso(0))
    End Sub

    <Fact>
    Public Sub Linea_se_graba_y_no_se_borra_con_articulos()
        Dim cod As String = Codigo("L", 5)
        Dim f As New Familias(StrCon)
        f.codfam = cod
        f.nomfam = "LINEA"
        f.Grabar()
        Dim f2 As New Familias(StrCon)
        f2.codfam = cod
        Assert.True(f2.Leer())
        ' FamEnUso stays False until an article refers to the line through codfam.
        Assert.False(f2.FamEnUso())
        Sql("INSERT INTO InvArticulos (codbus, codfam) VALUES (@c, @f)", "@c", Codigo("LF", 6), "@f", cod)
        Assert.True(f2.FamEnUso())
    End Sub

    ''' <summary>Líneas: a line made with Nuevo after an exempt one is not exempt.</summary>
    <Fact>
    Public Sub Linea_nueva_tras_una_exenta_no_es_exenta()
        Dim lineas() As String = {Codigo("E", 5), Codigo("N", 5)}
        Using reloj As New Windows.Forms.Timer With {.Interval = 100}, f As New FrmFamilias
            ' The timer closes any modal box every 100 ms, so PerformClick on BtnGrabar returns
            ' instead of waiting on the box.
            AddHandler reloj.Tick, Sub() Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).FirstOrDefault(Function(x) x.Modal)?.Close()
            reloj.Start()
            f.Show()
            For Each cod As String In lineas
                f.BtnNuevo.PerformClick()
                f.txtCodfam.Text = cod
                f.txtNomfam.Text = "LINEA " & cod
                ' Only the first line ticks chkExento, so the second line's exento value depends
                ' on BtnNuevo alone.
                If cod = lineas(0) Then f.chkExento.Checked = True
                f.BtnGrabar.PerformClick()
            Next
        End Using
        Assert.Equal(1, CInt(Escalar("SELECT exento FROM InvFamilia WHERE codfam = @c", "@c", lineas(0))))
        Assert.Equal(0, CInt(Escalar("SELECT exento FROM InvFamilia WHERE codfam = @c", "@c", lineas(1))))
    End Sub

    <Fact>
    Public Sub Bodega_se_graba_con_comillas_y_su_uso_se_informa()
        Dim vacia As New Bodega(StrCon)
        ' An empty code finds no warehouse.
        vacia.codbod = ""
        Assert.False(vacia.Leer())
        Dim cod As Integer = NuevaBodega()
        Dim bod As New Bodega(StrCon)
        bod.codbod = cod.ToString
        Assert.True(bod.Leer())
        ' A name with an apostrophe has to be saved and read back intact.
        bod.nombod = "D'ALMACEN"
        bod.Grabar()
        Dim b2 As New Bodega(StrCon)
        b2.codbod = cod.ToString
        Assert.True(b2.Leer())
        Assert.Equal("D'ALMACEN", b2.nombod)
        Assert.Equal("", b2.Uso(0))
        ' A stock row in the warehouse is enough to count as use.
        Sql("INSERT INTO InvStock (codbus, codbod, saltot) VALUES (@c, @b, 5)", "@c", Codigo("BO", 6), "@b", cod)
        Assert.Equal("* Sistema de Inventario" & vbCrLf, b2.Uso(0))
    End Sub

    ''' <summary>Imprimir of units, warehouses and sublines shows the listing with their rows.</summary>
    <Fact>
    Public Sub Listados_de_unidades_bodegas_y_sublineas_muestran_sus_filas()
        Dim cod As Integer = Numero()
        Sql("INSERT INTO InvUnidadMedida (coduni, nomuni, abruni) VALUES (@c, @n, 'LT')", "@c", cod, "@n", "LITRO " & cod)
        Dim bod As Integer = NuevaBodega()
        Dim fam As String = Codigo("P", 3), subl As String = Codigo("S", 4)
        LineaYSublinea(fam, subl)
        ' Each tuple pairs a cached report component with a text that its listing must show. The
        ' viewer receives the component as ReportSource.
        For Each caso In {(CObj(New CachedCrpListadoUnidadesMed), "LITRO " & cod), (CObj(New CachedCrpListaBodega), "BODEGA " & bod),
                          (CObj(New CachedCrpListaSubFamilia), "SUBLINEA " & subl)}
            Using visor As New CrystalDecisions.Windows.Forms.CrystalReportViewer
                visor.ReportSource = caso.Item1
                Assert.Contains(caso.Item2, visor.Text)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub Sublinea_guarda_NULL_en_la_cuenta_y_queda_en_uso_con_articulos()
        Dim fam As String = Codigo("G", 1), subl As String = Codigo("T", 4)
        LineaYSublinea(fam, subl)
        Dim porNombre As New Familias(StrCon)
        porNombre.nomfam = "LINEA " & fam
        ' With only nomfam set, Leer finds the line by name and fills in codfam.
        Assert.True(porNombre.Leer())
        Assert.Equal(fam, porNombre.codfam)
        Dim sf As New SubFamilias(StrCon)
        sf.codfam = fam
        sf.codsub = subl
        Assert.True(sf.Leer())
        ' The text " null " with spaces is stored as SQL NULL, while an account such as "1101" is
        ' stored as given.
        sf.ctacontable = " null "
        sf.ctaexistencias = "1101"
        sf.Grabar()
        Assert.True(IsDBNull(Escalar("SELECT ctacontable FROM InvSubFamilia WHERE codfam = @f AND codsub = @s", "@f", fam, "@s", subl)))
        Assert.Equal("1101", Escalar("SELECT ctaexistencias FROM InvSubFamilia WHERE codfam = @f AND codsub = @s", "@f", fam, "@s", subl))
        Assert.False(sf.SubEnUso())
        Sql("INSERT INTO InvArticulos (codbus, codfam, codsub) VALUES (@c, @f, @s)", "@c", Codigo("SU", 6), "@f", fam, "@s", subl)
        ' An article with this family and subline is enough to put the subline in use.
        Assert.True(sf.SubEnUso())
    End Sub
#End Region

#Region "Toma de inventario (J82..J85)"
    <Fact>
    Public Sub Toma_se_graba_y_al_cerrar_genera_el_consumo_de_la_diferencia()
        Dim bod As Integer = NuevaBodega()
        Dim codbus As String = Codigo("TO", 6)
        Sql("INSERT INTO InvArticulos (codbus, nomart, costo) VALUES (@c, 'ARTICULO TOMA', 100)", "@c", codbus)
        Movimiento(1, Numero(), codbus, bod, 10D, 100D, Date.Today)
        ' Movimiento only writes the document, so the warehouse stock of 10 is written to InvStock
        ' directly.
        Sql("INSERT INTO InvStock (codbus, codbod, saltot) VALUES (@c, @b, 10)", "@c", codbus, "@b", bod)
        Using f As New FrmTomaInventario
            f.Show()
            f.CmbCodbod.SelectedValue = bod
            Dim linea = f.AgregarLinea(codbus, 7D)
            Assert.Equal(10D, CDec(linea.Cells("stock_logico").Value))
            ' A count of 7 against a logical stock of 10 gives a difference of 7 − 10 = −3.
            Assert.Equal(-3D, CDec(linea.Cells("diferencia").Value))
            ' GrabarToma writes the count to three tables: the header invTomaEncabezado,
            ' invPreToma keyed by the count number, and InvToma per article and warehouse.
            Assert.True(f.GrabarToma())
            Dim toma As Integer = CInt(f.txtCodtoma.Text)
            Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM invTomaEncabezado WHERE codtoma = @t", "@t", toma)))
            Assert.Equal(7D, CDec(Escalar("SELECT stockfisico FROM invPreToma WHERE idPreToma = @t", "@t", toma)))
            Assert.Equal(7D, CDec(Escalar("SELECT stock_fisico FROM InvToma WHERE codbus = @c AND bodega = @b", "@c", codbus, "@b", bod)))

            ' Item1 is the number of the type-2 document carrying the shortage of 3. Item2 is 0
            ' for this count.
            Dim docs = f.CerrarToma()
            Assert.True(docs.Item1 > 0)
            Assert.Equal(0, docs.Item2)
            Assert.True(f.cerrada)
            Assert.Equal(3D, CDec(Escalar("SELECT cantidad FROM invDetalle WHERE coddoc = 2 AND numinv = @n AND codbus = @c", "@n", docs.Item1, "@c", codbus)))
            Assert.Equal(docs.Item1, CInt(Escalar("SELECT documento FROM InvCierreToma WHERE codtoma = @t AND codbus = @c AND tipodoc = 2", "@t", toma, "@c", codbus)))
            ' The consumption brings the stock from 10 down to 7, matching the count.
            Assert.Equal(7D, CDec(Escalar("SELECT saltot FROM InvStock WHERE codbus = @c AND codbod = @b", "@c", codbus, "@b", bod)))
            Dim art As New Articulos(StrCon)
            art.codtoma = toma
            Assert.True(art.LeerValidaCierre())
            ' LeerValidaCierre sets validaCierre to 1 once the count is closed.
            Assert.Equal(1, art.validaCierre)
            f.Close()
        End Using
    End Sub
#End Region

#Region "Costos (J86, J87)"
    <Fact>
    Public Sub Calculo_del_mes_deja_el_costo_promedio_y_el_stock()
        Dim bod As Integer = NuevaBodega()
        Dim codbus As String = Codigo("CO", 6)
        Dim hoy As Date = Date.Today
        Dim dia1 As New Date(hoy.Year, hoy.Month, 1)
        Sql("INSERT INTO InvArticulos (codbus, nomart) VALUES (@c, 'ARTICULO COSTO')", "@c", codbus)
        ' Two receipts of 10 at 100 and 200 and an exit of 5 give an average of (10 × 100 + 10 ×
        ' 200) / 20 = 150 and a stock of 20 − 5 = 15.
        Movimiento(1, Numero(), codbus, bod, 10D, 100D, dia1)
        Movimiento(1, Numero(), codbus, bod, 10D, 200D, dia1)
        Movimiento(2, Numero(), codbus, bod, 5D, 0D, dia1)
        Using f As New FrmCalculoCostos
            ' Other articles may have movements in the same month, so the result is only required
            ' to be at least 3.
            Assert.True(f.Procesar(hoy.Month, hoy.Year) >= 3)
            Dim filas = f.dtproceso_final.Select("articulo = '" & codbus & "'")
            Assert.Equal(3, filas.Length)
            ' The lines of this article are typed 1, 1 for the receipts and 2 for the exit, in the
            ' order they were written.
            Assert.Equal(New Object() {1, 1, 2}, filas.Select(Function(r) r("tipo")).ToArray())
            ' Keys of diccionarioultimocosto have the form year-month-'codbus'-warehouse, with the
            ' code in quotes, e.g. "2024-5-'A1'-2".
            Assert.True(f.diccionarioultimocosto.ContainsKey(hoy.Year & "-" & hoy.Month & "-'" & codbus & "'-" & bod))
        End Using
        Assert.Equal(150D, CDec(Escalar("SELECT costo FROM InvArticulos WHERE codbus = @c", "@c", codbus)))
        Assert.Equal(15D, CDec(Escalar("SELECT stogen FROM InvArticulos WHERE codbus = @c", "@c", codbus)))
        ' procesarcosto is set back to 0 after the article's cost is calculated.
        Assert.Equal(0, CInt(Escalar("SELECT procesarcosto FROM InvArticulos WHERE codbus = @c", "@c", codbus)))
    End Sub

    <Fact>
    Public Sub NuevoCostoUltimo_la_ultima_llamada_de_la_clave_gana_y_Actualiza_Movimiento_tipifica()
        Using f As New FrmCalculoCostos
            Dim c As New CalculoCostos(StrCon)
            ' The form is attached by hand, so the calculator writes into that form's dictionary
            ' and tables.
            c._FrmCalculoCostos = f
            c.ano = "2024" : c.mes = "5" : c.codbod = "2"
            c.NuevoCostoUltimo(1D, 1D, 10D, 1D, 1D, 10D, 10D, "A1", 1)
            ' Both calls fall on the key "2024-5-'A1'-2". The later one wins with cost 20, and
            ' dtUltimoCosto stays empty.
            c.NuevoCostoUltimo(1D, 1D, 20D, 1D, 1D, 20D, 20D, "A1", 2)
            Assert.Equal(20D, CDec(f.diccionarioultimocosto("2024-5-'A1'-2")("costo")))
            Assert.Equal(0, f.dtUltimoCosto.Rows.Count)
            For Each caso In {("I", 1), ("I", 2), ("V", 1)}
                ' "I" with 1 and 2 and "V" with 1 become types 1, 2 and 3 in dtproceso_final. The
                ' 7 passed in becomes A1's entry in costoarticulos.
                c.Actualiza_Movimiento(caso.Item1, caso.Item2, 1, 1, 0D, 0D, 7D, 0D, 0D, 0D, 1, 0D, "A1", "", Date.Today, 0D, 0D, 0D, 0D)
            Next
            Assert.Equal(New Object() {1, 2, 3}, f.dtproceso_final.Rows.Cast(Of DataRow).Select(Function(r) r("tipo")).ToArray())
            Assert.Equal(7D, c.costoarticulos("A1"))
            c.mes = "x"
            ' Procesar_Costo reads mes as a number, so "x" raises a FormatException.
            Assert.Throws(Of FormatException)(Function() c.Procesar_Costo())
        End Using
    End Sub
#End Region

End Class
