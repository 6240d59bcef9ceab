' Lists, adds, replaces, opens, saves, deletes and annotates the files stored for one article code
' (codigoarticulo) in the invArchivosArticulos table of the database named bdempresa plus
' "_ARCHIVOS". CargaDocumentacion rebuilds the grid from that table, and every method that changes
' rows (Agregar_Archivo, EliminarArchivo, Actualiza) calls it again afterwards so the grid matches
' the table. The other methods all find their record through the "ColumnId" cell of the grid's
' active row, which holds the table id. Leer_Archivo fetches a file's bytes by that id and either
' writes them to the temp folder and launches them, or writes them where the user picks.
' codigoarticulo has to be set before the form loads, because Load runs the first
' CargaDocumentacion.
Imports DevComponents.DotNetBar
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Print
Imports Stimulsoft.Report.Components
Imports System.Math
Imports DevComponents.DotNetBar.SuperGrid
Imports System.ComponentModel
Imports System.IO.File

Public Class FormDocumentosArticulo
    ''' <summary>
    ''' Filters the listing and is stored as codigo on inserts; a Nothing value is sent to the query
    ''' as an empty string.
    ''' </summary>
    Public codigoarticulo As String = ""
    ''' <summary>
    ''' Clears the grid and adds one row per stored file, ordered by id. Cell 0 gets the id, 1 the
    ''' name, 2 the formatted size, 3 the creation date and 5 the glosa; cell 4 is never filled. It
    ''' also sums the sizes and counts the rows for the footer label.
    ''' </summary>
    Private Sub CargaDocumentacion()
        Dim total As Decimal = 0
        Dim cont As Integer = 0
        Try
            lblInfoDocs.Text = "Cargando Archivos..."
            DgvDocumentacion.PrimaryGrid.Rows.Clear
            DgvDocumentacion.PrimaryGrid.MultiSelect = False
            Dim StrSql As String = ""
            Dim dats As New DataSet
            Using InvCon As New SqlConnection(StrCon)
            ' The adapter is built with an empty text; its SelectCommand text is replaced once the
            ' SQL is assembled, and the parameter is added to that same command.
            Dim Da As New SqlDataAdapter(StrSql, InvCon)
            InvCon.Open()
            '' rescata los datos del la tabla bdempresa
            StrSql = StrSql + " SELECT        id,codigo, nombre_archivo, tipo_archivo, fecha_creacion, size, glosa,loging, fecing, logmod, fecmod"
            StrSql = StrSql + " FROM "
            ' The database name comes from bdempresa, so it is concatenated; only the article code
            ' goes in as a parameter.
            StrSql = StrSql + bdempresa + "_ARCHIVOS.dbo.invArchivosArticulos"
            StrSql = StrSql + " WHERE codigo=@codigo"
            StrSql = StrSql + " ORDER BY id"
            Da.SelectCommand.CommandText = StrSql
            Da.SelectCommand.Parameters.AddWithValue("@codigo", If(codigoarticulo, ""))
            Da.Fill(dats, "Tablas")
            InvCon.Close()
            End Using
            Dim sName As String = ""
            For Each TRow As DataRow In dats.Tables(0).Rows
                Dim vItems(9) As Object
                vItems(0) = TRow("id")
                ' Rows with an id of zero or less show blank name, size and date, but their size
                ' and glosa are still used.
                If TRow("id") > 0 Then
                    vItems(1) = TRow("nombre_archivo")
                    vItems(2) = FormatFileSize(TRow("size"))
                    vItems(3) = TRow("fecha_creacion")
                Else
                    vItems(1) = ""
                    vItems(2) = ""
                    vItems(3) = ""
                End If
                ' Any failure inside the loop, such as a size that cannot be added, jumps to the
                ' Catch, so the footer then reports only the rows counted before it.
                total += TRow("size")
                cont += 1
                vItems(5) = TRow("glosa")
                Dim item As DevComponents.DotNetBar.SuperGrid.GridRow = New GridRow(vItems)
                DgvDocumentacion.PrimaryGrid.Rows.Add(item)
                ' Re-reads the row just appended so that its name cell can be given an icon.
                item = CType(DgvDocumentacion.PrimaryGrid.Rows(DgvDocumentacion.PrimaryGrid.Rows.Count - 1), GridRow)
                If TRow("nombre_archivo") <> "" Then
                    ' The icon is looked up from the stored file name, so it follows the
                    ' extension.
                    item.Cells(1).CellStyles.Default.Image = ShellServices.GetFileImage(CStr(TRow("nombre_archivo")), False, True)
                End If
            Next

        Catch ex As Exception
            Log(dirdellog, $"ERROR – {"CARGA DOCUMENTACION " + ex.Message}", ex.StackTrace, True, MessageBoxIcon.Asterisk, "Cuadro de Mensaje", True)
        Finally
            lblInfoDocs.Text = ""
        End Try
        ' Runs after the Try, so it is set even when loading failed. Example: two files of 2048
        ' bytes give a total of 4096, shown as 2 files with a total of 4 Kb.
        LblInfoDocumentos.Text = cont & " Archivos Tamaño Total:" & FormatFileSize(total)
    End Sub
    ''' <summary>
    ''' Uses the active row's id to fetch the name and bytes of one stored file. With abrir True it
    ''' writes them to the temp folder and launches the file. Otherwise it writes them to a path
    ''' chosen in a save dialog.
    ''' </summary>
    Private Sub Leer_Archivo(abrir As Boolean, Optional imprimir As Boolean = False)
        Try
            Dim elPanel As GridPanel = New GridPanel()
            Dim registro As GridRow = New GridRow()
            elPanel = DgvDocumentacion.PrimaryGrid()
            ' With no active row, registro is Nothing, and reading its cell throws into the Catch,
            ' which shows the exception text.
            registro = CType(elPanel.ActiveRow, GridRow)
            Dim nras As Long = CLng(registro.Cells("ColumnId").Value)
            lblInfoDocs.Text = "Leyendo Archivo... "
            ' The short sleep and the Refresh repaint the status label before the query blocks the
            ' UI thread.
            System.Threading.Thread.Sleep(10)
            Bar1.Refresh()
            Dim StrSql As String
            StrSql = ""
            StrSql = StrSql + " SELECT BDARCHIVOS.nombre_archivo,BDARCHIVOS.size,BDARCHIVOS.archivo FROM "
            StrSql = StrSql + bdempresa + "_ARCHIVOS.dbo.invArchivosArticulos AS BDARCHIVOS"
            StrSql = StrSql & " WHERE  BDARCHIVOS.ID=" & nras
            Dim MyCanalarch As SqlConnection = New SqlConnection(StrCon)
            Dim DaArch As SqlDataAdapter = New SqlDataAdapter(StrSql, MyCanalarch)
            Dim DtsArchivos As DataSet = New DataSet()
            ' Fill opens the closed connection itself and closes it again when done.
            DaArch.Fill(DtsArchivos, "Archivos")
            MyCanalarch.Close()
            ' No row means the record no longer exists, for example because it was deleted
            ' elsewhere after the grid was loaded.
            If DtsArchivos.Tables("Archivos").Rows.Count > 0 Then

            Else
                Alerta_Msgbox("Archivo No Existe", "Alerta")
                Return
            End If
            Dim datos() As Byte
            datos = DtsArchivos.Tables("Archivos").Rows(0).Item("archivo")
            ' Uses the tmp environment variable and falls back to temp when tmp is empty.
            Dim ruta As Object = IIf(Environ("tmp") <> "", Environ("tmp"), Environ("temp"))
            Dim archivo As Object = DtsArchivos.Tables("Archivos").Rows(0).Item("nombre_archivo")
            ' GetFileName drops any folder part of the stored name, so only the bare name is
            ' joined to the temp folder.
            Dim filename As Object = Path.Combine(CStr(ruta), Path.GetFileName(CStr(archivo)))
            If abrir Then
                ' Both folders are compared as full paths, ignoring case and trailing separators.
                ' A stored name of ".." survives GetFileName, and its full path resolves to the
                ' temp folder's parent. The directory of that path is then a different folder, or
                ' Nothing at a drive root, so the name is rejected.
                Dim carpeta As String = Path.GetFullPath(If(CStr(ruta) <> "", CStr(ruta), ".")).TrimEnd(Path.DirectorySeparatorChar)
                Dim carpetaDestino As String = Path.GetDirectoryName(Path.GetFullPath(CStr(filename)))
                If carpetaDestino Is Nothing OrElse Not String.Equals(carpetaDestino.TrimEnd(Path.DirectorySeparatorChar), carpeta, StringComparison.OrdinalIgnoreCase) Then
                    Alerta_Msgbox("Nombre de Archivo No Válido", "Alerta")
                    lblInfoDocs.Text = ""
                    Return
                End If
                lblInfoDocs.Text = "Abriendo Archivo... "
                System.Threading.Thread.Sleep(10)
                Bar1.Refresh()
                ' FileMode.Create overwrites any earlier temp copy with the same name.
                Dim lfile As FileStream = New FileStream(CStr(filename), FileMode.Create)
                lfile.Write(datos, 0, datos.Length)
                lfile.Close()
                lblInfoDocs.Text = "Descarga Completada "
                Dim p As New ProcessStartInfo
                p.FileName = CStr(filename)
                p.WindowStyle = ProcessWindowStyle.Maximized
                ' Only the file name is given to Process.Start, so the file opens in whatever
                ' program the shell associates with its extension.
                Dim procs As Process = Process.Start(p)
            Else
                Dim dlg As New SaveFileDialog()
                dlg.FileName = CStr(archivo)
                Dim sourceFile As New System.IO.FileInfo(CStr(archivo))
                Dim exten As String = sourceFile.Extension
                Dim type As String = ShellServices.GetFileType(CStr(archivo))
                ' Falls back to an all-files filter when either the shell type description or the
                ' extension is empty.
                If type = "" Or exten = "" Then
                    dlg.Filter = "Todos los Archivos|*.*"
                Else
                    ' For "informe.pdf" the filter becomes the shell's description of the type,
                    ' then "|*.pdf".
                    dlg.Filter = ShellServices.GetFileType(CStr(archivo)) & "|*" & exten
                End If
                dlg.Title = "Guardar Archivo"
                lblInfoDocs.Text = ""
                Bar1.Refresh()
                If dlg.ShowDialog = DialogResult.OK Then
                    If dlg.FileName <> "" Then
                        lblInfoDocs.Text = "Guardando Archivo..."
                        System.Threading.Thread.Sleep(10)
                        Bar1.Refresh()
                        ' OpenFile creates or truncates the chosen file before the bytes are
                        ' written.
                        Dim stream As FileStream = CType(dlg.OpenFile, FileStream)
                        stream.Write(datos, 0, datos.Length)
                        stream.Close()
                    End If
                End If
            End If
            lblInfoDocs.Text = ""
        Catch ex As Exception
            lblInfoDocs.Text = ""
            MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the active row's record after a yes/no confirmation and then reloads the grid. Rows
    ''' whose Tag is 1 are refused before the question is asked.
    ''' </summary>
    Private Sub EliminarArchivo()
        Try
            Dim elPanel As GridPanel = New GridPanel()
            Dim fila As GridRow = New GridRow()
            elPanel = DgvDocumentacion.PrimaryGrid()
            fila = CType(elPanel.ActiveRow, GridRow)
            Dim nras As Long = CLng(fila.Cells("ColumnId").value)
            If fila.Tag = 1 Then
                Alerta_Msgbox("Imposible Eliminar", "Alerta")
                Exit Sub
            End If
            Dim velimina As Integer = PreguntaSimple_Msgbox("¿Esta Seguro?", "Confirmación")
            If velimina = vbYes Then
                Dim StrSql As String = ""
                Dim dats As New DataSet
                ' The adapter's SelectCommand is used only as a command on the open connection, to
                ' run the DELETE.
                Using InvCon = New SqlConnection(StrCon)
                    Dim Da As New SqlDataAdapter(StrSql, InvCon)
                    InvCon.Open()
                    StrSql += " DELETE "
                    StrSql += bdempresa + "_ARCHIVOS.dbo.invArchivosArticulos"
                    StrSql &= " WHERE ID=" & nras
                    Da.SelectCommand.CommandText = StrSql
                    Da.SelectCommand.ExecuteNonQuery()
                End Using
                ' The grid is reloaded only when the user confirmed.
                CargaDocumentacion()
            End If
        Catch ex As Exception
            Log(dirdellog, $"ERROR – {"AL ELIMINAR DOCUMENTO" + ex.Message}", ex.StackTrace, True, MessageBoxIcon.Asterisk, "Cuadro de Mensaje", True)
        End Try
    End Sub
    ''' <summary>
    ''' With agregar True it inserts the chosen file as a new record for codigoarticulo. With False
    ''' it overwrites the name, type, date, size and bytes of the active row's record, keeping its
    ''' id, codigo and glosa.
    ''' </summary>
    Private Function Agregar_Archivo(agregar As Boolean)
        Dim arch() As Byte
        Dim fname As String = ""
        Dim tama As Decimal = 0
        Try
            Dim dlg As OpenFileDialog = New OpenFileDialog()
            dlg.ValidateNames = True
            dlg.Multiselect = True
            dlg.Title = "Seleccione un Archivo Inferior o Igual a 10 Mb"
            If dlg.ShowDialog() = DialogResult.OK Then
                lblInfoDocs.Text = "Cargando Archivo..."
                Dim x As String = dlg.FileName
                tama = New System.IO.FileInfo(x).Length
                Dim sting As Double = CDbl(tama / 1024 / 1024)
                ' The size is checked in megabytes of 1024 × 1024 bytes. A 10485760-byte file
                ' gives exactly 10 and is accepted, while one byte more gives just over 10 and is
                ' rejected.
                If sting > 10 Then
                    Alerta_Msgbox("Archivo demasiado grande,Maximo 10 Mb", "Alerta")
                    Exit Function
                End If
                arch = ReadFile(x)
                Dim fileInfo As New System.IO.FileInfo(x)
                tama = fileInfo.Length
                fname = fileInfo.Name
                Dim New_id As Long
                ' The catalog is set to the archive database here, so the SQL below uses the bare
                ' table name; CargaDocumentacion instead uses StrCon with a three-part name.
                Dim strCon1 = "Data Source=" & mi_Servidor & ";Initial Catalog=" & bdempresa & "_ARCHIVOS" & ";Persist Security Info=False;User ID=" & usuario & ";Password=" & pass & ";Connect Timeout=40"
                Using MyCanalarchAgre As SqlConnection = New SqlConnection(strCon1)
                Dim StrSql As String = ""
                MyCanalarchAgre.Open()
                If agregar Then
                    StrSql = " INSERT      INTO     invArchivosArticulos(codigo,nombre_archivo, tipo_archivo, fecha_creacion,size,archivo, loging, fecing, logmod, fecmod)"
                    StrSql += "VALUES (@codigo,@nombre_archivo, @tipo_archivo, @fecha_creacion,@size,@archivo, @login, GETDATE(), @login, GETDATE())"
                    ' Scope_Identity runs in the same batch, so ExecuteScalar returns the id
                    ' generated by this insert.
                    StrSql += ";Select Scope_Identity()"
                    Dim insertCmd As New SqlCommand(StrSql, MyCanalarchAgre)
                    insertCmd.Parameters.Add(New SqlParameter("@codigo", codigoarticulo))
                    insertCmd.Parameters.Add(New SqlParameter("@nombre_archivo", fname))
                    insertCmd.Parameters.Add(New SqlParameter("@tipo_archivo", ShellServices.GetFileType(fname)))
                    ' fecha_creacion is today's date at midnight, not a date read from the file.
                    insertCmd.Parameters.Add(New SqlParameter("@fecha_creacion", Now.Date))
                    insertCmd.Parameters.Add(New SqlParameter("@size", tama))
                    insertCmd.Parameters.Add(New SqlParameter("@archivo", arch))
                    insertCmd.Parameters.Add(New SqlParameter("@login", login_id))
                    New_id = insertCmd.ExecuteScalar()
                Else
                    ' The replace path needs an active row; without one, the cast result is
                    ' Nothing and the error ends up in the Catch alert.
                    Dim registroact As GridRow = CType(DgvDocumentacion.PrimaryGrid().ActiveRow, GridRow)
                    New_id = registroact.Cells("ColumnId").value
                    StrSql = " UPDATE invArchivosArticulos SET nombre_archivo =@nombre_archivo, tipo_archivo =@tipo_archivo"
                    StrSql += ", fecha_creacion=@fecha_creacion, size= @size,archivo=@archivo,logmod=@login,fecmod=GETDATE()"
                    StrSql += " WHERE id=@id"
                    Dim inscmd As New SqlCommand(StrSql, MyCanalarchAgre)
                    inscmd.Parameters.Add(New SqlParameter("@id", New_id))
                    inscmd.Parameters.Add(New SqlParameter("@nombre_archivo", fname))
                    inscmd.Parameters.Add(New SqlParameter("@tipo_archivo", ShellServices.GetFileType(fname)))
                    inscmd.Parameters.Add(New SqlParameter("@fecha_creacion", Now.Date))
                    inscmd.Parameters.Add(New SqlParameter("@size", tama))
                    inscmd.Parameters.Add(New SqlParameter("@archivo", arch))
                    inscmd.Parameters.Add(New SqlParameter("@login", login_id))
                    inscmd.ExecuteScalar()
                End If
                MyCanalarchAgre.Close()
                End Using
                ' Runs after both the insert and the update, and only when the dialog was
                ' confirmed.
                CargaDocumentacion()
            End If
        Catch ex As Exception
            Alerta_Msgbox("Problemas al Cargar Archivo " & ex.Message, "Alerta")
        Finally
            ' Finally also runs after the Exit Function for an oversized file, so the status label
            ' is cleared in every case.
            lblInfoDocs.Text = ""
        End Try
    End Function
    ''' <summary>
    ''' Open, Save and Delete are shown only when there is an active row and its first cell holds an
    ''' id greater than zero; Add is always shown.
    ''' </summary>
    Private Sub ContextMenuHistorial_Opening(sender As Object, e As CancelEventArgs)
        Dim elPanel As GridPanel = DgvDocumentacion.PrimaryGrid()
        Dim fila As GridRow = New GridRow()
        fila = CType(elPanel.ActiveRow, GridRow)
        Dim bandera As Boolean
        Dim visible As Boolean = True
        bandera = False
        If IsNothing(fila) Then
        Else
            If DgvDocumentacion.PrimaryGrid.Rows.Count > 0 Then
                If fila.Cells(0).Value > 0 Then bandera = True
            End If
        End If
        If IsNothing(fila) Or bandera = False Then
        End If
        AbrirToolStripMenuItem.Visible = bandera
        GuardarToolStripMenuItem.Visible = bandera
        AgregarArchivoToolStripMenuItem.Visible = True
        EliminarDocumentoToolStripMenuItem.Visible = bandera
    End Sub
    ''' <summary>
    ''' Divides by 1024 while the value exceeds 1024, rounding to two decimals at each step, and
    ''' stops at Gb. Example: 1536 gives 1.5 Kb. Exactly 1024 is not greater than 1024, so it stays
    ''' "1024 b". Any non-numeric input, such as DBNull, returns an empty string.
    ''' </summary>
    Public Shared Function FormatFileSize(FileSizeBytes As Object) As String
        '' revisamos si es numerico antes de continuar
        If IsNumeric(FileSizeBytes) Then
            ''matriz de las convercion internas
            Dim convert() As String = {"b", "Kb", "Mb", "Gb"}

            ''declaramos unas cuantas variables
            Dim tamano As Decimal = CDec(FileSizeBytes)
            Dim i As Integer
            Dim resultado As String
            i = 0

            ''buscamos convertir el tamano a su tamano mas grande
            Do While tamano > 1024
                ' The rounding is applied at every step, so larger units carry the rounding of the
                ' smaller ones.
                tamano = Math.Round(tamano / 1024, 2)

                ''aumentamos uno a la matriz
                i += 1
                ''revisamos que no sobrepasemos la matriz
                If Not (i < convert.Length - 1) Then
                    Exit Do
                End If
            Loop

            ''ahora convertimos la variable a una cadena de texto para no perder el tamano real y lo concatenamos con el tamano de la matriz
            resultado = tamano.ToString() + (" " + convert(i))
            Return resultado
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Reads the whole file into one array sized from FileInfo.Length. CInt throws for files over
    ''' Integer.MaxValue bytes, which Agregar_Archivo avoids by checking the 10 Mb limit before
    ''' calling it.
    ''' </summary>
    Private Function ReadFile(ByVal sPath As String) As Byte()
        'Initialize byte array with a null value initially.
        Dim data As Byte() = Nothing
        'Use FileInfo object to get file size.
        Dim fInfo As New FileInfo(sPath)
        Dim numBytes As Long = fInfo.Length
        'Open FileStream to read file
        Using fStream As New FileStream(sPath, FileMode.Open, FileAccess.Read)
        'Use BinaryReader to read file stream into byte array.
        Using br As New BinaryReader(fStream)
        'When you use BinaryReader, you need to supply number of bytes to read from file.
        'In this case we want to read entire file. So supplying total number of bytes.
        data = br.ReadBytes(CInt(numBytes))
        End Using
        End Using
        Return data
    End Function
    Private Sub AgregarArchivoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarArchivoToolStripMenuItem.Click
        Agregar_Archivo(True)
    End Sub

    Private Sub AbrirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AbrirToolStripMenuItem.Click
        Leer_Archivo(True)
    End Sub

    Private Sub EliminarDocumentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarDocumentoToolStripMenuItem.Click
        EliminarArchivo()
    End Sub

    Private Sub GuardarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GuardarToolStripMenuItem.Click
        Leer_Archivo(False)
    End Sub

    ''' <summary>
    ''' Double-clicking any column except index 5, which holds the glosa, opens the file; column 5
    ''' is left free for editing.
    ''' </summary>
    Private Sub DgvDocumentacion_CellDoubleClick(sender As Object, e As GridCellDoubleClickEventArgs) Handles DgvDocumentacion.CellDoubleClick
        If e.GridCell.ColumnIndex <> 5 Then
            Leer_Archivo(True)
        End If
    End Sub
    Dim openDlg As OpenFileDialog = New OpenFileDialog()
    Public dtfiles As DataTable = New DataTable()
    ''' <summary>
    ''' The context menu is attached to the form itself, and then the grid is loaded.
    ''' </summary>
    Private Sub FormDocumentosArticulo_Load(sender As Object, e As EventArgs) Handles Me.Load
        LblInfoDocumentos.Text = ""
        Me.ContextMenuStrip = ContextMenuDocumentacion
        CargaDocumentacion()
    End Sub
    ''' <summary>
    ''' Fires after any cell edit, and Actualiza then saves the active row's glosa.
    ''' </summary>
    Private Sub DgvDocumentacion_EndEdit(sender As Object, e As GridEditEventArgs) Handles DgvDocumentacion.EndEdit
        Actualiza()
    End Sub
    ''' <summary>
    ''' Writes the active row's glosa, the user and the time back to its record, then reloads the
    ''' whole grid, which discards any other unsaved cell values.
    ''' </summary>
    Private Function Actualiza()
        Try
            Dim StrSql As String = ""
            Dim tama As Decimal = 0
            lblInfoDocs.Text = "Actualizando Archivo..."
            Dim strCon1 = "Data Source=" & mi_Servidor & ";Initial Catalog=" & bdempresa & "_ARCHIVOS" & ";Persist Security Info=False;User ID=" & usuario & ";Password=" & pass & ";Connect Timeout=40"
            Dim StrsqlAct As String = ""
            Dim celda As GridRow = CType(DgvDocumentacion.PrimaryGrid.ActiveRow, GridRow)
            Dim Id As Long = CLng(celda.Cells("ColumnId").Value)
            ' This is a direct assignment, so a cell value that is not a string is converted to
            ' String here.
            Dim glosa As String = celda.Cells("ColumnGlosa").Value
            StrsqlAct = "  UPDATE invArchivosArticulos "
            StrsqlAct += " SET glosa=@glosa,fecmod=getdate(),[logmod]=@login WHERE id=@id"
            Using MyCanalarchAgre As SqlConnection = New SqlConnection(strCon1)
                Dim inscmd2 As New SqlCommand(StrsqlAct, MyCanalarchAgre)
                inscmd2.Parameters.Add(New SqlParameter("@id", Id))
                inscmd2.Parameters.Add(New SqlParameter("@glosa", glosa))
                inscmd2.Parameters.Add(New SqlParameter("@login", login_id))
                MyCanalarchAgre.Open()
                inscmd2.ExecuteScalar()
            End Using
            CargaDocumentacion()
        Catch ex As Exception
            Alerta_Msgbox("Problemas al Cargar Archivo " & ex.Message, "Alerta")
        Finally
            lblInfoDocs.Text = ""
        End Try
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' Escape closes the form before the key reaches any control; all keys are still passed
            ' on to the base handler.
            Select Case (keyData)
                Case Keys.Escape
                    Me.Close()
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            Alerta_Msgbox(ex.Message, "Alerta")
        End Try
    End Function
    Private Sub DgvDocumentacion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DgvDocumentacion.KeyPress
        ' Typing a period in the grid starts the same confirmed delete as the menu item.
        Select Case e.KeyChar
            Case "."c
                EliminarArchivo()
        End Select
    End Sub
    Private Sub DgvDocumentacion_KeyDown(sender As Object, e As KeyEventArgs) Handles DgvDocumentacion.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
        ' The Delete key also runs the confirmed delete; Escape closes the form.
        If e.KeyCode = Keys.Delete Then
            EliminarArchivo()
        End If
    End Sub
    Private Sub Me_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
