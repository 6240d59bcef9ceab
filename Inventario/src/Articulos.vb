Imports PrixusUtiles.DefaultValuesExtensions

''' <summary>
''' Holds one InvArticulos row and the queries around it: reading and saving the article, warehouse
''' stock, inventory counts (InvToma, InvCierreToma, invPreToma) and the color, size and
''' characteristic catalogs. Each property mirrors a column. The Leer* methods copy one row into the
''' fields and Grabar writes them back. _isondatabase records whether the last lookup found a row,
''' so whether Grabar runs an UPDATE or an INSERT depends on which method ran last.
''' </summary>
Public Class Articulos
    Private _codfam As String
    Private _codsub As String
    Private _codart As String
    Private _codbar As String
    Private _nomart As String
    Private _nomart2 As String
    Private _coment As String
    Private _monori As String
    Private _coduni As String
    Private _precio As String
    Private _medalt As String
    Private _faccon As String
    Private _codalt As String
    Private _codbus As String
    Private _stomin As String
    Private _stomax As String
    Private _stogen As String
    Private _costo As String
    Private _salini As String
    Private _saldo As String
    Private _proced As String
    Private _ubiinv1 As String
    Private _ubiinv2 As String
    Private _ubiinv3 As String
    Private _ubiinv4 As String
    Private _ubiinv5 As String
    Private _ubiinv6 As String
    Private _imagen1 As String
    Private _imagen2 As String
    Private _imagen3 As String
    Private _imagen4 As String
    Private _imagen5 As String
    Private _imagen6 As String
    Private _imp_adi As String
    ''' <summary>
    ''' Database helper created by the constructor. Reader queries go through obtenerDatos, commands
    ''' through EjecutarSQL, and grids through SetSentencia followed by ObtenerDataset. Most methods
    ''' call CerrarBD once the reader is closed.
    ''' </summary>
    Private _bd As BD
    ''' <summary>
    ''' Shared row-exists flag. Successful reads set it True, for example Leer, LeerBus,
    ''' LeerStockCosto, LeerBusNP, LeerToma and the color, size and characteristic reads. A miss,
    ''' Grupo's miss and Borrar set it False. Grabar and Grabar_Toma use it to choose between UPDATE
    ''' and INSERT, so calling an unrelated read between loading and saving changes which statement
    ''' runs.
    ''' </summary>
    Private _isondatabase As Boolean
    Private _preciovar As String
    Private _balanza As String
    Private _controlstock As String
    Private _abruni As String
    Private _compuesto As String
    Private _fechaing As String
    Private _editadesc As String
    Private _validastock As Long
    Private _validastockNP As Long
    ''' <summary>
    ''' When the column is NULL, Leer and LeerStockCosto store a fixed DateSerial value here instead
    ''' of leaving Date's default, so callers can compare against that one value.
    ''' </summary>
    Private _fechacosto As Date
    Private _stockbodega As String
    Private _impbase As String
    Private _impvariable As String
    Private _exento As String
    ''' <summary>
    ''' LeerBus sets this to 0 before querying and to 1 on a hit. The field is a String, so VB
    ''' stores the text "0" or "1".
    ''' </summary>
    Private _existe As String
    Private _sistema As String
    Private _exentoArt As Integer
    Private _selExento As Integer
    Private _talla As String
    Private _color As String
    Private _caracteristica As String

    Private _restringido As String
    Private _preferente As String
    Private _estadorestringido As String

    Private _codColor As String
    Private _descripcionColor As String
    ''' <summary>
    ''' The *nuevo integers (_colornuevo, _tallanuevo, _Caracteristicanuevo) are passed as the last
    ''' argument of the matching catalog insert procedure, beside the code and description.
    ''' </summary>
    Private _colornuevo As Integer

    Private _codTalla As String
    Private _descripcionTalla As String
    Private _tallanuevo As Integer

    Private _codCaracteristica As String
    Private _descripcionCaracteristica As String
    Private _Caracteristicanuevo As Integer
    Private _margenEstatico As Decimal

    ''' <summary>
    ''' Filled by Leer and LeerBus when the column is not NULL. Grabar writes it with its ToString
    ''' decimal comma turned into a point.
    ''' </summary>
    Public Property Comision As Decimal

    ''' <summary>
    ''' Inventory-count fields. guardarPreToma passes them to sp_invPreToma_Ins by position,
    ''' grabaEnc passes some of them to sp_invGrabaEnc, and _codtoma also keys LeerValidaCierre and
    ''' revisaEncabezado.
    ''' </summary>
    Private _codtoma As Integer
    Private _fechatoma As Date
    Private _usuariotoma As String
    Private _codbodtoma As Integer
    Private _codsuctoma As Integer
    Private _codbustoma As String
    Private _stockfisicotoma As Decimal
    Private _cierretoma As Integer
    Private _idlineatoma As Integer
    Private _nuevapretoma As Integer
    Private _validaCierre As Integer
    Private _glosa As String
    Private _stockAlt As Integer

    Private _numlin As Integer
    Private _tipoToma As Integer
    Private _factorAlt As Decimal
    Private _codbarType As Integer
    Private _ultimoPrecioCompra As Decimal

    ''' <summary>
    ''' Runs no query. Fields stay Nothing until a Leer method or a setter fills them. Grabar calls
    ''' Replace on several text fields (_faccon, _stomin, _imp_adi and others), so those must be set
    ''' before saving or the call raises NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub
    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, and turns
    ''' Nothing into an empty string. For example, a'b becomes a''b, which ends up in the statement
    ''' as 'a''b'.
    ''' </summary>
    Private Shared Function Comillas(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("'", "''")
    End Function
    Public Property codfam() As String
        Get
            Return _codfam
        End Get
        Set(ByVal value As String)
            _codfam = value
        End Set
    End Property
    Public Property codsub() As String
        Get
            Return _codsub
        End Get
        Set(ByVal value As String)
            _codsub = value
        End Set
    End Property

    Public Property codart() As String
        Get
            Return _codart
        End Get
        Set(ByVal value As String)
            _codart = value
        End Set
    End Property
    Public Property codbar() As String
        Get
            Return _codbar
        End Get
        Set(ByVal value As String)
            _codbar = value
        End Set
    End Property
    Public Property nomart() As String
        Get
            Return _nomart
        End Get
        Set(ByVal value As String)
            _nomart = value
        End Set
    End Property
    Public Property nomart2() As String
        Get
            Return _nomart2
        End Get
        Set(ByVal value As String)
            _nomart2 = value
        End Set
    End Property
    Public Property coment() As String
        Get
            Return _coment
        End Get
        Set(ByVal value As String)
            _coment = value
        End Set
    End Property
    ''' <summary>
    ''' The backing field is a String while the property is Long, so VB converts on every get and
    ''' set: setting 2 stores "2" and reading "2" gives 2. Text that is not a number raises
    ''' InvalidCastException on read. coduni, medalt, proced and codunipro work the same way.
    ''' </summary>
    Public Property monori() As Long
        Get
            Return _monori
        End Get
        Set(ByVal value As Long)
            _monori = value
        End Set
    End Property
    Public Property coduni() As Long
        Get
            Return _coduni
        End Get
        Set(ByVal value As Long)
            _coduni = value
        End Set
    End Property
    ''' <summary>
    ''' The price is kept as text. Grabar turns a decimal comma into a point before putting it in
    ''' SQL, and UltimoPrecio overwrites it with the latest purchase line's preuni.
    ''' </summary>
    Public Property precio() As String
        Get
            Return _precio
        End Get
        Set(ByVal value As String)
            _precio = value
        End Set
    End Property
    Public Property medalt() As Long
        Get
            Return _medalt
        End Get
        Set(ByVal value As Long)
            _medalt = value
        End Set
    End Property
    Public Property faccon() As String
        Get
            Return _faccon
        End Get
        Set(ByVal value As String)
            _faccon = value
        End Set
    End Property
    Public Property codalt() As String
        Get
            Return _codalt
        End Get
        Set(ByVal value As String)
            _codalt = value
        End Set
    End Property
    Public Property codbus() As String
        Get
            Return _codbus
        End Get
        Set(ByVal value As String)
            _codbus = value
        End Set
    End Property
    Public Property stomin() As String
        Get
            Return _stomin
        End Get
        Set(ByVal value As String)
            _stomin = value
        End Set
    End Property
    Public Property stomax() As String
        Get
            Return _stomax
        End Get
        Set(ByVal value As String)
            _stomax = value
        End Set
    End Property
    Public Property stogen() As String
        Get
            Return _stogen
        End Get
        Set(ByVal value As String)
            _stogen = value
        End Set
    End Property
    Public Property costo() As String
        Get
            Return _costo
        End Get
        Set(ByVal value As String)
            _costo = value
        End Set
    End Property
    Public Property salini() As String
        Get
            Return _salini
        End Get
        Set(ByVal value As String)
            _salini = value
        End Set
    End Property
    Public Property saldo() As String
        Get
            Return _saldo
        End Get
        Set(ByVal value As String)
            _saldo = value
        End Set
    End Property
    Public Property proced() As Long
        Get
            Return _proced
        End Get
        Set(ByVal value As Long)
            _proced = value
        End Set
    End Property
    Public Property ubiinv1() As String
        Get
            Return _ubiinv1
        End Get
        Set(ByVal value As String)
            _ubiinv1 = value
        End Set
    End Property
    Public Property ubiinv2() As String
        Get
            Return _ubiinv2
        End Get
        Set(ByVal value As String)
            _ubiinv2 = value
        End Set
    End Property
    Public Property ubiinv3() As String
        Get
            Return _ubiinv3
        End Get
        Set(ByVal value As String)
            _ubiinv3 = value
        End Set
    End Property
    Public Property ubiinv4() As String
        Get
            Return _ubiinv4
        End Get
        Set(ByVal value As String)
            _ubiinv4 = value
        End Set
    End Property
    Public Property ubiinv5() As String
        Get
            Return _ubiinv5
        End Get
        Set(ByVal value As String)
            _ubiinv5 = value
        End Set
    End Property
    Public Property ubiinv6() As String
        Get
            Return _ubiinv6
        End Get
        Set(ByVal value As String)
            _ubiinv6 = value
        End Set
    End Property
    Public Property imagen1() As String
        Get
            Return _imagen1
        End Get
        Set(ByVal value As String)
            _imagen1 = value
        End Set
    End Property
    Public Property imagen2() As String
        Get
            Return _imagen2
        End Get
        Set(ByVal value As String)
            _imagen2 = value
        End Set
    End Property
    Public Property imagen3() As String
        Get
            Return _imagen3
        End Get
        Set(ByVal value As String)
            _imagen3 = value
        End Set
    End Property
    Public Property imagen4() As String
        Get
            Return _imagen4
        End Get
        Set(ByVal value As String)
            _imagen4 = value
        End Set
    End Property
    Public Property imagen5() As String
        Get
            Return _imagen5
        End Get
        Set(ByVal value As String)
            _imagen5 = value
        End Set
    End Property
    Public Property imagen6() As String
        Get
            Return _imagen6
        End Get
        Set(ByVal value As String)
            _imagen6 = value
        End Set
    End Property
    Public Property imp_adi() As String
        Get
            Return _imp_adi
        End Get
        Set(ByVal value As String)
            _imp_adi = value
        End Set
    End Property
    Public Property preciovar() As String
        Get
            Return _preciovar
        End Get
        Set(ByVal value As String)
            _preciovar = value
        End Set
    End Property
    Public Property balanza() As String
        Get
            Return _balanza
        End Get
        Set(ByVal value As String)
            _balanza = value
        End Set
    End Property
    Public Property abruni() As String
        Get
            Return _abruni
        End Get
        Set(ByVal value As String)
            _abruni = value
        End Set
    End Property
    Public Property controlstock() As String
        Get
            Return _controlstock
        End Get
        Set(ByVal value As String)
            _controlstock = value
        End Set
    End Property
    Public Property compuesto() As String
        Get
            Return _compuesto
        End Get
        Set(ByVal value As String)
            _compuesto = value
        End Set
    End Property
    ''' <summary>
    ''' The backing field _codunipro is declared further down. Among the readers only LeerBus fills
    ''' it, so after Leer Grabar writes whatever value it held before.
    ''' </summary>
    Public Property codunipro() As Long
        Get
            Return _codunipro
        End Get
        Set(ByVal value As Long)
            _codunipro = value
        End Set
    End Property
    Public Property activo() As String
        Get
            Return _activo
        End Get
        Set(ByVal value As String)
            _activo = value
        End Set
    End Property
    Private _codunipro As String
    Private _activo As String

    ''' <summary>
    ''' The count properties below are text. Grabar_Toma swaps decimal commas in the stock values
    ''' for points. _fec_toma is compared with CONVERT(DATE, fecha_toma), so it must be a date
    ''' string SQL Server can parse.
    ''' </summary>
    Public Property stock_fisico() As String
        Get
            Return _stock_fisico
        End Get
        Set(ByVal value As String)
            _stock_fisico = value
        End Set
    End Property
    Private _stock_fisico As String
    Public Property stock_logico() As String
        Get
            Return _stock_logico
        End Get
        Set(ByVal value As String)
            _stock_logico = value
        End Set
    End Property
    Private _stock_logico As String
    Public Property fec_toma() As String
        Get
            Return _fec_toma
        End Get
        Set(ByVal value As String)
            _fec_toma = value
        End Set
    End Property
    Private _fec_toma As String
    Public Property doc_toma() As String
        Get
            Return _doc_toma
        End Get
        Set(ByVal value As String)
            _doc_toma = value
        End Set
    End Property
    Private _doc_toma As String
    Public Property bod_toma() As String
        Get
            Return _bod_toma
        End Get
        Set(ByVal value As String)
            _bod_toma = value
        End Set
    End Property
    Private _bod_toma As String

    Public Property fechaing() As String
        Get
            Return _fechaing
        End Get
        Set(ByVal value As String)
            _fechaing = value
        End Set
    End Property

    Public Property editadesc() As String
        Get
            Return _editadesc
        End Get
        Set(ByVal value As String)
            _editadesc = value
        End Set
    End Property
    ''' <summary>
    ''' Loaded from the validastock column by Leer and LeerBus; not written by Grabar.
    ''' </summary>
    Public Property validastock() As Long
        Get
            Return _validastock
        End Get
        Set(ByVal value As Long)
            _validastock = value
        End Set
    End Property

    Public Property validastockNP() As Long
        Get
            Return _validastockNP
        End Get
        Set(ByVal value As Long)
            _validastockNP = value
        End Set
    End Property

    Public Property fechacosto() As Date
        Get
            Return _fechacosto
        End Get
        Set(ByVal value As Date)
            _fechacosto = value
        End Set
    End Property
    Public Property stockbodega() As String
        Get
            Return _stockbodega
        End Get
        Set(ByVal value As String)
            _stockbodega = value
        End Set
    End Property
    Public Property impbase() As String
        Get
            Return _impbase
        End Get
        Set(ByVal value As String)
            _impbase = value
        End Set
    End Property
    Public Property impvariable() As String
        Get
            Return _impvariable
        End Get
        Set(ByVal value As String)
            _impvariable = value
        End Set
    End Property
    Public Property exento() As String
        Get
            Return _exento
        End Get
        Set(ByVal value As String)
            _exento = value
        End Set
    End Property
    Public Property existe() As String
        Get
            Return _existe
        End Get
        Set(ByVal value As String)
            _existe = value
        End Set
    End Property
    Public Property talla() As String
        Get
            Return _talla
        End Get
        Set(ByVal value As String)
            _talla = value
        End Set
    End Property

    Public Property color() As String
        Get
            Return _color
        End Get
        Set(ByVal value As String)
            _color = value
        End Set
    End Property
    Public Property caracteristica() As String
        Get
            Return _caracteristica
        End Get
        Set(ByVal value As String)
            _caracteristica = value
        End Set
    End Property

    Public Property codColor() As String
        Get
            Return _codColor
        End Get
        Set(ByVal value As String)
            _codColor = value
        End Set
    End Property
    Public Property descripcionColor() As String
        Get
            Return _descripcionColor
        End Get
        Set(ByVal value As String)
            _descripcionColor = value
        End Set
    End Property
    Public Property sistema() As String
        Get
            Return _sistema
        End Get
        Set(ByVal value As String)
            _sistema = value
        End Set
    End Property
    Public Property codTalla() As String
        Get
            Return _codTalla
        End Get
        Set(ByVal value As String)
            _codTalla = value
        End Set
    End Property
    Public Property descripcionTalla() As String
        Get
            Return _descripcionTalla
        End Get
        Set(ByVal value As String)
            _descripcionTalla = value
        End Set
    End Property
    Public Property colornuevo() As Integer
        Get
            Return _colornuevo
        End Get
        Set(ByVal value As Integer)
            _colornuevo = value
        End Set
    End Property
    Public Property tallanuevo() As Integer
        Get
            Return _tallanuevo
        End Get
        Set(ByVal value As Integer)
            _tallanuevo = value
        End Set
    End Property
    Public Property codCaracteristica() As String
        Get
            Return _codCaracteristica
        End Get
        Set(ByVal value As String)
            _codCaracteristica = value
        End Set
    End Property
    Public Property descripcionCaracteristica() As String
        Get
            Return _descripcionCaracteristica
        End Get
        Set(ByVal value As String)
            _descripcionCaracteristica = value
        End Set
    End Property
    Public Property Caracteristicanuevo() As Integer
        Get
            Return _Caracteristicanuevo
        End Get
        Set(ByVal value As Integer)
            _Caracteristicanuevo = value
        End Set
    End Property
    Public Property codtoma() As Integer
        Get
            Return _codtoma
        End Get
        Set(ByVal value As Integer)
            _codtoma = value
        End Set
    End Property
    Public Property fechatoma() As Date
        Get
            Return _fechatoma
        End Get
        Set(ByVal value As Date)
            _fechatoma = value
        End Set
    End Property
    Public Property usuariotoma() As String
        Get
            Return _usuariotoma
        End Get
        Set(ByVal value As String)
            _usuariotoma = value
        End Set
    End Property
    Public Property codbodtoma() As Integer
        Get
            Return _codbodtoma
        End Get
        Set(ByVal value As Integer)
            _codbodtoma = value
        End Set
    End Property
    Public Property codsuctoma() As Integer
        Get
            Return _codsuctoma
        End Get
        Set(ByVal value As Integer)
            _codsuctoma = value
        End Set
    End Property
    Public Property codbustoma() As String
        Get
            Return _codbustoma
        End Get
        Set(ByVal value As String)
            _codbustoma = value
        End Set
    End Property
    Public Property stockfisicotoma() As Decimal
        Get
            Return _stockfisicotoma
        End Get
        Set(ByVal value As Decimal)
            _stockfisicotoma = value
        End Set
    End Property
    Public Property cierretoma() As Integer
        Get
            Return _cierretoma
        End Get
        Set(ByVal value As Integer)
            _cierretoma = value
        End Set
    End Property
    Public Property idlineatoma() As Integer
        Get
            Return _idlineatoma
        End Get
        Set(ByVal value As Integer)
            _idlineatoma = value
        End Set
    End Property
    Public Property nuevapretoma() As Integer
        Get
            Return _nuevapretoma
        End Get
        Set(ByVal value As Integer)
            _nuevapretoma = value
        End Set
    End Property
    Public Property validaCierre() As Integer
        Get
            Return _validaCierre
        End Get
        Set(ByVal value As Integer)
            _validaCierre = value
        End Set
    End Property
    Public Property glosa() As String
        Get
            Return _glosa
        End Get
        Set(ByVal value As String)
            _glosa = value
        End Set
    End Property
    Public Property stockAlt() As Integer
        Get
            Return _stockAlt
        End Get
        Set(ByVal value As Integer)
            _stockAlt = value
        End Set
    End Property
    Public Property factorAlt() As Decimal
        Get
            Return _factorAlt
        End Get
        Set(ByVal value As Decimal)
            _factorAlt = value
        End Set
    End Property
    Public Property MargenEstatico() As Decimal
        Get
            Return _margenEstatico
        End Get
        Set(ByVal value As Decimal)
            _margenEstatico = value
        End Set
    End Property
    Public Property CodbarType() As Integer
        Get
            Return _codbarType
        End Get
        Set(ByVal value As Integer)
            _codbarType = value
        End Set
    End Property

    Public Property Numlin() As Integer
        Get
            Return _numlin
        End Get
        Set(ByVal value As Integer)
            _numlin = value
        End Set
    End Property
    Public Property TipoToma() As Integer
        Get
            Return _tipoToma
        End Get
        Set(ByVal value As Integer)
            _tipoToma = value
        End Set
    End Property

    Public Property ExentoArt() As Integer
        Get
            Return _exentoArt
        End Get
        Set(ByVal value As Integer)
            _exentoArt = value
        End Set
    End Property
    Public Property SelExento() As Integer
        Get
            Return _selExento
        End Get
        Set(ByVal value As Integer)
            _selExento = value
        End Set
    End Property

    Public Property Restringido() As String
        Get
            Return _restringido
        End Get
        Set(ByVal value As String)
            _restringido = value
        End Set
    End Property
    Public Property Preferente() As String
        Get
            Return _preferente
        End Get
        Set(ByVal value As String)
            _preferente = value
        End Set
    End Property
    Public Property Estadorestringido() As String
        Get
            Return _estadorestringido
        End Get
        Set(ByVal value As String)
            _estadorestringido = value
        End Set
    End Property
    Public Property UltimoPrecioCompra() As Decimal
        Get
            Return _ultimoPrecioCompra
        End Get
        Set(ByVal value As Decimal)
            _ultimoPrecioCompra = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True when InvArticulos has at least one row. TOP(1) limits the read to a single row.
    ''' A Nothing reader is treated as an empty table, and the connection is closed in either case.
    ''' </summary>
    Public Function ConArt() As Boolean
        Dim sql As String = "SELECT top(1) * FROM InvArticulos "
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        Dim _res As Boolean = False
        If Not IsNothing(dr) Then
            If dr.Read() Then
                _res = True
            Else
                _res = False
            End If
            dr.Close()
        End If
        _bd.CerrarBD()
        Return _res
    End Function


    ''' <summary>
    ''' Runs sp_invBusca_Articulo with the current codbus and returns True if the procedure's first
    ''' result has any row. The quote in the SQL is not escaped, so a codbus containing ' breaks the
    ''' statement.
    ''' </summary>
    Public Function ArtEnUso() As Boolean
        Dim sql As String = "exec sp_invBusca_Articulo "
        sql = sql & "'" & _codbus & "'"

        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            ArtEnUso = True
        Else
            ArtEnUso = False
        End If
        dr.Close()
    End Function
    ''' <summary>
    ''' Looks up an article by barcode (escaped through Comillas) and copies its name and codbus.
    ''' Without ORDER BY, if several articles share the barcode, the reader's first row wins.
    ''' _isondatabase is left untouched.
    ''' </summary>
    Public Function LeerBarra() As Boolean
        Dim sql As String = " SELECT nomart,codbus FROM InvArticulos WHERE "
        sql = sql & "  codbar = '" & Comillas(_codbar) & "'"

        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)

        If dr.Read() Then

            If Not IsDBNull(dr.Item("nomart")) Then _nomart = dr.Item("nomart")
            If Not IsDBNull(dr.Item("codbus")) Then _codbus = dr.Item("codbus")
            LeerBarra = True
        Else
            LeerBarra = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Mode 3 of sp_invArticulo_Leer with the warehouse number fills codes, names, unit, general
    ''' stock, cost, stock-control flag, cost date and that warehouse's stock. _stockbodega is reset
    ''' to "0" first, so a miss or a NULL stockbodega reports zero instead of the previous article's
    ''' figure.
    ''' </summary>
    Function LeerStockCosto(Optional ByVal stock As Boolean = False, Optional bodega As Integer = 0) As Boolean
        Dim sql As String = " sp_invArticulo_Leer 3,'" & _codbus & "',1," & bodega
        Dim dr As SqlClient.SqlDataReader

        dr = _bd.obtenerDatos(sql)
        _stockbodega = 0
        If dr.Read() Then
            If Not IsDBNull(dr.Item("codfam")) Then _codfam = dr.Item("codfam")
            If Not IsDBNull(dr.Item("codsub")) Then _codsub = dr.Item("codsub")
            If Not IsDBNull(dr.Item("codart")) Then _codart = dr.Item("codart")
            If Not IsDBNull(dr.Item("codbar")) Then _codbar = dr.Item("codbar")
            If Not IsDBNull(dr.Item("nomart")) Then _nomart = dr.Item("nomart")
            If Not IsDBNull(dr.Item("nomart2")) Then _nomart2 = dr.Item("nomart2")
            If Not IsDBNull(dr.Item("coduni")) Then _coduni = dr.Item("coduni")
            If Not IsDBNull(dr.Item("stogen")) Then _stogen = dr.Item("stogen")
            If Not IsDBNull(dr.Item("costo")) Then _costo = dr.Item("costo")
            If Not IsDBNull(dr.Item("controlstock")) Then _controlstock = dr.Item("controlstock")
            If Not IsDBNull(dr.Item("fechacosto")) Then
                _fechacosto = dr.Item("fechacosto")
            Else
                fechacosto = DateSerial(1900, 1, 1)
            End If
            ' The name is checked as "stockBodega" but read as "stockbodega". SqlDataReader falls
            ' back to a case-insensitive name match, so both refer to the same column.
            If Not IsDBNull(dr.Item("stockBodega")) Then _stockbodega = dr.Item("stockbodega")
            _isondatabase = True
            LeerStockCosto = True
        Else
            _isondatabase = False
            LeerStockCosto = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Full article read through mode 0 of sp_invArticulo_Leer. The stock flag becomes the third
    ''' argument, 1 or 0. Each column is copied only when not NULL, so a NULL column keeps whatever
    ''' the field held before. Reusing one instance for a second article can therefore carry values
    ''' over from the first.
    ''' </summary>
    Function Leer(Optional ByVal stock As Boolean = False) As Boolean

        Dim sql As String
        If stock Then
            sql = " sp_invArticulo_Leer 0,'" & _codbus & "',1"
        Else
            sql = " sp_invArticulo_Leer 0,'" & _codbus & "',0"
        End If

        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)

        If dr.Read() Then
            If Not IsDBNull(dr.Item("codfam")) Then _codfam = dr.Item("codfam")
            If Not IsDBNull(dr.Item("codsub")) Then _codsub = dr.Item("codsub")
            If Not IsDBNull(dr.Item("codart")) Then _codart = dr.Item("codart")
            If Not IsDBNull(dr.Item("codbar")) Then _codbar = dr.Item("codbar")
            If Not IsDBNull(dr.Item("nomart")) Then _nomart = dr.Item("nomart")
            If Not IsDBNull(dr.Item("nomart2")) Then _nomart2 = dr.Item("nomart2")
            If Not IsDBNull(dr.Item("coment")) Then _coment = dr.Item("coment")
            If Not IsDBNull(dr.Item("monori")) Then _monori = dr.Item("monori")
            ' Goes straight into the Decimal field. Grabar later writes it through ToString, with
            ' the comma replaced.
            If Not IsDBNull(dr.Item("margenEstatico")) Then _margenEstatico = (dr.Item("margenEstatico"))
            If Not IsDBNull(dr.Item("precio")) Then _precio = dr.Item("precio")
            If Not IsDBNull(dr.Item("comision")) Then Comision = (dr.Item("comision"))
            If Not IsDBNull(dr.Item("codalt")) Then _codalt = dr.Item("codalt")
            If Not IsDBNull(dr.Item("codbus")) Then _codbus = dr.Item("codbus")
            If Not IsDBNull(dr.Item("coduni")) Then _coduni = dr.Item("coduni")
            If Not IsDBNull(dr.Item("medalt")) Then _medalt = dr.Item("medalt")
            If Not IsDBNull(dr.Item("stomin")) Then _stomin = dr.Item("stomin")
            If Not IsDBNull(dr.Item("stomax")) Then _stomax = dr.Item("stomax")
            If Not IsDBNull(dr.Item("stogen")) Then _stogen = dr.Item("stogen")
            If Not IsDBNull(dr.Item("faccon")) Then _faccon = dr.Item("faccon")
            If Not IsDBNull(dr.Item("costo")) Then _costo = dr.Item("costo")
            If Not IsDBNull(dr.Item("salini")) Then _salini = dr.Item("salini")
            If Not IsDBNull(dr.Item("saldo")) Then _saldo = dr.Item("saldo")
            If Not IsDBNull(dr.Item("proced")) Then _proced = dr.Item("proced")
            If Not IsDBNull(dr.Item("ubiinv1")) Then _ubiinv1 = dr.Item("ubiinv1")
            If Not IsDBNull(dr.Item("ubiinv2")) Then _ubiinv2 = dr.Item("ubiinv2")
            If Not IsDBNull(dr.Item("ubiinv3")) Then _ubiinv3 = dr.Item("ubiinv3")
            If Not IsDBNull(dr.Item("ubiinv6")) Then _ubiinv6 = dr.Item("ubiinv6")
            If Not IsDBNull(dr.Item("ubiinv5")) Then _ubiinv5 = dr.Item("ubiinv5")
            If Not IsDBNull(dr.Item("ubiinv4")) Then _ubiinv4 = dr.Item("ubiinv4")
            If Not IsDBNull(dr.Item("imp_adi")) Then _imp_adi = dr.Item("imp_adi")
            If Not IsDBNull(dr.Item("abruni")) Then _abruni = dr.Item("abruni")
            If Not IsDBNull(dr.Item("controlstock")) Then _controlstock = dr.Item("controlstock")
            If Not IsDBNull(dr.Item("validastock")) Then _validastock = dr.Item("validastock")
            If Not IsDBNull(dr.Item("validastocknp")) Then _validastockNP = dr.Item("validastocknp")
            If Not IsDBNull(dr.Item("activo")) Then _activo = dr.Item("activo")
            If Not IsDBNull(dr.Item("preciovar")) Then _preciovar = dr.Item("preciovar")
            If Not IsDBNull(dr.Item("balanza")) Then _balanza = dr.Item("balanza")
            If Not IsDBNull(dr.Item("compuesto")) Then _compuesto = dr.Item("compuesto")
            If Not IsDBNull(dr.Item("fechaing")) Then _fechaing = dr.Item("fechaing")
            If Not IsDBNull(dr.Item("editadesc")) Then _editadesc = dr.Item("editadesc")
            ' NULL cost dates get the same DateSerial value as in LeerStockCosto, so both readers
            ' leave an identical marker.
            If Not IsDBNull(dr.Item("fechacosto")) Then
                _fechacosto = dr.Item("fechacosto")
            Else
                _fechacosto = DateSerial(1900, 1, 1)
            End If

            If Not IsDBNull(dr.Item("impbase")) Then _impbase = dr.Item("impbase")
            If Not IsDBNull(dr.Item("impvariable")) Then _impvariable = dr.Item("impvariable")
            If Not IsDBNull(dr.Item("exento")) Then _exento = dr.Item("exento")
            If Not IsDBNull(dr.Item("sistema")) Then _sistema = dr.Item("sistema")
            If Not IsDBNull(dr.Item("talla")) Then _talla = dr.Item("talla")
            If Not IsDBNull(dr.Item("color")) Then _color = dr.Item("color")
            If Not IsDBNull(dr.Item("caracteristica")) Then _caracteristica = dr.Item("caracteristica")
            ' factorUniAlt is stored through the factorAlt property. Grabar writes it back to
            ' factorUniAlt using F2_FormattedValue.
            If Not IsDBNull(dr.Item("factorUniAlt")) Then factorAlt = dr.Item("factorUniAlt")
            If Not IsDBNull(dr.Item("codbarType")) Then _codbarType = dr.Item("codbarType")

            If Not IsDBNull(dr.Item("exentoArt")) Then _exentoArt = dr.Item("exentoArt")

            If Not IsDBNull(dr.Item("selExento")) Then _selExento = dr.Item("selExento")

            If Not IsDBNull(dr.Item("restringido")) Then _restringido = dr.Item("restringido")
            If Not IsDBNull(dr.Item("preferente")) Then _preferente = dr.Item("preferente")
            If Not IsDBNull(dr.Item("estadorestringido")) Then _estadorestringido = dr.Item("estadorestringido")
            If Not IsDBNull(dr.Item("ultimoPrecioCompra")) Then _ultimoPrecioCompra = dr.Item("ultimoPrecioCompra")
            _isondatabase = True
            Leer = True
        Else
            _isondatabase = False
            Leer = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function


    ''' <summary>
    ''' Mode 1 of sp_invArticulo_Leer, using the codigo argument or, when it is empty, codigobus. It
    ''' copies fewer columns than Leer: it adds codunipro but skips margenEstatico, ubiinv4-6,
    ''' fechaing, editadesc, fechacosto, talla, color, caracteristica, factorUniAlt and the
    ''' exemption and restriction fields, which keep their prior values.
    ''' </summary>
    Function LeerBus(Optional ByVal codigo As String = "") As Boolean

        Dim sql As String
        If codigo = "" Then
            sql = " sp_invArticulo_Leer 1,'" & codigobus & "'"
        Else

            sql = " sp_invArticulo_Leer 1,'" & codigo & "'"

        End If
        ' Cleared before the query so a miss leaves "0"; only a returned row sets "1".
        _existe = 0
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)

        If dr.Read() Then
            _existe = 1
            ' codbus is copied here and again a few lines down. Both copies take the same value
            ' from the row.
            If Not IsDBNull(dr.Item("codbus")) Then _codbus = dr.Item("codbus")
            If Not IsDBNull(dr.Item("codfam")) Then _codfam = dr.Item("codfam")
            If Not IsDBNull(dr.Item("codsub")) Then _codsub = dr.Item("codsub")
            If Not IsDBNull(dr.Item("codart")) Then _codart = dr.Item("codart")
            If Not IsDBNull(dr.Item("codbar")) Then _codbar = dr.Item("codbar")
            If Not IsDBNull(dr.Item("nomart")) Then _nomart = dr.Item("nomart")
            If Not IsDBNull(dr.Item("nomart2")) Then _nomart2 = dr.Item("nomart2")
            If Not IsDBNull(dr.Item("coment")) Then _coment = dr.Item("coment")
            If Not IsDBNull(dr.Item("monori")) Then _monori = dr.Item("monori")
            If Not IsDBNull(dr.Item("precio")) Then _precio = dr.Item("precio")
            If Not IsDBNull(dr.Item("comision")) Then Comision = dr.Item("comision")
            If Not IsDBNull(dr.Item("codalt")) Then _codalt = dr.Item("codalt")
            If Not IsDBNull(dr.Item("codbus")) Then _codbus = dr.Item("codbus")
            If Not IsDBNull(dr.Item("coduni")) Then _coduni = dr.Item("coduni")
            If Not IsDBNull(dr.Item("codunipro")) Then _codunipro = dr.Item("codunipro")
            If Not IsDBNull(dr.Item("medalt")) Then _medalt = dr.Item("medalt")
            If Not IsDBNull(dr.Item("stomin")) Then _stomin = dr.Item("stomin")
            If Not IsDBNull(dr.Item("stomax")) Then _stomax = dr.Item("stomax")
            If Not IsDBNull(dr.Item("stogen")) Then _stogen = dr.Item("stogen")
            If Not IsDBNull(dr.Item("faccon")) Then _faccon = dr.Item("faccon")
            If Not IsDBNull(dr.Item("costo")) Then _costo = dr.Item("costo")
            If Not IsDBNull(dr.Item("salini")) Then _salini = dr.Item("salini")
            If Not IsDBNull(dr.Item("saldo")) Then _saldo = dr.Item("saldo")
            If Not IsDBNull(dr.Item("proced")) Then _proced = dr.Item("proced")
            If Not IsDBNull(dr.Item("ubiinv1")) Then _ubiinv1 = dr.Item("ubiinv1")
            If Not IsDBNull(dr.Item("ubiinv2")) Then _ubiinv2 = dr.Item("ubiinv2")
            If Not IsDBNull(dr.Item("ubiinv3")) Then _ubiinv3 = dr.Item("ubiinv3")
            If Not IsDBNull(dr.Item("imp_adi")) Then _imp_adi = dr.Item("imp_adi")
            If Not IsDBNull(dr.Item("abruni")) Then _abruni = dr.Item("abruni")
            If Not IsDBNull(dr.Item("controlstock")) Then _controlstock = dr.Item("controlstock")
            If Not IsDBNull(dr.Item("validastock")) Then _validastock = dr.Item("validastock")
            If Not IsDBNull(dr.Item("validastocknp")) Then _validastockNP = dr.Item("validastocknp")
            If Not IsDBNull(dr.Item("preciovar")) Then _preciovar = dr.Item("preciovar")
            If Not IsDBNull(dr.Item("balanza")) Then _balanza = dr.Item("balanza")
            If Not IsDBNull(dr.Item("compuesto")) Then _compuesto = dr.Item("compuesto")
            If Not IsDBNull(dr.Item("activo")) Then _activo = dr.Item("activo")
            If Not IsDBNull(dr.Item("impbase")) Then _impbase = dr.Item("impbase")
            If Not IsDBNull(dr.Item("impvariable")) Then _impvariable = dr.Item("impvariable")
            If Not IsDBNull(dr.Item("exento")) Then _exento = dr.Item("exento")
            If Not IsDBNull(dr.Item("codbarType")) Then _codbarType = dr.Item("codbarType")
            _isondatabase = True
            LeerBus = True
        Else
            _isondatabase = False
            LeerBus = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Returns True when order document numNP (coddoc 2 in cotNotaPedidoDetalle) has a line for
    ''' this article. _codbus is placed in the SQL without quotes, so it must be text SQL reads as a
    ''' number. Because the method overwrites _isondatabase, a Grabar right after it follows this
    ''' result, not the article read.
    ''' </summary>
    Function LeerBusNP(ByVal numNP As Long) As Boolean
        Dim sql As String = "   SELECT [coddoc]"
        sql &= " ,[numdoc]"
        sql &= " ,[numlin]"
        sql &= " ,[cod_articulo]"
        sql &= " FROM [cotNotaPedidoDetalle]"
        sql &= " WHERE cod_articulo = " & _codbus
        sql &= " AND coddoc=2"
        sql &= " AND numdoc = " & numNP

        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            _isondatabase = True
            LeerBusNP = True
        Else
            _isondatabase = False
            LeerBusNP = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Saves the article, updating when _isondatabase is True and inserting otherwise. Numeric
    ''' values are concatenated as text with decimal commas swapped for points. The result is
    ''' EjecutarSQL's answer, and only success marks the row as stored.
    ''' </summary>
    Public Function Grabar() As Boolean
        ' Blank or non-numeric cost and opening balance become "0". Without this, the INSERT would
        ' get an empty or invalid number in those positions.
        If Not IsNumeric(_costo) Then
            _costo = 0
        End If
        If Not IsNumeric(_salini) Then
            _salini = 0
        End If

        Dim sql As String
        If _isondatabase Then
            ' The UPDATE is keyed on codfam, codsub and codart. costo, stogen, the three key
            ' columns, codbus and the audit columns are not in the SET list, so an update leaves
            ' their stored values unchanged.
            sql = " UPDATE InvArticulos "
            sql = sql & " SET    codbar  = '" & Comillas(_codbar) & "'"
            sql = sql & "       ,nomart  = '" & _nomart & "'"
            sql = sql & "       ,nomart2  = '" & _nomart2 & "'"
            sql = sql & "       ,coment  = '" & _coment & "'"
            sql = sql & "       ,monori  =  " & _monori
            ' Decimal.ToString follows the current culture. In a comma culture, 12.5 prints as
            ' "12,5", and the Replace gives "12.5", which SQL accepts as a number.
            sql = sql & "       ,margenEstatico  =  " & _margenEstatico.ToString.Replace(",", ".")
            sql = sql & "       ,coduni  =  " & _coduni
            sql = sql & "       ,codunipro  =  " & _codunipro
            sql = sql & "       ,precio  =  " & _precio.Replace(",", ".")
            sql = sql & "       ,comision  =  " & Comision.ToString.Replace(",", ".")
            sql = sql & "       ,medalt  =  " & _medalt
            sql = sql & "       ,faccon  =  " & _faccon.Replace(",", ".")
            sql = sql & "       ,codalt  = '" & Comillas(_codalt) & "'"
            sql = sql & "       ,stomin  =  " & _stomin.Replace(",", ".")
            sql = sql & "       ,stomax  =  " & _stomax.Replace(",", ".")
            sql = sql & "       ,salini  =  " & _salini.Replace(",", ".")
            sql = sql & "       ,proced  =  " & _proced
            sql = sql & "       ,ubiinv1 = '" & _ubiinv1 & "'"
            sql = sql & "       ,ubiinv2 = '" & _ubiinv2 & "'"
            sql = sql & "       ,ubiinv3 = '" & _ubiinv3 & "'"
            sql = sql & "       ,ubiinv4 = '" & _ubiinv4 & "'"
            sql = sql & "       ,ubiinv5 = '" & _ubiinv5 & "'"
            sql = sql & "       ,ubiinv6 = '" & _ubiinv6 & "'"
            sql = sql & "       ,imp_adi  =  " & _imp_adi.Replace(",", ".")
            ' preciovar, balanza, compuesto and activo go in unquoted, so they must hold numeric
            ' text such as "0" or "1"; an empty value leaves a gap in the SET list.
            sql = sql & "       ,preciovar  =  " & _preciovar
            sql = sql & "       ,balanza  =  " & _balanza
            sql = sql & "       ,compuesto  =  " & _compuesto
            sql = sql & "       ,activo  =  " & _activo
            sql = sql & "       ,fechaing = '" & Comillas(_fechaing) & "'"
            sql = sql & "       ,editadesc = '" & Comillas(_editadesc) & "'"
            sql = sql & "       ,impvariable  =  " & _impvariable.Replace(",", ".")
            sql = sql & "       ,impbase  =  " & _impbase.Replace(",", ".")
            sql = sql & "       ,sistema  =  '" & Comillas(_sistema) & "'"
            sql = sql & "       ,talla = '" & _talla & "'"
            sql = sql & "       ,color = '" & _color & "'"
            sql = sql & "       ,caracteristica = '" & _caracteristica & "'"
            ' F2_FormattedValue comes from the imported PrixusUtiles.DefaultValuesExtensions and
            ' supplies the text for factorUniAlt.
            sql = sql & "       ,factorUniAlt = " & _factorAlt.F2_FormattedValue
            sql = sql & "       ,codbarType = " & _codbarType.ToString()
            sql = sql & "       ,ultimoPrecioCompra = " & _ultimoPrecioCompra.ToString.Replace(",", ".")

            sql = sql & " WHERE "
            sql = sql & "     codfam = '" & Comillas(_codfam) & "'"
            sql = sql & " AND codsub = '" & Comillas(_codsub) & "'"
            sql = sql & " AND codart = '" & Comillas(_codart) & "'"
        Else
            ' The INSERT column list and the VALUES list are built separately. A column added to
            ' one must be added to the other at the same position, or every later value shifts
            ' into the wrong column.
            sql = " INSERT INTO InvArticulos ("
            sql = sql & "codfam"
            sql = sql & ",codsub"
            sql = sql & ",codart"
            sql = sql & ",codbar"
            sql = sql & ",nomart"
            sql = sql & ",nomart2"
            sql = sql & ",coment"
            sql = sql & ",monori"
            sql = sql & ",coduni"
            sql = sql & ",codunipro"
            sql = sql & ",precio"
            sql = sql & ",comision"
            sql = sql & ",medalt"
            sql = sql & ",faccon"
            sql = sql & ",codalt"
            sql = sql & ",stomin"
            sql = sql & ",stomax"
            sql = sql & ",stogen"
            sql = sql & ",costo"
            sql = sql & ",salini"
            sql = sql & ",proced"
            sql = sql & ",ubiinv1"
            sql = sql & ",ubiinv2"
            sql = sql & ",ubiinv3"
            sql = sql & ",ubiinv4"
            sql = sql & ",ubiinv5"
            sql = sql & ",ubiinv6"
            sql = sql & ", loging"
            sql = sql & ", fecing"
            sql = sql & ", logmod"
            sql = sql & ", fecmod"
            sql = sql & ", imp_adi"
            sql = sql & ", preciovar"
            sql = sql & ", balanza"
            sql = sql & ", compuesto"
            sql = sql & ", activo"
            sql = sql & ",fechaing"
            sql = sql & ",editadesc"
            sql = sql & ",impvariable"
            sql = sql & ",impbase "
            sql = sql & ",sistema "
            sql = sql & ",talla "
            sql = sql & ",color "
            sql = sql & ",caracteristica "
            sql = sql & ",factorUniAlt "
            sql = sql & ",codbarType "
            sql = sql & ",ultimoPrecioCompra"
            sql = sql & ")"
            sql = sql & " VALUES ( "
            sql = sql & " '" & Comillas(_codfam) & "'"
            sql = sql & ",'" & Comillas(_codsub) & "'"
            sql = sql & ",'" & Comillas(_codart) & "'"
            sql = sql & ",'" & Comillas(_codbar) & "'"
            sql = sql & ",'" & _nomart & "'"
            sql = sql & ",'" & _nomart2 & "'"
            sql = sql & ",'" & _coment & "'"
            sql = sql & "," & _monori
            sql = sql & "," & _coduni
            sql = sql & "," & _codunipro
            ' The "0" prefix makes empty text a valid number and leaves real numbers unchanged:
            ' "12.5" becomes "012.5", which SQL reads as 12.5, and Nothing (through ?.) or ""
            ' becomes 0. The same prefix is used for faccon, stock limits, cost, opening balance,
            ' proced, imp_adi and activo.
            sql = sql & ",0" & _precio?.Replace(",", ".")
            sql = sql & "," & Comision.ToString.Replace(",", ".")
            sql = sql & "," & _medalt
            sql = sql & ",0" & _faccon.Replace(",", ".")
            sql = sql & ",'" & Comillas(_codalt) & "'"
            sql = sql & ",0" & _stomin.Replace(",", ".")
            sql = sql & ",0" & _stomax.Replace(",", ".")
            sql = sql & ",0" & _stogen.Replace(",", ".")
            sql = sql & ",0" & _costo.Replace(",", ".")
            sql = sql & ",0" & _salini.Replace(",", ".")
            sql = sql & ",0" & _proced
            sql = sql & ",'" & _ubiinv1 & "'"
            sql = sql & ",'" & _ubiinv2 & "'"
            sql = sql & ",'" & _ubiinv3 & "'"
            sql = sql & ",'" & _ubiinv4 & "'"
            sql = sql & ",'" & _ubiinv5 & "'"
            sql = sql & ",'" & _ubiinv6 & "'"
            ' The current login_id is written as both creator and last modifier, and GETDATE()
            ' fills both timestamps on the server.
            sql = sql & ",'" & login_id & "'"
            sql = sql & ", GETDATE()"
            sql = sql & ",'" & login_id & "'"
            sql = sql & ", GETDATE()"

            sql = sql & ",0" & _imp_adi.Replace(",", ".")
            sql = sql & "," & _preciovar
            sql = sql & "," & _balanza
            sql = sql & "," & _compuesto
            sql = sql & ",0" & _activo
            ' Goes through the fechaing property, which returns the same _fechaing the UPDATE
            ' branch uses.
            sql = sql & ",'" & Comillas(fechaing) & "'"
            sql = sql & "," & _editadesc

            sql = sql & "," & _impvariable.Replace(",", ".")
            sql = sql & "," & _impbase.Replace(",", ".")
            sql = sql & ",'" & Comillas(_sistema) & "'"
            sql = sql & ",'" & _talla & "'"
            sql = sql & ",'" & _color & "'"
            sql = sql & ",'" & _caracteristica & "'"
            sql = sql & "," & _factorAlt.F2_FormattedValue
            sql = sql & "," & _codbarType.ToString()

            sql = sql & "," & _ultimoPrecioCompra.ToString.Replace(",", ".")
            sql = sql & ")"
        End If
        ' Setting the flag only on success means a failed insert is attempted again as an INSERT
        ' on the next call, and a successful one turns later calls into UPDATEs.
        Grabar = _bd.EjecutarSQL(sql, False, True)
        If Grabar Then _isondatabase = True
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Deletes the loaded article, but only if _isondatabase says it was found. The method returns
    ''' True once the DELETE has been issued, regardless of the value EjecutarSQL returns.
    ''' </summary>
    Function Borrar() As Boolean
        Dim res As Boolean

        res = False

        If _isondatabase Then
            Dim sql As String
            sql = " DELETE InvArticulos WHERE "
            ' With a non-empty codart the row is matched on the full family, subfamily and article
            ' key. Otherwise it is matched on the barcode alone.
            If _codart <> "" Then
                sql = sql & "     codart = '" & Comillas(_codart) & "'"
                sql = sql & " and codfam = '" & Comillas(_codfam) & "'"
                sql = sql & " and codsub = '" & Comillas(_codsub) & "'"
            ElseIf _codbar <> "" Then
                sql = sql & " codbar = '" & Comillas(_codbar) & "'"
            End If
            _bd.EjecutarSQL(sql, False, True)
            res = True
        End If
        ' Cleared whether or not a delete ran, so the next Grabar on this instance inserts.
        _isondatabase = False
        Borrar = res
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Asks sp_InvArticulo_Uso for usage counts of codigobus. It returns one bullet line for each
    ''' area with a positive count, or "" when none is used. For example, TOTVEN 3, TOTCOT 0 and
    ''' TOTINV 1 give "* Sistema de Ventas" and "* Sistema de Inventario", each ending in vbCrLf.
    ''' </summary>
    Function Uso() As String
        Dim sql As String
        Dim msg As String = ""
        sql = "exec sp_InvArticulo_Uso '" & codigobus & "'"
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.HasRows Then
            If dr.Read() Then

                ' CInt turns each count column into an Integer before the comparison. A NULL count
                ' would raise here, because DBNull cannot be converted.
                If CInt(dr.Item("TOTVEN")) > 0 Then msg += "* Sistema de Ventas" & vbCrLf
                If CInt(dr.Item("TOTCOT")) > 0 Then msg += "* Cotizaciones" & vbCrLf
                If CInt(dr.Item("TOTINV")) > 0 Then msg += "* Sistema de Inventario" & vbCrLf
            End If
        End If
        dr.Close()
        _bd.CerrarBD()
        Return msg
    End Function

    ''' <summary>
    ''' Reads the highest codart in the current family and subfamily, for example to derive the next
    ''' code. MAX without GROUP BY always returns one row, so Read succeeds even for an empty
    ''' subfamily. In that case codart is NULL, _codart keeps its value, and _isondatabase still
    ''' becomes True.
    ''' </summary>
    Function Leer_Max_Articulo() As Boolean
        Dim sql As String = " SELECT max(codart) as codart FROM InvArticulos WHERE "
        sql = sql & "    codfam = '" & codfam & "'"
        sql = sql & "AND codsub= '" & codsub & "'"

        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)

        If dr.Read() Then
            If Not IsDBNull(dr.Item("codart")) Then _codart = dr.Item("codart")
            _isondatabase = True
            Leer_Max_Articulo = True
        Else
            _isondatabase = False
            Leer_Max_Articulo = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Checks whether InvToma already has a count for this codbus, warehouse and day, and sets
    ''' _isondatabase so that Grabar_Toma updates or inserts. Only the date part of fecha_toma is
    ''' compared.
    ''' </summary>
    Function LeerToma() As Boolean
        Dim sql As String = " SELECT * FROM InvToma WHERE "
        sql = sql & "     codbus = '" & _codbus & "'"
        sql = sql & "    AND bodega = " & _bod_toma
        sql = sql & "    AND CONVERT(DATE,fecha_toma) = '" & _fec_toma & "'"

        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            _isondatabase = True
            LeerToma = True
        Else
            _isondatabase = False
            LeerToma = False
        End If
        dr.Close()
    End Function

    ''' <summary>
    ''' Writes the logical and physical stock for one article, warehouse and day into InvToma. It
    ''' updates when LeerToma found the row and inserts otherwise. It returns True without looking
    ''' at EjecutarSQL's result, then sets the flag so a repeated call on the same day updates.
    ''' </summary>
    Public Function Grabar_Toma() As Boolean

        Dim sql As String
        If _isondatabase Then
            sql = " UPDATE InvToma "
            sql = sql & " SET    stock_logico  = '" & _stock_logico.Replace(",", ".") & "'"
            sql = sql & "       ,stock_fisico  = '" & _stock_fisico.Replace(",", ".") & "'"
            sql = sql & " WHERE "
            sql = sql & "     codbus = '" & _codbus & "'"
            sql = sql & "     AND bodega= '" & _bod_toma & "'"
            sql = sql & "     AND CONVERT(DATE,fecha_toma) = '" & _fec_toma & "'"
        Else
            sql = " INSERT INTO InvToma ("
            sql = sql & "fecha_toma"
            sql = sql & ",codbus"
            sql = sql & ",stock_logico"
            sql = sql & ",stock_fisico"
            sql = sql & ",bodega"
            sql = sql & ")"
            sql = sql & " VALUES ( "
            sql = sql & " '" & _fec_toma & "'"
            sql = sql & ",'" & _codbus & "'"
            sql = sql & ",'" & _stock_logico.Replace(",", ".") & "'"
            sql = sql & ",'" & _stock_fisico.Replace(",", ".") & "'"
            sql = sql & "," & _bod_toma
            sql = sql & ")"
        End If
        _bd.EjecutarSQL(sql, False, True)
        _isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Stamps this article's count rows in InvCierreToma with a document number: tipodoc 2 for
    ''' folio_con and tipodoc 4 for folio_dev. An empty folio skips its step. Only rows still at
    ''' documento 0 are touched, so when both folios are given, the second update reaches only rows
    ''' the first did not stamp.
    ''' </summary>
    Function Actualiza_Toma(ByVal folio_con As String, ByVal folio_dev As String) As Boolean
        Dim sql As String
        Dim res As Boolean

        res = True
        If folio_con <> "" Then

            sql = " UPDATE InvCierreToma "
            sql = sql & " SET  tipodoc=2 , Documento  = " & folio_con
            sql = sql & "    WHERE "
            sql = sql & "    bodega= '" & _bod_toma & "'"
            sql = sql & "    AND documento = 0 "
            sql = sql & "    AND codbus = '" & _codbus & "'"
            sql = sql & "    AND CONVERT(DATE,fecha_toma) = '" & _fec_toma & "'"
            res = _bd.EjecutarSQL(sql, False, True)
        End If

        If folio_dev <> "" Then

            sql = " UPDATE InvCierreToma "
            sql = sql & " SET tipodoc=4 , Documento  = " & folio_dev
            sql = sql & "    WHERE "
            sql = sql & "    bodega= '" & _bod_toma & "'"
            sql = sql & "    AND documento = 0 "
            sql = sql & "    AND codbus = '" & _codbus & "'"
            sql = sql & "    AND CONVERT(DATE,fecha_toma) = '" & _fec_toma & "'"

            ' The EjecutarSQL call sits on the left of AndAlso, so it always runs. The method
            ' returns False if either update failed.
            res = _bd.EjecutarSQL(sql, False, True) AndAlso res
        End If
        Return res
    End Function

    ''' <summary>
    ''' Removes every unstamped (documento 0) InvToma row of the warehouse and day for all articles,
    ''' not just the current codbus. It always returns True.
    ''' </summary>
    Public Function Limpiar_Toma() As Boolean
        Dim sql As String = " DELETE FROM InvToma"
        sql = sql & " WHERE "
        sql = sql & " bodega= '" & _bod_toma & "'"
        sql = sql & " AND documento = 0 "
        sql = sql & " AND CONVERT(DATE,fecha_toma) = '" & _fec_toma & "'"

        _bd.EjecutarSQL(sql, False, True)
        _isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Finds the first article whose codalt matches and copies its codes, name, unit and cost.
    ''' _isondatabase is not changed, so a following Grabar acts on the earlier lookup's result.
    ''' </summary>
    Function LeerAlternativo() As Boolean
        Dim sql As String = " SELECT TOP 1 * FROM InvArticulos WHERE "
        sql = sql & "  codalt = '" & _codalt & "'"

        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)

        If dr.Read() Then
            If Not IsDBNull(dr.Item("codfam")) Then _codfam = dr.Item("codfam")
            If Not IsDBNull(dr.Item("codsub")) Then _codsub = dr.Item("codsub")
            If Not IsDBNull(dr.Item("codart")) Then _codart = dr.Item("codart")
            If Not IsDBNull(dr.Item("codbus")) Then _codbus = dr.Item("codbus")
            If Not IsDBNull(dr.Item("nomart")) Then _nomart = dr.Item("nomart")
            If Not IsDBNull(dr.Item("coduni")) Then _coduni = dr.Item("coduni")
            If Not IsDBNull(dr.Item("costo")) Then _costo = dr.Item("costo")
            LeerAlternativo = True
        Else
            LeerAlternativo = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Returns True when another article (a different codbus) already uses this alternative code in
    ''' invArticulosAlt. On a hit, _codbus is overwritten with that other article's code, so a
    ''' caller needing its own code must keep a copy first.
    ''' </summary>
    Function CodigoAlternativoenUso() As Boolean
        Dim sql As String = " SELECT top 1 codbus,codalt FROM invArticulosAlt WHERE codalt = '" & _codalt & "'"
        sql &= " AND codbus <> '" & _codbus & "'"
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            If Not IsDBNull(dr.Item("codbus")) Then _codbus = dr.Item("codbus")
            CodigoAlternativoenUso = True
        Else
            CodigoAlternativoenUso = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function


    ''' <summary>
    ''' Same check as CodigoAlternativoenUso but for the barcode in invArticulos. On a hit, _codbus
    ''' likewise becomes the other article's code.
    ''' </summary>
    Function CodigoBarraenUso() As Boolean
        Dim res As Boolean = False
        Dim sql As String = " SELECT top 1 codbar,codbus FROM invArticulos WHERE codbar = '" & _codbar & "'"
        sql &= " AND codbus <> '" & _codbus & "'"
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            If Not IsDBNull(dr.Item("codbus")) Then _codbus = dr.Item("codbus")
            CodigoBarraenUso = True
        Else
            CodigoBarraenUso = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Looks for an invArticulos row whose codbus equals the current _codalt but differs from the
    ''' current _codbus. On a hit, _codbus takes that row's code.
    ''' </summary>
    Function CodigoBusEnUso() As Boolean
        Dim res As Boolean = False
        Dim sql As String = " SELECT top 1 codbar,codbus FROM invArticulos WHERE codbus = '" & _codalt & "'"
        sql &= " AND codbus <> '" & _codbus & "'"
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            If Not IsDBNull(dr.Item("codbus")) Then _codbus = dr.Item("codbus")
            CodigoBusEnUso = True
        Else
            CodigoBusEnUso = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Loads the per-warehouse minimum and maximum from invCritico into _stomin and _stomax. On a
    ''' miss they keep their previous values and the method returns False.
    ''' </summary>
    Function StockCritico(ByVal bodega As Integer) As Boolean
        Dim sql As String

        Dim res As Boolean
        res = False
        sql = " SELECT * from invCritico WHERE codbus = '" & _codbus & "'"
        sql &= " AND codbod = " & bodega
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)

        If dr.Read() Then
            If Not IsDBNull(dr.Item("minimo")) Then _stomin = dr.Item("minimo")
            If Not IsDBNull(dr.Item("maximo")) Then _stomax = dr.Item("maximo")
            res = True
        Else
            res = False
        End If
        dr.Close()
        _bd.CerrarBD()
        Return res
    End Function

    ''' <summary>
    ''' Returns the codgrupo of the article's subfamily, reached by joining on codfam and codsub. It
    ''' returns 0 when the article is missing or the group is NULL, and a missing article also
    ''' clears _isondatabase.
    ''' </summary>
    Function Grupo() As Integer
        Dim sql As String

        Dim res As Integer = 0
        sql = " SELECT  invSubFamilia.codgrupo"
        sql &= " FROM   invArticulos INNER JOIN  invSubFamilia ON invArticulos.codfam = invSubFamilia.codfam AND invArticulos.codsub = invSubFamilia.codsub"
        sql &= " WHERE codbus='" & _codbus & "'"
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)

        If dr.Read() Then
            If Not IsDBNull(dr.Item("codgrupo")) Then res = dr.Item("codgrupo")
        Else
            _isondatabase = False
        End If
        dr.Close()
        _bd.CerrarBD()
        Return res
    End Function


    ''' <summary>
    ''' Totals saltot from invStock into stogen, for one warehouse when bodega is above 0 or for all
    ''' warehouses at 0. SUM always returns a row, so the method returns True even with no stock
    ''' rows; stogen then stays at the "0" set first.
    ''' </summary>
    Function StockGeneral(ByVal bodega As Integer) As Boolean
        Dim sql As String
        stogen = 0
        sql = " SELECT sum([saltot]) AS SALTOT from [invStock] WHERE codbus = '" & _codbus & "'"
        If bodega > 0 Then
            sql = sql & " AND codbod = " & bodega
        End If
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            If Not IsDBNull(dr.Item("saltot")) Then _stogen = dr.Item("saltot")
            StockGeneral = True
        Else
            StockGeneral = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Returns the unit price of the latest purchase line (coddoc 1 in invDetalle) for the given
    ''' code and also stores it in _precio. It returns 0 when there are no such lines. The codbus
    ''' parameter shadows the property of the same name.
    ''' </summary>
    Function UltimoPrecio(ByVal codbus As String) As Decimal
        Dim res As Decimal = 0.0

        Dim sql As String

        ' ROW_NUMBER numbers the lines from newest fecdoc to oldest. For lines dated day 1 and day
        ' 5, the day 5 line gets IDORDEN 1 and is the one selected. Lines sharing the newest
        ' fecdoc are numbered in no fixed order.
        sql = "  SELECT [codbus],[preuni],fecdoc,ROW_NUMBER() OVER(PARTITION BY codbus ORDER BY FECDOC DESC) as IDORDEN "
        sql &= "  into #temp "
        sql &= "  FROM [invDetalle] "
        sql &= "  where coddoc = 1 and codbus = '" & codbus & "'"
        sql &= " select codbus,preuni from #temp  where IDORDEN=1 "

        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            If Not IsDBNull(dr.Item("preuni")) Then _precio = dr.Item("preuni")
            ' If preuni is NULL, _precio keeps its earlier text, and that text is converted to the
            ' Decimal returned.
            res = _precio
            _isondatabase = True
        Else
            _isondatabase = False

        End If
        dr.Close()
        _bd.CerrarBD()
        Return res
    End Function

    Public Function Actualiza_UltimoPrecio(ByVal valor As Decimal) As Boolean
        Dim sql As String

        ' Writes the ultimoprecio column, which is separate from the ultimoPrecioCompra column
        ' that Grabar saves. The decimal comma is swapped for a point as elsewhere.
        sql = " UPDATE InvArticulos  SET  ultimoprecio = " & valor.ToString.Replace(",", ".")
        sql = sql & "    WHERE "
        sql = sql & "     codbus = '" & _codbus & "'"


        Actualiza_UltimoPrecio = _bd.EjecutarSQL(sql, False, True)
    End Function

    ''' <summary>
    ''' Returns saltot for one article and warehouse, or 0 when there is no row or it is NULL. It
    ''' uses only its arguments, not the loaded article.
    ''' </summary>
    Public Function StockBodegaTotal(ByVal CODIGO As String, ByVal CODBOD As Integer) As Decimal
        Dim res As Decimal = 0
        Dim sql As String
        sql = "  select saltot FROM InvStock "
        sql = sql & "    WHERE "
        sql = sql & "     codbod = " & CODBOD.ToString()
        sql = sql & "     AND  codbus = '" & CODIGO & "'"

        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)

        If dr.Read() Then
            If Not IsDBNull(dr.Item("saltot")) Then res = dr.Item("saltot")
        End If
        dr.Close()
        _bd.CerrarBD()
        Return res
    End Function

