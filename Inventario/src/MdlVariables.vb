' Holds the application's shared state and common services: connection settings and session fields
' that forms read and write, file logging, a database-side session registry polled for per-process
' instructions, DevComponents message boxes and balloons, and Stimulsoft report loading and
' display. StrCon, mi_Servidor, usuario, pass, login_id, rutempresa and Miproceso are read
' directly by the database methods, so they must be set before those methods run. Log writes
' through ErrorLog and is the failure path most other methods here use. Insertar_Log registers
' this process in the Log tables, and ConexionOK later polls those rows, sets terminarapp or
' msgusr from them and resets their state. Informe, Listado and Imprimir_Documentos load compiled
' or stored report definitions, fill parameters from open forms, render them and show them in
' FrmVisorStimulsoft.
Imports System.Data.SqlClient
Imports Peldarex.ClasesGenericas
Imports Peldarex
Imports DevComponents.DotNetBar
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Inventario.Peldarex.clases.GestionUsuarios
Imports Inventario.ClsUsuariosyPerfiles
Imports System.Drawing.Printing

Module MdlVariables


    Public cnxGlobalProducion As String = "Data Source = factura.servidor.example,5001 ;Initial Catalog= facturas;Persist Security Info=True;User ID= usuario_demo; Password= <password>;Connect Timeout=40;Asynchronous Processing=true;Asynchronous Processing=true"

    Public cnxGlobalCertificacion As String = "Data Source = factura.servidor.example,5001 ;Initial Catalog= facturas;Persist Security Info=True;User ID= usuario_demo; Password= <password>;Connect Timeout=40;Asynchronous Processing=true;Asynchronous Processing=true"

    Public modoexit As Integer = 0
    Public es_solicitud As Boolean = False


    Public cantidadQuiebre As Integer

    Public msgusr As String

    Public dirini As String = My.Application.Info.DirectoryPath + "\config.ini" 'path del archivo de config
    ''' <summary>
    ''' Every Log call in this module passes dirdellog as sPathName, and ErrorLog and ErrorLog2
    ''' treat that argument as a directory, so the dated log files are written inside a folder with
    ''' this full path rather than into a file of that name.
    ''' </summary>
    Public dirdellog As String = My.Application.Info.DirectoryPath + "\log\Inventario_Log.txt" ' directorio de log de errores
    Public version_Sistema As String = ""
    Public nuevo_registro_ok As Boolean = False
    Public nuevo_registro As Boolean = False
    Public edicion_rapida As Boolean = False
    ''' <summary>
    ''' Global switch that Log checks together with its own info_error argument; when False, Log
    ''' only writes the file and shows the optional message box.
    ''' </summary>
    Public informar_errores As Boolean = True

    Public abrirdoc As Boolean = False

    Public abrirParteEntrada As Boolean = False
    Public guardaParteEntrada As Boolean = False
    Public numParteEntrada As Integer = 0

    Public dic_documento As New Dictionary(Of String, String)
    Public saltarstock As Integer = 0

    Public codigolis As String
    Public codigobus As String
    Public codigofam As String
    Public codigosub As String
    Public codigoart As String
    Public codigobod As String
    Public codigocen As String
    Public codigomon As String
    Public codigoban As String
    Public codigosuc As String
    Public codigocon As String
    Public numerodoc As String
    Public numerodoc1 As String
    Public numerodoc2 As String
    Public codigocte As String
    Public montoLookupOC As Decimal
    Public rutProveedorOrden As Boolean


    Public nombreMarca As String

    Public codigodoc As String
    Public codigouni As String
    Public codigopag As String
    Public codigodoc1 As String
    Public codigodoc2 As String
    Public perfil As String
    Public codigo As String
    Public conerror As Boolean
    Public pantallactual As String
    Public login_id As String
    ''' <summary>
    ''' Main connection string used by Insertar_Log, Fecha_Server, Informe, Imprimir_Documentos and
    ''' the parameter read in Informe; it must hold a usable value before any of them runs.
    ''' </summary>
    Public StrCon As String
    Public valor_old As Double

    Public grupodoc As String
    ''' <summary>
    ''' Written only by a successful Fecha_Server call, so it keeps the last server GetDate value
    ''' obtained.
    ''' </summary>
    Public FechaSrv As Date
    Public ventana As Integer
    Public puerto As Integer
    ''' <summary>
    ''' ErrorLog prints carga_sensor and carga_inicial in the daily header, showing them as enabled
    ''' only when they equal 1.
    ''' </summary>
    Public carga_sensor As Integer
    Public time_sensor As Integer
    Public show_tray As Integer
    Public carga_inicial As Integer
    ''' <summary>
    ''' Server name and SQL credentials from which ConexionOK, Conn2 and Listado assemble their own
    ''' connection strings; ErrorLog also prints mi_Servidor in each day's header.
    ''' </summary>
    Public mi_Servidor As String
    Public usuario As String
    Public pass As String
    Public uni_export As String
    Public uni_import As String
    ''' <summary>
    ''' sErrorTime, sLogFormat and logfile are overwritten by every ErrorLog and ErrorLog2 call: the
    ''' date without slashes, the timestamp prefix of the line just written, and the path of the
    ''' file last written.
    ''' </summary>
    Public sErrorTime As String
    Public sLogFormat As String
    Public logfile As String
    Public titulo_lookup As String
    ''' <summary>
    ''' Refreshed from the open connection on every successful ConexionOK call.
    ''' </summary>
    Public server_version As String
    Public msjballoon1 As String
    Public msjballoon2 As String
    Public mensaje_exeption As String
    Public dgvdetalle_g As DataGridView = New DataGridView
    Public adicional_detalle As New Dictionary(Of String, String)
    ''' <summary>
    ''' Holds the last balloon created by Mensaje_Balloom for tipo 2 to 4; a tipo 1 balloon lives
    ''' only in a local variable.
    ''' </summary>
    Public m_AlertOnLoad As Balloon
    Public DicDatos As New Dictionary(Of String, String)
    Public bdempresa, rutempresa, codigoadi, tablatemp, passencryp, folio As String
    Public txtfoncte_G As String
    Public txtfaxcte_G As String
    Public txtCiudad_G As String
    Public txtrutCliente_G As String
    Public txtdircte_G As String
    Public txtdigcte_G As String
    Public txtnomcte_G As String
    ''' <summary>
    ''' The shown code only ever sets this to False, in the Catch blocks of ErrorLog and ErrorLog2
    ''' when writing a log file fails.
    ''' </summary>
    Private log_activo As Boolean
    Public proxy As Boolean = False
    Public impresion_ok As Boolean
    Public titulo_progress As String
    Public titulo_reporte As String
    Public tipo_doc_G As Integer
    Public msg_error_bd As Boolean
    Public mensajes_exp As String()
    Public mensaje_ex As String
    Public glosa_detalle_con As String
    Public largo_glosa_detalle As Integer
    Public imp_bol_elec As String
    Public imp_doc_elec As String
    Public porcentaje_iva As Double
    Public codglosa As String
    Public glosa_detalle As String
    Public solofacturables As Integer = 0
    Public montodoctoCyV As Decimal = 0
    ''' <summary>
    ''' Set True by ConexionOK when this process's registry row has estado 1; once True, ConexionOK
    ''' skips the registry query entirely and only tests the connection.
    ''' </summary>
    Public terminarapp As Boolean = False
    Public quiebreInformados As New DataTable
    Public abrirImport As Boolean = False
    Public numeroImport As Integer = 0
    Public numeroImportPago As Integer = 0
    Public pagadoImport As Boolean = False
    Public abrirArt As Boolean = False
    Public codbusArt As String = ""
    Public cant_old As Double
    Public Ruta_default, default_printer As String
    Public codigodoc_con As String
    Public hosts As String
    Public el_file2 As String
    Public el_file As String
    Public myProxy As System.Net.WebProxy
    Public number_ex As Integer
    ''' <summary>
    ''' Value of the sistema column in every Log-table statement, so the delete, insert and poll all
    ''' match rows of this application only.
    ''' </summary>
    Private sistema As String = "Inventario"
    Public retornoInteger As Long
    Public retornoString As String
    ''' <summary>
    ''' Fecha_Server does not write this field; it declares a local variable of the same name that
    ''' hides it.
    ''' </summary>
    Public DTServidor As Date
    Public sucursal_usuario As String
    ''' <summary>
    ''' Counter used by ConexionOK when an SqlException occurs; it is reset to 0 in the same step in
    ''' which it reaches 1.
    ''' </summary>
    Private count_errores As Integer
    ''' <summary>
    ''' Its Id is sent as hostprocess by Insertar_Log and matched against sys.sysprocesses by
    ''' ConexionOK; both dereference it, so it must be assigned before either runs.
    ''' </summary>
    Public Miproceso As Process
    Public empresaPais As String
    Public culture As System.Globalization.CultureInfo
    Public cantidadExedeMax As Boolean = False
    Public cantidadExedida As String
    Public agnoInv As Integer
    Public rutaArchivo1 As String
    Public rutaArchivo2 As String
    Public rutaArchivo3 As String
    ''' <summary>
    ''' codToma, bodegaToma and fechaToma are read by Informe case 15 instead of form controls, so
    ''' the caller fills them before requesting that report.
    ''' </summary>
    Public codToma As Integer
    Public bodegaToma As Integer
    Public fechaToma As Date
    Public idContrato As Integer
    Public idEmpresa As Integer
    Public token As String


    Public urlApiInventario As String = "https://api.servicio.example"


    ''' <summary>
    ''' Recreated and read by Informe for the consumption reports; its manejaitem value decides
    ''' whether the item range comes from the form or is opened to every item.
    ''' </summary>
    Private parametros As ParametrosInv


    ''' <summary>
    ''' Printer settings handed to the report print call when Imprimir_Documentos is asked to print
    ''' directly instead of previewing.
    ''' </summary>
    Public ps As Drawing.Printing.PrinterSettings
    ''' <summary>
    ''' Builds a connection string to the master catalog with a 20-second timeout, reading
    ''' mi_Servidor, usuario and pass at call time, so any later change to those fields is
    ''' reflected.
    ''' </summary>
    Public Function [Conn2]() As String
        Return "Data Source=" + mi_Servidor + ";Initial Catalog=Master;Persist Security Info=False;User ID=" + usuario + ";Password=" + pass + ";Connect Timeout=20"
    End Function

    ''' <summary>
    ''' Runs the text through cmd /c in a hidden window, without redirecting output and without
    ''' waiting; Dispose releases only this Process object while the started command keeps running,
    ''' and no exit code or error output reaches the caller.
    ''' </summary>
    Sub ExecuteCommand(ByVal comando As String) ' Funcion que Reemplaza la Consola
        Dim ProcessInfo As ProcessStartInfo
        ProcessInfo = New ProcessStartInfo("cmd", "/c " & comando) 'Todo comando debe empezar con cmd y luego llevar / (ESTO ES OBVIO  :) )
        ProcessInfo.RedirectStandardOutput = False
        ProcessInfo.UseShellExecute = False
        ProcessInfo.CreateNoWindow = True
        ProcessInfo.WindowStyle = ProcessWindowStyle.Hidden
        Dim mi_Proceso As Process
        mi_Proceso = New Process()
        mi_Proceso.StartInfo = ProcessInfo
        mi_Proceso.Start()
        mi_Proceso.Dispose()
    End Sub


    ''' <summary>
    ''' Takes the first dash-separated group of a new GUID, eight hexadecimal characters, and
    ''' upper-cases it; the return type is undeclared, so callers receive the string typed as
    ''' Object.
    ''' </summary>
    Public Function ObtenerNuevaLinea()
        Dim dato As String
        dato = Guid.NewGuid().ToString.Split("-")(0).ToString().ToUpper()
        Return dato
    End Function


    Public Function Insertar_Log(inicio As Boolean)
        Try
            ' The host name is one of the keys that ConexionOK later joins against
            ' sys.sysprocesses.hostname, so both methods must derive it the same way.
            Dim ComputerName As String = System.Net.Dns.GetHostName()
            Dim sql As String = ""
            If inicio Then
                sql = "  DELETE peldarex.dbo.[Log]"
                sql += " WHERE login_id=@login_id"
                sql += " AND sistema = @sistema"
                sql += " AND hostname = @hostname"
                sql += " AND empresa = @empresa"
                Using cnxDel As New SqlConnection(StrCon)
                    Dim cmdDel As New System.Data.SqlClient.SqlCommand(sql, cnxDel)
                    ' The delete substitutes an empty string for a Nothing login_id or rutempresa;
                    ' the insert batch further down passes both values unchanged.
                    cmdDel.Parameters.AddWithValue("@login_id", If(login_id, ""))
                    cmdDel.Parameters.AddWithValue("@sistema", sistema)
                    cmdDel.Parameters.AddWithValue("@hostname", ComputerName)
                    cmdDel.Parameters.AddWithValue("@empresa", If(rutempresa, ""))
                    cnxDel.Open()
                    cmdDel.ExecuteScalar()
                End Using
            End If
            ' Checked again after the delete has already run and closed its own connection, so the
            ' LogSistema insert goes into a second, combined command.
            If inicio Then
                sql = "INSERT INTO [PELDAREX].[dbo].[LogSistema] "
                sql += "(empresa,sistema,hostname,hostprocess, login_id) "
                sql += "VALUES "
                sql += "(@empresa,@sistema,@hostname, @hostprocess, @login_id) "
                sql += "SELECT @@Identity"
            End If

            ' Appended with +=, so with inicio False sql is still empty and the batch is only this
            ' conditional insert, while with inicio True it follows the LogSistema insert in the
            ' same command.
            sql += " IF NOT EXISTS (SELECT TOP(1)id_log FROM [PELDAREX].[dbo].[Log]"
            sql += " WHERE empresa=@empresa AND sistema=@sistema AND hostname=@hostname"
            sql += " AND hostprocess=@hostprocess AND login_id = @login_id)"
            sql += " BEGIN INSERT INTO [PELDAREX].[dbo].[Log] "
            sql += " (empresa,sistema,hostname,hostprocess, login_id) VALUES (@empresa,@sistema,@hostname, @hostprocess, @login_id)"
            sql += " END"
            Using cnx As New SqlConnection(StrCon)
                Dim cmd As New System.Data.SqlClient.SqlCommand(sql, cnx)

                cmd.Parameters.AddWithValue("@empresa", rutempresa)
                cmd.Parameters.AddWithValue("@sistema", sistema)
                cmd.Parameters.AddWithValue("@hostname", ComputerName)
                ' hostprocess is the client process id, the same value SQL Server records for the
                ' session in sys.sysprocesses, which is what lets ConexionOK find this row again.
                cmd.Parameters.AddWithValue("@hostprocess", Miproceso.Id)
                cmd.Parameters.AddWithValue("@login_id", login_id)
                cnx.Open()
                cmd.ExecuteScalar()
            End Using
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR - {0}", "Insertar_Log"), ex.Message, False, MessageBoxIcon.Information, "Cuadro de Mensaje", False)
        End Try
    End Function

    ''' <summary>
    ''' Opens a connection to master with a 5-second timeout to test reachability and, unless
    ''' terminarapp is already set, polls the registry for a row tied to this process with estado 1
    ''' or higher. estado 1 sets terminarapp, estado 2 copies msg into msgusr, and the matching rows
    ''' are then reset to 0 so the same instruction is not picked up twice. Returns True when all of
    ''' this succeeds, False after logging any error. With Log_ins True it first calls
    ''' Insertar_Log(False) so the process is registered.
    ''' </summary>
    Public Function ConexionOK(Optional Log_ins As Boolean = False) As Boolean
        Dim da As SqlDataAdapter
        Dim dt As New DataTable
        If Log_ins = True Then
            Insertar_Log(False)
        End If
        ' Targets master instead of StrCon, so the test depends only on server and login, and the
        ' 5-second timeout keeps a failed poll short.
        Dim Strcon2 As String = "Data Source=" + mi_Servidor + ";Initial Catalog=Master;Persist Security Info=False;User ID=" + usuario + ";Password=" + pass + ";Connect Timeout=5"
        Try
            Dim sql As String
            Using cnx As New SqlConnection(Strcon2)
                cnx.Open()
                server_version = cnx.ServerVersion
                ' The adapter is bound to the connection opened above; Fill leaves an already open
                ' connection open, so the ExecuteScalar further down can reuse it.
                da = New SqlDataAdapter(Nothing, cnx)
                If Not terminarapp Then 'no ejecutar si el sistema ya avisó que se debe cerrar
                    Dim ComputerName As String = System.Net.Dns.GetHostName()
                    sql = "  SELECT estado,msg"
                    sql = sql + " FROM         sys.sysprocesses AS a INNER JOIN"
                    sql = sql + " sys.sysdatabases AS b ON a.dbid = b.dbid INNER JOIN"
                    sql = sql + " peldarex.dbo.[Log] ON a.hostname = peldarex.dbo.[Log].hostname "
                    sql = sql + " AND a.hostprocess = peldarex.dbo.[Log].hostprocess"
                    ' In LIKE the underscore is a single-character wildcard, so this matches any
                    ' database whose name contains PELDAREX followed by at least one more
                    ' character. Only this process's Log row is matched, and only while its
                    ' session still appears in sys.sysprocesses.
                    sql = sql + " WHERE NAME LIKE '%PELDAREX_%'"
                    sql = sql & " AND login_id=@login_id"
                    sql = sql & " AND sistema =@sistema"
                    sql = sql + " AND estado >= 1 "
                    sql = sql & " AND a.hostname = @hostname"
                    ' The process id is concatenated into the text; it is an Integer, so only
                    ' digits enter the SQL here while the other values go in as parameters.
                    sql = sql & " AND a.hostprocess = " & Miproceso.Id
                    da.SelectCommand.CommandText = sql
                    da.SelectCommand.Parameters.AddWithValue("@login_id", If(login_id, ""))
                    da.SelectCommand.Parameters.AddWithValue("@sistema", sistema)
                    da.SelectCommand.Parameters.AddWithValue("@hostname", ComputerName)
                    da.Fill(dt)
                    If (dt.Rows.Count > 0) Then
                        ' Only the first row decides; any other estado of 1 or more, such as 3,
                        ' triggers nothing but is still reset by the update.
                        If dt.Rows(0)("estado") = 1 Then
                            terminarapp = True
                        End If
                        If dt.Rows(0)("estado") = 2 Then
                            msgusr = dt.Rows(0)("msg")
                        End If
                        'actualizo el estado del log
                        sql = "  UPDATE peldarex.dbo.[Log]"
                        sql = sql & " SET estado = 0"
                        sql = sql + " FROM         sys.sysprocesses AS a INNER JOIN"
                        sql = sql + " sys.sysdatabases AS b ON a.dbid = b.dbid INNER JOIN"
                        sql = sql + " peldarex.dbo.[Log] ON a.hostname = peldarex.dbo.[Log].hostname "
                        sql = sql + " AND a.hostprocess = peldarex.dbo.[Log].hostprocess"
                        sql = sql + " WHERE NAME LIKE '%PELDAREX_%'"
                        sql = sql & " AND login_id=@login_id"
                        sql = sql & " AND sistema =@sistema"
                        sql = sql + " AND estado >= 1 "
                        sql = sql & " AND a.hostname = @hostname"
                        sql = sql & " AND a.hostprocess = " & Miproceso.Id
                        da.SelectCommand.CommandText = sql
                        da.SelectCommand.ExecuteScalar()
                    End If
                End If
                cnx.Close()
            End Using

            Return True
        Catch ex As SqlException
            ' On the first failure the counter reaches 1 and is reset at once, so each
            ' SqlException produces one log entry and the counter returns to 0.
            count_errores += 1
            If count_errores = 1 Then
                count_errores = 0
                Log(dirdellog, String.Format("ERROR - {0}", "SENSOR: Sin Conexión "), ex.Message, False, MessageBoxIcon.Information, "Cuadro de Mensaje", False)
            End If
            Return False
        Catch ex As Exception
            ' Failures other than SqlException, such as a host-name lookup error or an unassigned
            ' Miproceso, are logged every time as well and also return False.
            Log(dirdellog, String.Format("ERROR - {0}", "SENSOR: Sin Conexión "), ex.Message, False, MessageBoxIcon.Information, "Cuadro de Mensaje", False)
            Return False
        End Try
    End Function



    ''' <summary>
    ''' Writes one timestamped line to the Inventario_Log_ daily file through ErrorLog2, with no
    ''' system header, message box or error-report step.
    ''' </summary>
    Public Sub Log2(sPathName As String, sMsg As String)
        ErrorLog2(sPathName, sMsg)
    End Sub

    ''' <summary>
    ''' Writes the entry through ErrorLog first, so the file gets it even when a message box
    ''' follows; the box, when requested, shows only sMsg with the given icon and title. The
    ''' error-report step runs only when both informar_errores and info_error are True, after
    ''' Application.DoEvents has processed pending window messages.
    ''' </summary>
    Public Sub Log(sPathName As String, sMsg As String, Optional sMsg2 As String = Nothing, Optional MostrarMsgBox As Boolean = False, Optional TipoDeMsgBox As MessageBoxIcon = MessageBoxIcon.Information, Optional titulo As String = "Cuadro de Mensaje", Optional info_error As Boolean = True)
        ErrorLog(sPathName, sMsg, sMsg2)
        If MostrarMsgBox Then
            MessageBoxEx.Show(sMsg, titulo, MessageBoxButtons.OK, TipoDeMsgBox)
        End If
        If informar_errores And info_error Then
            Application.DoEvents()
            Enviar_inf_error()
        End If
    End Sub

    Private Sub Enviar_inf_error()

    End Sub

    ''' <summary>
    ''' Picks a unit by decimal thresholds but divides by 1024 and rounds with Convert.ToInt32. For
    ''' 8,476,000,000 bytes the last case applies: 8,476,000,000 / 1024^3 is about 7.89, rounded to
    ''' 8 and formatted as 8.00 GB, with the decimal separator of the current culture.
    ''' </summary>
    Public Function GetMemoriaRam() As String
        Dim mem As String = My.Computer.Info.TotalPhysicalMemory
        Select Case CDec(mem)
            Case 0 To 999.999D
                mem = Format(Convert.ToInt32(CDec(mem)), "###,###,###,###,##0 bytes")
            Case 1000 To 999999.999D
                mem = Format(Convert.ToInt32(CDec(mem) / 1024), "###,###,###,##0 KB")
            Case 1000000 To 999999999.999D
                mem = Format(Convert.ToInt32((CDec(mem) / 1024) / 1024), "###,###,##0 MB")
            Case Is >= 1000000000
                mem = Format(Convert.ToInt32(((CDec(mem) / 1024) / 1024) / 1024), "#,###.00 GB")
        End Select
        Return mem
    End Function
    ''' <summary>
    ''' Same daily-file scheme as ErrorLog but with the Inventario_Log_ prefix and no header or
    ''' second message; any I/O failure is swallowed and only clears log_activo.
    ''' </summary>
    Public Sub ErrorLog2(sPathName As String, sErrMsg1 As String)
        Try
            If Not System.IO.Directory.Exists(sPathName) Then
                System.IO.Directory.CreateDirectory(sPathName)
            End If
            ' sErrorTime keeps the short date with slashes removed; only this shared field
            ' receives it.
            sErrorTime = DateTime.Now.ToShortDateString().ToString().Replace("/", "")

            ' The line prefix is the short date and long time followed by ==>, with dashes in the
            ' date turned into slashes so the prefix reads the same under cultures using either
            ' separator.
            sLogFormat = DateTime.Now.ToShortDateString().ToString().Replace("-", "/") + " " + DateTime.Now.ToLongTimeString().ToString() + " ==> "

            Dim sErrFile As String
            ' The file name uses the short date with slashes changed to dashes, so a date shown as
            ' dd/MM/yyyy gives Inventario_Log_dd-MM-yyyy.log and each day gets its own file; the
            ' exact form follows the current culture.
            Dim sYear As String = "Inventario_Log_" + DateTime.Now.ToShortDateString().ToString().Replace("/", "-") + ".log"
            sErrFile = System.IO.Path.Combine(sPathName, sYear)
            ' Append mode keeps the day's earlier entries and creates the file when it does not
            ' yet exist.
            Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(sErrFile, True)
            sw.WriteLine(sLogFormat & sErrMsg1)

            sw.Flush()
            sw.Close()
            sw.Dispose()
            ' Set only after the write succeeded, so logfile points to the last file actually
            ' written.
            logfile = sErrFile
        Catch ex As Exception
            log_activo = False
        End Try
    End Sub
    ''' <summary>
    ''' Appends sErrMsg1 with a timestamp prefix to the daily Inv_Log_ file under sPathName and,
    ''' when present, sErrMsg2 on the next line indented by 24 spaces. Log routes every entry here,
    ''' making this the main error file; failures are swallowed and only clear log_activo, so the
    ''' caller never learns that an entry was lost.
    ''' </summary>
    Public Sub ErrorLog(sPathName As String, sErrMsg1 As String, Optional sErrMsg2 As String = Nothing)
        Try
            If Not System.IO.Directory.Exists(sPathName) Then
                System.IO.Directory.CreateDirectory(sPathName)
            End If
            sErrorTime = DateTime.Now.ToShortDateString().ToString().Replace("/", "")

            sLogFormat = DateTime.Now.ToShortDateString().ToString().Replace("-", "/") + " " + DateTime.Now.ToLongTimeString().ToString() + " ==> "

            Dim sErrFile As String
            Dim sYear As String = "Inv_Log_" + DateTime.Now.ToShortDateString().ToString().Replace("/", "-") + ".log"
            sErrFile = System.IO.Path.Combine(sPathName, sYear)
            ' The system header is written only with the first entry of each day's file. It
            ' is appended after any sErrMsg2 the caller passed for that entry.
            If Not System.IO.File.Exists(sErrFile) Then
                ' Starts with a line break after any caller text, so the header begins on its own
                ' line even when sErrMsg2 was Nothing; the bitness shown tests IntPtr.Size, where
                ' 8 means a 64-bit process.
                sErrMsg2 = sErrMsg2 & vbCrLf + "                        SISTEMA: " + Application.ProductName + " Version: " + Application.ProductVersion

                sErrMsg2 = sErrMsg2 & vbCrLf & "                        SERVIDOR :" + mi_Servidor
                sErrMsg2 = sErrMsg2 & vbCrLf & "                        SISTEMA OPERATIVO:" + My.Computer.Info.OSFullName.ToString + IIf(IntPtr.Size = 8, " 64 Bits", " 32 Bits").ToString()
                sErrMsg2 = sErrMsg2 & vbCrLf & "                        RAM: " + GetMemoriaRam()
                sErrMsg2 = sErrMsg2 & vbCrLf & "                        PC Name: " + My.Computer.Name
                sErrMsg2 = sErrMsg2 & vbCrLf & "                        USUARIO WINDOWS: " + My.User.Name
                sErrMsg2 = sErrMsg2 & vbCrLf & "                        FRAMEWORK VERSION: " + System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion
                sErrMsg2 = sErrMsg2 & vbCrLf & "                        DIRECTORIO INSTALACIÓN: " + My.Application.Info.DirectoryPath
                ' carga_inicial and carga_sensor are Integers compared with the string 1, which VB
                ' converts to a number, so only the value 1 prints as enabled.
                sErrMsg2 = sErrMsg2 & vbCrLf & "                        CARGA INICIAL: " + IIf(carga_inicial = "1", "Activada", "Desactivada").ToString
                sErrMsg2 = sErrMsg2 & vbCrLf & "                        SENSOR BD : " + IIf(carga_sensor = "1", "Activado", "Desactivado").ToString

            End If

            Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(sErrFile, True)
            sw.WriteLine(sLogFormat & sErrMsg1)
            ' VB treats an empty string as equal to Nothing, so an empty sErrMsg2 writes no second
            ' line; on a day's first entry sErrMsg2 always holds the header and is written.
            If Not sErrMsg2 = Nothing Then
                sw.WriteLine("                        " & sErrMsg2)
            End If
            sw.Flush()
            sw.Close()
            sw.Dispose()
            logfile = sErrFile

        Catch ex As Exception
            log_activo = False
        End Try

    End Sub

    ''' <summary>
    ''' Wraps ConexionOK without registry logging; on failure it logs and shows an exclamation box
    ''' titled Error al Conectar whose text is Sin Conexión plus mensaje, while mensaje2 goes only
    ''' to the file as detail.
    ''' </summary>
    Public Function validar_coneccion(Optional mensaje As String = "", Optional mensaje2 As String = "") As Boolean
        ' Reading the function's own name gives its implicit return variable, which is False at
        ' this point.
        Dim ok As Boolean = validar_coneccion
        Try
            If ConexionOK() Then
                ok = True
            Else
                Log(dirdellog, String.Format("ERROR - {0}", "Sin Conexión " & mensaje), mensaje2, True, MessageBoxIcon.Exclamation, "Error al Conectar", True)
                ok = False
            End If
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR - {0}", "Sin Conexión " & mensaje), mensaje2, True, MessageBoxIcon.Exclamation, "Error al Conectar", True)
            ok = False
        End Try
        Return ok
    End Function

    ''' <summary>
    ''' Returns True when the grid has no cell in edit mode; an exception falls into the empty
    ''' Catch, and the function then returns its default False.
    ''' </summary>
    Public Function validar_edicion(oControl As DataGridView) As Boolean

        Try
            If oControl.EditingControl Is Nothing Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
        End Try

    End Function

    Public Sub notifcacion(titulo As String, mensaje As String, control_ As Control)

    End Sub

    ''' <summary>
    ''' Logs a TRACE entry joining estado with the given line number and adicional as detail, and
    ''' passes info_error True, so the error-report step also runs when informar_errores is set.
    ''' </summary>
    Public Sub trace(linea As Integer, estado As String, Optional adicional As String = "")
        Log(dirdellog, String.Format("TRACE - {0}", estado & "En linea :" & linea), adicional, False, MessageBoxIcon.Exclamation, "cell enter", True)
    End Sub

    ''' <summary>
    ''' tipo 1 to 4 selects BalloonInfo, BalloonAlert, BalloonError or BalloonCierre, each placed at
    ''' the bottom-right of the working area of the screen holding obj, sliding up over 300 ms and
    ''' closing itself after tiempo. Both texts are wrapped in bold tags and stored in msjballoon1
    ''' and msjballoon2 before the balloon is created. Any other tipo shows nothing, and every
    ''' exception is ignored.
    ''' </summary>
    Public Sub Mensaje_Balloom(obj As Object, mensaje1 As String, mensaje2 As String, tiempo As Integer, Optional tipo As Integer = 1)
        Try
            Select Case tipo
                Case 1
                    msjballoon1 = "<b>" & mensaje1 & "</b>"
                    msjballoon2 = "<b>" & mensaje2 & "</b>"
                    ' Declared As Object, so the With block below is late-bound, and this balloon
                    ' is not kept in m_AlertOnLoad.
                    Dim ObjectAlert As Object = New BalloonInfo
                    With ObjectAlert
                        ' Width and Height are read from the new balloon itself, so its right and
                        ' bottom edges line up with those of the working area.
                        Dim rect As Rectangle = System.Windows.Forms.Screen.GetWorkingArea(obj)
                        .Location = New Point(rect.Right - .Width, rect.Bottom - .Height)
                        .AutoClose = True
                        .AutoCloseTimeOut = tiempo
                        .AlertAnimation = DevComponents.DotNetBar.eAlertAnimation.BottomToTop
                        .AlertAnimationDuration = 300
                        .Show(False)
                    End With
                Case 2
                    msjballoon1 = "<b>" & mensaje1 & "</b>"
                    msjballoon2 = "<b>" & mensaje2 & "</b>"
                    m_AlertOnLoad = New BalloonAlert
                    With m_AlertOnLoad
                        Dim rect As Rectangle = System.Windows.Forms.Screen.GetWorkingArea(obj)
                        .Location = New Point(rect.Right - .Width, rect.Bottom - .Height)
                        .AutoClose = True
                        .AutoCloseTimeOut = tiempo
                        .AlertAnimation = DevComponents.DotNetBar.eAlertAnimation.BottomToTop
                        .AlertAnimationDuration = 300

                        .Show(False)
                    End With
                Case 3
                    msjballoon1 = "<b>" & mensaje1 & "</b>"
                    msjballoon2 = "<b>" & mensaje2 & "</b>"
                    m_AlertOnLoad = New BalloonError
                    With m_AlertOnLoad

                        Dim rect As Rectangle = System.Windows.Forms.Screen.GetWorkingArea(obj)
                        .Location = New Point(rect.Right - .Width, rect.Bottom - .Height)
                        .AutoClose = True
                        .AutoCloseTimeOut = tiempo
                        .AlertAnimation = DevComponents.DotNetBar.eAlertAnimation.BottomToTop
                        .AlertAnimationDuration = 300
                        .Show(False)

                    End With
                Case 4
                    msjballoon1 = "<b>" & mensaje1 & "</b>"
                    msjballoon2 = "<b>" & mensaje2 & "</b>"
                    m_AlertOnLoad = New BalloonCierre
                    With m_AlertOnLoad

                        Dim rect As Rectangle = System.Windows.Forms.Screen.GetWorkingArea(obj)
                        .Location = New Point(rect.Right - .Width, rect.Bottom - .Height)
                        .AutoClose = True
                        .AutoCloseTimeOut = tiempo
                        .AlertAnimation = DevComponents.DotNetBar.eAlertAnimation.BottomToTop
                        .AlertAnimationDuration = 300
                        .Show(False)

                    End With
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Error_Msgbox, Alerta_Msgbox and Info_Msgbox wrap the DotNetBar message box with a fixed OK
    ''' button and icon; only the icon and the default title differ.
    ''' </summary>
    Public Sub Error_Msgbox(mensaje As String, Optional titulo As String = "Error")
        DevComponents.DotNetBar.MessageBoxEx.Show(mensaje, titulo, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Public Sub Alerta_Msgbox(mensaje As String, Optional titulo As String = "Alerta")
        DevComponents.DotNetBar.MessageBoxEx.Show(mensaje, titulo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
    Public Sub Info_Msgbox(mensaje As String, Optional titulo As String = "Información")
        DevComponents.DotNetBar.MessageBoxEx.Show(mensaje, titulo, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Returns the DialogResult (Yes, No or Cancel) as an Integer; UseSystemLocalizedString is
    ''' switched off only after the box closes, so it affects later DotNetBar boxes, not this one.
    ''' </summary>
    Public Function Pregunta_Msgbox(mensaje As String, Optional titulo As String = "Confirmación") As Integer
        Dim result = DevComponents.DotNetBar.MessageBoxEx.Show(mensaje, titulo, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
        DevComponents.DotNetBar.MessageBoxEx.UseSystemLocalizedString = False
        Return result
    End Function
    ''' <summary>
    ''' Yes/No variant with a default question text; like Pregunta_Msgbox, it changes the
    ''' localized-text setting only after showing.
    ''' </summary>
    Public Function PreguntaSimple_Msgbox(Optional mensaje As String = " ¿ Está Seguro ?", Optional titulo As String = "Confirmación") As Integer
        Dim result = DevComponents.DotNetBar.MessageBoxEx.Show(mensaje, titulo, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        DevComponents.DotNetBar.MessageBoxEx.UseSystemLocalizedString = False
        Return result
    End Function

    ''' <summary>
    ''' Maps informe to a compiled report in the Informes folder and a window title, points the
    ''' report's first database at StrCon with a 300-second connect timeout, then copies filter
    ''' values from the matching open form into report variables before rendering and showing the
    ''' result. Most cases read forms' default instances; cases 8, 23, 24 and 26 cast origen
    ''' instead. Reports 4, 5, 17 and 19 receive only RutEmpresa. Any exception ends in an alert box
    ''' showing its message.
    ''' </summary>
    Public Sub Informe(informe As Integer, Optional tipo As Integer = 0, Optional origen As Form = Nothing)
        Try
            Dim constr As New SqlClient.SqlConnectionStringBuilder(StrCon)
            constr.ConnectTimeout = 300
            ' Three slots; only report 11 fills the first two, with its start and end dates,
            ' before the array is handed to the viewer.
            Dim datosInforme(2) As String
            Dim path As String = My.Application.Info.DirectoryPath
            path = IO.Path.Combine(path, "Informes")
            Dim sFile As String = ""
            Dim titulo_inf As String = ""
            ' An informe with no entry here leaves sFile empty, so the path combined below is just
            ' the Informes folder.
            Select Case informe
                Case 1
                    sFile = "TrazaOC_PE.dll"
                    titulo_inf = "Entradas Orden de Compra"
                Case 2
                    sFile = "TrazaOC_PE_Comparativo.dll"
                    titulo_inf = "Pendiente Orden de Compra"
                Case 3
                    sFile = "TrazaSOL_CON.dll"
                    titulo_inf = "Entregas por Solicitud"
                Case 4
                    sFile = "InvRankProveedores.dll"
                    titulo_inf = "Ranking Proveedores"
                Case 5
                    sFile = "InvComprasMensuales.dll"
                    titulo_inf = "Compras Mensuales"
                Case 6
                    sFile = "InvConsumosDetallados.dll"
                    titulo_inf = "Informe de Consumos - Detallado"
                Case 7
                    sFile = "invOrdenCompra.dll"
                    titulo_inf = "Orden de Compra"
                Case 8
                    sFile = "invAuxiliarExistencia.dll"
                    titulo_inf = "Auxiliar de Existencia"
                Case 9
                    sFile = "invStock.dll"
                    ' Reports 9, 13 and 14 already read their open form here to build the title.
                    titulo_inf = CStr(IIf(FrmStockBodega.chkConsolida.Checked = True, "Informe Stock Consolidado", "Informe Stock por Bodega"))

                Case 10
                    sFile = "invEntradas.dll"
                    titulo_inf = "Recepciones de Compras e Internas"
                Case 11
                    sFile = "invStockValorizado.dll"
                    titulo_inf = "Informe Stock Valorizado"
                Case 12
                    sFile = "InvConsumos.dll"
                    titulo_inf = "Informe de Guías de Despacho"

                Case 13
                    sFile = "invStockCritico.dll"
                    titulo_inf = CStr(IIf(FrmStockCritico.chkConsolida.Checked = True, "Informe Stock Critico Consolidado", "Informe Stock Critico por Bodega"))
                Case 14
                    sFile = "InvCorrecionMonetaria.dll"
                    titulo_inf = "Informe Correcion Monetaria " & FrmCorrecionMonetaria.txtAgno.Value
                Case 15
                    sFile = "InvToma.dll"
                    titulo_inf = "Informe Toma de Inventario "
                Case 16
                    sFile = "invStockComponentes.dll"
                    titulo_inf = "Informe Stock Componentes "
                Case 17
                    sFile = "invStockBodegas.dll"
                    titulo_inf = "Informe Stock por Bodegas "
                Case 18
                    sFile = "InvInformeDeRecepciones.dll"
                    titulo_inf = "Informe de Recepciones "
                Case 19
                    sFile = "invStockNegativo.dll"
                    titulo_inf = "Stock Negativo"
                Case 20
                    sFile = "invConsumosArticulos.dll"
                    titulo_inf = "Informe consumos - Articulos"
                Case 21
                    sFile = "invConsumosUniNeg.dll"
                    titulo_inf = "Informe consumos - Unidades de negocio"
                Case 22
                    sFile = "invConsumosItems.dll"
                    titulo_inf = "Informe consumos - Items"
                Case 23
                    sFile = "invAuxiliarExistenciaSM.dll"
                    titulo_inf = "Informe Auxiliar Existencias Solo Movimientos"
                Case 24
                    sFile = "invAuxiliarExistenciaalt.dll"
                    titulo_inf = "Auxiliar de Existencia alternativo"
                Case 25
                    sFile = "InvMatrizProveedores.dll"
                    titulo_inf = "Informe Matriz de Proveedores"
                Case 26
                    sFile = "InvListadePrecios.dll"
                    titulo_inf = "Lista de Precios"
            End Select

            sFile = IO.Path.Combine(path, sFile)
            Dim report As New StiReport
            report = StiReport.GetReportFromAssembly(sFile, True)
            Dim database As New Dictionary.StiSqlDatabase()
            ' Only the report's first database receives the new connection string; any further
            ' database keeps the one stored in the report.
            database = CType(report.Dictionary.Databases(0), Dictionary.StiSqlDatabase)
            database.ConnectionString = constr.ConnectionString
            report("RutEmpresa") = rutempresa
            Dim pagina As FrmVisorStimulsoft

            Select Case informe
                ' tipo 1 or 2 is stored and the rest skipped; tipo 3 jumps to fechas for the full
                ' filter set; any other tipo, the default 0 included, jumps to fin with only
                ' RutEmpresa set. The fin label sits at the end of this case, so jumping there
                ' leaves the Select.
                Case 1, 2
                    Select Case tipo
                        Case 1
                            report("Tipo") = tipo
                        Case 2
                            report("Tipo") = tipo
                        Case 3
                            GoTo fechas
                        Case Else
                            GoTo fin
                    End Select
                    GoTo fin
' Arriving here tipo is 3: a checked ChkPrecio keeps 3, otherwise a checked ChkCantidad sets 1,
' otherwise tipo stays 3 whether or not ChkFec is checked.
fechas:
                    If FrmEntradasCompra.ChkPrecio.Checked = True Then
                        tipo = 3
                    Else

                        If FrmEntradasCompra.ChkCantidad.Checked = True Then
                            tipo = 1
                        Else
                            If FrmEntradasCompra.ChkFec.Checked = True Then
                                tipo = 3
                            End If

                        End If
                    End If
                    report("Tipo") = tipo
                    Dim variable As New StiVariable
                    ' Turning off RequestFromUser on every variable stops the viewer from
                    ' prompting for values that are assigned directly below.
                    For Each variable In report.Dictionary.Variables.Items
                        variable.RequestFromUser = False
                    Next
                    report("@numdoc") = FrmEntradasCompra.TxtNumDoc.Value
                    report("@fecini") = FrmEntradasCompra.DtpDesde.Value.Date
                    report("@fecfin") = FrmEntradasCompra.DtpHasta.Value.Date
                    report("FecIni") = FrmEntradasCompra.DtpDesde.Value.Date
                    report("FecFin") = FrmEntradasCompra.DtpHasta.Value.Date
                    report("Proveedor") = FrmEntradasCompra.TxtRutDesde.Value
                    report("@codbusi") = FrmEntradasCompra.Txtcodbusi.Text
                    report("@codbusf") = FrmEntradasCompra.Txtcodbusf.Text
                    report("@codfami") = FrmEntradasCompra.txtFamini.Text
                    report("@codfamf") = FrmEntradasCompra.txtFamfin.Text
                    report("@codsubi") = FrmEntradasCompra.txtSubini.Text
                    report("@codsubf") = FrmEntradasCompra.txtSubfin.Text
                    report("ConDif") = FrmEntradasCompra.CheckBox1.Checked
                    report("unineg") = CInt(FrmEntradasCompra.CmbCodUniIni.SelectedValue)
                    report("@unineg") = CInt(FrmEntradasCompra.CmbCodUniIni.SelectedValue)
                    report("item") = CInt(FrmEntradasCompra.CmbItem.SelectedValue)
                    Dim subtitulo As String = "Desde " + FrmEntradasCompra.DtpDesde.Value.ToShortDateString()
                    subtitulo = subtitulo & " al " & FrmEntradasCompra.DtpHasta.Value.ToShortDateString
                    report("subtitulo") = subtitulo
                    GoTo fin
fin:
                Case 3
                    Dim variable As New StiVariable
                    For Each variable In report.Dictionary.Variables.Items
                        variable.RequestFromUser = False
                    Next
                    report("@coduninegi") = FrmInformeSolicitud.CmbCodUniIni.SelectedValue
                    report("@coduninegf") = FrmInformeSolicitud.CmbCodUniFin.SelectedValue
                    report("FecIni") = FrmInformeSolicitud.DtpIni.Value
                    report("FecFin") = FrmInformeSolicitud.DtpFin.Value
                    report("@numdoci") = FrmInformeSolicitud.TxtNumIni.Text
                    report("@numdocf") = FrmInformeSolicitud.TxtNumFin.Text
                    report("@codbusi") = FrmInformeSolicitud.Txtcodbusi.Text
                    report("@codbusf") = FrmInformeSolicitud.Txtcodbusf.Text
                    report("@codfami") = FrmInformeSolicitud.txtFamini.Text
                    report("@codfamf") = FrmInformeSolicitud.txtFamfin.Text
                    report("@codsubi") = FrmInformeSolicitud.txtSubini.Text
                    report("@codsubf") = FrmInformeSolicitud.txtSubfin.Text
                    report("@usuario") = FrmInformeSolicitud.ComboBox1.SelectedValue
                    report("SoloSaldo") = FrmInformeSolicitud.CheckBox1.Checked
                    Dim subtitulo As String = "Desde " + FrmInformeSolicitud.DtpIni.Value.ToShortDateString()
                    subtitulo = subtitulo & " al " & FrmInformeSolicitud.DtpFin.Value.ToShortDateString
                    report("subtitulo") = subtitulo
                Case 6, 20, 21, 22
                    ' A new ParametrosInv is created from StrCon and read on each call, before
                    ' manejaitem is consulted further down.
                    parametros = New ParametrosInv(StrCon)
                    parametros.Leer()
                    report("coduninegi") = FrmInformeConsumos.CmbCodUniIni.SelectedValue
                    report("coduninegf") = FrmInformeConsumos.CmbCodUniFin.SelectedValue
                    Dim fechaini, fechafin As Date
                    ' An unchecked start picker means no lower bound and becomes a fixed early
                    ' date; an unchecked end picker becomes the current moment, and the subtitle
                    ' prints whichever dates were used.
                    If Not FrmInformeConsumos.DtpIni.Checked Then
                        fechaini = DateSerial(1900, 1, 1)
                    Else
                        fechaini = FrmInformeConsumos.DtpIni.Value
                    End If
                    If Not FrmInformeConsumos.DtpFin.Checked Then
                        fechafin = Date.Now
                    Else
                        fechafin = FrmInformeConsumos.DtpFin.Value
                    End If
                    report("fecini") = fechaini
                    report("fecfin") = fechafin
                    report("subtitulo") = String.Format("Desde {0} al {1}", fechaini.ToShortDateString, fechafin.ToShortDateString)
                    ' Consumos gives tipo 2, Devoluciones 4 and both together 0; with none
                    ' checked, tipo is not assigned and keeps the report's own value.
                    Select Case True
                        Case FrmInformeConsumos.rbConsumos.Checked
                            report("tipo") = 2
                        Case FrmInformeConsumos.rbDevoluciones.Checked
                            report("tipo") = 4
                        Case FrmInformeConsumos.rbConDev.Checked
                            report("tipo") = 0
                    End Select
                    ' CLng raises an exception on empty or non-numeric text, which ends the method
                    ' in the alert box before anything renders.
                    report("numdoci") = CLng(FrmInformeConsumos.TxtNumIni.Text)
                    report("numdocf") = CLng(FrmInformeConsumos.TxtNumFin.Text)
                    report("codbusi") = FrmInformeConsumos.Txtcodbusi.Text
                    report("codbusf") = FrmInformeConsumos.Txtcodbusf.Text
                    report("codfami") = FrmInformeConsumos.txtFamini.Text
                    report("codfamf") = FrmInformeConsumos.txtFamfin.Text
                    report("codsubi") = FrmInformeConsumos.txtSubini.Text
                    report("codsubf") = FrmInformeConsumos.txtSubfin.Text
                    report("codbodi") = CInt(FrmInformeConsumos.CmbCodbodi.SelectedValue)
                    report("codbodf") = CInt(FrmInformeConsumos.CmbCodbodf.SelectedValue)
                    report("bodegaini") = FrmInformeConsumos.CmbCodbodi.Text
                    report("bodegafin") = FrmInformeConsumos.CmbCodbodf.Text
                    report("itemini") = CInt(FrmInformeConsumos.cmbItemDesde.SelectedValue)
                    report("itemfin") = CInt(FrmInformeConsumos.cmbItemHasta.SelectedValue)
                    ' Only report 22 takes a brand, and the literal SIN MARCA is sent as an empty
                    ' string.
                    If informe = 22 Then
                        If FrmInformeConsumos.txtMarca.Text = "SIN MARCA" Then
                            report("marca") = ""
                        Else
                            report("marca") = FrmInformeConsumos.txtMarca.Text
                        End If
                    End If
                    ' When manejaitem is 0 the combo item range is overwritten with 0 to
                    ' 999999999, so every item passes the filter.
                    If parametros.manejaitem = "0" Then
                        report("itemini") = 0
                        report("itemfin") = 999999999
                    End If

                Case 7 'ORDEN DE COMPRA
                    report("@coddoc") = 6
                    report("@numdoc") = FrmOrdendeCompra.txtNuminv.Text
                Case 8, 23, 24 'Auxiliar
                    Dim info As New FrmImpAuxiliarExistencia()
                    ' origen must be the FrmImpAuxiliarExistencia that requested the report; any
                    ' other form, or Nothing, makes this cast fail.
                    info = CType(origen, FrmImpAuxiliarExistencia)

                    Dim fecini, fecfin As Date
                    ' The year comes from CmbPeriodos and months from the combo indexes, index 0
                    ' being month 1; the end date is the first of the month after Hasta minus one
                    ' day, so Hasta index 1 yields the last day of February, 28 or 29 depending on
                    ' the year.
                    fecini = New Date(CInt(info.CmbPeriodos.Text), info.Cmb_Desde.SelectedIndex + 1, 1)
                    fecfin = New Date(CInt(info.CmbPeriodos.Text), info.Cmb_Hasta.SelectedIndex + 1, 1).AddMonths(1).AddDays(-1)

                    report("fecini") = fecini.Date
                    report("fecfin") = fecfin.Date
                    report("@codbusi") = info.Txtcodbusi.Text
                    report("@codbusf") = info.Txtcodbusf.Text
                    report("@famini") = info.txtFamini.Text
                    report("@famfin") = info.txtFamfin.Text
                    report("@subini") = info.txtSubini.Text
                    report("@subfin") = info.txtSubfin.Text

                    report("bodega") = CInt(info.CmbCodbodi.SelectedValue)
                    report("subtitulo") = "Periodo " + info.CmbPeriodos.Text.ToString()
                    report("subtitulo") += " " + StrConv(info.Cmb_Desde.Text.ToString(), vbProperCase)
                    report("subtitulo") += " a " & StrConv(info.Cmb_Hasta.Text, vbProperCase)
                    ' Warehouse 0 is shown as TODAS; any other value shows the combo text.
                    report("subtitulo") += vbCrLf & " Bodega: " & IIf(CInt(info.CmbCodbodi.SelectedValue) = 0, "TODAS", info.CmbCodbodi.Text)
                    report("subtitulo") += vbCrLf

                    ' The window title also carries the subtitle, with its line breaks turned into
                    ' spaces so it fits on the caption.
                    titulo_inf = titulo_inf & " " & report("subtitulo").ToString().Replace(vbCrLf, " ")

                Case 9 'Stock
                    report("@codbusi") = FrmStockBodega.Txtcodbusi.Text
                    report("@codbusf") = FrmStockBodega.Txtcodbusf.Text
                    ' Both ends of the warehouse range come from CmbCodbodi, so the range holds a
                    ' single warehouse code.
                    report("@codbodi") = FrmStockBodega.CmbCodbodi.SelectedValue
                    report("@codbodf") = FrmStockBodega.CmbCodbodi.SelectedValue
                    report("@famini") = FrmStockBodega.txtFamini.Text
                    report("@famfin") = FrmStockBodega.txtFamfin.Text
                    report("@subini") = FrmStockBodega.txtSubini.Text
                    report("@subfin") = FrmStockBodega.txtSubfin.Text
                    report("tipostock") = IIf(FrmStockBodega.chkConsolida.Checked = True, 2, 1)
                    ' The check boxes pick one comparison text for the stock filter: omit zeros
                    ' gives <> 0, only zeros = 0, only negatives < 0, zeros and negatives < 1;
                    ' with none checked, @where keeps the report's default.
                    If FrmStockBodega.OmitirCerosCheck.Checked Then
                        report("@where") = "<> 0"
                    ElseIf FrmStockBodega.TraerSolo0Check.Checked = True And FrmStockBodega.TraerNegativosCheck.Checked = False Then
                        report("@where") = "= 0"
                    ElseIf FrmStockBodega.TraerSolo0Check.Checked = False And FrmStockBodega.TraerNegativosCheck.Checked = True Then
                        report("@where") = "< 0"
                    ElseIf FrmStockBodega.TraerSolo0Check.Checked = True And FrmStockBodega.TraerNegativosCheck.Checked = True Then
                        report("@where") = "< 1"
                    End If
                    If CInt(FrmStockBodega.CmbCodbodi.SelectedValue) > 0 Then
                        ' Here the subtitle shows the warehouse code from SelectedValue, not the
                        ' combo text.
                        report("subtitulo") = "Bodega: " & FrmStockBodega.CmbCodbodi.SelectedValue
                    Else
                        report("subtitulo") = "Bodega: TODAS"
                    End If
                    report("bodega") = CInt(FrmStockBodega.CmbCodbodi.SelectedValue)
                Case 10
                    Dim variable As New StiVariable
                    For Each variable In report.Dictionary.Variables.Items
                        variable.RequestFromUser = False
                    Next
                    report("@uninegi") = FrmInformeEntrada.CmbCodUniIni.SelectedValue
                    report("@uninegf") = FrmInformeEntrada.CmbCodUniFin.SelectedValue
                    report("@emisioni") = FrmInformeEntrada.DtpIni.Value
                    report("@emisionf") = FrmInformeEntrada.DtpFin.Value
                    report("FecIni") = FrmInformeEntrada.DtpIni.Value
                    report("FecFin") = FrmInformeEntrada.DtpFin.Value
                    report("@numdoci") = FrmInformeEntrada.TxtNumIni.Text
                    report("@numdocf") = FrmInformeEntrada.TxtNumFin.Text
                    report("@codbusi") = FrmInformeEntrada.Txtcodbusi.Text
                    report("@codbusf") = FrmInformeEntrada.Txtcodbusf.Text
                    report("@famini") = FrmInformeEntrada.txtFamini.Text
                    report("@famfin") = FrmInformeEntrada.txtFamfin.Text
                    report("@subini") = FrmInformeEntrada.txtSubini.Text
                    report("@subfin") = FrmInformeEntrada.txtSubfin.Text
                    ' With consolidation the range comes from the form's bodi and bodf fields
                    ' instead of the two combos.
                    If FrmInformeEntrada.chkConsolida.Checked = True Then
                        report("@codbodi") = FrmInformeEntrada.bodi
                        report("@codbodf") = FrmInformeEntrada.bodf
                    Else
                        report("@codbodi") = FrmInformeEntrada.CmbCodbodi.SelectedValue
                        report("@codbodf") = FrmInformeEntrada.CmbCodbodf.SelectedValue
                    End If

                    report("@ctactei") = FrmInformeEntrada.TxtRutDesde.Value
                    report("@ctactef") = FrmInformeEntrada.txtruthasta.Value
                    ' Combo index 0, 1 and 2 map to tipo 0, 1 and 4; any other index leaves @tipo
                    ' unset.
                    Select Case FrmInformeEntrada.ComboBox1.SelectedIndex
                        Case 0
                            report("@tipo") = 0
                        Case 1
                            report("@tipo") = 1
                        Case 2
                            report("@tipo") = 4
                    End Select
                    Dim subtitulo As String = "Desde " + FrmInformeEntrada.DtpIni.Value.ToShortDateString()
                    subtitulo = subtitulo & " al " & FrmInformeEntrada.DtpFin.Value.ToShortDateString
                    report("subtitulo") = subtitulo
                Case 11 'Stock
                    report("@codbusi") = FrmStockValorizado.Txtcodbusi.Text
                    report("@codbusf") = FrmStockValorizado.Txtcodbusf.Text
                    report("@famini") = FrmStockValorizado.txtFamini.Text
                    report("@famfin") = FrmStockValorizado.txtFamfin.Text
                    report("@subini") = FrmStockValorizado.txtSubini.Text
                    report("@subfin") = FrmStockValorizado.txtSubfin.Text
                    report("@fecini") = FrmStockValorizado.DTPInicial.Value
                    report("@fecfin") = FrmStockValorizado.DTPFinal.Value
                    report("fecini") = FrmStockValorizado.DTPInicial.Value
                    report("fecfin") = FrmStockValorizado.DTPFinal.Value

                    ' In each Select Case True the first checked option wins: Detallado, Familia
                    ' and SubFamilia set resumen 1, 2 and 3 and replace the window title.
                    Select Case True
                        Case FrmStockValorizado.CheckDetallado.Checked
                            report("resumen") = 1
                            titulo_inf = "Informe Stock Valorizado Por Articulo"
                        Case FrmStockValorizado.CheckFamilia.Checked
                            report("resumen") = 2
                            titulo_inf = "Informe Stock Valorizado Por Familia"
                        Case FrmStockValorizado.CheckSubFamilia.Checked
                            report("resumen") = 3
                            titulo_inf = "Informe Stock Valorizado Por Sub-Familia"
                    End Select
                    Select Case True
                        Case FrmStockValorizado.rbStockNegativo.Checked
                            report("stock") = 2
                        Case FrmStockValorizado.rbStockTodos.Checked
                            report("stock") = 0
                    End Select
                    ' += appends to whatever subtitulo the report already holds, then the date
                    ' range and warehouse are added.
                    report("subtitulo") += "Desde " + FrmStockValorizado.DTPInicial.Value.ToShortDateString()
                    report("subtitulo") += " al " & FrmStockValorizado.DTPFinal.Value.ToShortDateString()
                    If CInt(FrmStockValorizado.CmbCodbodi.SelectedValue) > 0 Then
                        report("subtitulo") += vbCrLf + "Bodega: " & FrmStockValorizado.CmbCodbodi.Text
                    Else
                        report("subtitulo") += vbCrLf + "Bodega:TODAS"
                    End If
                    report("bodega") = CInt(FrmStockValorizado.CmbCodbodi.SelectedValue)
                    datosInforme(0) = FrmStockValorizado.DTPInicial.Value.ToShortDateString()
                    datosInforme(1) = FrmStockValorizado.DTPFinal.Value.ToShortDateString()

                Case 12 'Guia de Despacho
                    report("@coduninegi") = FrmInformeGuias.CmbCodUniIni.SelectedValue
                    report("@coduninegf") = FrmInformeGuias.CmbCodUniFin.SelectedValue
                    ' Unchecked pickers open the range fully with Date.MinValue and Date.MaxValue,
                    ' while the subtitle below still prints the pickers' displayed values.
                    If FrmInformeGuias.DtpIni.Checked Then
                        report("@emisioni") = FrmInformeGuias.DtpIni.Value
                    Else
                        report("@emisioni") = Date.MinValue
                    End If
                    If FrmInformeGuias.DtpFin.Checked Then
                        report("@emisionf") = FrmInformeGuias.DtpFin.Value
                    Else
                        report("@emisionf") = Date.MaxValue
                    End If

                    report("@numdoci") = FrmInformeGuias.TxtNumIni.Text
                    report("@numdocf") = FrmInformeGuias.TxtNumFin.Text
                    report("@codbusi") = FrmInformeGuias.Txtcodbusi.Text
                    report("@codbusf") = FrmInformeGuias.Txtcodbusf.Text
                    report("@codfami") = FrmInformeGuias.txtFamini.Text
                    report("@codfamf") = FrmInformeGuias.txtFamfin.Text
                    report("@codsubi") = FrmInformeGuias.txtSubini.Text
                    report("@codsubf") = FrmInformeGuias.txtSubfin.Text
                    ' The warehouse range is fixed to 0 through 99999999 for this report, whatever
                    ' the form shows.
                    report("codigobodegainicial") = 0
                    report("codigobodegafinal") = 99999999
                    ' Index 1 limits to VENTAS (document 3, tipo 1 to 1), index 2 to TRASLADO
                    ' (document 4, tipo 2 to 999999999), and any other index keeps document 3 with
                    ' tipo 0 to 999999999.
                    If FrmInformeGuias.CmbTipoTrastados.SelectedIndex = 1 Then
                        report("subtitulo2") = "VENTAS"
                        report("Documento") = 3
                        report("@tipoIni") = 1
                        report("@tipoFin") = 1
                    ElseIf FrmInformeGuias.CmbTipoTrastados.SelectedIndex = 2 Then
                        report("subtitulo2") = "TRASLADO"
                        report("Documento") = 4
                        report("@tipoIni") = 2
                        report("@tipoFin") = 999999999
                    Else
                        report("subtitulo2") = "(TODOS)"
                        report("Documento") = 3
                        report("@tipoIni") = 0
                        report("@tipoFin") = 999999999
                    End If

                    report("@sucorigen") = FrmInformeGuias.CmbSucOrig.SelectedValue
                    report("@sucdestino") = FrmInformeGuias.CmbSucDest.SelectedValue
                    Dim subtitulo As String = "Desde " + FrmInformeGuias.DtpIni.Value.ToShortDateString
                    subtitulo = subtitulo & " al " & FrmInformeGuias.DtpFin.Value.ToShortDateString
                    report("subtitulo") = subtitulo
                Case 25 'Matriz de Proveedores
                    report("FecIni") = FrmInformeMatrizProveedores.DtpIni.Value.Date
                    report("FecFin") = FrmInformeMatrizProveedores.DtpFin.Value.Date
                    report("@ctactei") = FrmInformeMatrizProveedores.TxtRutDesde.Value
                    report("@ctactef") = FrmInformeMatrizProveedores.txtruthasta.Value
                    report("@codsuci") = FrmInformeMatrizProveedores.CmbSucIni.SelectedValue
                    report("@codsucf") = FrmInformeMatrizProveedores.CmbSucFin.SelectedValue
                    report("@codbusi") = FrmInformeMatrizProveedores.Txtcodbusi.Text
                    report("@codbusf") = FrmInformeMatrizProveedores.Txtcodbusf.Text
                    report("@famini") = FrmInformeMatrizProveedores.txtFamini.Text
                    report("@famfin") = FrmInformeMatrizProveedores.txtFamfin.Text
                    report("@subini") = FrmInformeMatrizProveedores.txtSubini.Text
                    report("@subfin") = FrmInformeMatrizProveedores.txtSubfin.Text
                Case 14 'Informe de Correccion Monetaria
                    report("periodo") = FrmCorrecionMonetaria.txtAgno.Value
                Case 13
                    report("@codbusi") = FrmStockCritico.Txtcodbusi.Text
                    report("@codbusf") = FrmStockCritico.Txtcodbusf.Text
                    ' Same consolidation rule as report 10: bodi and bodf from the form when
                    ' chkConsolida is checked, otherwise the two combos.
                    If FrmStockCritico.chkConsolida.Checked = True Then
                        report("@codbodi") = FrmStockCritico.bodi
                        report("@codbodf") = FrmStockCritico.bodf
                    Else
                        report("@codbodi") = FrmStockCritico.CmbCodbodi.SelectedValue
                        report("@codbodf") = FrmStockCritico.CmbCodbodf.SelectedValue
                    End If

                    report("@famini") = FrmStockCritico.txtFamini.Text
                    report("@famfin") = FrmStockCritico.txtFamfin.Text
                    report("@subini") = FrmStockCritico.txtSubini.Text
                    report("@subfin") = FrmStockCritico.txtSubfin.Text
                    report("tipostock") = IIf(FrmStockCritico.chkConsolida.Checked = True, 2, 1)
                    ' SoloSaldo receives the combo's selected index itself, not a text value.
                    report("SoloSaldo") = FrmStockCritico.ComboBox1.SelectedIndex

                Case 26
                    ' origen is the price list screen; the report prints the list shown there.
                    report("codlist") = CInt(CType(origen, FrmListaPrecios).txtCodlis.Text)
                Case 15
                    ' Values come from module fields, not from a form, so they must be set before
                    ' this report is requested.
                    report("codToma") = codToma
                    report("bodega") = bodegaToma
                    report("fecha") = fechaToma
                Case 16
                    report("@codbusini") = FrmStockComponentes.Txtcodbusi.Text
                    report("@codbusfin") = FrmStockComponentes.Txtcodbusf.Text
                    report("@codfamini") = FrmStockComponentes.txtFamini.Text
                    report("@codfamfin") = FrmStockComponentes.txtFamfin.Text
                    report("@codsubini") = FrmStockComponentes.txtSubini.Text
                    report("@codsubfin") = FrmStockComponentes.txtSubfin.Text
                Case 18
                    report("FecIni") = FrmInformeDeRecepciones.DtpIni.Value
                    report("FecFin") = FrmInformeDeRecepciones.DtpFin.Value
                    ' RadioButton2 restricts the report to the single article in codbus, sent as
                    ' both ends of the range; a Nothing codbus is first replaced with an empty
                    ' string on the form.
                    If FrmInformeDeRecepciones.RadioButton2.Checked = True Then
                        If IsNothing(FrmInformeDeRecepciones.codbus) Then
                            FrmInformeDeRecepciones.codbus = ""
                        End If
                        report("@codbusdesde") = FrmInformeDeRecepciones.codbus
                        report("@codbushasta") = FrmInformeDeRecepciones.codbus
                    Else
                        report("@codbusdesde") = FrmInformeDeRecepciones.Txtcodbusi.Text
                        report("@codbushasta") = FrmInformeDeRecepciones.Txtcodbusf.Text
                    End If
                    report("@guiadesde") = FrmInformeDeRecepciones.TxtNumIni.Text
                    report("@guiahasta") = FrmInformeDeRecepciones.TxtNumFin.Text
                    ' Sends 1 when chkConsolida is checked and 0 otherwise.
                    report("@diferencias") = IIf(FrmInformeDeRecepciones.chkConsolida.Checked = True, 1, 0)

                    Dim variable As New StiVariable
                    For Each variable In report.Dictionary.Variables.Items
                        variable.RequestFromUser = False
                    Next
                    ' Built from the variables just assigned, so the dates appear in their default
                    ' string form.
                    report("subtitulo") = "Desde: " & report("FecIni") & "    Hasta: " & report("FecFin")
            End Select

            Dim datasource As Dictionary.StiSqlSource
            ' The loop variable is typed StiSqlSource, so every dictionary data source must be a
            ' SQL source; each gets a 300-second command timeout.
            For Each datasource In report.Dictionary.DataSources
                datasource.CommandTimeout = 300
            Next
            ' This second pass runs afterwards and gives 6000 seconds to each source with a
            ' non-empty alias, so those keep the larger value.
            For Each source As Dictionary.StiDataSource In report.DataSources
                If source.Alias <> "" Then
                    CType(source, StiSqlSource).CommandTimeout = 6000
                End If
            Next
            ' Rendering finishes before the viewer is created; the viewer only displays pages that
            ' already exist.
            Generar(report)
            report.Dictionary.DataStore.Clear() 'Libera el archivo de datos de Memoria Ram
            If Not IsNothing(report.CompiledReport) Then  'Libera el archivo de datos de Memoria Ram del CompiledReport
                report.CompiledReport.DataStore.Clear()
            End If
            ' The viewer hides the editor and Open button, zooms to 91 percent and then receives
            ' the report; its caption is titulo_inf, which cases 8, 11, 23 and 24 may have
            ' changed.
            pagina = New FrmVisorStimulsoft()
            pagina.datosInforme = datosInforme
            pagina.StiViewerControl1.Localize()
            pagina.Text = titulo_inf
            pagina.StiViewerControl1.ShowEditor = False
            pagina.StiViewerControl1.IsEditorActivated = False
            pagina.StiViewerControl1.ShowOpen = False
            pagina.StiViewerControl1.Show()
            pagina.StiViewerControl1.Zoom = 91 / 100
            pagina.StiViewerControl1.Report = report
            pagina.Show()
        Catch ex As Exception
            Alerta_Msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Simpler path than Informe for ten numbered reports: it connects with a string built from
    ''' mi_Servidor, bdempresa, usuario and pass with a 40-second timeout instead of StrCon, sets
    ''' only RutEmpresa, renders and shows the report. An unmapped number leaves sFile empty, and
    ''' any exception shows an alert box.
    ''' </summary>
    Public Sub Listado(informe As Integer)
        Try


            Dim constr = "Data Source=" + mi_Servidor + ";Initial Catalog=" + bdempresa + ";Persist Security Info=True;User ID=" + usuario + ";Password=" + pass + ";Connect Timeout=40"
            Dim path As String = My.Application.Info.DirectoryPath

            path = IO.Path.Combine(path, "Informes")
            Dim sFile As String = ""
            Dim titulo_inf As String = ""
            Select Case informe
                Case 1
                    sFile = "ListadoArticulos.dll"
                    titulo_inf = "Listado de Articulos "

                Case 2
                    sFile = "TrazaOC_PE_Comparativo" + ".dll"
                    titulo_inf = "Pendiente Orden de Compra"
                Case 3
                    sFile = "TrazaSOL_CON.dll"
                    titulo_inf = "Entregas por Solicitud"
                Case 4
                    sFile = "InvRankProveedores.dll"
                    titulo_inf = "Ranking Proveedores"
                Case 5
                    sFile = "InvComprasMensuales.dll"
                    titulo_inf = "Compras Mensuales"
                Case 6
                    sFile = "InvConsumos.dll"
                    titulo_inf = "Informe de Consumos"
                Case 7
                    sFile = "invOrdenCompra.dll"
                    titulo_inf = "Orden de Compra"
                Case 8
                    sFile = "invAuxiliarExistencia.dll"
                    titulo_inf = "Auxiliar de Existencia"
                Case 9
                    sFile = "invStock.dll"
                    titulo_inf = CStr(IIf(FrmStockBodega.chkConsolida.Checked = True, "Informe Stock Consolidado", "Informe Stock por Bodega"))
                Case 10
                    sFile = "invEntradas.dll"
                    titulo_inf = "Recepciones de Comrpa e Internas"
            End Select
            sFile = IO.Path.Combine(path, sFile)

            Dim report As New StiReport
            report = StiReport.GetReportFromAssembly(sFile, True)

            Dim database As New Dictionary.StiSqlDatabase()
            database = CType(report.Dictionary.Databases(0), Dictionary.StiSqlDatabase)
            database.ConnectionString = constr
            If report("RutEmpresa").GetType().Name = "Integer" Then
            End If

            report("RutEmpresa") = rutempresa
            Generar(report)
            report.PreviewMode = StiPreviewMode.StandardAndDotMatrix

            Dim pagina As New FrmVisorStimulsoft
            pagina.StiViewerControl1.Localize()
            pagina.Text = titulo_inf
            pagina.StiViewerControl1.ShowEditor = False
            pagina.StiViewerControl1.IsEditorActivated = False
            pagina.StiViewerControl1.ShowOpen = False
            pagina.StiViewerControl1.Show()
            pagina.StiViewerControl1.Zoom = 91 / 100
            pagina.StiViewerControl1.Report = report
            pagina.Show()

        Catch ex As Exception
            Alerta_Msgbox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' coddoc picks a template name and title for 1, 2, 3, 4, 6 and 8, and any other code returns
    ''' without doing anything. The template bytes are read from VenFormatos, the data for that
    ''' document comes from ClsEncabezado, and the rendered report goes to the printer in ps or to a
    ''' viewer. Any failure is logged with its stack trace and shown in an error box.
    ''' </summary>
    Public Sub Imprimir_Documentos(diseño As Boolean, coddoc As Integer, numdoc As Long, Optional Impresora As Boolean = False)
        Dim objcomercial As New ClsEncabezado(StrCon)
        Dim da As SqlDataAdapter
        Dim dts As DataSet = New DataSet
        Dim report As StiReport = New StiReport

        Dim cnx As SqlConnection
        Dim sTitulo As String
        Dim pnombre As String

        Try
            Select Case coddoc
                Case 1
                    pnombre = "plantillaPE"
                    sTitulo = "RECEPCIÓN DE COMPRA N°" & numdoc
                Case 2
                    pnombre = "plantillaCON"
                    sTitulo = "CONSUMO N°" & numdoc
                Case 3
                    pnombre = "plantillaTRA"
                    sTitulo = "TRASPASO N°" & numdoc
                Case 4
                    pnombre = "plantillaDEV"
                    sTitulo = "RECEPCIÓN INTERNA N°" & numdoc
                Case 6
                    pnombre = "plantillaOC"
                    sTitulo = "ORDEN DE COMPRA N°" & numdoc
                Case 8
                    pnombre = "plantillaSOL"
                    sTitulo = "SOLICITUD N°" & numdoc
                Case Else
                    Exit Sub
            End Select

            cnx = New SqlConnection(StrCon)
            ' pnombre only ever holds one of the fixed names above; Fill opens and closes the
            ' connection on its own.
            Dim cmdtext As String = "Select nombre_archivo,archivo FROM VenFormatos WHERE nombre_archivo= '" & pnombre & "'"
            da = New SqlDataAdapter(cmdtext, cnx)
            da.Fill(dts, "Archivos")
            ' Rows(0) needs at least one stored template with that name; with none, the index
            ' fails and the Catch reports it.
            Dim image() As Byte = CType(dts.Tables("Archivos").Rows(0).Item("archivo"), Byte())
            Dim RecFileStream As New System.IO.MemoryStream(image)
            report.Load(image)
            report.PreviewMode = StiPreviewMode.StandardAndDotMatrix 'siempre debe carga luego de la carga del report
            dts = New DataSet
            objcomercial.coddoc = coddoc
            objcomercial.numinv = numdoc
            ' The data set that held the template is replaced by the one built for this document
            ' type and number.
            dts = objcomercial.Ds_Plantilla(0)
            report.ReportName = sTitulo
            report.RegData(dts)

            ' Rendered with progress shown, before either printing or previewing.
            report.Render(True)


            If Impresora Then
                ' Print(False, ps) skips the print dialog and sends the pages with the shared
                ' printer settings.
                report.Print(False, ps)
            Else
                Dim miVisor As New FrmVisorStimulsoft
                miVisor.Text = sTitulo
                miVisor.StiViewerControl1.Localize()
                miVisor.StiViewerControl1.ShowEditor = False
                miVisor.StiViewerControl1.IsEditorActivated = False
                miVisor.StiViewerControl1.ShowOpen = False
                miVisor.StiViewerControl1.Show()
                miVisor.StiViewerControl1.Zoom = 91 / 100
                miVisor.StiViewerControl1.Report = report
                miVisor.Show()
            End If
        Catch ex As Exception
            Log(dirdellog, "ERROR - Al Imprimir Documento " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error, "Cuadro de Mensaje", True)
        Finally
        End Try
    End Sub

    ''' <summary>Renders the report while FrmWait3 ("Generando Reporte...") is up.</summary>
    Private Sub Generar(report As StiReport)
        ' Show and Refresh paint the wait form before the blocking render; Finally closes it even
        ' when Render throws, and the exception then reaches the caller's Catch.
        FrmWait3.Show()
        FrmWait3.Refresh()
        Try
            report.Render()
        Finally
            FrmWait3.Close()
        End Try
    End Sub

    Private Sub OnRendering()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns the server clock from SELECT GetDate() on StrCon and copies it into FechaSrv. On any
    ''' failure the error is swallowed and the local time taken at the start is returned, leaving
    ''' FechaSrv unchanged; the connection is disposed on both paths.
    ''' </summary>
    Public Function Fecha_Server() As Date
        ' Local time goes through ToString and back to Date, which drops fractional seconds and
        ' depends on the current culture.
        Dim DTServidor As Date = DateTime.Now.ToString
        Dim cnx As SqlConnection = Nothing
        Try
            Dim Cmd As SqlCommand
            cnx = New SqlConnection(StrCon)
            cnx.Open()
            Cmd = New SqlCommand("Select GetDate()", cnx)
            DTServidor = Cmd.ExecuteScalar
            FechaSrv = DTServidor
            cnx.Close()
        Catch ex As Exception
        Finally
            If cnx IsNot Nothing Then cnx.Dispose()
        End Try
        Return DTServidor
    End Function


    ''' <summary>
    ''' Returns True for any character that is not a digit, backspace (code 8) or carriage return
    ''' (code 13), and False for those: 'a' gives True, while '7' and backspace give False. InStr
    ''' returns 0 when the character is absent from the digit string.
    ''' </summary>
    Public Function SoloNumeros(ByVal valor As Char) As Boolean
        If InStr("0123456789", valor) = 0 And valor <> ChrW(8) And valor <> ChrW(13) Then
            Return True
        End If
        Return False
    End Function
End Module
