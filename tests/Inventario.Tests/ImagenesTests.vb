Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports Inventario

''' <summary>
''' The class has no constructor that prepares the database. The only test here that reads tables
''' calls BaseDeDatos.Preparar itself.
''' </summary>
Public Class ImagenesTests

    ' --- Crystal: cached report components ---

    <Theory>
    <InlineData(GetType(CachedCrpConsumo), GetType(CrpConsumo))>
    <InlineData(GetType(CachedCrpDevolucion), GetType(CrpDevolucion))>
    <InlineData(GetType(CachedCrpEntrada), GetType(CrpEntrada))>
    <InlineData(GetType(CachedCrpEstNegocio), GetType(CrpEstNegocio))>
    <InlineData(GetType(CachedCrpListaBodega), GetType(CrpListaBodega))>
    <InlineData(GetType(CachedCrpOrden), GetType(CrpOrden))>
    <InlineData(GetType(CachedCrpSolicitud), GetType(CrpSolicitud))>
    <InlineData(GetType(CachedCrpGuias), GetType(CrpGuias))>
    <InlineData(GetType(CachedCrpListaUsuario), GetType(CrpListaUsuario))>
    <InlineData(GetType(CachedCrpListaArticulos), GetType(CrpListaArticulos))>
    <InlineData(GetType(CachedCrpListaCentroCosto), GetType(CrpListaCentroCosto))>
    <InlineData(GetType(CachedcrpListadoBancos), GetType(crpListadoBancos))>
    <InlineData(GetType(CachedcrpListadoMonedas), GetType(crpListadoMonedas))>
    <InlineData(GetType(CachedCrpListadoUnidadesMed), GetType(CrpListadoUnidadesMed))>
    <InlineData(GetType(CachedCrpListaFormasPago), GetType(CrpListaFormasPago))>
    <InlineData(GetType(CachedCrpListaProveedores), GetType(CrpListaProveedores))>
    <InlineData(GetType(CachedCrpListaSubFamilia), GetType(CrpListaSubFamilia))>
    Public Sub CreateReport_da_un_informe_nuevo_con_el_Site_del_componente(tipoCache As Type, tipoInforme As Type)
        ' The component is added to a Container so that it receives a Site. CreateReport must hand
        ' that same Site to each report it creates.
        Using contenedor As New Container()
            Dim comp = CType(Activator.CreateInstance(tipoCache), Component)
            contenedor.Add(comp)
            Dim cache = CType(comp, ICachedReport)
            Dim r1 As ReportDocument = cache.CreateReport()
            ' Two calls have to give two distinct report objects, so the component builds a new
            ' report on every call instead of holding one.
            Dim r2 As ReportDocument = cache.CreateReport()
            Assert.IsType(tipoInforme, r1)
            Assert.NotSame(r1, r2)
            Assert.NotNull(comp.Site)
            Assert.Same(comp.Site, r1.Site)
            ' The resource name is the report class name plus ".rpt", e.g. CrpConsumo gives
            ' "CrpConsumo.rpt".
            Assert.Equal(tipoInforme.Name & ".rpt", CType(r1, ReportClass).ResourceName)
            Assert.True(cache.IsCacheable)
            Assert.False(cache.ShareDBLogonInfo)
            Assert.Equal(CachedReportConstants.DEFAULT_TIMEOUT, cache.CacheTimeOut)
            Assert.Null(cache.GetCustomizedCacheKey(Nothing))
        End Using
    End Sub

    <Fact>
    Public Sub Articulos_mas_imagenes_se_carga_desde_informes_junto_al_programa()
        Dim rp As New Articulos_mas_imagenes
        ' The path is built from the test base folder with any trailing slash removed. The .rpt
        ' file must therefore sit in an "informes" folder beside the test binaries.
        rp.Load(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c) & "\informes\Articulos_mas_imagenes.rpt")
        ' The file name is compared in lower case, so the check holds whatever casing the file has
        ' on disk.
        Assert.Equal("articulos_mas_imagenes.rpt", Path.GetFileName(rp.FileName).ToLowerInvariant())
        Dim tablas = rp.Database.Tables.Cast(Of Table)().Select(Function(t) t.Name).ToList()
        ' Crystal Reports names a stored-procedure table with its procedure number, hence the ";1"
        ' suffix.
        Assert.Contains("sp_Registro_Sel;1", tablas)
    End Sub

    ' --- Images, files, viewer ---

    <Theory>
    <InlineData(1536, "1.5 Kb")>
    <InlineData(1024, "1024 b")>
    <InlineData(2621440, "2.5 Mb")>
    Public Sub FormatFileSize_divide_por_1024_mientras_supere_1024(bytes As Long, esperado As String)
        Dim antes = Thread.CurrentThread.CurrentCulture
        Try
            ' The culture is forced to invariant so that the decimal separator is a point ("1.5
            ' Kb"). The previous culture is restored in Finally, even when an assert fails.
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
            ' Worked values: 1536 / 1024 = 1.5 gives "1.5 Kb". 1024 does not exceed 1024, so it
            ' stays "1024 b". 2621440 / 1024 = 2560, and 2560 / 1024 = 2.5 gives "2.5 Mb". A
            ' DBNull size gives an empty string.
            Assert.Equal(esperado, FormDocumentosArticulo.FormatFileSize(bytes))
            Assert.Equal("", FormDocumentosArticulo.FormatFileSize(DBNull.Value))
        Finally
            Thread.CurrentThread.CurrentCulture = antes
        End Try
    End Sub

    <Fact>
    Public Sub El_visor_da_la_vuelta_en_ambos_extremos()
        Using visor As New FormArticuloImagenVsor
            ' Three images are enough to see both wraps, from 0 back to 2 and from 2 forward to 0.
            visor.listimagenes = New List(Of Image) From {New Bitmap(2, 2), New Bitmap(2, 2), New Bitmap(2, 2)}
            ' The buttons' Click handlers are private, so they are found by reflection and invoked
            ' directly with a null sender.
            Dim anterior = GetType(FormArticuloImagenVsor).GetMethod("ButtonX1_Click", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim siguiente = GetType(FormArticuloImagenVsor).GetMethod("ButtonX2_Click", BindingFlags.NonPublic Or BindingFlags.Instance)
            visor.idactual = 0
            ' From index 0, the previous button wraps to the last index, 2 = Count − 1. Next then
            ' wraps 2 to 0, and a further next simply steps to 1.
            anterior.Invoke(visor, {Nothing, EventArgs.Empty})
            Assert.Equal(2, visor.idactual)
            siguiente.Invoke(visor, {Nothing, EventArgs.Empty})
            Assert.Equal(0, visor.idactual)
            siguiente.Invoke(visor, {Nothing, EventArgs.Empty})
            Assert.Equal(1, visor.idactual)
        End Using
    End Sub

    ' Opening the images screen loads the database images and then the bucket images: each load
    ' fills its own tab only, and dtfiles keeps the database rows the viewer reads dates from.
    <Fact>
    Public Sub Abrir_imagenes_deja_las_de_la_base_y_las_del_almacen()
        BaseDeDatos.Preparar()
        Const codbus As String = "IMG-TAB"
        ' The images table lives in the company's "_ARCHIVOS" database and is addressed by a
        ' three-part name. The name is concatenated into the SQL because object names cannot be
        ' parameters.
        Dim tabla As String = bdempresa & "_ARCHIVOS.dbo.invImagenesArticulo"
        Ejecutar("DELETE FROM " & tabla & " WHERE codbus = @c", "@c", codbus)
        Ejecutar("DELETE FROM invArticulosIMG WHERE codbus = @c", "@c", codbus)
        ' A real 2 × 2 PNG is stored so the screen has bytes it can decode into an image.
        Dim png As New MemoryStream()
        Using b As New Bitmap(2, 2)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        ' The database images use orders 1 and 3, and the bucket row uses order 12. The asserts
        ' read PictureBox1, PictureBox3 and PictureBox12, which carry those numbers.
        For Each orden In {1, 3}
            Ejecutar("INSERT INTO " & tabla & " (codbus, idorden, principal, nombre_archivo, descripcion, archivo, fecha_creacion)" &
                     " VALUES (@c, @o, 0, 'a.png', 'a.png', @b, GETDATE())", "@c", codbus, "@o", orden, "@b", png.ToArray())
        Next
        ' The bucket row has a key that is not in the store and an empty url. The assert only
        ' needs PictureBox12's Tag to be set, not an image.
        Ejecutar("INSERT INTO invArticulosIMG (codbus, idorden, ruta_aws, url) VALUES (@c, 12, 'no/hay.png', '')", "@c", codbus)
        Using frm As New FormImagenesArticulo With {.codigoarticulo = codbus}
            frm.CargaDocumentacion(False, False, False)
            ' The second call, with the last flag True, must not clear what the first call put in
            ' the database tab or in dtfiles.
            frm.CargaDocumentacion(False, False, True)
            Dim caja = Function(n As Integer) CType(frm.Controls.Find("PictureBox" & n, True)(0), Windows.Forms.PictureBox)
            Assert.NotNull(caja(1).Image)
            Assert.NotNull(caja(3).Image)
            Assert.NotNull(caja(12).Tag)
            ' After both loads, exactly the two database rows carry a creation date in dtfiles.
            Assert.Equal(2, frm.dtfiles.Select("fecha_creacion IS NOT NULL").Length)
        End Using
    End Sub

    ''' <summary>
    ''' Uses the same name/value pairing as the other helpers, opens a new connection for each
    ''' command and returns nothing.
    ''' </summary>
    Private Shared Sub Ejecutar(sql As String, ParamArray pares() As Object)
        Using cn As New SqlClient.SqlConnection(StrCon)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cn)
                For i As Integer = 0 To pares.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(pares(i)), pares(i + 1))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' --- Bucket images (Peldarex.Aws) against the object store of config.ini [S3] ---

    <Fact>
    Public Sub Aws_sube_lee_enlaza_y_borra_una_imagen()
        ' Nothing is returned when a store already listens, so Finally only kills a process this
        ' test started.
        Dim servidor As Process = AsegurarAlmacen()
        Try
            Dim archivo = Path.Combine(Path.GetTempPath(), "img_" & Guid.NewGuid().ToString("N") & ".png")
            Using b As New Bitmap(12, 7)
                b.Save(archivo, Imaging.ImageFormat.Png)
            End Using
            Dim carpeta = "Inventario/articulos/imagenes/76123456/ART 1/"
            Dim key = carpeta & Path.GetFileName(archivo)
            ' Agregar uploads under carpeta, so the object key is carpeta followed by the file
            ' name, as built in key.
            Assert.True(Peldarex.Aws.AgregarArchivo.Agregar("sa-east-1", "prixusescritorio", carpeta, archivo))
            Dim img = Peldarex.Aws.ObtenerObjeto.ObtenerImagen("sa-east-1", "prixusescritorio", key)
            Assert.Equal(New Size(12, 7), img.Size)
            ' The generated link is fetched with a plain WebClient and no credentials, and it must
            ' return exactly the bytes written.
            Dim url = Peldarex.Aws.GenerarLink.Generar("sa-east-1", "prixusescritorio", key, Now.AddYears(10))
            Using web As New Net.WebClient()
                Assert.Equal(File.ReadAllBytes(archivo), web.DownloadData(url))
            End Using
            Assert.True(Peldarex.Aws.EliminarObjeto.Eliminar("sa-east-1", "prixusescritorio", key))
            ' After deletion, ObtenerImagen returns Nothing instead of throwing.
            Assert.Null(Peldarex.Aws.ObtenerObjeto.ObtenerImagen("sa-east-1", "prixusescritorio", key))
            ' Uploading a path that does not exist returns False.
            Assert.False(Peldarex.Aws.AgregarArchivo.Agregar("sa-east-1", "prixusescritorio", carpeta, archivo & ".no"))
        Finally
            If servidor IsNot Nothing Then servidor.Kill() : servidor.WaitForExit(5000)
        End Try
    End Sub

    ''' <summary>Starts the S3 stand-in (built under stubs/S3) when nothing listens at ServiceURL.</summary>
    Private Shared Function AsegurarAlmacen() As Process
        Dim uri As New Uri(Peldarex.Aws.ConfiguracionS3.ServiceURL)
        If Escucha(uri) Then Return Nothing
        ' raiz is the parent of the test binary folder. S3.dll is searched for anywhere below
        ' stubs/S3/bin there, whatever subfolder the build put it in.
        Dim raiz = Directory.GetParent(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)).FullName
        Dim dll = Directory.GetFiles(Path.Combine(raiz, "stubs", "S3", "bin"), "S3.dll", SearchOption.AllDirectories).FirstOrDefault()
        Assert.True(dll IsNot Nothing, "stubs/S3 is not built")
        Dim datos = Path.Combine(Path.GetTempPath(), "s3_" & Guid.NewGuid().ToString("N"))
        Dim p = Process.Start(New ProcessStartInfo("dotnet", """" & dll & """ --port " & uri.Port & " """ & datos & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        p.BeginOutputReadLine()
        ' The port is polled up to 100 times, 100 ms apart, about ten seconds in all, before the
        ' process is killed and the test fails.
        For i = 1 To 100
            If Escucha(uri) Then Return p
            Thread.Sleep(100)
        Next
        p.Kill()
        Throw New Exception("the S3 stand-in did not start")
    End Function

    ''' <summary>
    ''' The port counts as listening when a TCP connection to it succeeds. Only a SocketException
    ''' means no; any other error propagates.
    ''' </summary>
    Private Shared Function Escucha(uri As Uri) As Boolean
        Try
            Using c As New TcpClient()
                c.Connect(uri.Host, uri.Port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

End Class