#Region "Manejo de Colores de Articulos"
    ''' <summary>
    ''' Returns the whole color catalog (code and description) as a DataSet for a grid.
    ''' </summary>
    Public Function grillaColoresArt() As DataSet
        Dim sql As String
        sql = "SELECT codigo,descripcion FROM invColores"
        _bd.SetSentencia(sql)
        Return _bd.ObtenerDataset
    End Function
    ''' <summary>
    ''' Reads one color by code. _codColor is placed unquoted, so it must be numeric text. On a hit
    ''' the code and description are refreshed and _isondatabase is set.
    ''' </summary>
    Public Function LeerColor() As Boolean
        Dim sql As String
        sql = "SELECT * FROM invColores WHERE codigo= " & _codColor
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            If Not IsDBNull(dr.Item("codigo")) Then _codColor = dr.Item("codigo")
            If Not IsDBNull(dr.Item("descripcion")) Then _descripcionColor = dr.Item("descripcion")
            _isondatabase = True
            LeerColor = True
        Else
            _isondatabase = False
            LeerColor = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function
    ''' <summary>
    ''' Puts the highest color code into _codColor and returns a boxed Boolean, since no return type
    ''' is declared. MAX returns a row even for an empty table, so the method returns True and
    ''' _codColor is left unchanged in that case.
    ''' </summary>
    Public Function ultimoColor()
        Dim sql As String
        sql = "SELECT MAX(codigo) as codigo"
        sql = sql & " FROM invColores "
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            If Not IsDBNull(dr.Item("codigo")) Then
                _codColor = dr.Item("codigo")
            End If
            ultimoColor = True
        Else
            ultimoColor = False
        End If
        dr.Close()
        _bd.CerrarBD()

    End Function

    ''' <summary>
    ''' Calls sp_invColor_Ins with code, trimmed description and the _colornuevo flag. Trim converts
    ''' the numbers to text. It returns True unless an exception is raised; EjecutarSQL's return
    ''' value is not checked.
    ''' </summary>
    Public Function guardarColor() As Boolean
        Try
            Dim sql As String
            sql = "sp_invColor_Ins "
            sql = sql & Trim(_codColor)
            sql = sql & ", '" & Trim(_descripcionColor) & "'"
            sql = sql & ", " & Trim(_colornuevo)
            _bd.EjecutarSQL(sql, False, True)
            _isondatabase = True
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Manejo de Tallas de Articulos"
    ''' <summary>
    ''' Size counterpart of LeerColor over invTallas. _codTalla must be numeric text because it is
    ''' not quoted.
    ''' </summary>
    Public Function LeerTalla() As Boolean
        Dim sql As String
        sql = "SELECT * FROM invTallas WHERE codigo= " & _codTalla
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            If Not IsDBNull(dr.Item("codigo")) Then _codTalla = dr.Item("codigo")
            If Not IsDBNull(dr.Item("descripcion")) Then _descripcionTalla = dr.Item("descripcion")
            _isondatabase = True
            LeerTalla = True
        Else
            _isondatabase = False
            LeerTalla = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function
    ''' <summary>
    ''' Returns the size catalog (code and description) as a DataSet.
    ''' </summary>
    Public Function grillaTallasArt() As DataSet
        Dim sql As String
        sql = "SELECT codigo,descripcion FROM invTallas"
        _bd.SetSentencia(sql)
        Return _bd.ObtenerDataset
    End Function
    ''' <summary>
    ''' Size counterpart of ultimoColor. An empty invTallas leaves _codTalla as it was and still
    ''' returns True.
    ''' </summary>
    Public Function ultimaTalla()
        Dim sql As String
        sql = "SELECT MAX(codigo) as codigo"
        sql = sql & " FROM invTallas "
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            If Not IsDBNull(dr.Item("codigo")) Then
                _codTalla = dr.Item("codigo")
            End If
            ultimaTalla = True
        Else
            ultimaTalla = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Size counterpart of guardarColor, calling sp_invTalla_Ins with code, description and
    ''' _tallanuevo.
    ''' </summary>
    Public Function guardarTalla() As Boolean
        Try
            Dim sql As String
            sql = "sp_invTalla_Ins "
            sql = sql & Trim(_codTalla)
            sql = sql & ", '" & Trim(_descripcionTalla) & "'"
            sql = sql & ", " & Trim(_tallanuevo)
            _bd.EjecutarSQL(sql, False, True)
            _isondatabase = True
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region


