Public Class ClsContactos

    Private _rutcte As String
    Private _codsuc As String
    Private _codcon As String
    Private _dircon As String
    Private _nomcon As String
    Private _carcon As String
    Private _emacon As String
    Private _foncon1 As String
    Private _foncon2 As String
    Private _faxcon1 As String
    Private _coment As String
    Private _loging As String
    Private _fecing As String
    Private _logmod As String
    Private _fecmod As String

    Private _bd As BD
    ''' <summary>
    ''' Connection string used by both helpers; each call opens and closes its own connection.
    ''' </summary>
    Private _strCon As String

    ''' <summary>
    ''' Set by the two read methods and after every save; it decides whether Grabar_contacto_Prov
    ''' updates or inserts.
    ''' </summary>
    Private _isondatabase As Boolean

    ''' <summary>
    ''' Both the BD wrapper and the raw connection string are kept; the parameterized helpers need
    ''' the string to build their own connections.
    ''' </summary>
    Sub New(strCon As String)
        _bd = New BD(strCon)
        _strCon = strCon
    End Sub

    ''' <summary>
    ''' Binds the same twelve parameters whatever the statement is, so any write here can refer to
    ''' any of them. Parameters that the SQL does not use are harmless, and each Nothing field is
    ''' sent as an empty string, because a parameter with a null value is treated as not supplied.
    ''' </summary>
    Private Sub EjecutarConParametros(strSQL As String)
        Using cn As New SqlClient.SqlConnection(_strCon)
            Using cmd As New SqlClient.SqlCommand(strSQL, cn)
                cmd.Parameters.AddWithValue("@dircon", If(_dircon, String.Empty))
                cmd.Parameters.AddWithValue("@nomcon", If(_nomcon, String.Empty))
                cmd.Parameters.AddWithValue("@carcon", If(_carcon, String.Empty))
                cmd.Parameters.AddWithValue("@emacon", If(_emacon, String.Empty))
                cmd.Parameters.AddWithValue("@foncon1", If(_foncon1, String.Empty))
                cmd.Parameters.AddWithValue("@foncon2", If(_foncon2, String.Empty))
                cmd.Parameters.AddWithValue("@faxcon1", If(_faxcon1, String.Empty))
                cmd.Parameters.AddWithValue("@coment", If(_coment, String.Empty))
                ' Concatenating with an empty string turns an unset login_id into '' instead of
                ' Nothing.
                cmd.Parameters.AddWithValue("@logmod", login_id & "")
                cmd.Parameters.AddWithValue("@rutcte", If(_rutcte, String.Empty))
                cmd.Parameters.AddWithValue("@codcon", If(_codcon, String.Empty))
                cmd.Parameters.AddWithValue("@codsuc", If(_codsuc, String.Empty))
                ' The connection opens only after all parameters are added, and the nested Using
                ' blocks dispose the command and the connection even when ExecuteNonQuery throws.
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Function ObtenerDatosConParametros(strSQL As String) As SqlClient.SqlDataReader
        Dim cn As New SqlClient.SqlConnection(_strCon)
        Dim cmd As New SqlClient.SqlCommand(strSQL, cn)
        cmd.Parameters.AddWithValue("@rutcte", If(_rutcte, String.Empty))
        cmd.Parameters.AddWithValue("@codcon", If(_codcon, String.Empty))
        cn.Open()
        Return cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
    End Function

    Property rutcte As String
        Get
            Return _rutcte
        End Get
        Set(ByVal Value As String)
            _rutcte = Value
        End Set
    End Property

    Property codsuc As String
        Get
            Return _codsuc
        End Get
        Set(ByVal Value As String)
            _codsuc = Value
        End Set
    End Property

    Property codcon As String
        Get
            Return _codcon
        End Get
        Set(ByVal Value As String)
            _codcon = Value
        End Set
    End Property

    Property dircon As String
        Get
            Return _dircon
        End Get
        Set(ByVal Value As String)
            _dircon = Value
        End Set
    End Property

    Property nomcon As String
        Get
            Return _nomcon
        End Get
        Set(ByVal Value As String)
            _nomcon = Value
        End Set
    End Property

    Property carcon As String
        Get
            Return _carcon
        End Get
        Set(ByVal Value As String)
            _carcon = Value
        End Set
    End Property

    Property emacon As String
        Get
            Return _emacon
        End Get
        Set(ByVal Value As String)
            _emacon = Value
        End Set
    End Property

    Property foncon1 As String
        Get
            Return _foncon1
        End Get
        Set(ByVal Value As String)
            _foncon1 = Value
        End Set
    End Property

    Property foncon2 As String
        Get
            Return _foncon2
        End Get
        Set(ByVal Value As String)
            _foncon2 = Value
        End Set
    End Property

    Property faxcon1 As String
        Get
            Return _faxcon1
        End Get
        Set(ByVal Value As String)
            _faxcon1 = Value
        End Set
    End Property

    Property coment As String
        Get
            Return _coment
        End Get
        Set(ByVal Value As String)
            _coment = Value
        End Set
    End Property

    Property loging As String
        Get
            Return _loging
        End Get
        Set(ByVal Value As String)
            _loging = Value
        End Set
    End Property

    Property fecing As String
        Get
            Return _fecing
        End Get
        Set(ByVal Value As String)
            _fecing = Value
        End Set
    End Property

    Property logmod As String
        Get
            Return _logmod
        End Get
        Set(ByVal Value As String)
            _logmod = Value
        End Set
    End Property

    Property fecmod As String
        Get
            Return _fecmod
        End Get
        Set(ByVal Value As String)
            _fecmod = Value
        End Set
    End Property

    ''' <summary>
    ''' Looks up a single contact by rutcte and codcon, within codsuc 1.
    ''' </summary>
    Function Leer_Contacto_Proveedor() As Boolean
        Dim bOK As Boolean
        Dim reader As SqlClient.SqlDataReader
        Dim strSQL As String

        strSQL = " SELECT * FROM ConContactos "
        strSQL = strSQL & "WHERE rutcte = @rutcte"
        ' Adding the parameter to 0 makes SQL Server convert the text to a number before the
        ' comparison: '5' becomes 5, an unset codcon sent as '' becomes 0, and non-numeric text
        ' raises a conversion error.
        strSQL = strSQL & " and codcon = 0 + @codcon"
        strSQL = strSQL & " and codsuc = 1"

        ' Si no esta  el rut
        If _rutcte = "" Then Exit Function

        ' An empty or unset rutcte leaves through the guard above, with the default False, before
        ' any connection is opened.
        reader = ObtenerDatosConParametros(strSQL)

        ' Only the first matching row is read, and no ORDER BY is given.
        If reader.Read Then

            ' NULL columns keep the previous field values. The key columns codsuc and codcon are
            ' refreshed from the row, so a later Grabar_contacto_Prov updates exactly this row.
            If Not IsDBNull(reader.Item("codsuc")) Then Me._codsuc = reader.Item("codsuc")
            If Not IsDBNull(reader.Item("codcon")) Then Me._codcon = reader.Item("codcon")

            If Not IsDBNull(reader.Item("dircon")) Then Me._dircon = reader.Item("dircon")
            If Not IsDBNull(reader.Item("nomcon")) Then Me._nomcon = reader.Item("nomcon")
            If Not IsDBNull(reader.Item("carcon")) Then Me._carcon = reader.Item("carcon")
            If Not IsDBNull(reader.Item("emacon")) Then Me._emacon = reader.Item("emacon")
            If Not IsDBNull(reader.Item("foncon1")) Then Me._foncon1 = reader.Item("foncon1")
            If Not IsDBNull(reader.Item("foncon2")) Then Me._foncon2 = reader.Item("foncon2")
            If Not IsDBNull(reader.Item("faxcon1")) Then Me._faxcon1 = reader.Item("faxcon1")
            If Not IsDBNull(reader.Item("coment")) Then Me._coment = reader.Item("coment")

            ' Marking the row as existing sends the next Grabar_contacto_Prov down the UPDATE
            ' path.
            Me._isondatabase = True
            bOK = True

        Else ' Si no existe

            Me._isondatabase = False
            bOK = False

        End If

        ' Because of CloseConnection, closing the reader also closes the connection opened by the
        ' helper.
        reader.Close()

        Return bOK

    End Function

    ''' <summary>
    ''' Unlike Leer_Contacto_Proveedor, this method filters only by rutcte and codsuc 1. When the
    ''' rutcte has several contacts, the server's first row wins, and its codcon is loaded into the
    ''' object.
    ''' </summary>
    Function Leer() As Boolean
        Dim bOK As Boolean
        Dim reader As SqlClient.SqlDataReader
        Dim strSQL As String

        strSQL = " SELECT * FROM CONContactos "
        strSQL = strSQL & "WHERE rutcte = @rutcte"
        strSQL = strSQL & " AND  codsuc = 1"

        ' Si no esta  el rut
        If _rutcte = "" Then Exit Function

        reader = ObtenerDatosConParametros(strSQL)

        ' On a hit, the loaded codsuc and codcon become the keys used by a later UPDATE or Borrar.
        If reader.Read Then

            If Not IsDBNull(reader.Item("codsuc")) Then Me._codsuc = reader.Item("codsuc")
            If Not IsDBNull(reader.Item("codcon")) Then Me._codcon = reader.Item("codcon")

            If Not IsDBNull(reader.Item("dircon")) Then Me._dircon = reader.Item("dircon")
            If Not IsDBNull(reader.Item("nomcon")) Then Me._nomcon = reader.Item("nomcon")
            If Not IsDBNull(reader.Item("carcon")) Then Me._carcon = reader.Item("carcon")
            If Not IsDBNull(reader.Item("emacon")) Then Me._emacon = reader.Item("emacon")
            If Not IsDBNull(reader.Item("foncon1")) Then Me._foncon1 = reader.Item("foncon1")
            If Not IsDBNull(reader.Item("foncon2")) Then Me._foncon2 = reader.Item("foncon2")
            If Not IsDBNull(reader.Item("faxcon1")) Then Me._faxcon1 = reader.Item("faxcon1")
            If Not IsDBNull(reader.Item("coment")) Then Me._coment = reader.Item("coment")

            Me._isondatabase = True
            bOK = True

        Else ' Si no existe

            Me._isondatabase = False
            bOK = False

        End If

        reader.Close()

        Return bOK

    End Function

    ''' <summary>
    ''' Updates when _isondatabase is True and inserts otherwise, then returns True. Database errors
    ''' propagate to the caller as exceptions.
    ''' </summary>
    Function Grabar_contacto_Prov() As Boolean
        Dim strSQL As String

        If _isondatabase = True Then ' Es actualizacion

            strSQL = " UPDATE conContactos "

            strSQL = strSQL & " SET    nomcon = @nomcon"
            strSQL = strSQL & "       ,dircon = @dircon"
            strSQL = strSQL & "       ,carcon = @carcon"
            strSQL = strSQL & "       ,emacon = @emacon"
            strSQL = strSQL & "       ,foncon1 = @foncon1"
            strSQL = strSQL & "       ,foncon2 = @foncon2"
            strSQL = strSQL & "       ,faxcon1 =  @faxcon1"
            strSQL = strSQL & "       ,coment =  @coment"
            strSQL = strSQL & "       ,logmod =  @logmod"
            ' The date is sent as text in the current culture's short date format, so the server
            ' must read it under a matching date order; a day-first string read month-first gives
            ' a different date or a conversion error.
            strSQL = strSQL & "       ,fecmod =  '" & Date.Today.ToShortDateString().ToString().Trim() & "'"

            ' The UPDATE targets one row by all three keys. An unset codsuc or codcon arrives as
            ' '' and, through 0 +, matches 0.
            strSQL = strSQL & " WHERE  rutcte = @rutcte"
            strSQL = strSQL & " AND codcon = 0 + @codcon"
            strSQL = strSQL & " AND codsuc = 0 + @codsuc"

        Else ' Es Ingreso

            ' The INSERT writes 'ADMIN' into loging and logmod rather than using @logmod, and it
            ' stamps fecing and fecmod with the same culture-formatted date as the UPDATE.
            strSQL = " INSERT INTO conContactos (rutcte "
            strSQL = strSQL & "                      ,codsuc "
            strSQL = strSQL & "                      ,codcon "
            strSQL = strSQL & "                      ,dircon "
            strSQL = strSQL & "                      ,nomcon "
            strSQL = strSQL & "                      ,carcon "
            strSQL = strSQL & "                      ,emacon "
            strSQL = strSQL & "                      ,foncon1 "
            strSQL = strSQL & "                      ,foncon2 "
            strSQL = strSQL & "                      ,faxcon1 "
            strSQL = strSQL & "                      ,coment "
            strSQL = strSQL & "                      ,loging "
            strSQL = strSQL & "                      ,fecing "
            strSQL = strSQL & "                      ,logmod "
            strSQL = strSQL & "                      ,fecmod "
            strSQL = strSQL & ")"

            strSQL = strSQL & " VALUES ( @rutcte"
            ' The 0 + conversion stores the key text as a number, so '' is stored as 0 and
            ' non-numeric text fails the insert.
            strSQL = strSQL & "         ,0 + @codsuc"
            strSQL = strSQL & "         ,0 + @codcon"
            strSQL = strSQL & "         ,@dircon"
            strSQL = strSQL & "         ,@nomcon"
            strSQL = strSQL & "         ,@carcon"
            strSQL = strSQL & "         ,@emacon"
            strSQL = strSQL & "         ,@foncon1"
            strSQL = strSQL & "         ,@foncon2"
            strSQL = strSQL & "         ,@faxcon1"
            strSQL = strSQL & "         ,@coment"
            strSQL = strSQL & "         , 'ADMIN' "
            strSQL = strSQL & "         ,'" & Date.Today.ToShortDateString().ToString().Trim() & "'"
            strSQL = strSQL & "         , 'ADMIN' "
            strSQL = strSQL & "         ,'" & Date.Today.ToShortDateString().ToString().Trim() & "'"
            strSQL = strSQL & " )"

        End If

        ' Runs either statement with the full parameter set taken from the current field values.
        EjecutarConParametros(strSQL)

        ' After the first save, further calls on this object update the row instead of inserting
        ' it again.
        Me._isondatabase = True

        Return True

    End Function

    ''' <summary>
    ''' Runs the same INSERT as the insert branch of Grabar_contacto_Prov but ignores _isondatabase,
    ''' so calling it twice attempts two inserts with the same key values.
    ''' </summary>
    Function Grabar() As Boolean
        Dim strSQL As String

        strSQL = " INSERT INTO conContactos (rutcte "
        strSQL = strSQL & "                      ,codsuc "
        strSQL = strSQL & "                      ,codcon "
        strSQL = strSQL & "                      ,dircon "
        strSQL = strSQL & "                      ,nomcon "
        strSQL = strSQL & "                      ,carcon "
        strSQL = strSQL & "                      ,emacon "
        strSQL = strSQL & "                      ,foncon1 "
        strSQL = strSQL & "                      ,foncon2 "
        strSQL = strSQL & "                      ,faxcon1 "
        strSQL = strSQL & "                      ,coment "
        strSQL = strSQL & "                      ,loging "
        strSQL = strSQL & "                      ,fecing "
        strSQL = strSQL & "                      ,logmod "
        strSQL = strSQL & "                      ,fecmod "
        strSQL = strSQL & ")"

        strSQL = strSQL & " VALUES ( @rutcte"
        strSQL = strSQL & "         ,0 + @codsuc"
        strSQL = strSQL & "         ,0 + @codcon"
        strSQL = strSQL & "         ,@dircon"
        strSQL = strSQL & "         ,@nomcon"
        strSQL = strSQL & "         ,@carcon"
        strSQL = strSQL & "         ,@emacon"
        strSQL = strSQL & "         ,@foncon1"
        strSQL = strSQL & "         ,@foncon2"
        strSQL = strSQL & "         ,@faxcon1"
        strSQL = strSQL & "         ,@coment"
        strSQL = strSQL & "         , 'ADMIN' "
        strSQL = strSQL & "         ,'" & Date.Today.ToShortDateString().ToString().Trim() & "'"
        strSQL = strSQL & "         , 'ADMIN' "
        strSQL = strSQL & "         ,'" & Date.Today.ToShortDateString().ToString().Trim() & "'"
        strSQL = strSQL & " )"

        EjecutarConParametros(strSQL)

        ' The flag is set even though this method itself never reads it, which lets a later
        ' Grabar_contacto_Prov on this object take the UPDATE path.
        Me._isondatabase = True

        Return True

    End Function

    'Borra contactos de clientes/Proveedores'
    Function Borrar() As Boolean
        Dim bOK As Boolean = False
        Dim strSQL As String

        ' Deletes every codsuc 1 contact of the rutcte, whatever its codcon. There is no
        ' empty-rutcte guard here, so an unset rutcte is sent as '', and _isondatabase is left
        ' unchanged.
        strSQL = " DELETE ConContactos "
        strSQL = strSQL & " WHERE  rutcte = @rutcte"
        strSQL = strSQL & " AND codsuc = 1"

        EjecutarConParametros(strSQL)

        ' Returns True whenever the statement completes, including when no rows matched.
        bOK = True

        Return bOK

    End Function

End Class
