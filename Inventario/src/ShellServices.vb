Imports System.IO

''' <summary>
''' File type names and icons for file names, as the article image and document screens show
''' them. The type name comes from the extension; the icon is the one associated with an existing
''' file, or a drawn page labelled with the extension.
''' </summary>
Public NotInheritable Class ShellServices

    Private Shared ReadOnly tipos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {".jpg", "Imagen JPEG"}, {".jpeg", "Imagen JPEG"}, {".png", "Imagen PNG"}, {".gif", "Imagen GIF"},
        {".bmp", "Imagen de mapa de bits"}, {".tif", "Imagen TIFF"}, {".tiff", "Imagen TIFF"}, {".ico", "Icono"},
        {".pdf", "Documento PDF"}, {".txt", "Documento de texto"}, {".csv", "Archivo de valores separados por comas"},
        {".doc", "Documento de Microsoft Word 97-2003"}, {".docx", "Documento de Microsoft Word"},
        {".xls", "Hoja de cálculo de Microsoft Excel 97-2003"}, {".xlsx", "Hoja de cálculo de Microsoft Excel"},
        {".ppt", "Presentación de Microsoft PowerPoint 97-2003"}, {".pptx", "Presentación de Microsoft PowerPoint"},
        {".xml", "Documento XML"}, {".htm", "Documento HTML"}, {".html", "Documento HTML"},
        {".zip", "Carpeta comprimida (zip)"}, {".rar", "Archivo WinRAR"}, {".7z", "Archivo 7-Zip"},
        {".msg", "Mensaje de correo electrónico"}, {".eml", "Mensaje de correo electrónico"},
        {".rtf", "Documento de texto enriquecido"}, {".exe", "Aplicación"}, {".dwg", "Dibujo de AutoCAD"}}

    Private Shared ReadOnly iconos As New Dictionary(Of String, Image)(StringComparer.OrdinalIgnoreCase)

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Type name of a file from its extension: a known type ("Imagen JPEG"), else "Archivo EXT";
    ''' "Archivo" for a name without extension and "" for an empty name.
    ''' </summary>
    Public Shared Function GetFileType(fileName As String) As String
        If String.IsNullOrEmpty(fileName) OrElse fileName.Trim() = "" Then Return ""
        Dim ext As String = Extension(fileName)
        If ext = "" Then Return "Archivo"
        Dim nombre As String = Nothing
        If tipos.TryGetValue(ext, nombre) Then Return nombre
        Return "Archivo " & ext.Substring(1).ToUpperInvariant()
    End Function

    ''' <summary>
    ''' Icon of a file as an image, 32x32 when largeIcon else 16x16. With useFileAttributes the
    ''' file need not exist (only its name is used); otherwise an existing file gives its
    ''' associated icon.
    ''' </summary>
    Public Shared Function GetFileImage(fileName As String, largeIcon As Boolean, useFileAttributes As Boolean) As Image
        Dim lado As Integer = If(largeIcon, 32, 16)
        If Not useFileAttributes AndAlso Not String.IsNullOrEmpty(fileName) AndAlso File.Exists(fileName) Then
            Try
                Using ico As Icon = Icon.ExtractAssociatedIcon(fileName)
                    If ico IsNot Nothing Then Return New Bitmap(ico.ToBitmap(), lado, lado)
                End Using
            Catch ex As Exception
                ' falls back to the drawn icon
            End Try
        End If
        Dim ext As String = Extension(If(fileName, ""))
        Dim clave As String = ext & "|" & lado
        SyncLock iconos
            Dim img As Image = Nothing
            If Not iconos.TryGetValue(clave, img) Then
                img = Dibujar(ext, lado)
                iconos(clave) = img
            End If
            ' A copy, so the caller may dispose of it.
            Return New Bitmap(img)
        End SyncLock
    End Function

    Private Shared Function Extension(fileName As String) As String
        Dim nombre As String = fileName.Replace("\"c, "/"c)
        nombre = nombre.Substring(nombre.LastIndexOf("/"c) + 1)
        Dim punto As Integer = nombre.LastIndexOf("."c)
        If punto < 0 OrElse punto = nombre.Length - 1 Then Return ""
        Return nombre.Substring(punto).ToLowerInvariant()
    End Function

    ''' <summary>A page with a folded corner and a band in the colour of the file's kind.</summary>
    Private Shared Function Dibujar(ext As String, lado As Integer) As Image
        Dim bmp As New Bitmap(lado, lado)
        Dim banda As Color
        Select Case ext
            Case ".jpg", ".jpeg", ".png", ".gif", ".bmp", ".tif", ".tiff", ".ico" : banda = Color.SeaGreen
            Case ".pdf" : banda = Color.Firebrick
            Case ".doc", ".docx", ".rtf", ".txt" : banda = Color.RoyalBlue
            Case ".xls", ".xlsx", ".csv" : banda = Color.ForestGreen
            Case ".zip", ".rar", ".7z" : banda = Color.DarkGoldenrod
            Case Else : banda = Color.Gray
        End Select
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Transparent)
            Dim m As Integer = lado \ 8
            Dim pagina As New Rectangle(m, 0, lado - 2 * m - 1, lado - 1)
            g.FillRectangle(Brushes.White, pagina)
            g.DrawRectangle(Pens.DimGray, pagina)
            Dim esquina As Integer = lado \ 4
            g.FillPolygon(Brushes.Gainsboro, {New Point(pagina.Right - esquina, 0), New Point(pagina.Right, esquina), New Point(pagina.Right - esquina, esquina)})
            Using b As New SolidBrush(banda)
                g.FillRectangle(b, pagina.Left + 1, lado \ 2, pagina.Width - 1, lado \ 3)
            End Using
            If lado >= 32 AndAlso ext.Length > 1 Then
                Using f As New Font(FontFamily.GenericSansSerif, 6.0F, FontStyle.Bold, GraphicsUnit.Pixel)
                    Dim t As String = ext.Substring(1).ToUpperInvariant()
                    If t.Length > 4 Then t = t.Substring(0, 4)
                    g.DrawString(t, f, Brushes.White, pagina.Left + 1, lado \ 2)
                End Using
            End If
        End Using
        Return bmp
    End Function
End Class