#Region "Manejo de Caracteristicas de Articulos"
    ''' <summary>
    ''' Returns the characteristic catalog as a DataSet.
    ''' </summary>
    Public Function grillaCaracteristicasArt() As DataSet
        Dim sql As String
        sql = "SELECT codigo,descripcion FROM invCaracteristicas"
        _bd.SetSentencia(sql)
        Return _bd.ObtenerDataset
    End Function
    ''' <summary>
    ''' Characteristic counterpart of LeerColor over invCaracteristicas, keyed by the unquoted
    ''' _codCaracteristica.
    ''' </summary>
    Public Function LeerCaracteristica() As Boolean
        Dim sql As String
        sql = "SELECT * FROM invCaracteristicas WHERE codigo= " & _codCaracteristica
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            If Not IsDBNull(dr.Item("codigo")) Then _codCaracteristica = dr.Item("codigo")
            If Not IsDBNull(dr.Item("descripcion")) Then _descripcionCaracteristica = dr.Item("descripcion")
            _isondatabase = True
            LeerCaracteristica = True
        Else
            _isondatabase = False
            LeerCaracteristica = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function
    ''' <summary>
    ''' Characteristic counterpart of ultimoColor, leaving _codCaracteristica unchanged when the
    ''' table is empty.
    ''' </summary>
    Public Function ultimaCaracteristica()
        Dim sql As String
        sql = "SELECT MAX(codigo) as codigo"
        sql = sql & " FROM invCaracteristicas "
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            If Not IsDBNull(dr.Item("codigo")) Then
                _codCaracteristica = dr.Item("codigo")
            End If
            ultimaCaracteristica = True
        Else
            ultimaCaracteristica = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Characteristic counterpart of guardarColor, calling sp_invCaracteristica_Ins with the
    ''' _Caracteristicanuevo flag last.
    ''' </summary>
    Public Function guardarCaracteristica() As Boolean
        Try
            Dim sql As String
            sql = "sp_invCaracteristica_Ins "
            sql = sql & Trim(_codCaracteristica)
            sql = sql & ", '" & Trim(_descripcionCaracteristica) & "'"
            sql = sql & ", " & Trim(_Caracteristicanuevo)
            _bd.EjecutarSQL(sql, False, True)
            _isondatabase = True
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Builds the article grid through sp_inv_grillaArticulos. filtro must contain all nine keys
    ''' read here, or the Dictionary indexer raises KeyNotFoundException. The values are quoted and
    ''' escaped and passed by position, so their order must match the procedure's parameters.
    ''' </summary>
    Public Function grilla_Articulos(filtro As Dictionary(Of String, String)) As DataSet
        Dim sql As String

        sql = "  sp_inv_grillaArticulos "
        sql = sql & " '" & Comillas(filtro("bodega")) & "'"
        sql = sql & ", '" & Comillas(filtro("listaprecio")) & "'"
        sql = sql & ", '" & Comillas(filtro("caracteristica")) & "'"
        sql = sql & ", '" & Comillas(filtro("familia")) & "'"
        sql = sql & ", '" & Comillas(filtro("subfamilia")) & "'"
        sql = sql & ", '" & Comillas(filtro("codbus")) & "'"
        sql = sql & ", '" & Comillas(filtro("codbar")) & "'"
        sql = sql & ", '" & Comillas(filtro("nomart")) & "'"
        sql = sql & ", '" & Comillas(filtro("tipo")) & "'"
        _bd.SetSentencia(sql)
        Return _bd.ObtenerDataset
    End Function

