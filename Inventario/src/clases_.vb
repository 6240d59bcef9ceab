' Two data-access classes build SQL text by string concatenation and pass it to a BD object
' created from each constructor's connection string. Proveedores loads, saves and deletes one
' conCtacte account keyed by rutcte, along with its branch and delivery rows. ClsRegion resolves
' region, city and comuna identifiers from names or from a comuna id. Text values go through each
' class's Literal helper, while integer fields are concatenated unquoted. In Proveedores the
' _isondatabase flag links the calls: several methods set or clear it, and Grabar chooses UPDATE
' or INSERT from it, so whichever method ran before Grabar decides which statement runs.
Imports System.Data.SqlClient
''' <summary>
''' Holds one account row in private fields exposed as properties. Every database method filters or
''' inserts on rutcte, so set it before calling any of them.
''' </summary>
Public Class Proveedores

    Private _rutcte As String
    Private _codcte As String
    Private _digcte As String
    Private _nomcte As String
    Private _dircte As String
    ''' <summary>
    ''' _comcte, _ciucte and _regcte are integers written into SQL without quotes, so 13 becomes
    ''' ",comcte = 13"; the delivery counterparts further down are strings and are quoted.
    ''' </summary>
    Private _comcte As Integer
    Private _ciucte As Integer
    Private _regcte As Integer
    Private _foncte1 As String
    Private _foncte2 As String
    Private _faxcte1 As String
    Private _emacte As String
    Private _codpag As String
    Private _plapag As String
    Private _coment As String
    Private _bancopago As String
    Private _cuentapago As String
    Private _tipo As String
    Private _ciudad As String

    'Datos de Despachos
    Private _dirdes As String
    Private _comdes As String
    Private _ciudes As String
    Private _regdes As String


    'Datos de la Sucursal Principal
    Private _dirsuc As String
    Private _comsuc As String
    Private _ciusuc As String
    Private _regsuc As String
    Private _fonsuc As String
    Private _faxsuc As String


    Private _nomreg As String
    Private _nomcom As String
    Private _nomciu As String


    Private _bd As BD

    ''' <summary>
    ''' True when the current rutcte is taken to exist in conCtacte. Grabar updates when True and
    ''' inserts when False. Leer, LeerSucursal, GrabarDespacho, GrabarTipo, Grabar and Borrar all
    ''' rewrite it.
    ''' </summary>
    Private _isondatabase As Boolean



    ''' <summary>
    ''' Each instance owns its own BD built from strCon; no query runs here.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)

    End Sub

    ''' <summary>
    ''' Turns a value into a quoted T-SQL string literal by doubling embedded single quotes, so a'b
    ''' becomes 'a''b'. Nothing becomes the empty literal '' rather than NULL, so unset text fields
    ''' are stored as empty strings.
    ''' </summary>
    Private Shared Function Literal(ByVal valor As String) As String
        If valor Is Nothing Then Return "''"
        Return "'" & valor.Replace("'", "''") & "'"
    End Function

    Public Property codcte() As String
        Get
            Return _codcte
        End Get
        Set(ByVal Value As String)
            _codcte = Value
        End Set
    End Property
    Public Property nomcte() As String
        Get
            Return _nomcte
        End Get
        Set(ByVal Value As String)
            _nomcte = Value
        End Set
    End Property
    Public Property rutcte() As String
        Get
            Return _rutcte
        End Get
        Set(ByVal Value As String)
            _rutcte = Value
        End Set
    End Property

    Public Property digcte() As String
        Get
            Return _digcte
        End Get
        Set(ByVal Value As String)
            _digcte = Value
        End Set
    End Property

    Public Property dircte() As String
        Get
            Return _dircte
        End Get
        Set(ByVal Value As String)
            _dircte = Value
        End Set
    End Property

    Public Property comcte() As Integer
        Get
            Return _comcte
        End Get
        Set(ByVal Value As Integer)
            _comcte = Value
        End Set
    End Property


    Public Property ciucte() As Integer
        Get
            Return _ciucte
        End Get
        Set(ByVal Value As Integer)
            _ciucte = Value
        End Set
    End Property

    Public Property regcte() As Integer
        Get
            Return _regcte
        End Get
        Set(ByVal Value As Integer)
            _regcte = Value
        End Set
    End Property

    Public Property foncte1() As String
        Get
            Return _foncte1
        End Get
        Set(ByVal Value As String)
            _foncte1 = Value
        End Set
    End Property

    Public Property foncte2() As String
        Get
            Return _foncte2
        End Get
        Set(ByVal Value As String)
            _foncte2 = Value
        End Set
    End Property
    Public Property emacte() As String
        Get
            Return _emacte
        End Get
        Set(ByVal Value As String)
            _emacte = Value
        End Set
    End Property
    Public Property faxcte1() As String
        Get
            Return _faxcte1
        End Get
        Set(ByVal Value As String)
            _faxcte1 = Value
        End Set
    End Property
    Public Property codpag() As String
        Get
            Return _codpag
        End Get
        Set(ByVal Value As String)
            _codpag = Value
        End Set
    End Property

    Public Property plapag() As String
        Get
            Return _plapag
        End Get
        Set(ByVal Value As String)
            _plapag = Value
        End Set
    End Property

    Public Property coment() As String
        Get
            Return _coment
        End Get
        Set(ByVal Value As String)
            _coment = Value
        End Set
    End Property

    Public Property bancopago() As String
        Get
            Return _bancopago
        End Get
        Set(ByVal Value As String)
            _bancopago = Value
        End Set
    End Property

    Public Property cuentapago() As String
        Get
            Return _cuentapago
        End Get
        Set(ByVal Value As String)
            _cuentapago = Value
        End Set
    End Property
    Public Property tipo() As String
        Get
            Return _tipo
        End Get
        Set(ByVal Value As String)
            _tipo = Value
        End Set
    End Property
    Public Property ciudad() As String
        Get
            Return _ciudad
        End Get
        Set(ByVal Value As String)
            _ciudad = Value
        End Set
    End Property
    Public Property dirdes() As String
        Get
            Return _dirdes
        End Get
        Set(ByVal Value As String)
            _dirdes = Value
        End Set
    End Property

    Public Property comdes() As String
        Get
            Return _comdes
        End Get
        Set(ByVal Value As String)
            _comdes = Value
        End Set
    End Property
    Public Property ciudes() As String
        Get
            Return _ciudes
        End Get
        Set(ByVal Value As String)
            _ciudes = Value
        End Set
    End Property
    Public Property regdes() As String
        Get
            Return _regdes
        End Get
        Set(ByVal Value As String)
            _regdes = Value
        End Set
    End Property


    Public Function Leer() As Boolean

        ' The query is built before the guard. With rutcte Nothing or empty, the comparison below
        ' is False because VB treats Nothing as equal to the empty string. In that case no query
        ' runs, _isondatabase is left unchanged and the function returns its default False.
        Dim sql = " SELECT * From conCtacte "
        sql &= "WHERE rutcte = " & Literal(_rutcte)

        If _rutcte <> "" Then

            Dim dr As SqlDataReader = _bd.obtenerDatos(sql)
            ' Only the first matching row is used. A NULL column leaves the existing field value
            ' in place, so values from an earlier load or from property setters survive. Delivery
            ' and branch fields are not loaded here.
            If dr.Read Then

                If Not IsDBNull(dr.Item("tipo")) Then _tipo = dr.Item("tipo")
                If Not IsDBNull(dr.Item("nomcte")) Then _nomcte = dr.Item("nomcte")
                If Not IsDBNull(dr.Item("codcte")) Then _codcte = dr.Item("codcte")
                If Not IsDBNull(dr.Item("digcte")) Then _digcte = dr.Item("digcte")
                If Not IsDBNull(dr.Item("dircte")) Then _dircte = dr.Item("dircte")
                ' These assignments rely on implicit conversion from the column's value to the
                ' Integer field.
                If Not IsDBNull(dr.Item("comcte")) Then _comcte = dr.Item("comcte")
                If Not IsDBNull(dr.Item("ciucte")) Then _ciucte = dr.Item("ciucte")
                If Not IsDBNull(dr.Item("regcte")) Then _regcte = dr.Item("regcte")
                If Not IsDBNull(dr.Item("foncte1")) Then _foncte1 = dr.Item("foncte1")
                If Not IsDBNull(dr.Item("foncte2")) Then _foncte2 = dr.Item("foncte2")
                If Not IsDBNull(dr.Item("faxcte1")) Then _faxcte1 = dr.Item("faxcte1")
                If Not IsDBNull(dr.Item("emacte")) Then _emacte = dr.Item("emacte")
                If Not IsDBNull(dr.Item("coment")) Then _coment = dr.Item("coment")
                If Not IsDBNull(dr.Item("codpag")) Then _codpag = dr.Item("codpag")
                If Not IsDBNull(dr.Item("plapag")) Then _plapag = dr.Item("plapag")

                If Not IsDBNull(dr.Item("bancopago")) Then _bancopago = dr.Item("bancopago")
                If Not IsDBNull(dr.Item("cuentapago")) Then _cuentapago = dr.Item("cuentapago")
                If Not IsDBNull(dr.Item("ciudad")) Then _ciudad = dr.Item("ciudad")

                ' Marks the account as existing, so the next Grabar issues an UPDATE.
                _isondatabase = True


                Leer = True
            Else
                ' A missing row clears the flag, so Grabar will INSERT using the same rutcte.
                _isondatabase = False
                Leer = False

            End If
            dr.Close()
        End If


    End Function

    Public Function Grabar() As Boolean
        Dim sql As String

        ' UPDATE path: rewrites every account column except rutcte from the current fields,
        ' stamping logmod with login_id and fecmod with the server time.
        If _isondatabase Then

            sql = " UPDATE conctacte "
            sql &= " SET    nomcte  = " & Literal(_nomcte)
            sql &= "       ,codcte  =  " & Literal(_codcte)
            sql &= "       ,digcte  = " & Literal(_digcte)
            sql &= "       ,dircte  = " & Literal(_dircte)
            sql &= "       ,comcte  =  " & _comcte
            sql &= "       ,ciucte  =  " & _ciucte
            sql &= "       ,regcte  =  " & _regcte
            sql &= "       ,foncte1 = " & Literal(_foncte1)
            sql &= "       ,foncte2 = " & Literal(_foncte2)
            sql &= "       ,faxcte1 = " & Literal(_faxcte1)
            sql &= "       ,emacte  = " & Literal(_emacte)
            sql &= "       ,codpag  = " & Literal(_codpag)
            sql &= "       ,plapag  = " & Literal(_plapag)
            sql &= "       ,coment  = " & Literal(_coment)
            sql &= "       ,tipo  = " & Literal(_tipo)
            sql &= "       ,bancopago  = " & Literal(_bancopago)
            sql &= "       ,cuentapago  = " & Literal(_cuentapago)
            sql &= "       ,logmod = " & Literal(login_id)
            sql &= "       ,fecmod = GETDATE()"
            sql &= "       ,ciudad  = " & Literal(_ciudad)
            sql &= " WHERE  rutcte  =  " & Literal(_rutcte)

        Else

            ' The INSERT path runs two statements. This account insert executes right here; sql is
            ' then reused for the head-office row in ConSucursales, which the shared call after
            ' End If executes. Both audit pairs (loging/fecing and logmod/fecmod) receive login_id
            ' and GETDATE().
            sql = " INSERT INTO conctacte (rutcte "

            sql &= ",codcte "
            sql &= ",nomcte "
            sql &= ",digcte "
            sql &= ",dircte "
            sql &= ",comcte "
            sql &= ",ciucte "
            sql &= ",regcte "
            sql &= ",foncte1 "
            sql &= ",foncte2 "
            sql &= ",faxcte1 "
            sql &= ",emacte "
            sql &= ",codpag "
            sql &= ",plapag "
            sql &= ",coment "
            sql &= ",tipo "
            sql &= ",bancopago "
            sql &= ",cuentapago "
            sql &= ",loging "
            sql &= ",fecing "
            sql &= ",logmod "
            sql &= ",fecmod "
            sql &= ",ciudad"
            sql &= ")"

            sql &= " VALUES ( " & Literal(_rutcte)
            sql &= "        ," & Literal(_codcte)
            sql &= "        ," & Literal(_nomcte)
            sql &= "        ," & Literal(_digcte)
            sql &= "        ," & Literal(_dircte)
            sql &= "        , " & _comcte
            sql &= "        , " & _ciucte
            sql &= "        , " & _regcte
            sql &= "        ," & Literal(_foncte1)
            sql &= "        ," & Literal(_foncte2)
            sql &= "        ," & Literal(_faxcte1)
            sql &= "        ," & Literal(_emacte)
            sql &= "        ," & Literal(_codpag)
            sql &= "        ," & Literal(_plapag)
            sql &= "        ," & Literal(_coment)
            sql &= "        ," & Literal(_tipo)
            sql &= "        ," & Literal(_bancopago)
            sql &= "        ," & Literal(_cuentapago)
            sql &= "        ," & Literal(login_id)
            sql &= "        , GETDATE()"
            sql &= "        ," & Literal(login_id)
            sql &= "        , GETDATE()"
            sql &= "        ," & Literal(ciudad)
            sql &= ")"
            _bd.EjecutarSQL(sql, False, True)

            ' The branch row copies the account address into both dirdes and dirsuc and takes
            ' commune, city, region, first phone and fax from the account fields. The delivery
            ' fields set through the dirdes-style properties are not used here.
            sql = " INSERT INTO ConSucursales ("
            sql &= "rutcte "
            sql &= ",codsuc "    'por defecto sera 1
            sql &= ",nomsuc "    'por defecto CASA MATRIZ
            sql &= ",dirdes "
            sql &= ",dirsuc "
            sql &= ",comsuc "
            sql &= ",ciusuc "
            sql &= ",regsuc "
            sql &= ",fonsuc "
            sql &= ",faxsuc "
            sql &= ",ciudad "
            sql &= ")"

            sql &= " VALUES ( "
            sql &= "          " & Literal(_rutcte)
            sql &= "        ,1"
            sql &= "        ,'CASA MATRIZ'"
            sql &= "        ," & Literal(_dircte)
            sql &= "        ," & Literal(_dircte)
            sql &= "        , " & _comcte
            sql &= "        , " & _ciucte
            sql &= "        , " & _regcte
            sql &= "        ," & Literal(_foncte1)
            sql &= "        ," & Literal(_faxcte1)
            sql &= "        ," & Literal(_ciudad)
            sql &= ")"
        End If

        ' Executes the UPDATE on the update path, or the ConSucursales insert on the insert path.
        _bd.EjecutarSQL(sql, False, True)


        ' No outcome of EjecutarSQL is checked; once it returns, the flag is set and True is
        ' reported, so a later Grabar updates instead of inserting again.
        _isondatabase = True

        Return True

    End Function


    Public Function Borrar() As Boolean

        Dim resultado = False
        ' Deletes only when the account is flagged as existing. The order is the account, then its
        ' branches, contacts and delivery rows, all filtered by rutcte. Otherwise nothing runs and
        ' the result stays False.
        If _isondatabase Then

            Dim sql = " DELETE conctacte "
            sql = sql & " WHERE  rutcte = " & Literal(_rutcte)
            _bd.EjecutarSQL(sql, False, True)

            sql = " DELETE conSucursales "
            sql = sql & " WHERE  rutcte = " & Literal(_rutcte)
            _bd.EjecutarSQL(sql, False, True)

            'CONTACTOS
            sql = " DELETE conContactos "
            sql = sql & " WHERE  rutcte = " & Literal(_rutcte)
            _bd.EjecutarSQL(sql, False, True)

            'DESPACHOS
            sql = " DELETE conDespachos "
            sql = sql & " WHERE  rutcte = " & Literal(_rutcte)
            _bd.EjecutarSQL(sql, False, True)
            resultado = True
        End If
        ' The flag is cleared in both cases, so a Grabar after Borrar inserts.
        _isondatabase = False
        Return resultado
    End Function
    ''' <summary>
    ''' Asks sp_conCuentaCorriente_existe for usage counts of this rutcte and returns one bullet
    ''' line per nonzero count; an empty string means no use was reported. For example, TOTVEN 3,
    ''' TOTCOT 0 and TOTINV 1 yield the Ventas and Inventario lines, each ending in vbNewLine.
    ''' </summary>
    Public Function Ocupado() As String
        Dim resultado As String = False
        Dim sql = "exec sp_conCuentaCorriente_existe " & Literal(_rutcte)
        Dim dr As SqlDataReader = _bd.obtenerDatos(sql)
        resultado = ""
        If dr.HasRows Then
            If dr.Read Then
                If CInt(dr.Item("TOTVEN")) > 0 Then resultado &= "* Sistema de Ventas" & vbNewLine
                If CInt(dr.Item("TOTCOT")) > 0 Then resultado &= "* Cotizaciones" & vbNewLine
                If CInt(dr.Item("TOTINV")) > 0 Then resultado &= "* Sistema de Inventario" & vbNewLine
            End If
        End If
        ' The reader is closed whether or not a row came back.
        dr.Close()
        Return resultado
    End Function

    ''' <summary>
    ''' Only checks whether the head-office branch (codsuc 1) exists for rutcte; no column is copied
    ''' into fields. It overwrites _isondatabase with that result, so calling it before Grabar makes
    ''' Grabar choose UPDATE or INSERT by branch presence rather than account presence.
    ''' </summary>
    Public Function LeerSucursal() As Boolean

        Dim sql = " SELECT * FROM ConSucursales "
        sql &= " WHERE rutcte = " & Literal(_rutcte)
        sql &= " AND codsuc = 1"

        ' Same guard as Leer: an empty or Nothing rutcte skips the query and returns False, with
        ' the flag untouched.
        If _rutcte <> "" Then

            Dim dr As SqlDataReader = _bd.obtenerDatos(sql)
            If dr.Read Then

                _isondatabase = True

                LeerSucursal = True
            Else
                _isondatabase = False
                LeerSucursal = False

            End If
            dr.Close()
        End If


    End Function

    ''' <summary>
    ''' Inserts a conDirecciones row from rutcte and the four delivery fields. It then sets
    ''' _isondatabase, so a following Grabar takes the UPDATE path on conCtacte.
    ''' </summary>
    Public Function GrabarDespacho() As Boolean
        Dim sql = " INSERT INTO conDirecciones ("
        sql &= "rutcte "
        sql &= ",dirdes "
        sql &= ",comdes "
        sql &= ",ciudes "
        sql &= ",regdes "
        sql &= ")"

        sql &= " VALUES ( "
        sql &= "         " & Literal(_rutcte)
        sql &= "        ," & Literal(_dirdes)
        sql &= "        ," & Literal(_comdes)
        sql &= "        ," & Literal(_ciudes)
        sql &= "        ," & Literal(_regdes)
        sql &= ")"
        _bd.EjecutarSQL(sql, False, True)

        _isondatabase = True

        Return True

    End Function

    ''' <summary>
    ''' When the account is flagged as existing, updates only its tipo column from _tipo and leaves
    ''' the audit columns alone. Afterwards the flag is set and True is returned.
    ''' </summary>
    Public Function GrabarTipo() As Boolean
        Dim sql As String

        If _isondatabase Then

            sql = " UPDATE conCtacte "
            sql &= "SET tipo    =  " & Literal(_tipo)
            sql &= " WHERE  rutcte  =  " & Literal(_rutcte)

        End If

        _bd.EjecutarSQL(sql, False, True)


        _isondatabase = True

        Return True

    End Function

