Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports Inventario
Imports PrixusUtiles

''' <summary>
''' Sales side: the Decimal texts that go into SQL, the small masters (collector, additional tax,
''' accounting lengths) and the sales document with its electronic-document file.
''' </summary>
Public Class VentasTests

    Private Const Grupo As Integer = 10
    ''' <summary>
    ''' Customer key that Preparar deletes and reinserts; the file's receiver line starts with this
    ''' value, a dash and the stored check digit '1'.
    ''' </summary>
    Private Const Rut As Integer = 11111111

    Public Sub New()
        ' xUnit builds a new instance for every test, so the database preparation runs before each
        ' one.
        BaseDeDatos.Preparar()
    End Sub

    Private Shared Function Ejecutar(sql As String, ParamArray pares() As Object) As Object
        Using cn As New SqlConnection(StrCon)
            cn.Open()
            Using cmd As New SqlCommand(sql, cn)
                ' With four pair items i takes 0 and 2; with none, the range 0 To -2 is empty, and
                ' an unpaired trailing name is skipped.
                For i As Integer = 0 To pares.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(pares(i)), pares(i + 1))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A document type, a customer, an article and fresh file folders; returns (directorio1, directorio2).</summary>
    Private Shared Function Preparar(coddoc As Integer, codsii As Integer) As String()
        ' Each row is deleted before it is inserted so that reruns never hit an existing key,
        ' leaving one known document type, customer and article.
        Ejecutar("DELETE FROM VenDocumentos WHERE grudoc = @g AND coddoc = @c", "@g", Grupo, "@c", coddoc)
        Ejecutar("INSERT INTO VenDocumentos (grudoc, coddoc, nombre, codsii, folio) VALUES (@g, @c, @n, @s, 99999999)",
                 "@g", Grupo, "@c", coddoc, "@n", "DOCUMENTO SII " & codsii, "@s", codsii)
        Ejecutar("DELETE FROM conCtacte WHERE rutcte = @r", "@r", Rut)
        Ejecutar("INSERT INTO conCtacte (rutcte, digcte, codcte, nomcte, gircte, dircte, ciudad, tipo, status) VALUES (@r, '1', 'C1', 'CLIENTE PRUEBA', 'COMERCIO', 'CALLE UNO 123', 'SANTIAGO', 1, 0)", "@r", Rut)
        Ejecutar("DELETE FROM InvArticulos WHERE codbus = 'VTA-001'")
        Ejecutar("INSERT INTO InvArticulos (codbus, codfam, codart, nomart, precio, exento) VALUES ('VTA-001', '10', '200', 'TORNILLO', 1000, 0)")
        ' Each call uses a GUID-named root, so a file left by an earlier run can never satisfy a
        ' later existence check.
        Dim raiz As String = Path.Combine(Path.GetTempPath(), "ventas_" & Guid.NewGuid.ToString("N"))
        Dim d1 As String = Path.Combine(raiz, "d1"), d2 As String = Path.Combine(raiz, "d2")
        Directory.CreateDirectory(d1) : Directory.CreateDirectory(d2)
        ' Points every VenParametros row at the fresh folders, so the saved document's output
        ' lands where the test looks.
        Ejecutar("UPDATE VenParametros SET directorio1 = @d1, directorio2 = @d2", "@d1", d1, "@d2", d2)
        Return {d1, d2}
    End Function

    Private Shared Function NuevoNumero() As Long
        ' Milliseconds Mod 800000 plus 100000 gives 100000 to 899999. The value repeats every 800
        ' seconds, which keeps document numbers distinct between runs.
        Return 100000 + (DateTime.Now.Ticks \ 10000) Mod 800000
    End Function

    ''' <summary>The program joins folders with "\"; the file is looked up with either separator.</summary>
    Private Shared Function Buscar(carpeta As String, ParamArray partes() As String) As String
        ' Path.Combine uses the platform separator; when that finds nothing, the backslash-joined
        ' form the program builds is tried next.
        Dim posix As String = Path.Combine({carpeta}.Concat(partes).ToArray)
        If File.Exists(posix) Then Return posix
        Dim windows As String = carpeta & "\" & String.Join("\", partes)
        If File.Exists(windows) Then Return windows
        ' Returning Nothing lets the tests assert that a file is absent.
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds an unsaved document with a fixed header and a single detail line, then recomputes the
    ''' totals. The caller owns disposal, and Preparar must run first.
    ''' </summary>
    Private Shared Function Documento(coddoc As Integer, numinv As Long, cantidad As Decimal, precio As Decimal) As FrmDocumentos
        Dim f As New FrmDocumentos
        f.Cargar()
        ' Selecting the type succeeds only if the VenDocumentos row written by Preparar exists.
        Assert.True(f.SeleccionaTipo(CStr(Grupo), CStr(coddoc)))
        f.txtNuminv.Text = numinv.ToString
        f.txtRutcte.Text = Rut.ToString
        f.dtpFecDoc.Value = New Date(2024, 3, 5)
        f.dtpFecVen.Value = New Date(2024, 4, 4)
        f.txtComent.Text = "ENTREGA EN BODEGA"
        Dim r As DataRow = f.Detalle.NewRow
        ' Quantity and price are assigned after the article lookup, so the test's values are the
        ' ones totalled.
        Assert.True(f.DatosArticulo(r, "VTA-001"))
        r("cantidad") = cantidad
        r("preuni") = precio
        r("glolin") = "LINEA UNO"
        f.Detalle.Rows.Add(r)
        f.TotalesdedeLookup()
        Return f
    End Function

    ' --- Decimal text for SQL ---

    <Theory>
    <InlineData("12345.5", "12345.50", "12345.5000")>
    <InlineData("0", "0.00", "0.0000")>
    <InlineData("-3.25", "-3.25", "-3.2500")>
    <InlineData("1234567.891", "1234567.89", "1234567.8910")>
    <InlineData("2.123456", "2.12", "2.1235")>
    Public Sub F2_y_F4_dan_punto_decimal_sin_miles_en_cualquier_cultura(valor As String, f2 As String, f4 As String)
        ' Parsing with the invariant culture keeps the inputs independent of the machine's
        ' culture.
        Dim d As Decimal = Decimal.Parse(valor, CultureInfo.InvariantCulture)
        Dim antes As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            ' es-CL uses a comma decimal separator and dot grouping. The expected texts still use
            ' a dot and no grouping, with rounding, e.g. 2.123456 gives "2.12" and "2.1235".
            Thread.CurrentThread.CurrentCulture = New CultureInfo("es-CL")
            Assert.Equal(f2, d.F2_FormattedValue)
            Assert.Equal(f4, d.F4_FormattedValue())
            ' Both extension sets must produce the same text.
            Assert.Equal(f2, PeldarexUtiles.DefaultValuesExtensions.F2_FormattedValue(d))
            Assert.Equal(f4, PeldarexUtiles.DefaultValuesExtensions.F4_FormattedValue(d))
        Finally
            ' Restoring the culture in Finally keeps it from leaking into later tests on the same
            ' thread.
            Thread.CurrentThread.CurrentCulture = antes
        End Try
    End Sub

    ' --- Masters ---

    <Fact>
    Public Sub Cobradores_Leer_menos_uno_lee_el_codcob_ya_asignado()
        ' Code 78 is removed so it is certainly missing.
        Ejecutar("DELETE FROM CobCobradores WHERE codcob IN (77, 78)")
        Ejecutar("INSERT INTO CobCobradores (codcob, nomcob) VALUES (77, 'JUAN COBRADOR')")
        Dim c As New Cobradores(StrCon)
        c.codcob = 77
        ' -1 makes Leer use the codcob already assigned, 77.
        Assert.True(c.Leer(-1))
        Assert.Equal("JUAN COBRADOR", c.nomcob)
        ' A missing code returns False, still takes 78 as codcob, and clears nomcob to an empty
        ' string.
        Assert.False(c.Leer(78))
        Assert.Equal(78, c.codcob)
        Assert.Equal("", c.nomcob)
    End Sub

    <Fact>
    Public Sub ClsImpuestos_codigo_cero_es_sin_impuesto_y_no_consulta()
        ' The server in this connection string cannot be reached, so passing shows that code 0
        ' returns False without querying.
        Dim i As New ClsImpuestos("Data Source=sin.servidor;Initial Catalog=x")
        i.codigo = 0
        Assert.False(i.Leer())
        Assert.Equal("", i.descripcion)
    End Sub

    <Fact>
    Public Sub ClsImpuestos_lee_la_descripcion()
        Ejecutar("DELETE FROM VenImpuestos WHERE codigo = 25")
        Ejecutar("INSERT INTO VenImpuestos (codigo, descripcion, valor) VALUES (25, 'ILA VINOS', 20.5)")
        Dim i As New ClsImpuestos(StrCon)
        i.codigo = "25"
        Assert.True(i.Leer())
        Assert.Equal("ILA VINOS", i.descripcion)
        Assert.Equal(20.5D, i.valor)
    End Sub

    <Fact>
    Public Sub AnalisisVenta_carga_solo_los_codigos_de_venta()
        Ejecutar("DELETE FROM conAnalisis WHERE codigoAnalisis IN (901, 902)")
        Ejecutar("INSERT INTO conAnalisis (codigoAnalisis, tipoanalisis, descripcion) VALUES (901, 1, 'VENTA MESON')")
        Ejecutar("INSERT INTO conAnalisis (codigoAnalisis, tipoanalisis, descripcion) VALUES (902, 2, 'OTRO TIPO')")
        ' Gives the unparented ComboBox a binding context so its DataSource binding takes effect.
        Dim cmb As New ComboBox With {.BindingContext = New BindingContext}
        Assert.True(New AnalisisVenta(StrCon).Carga_Combo(cmb))
        Dim t As DataTable = CType(cmb.DataSource, DataTable)
        ' Only tipoanalisis 1 rows are expected: 901 is loaded and 902 is not.
        Assert.Contains(t.Rows.Cast(Of DataRow), Function(r) CInt(r("codigoAnalisis")) = 901)
        Assert.DoesNotContain(t.Rows.Cast(Of DataRow), Function(r) CInt(r("codigoAnalisis")) = 902)
    End Sub

    <Fact>
    Public Sub ClsParametrosCon_sin_parametros_usa_2_2_3()
        ' A one-second connect timeout makes the read fail quickly, after which the lengths keep
        ' their defaults 2, 2 and 3.
        Dim p As New ClsParametrosCon("Data Source=sin.servidor;Initial Catalog=x;Connect Timeout=1")
        Assert.False(p.Leer())
        Assert.Equal(2, p.Largo_cla)
        Assert.Equal(2, p.Largo_sub)
        Assert.Equal(3, p.Largo_cta)
    End Sub

    ' --- Sales document ---

    <Fact>
    Public Sub Factura_exenta_34_deja_todas_las_lineas_exentas_y_sin_iva()
        ' Document type 34 marks the line exempt: 2 × 1500 = 3000 with IVA 0.
        Preparar(903, 34)
        Using f As FrmDocumentos = Documento(903, NuevoNumero(), 2, 1500)
            Dim r As DataRow = f.Detalle.Rows(0)
            Assert.Equal(1, CInt(r("exento")))
            Assert.Equal(3000D, CDec(r("pretot")))
            Assert.Contains("IVA: 0", f.lblTotal.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Saving an invoice (SII 33) stores header and line, writes directorio2\33\33_n.txt in the
    ''' "|" / "}" / "~" / "\" layout with dates yyyy-MM-dd, copies it to directorio1\33_n.txt and marks
    ''' the header printed.
    ''' </summary>
    <Fact>
    Public Sub Factura_33_grabada_escribe_su_archivo_y_la_copia_y_queda_impresa()
        ' dirs(0) is directorio1 and dirs(1) is directorio2.
        Dim dirs() As String = Preparar(901, 33)
        Dim numinv As Long = NuevoNumero()
        Using f As FrmDocumentos = Documento(901, numinv, 5, 1000.4D)
            Assert.True(f.Grabar())
        End Using
        ' Neto 5 × 1000.4 = 5002. IVA at 19% is 950.38, stored as 950, so the total is 5952.
        Assert.Equal(5002D, CDec(Ejecutar("SELECT neto FROM venEncabezado WHERE grudoc = @g AND coddoc = 901 AND numinv = @n", "@g", Grupo, "@n", numinv)))
        Assert.Equal(5952D, CDec(Ejecutar("SELECT total FROM venEncabezado WHERE grudoc = @g AND coddoc = 901 AND numinv = @n", "@g", Grupo, "@n", numinv)))
        Assert.Equal(1, CInt(Ejecutar("SELECT COUNT(*) FROM venDetalle WHERE grudoc = @g AND coddoc = 901 AND numinv = @n", "@g", Grupo, "@n", numinv)))
        Assert.True(impresion_ok)
        Dim archivo As String = Buscar(dirs(1), "33", "33_" & numinv & ".txt")
        Dim copia As String = Buscar(dirs(0), "33_" & numinv & ".txt")
        Assert.NotNull(archivo)
        Assert.NotNull(copia)
        Dim lineas() As String = File.ReadAllLines(archivo)
        ' Field 6 is read back from the file itself and only has to end in " DIAS". Both dates are
        ' written as yyyy-MM-dd.
        Assert.Equal("33|" & numinv & "|2024-03-05||||" & lineas(0).Split("|"c)(6) & "|2024-04-04}", lineas(0))
        Assert.EndsWith(" DIAS", lineas(0).Split("|"c)(6))
        Assert.StartsWith(Rut & "-1|C1|CLIENTE PRUEBA", lineas(2))
        ' Totals line: neto, exempt 0, rate 19, IVA, total, closed by "}".
        Assert.Equal("5002|0|19|950|5952|}", lineas(4))
        Assert.Equal("~", lineas(5))
        ' Line fields are family-article code with name, gloss, quantity, unit, price with a dot
        ' decimal, and line total.
        Assert.Equal("|10-200 TORNILLO|LINEA UNO|5|SER|1000.4|||5002|}", lineas(6))
        Assert.Equal("~", lineas(7))
        Assert.Equal("\", lineas(lineas.Length - 1))
        Assert.Equal(File.ReadAllText(archivo), File.ReadAllText(copia))
        ' flgimp becomes 1 once the document is printed.
        Assert.Equal(1, CInt(Ejecutar("SELECT flgimp FROM venEncabezado WHERE grudoc = @g AND coddoc = 901 AND numinv = @n", "@g", Grupo, "@n", numinv)))
    End Sub

    <Fact>
    Public Sub Boleta_39_grabada_escribe_solo_en_directorio1()
        Dim dirs() As String = Preparar(902, 39)
        Dim numinv As Long = NuevoNumero()
        Using f As FrmDocumentos = Documento(902, numinv, 1, 2380)
            Assert.True(f.Grabar())
        End Using
        Assert.True(impresion_ok)
        Dim archivo As String = Buscar(dirs(0), "39_" & numinv & ".txt")
        Assert.NotNull(archivo)
        ' Type 39 writes nothing under directorio2.
        Assert.Null(Buscar(dirs(1), "39", "39_" & numinv & ".txt"))
        ' The trailing "}" is stripped before splitting so the last header field compares cleanly.
        Dim cabecera() As String = File.ReadAllLines(archivo)(0).TrimEnd("}"c).Split("|"c)
        Assert.Equal({"39", numinv.ToString, "2024-03-05", "3"}, cabecera.Take(4).ToArray)
    End Sub

End Class
