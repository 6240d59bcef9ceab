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

    Private Const Rut As Integer = 12121212

    ''' <summary>Fresh file folders and the layout setting; a customer in ANCUD and an article; returns (directorio1, directorio2).</summary>
    Private Shared Function Preparar(layout As Integer) As String()
        Dim raiz As String = Path.Combine(Path.GetTempPath(), "archivos_" & Guid.NewGuid.ToString("N"))
        Dim d() As String = {Path.Combine(raiz, "d1"), Path.Combine(raiz, "d2")}
        Ejecutar("UPDATE VenParametros SET directorio1 = @d1, directorio2 = @d2, doctoelectronico = @l", "@d1", d(0), "@d2", d(1), "@l", layout)
        Ejecutar("DELETE FROM conCtacte WHERE rutcte = @r", "@r", Rut)
        Ejecutar("INSERT INTO conCtacte (rutcte, digcte, codcte, nomcte, gircte, dircte, ciudad, comcte, tipo, status) VALUES (@r, '4', 'C2', 'RECEPTOR', 'COMERCIO', 'CALLE DOS 2', 'CASTRO', (SELECT IdComuna FROM PriComuna WHERE descripcion = 'ANCUD'), 1, 0)", "@r", Rut)
        Ejecutar("DELETE FROM InvArticulos WHERE codbus = 'ARC-001'")
        Ejecutar("INSERT INTO InvArticulos (codbus, codfam, codart, nomart, precio, exento) VALUES ('ARC-001', '10', '300', 'ARANDELA', 500, 0)")
        Return d
    End Function

    ''' <summary>Saves document grudoc/coddoc number n of the shipped type with one line.</summary>
    Private Shared Sub Grabar(grudoc As Integer, coddoc As Integer, n As Integer)
        Ejecutar("DELETE FROM venEncabezado WHERE grudoc = @g AND coddoc = @c AND numinv = @n", "@g", grudoc, "@c", coddoc, "@n", n)
        Ejecutar("DELETE FROM venDetalle WHERE grudoc = @g AND coddoc = @c AND numinv = @n", "@g", grudoc, "@c", coddoc, "@n", n)
        Using f As New FrmDocumentos
            f.Cargar()
            Assert.True(f.SeleccionaTipo(CStr(grudoc), CStr(coddoc)))
            f.txtNuminv.Text = n.ToString
            f.txtRutcte.Text = Rut.ToString
            Dim r As DataRow = f.Detalle.NewRow
            Assert.True(f.DatosArticulo(r, "ARC-001"))
            f.Detalle.Rows.Add(r)
            Assert.True(f.Grabar())
        End Using
    End Sub

    Private Shared Function Leer(ParamArray partes() As String) As String
        Dim ruta As String = Path.Combine(partes)
        If Not File.Exists(ruta) Then ruta = partes(0) & "\" & String.Join("\", partes.Skip(1))
        Return File.ReadAllText(ruta)
    End Function

    <Fact>
    Public Sub Boleta_39_del_rango_sembrado_lleva_la_comuna_del_receptor_y_fechas_yyyy_MM_dd()
        Dim d() As String = Preparar(0)
        Dim tipo As New ClsMDocumentos(StrCon) With {.Grupo = "10", .coddoc = "39"}
        Assert.True(tipo.Leer())
        Assert.InRange(990L, 1L, tipo.Folio)
        Grabar(10, 39, 990)
        Dim lineas() As String = Leer(d(0), "39_990.txt").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal("ANCUD", lineas(2).Split("|"c)(5))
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
    <InlineData(3, 50, 52, 994, "052_NPG_GUIADES_994.SPF", "RECEPTOR")>
    Public Sub El_parametro_de_ventas_elige_el_formato_del_archivo(layout As Integer, grudoc As Integer, coddoc As Integer, n As Integer, archivo As String, contiene As String)
        Dim d() As String = Preparar(layout)
        Try
            Grabar(grudoc, coddoc, n)
            Dim partes() As String = archivo.Split("/"c)
            Dim texto As String = If(partes.Length = 1, Leer(d(0), archivo), Leer(d(1), partes(1), partes(2)))
            Assert.Contains(contiene, texto)
        Finally
            Ejecutar("UPDATE VenParametros SET doctoelectronico = 0")
        End Try
    End Sub

    <Fact>
    Public Sub Articulos_mas_imagenes_lista_los_articulos_del_rango_con_su_imagen()
        For Each c As String In {"IMGA1", "IMGA2", "IMGB1"}
            Ejecutar("DELETE FROM InvArticulos WHERE codbus = @c", "@c", c)
            Ejecutar("INSERT INTO InvArticulos (codbus, codfam, codart, nomart) VALUES (@c, '10', @c, 'ARTICULO ' + @c)", "@c", c)
        Next
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "img_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(carpeta)
        File.WriteAllBytes(Path.Combine(carpeta, "IMGA1.png"), {1, 2, 3})
        Dim rp As New Articulos_mas_imagenes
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
        antes.Leer()
        Using f As New FrmParametrosVen
            f.Show()
            f.Controls.Find("directorio1", True)(0).Text = "/tmp/dte-prueba"
            CType(f.Controls.Find("doctoelectronico", True)(0), ComboBox).SelectedIndex = 2
            f.Controls.Find("Max_desc_lineal", True)(0).Text = "12,5"
            f.chkMeses(11).Checked = False
            Assert.True(f.Guardar())
        End Using
        Dim par As New ParametrosVen(StrCon)
        Assert.True(par.Leer())
        Assert.Equal("/tmp/dte-prueba", par.directorio1)
        Assert.Equal("2", par.doctoelectronico)
        Assert.Equal(12.5D, CDec(Ejecutar("SELECT max_desc_lineal FROM VenParametros")))
        par.año = Today.Year.ToString
        Assert.True(par.Leer_Periodo())
        Assert.False(par.mes12)
        Ejecutar("UPDATE VenParametros SET directorio1 = @d, doctoelectronico = 0, max_desc_lineal = 0", "@d", If(antes.directorio1, ""))
        Ejecutar("UPDATE VenPeriodos SET mes12 = 1")
    End Sub

    ''' <summary>A year without months is inserted on the first save and updated on the next.</summary>
    <Fact>
    Public Sub Meses_de_inventario_de_un_año_nuevo_se_insertan_y_luego_se_actualizan()
        Ejecutar("DELETE FROM InvPeriodos WHERE año = '2031'")
        Using f As New FrmParametrosInv
            f.Show()
            f.nudAño.Value = 2031
            Assert.False(f.chkMeses(0).Checked)
            f.chkMeses(0).Checked = True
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
            f.CmbComcte.SelectedIndex = 3
            f.ButtonItem3.PerformClick()
            Assert.Equal(-1, f.CmbComcte.SelectedIndex)
        End Using
    End Sub

End Class
