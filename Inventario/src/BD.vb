' Wraps a SQL Server connection for running raw SQL text: non-query statements, scalar lookups,
' readers and DataSet fills. Each query method opens conBD when needed, runs one SqlCommand, then
' closes or replaces the connection. The exception is obtenerDatos, whose reader keeps the
' connection until the reader is closed. AbrirBD and CerrarBD both swap in a new SqlConnection, so
' conBD is a different object from one call to the next. Failures are logged and reported through
' return values (False, Nothing, an empty string or an empty DataSet), except where a retry inside
' a catch block fails again.
Imports System.Data.SqlClient
Public Class BD
    Implements IDisposable
    ''' <summary>
    ''' Replaced by AbrirBD and CerrarBD, so Dispose releases whichever instance is current at that
    ''' moment.
    ''' </summary>
    Private conBD As SqlConnection
    ''' <summary>
    ''' Kept so CerrarBD can rebuild the connection with the constructor's settings.
    ''' </summary>
    Private _cadenaCon As String
    ''' <summary>
    ''' Read only by ObtenerDataset; set it through SetSentencia beforehand.
    ''' </summary>
    Private _sentenciaSQL As String
    Private _mensaje As String
    ''' <summary>
    ''' Set True by EjecutarSQL only when an insert (Nuevo) fails on a duplicate key. Any other
    ''' SqlException resets it to False, and a successful call leaves it unchanged.
    ''' </summary>
    Public pkregistro As Boolean = False
    ''' <summary>
    ''' Server and database text built in catch blocks. EjecutarSQL2 logs whatever an earlier
    ''' failure left here.
    ''' </summary>
    Private info As String

    Public Property Mensaje() As String
        Get
            Return _mensaje
        End Get
        Set(ByVal value As String)
            _mensaje = value
        End Set
    End Property

    Public Sub SetSentencia(ByVal sentencia As String)
        _sentenciaSQL = sentencia
    End Sub

    Public Sub New(strCon As String)
        _cadenaCon = strCon
        conBD = New SqlConnection(strCon)
    End Sub

    ''' <summary>
    ''' Closes and disposes conBD only when called from Dispose() with disposing True. disposedValue
    ''' turns repeat calls into no-ops.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If conBD IsNot Nothing Then
                    If conBD.State = ConnectionState.Open Then
                        conBD.Close()
                    End If
                    conBD.Dispose()
                End If
            End If
            Me.disposedValue = True
        End If
    End Sub
    Private disposedValue As Boolean

    ''' <summary>
    ''' Runs on conBD as it stands, with a 90-second timeout. It returns True once ExecuteNonQuery
    ''' completes, whatever the row count. Any exception is logged, with a message box when
    ''' MostrarMsg is True, and gives False. The Finally closes conBD without replacing it.
    ''' </summary>
    Function EjecutarSQL2(ByVal sql As String, Optional MostrarMsg As Boolean = True) As Boolean
        EjecutarSQL2 = False
        Try
            Using tempCmd As New SqlCommand()
                tempCmd.Connection = conBD
                tempCmd.CommandText = sql
                If conBD.State = ConnectionState.Closed Then
                    conBD.Open()
                End If
                tempCmd.CommandTimeout = 90
                tempCmd.ExecuteNonQuery()
                Return True
            End Using
        Catch ex As Exception
            Log(dirdellog, $"ERROR – ‘{ex.Message}’", info + " - " + ex.StackTrace + sql, MostrarMsg, MessageBoxIcon.Error, info, True)
        Finally
            If conBD.State = ConnectionState.Open Then conBD.Close()
        End Try
    End Function


    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' No cambie este código. Coloque el código de limpieza en el método Dispose(disposing As Boolean).
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when there is no row or an error
    ''' occurs. SQL errors also store their message and number in mensaje_ex and number_ex. CerrarBD
    ''' in the Finally leaves a fresh closed connection.
    ''' </summary>
    Function obtenerObjeto(ByVal sql As String) As Object
        obtenerObjeto = Nothing
        Try

            If conBD.State = ConnectionState.Closed Then conBD.Open()
            Dim cmd As New SqlCommand(sql, conBD)
            Return cmd.ExecuteScalar

        Catch ex As Data.SqlClient.SqlException
            info = "Servidor: " + conBD.DataSource.ToString + "   BD: " + conBD.Database.ToString
            Log(dirdellog, $"ERROR - {ex.Message}", info & sql & "-" & ex.StackTrace, True, MessageBoxIcon.Error, info, True)
            mensaje_ex = ex.Message
            number_ex = ex.Number
        Catch ex As Exception
            info = "Servidor: " + conBD.DataSource.ToString + "   BD: " + conBD.Database.ToString
            Log(dirdellog, $"ERROR {ex.Message}", info + " - " + ex.StackTrace, True, MessageBoxIcon.Error, info, True)
        Finally
            CerrarBD()
        End Try
    End Function


    'Para realizar sentencias
    Function EjecutarSQL(ByVal sql As String, Optional Nuevo As Boolean = False, Optional MostrarMsg As Boolean = True) As Boolean
        ' AbrirBD opens a new connection. If opening failed, the statement is never sent and the
        ' result is False.
        Try
            AbrirBD()
            If conBD.State <> ConnectionState.Open Then Return False
            Dim cmd As New SqlCommand(sql, conBD)
            cmd.CommandTimeout = 190

            ' True only when at least one row is affected. An UPDATE matching no rows gives False,
            ' and so does a batch under SET NOCOUNT ON, where ExecuteNonQuery reports -1.
            If cmd.ExecuteNonQuery > 0 Then
                EjecutarSQL = True
            Else
                EjecutarSQL = False
            End If

            CerrarBD()

        Catch ex As SqlException
            pkregistro = False
            info = "Servidor: " + conBD.DataSource.ToString + "   BD: " + conBD.Database.ToString
            If sql.Length > 20 Then
                sql = sql.Substring(0, 10)
                sql = sql & "..."
            End If
            If Nuevo Then
                ' 2601 and 2627 are SQL Server's duplicate-key errors. Only for an insert (Nuevo)
                ' are they treated as a folio in use. The alert appears only when MostrarMsg is
                ' True, so a silent caller sees only pkregistro and the False result.
                If ex.Number = 2601 OrElse ex.Number = 2627 Then 'CONSTRAINT
                    pkregistro = True
                    If MostrarMsg Then
                        Alerta_Msgbox("Folio en Uso", "Alerta")
                        Log(dirdellog, $"ERROR – ‘{"Al Ejecutar Consulta "}’" + ex.Message, ex.StackTrace, False, MessageBoxIcon.Error, MessageBoxIcon.Warning, True)
                    End If
                Else
                    Log(dirdellog, $"ERROR – ‘{"Al Ejecutar Consulta "}’" + ex.Message, ex.StackTrace, True, MessageBoxIcon.Error, info, True)
                End If
            Else
                Log(dirdellog, $"ERROR – ‘{"Al Ejecutar Consulta "}’" + ex.Message, ex.StackTrace, True, MessageBoxIcon.Error, info, True)
            End If

            ' Every SqlException path returns False. Other exception types are not caught here and
            ' propagate after the Finally runs.
            Return False
        Finally
            ' This runs even after the success path already called CerrarBD; the second call just
            ' swaps in another closed connection.
            CerrarBD()
        End Try

    End Function

    ''' <summary>
    ''' The returned reader holds the connection open until the caller closes the reader, which
    ''' closes the connection too. The result is Nothing on failure.
    ''' </summary>
    Function obtenerDatos(ByVal sql) As SqlDataReader
        obtenerDatos = Nothing

        Try
            AbrirBD()
            Dim cmd As New SqlCommand(sql, conBD)
            ' No CerrarBD follows here, because closing now would invalidate the returned reader.
            obtenerDatos = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Catch e As SqlException
            ' 10053 and 10054 are socket abort and reset errors. For these, the method logs, opens
            ' a new connection and retries once. A failure in that retry is not caught and reaches
            ' the caller, so callers must handle both Nothing and a thrown exception.
            If e.Number = 10054 Or e.Number = 10053 Then
                Log(dirdellog, $"ERROR – ‘{"Error al Obtener Datos " & e.Message.Trim}’", sql, True, MessageBoxIcon.Warning, "Error al Obtener Datos", True)
                AbrirBD()
                Dim cmd2 As New SqlCommand(sql, conBD)
                obtenerDatos = cmd2.ExecuteReader(CommandBehavior.CloseConnection)
                Log(dirdellog, $"INFO  – ‘{"Recuperación Conexión Exitosa" & e.Message.Trim}’", sql, True, MessageBoxIcon.Warning, "Error al Obtener Datos", True)
            Else
                ' The rethrow is caught at once, so this branch only logs and returns Nothing.
                Try
                    Throw
                Catch ex As Exception
                    Log(dirdellog, $"INFO  – ‘{e.Message.Trim}’", sql, True, MessageBoxIcon.Warning, "Error al Obtener Datos", True)
                    Return Nothing
                End Try
                Return Nothing
            End If
        Catch ex As Exception
            Log(dirdellog, $"ERROR – ‘{"Error al Obtener Datos " & ex.Message.Trim}’", sql, True, MessageBoxIcon.Warning, "Error al Obtener Datos", True)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the scalar as text; a DBNull value becomes an empty string. With no rows,
    ''' ExecuteScalar gives Nothing and ToString throws. The general catch then logs and the result
    ''' is Nothing.
    ''' </summary>
    Function obtenerEscalar(ByVal sql As Object) As String
        obtenerEscalar = Nothing

        Try
            AbrirBD()
            Dim cmd As New SqlCommand(sql, conBD)
            obtenerEscalar = CType(cmd.ExecuteScalar.ToString, String)
            CerrarBD()
        Catch e As SqlException
            ' Same single retry as obtenerDatos. An exception from the retry escapes this catch,
            ' though the Finally still runs CerrarBD.
            If e.Number = 10054 Or e.Number = 10053 Then
                Log(dirdellog, $"ERROR – ‘{"Error al Obtener Datos " & e.Message.Trim}’", sql, True, MessageBoxIcon.Warning, "Error al Obtener Datos", True)
                AbrirBD()
                Dim cmd2 As New SqlCommand(sql, conBD)
                obtenerEscalar = CType(cmd2.ExecuteScalar.ToString, String)
                Log(dirdellog, $"INFO  – ‘{"Recuperación Conexión Exitosa" & e.Message.Trim}’", sql, True, MessageBoxIcon.Warning, "Error al Obtener Datos", True)

                CerrarBD()
            Else
                Try
                    Throw
                Catch ex As Exception
                    Log(dirdellog, $"INFO  – ‘{e.Message.Trim}’", sql, True, MessageBoxIcon.Warning, "Error al Obtener Datos", True)
                    Return Nothing
                End Try
                Return Nothing
            End If
        Catch ex As Exception
            Log(dirdellog, $"ERROR – ‘{"Error al Obtener Datos " & ex.Message.Trim}’", sql, True, MessageBoxIcon.Warning, "Error al Obtener Datos", True)
            Return Nothing
        Finally
            CerrarBD()
        End Try
    End Function

    ''' <summary>
    ''' Always replaces conBD with a new connection built from StrCon before opening it. On a
    ''' SqlException the new connection stays closed. EjecutarSQL checks State for this; other
    ''' callers fail at execution and log there.
    ''' </summary>
    Public Sub AbrirBD()
        Try
            conBD = New SqlConnection(StrCon)
            If conBD.State <> ConnectionState.Open Then conBD.Open() ' Estado abierto
        Catch e As SqlException
            Log(dirdellog, $"ERROR – ‘{e.Number.ToString & " " & e.Message.ToString}’", Nothing, True, MessageBoxIcon.Warning, "Error al Abrir Conexión", True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the result of _sentenciaSQL into a table named TablaConsultada. On any error it
    ''' returns an empty DataSet with no tables rather than Nothing, and Mensaje holds the error
    ''' text.
    ''' </summary>
    Public Function ObtenerDataset() As DataSet
        Try
            AbrirBD()
            Dim dataa As New SqlDataAdapter(_sentenciaSQL, conBD)
            Dim dts As New DataSet()
            dataa.Fill(dts, "TablaConsultada")
            Mensaje = "La consulta de datos fue Exitosa"
            Return dts

        Catch ex As Exception
            Dim dts2 As New DataSet
            Mensaje = "Se presento el Siguiente Error: " + ex.Message
            Log(dirdellog, $"ERROR – ‘{ex.Message.ToString}’", ex.StackTrace, True, MessageBoxIcon.Warning, "Error al Obtener DataSet", True)
            Return dts2
        Finally
            conBD.Close()

        End Try
    End Function

    ''' <summary>
    ''' Starts as "" so any error yields an empty string. The scalar is converted implicitly to
    ''' String: no row gives Nothing, and a DBNull value makes the conversion throw, which is logged
    ''' while the result stays "".
    ''' </summary>
    Function obtenerValor(ByVal sql As String) As String
        obtenerValor = ""

        Try

            If conBD.State = ConnectionState.Closed Then conBD.Open()
            Dim cmd As New SqlCommand(sql, conBD)
            obtenerValor = cmd.ExecuteScalar

        Catch ex As Data.SqlClient.SqlException
            info = "Servidor: " + conBD.DataSource.ToString + "   BD: " + conBD.Database.ToString
            Log(dirdellog, $"ERROR - {ex.Message}", info & sql & "-" & ex.StackTrace, True, MessageBoxIcon.Error, info, True)
            mensaje_ex = ex.Message
            number_ex = ex.Number
        Catch ex As Exception
            info = "Servidor: " + conBD.DataSource.ToString + "   BD: " + conBD.Database.ToString
            Log(dirdellog, $"ERROR {ex.Message}", info + " - " + ex.StackTrace, True, MessageBoxIcon.Error, info, True)
        Finally
            conBD.Close()
        End Try
    End Function

    ''' <summary>
    ''' Parameterized variant; tipo lets sql name a stored procedure. Errors are not logged; their
    ''' message goes to msj and the result is Nothing. The SqlParameter objects stay attached to
    ''' this command, so passing the same instances again makes Add throw, and that message lands in
    ''' msj.
    ''' </summary>
    Function obtenerValor(ByVal sql As String, ByVal Parametros As List(Of SqlParameter), ByVal tipo As CommandType, Optional ByRef msj As String = "") As Object
        obtenerValor = Nothing
        Try
            If conBD.State = ConnectionState.Closed Then conBD.Open()
            Dim cmd As New SqlCommand(sql, conBD)
            cmd.CommandType = tipo
            For Each p As SqlParameter In Parametros
                cmd.Parameters.Add(p)
            Next
            Return cmd.ExecuteScalar
        Catch w As Exception
            msj = w.Message
        Finally
            conBD.Close()
        End Try
    End Function

    ''' <summary>
    ''' The disposed connection is replaced by a new one built from the string passed to New.
    ''' Methods that call AbrirBD get a new one.
    ''' </summary>
    Public Sub CerrarBD()
        conBD.Close()
        conBD.Dispose()
        ' EjecutarSQL2, obtenerObjeto and both obtenerValor overloads open this rebuilt connection
        ' directly instead of calling AbrirBD.
        conBD = New SqlConnection(_cadenaCon)
    End Sub

End Class