#Region "Toma de Inventario"

#Region "Control de Toma de Inventario"

    ''' <summary>
    ''' Saves one count line through sp_invPreToma_Ins, passing the thirteen count fields by
    ''' position, and returns EjecutarSQL's result. _isondatabase is set True whenever no exception
    ''' is raised, even if the call reports failure.
    ''' </summary>
    Public Function guardarPreToma() As Boolean
        Try
            Dim sql As String
            sql = "sp_invPreToma_Ins "
            sql = sql & Trim(_codtoma)
            ' Trim on the Date gives its text in the current culture's format, and SQL Server must
            ' be able to parse that text as a date.
            sql = sql & ", '" & Trim(_fechatoma) & "'"
            sql = sql & ", '" & Trim(_usuariotoma) & "'"
            sql = sql & ", " & _codbodtoma
            sql = sql & ", " & _codsuctoma
            sql = sql & ", '" & Trim(_codbustoma) & "'"
            ' F4_FormattedValue from the imported extensions supplies the physical stock text.
            sql = sql & ", " & _stockfisicotoma.F4_FormattedValue
            sql = sql & ", " & _cierretoma
            sql = sql & ", " & _nuevapretoma
            sql = sql & ", " & _idlineatoma
            sql = sql & ", " & _stockAlt
            sql = sql & ", " & _numlin
            sql = sql & ", " & _tipoToma

            guardarPreToma = _bd.EjecutarSQL(sql, False, True)
            _isondatabase = True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies the cierre value of the invPreToma row for _codtoma into _validaCierre. It returns
    ''' False and leaves the field unchanged when no such row exists.
    ''' </summary>
    Public Function LeerValidaCierre() As Boolean
        Dim sql As String = " SELECT TOP(1) cierre "
        sql &= " FROM invPreToma "
        sql = sql & " WHERE idPreToma = " & _codtoma

        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)

        If dr.Read() Then
            If Not IsDBNull(dr.Item("cierre")) Then _validaCierre = dr.Item("cierre")
            LeerValidaCierre = True
        Else
            LeerValidaCierre = False
        End If
        dr.Close()
        _bd.CerrarBD()

    End Function
    ''' <summary>
    ''' Returns True when sp_invRevisaEnc reports a non-zero toma value for _codtoma. It returns
    ''' False for 0 or when no row comes back.
    ''' </summary>
    Function revisaEncabezado() As Boolean
        Dim sql As String
        sql = " exec sp_invRevisaEnc " & _codtoma
        Dim dr As SqlClient.SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read() Then
            If dr.Item("toma") = 0 Then
                revisaEncabezado = False
            Else
                revisaEncabezado = True
            End If
        Else
            revisaEncabezado = False
        End If
        dr.Close()
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Saves the count header through sp_invGrabaEnc with the existe flag from the caller, the
    ''' count number, date, warehouse and glosa. It returns EjecutarSQL's result.
    ''' </summary>
    Function grabaEnc(ByVal existe As Integer) As Boolean
        Dim sql As String
        sql = " exec sp_invGrabaEnc " & existe
        sql = sql & ", " & _codtoma
        sql = sql & ", '" & _fechatoma & "'"
        sql = sql & ", " & _codbodtoma
        sql = sql & ", '" & _glosa & "'"
        grabaEnc = _bd.EjecutarSQL(sql, False, True)
    End Function


#End Region


#End Region
End Class
