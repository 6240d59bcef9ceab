''' <summary>
''' Holds one detail line as auto-implemented properties: Integer NroLinDet and QtyItem, four String
''' fields, and Decimal PrcItem and MontoItem, with no logic.
''' </summary>
Public Class ClsOfertas

    Private _numinv As String
    Private _numlin As String
    Private _nomart As String
    Private _codbus As String
    Private _rutProveedor1 As String
    Private _rutProveedor2 As String
    Private _rutProveedor3 As String
    Private _cantidad As String
    Private _preuni1 As String
    Private _pretot1 As String
    Private _preuni2 As String
    Private _pretot2 As String
    Private _preuni3 As String
    Private _pretot3 As String
    Private _rutaArchivo1 As String
    Private _rutaArchivo2 As String
    Private _rutaArchivo3 As String
    ''' <summary>
    ''' Database wrapper built once in the constructor; Leer, Grabar_Ofertas and Borrar_Ofertas run
    ''' their statements through it.
    ''' </summary>
    Private _bd As BD
    ''' <summary>
    ''' Records whether this line is believed to exist in InvOfertas: set True by a successful Leer
    ''' or by Grabar_Ofertas, and False by a Leer miss or by Borrar_Ofertas.
    ''' </summary>
    Private _isondatabase As Boolean
    ''' <summary>
    ''' This is the only field with an initial value, so IdLinea reads as an empty string until it
    ''' is set, while the other string fields start as Nothing.
    ''' </summary>
    Private _idLinea As String = ""


    ''' <summary>
    ''' Only the BD wrapper is kept; the connection string itself is not stored, and ObtenerOfertas
    ''' connects through StrCon rather than through this argument.
    ''' </summary>
    Sub New(strCon As String)
        _bd = New BD(strCon)
    End Sub


    Property Numinv As String
        Get
            Return _numinv
        End Get
        Set(ByVal Value As String)
            _numinv = Value
        End Set
    End Property
    Property Numlin As String
        Get
            Return _numlin
        End Get
        Set(ByVal Value As String)
            _numlin = Value
        End Set
    End Property

    Property Nomart As String
        Get
            Return _nomart
        End Get
        Set(ByVal Value As String)
            _nomart = Value
        End Set
    End Property

    Property Codbus As String
        Get
            Return _codbus
        End Get
        Set(ByVal Value As String)
            _codbus = Value
        End Set
    End Property

    Property RutProveedor1 As String
        Get
            Return _rutProveedor1
        End Get
        Set(ByVal Value As String)
            _rutProveedor1 = Value
        End Set
    End Property
    Property RutProveedor2 As String
        Get
            Return _rutProveedor2
        End Get
        Set(ByVal Value As String)
            _rutProveedor2 = Value
        End Set
    End Property
    Property RutProveedor3 As String
        Get
            Return _rutProveedor3
        End Get
        Set(ByVal Value As String)
            _rutProveedor3 = Value
        End Set
    End Property
    Property Cantidad As String
        Get
            Return _cantidad
        End Get
        Set(ByVal Value As String)
            _cantidad = Value
        End Set
    End Property
    Property Preuni1 As String
        Get
            Return _preuni1
        End Get
        Set(ByVal Value As String)
            _preuni1 = Value
        End Set
    End Property
    Property Pretot1 As String
        Get
            Return _pretot1
        End Get
        Set(ByVal Value As String)
            _pretot1 = Value
        End Set
    End Property
    Property Preuni2 As String
        Get
            Return _preuni2
        End Get
        Set(ByVal Value As String)
            _preuni2 = Value
        End Set
    End Property
    Property Pretot2 As String
        Get
            Return _pretot2
        End Get
        Set(ByVal Value As String)
            _pretot2 = Value
        End Set
    End Property
    Property Preuni3 As String
        Get
            Return _preuni3
        End Get
        Set(ByVal Value As String)
            _preuni3 = Value
        End Set
    End Property
    Property Pretot3 As String
        Get
            Return _pretot3
        End Get
        Set(ByVal Value As String)
            _pretot3 = Value
        End Set
    End Property
    Property RutaArchivo1 As String
        Get
            Return _rutaArchivo1
        End Get
        Set(ByVal Value As String)
            _rutaArchivo1 = Value
        End Set
    End Property
    Property RutaArchivo2 As String
        Get
            Return _rutaArchivo2
        End Get
        Set(ByVal Value As String)
            _rutaArchivo2 = Value
        End Set
    End Property
    Property RutaArchivo3 As String
        Get
            Return _rutaArchivo3
        End Get
        Set(ByVal Value As String)
            _rutaArchivo3 = Value
        End Set
    End Property
    Public Property IdLinea As String
        Get
            Return _idLinea
        End Get
        Set(ByVal value As String)
            _idLinea = value
        End Set
    End Property


    ''' <summary>
    ''' Returns True and fills the properties when a row with the current codigodoc and Numinv
    ''' exists; otherwise it returns False and leaves the properties as they were.
    ''' </summary>
    Function Leer() As Boolean
        Dim bOK As Boolean
        Dim reader As SqlClient.SqlDataReader
        Dim strSQL As String

        strSQL = " SELECT * FROM InvOfertas "
        ' codigodoc is appended without quotes, so it has to be numeric text for the statement to
        ' parse.
        strSQL = strSQL & " WHERE coddoc = " & codigodoc
        ' Apostrophes are doubled so that the value stays inside the quoted literal; for example,
        ' A'B is sent as 'A''B'.
        strSQL = strSQL & " AND   numinv = '" & Replace(Numinv, "'", "''") & "'"

        ' Si no esta  el numinv
        If Me.Numinv = "" Then Exit Function

        ' An empty Numinv leaves through the guard above with the default False and never reaches
        ' the database; in VB, Nothing also compares equal to an empty string, so an unset Numinv
        ' takes the same exit.
        reader = _bd.obtenerDatos(strSQL)

        ' Only the first row is read. When several rows share the Numinv, for example with
        ' different numlin values, the others are ignored, and with no ORDER BY the server decides
        ' which row comes first.
        If reader.Read Then


            ' A NULL column skips its assignment, so the property keeps whatever value it had
            ' before; reusing one object for several reads can therefore mix values from different
            ' rows.
            If Not IsDBNull(reader.Item("numlin")) Then Me.Numlin = reader.Item("numlin")
            If Not IsDBNull(reader.Item("codbus")) Then Me.Codbus = reader.Item("codbus")
            If Not IsDBNull(reader.Item("nomart")) Then Me.Nomart = reader.Item("nomart")
            If Not IsDBNull(reader.Item("cantidad")) Then Me.Cantidad = reader.Item("cantidad")

            If Not IsDBNull(reader.Item("rutProveedor1")) Then Me.RutProveedor1 = reader.Item("rutProveedor1")
            ' Prices become text through ToString, so the current culture chooses the decimal
            ' separator; that text is later concatenated unquoted into the INSERT by
            ' Grabar_Ofertas.
            If Not IsDBNull(reader.Item("preuni1")) Then Me.Preuni1 = reader.Item("preuni1").ToString

            If Not IsDBNull(reader.Item("pretot1")) Then Me.Pretot1 = reader.Item("pretot1").ToString

            If Not IsDBNull(reader.Item("rutaArchivo1")) Then Me.RutaArchivo1 = reader.Item("rutaArchivo1")

            If Not IsDBNull(reader.Item("rutProveedor2")) Then Me.RutProveedor2 = reader.Item("rutProveedor2").ToString
            If Not IsDBNull(reader.Item("preuni2")) Then Me.Preuni2 = reader.Item("preuni2").ToString

            If Not IsDBNull(reader.Item("pretot2")) Then Me.Pretot2 = reader.Item("pretot2").ToString


            If Not IsDBNull(reader.Item("rutaArchivo2")) Then Me.RutaArchivo2 = reader.Item("rutaArchivo2")


            If Not IsDBNull(reader.Item("rutProveedor3")) Then Me.RutProveedor3 = reader.Item("rutProveedor3").ToString
            If Not IsDBNull(reader.Item("preuni3")) Then Me.Preuni3 = reader.Item("preuni3").ToString
            If Not IsDBNull(reader.Item("pretot3")) Then Me.Pretot3 = reader.Item("pretot3").ToString
            If Not IsDBNull(reader.Item("rutaArchivo3")) Then Me.RutaArchivo3 = reader.Item("rutaArchivo3")
            If Not IsDBNull(reader.Item("idLinea")) Then Me.IdLinea = reader.Item("idLinea")

            Me._isondatabase = True
            bOK = True

        Else ' Si no existe

            Me._isondatabase = False
            bOK = False

        End If

        ' The reader is closed on both branches before the result is returned.
        reader.Close()

        Return bOK

    End Function

    ''' <summary>
    ''' The oferta argument picks which column set to read: 1, 2 or 3. Any other value returns the
    ''' two empty columns with no rows and never opens the connection.
    ''' </summary>
    Function ObtenerOfertas(oferta As Integer) As DataTable
        Dim strSQL As String
        Dim dtOfertas As New DataTable
        dtOfertas.Rows.Clear()
        dtOfertas.Columns.Clear()
        Dim ds As DataSet
        ' The Using block disposes the connection even when Fill or the row copy throws.
        Using cn As New SqlClient.SqlConnection(StrCon)
        ' The columns are added without a type, so both are String columns, and the price is
        ' stored as text.
        dtOfertas.Columns.Add("descripcion")
        dtOfertas.Columns.Add("preuni")
        If oferta = 1 Then

            cn.Open()
            ' SQL Server formats the price as DECIMAL(18,2) before concatenating it, so a preuni1
            ' of 1500.5 gives 'Oferta 1 1500.50'; a NULL preuni1 gives a NULL description under
            ' the default null-concatenation setting.
            strSQL = " SELECT 'Oferta 1 ' + CONVERT(VARCHAR, CONVERT(DECIMAL(18,2), preuni1)) AS Descripcion, preuni1 AS preuni FROM InvOfertas "
            strSQL = strSQL & " WHERE coddoc = @coddoc"
            strSQL = strSQL & " AND   numinv = @numinv"
            strSQL = strSQL & " AND   numlin = @numlin"

            Dim da As New SqlClient.SqlDataAdapter(strSQL, cn)
            ' AddWithValue infers the parameter types from the .NET values, so Numinv and Numlin
            ' are sent as strings, and the server converts them when it compares them with the
            ' columns.
            da.SelectCommand.Parameters.AddWithValue("@coddoc", codigodoc)
            da.SelectCommand.Parameters.AddWithValue("@numinv", Numinv)
            da.SelectCommand.Parameters.AddWithValue("@numlin", Numlin)
            ds = New DataSet()
            da.Fill(ds)
            cn.Close()
            ' Only the first result row is copied, with item 0 as the description and item 1 as
            ' the price; when no row matches, Rows(0) throws instead of returning an empty table.
            dtOfertas.Rows.Add(ds.Tables(0).Rows(0).ItemArray(0), ds.Tables(0).Rows(0).ItemArray(1))
        ElseIf oferta = 2 Then

            cn.Open()
            ' Same query as offer 1, but it reads the preuni2 column and uses the 'Oferta 2 '
            ' prefix.
            strSQL = " SELECT 'Oferta 2 ' + CONVERT(VARCHAR, CONVERT(DECIMAL(18,2), preuni2)) AS Descripcion, preuni2 AS preuni FROM InvOfertas "
            strSQL = strSQL & " WHERE coddoc = @coddoc"
            strSQL = strSQL & " AND   numinv = @numinv"
            strSQL = strSQL & " AND   numlin = @numlin"

            Dim da As New SqlClient.SqlDataAdapter(strSQL, cn)
            da.SelectCommand.Parameters.AddWithValue("@coddoc", codigodoc)
            da.SelectCommand.Parameters.AddWithValue("@numinv", Numinv)
            da.SelectCommand.Parameters.AddWithValue("@numlin", Numlin)
            ds = New DataSet()
            da.Fill(ds)
            cn.Close()
            dtOfertas.Rows.Add(ds.Tables(0).Rows(0).ItemArray(0), ds.Tables(0).Rows(0).ItemArray(1))

        ElseIf oferta = 3 Then

            cn.Open()
            ' Same query as offer 1, but it reads the preuni3 column and uses the 'Oferta 3 '
            ' prefix.
            strSQL = " SELECT 'Oferta 3 ' + CONVERT(VARCHAR, CONVERT(DECIMAL(18,2), preuni3)) AS Descripcion, preuni3 AS preuni FROM InvOfertas "
            strSQL = strSQL & " WHERE coddoc = @coddoc"
            strSQL = strSQL & " AND   numinv = @numinv"
            strSQL = strSQL & " AND   numlin = @numlin"
            Dim da As New SqlClient.SqlDataAdapter(strSQL, cn)
            da.SelectCommand.Parameters.AddWithValue("@coddoc", codigodoc)
            da.SelectCommand.Parameters.AddWithValue("@numinv", Numinv)
            da.SelectCommand.Parameters.AddWithValue("@numlin", Numlin)
            ds = New DataSet()
            da.Fill(ds)
            cn.Close()
            dtOfertas.Rows.Add(ds.Tables(0).Rows(0).ItemArray(0), ds.Tables(0).Rows(0).ItemArray(1))
        End If
        End Using

        Return dtOfertas

    End Function


    ''' <summary>
    ''' Always inserts a new row and never checks _isondatabase, so calling it twice for the same
    ''' line produces two inserts. It returns True unless EjecutarSQL throws.
    ''' </summary>
    Function Grabar_Ofertas() As Boolean
        Dim bOK As Boolean
        Dim strSQL As String

        strSQL = "INSERT INTO invOfertas "
        strSQL = strSQL & "(coddoc, "
        strSQL = strSQL & "numinv, "
        strSQL = strSQL & "numlin, "
        strSQL = strSQL & "codbus, "
        strSQL = strSQL & "nomart, "
        strSQL = strSQL & "rutProveedor1, "
        strSQL = strSQL & "cantidad, "
        strSQL = strSQL & "preuni1, "
        strSQL = strSQL & "pretot1, "
        strSQL = strSQL & "rutProveedor2, "
        strSQL = strSQL & "preuni2, "
        strSQL = strSQL & "pretot2, "
        strSQL = strSQL & "rutProveedor3, "
        strSQL = strSQL & "preuni3, "
        strSQL = strSQL & "pretot3, "
        strSQL = strSQL & "rutaArchivo1, "
        strSQL = strSQL & "rutaArchivo2, "
        strSQL = strSQL & "rutaArchivo3, "
        strSQL = strSQL & "idLinea) "
        strSQL = strSQL & "Values ("
        ' codigodoc, Numinv, Numlin, the three RutProveedor values, Cantidad and all six prices go
        ' in unquoted, so each must be numeric text with a dot as the decimal separator. A value
        ' such as 12,5 would be read as two values, and an empty one leaves a bare comma.
        strSQL = strSQL & codigodoc
        strSQL = strSQL & ", " & Numinv
        strSQL = strSQL & ", " & Numlin
        ' Text columns are quoted, with any apostrophes doubled, so they cannot end the literal
        ' early.
        strSQL = strSQL & ", '" & Replace(Codbus, "'", "''") & "'"
        ' Trim is called on Nomart, Cantidad and the three Pretot values, so those properties must
        ' be set; a Nothing value throws before any SQL is sent.
        strSQL = strSQL & ", '" & Replace(Nomart.Trim(), "'", "''") & "'"
        strSQL = strSQL & ", " & RutProveedor1
        strSQL = strSQL & ", " & Cantidad.Trim()
        strSQL = strSQL & ", " & Preuni1
        strSQL = strSQL & ", " & Pretot1.Trim()
        strSQL = strSQL & ", " & RutProveedor2
        strSQL = strSQL & ", " & Preuni2
        strSQL = strSQL & ", " & Pretot2.Trim()
        strSQL = strSQL & ", " & RutProveedor3
        strSQL = strSQL & ", " & Preuni3
        strSQL = strSQL & ", " & Pretot3.Trim()
        strSQL = strSQL & ", '" & Replace(RutaArchivo1, "'", "''") & "'"
        strSQL = strSQL & ", '" & Replace(RutaArchivo2, "'", "''") & "'"
        strSQL = strSQL & ", '" & Replace(RutaArchivo3, "'", "''") & "'"
        strSQL = strSQL & ", '" & Replace(IdLinea, "'", "''") & "')"
        ' The complete statement is copied into mensaje_exeption before it runs.
        mensaje_exeption = strSQL
        ' The result of the statement is not inspected; the object is marked as stored once the
        ' call returns.
        _bd.EjecutarSQL(strSQL, False, True)
        _isondatabase = True
        bOK = True
        Return bOK
    End Function

    ''' <summary>
    ''' Deletes every InvOfertas row with this codigodoc and Numinv, across all numlin values, not
    ''' just the loaded line, and then returns True.
    ''' </summary>
    Function Borrar_Ofertas() As Boolean
        Dim bOK As Boolean = False
        Dim strSQL As String

        strSQL = "DELETE FROM invOfertas "
        strSQL = strSQL & " WHERE coddoc = " & codigodoc
        strSQL = strSQL & " AND numinv = '" & Replace(Numinv, "'", "''") & "'"

        _bd.EjecutarSQL(strSQL, False, True)

        bOK = True
        _isondatabase = False
        Return bOK

    End Function
End Class
