Imports System.IO
Imports System.Threading.Tasks
Imports Amazon
Imports Amazon.Runtime
Imports Amazon.S3
Imports Amazon.S3.Model

Namespace Global.Peldarex.Aws

    ''' <summary>
    ''' Object-store settings from section [S3] of config.ini (the file named by dirini):
    ''' ServiceURL (default http://127.0.0.1:9000), AccessKey, SecretKey and Bucket. The store is
    ''' reached path-style (ServiceURL/bucket/key). A Bucket set there replaces the bucket the
    ''' caller names; the caller's region only signs the requests.
    ''' </summary>
    Public NotInheritable Class ConfiguracionS3
        Public Const UrlPorDefecto As String = "http://127.0.0.1:9000"

        Private Sub New()
        End Sub

        Public Shared Function Leer(seccion As String, llave As String, Optional porDefecto As String = "") As String
            Try
                Dim ini As New Global.Inventario.CIniClass
                ini.Archivo = ArchivoIni()
                Return ini.LeeIni(seccion, llave, porDefecto)
            Catch ex As Exception
                ' Without the INI reader (or its file) the defaults apply.
                Return porDefecto
            End Try
        End Function

        ''' <summary>dirini, or else config.ini beside this program (its assembly or its application folder).</summary>
        Private Shared Function ArchivoIni() As String
            Dim ruta As String = Global.Inventario.MdlVariables.dirini
            If File.Exists(ruta.Replace("\"c, Path.DirectorySeparatorChar)) Then Return ruta
            For Each carpeta As String In {Path.GetDirectoryName(GetType(ConfiguracionS3).Assembly.Location), AppDomain.CurrentDomain.BaseDirectory}
                Dim junto As String = Path.Combine(carpeta, "config.ini")
                If File.Exists(junto) Then Return junto
            Next
            Return ruta
        End Function

        Public Shared ReadOnly Property ServiceURL As String
            Get
                Return Leer("S3", "ServiceURL", UrlPorDefecto)
            End Get
        End Property

        ''' <summary>The configured bucket, or the one the caller gave when none is configured.</summary>
        Public Shared Function Bucket(bucketPedido As String) As String
            Return Leer("S3", "Bucket", bucketPedido)
        End Function

        Public Shared Function Cliente(region As String) As AmazonS3Client
            Dim cfg As New AmazonS3Config()
            cfg.ServiceURL = ServiceURL
            cfg.ForcePathStyle = True
            cfg.UseHttp = cfg.ServiceURL.StartsWith("http:", StringComparison.OrdinalIgnoreCase)
            If Not String.IsNullOrEmpty(region) Then cfg.AuthenticationRegion = region
            Dim accessKey As String = Leer("S3", "AccessKey")
            If accessKey = "" Then Return New AmazonS3Client(New AnonymousAWSCredentials(), cfg)
            Return New AmazonS3Client(New BasicAWSCredentials(accessKey, Leer("S3", "SecretKey")), cfg)
        End Function

        ''' <summary>Runs an SDK call off the UI thread and waits for it.</summary>
        Friend Shared Function Esperar(Of T)(trabajo As Func(Of Task(Of T))) As T
            Return Task.Run(trabajo).GetAwaiter().GetResult()
        End Function

        Friend Shared Sub Anotar(operacion As String, ex As Exception)
            Trace.WriteLine("S3 " & operacion & ": " & ex.Message)
        End Sub
    End Class

    ''' <summary>Uploads a local file into a folder of the bucket.</summary>
    Public Class AgregarArchivo
        ''' <summary>
        ''' Stores the file at rutaArchivo under the key carpeta + file name (carpeta ends with "/").
        ''' True when the store accepted it; False on any failure.
        ''' </summary>
        Public Shared Function Agregar(region As String, bucket As String, carpeta As String, rutaArchivo As String) As Boolean
            Try
                If carpeta <> "" AndAlso Not carpeta.EndsWith("/") Then carpeta &= "/"
                Dim req As New PutObjectRequest()
                req.BucketName = ConfiguracionS3.Bucket(bucket)
                req.Key = carpeta & Path.GetFileName(rutaArchivo)
                req.FilePath = rutaArchivo
                req.ContentType = MimeTipo(rutaArchivo)
                Using cli = ConfiguracionS3.Cliente(region)
                    Dim resp = ConfiguracionS3.Esperar(Function() cli.PutObjectAsync(req))
                    Return CInt(resp.HttpStatusCode) >= 200 AndAlso CInt(resp.HttpStatusCode) < 300
                End Using
            Catch ex As Exception
                ConfiguracionS3.Anotar("Agregar", ex)
                Return False
            End Try
        End Function

        Public Shared Function MimeTipo(nombre As String) As String
            Select Case Path.GetExtension(nombre).ToLowerInvariant()
                Case ".jpg", ".jpeg" : Return "image/jpeg"
                Case ".png" : Return "image/png"
                Case ".gif" : Return "image/gif"
                Case ".bmp" : Return "image/bmp"
                Case ".tif", ".tiff" : Return "image/tiff"
                Case ".webp" : Return "image/webp"
                Case Else : Return "application/octet-stream"
            End Select
        End Function
    End Class

    ''' <summary>Reads an object of the bucket.</summary>
    Public Class ObtenerObjeto
        ''' <summary>The object at key as an image; Nothing when it is missing or not an image.</summary>
        Public Shared Function ObtenerImagen(region As String, bucket As String, key As Object) As Image
            Try
                Dim datos As Byte() = ObtenerBytes(region, bucket, CStr(key))
                If datos Is Nothing Then Return Nothing
                ' The stream stays open: GDI+ reads from it while the image is in use.
                Return Image.FromStream(New MemoryStream(datos))
            Catch ex As Exception
                ConfiguracionS3.Anotar("ObtenerImagen", ex)
                Return Nothing
            End Try
        End Function

        Public Shared Function ObtenerBytes(region As String, bucket As String, key As String) As Byte()
            Try
                Using cli = ConfiguracionS3.Cliente(region)
                    Using resp = ConfiguracionS3.Esperar(Function() cli.GetObjectAsync(ConfiguracionS3.Bucket(bucket), key))
                        Dim ms As New MemoryStream()
                        resp.ResponseStream.CopyTo(ms)
                        Return ms.ToArray()
                    End Using
                End Using
            Catch ex As Exception
                ConfiguracionS3.Anotar("ObtenerBytes", ex)
                Return Nothing
            End Try
        End Function
    End Class

    ''' <summary>Makes a pre-signed GET link to an object.</summary>
    Public Class GenerarLink
        ''' <summary>A link valid until expira; "" on failure.</summary>
        Public Shared Function Generar(region As String, bucket As String, key As String, expira As Date) As String
            Try
                Dim req As New GetPreSignedUrlRequest()
                req.BucketName = ConfiguracionS3.Bucket(bucket)
                req.Key = key
                req.Expires = expira
                req.Verb = HttpVerb.GET
                req.Protocol = If(ConfiguracionS3.ServiceURL.StartsWith("https:", StringComparison.OrdinalIgnoreCase), Protocol.HTTPS, Protocol.HTTP)
                Using cli = ConfiguracionS3.Cliente(region)
                    If ConfiguracionS3.Leer("S3", "AccessKey") = "" Then
                        ' Without keys nothing can be signed: the plain address of the object.
                        Return ConfiguracionS3.ServiceURL.TrimEnd("/"c) & "/" & req.BucketName & "/" &
                            String.Join("/", key.Split("/"c).Select(Function(p) Uri.EscapeDataString(p)))
                    End If
                    Return cli.GetPreSignedURL(req)
                End Using
            Catch ex As Exception
                ConfiguracionS3.Anotar("Generar", ex)
                Return ""
            End Try
        End Function
    End Class

    ''' <summary>Deletes an object of the bucket.</summary>
    Public Class EliminarObjeto
        ''' <summary>True when the store confirmed the delete; False on any failure.</summary>
        Public Shared Function Eliminar(region As String, bucket As String, key As String) As Boolean
            Try
                If String.IsNullOrEmpty(key) Then Return False
                Using cli = ConfiguracionS3.Cliente(region)
                    Dim resp = ConfiguracionS3.Esperar(Function() cli.DeleteObjectAsync(ConfiguracionS3.Bucket(bucket), key))
                    Return CInt(resp.HttpStatusCode) >= 200 AndAlso CInt(resp.HttpStatusCode) < 300
                End Using
            Catch ex As Exception
                ConfiguracionS3.Anotar("Eliminar", ex)
                Return False
            End Try
        End Function
    End Class

End Namespace