End Class

''' <summary>
''' Holds region, city and comuna ids and names. Each lookup method fills only some of these fields
''' and leaves the rest as they were, so values from an earlier lookup can remain alongside new
''' ones.
''' </summary>
Public Class ClsRegion

    Private _Id_Region As String
    Private _Id_Ciudad As String
    Private _Id_Comuna As String
    Private _Region As String
    Private _Ciudad As String
    Private _Comuna As String

    Private _bd As BD

    ''' <summary>
    ''' Set only by LeerRegCiuCom; the Buscar methods neither read nor change it.
    ''' </summary>
    Private _isondatabase As Boolean


    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)

    End Sub

    Private Shared Function Literal(ByVal valor As String) As String
        If valor Is Nothing Then Return "''"
        Return "'" & valor.Replace("'", "''") & "'"
    End Function

    Public Property Id_Region() As String
        Get
            Return _Id_Region
        End Get
        Set(ByVal Value As String)
            _Id_Region = Value
        End Set
    End Property
    Public Property Id_Ciudad() As String
        Get
            Return _Id_Ciudad
        End Get
        Set(ByVal Value As String)
            _Id_Ciudad = Value
        End Set
    End Property
    Public Property Id_Comuna() As String
        Get
            Return _Id_Comuna
        End Get
        Set(ByVal Value As String)
            _Id_Comuna = Value
        End Set
    End Property
    Public Property Region() As String
        Get
            Return _Region
        End Get
        Set(ByVal Value As String)
            _Region = Value
        End Set
    End Property
    Public Property Ciudad() As String
        Get
            Return _Ciudad
        End Get
        Set(ByVal Value As String)
            _Ciudad = Value
        End Set
    End Property
    Public Property Comuna() As String
        Get
            Return _Comuna
        End Get
        Set(ByVal Value As String)
            _Comuna = Value
        End Set
    End Property

    ''' <summary>
    ''' Resolves the full region, city and comuna chain for _Id_Comuna through sp_solRegCiuCom_Sel
    ''' and reads the first row. NULL columns keep their previous field values.
    ''' </summary>
    Public Function LeerRegCiuCom() As Boolean

        Dim sql = "exec sp_solRegCiuCom_Sel " & Literal(_Id_Comuna)

        ' An empty or Nothing id skips the call and returns the default False, leaving the flag
        ' unchanged.
        If _Id_Comuna <> "" Then

            Dim dr As SqlDataReader = _bd.obtenerDatos(sql)
            If dr.Read Then

                If Not IsDBNull(dr.Item("Id_Region")) Then _Id_Region = dr.Item("Id_Region")
                If Not IsDBNull(dr.Item("Region")) Then _Region = dr.Item("Region")
                If Not IsDBNull(dr.Item("Id_Ciudad")) Then _Id_Ciudad = dr.Item("Id_Ciudad")
                If Not IsDBNull(dr.Item("Ciudad")) Then _Ciudad = dr.Item("Ciudad")
                If Not IsDBNull(dr.Item("Id_Comuna")) Then _Id_Comuna = dr.Item("Id_Comuna")
                If Not IsDBNull(dr.Item("Comuna")) Then _Comuna = dr.Item("Comuna")

                _isondatabase = True


                LeerRegCiuCom = True
            Else
                _isondatabase = False
                LeerRegCiuCom = False

            End If
            dr.Close()
        End If


    End Function

    ''' <summary>
    ''' Finds a comuna by exact description after trimming the argument and joins to priRegion for
    ''' its region. Only the first row is read, and the city fields are not touched. The argument
    ''' must not be Nothing, because Trim is called on it.
    ''' </summary>
    Public Function BuscarComuna(ByVal comuna As String) As Boolean
        Dim sqls As String
        Dim Found As Boolean = False


        sqls = "SELECT     priRegion.idRegion AS Id_Region, priRegion.descripcion AS Region, priComuna.idComuna AS Id_Comuna, priComuna.descripcion AS Comuna"
        sqls &= " FROM         priRegion INNER JOIN"
        sqls &= " priComuna ON priRegion.idRegion = priComuna.idRegion"
        sqls &= " WHERE priComuna.descripcion = "
        ' Quotes are doubled inline in the same way Literal does, so " O'x " is sent as 'O''x'.
        sqls &= "'" & comuna.Trim.Replace("'", "''") & "'"


        Dim dr As SqlDataReader
        dr = _bd.obtenerDatos(sqls)

        ' With no match, Found stays False and no field changes.
        If dr.Read Then
            If Not IsDBNull(dr.Item("Id_Region")) Then _Id_Region = dr.Item("Id_Region")
            If Not IsDBNull(dr.Item("Region")) Then _Region = dr.Item("Region")
            If Not IsDBNull(dr.Item("Id_Comuna")) Then _Id_Comuna = dr.Item("Id_Comuna")
            If Not IsDBNull(dr.Item("Comuna")) Then _Comuna = dr.Item("Comuna")
            Found = True
        End If
        dr.Close()
        Return Found
    End Function

    ''' <summary>
    ''' Looks up a city by exact trimmed name in the Ciudad table, mapping its Id column to
    ''' Id_Ciudad and also setting Id_Region. The city and region names are not filled in.
    ''' </summary>
    Public Function BuscarCiudad(ByVal ciudad As String) As Boolean
        Dim sqls As String
        Dim Found As Boolean = False


        sqls = "SELECT Id, Id_Region FROM Ciudad WHERE Ciudad = "
        sqls &= "'" & ciudad.Trim.Replace("'", "''") & "'"

        Dim dr As SqlDataReader
        dr = _bd.obtenerDatos(sqls)

        If dr.Read Then
            If Not IsDBNull(dr.Item("Id")) Then _Id_Ciudad = dr.Item("Id")
            If Not IsDBNull(dr.Item("Id_Region")) Then _Id_Region = dr.Item("Id_Region")
            Found = True
        End If
        dr.Close()
        Return Found
    End Function

    ''' <summary>
    ''' Sets only Id_Region, from the first priRegion row whose Descripcion matches the trimmed
    ''' name. Returns False with fields unchanged when no row matches.
    ''' </summary>
    Public Function BuscarRegion(ByVal region As String) As Boolean
        Dim sqls As String
        Dim Found As Boolean = False


        sqls = "SELECT Idregion FROM priRegion WHERE Descripcion = "
        sqls &= "'" & region.Trim.Replace("'", "''") & "'"

        Dim dr As SqlDataReader
        dr = _bd.obtenerDatos(sqls)

        If dr.Read Then
            If Not IsDBNull(dr.Item("Idregion")) Then _Id_Region = dr.Item("Idregion")
            Found = True
        End If
        dr.Close()
        Return Found
    End Function
End Class
