' Manages up to nine images per article in two separate sources. One source keeps the image bytes
' in the invImagenesArticulo table of the company's _ARCHIVOS catalog and shows them in
' PictureBox1–9 on Panel1. The other stores images as objects in a storage bucket, with their keys
' and links in invArticulosIMG, and shows them in PictureBox11–19. CargaDocumentacion fills one
' set of slots, using idorden to pick each slot and storing the row id in that PictureBox's Tag.
' The context-menu handlers read that Tag and the slot number from the control's name, write
' through Agregar_Archivo, EliminarArchivo or Principal, and then reload. Database-side changes
' also cast Owner to FrmMaestroArticulos and call its CArgaImagen.
Imports DevComponents.DotNetBar
Imports System.IO
Imports System.Data.SqlClient
Imports Peldarex.Aws
Imports Peldarex.Aws.EliminarObjeto
Imports Peldarex.Aws.GenerarLink
Imports Peldarex.Aws.ObtenerObjeto


Public Class FormImagenesArticulo
    ''' <summary>
    ''' Article key used as codbus in every query and as a folder in the bucket path; the Shown
    ''' handler loads with it, so the caller sets it before showing the form.
    ''' </summary>
    Public codigoarticulo As String = ""
    ''' <summary>
    ''' One dialog shared by every add action; Form1_Load sets its filter once and Agregar_Archivo
    ''' sets its remaining options on each use.
    ''' </summary>
    Dim openDlg As New OpenFileDialog
    ''' <summary>
    ''' Holds the rows of the last database load (the bucket rows stay in a table of their own);
    ''' AbrirVisor passes it to the viewer, which reads each image's date from it.
    ''' </summary>
    Public dtfiles As DataTable = New DataTable
    ''' <summary>
    ''' Region and bucket name shared by the bucket load, upload, link generation and delete calls,
    ''' so an object is always read from the place it was written to.
    ''' </summary>
    Private Const bucketRegion As String = "sa-east-1"
    Private Const bucket As String = "prixusescritorio"

    ''' <summary>
    ''' Clears the nine database-slot captions so that empty slots show no designer text before the
    ''' first load.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Filtro para las Imagenes
        openDlg.Filter = "JPEG Images|*.jpg|GIF Images|*.gif|BITMAPS|*.bmp"
        ' This second assignment replaces the filter set on the line above, so the dialog offers
        ' the combined image list plus all files.
        openDlg.Filter = "Images (*.BMP;*.JPG;*.GIF,*.PNG,*.TIFF)|*.BMP;*.JPG;*.GIF;*.PNG;*.TIFF|All files (*.*)|*.*"
        LabelX1.Text = ""
        LabelX2.Text = ""
        LabelX3.Text = ""
        LabelX4.Text = ""
        LabelX5.Text = ""
        LabelX6.Text = ""
        LabelX7.Text = ""
        LabelX8.Text = ""
        LabelX9.Text = ""
    End Sub
    ''' <summary>
    ''' Fills one tab from its source: woocommerce False reads database rows into slots 1–9, and
    ''' True reads bucket rows into slots 11–19. In the database case, lookup True opens the viewer
    ''' straight away on a chosen slot and closes the form if that slot has no image. lookup False
    ''' with exactly one row marks that row as the principal image. Any exception is logged instead
    ''' of being raised.
    ''' </summary>
    Sub CargaDocumentacion(ByVal lookup As Boolean, ByVal maestro As Boolean, Optional ByVal woocommerce As Boolean = False)
        Try
            ' Each call resets the nine slots of the chosen source only, including Tag, Image and
            ' label, before filling them; the other tab keeps its images.
            If Not woocommerce Then
            PictureBox1.Tag = Nothing
            PictureBox2.Tag = Nothing
            PictureBox3.Tag = Nothing
            PictureBox4.Tag = Nothing
            PictureBox5.Tag = Nothing
            PictureBox6.Tag = Nothing
            PictureBox7.Tag = Nothing
            PictureBox8.Tag = Nothing
            PictureBox9.Tag = Nothing

            PictureBox1.Image = Nothing
            PictureBox2.Image = Nothing
            PictureBox3.Image = Nothing
            PictureBox4.Image = Nothing
            PictureBox5.Image = Nothing
            PictureBox6.Image = Nothing
            PictureBox7.Image = Nothing
            PictureBox8.Image = Nothing
            PictureBox9.Image = Nothing

            LabelX1.Text = ""
            LabelX2.Text = ""
            LabelX3.Text = ""
            LabelX4.Text = ""
            LabelX5.Text = ""
            LabelX6.Text = ""
            LabelX7.Text = ""
            LabelX8.Text = ""
            LabelX9.Text = ""
            Else

            PictureBox11.Tag = Nothing
            PictureBox12.Tag = Nothing
            PictureBox13.Tag = Nothing
            PictureBox14.Tag = Nothing
            PictureBox15.Tag = Nothing
            PictureBox16.Tag = Nothing
            PictureBox17.Tag = Nothing
            PictureBox18.Tag = Nothing
            PictureBox19.Tag = Nothing

            PictureBox11.Image = Nothing
            PictureBox12.Image = Nothing
            PictureBox13.Image = Nothing
            PictureBox14.Image = Nothing
            PictureBox15.Image = Nothing
            PictureBox16.Image = Nothing
            PictureBox17.Image = Nothing
            PictureBox18.Image = Nothing
            PictureBox19.Image = Nothing

            LabelX11.Text = ""
            LabelX12.Text = ""
            LabelX13.Text = ""
            LabelX14.Text = ""
            LabelX15.Text = ""
            LabelX16.Text = ""
            LabelX17.Text = ""
            LabelX18.Text = ""
            LabelX19.Text = ""
            End If

            ' Bucket branch: the rows carry only the object key, and each image is downloaded from
            ' the bucket as it is placed.
            If woocommerce Then
                Dim sql As String = ""
                Dim sConexionimg As SqlConnection = New SqlConnection(strcon)

                ' The adapter is built with an empty query, and its CommandText is assigned once
                ' the SQL string is complete further down.
                Dim sAdapterimg As SqlDataAdapter = New SqlDataAdapter(sql, sConexionimg)
                sConexionimg.Open()
                sql = sql & " SELECT  id, codbus, idorden, ruta_aws, url, loging, fecing, logmod, fecmod"
                sql = sql & " FROM invArticulosIMG"
                sql = sql & " WHERE codbus=@codbus"
                sAdapterimg.SelectCommand.CommandText = sql
                sAdapterimg.SelectCommand.Parameters.AddWithValue("@codbus", codigoarticulo)
                ' This local table hides the dtfiles field, so the field keeps the database rows
                ' that AbrirVisor later hands to the viewer.
                Dim dtfiles As New DataTable
                sAdapterimg.Fill(dtfiles)
                sConexionimg.Close()

                For Each row As DataRow In dtfiles.Rows
                    ' idorden picks the slot: 11 goes to PictureBox11, and so on up to 19. Rows
                    ' with other values are skipped, and a later row with the same idorden
                    ' overwrites an earlier one.
                    Select Case CInt(row("idorden"))
                        Case 11
                            PictureBox11.Image = Peldarex.Aws.ObtenerObjeto.ObtenerImagen(bucketRegion, bucket, row("ruta_aws"))
                            PictureBox11.SizeMode = PictureBoxSizeMode.StretchImage
                            ' The caption holds the object key, and EliminarArchivo reads it back
                            ' from this label to know which bucket object to delete.
                            LabelX11.Text = row("ruta_aws")
                            ' The row id in Tag is what the add and delete handlers read; a slot
                            ' whose Tag stays Nothing is treated as empty.
                            PictureBox11.Tag = row("id")
                        Case 12
                            PictureBox12.Image = Peldarex.Aws.ObtenerObjeto.ObtenerImagen(bucketRegion, bucket, row("ruta_aws"))
                            PictureBox12.SizeMode = PictureBoxSizeMode.StretchImage
                            LabelX12.Text = row("ruta_aws")
                            PictureBox12.Tag = row("id")
                        Case 13
                            PictureBox13.Image = Peldarex.Aws.ObtenerObjeto.ObtenerImagen(bucketRegion, bucket, row("ruta_aws"))
                            PictureBox13.SizeMode = PictureBoxSizeMode.StretchImage
                            LabelX13.Text = row("ruta_aws")
                            PictureBox13.Tag = row("id")
                        Case 14
                            PictureBox14.Image = Peldarex.Aws.ObtenerObjeto.ObtenerImagen(bucketRegion, bucket, row("ruta_aws"))
                            PictureBox14.SizeMode = PictureBoxSizeMode.StretchImage
                            LabelX14.Text = row("ruta_aws")
                            PictureBox14.Tag = row("id")
                        Case 15
                            PictureBox15.Image = Peldarex.Aws.ObtenerObjeto.ObtenerImagen(bucketRegion, bucket, row("ruta_aws"))
                            PictureBox15.SizeMode = PictureBoxSizeMode.StretchImage
                            LabelX15.Text = row("ruta_aws")
                            PictureBox15.Tag = row("id")
                        Case 16
                            PictureBox16.Image = Peldarex.Aws.ObtenerObjeto.ObtenerImagen(bucketRegion, bucket, row("ruta_aws"))
                            PictureBox16.SizeMode = PictureBoxSizeMode.StretchImage
                            LabelX16.Text = row("ruta_aws")
                            PictureBox16.Tag = row("id")
                        Case 17
                            PictureBox17.Image = Peldarex.Aws.ObtenerObjeto.ObtenerImagen(bucketRegion, bucket, row("ruta_aws"))
                            PictureBox17.SizeMode = PictureBoxSizeMode.StretchImage
                            LabelX17.Text = row("ruta_aws")
                            PictureBox17.Tag = row("id")
                        Case 18
                            PictureBox18.Image = Peldarex.Aws.ObtenerObjeto.ObtenerImagen(bucketRegion, bucket, row("ruta_aws"))
                            PictureBox18.SizeMode = PictureBoxSizeMode.StretchImage
                            LabelX18.Text = row("ruta_aws")
                            PictureBox18.Tag = row("id")
                        Case 19
                            PictureBox19.Image = Peldarex.Aws.ObtenerObjeto.ObtenerImagen(bucketRegion, bucket, row("ruta_aws"))
                            PictureBox19.SizeMode = PictureBoxSizeMode.StretchImage
                            LabelX19.Text = row("ruta_aws")
                            PictureBox19.Tag = row("id")
                    End Select
                Next
            Else
                Dim sql As String = ""
                Dim sConexion As SqlConnection = New SqlConnection(strcon)

                Dim sAdapter As SqlDataAdapter = New SqlDataAdapter(sql, sConexion)
                sConexion.Open()
                sql = sql & " SELECT  id, codbus, idorden, principal, nombre_archivo, tipo_archivo, fecha_creacion, size, archivo, descripcion, loging, fecing, logmod, fecmod"
                sql = sql & " FROM "
                ' Three-part name, because strcon does not point at the _ARCHIVOS catalog; the
                ' same qualified name is used in EliminarArchivo and Principal.
                sql = sql & bdempresa & "_ARCHIVOS.dbo.invImagenesArticulo"
                sql = sql & " WHERE codbus=@codbus"
                sAdapter.SelectCommand.CommandText = sql
                sAdapter.SelectCommand.Parameters.AddWithValue("@codbus", codigoarticulo)
                ' Replaces the field, so after this call dtfiles holds exactly this article's
                ' database rows for the viewer.
                dtfiles = New DataTable
                sAdapter.Fill(dtfiles)
                sConexion.Close()

                Dim memoryStream As MemoryStream = New MemoryStream()

                For Each row As DataRow In dtfiles.Rows
                    Dim bytes() As Byte = row("archivo")
                    ' Each image gets its own stream, which is left open; an image read with
                    ' Image.FromStream needs its stream kept for the image's lifetime.
                    memoryStream = New MemoryStream(bytes)
                    Select Case CInt(row("idorden"))
                        Case 1
                            PictureBox1.Image = System.Drawing.Image.FromStream(memoryStream)
                            LabelX1.Text = row("descripcion")
                            PictureBox1.Tag = row("id")
                            ' The description is kept on the Image object as well as the label,
                            ' because AbrirVisor reads it from Image.Tag when it builds the viewer
                            ' data.
                            PictureBox1.Image.Tag = row("descripcion")
                        Case 2
                            PictureBox2.Image = System.Drawing.Image.FromStream(memoryStream)
                            LabelX2.Text = row("descripcion")
                            PictureBox2.Tag = row("id")
                            PictureBox2.Image.Tag = row("descripcion")
                        Case 3
                            PictureBox3.Image = System.Drawing.Image.FromStream(memoryStream)
                            LabelX3.Text = row("descripcion")
                            PictureBox3.Tag = row("id")
                            PictureBox3.Image.Tag = row("descripcion")
                        Case 4
                            PictureBox4.Image = System.Drawing.Image.FromStream(memoryStream)
                            LabelX4.Text = row("descripcion")
                            PictureBox4.Tag = row("id")
                            PictureBox4.Image.Tag = row("descripcion")
                        Case 5
                            PictureBox5.Image = System.Drawing.Image.FromStream(memoryStream)
                            LabelX5.Text = row("descripcion")
                            PictureBox5.Tag = row("id")
                            PictureBox5.Image.Tag = row("descripcion")
                        Case 6
                            PictureBox6.Image = System.Drawing.Image.FromStream(memoryStream)
                            LabelX6.Text = row("descripcion")
                            PictureBox6.Tag = row("id")
                            PictureBox6.Image.Tag = row("descripcion")
                        Case 7
                            PictureBox7.Image = System.Drawing.Image.FromStream(memoryStream)
                            LabelX7.Text = row("descripcion")
                            PictureBox7.Tag = row("id")
                            PictureBox7.Image.Tag = row("descripcion")
                        Case 8
                            PictureBox8.Image = System.Drawing.Image.FromStream(memoryStream)
                            LabelX8.Text = row("descripcion")
                            PictureBox8.Tag = row("id")
                            PictureBox8.Image.Tag = row("descripcion")
                        Case 9
                            PictureBox9.Image = System.Drawing.Image.FromStream(memoryStream)
                            LabelX9.Text = row("descripcion")
                            PictureBox9.Tag = row("id")
                            PictureBox9.Image.Tag = row("descripcion")
                    End Select
                Next

                ' Lookup mode picks which slot the viewer opens on. Without maestro, it is the
                ' first filled slot in order 1 to 9. With maestro, it is the slot whose Tag
                ' matches the owner form's PictureBox1.Tag.
                If lookup Then
                    Dim control As PictureBox = Nothing
                    If Not maestro Then

                        ' Example: only slots 3 and 5 are filled, so the loop stops at
                        ' PictureBox3. If no slot is filled, the loop ends with control set to
                        ' PictureBox9, whose empty image triggers the alert below.
                        For index = 1 To 9
                            control = CType(Panel1.Controls("PictureBox" & index), PictureBox)
                            If Not IsNothing(control.Image) Then
                                Exit For
                            End If
                        Next
                    Else
                        For index = 1 To 9
                            control = CType(Panel1.Controls("PictureBox" & index), PictureBox)
                            ' If no Tag matches, the loop finishes with control set to
                            ' PictureBox9, and the check below then decides between the alert and
                            ' the viewer.
                            If control.Tag = CType(Owner, FrmMaestroArticulos).PictureBox1.Tag Then
                                Exit For
                            End If
                        Next
                    End If


                    ' With no image in the chosen slot there is nothing to show, so the user is
                    ' told and the form closes itself.
                    If IsNothing(control.Image) Then
                        Alerta_Msgbox("Imagenes No definidas", "Alerta")
                        Me.Close()
                    Else
                        AbrirVisor(control)
                    End If
                Else
                    ' A single image is made principal automatically, so an article with one
                    ' database image always has a principal one after this load.
                    If dtfiles.Rows.Count = 1 Then
                        Dim idarchivo As Integer = dtfiles.Rows(0).Item("id")
                        Principal(idarchivo)
                    End If
                End If

            End If

        Catch ex As Exception
            ' Both load paths end here on any error, including a failed download or a bad image
            ' stream; slots already filled keep their images.
            Log(dirdellog, String.Format("ERROR – {0}", "CARGA DOCUMENTACION " & ex.Message), ex.StackTrace, True, MessageBoxIcon.Information, "Cuadro de Mensaje", True)
        End Try

    End Sub
    ''' <summary>
    ''' Add or replace for the database slots; the context menu's SourceControl is the PictureBox
    ''' that was right-clicked.
    ''' </summary>
    Private Sub AgregarArchivoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarArchivoToolStripMenuItem.Click


        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        Dim contextMenu As ContextMenuStrip = CType(menuItem.Owner, ContextMenuStrip)

        Dim sourceControl As PictureBox = CType(contextMenu.SourceControl, PictureBox)

        ' An empty slot has Tag Nothing, which converts to 0, and Agregar_Archivo treats 0 as
        ' "insert a new row". A filled slot gives its row id, which leads to an update.
        Dim id_archivo As Integer = sourceControl.Tag
        Dim nombrecontrol As String = sourceControl.Name
        ' The slot number is the last character of the name: "PictureBox7" gives 7. This works
        ' only for the single-digit slots 1–9.
        Dim idorden As Integer = nombrecontrol.Substring(nombrecontrol.Length - 1)

        Agregar_Archivo(id_archivo, idorden, sourceControl)

    End Sub
    ''' <summary>
    ''' Adds or replaces one image for the given slot. A 0 id inserts a row; any other id updates
    ''' that row in place. The woocommerce flag chooses between a bucket upload with a link row and
    ''' storing the bytes in the database. Afterwards the matching tab is reloaded. The function
    ''' returns nothing and exits early when the user cancels or the file is too large.
    ''' </summary>
    Private Function Agregar_Archivo(ByVal id_archivo As Integer, ByVal idorden As Integer, ByVal control As PictureBox, Optional ByVal woocommerce As Boolean = False)
        Dim bytes() As Byte
        Dim nombrearchivo As String = ""
        Dim size As Decimal = 0
        Dim ruta_aws As String = ""
        Dim url As String = ""


        openDlg.ValidateNames() = True
        openDlg.Multiselect() = True
        openDlg.Title = "Seleccione un Archivo Inferior o Igual a 10 Mb"

        ' Cancelling the dialog leaves the slot and database untouched.
        If openDlg.ShowDialog() = DialogResult.OK Then

        Else
            Exit Function
        End If

        ' With Multiselect on, FileName is the first selected file, and only that one is stored.
        Dim ruta As String = openDlg.FileName
        size = New System.IO.FileInfo(ruta).Length
        ' Bytes to megabytes: a 12,582,912-byte file gives 12,582,912 / 1024 / 1024 = 12, which is
        ' over 10 and is rejected.
        Dim megasize As Double = Convert.ToDouble((size / 1024) / 1024)
        'TAMAÑO MAXIMO
        If megasize > 10 Then
            Alerta_Msgbox("Archivo demasiado grande,Maximo 10 Mb", "Alerta")
            Exit Function
        End If

        ' The whole file is read into memory here, after the size check, so it is never more than
        ' 10 MB.
        bytes = ReadFile(ruta)
        Dim infoReader As System.IO.FileInfo
        infoReader = New System.IO.FileInfo(ruta)
        size = infoReader.Length

        nombrearchivo = infoReader.Name


        If woocommerce Then
            Dim rutafolder As String = "Inventario/articulos/imagenes/" & rutempresa & "/" & codigoarticulo & "/"
            ruta_aws = rutafolder & nombrearchivo
            url = ""
            Dim fecha_expiracion As DateTime = Now
            ' The stored link is generated to stay valid for ten years from now, and that same
            ' date is saved as fecexpiracion_url.
            fecha_expiracion = fecha_expiracion.AddYears(10) 'EXPIRAN EN 10 AÑOS
            ' The row is inserted or updated only after the upload reports success, so a failed
            ' upload leaves the table as it was.
            If AgregarArchivo.Agregar(bucketRegion, bucket, rutafolder, ruta) Then
                url = Peldarex.Aws.GenerarLink.Generar(bucketRegion, bucket, ruta_aws, fecha_expiracion)

                Dim sConexion As SqlConnection = New SqlConnection(strcon)
                Dim sql As String = ""
                sConexion.Open()
                Dim sCmd As SqlCommand = New SqlCommand(sql, sConexion)
                If id_archivo = 0 Then
                    sql = " INSERT      INTO    invArticulosIMG(codbus, idorden, ruta_aws, url, loging, fecing, logmod, fecmod, fecexpiracion_url)"
                    sql = sql & "VALUES (@codbus, @idorden, @ruta_aws, @url, @login, GETDATE(), @login, GETDATE(), @fecexpiracion_url)"
                    ' Scope_Identity returns the new row's id in the same batch, which
                    ' ExecuteScalar reads back.
                    sql = sql & ";Select Scope_Identity()"
                    sCmd = New SqlCommand(sql, sConexion)
                    sCmd.Parameters.Add(New SqlParameter("@codbus", codigoarticulo))
                    sCmd.Parameters.Add(New SqlParameter("@idorden", idorden))
                    sCmd.Parameters.Add(New SqlParameter("@ruta_aws", ruta_aws))
                    sCmd.Parameters.Add(New SqlParameter("@url", url))
                    sCmd.Parameters.Add(New SqlParameter("@login", login_id))
                    sCmd.Parameters.Add(New SqlParameter("@fecexpiracion_url", fecha_expiracion))
                    id_archivo = sCmd.ExecuteScalar()
                Else
                    ' An update keeps the row's codbus and idorden and changes only the key, link,
                    ' expiry and audit fields.
                    sql = " UPDATE invArticulosIMG SET ruta_aws=@ruta_aws, url = @url, fecexpiracion_url = @fecexpiracion_url "
                    sql = sql & " ,logmod=@login, fecmod=GETDATE()"
                    sql = sql & " WHERE id=@id"
                    sCmd = New SqlCommand(sql, sConexion)
                    sCmd.Parameters.Add(New SqlParameter("@id", id_archivo))
                    sCmd.Parameters.Add(New SqlParameter("@ruta_aws", ruta_aws))
                    sCmd.Parameters.Add(New SqlParameter("@url", url))
                    sCmd.Parameters.Add(New SqlParameter("@login", login_id))
                    sCmd.Parameters.Add(New SqlParameter("@fecexpiracion_url", fecha_expiracion))
                    sCmd.ExecuteScalar()
                End If

                sConexion.Close()
                ' Only the bucket tab is reloaded, so the new image and its id in Tag appear in
                ' that slot.
                CargaDocumentacion(False, False, True)
            End If
        Else
            ' This connection opens the _ARCHIVOS catalog directly, which is why the statements
            ' below name the table without a catalog prefix.
            Dim strconarchivos As String = "Data Source=" & mi_Servidor & ";Initial Catalog=" & bdempresa & "_ARCHIVOS;Persist Security Info=False;User ID=" & usuario & ";Password=" & pass & ";Connect Timeout=40"
            Dim sConexion As SqlConnection = New SqlConnection(strconarchivos)
            Dim sql As String = ""
            sConexion.Open()
            Dim sCmd As SqlCommand = New SqlCommand(sql, sConexion)
            If id_archivo = 0 Then
                sql = " INSERT      INTO    invImagenesArticulo(codbus, idorden, principal, nombre_archivo, tipo_archivo, fecha_creacion, size, archivo, descripcion, loging, fecing, logmod, fecmod)"
                sql = sql & "VALUES (@codbus,@idorden,@principal,@nombre_archivo, @tipo_archivo,getdate(),@size,@archivo,@descripcion, @login, GETDATE(), @login, GETDATE())"
                sql = sql & ";Select Scope_Identity()"
                sCmd = New SqlCommand(sql, sConexion)
                sCmd.Parameters.Add(New SqlParameter("@codbus", codigoarticulo))
                sCmd.Parameters.Add(New SqlParameter("@idorden", idorden))
                ' New rows start as non-principal; Principal or the single-row rule in
                ' CargaDocumentacion sets the flag later.
                sCmd.Parameters.Add(New SqlParameter("@principal", 0))
                sCmd.Parameters.Add(New SqlParameter("@nombre_archivo", nombrearchivo))
                ' The stored type is the shell's file-type description for the name, not the raw
                ' extension.
                sCmd.Parameters.Add(New SqlParameter("@tipo_archivo", ShellServices.GetFileType(nombrearchivo)))
                sCmd.Parameters.Add(New SqlParameter("@size", size))
                sCmd.Parameters.Add(New SqlParameter("@archivo", bytes))
                ' The file name doubles as the description, which becomes the slot caption and the
                ' viewer's description.
                sCmd.Parameters.Add(New SqlParameter("@descripcion", nombrearchivo))
                sCmd.Parameters.Add(New SqlParameter("@login", login_id))
                id_archivo = sCmd.ExecuteScalar()
            Else
                sql = " UPDATE invImagenesArticulo SET archivo=@archivo,nombre_archivo =@nombre_archivo,descripcion=@descripcion, tipo_archivo =@tipo_archivo"
                sql = sql & ", fecha_creacion=getdate(), size= @size,logmod=@login,fecmod=GETDATE()"
                sql = sql & " WHERE id=@id"
                sCmd = New SqlCommand(sql, sConexion)
                sCmd.Parameters.Add(New SqlParameter("@id", id_archivo))
                sCmd.Parameters.Add(New SqlParameter("@nombre_archivo", nombrearchivo))
                sCmd.Parameters.Add(New SqlParameter("@tipo_archivo", ShellServices.GetFileType(nombrearchivo)))
                sCmd.Parameters.Add(New SqlParameter("@size", size))
                sCmd.Parameters.Add(New SqlParameter("@archivo", bytes))
                sCmd.Parameters.Add(New SqlParameter("@descripcion", nombrearchivo))
                sCmd.Parameters.Add(New SqlParameter("@login", login_id))
                sCmd.ExecuteScalar()
            End If

            sConexion.Close()
            ' Reloads the database tab and then has the owner form refresh its own image display.
            CargaDocumentacion(False, False)
            CType(Owner, FrmMaestroArticulos).CArgaImagen()

        End If

    End Function
    ''' <summary>
    ''' Reads the whole file into a byte array of its current length.
    ''' </summary>
    Private Function ReadFile(ByVal sPath As String) As Byte()
        Dim data() As Byte = Nothing
        'Initialize the file information and get the file length.
        Dim infoReader As System.IO.FileInfo
        infoReader = New System.IO.FileInfo(sPath)
        Dim numBytes As Long = infoReader.Length
        Using fStream As New System.IO.FileStream(sPath, IO.FileMode.Open, IO.FileAccess.Read)
        Using br As New System.IO.BinaryReader(fStream)
        ' The length is narrowed to Integer for ReadBytes; the 10 MB limit in Agregar_Archivo
        ' keeps it far inside that range.
        data = br.ReadBytes(CType(numBytes, Integer))
        End Using
        End Using
        Return data
    End Function
    Private Sub FormImagenesArticulo_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        ' Loads the database images and then the bucket images, each onto its own tab.
        CargaDocumentacion(False, False, False)
        CargaDocumentacion(False, False, True)
    End Sub
    ''' <summary>
    ''' Keeps a single highlighted slot: clears the highlight on every PictureBox in Panel1, then
    ''' marks the clicked one orange.
    ''' </summary>
    Private Sub Pic1_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox1.Click, PictureBox2.Click, PictureBox3.Click, PictureBox4.Click, PictureBox5.Click, PictureBox6.Click, PictureBox7.Click, PictureBox8.Click, PictureBox9.Click

        For Each pic As Control In Panel1.Controls
            If TypeOf pic Is PictureBox Then
                Highlighter1.SetHighlightColor(pic, DevComponents.DotNetBar.Validator.eHighlightColor.None)
            End If
        Next
        Highlighter1.SetHighlightColor(sender, DevComponents.DotNetBar.Validator.eHighlightColor.Orange)
    End Sub
    Private Sub Pic1_MouseLeave(sender As Object, e As EventArgs)
        Highlighter1.SetHighlightColor(sender, DevComponents.DotNetBar.Validator.eHighlightColor.None)
    End Sub
    ''' <summary>
    ''' Before the menu opens, highlights the slot that was right-clicked, which is the
    ''' SourceControl the menu-item handlers then act on.
    ''' </summary>
    Private Sub ContextMenuaRCHIVOS_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuaRCHIVOS.Opening
        Dim contextMenu As ContextMenuStrip = CType(sender, ContextMenuStrip)
        Dim selcontrol As PictureBox = CType(contextMenu.SourceControl, PictureBox)
        For Each pic As Control In Panel1.Controls
            If TypeOf pic Is PictureBox Then
                Highlighter1.SetHighlightColor(pic, DevComponents.DotNetBar.Validator.eHighlightColor.None)
            End If
        Next
        Highlighter1.SetHighlightColor(selcontrol, DevComponents.DotNetBar.Validator.eHighlightColor.Orange)

    End Sub
    ''' <summary>
    ''' Double-clicking a database slot opens the viewer positioned on that slot.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(sender As Object, e As System.EventArgs) Handles PictureBox8.DoubleClick, PictureBox7.DoubleClick, PictureBox6.DoubleClick, PictureBox5.DoubleClick, PictureBox4.DoubleClick, PictureBox3.DoubleClick, PictureBox2.DoubleClick, PictureBox1.DoubleClick, PictureBox9.DoubleClick
        AbrirVisor(sender)
    End Sub
    ''' <summary>
    ''' Collects the filled slots 1–9 in order and clones each image for FormArticuloImagenVsor. It
    ''' attaches a dictionary of id, slot, control name and description to each clone, sets idactual
    ''' to the clicked slot's position in that compact list, and shows the viewer modally.
    ''' </summary>
    Private Sub AbrirVisor(ByVal sender As Object)

        Dim currentIndex As Integer
        FormArticuloImagenVsor.listimagenes = New List(Of Drawing.Image)
        FormArticuloImagenVsor.listimagenes.Clear()
        ' This starting value is the slot digit from the sender's name. It is replaced below by
        ' the position in the compact list whenever the sender is among the filled slots.
        currentIndex = sender.Name.Substring(sender.Name.Length - 1)
        Dim listimagenes_ As New List(Of PictureBox)

        If Not IsNothing(PictureBox1.Image) Then
            listimagenes_.Add(PictureBox1)
        End If

        If Not IsNothing(PictureBox2.Image) Then
            listimagenes_.Add(PictureBox2)
        End If

        If Not IsNothing(PictureBox3.Image) Then
            listimagenes_.Add(PictureBox3)
        End If

        If Not IsNothing(PictureBox4.Image) Then
            listimagenes_.Add(PictureBox4)
        End If

        If Not IsNothing(PictureBox5.Image) Then
            listimagenes_.Add(PictureBox5)
        End If

        If Not IsNothing(PictureBox6.Image) Then
            listimagenes_.Add(PictureBox6)
        End If

        If Not IsNothing(PictureBox7.Image) Then
            listimagenes_.Add(PictureBox7)
        End If

        If Not IsNothing(PictureBox8.Image) Then
            listimagenes_.Add(PictureBox8)
        End If

        If Not IsNothing(PictureBox9.Image) Then
            listimagenes_.Add(PictureBox9)
        End If

        For Each loImagen As PictureBox In listimagenes_
            If Not IsNothing(loImagen.Image) Then
                ' Clones are handed over, so the viewer works on its own image objects rather than
                ' the ones shown in this form's slots.
                Dim lcImage As Drawing.Image = CType(loImagen.Image.Clone, Drawing.Image)

                Dim lcDictionary As New Dictionary(Of String, String)
                lcDictionary("idarchivo") = loImagen.Tag
                ' Every name from PictureBox1 to PictureBox9 has the same length, so cutting at
                ' the sender's length gives this slot's digit.
                lcDictionary("idorden") = loImagen.Name.Substring(sender.Name.Length - 1)
                lcDictionary("name") = loImagen.Name
                lcDictionary("descripcion") = loImagen.Image.Tag
                lcImage.Tag = lcDictionary
                FormArticuloImagenVsor.listimagenes.Add(lcImage)

                ' Example: slots 2, 5 and 8 are filled and PictureBox5 is clicked. The list
                ' positions are 0, 1 and 2, so currentIndex becomes 1.
                If sender.Name = lcDictionary("name") Then
                    currentIndex = FormArticuloImagenVsor.listimagenes.Count - 1
                End If
            End If
        Next

        ' The viewer opens only when at least one image exists; it receives the field dtfiles,
        ' which holds the last database load.
        If FormArticuloImagenVsor.listimagenes.Count <> 0 Then
            FormArticuloImagenVsor.dtfiles = New DataTable
            FormArticuloImagenVsor.dtfiles = dtfiles
            FormArticuloImagenVsor.Text = Me.Text
            FormArticuloImagenVsor.idactual = currentIndex
            FormArticuloImagenVsor.PictureBox1.Image = Nothing
            FormArticuloImagenVsor.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Marks the right-clicked slot's row as principal; an empty slot is ignored.
    ''' </summary>
    Private Sub ImagenPrincipalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImagenPrincipalToolStripMenuItem.Click
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim contextMenu As ContextMenuStrip = CType(menuItem.Owner, ContextMenuStrip)
        Dim sourceControl As PictureBox = CType(contextMenu.SourceControl, PictureBox)
        If Not IsNothing(sourceControl.Image) Then
            Dim idarchivo As Integer = sourceControl.Tag
            Principal(idarchivo)
        End If

    End Sub
    ''' <summary>
    ''' Deletes the database row behind the right-clicked slot after the confirmation in
    ''' EliminarArchivo; an empty slot's Nothing Tag converts to 0.
    ''' </summary>
    Private Sub EliminarDocumentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarDocumentoToolStripMenuItem.Click
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim contextMenu As ContextMenuStrip = CType(menuItem.Owner, ContextMenuStrip)
        Dim sourceControl As PictureBox = CType(contextMenu.SourceControl, PictureBox)
        Dim idarchivo As Integer = sourceControl.Tag
        EliminarArchivo(idarchivo)
    End Sub
    ''' <summary>
    ''' Asks for confirmation and then deletes one image. In bucket mode, it first removes the
    ''' object named in the slot's caption and deletes the row only if that succeeds. In database
    ''' mode, it deletes the row and has the owner refresh. Either way the affected tab is reloaded,
    ''' and errors are logged rather than raised.
    ''' </summary>
    Private Sub EliminarArchivo(ByVal idarchivo As Long, Optional ByVal wooCommerce As Boolean = False, Optional ByVal idorden As Integer = 0)
        Try
            Dim answer As Integer = PreguntaSimple_Msgbox("¿Esta Seguro?", "Confirmación")
            If answer = vbYes Then
                If wooCommerce Then
                    Dim ruta_aws As String = ""
                    ' The object key is taken from the caption that CargaDocumentacion filled with
                    ' ruta_aws for the same slot number.
                    Select Case idorden
                        Case 11
                            ruta_aws = LabelX11.Text
                        Case 12
                            ruta_aws = LabelX12.Text
                        Case 13
                            ruta_aws = LabelX13.Text
                        Case 14
                            ruta_aws = LabelX14.Text
                        Case 15
                            ruta_aws = LabelX15.Text
                        Case 16
                            ruta_aws = LabelX16.Text
                        Case 17
                            ruta_aws = LabelX17.Text
                        Case 18
                            ruta_aws = LabelX18.Text
                        Case 19
                            ruta_aws = LabelX19.Text
                    End Select

                    ' The row is removed only when the bucket delete reports success, so a failed
                    ' delete leaves both the object and the row.
                    If Peldarex.Aws.EliminarObjeto.Eliminar(bucketRegion, bucket, ruta_aws) Then
                        Dim sql As String = ""
                        Dim sConexiondelete As SqlConnection = New SqlConnection(strcon)
                        Dim sAdapterdelete As SqlDataAdapter = New SqlDataAdapter(sql, sConexiondelete)
                        sConexiondelete.Open()
                        sql = sql & " DELETE "
                        sql = sql & " invArticulosIMG"
                        sql = sql & " WHERE ID=" & idarchivo
                        sAdapterdelete.SelectCommand.CommandText = sql
                        sAdapterdelete.SelectCommand.ExecuteNonQuery()
                        sConexiondelete.Close()
                        CargaDocumentacion(False, False, True)
                    End If

                Else
                    Dim sql As String = ""
                    Dim sConexion As SqlConnection = New SqlConnection(strcon)

                    Dim sAdapter As SqlDataAdapter = New SqlDataAdapter(sql, sConexion)
                    sConexion.Open()
                    sql = sql & " DELETE "
                    ' Same three-part table name as the load query, because strcon does not open
                    ' the _ARCHIVOS catalog.
                    sql = sql & bdempresa & "_ARCHIVOS.dbo.invImagenesArticulo"
                    sql = sql & " WHERE ID=" & idarchivo
                    sAdapter.SelectCommand.CommandText = sql
                    sAdapter.SelectCommand.ExecuteNonQuery()
                    sConexion.Close()
                    ' Reloads the database tab, then has the owner refresh, since the deleted
                    ' image may have been the one it displayed.
                    CargaDocumentacion(False, False)
                    CType(Owner, FrmMaestroArticulos).CArgaImagen()
                End If
            End If
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – {0}", "AL ELIMINAR DOCUMENTO" & ex.Message), ex.StackTrace, True, MessageBoxIcon.Information, "Cuadro de Mensaje", True)
        End Try
    End Sub
    ''' <summary>
    ''' Makes one row the article's only principal image in two steps. It first sets PRINCIPAL=1 on
    ''' idarchivo, then clears PRINCIPAL on every other row with the same codbus. It finally asks
    ''' the owner form to reload its image. Errors are logged instead of raised.
    ''' </summary>
    Private Sub Principal(ByVal idarchivo As Long)
        Try
            Dim sql As String = ""
            Dim sConexion As SqlConnection = New SqlConnection(strcon)
            Dim sAdapter As SqlDataAdapter = New SqlDataAdapter(sql, sConexion)
            sConexion.Open()

            sql = sql & " UPDATE  "
            sql = sql & bdempresa & "_ARCHIVOS.dbo.invImagenesArticulo"
            sql = sql & " SET PRINCIPAL=1"
            sql = sql & " WHERE ID=" & idarchivo
            sAdapter.SelectCommand.CommandText = sql
            sAdapter.SelectCommand.ExecuteNonQuery()

            sql = " UPDATE  "
            sql = sql & bdempresa & "_ARCHIVOS.dbo.invImagenesArticulo"
            sql = sql & " SET PRINCIPAL=0"
            ' Excluding idarchivo keeps the flag that the first statement just set, and the codbus
            ' filter limits the reset to this article's images.
            sql = sql & " WHERE ID <> " & idarchivo
            sql = sql & " AND CODBUS =  @codbus"
            sAdapter.SelectCommand.CommandText = sql
            ' The parameter is added only for this second statement, since the first one has no
            ' placeholder.
            sAdapter.SelectCommand.Parameters.AddWithValue("@codbus", codigoarticulo)
            sAdapter.SelectCommand.ExecuteNonQuery()
            sConexion.Close()
            CType(Owner, FrmMaestroArticulos).CArgaImagen()
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – {0}", "AL ELIMINAR DOCUMENTO" & ex.Message), ex.StackTrace, True, MessageBoxIcon.Information, "Cuadro de Mensaje", True)
        End Try
    End Sub

    'WOOCOMMERCE
    Private Sub AgregarWooCommerce_Click(sender As Object, e As EventArgs) Handles AgregarWooCommerce.Click
        ' Add or replace for the bucket slots, routed through Agregar_Archivo with woocommerce
        ' True.
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        Dim contextMenu As ContextMenuStrip = CType(menuItem.Owner, ContextMenuStrip)

        Dim sourceControl As PictureBox = CType(contextMenu.SourceControl, PictureBox)

        Dim id_archivo As Integer = sourceControl.Tag
        Dim nombrecontrol As String = sourceControl.Name
        ' The bucket slots have two-digit names, so the last two characters are taken:
        ' "PictureBox14" gives 14, which matches the 11–19 cases used in loading and deleting.
        Dim idorden As Integer = nombrecontrol.Substring(nombrecontrol.Length - 2)

        Agregar_Archivo(id_archivo, idorden, sourceControl, True)
    End Sub
    ''' <summary>
    ''' Same single-highlight rule as Pic1_Click, applied to the controls in Panel3.
    ''' </summary>
    Private Sub PictureBox11_Click(sender As Object, e As EventArgs) Handles PictureBox11.Click, PictureBox12.Click, PictureBox13.Click, PictureBox14.Click, PictureBox15.Click, PictureBox16.Click, PictureBox17.Click, PictureBox18.Click

        For Each pic As Control In Panel3.Controls
            If TypeOf pic Is PictureBox Then
                Highlighter1.SetHighlightColor(pic, DevComponents.DotNetBar.Validator.eHighlightColor.None)
            End If
        Next
        Highlighter1.SetHighlightColor(sender, DevComponents.DotNetBar.Validator.eHighlightColor.Orange)
    End Sub
    Private Sub EliminarWooCommerce_Click(sender As Object, e As EventArgs) Handles EliminarWooCommerce.Click
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim contextMenu As ContextMenuStrip = CType(menuItem.Owner, ContextMenuStrip)
        Dim sourceControl As PictureBox = CType(contextMenu.SourceControl, PictureBox)
        Dim idarchivo As Integer = sourceControl.Tag
        Dim nombrecontrol As String = sourceControl.Name
        ' The two-digit slot number lets EliminarArchivo find the matching caption that holds the
        ' object key.
        Dim idorden As Integer = nombrecontrol.Substring(nombrecontrol.Length - 2)
        EliminarArchivo(idarchivo, True, idorden)
    End Sub

End Class
