''' <summary>
''' Holds the settings row of VenParametros and the per-year month flags of VenPeriodos in private
''' fields, and writes them back as SQL text built by hand and run through the one BD helper made
''' from the connection string. Leer fills the fields from the first settings row and records
''' whether that row exists. Grabar uses that flag to choose UPDATE or INSERT, so Leer must run
''' first on an object that should update. Leer_Periodo and Grabar_Periodo work the same way on
''' VenPeriodos, keyed by the año value that Leer loads. Leer and Fecha_Server catch errors and
''' store the message in mensaje_ex, while Leer_Periodo lets them reach the caller.
''' </summary>
Public Class ParametrosVen
    'Articulos
    Private _larfam As String
    Private _larsub As String
    Private _larart As String
    'CONTABILIDAD
    Private _conconta As String
    Private _coninven As String
    Private _conpedido As String
    Private _conventa As String
    Private _moniva As String
    Private _cenxdetalle As String
    Private _modfecha As String  'ACCESO A CAMBIAR FECHA
    Private _validaoc As String
    ''' <summary>
    ''' Loaded by Leer and placed unquoted as the year key in Leer_Periodo and Grabar_Periodo, so it
    ''' must hold a bare number before those run.
    ''' </summary>
    Private _año As String
    Private _fecha As String
    Private _coment As String
    Private _directorio1 As String
    Private _directorio2 As String
    Private _directorio3 As String
    Private _doctoelectronico As String
    Private _version As String
    Private _ctaclientes As String
    Private _ctaiva As String
    Private _ctadescuentos As String
    Private _ctaimpadic As String
    Private _ctaexento As String
    Private _ctaafecto As String
    Private _default_docto As String
    Private _periodo As String
    Private _fechafija As String
    ''' <summary>
    ''' One flag per column, mes01 to mes12, of the VenPeriodos row for _año. Leer_Periodo fills
    ''' them and Grabar_Periodo writes each one as 1 or 0.
    ''' </summary>
    Private _mes01 As Boolean
    Private _mes02 As Boolean
    Private _mes03 As Boolean
    Private _mes04 As Boolean
    Private _mes05 As Boolean
    Private _mes06 As Boolean
    Private _mes07 As Boolean
    Private _mes08 As Boolean
    Private _mes09 As Boolean
    Private _mes10 As Boolean
    Private _mes11 As Boolean
    Private _mes12 As Boolean
    '-----
    Private _etiq_ref1 As String
    Private _etiq_ref2 As String
    Private _etiq_ref3 As String
    Private _referencia1 As String
    Private _referencia2 As String
    Private _referencia3 As String
    Private _default_sucursal As String
    ''' <summary>
    ''' The UPDATE in Grabar writes this with a literal 0 in front, so "5" is sent as 05 and an
    ''' empty value as 0. The INSERT sends it without that prefix.
    ''' </summary>
    Private _tolerancia As String
    Private _folio_Suc As String

    Private _Acepta_Servidor As String
    ''' <summary>
    ''' Stored as Int32 even though its property is String. The implicit conversion in the setter
    ''' throws InvalidCastException for text that is not a number, and a port never set is written
    ''' as 0.
    ''' </summary>
    Private _Acepta_Puerto As Int32
    Private _Acepta_Tiempo As String
    Private _Acepta_Uso As String
    Private _Acepta_Formato As String

    ''' <summary>
    ''' Both discount limits are saved as quoted text with a leading 0, so "15" is sent as '015' and
    ''' Nothing as '0'.
    ''' </summary>
    Private _Max_desc_global As String
    Private _Max_desc_lineal As String
    Private _Cliente_Bloq_Doc As String
    Private _Cliente_Bloq_Cot As String
    Private _Cliente_Bloq_NP As String

    '----
    Private _bd As BD
    ''' <summary>
    ''' Set by Leer when a VenParametros row was found, and by Grabar from the result of its own
    ''' write. Grabar reads it to choose UPDATE over INSERT.
    ''' </summary>
    Private _isondatabase As Boolean
    ''' <summary>
    ''' Plays the same role for VenPeriodos. Leer_Periodo sets it either way, but Grabar_Periodo
    ''' only ever sets it to True.
    ''' </summary>
    Private _periodoondatabase As Boolean
    Private _preciocosto As String
    Private _articulorestringido As Int32
    Private _dtePro As Boolean
    Private _dteHab As Boolean
    ''' <summary>
    ''' This folder is the value until the property is assigned. Leer does not load it from the
    ''' table.
    ''' </summary>
    Private _dteURL_Documentos As String = "C:\PrixusDTE\Documentos"
    Private _impresionRapida As Boolean
    Private _margenSobreGanancia As Integer
    Private _actualizaPrecioAuto As Integer

    ''' <summary>
    ''' Every read and write below goes through this single BD instance, built from the connection
    ''' string passed in.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    ''' <summary>
    ''' Leer loads this value from the table, but neither statement built by Grabar writes it back.
    ''' </summary>
    Public Property preciocosto() As String
        Get
            Return _preciocosto
        End Get
        Set(ByVal Value As String)
            _preciocosto = Value
        End Set
    End Property
    ''' <summary>
    ''' larfam, larsub and larart are sent only by the INSERT branch of Grabar. Leer does not load
    ''' them and the UPDATE does not write them.
    ''' </summary>
    Public Property larfam() As String
        Get
            Return _larfam
        End Get
        Set(ByVal Value As String)
            _larfam = Value
        End Set
    End Property
    Public Property larsub() As String
        Get
            Return _larsub
        End Get
        Set(ByVal Value As String)
            _larsub = Value
        End Set
    End Property
    Public Property larart() As String
        Get
            Return _larart
        End Get
        Set(ByVal Value As String)
            _larart = Value
        End Set
    End Property
    Public Property conconta() As String
        Get
            Return _conconta
        End Get
        Set(ByVal Value As String)
            _conconta = Value
        End Set
    End Property
    Public Property coninven() As String
        Get
            Return _coninven
        End Get
        Set(ByVal Value As String)
            _coninven = Value
        End Set
    End Property
    Public Property conventa() As String
        Get
            Return _conventa
        End Get
        Set(ByVal Value As String)
            _conventa = Value
        End Set
    End Property
    Public Property conpedido() As String
        Get
            Return _conpedido
        End Get
        Set(ByVal Value As String)
            _conpedido = Value
        End Set
    End Property
    Public Property moniva() As String
        Get
            Return _moniva
        End Get
        Set(ByVal Value As String)
            _moniva = Value
        End Set
    End Property
    Public Property cenxdetalle() As String
        Get
            Return _cenxdetalle
        End Get
        Set(ByVal Value As String)
            _cenxdetalle = Value
        End Set
    End Property
    Public Property modfecha() As String
        Get
            Return _modfecha
        End Get
        Set(ByVal Value As String)
            _modfecha = Value
        End Set
    End Property
    Public Property validaoc() As String
        Get
            Return _validaoc
        End Get
        Set(ByVal Value As String)
            _validaoc = Value
        End Set
    End Property
    Public Property año() As String
        Get
            Return _año
        End Get
        Set(ByVal Value As String)
            _año = Value
        End Set
    End Property
    Public Property fecha() As String
        Get
            Return _fecha
        End Get
        Set(ByVal Value As String)
            _fecha = Value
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
    Public Property directorio1() As String
        Get
            Return _directorio1
        End Get
        Set(ByVal Value As String)
            _directorio1 = Value
        End Set
    End Property
    Public Property directorio2() As String
        Get
            Return _directorio2
        End Get
        Set(ByVal Value As String)
            _directorio2 = Value
        End Set
    End Property
    Public Property directorio3() As String
        Get
            Return _directorio3
        End Get
        Set(ByVal Value As String)
            _directorio3 = Value
        End Set
    End Property
    Public Property doctoelectronico() As String
        Get
            Return _doctoelectronico
        End Get
        Set(ByVal Value As String)
            _doctoelectronico = Value
        End Set
    End Property
    Public Property version() As String
        Get
            Return _version
        End Get
        Set(ByVal Value As String)
            _version = Value
        End Set
    End Property
    Public Property ctaclientes() As String
        Get
            Return _ctaclientes
        End Get
        Set(ByVal Value As String)
            _ctaclientes = Value
        End Set
    End Property
    Public Property ctaiva() As String
        Get
            Return _ctaiva
        End Get
        Set(ByVal Value As String)
            _ctaiva = Value
        End Set
    End Property
    Public Property ctadescuentos() As String
        Get
            Return _ctadescuentos
        End Get
        Set(ByVal Value As String)
            _ctadescuentos = Value
        End Set
    End Property
    Public Property ctaimpadic() As String
        Get
            Return _ctaimpadic
        End Get
        Set(ByVal Value As String)
            _ctaimpadic = Value
        End Set
    End Property
    Public Property ctaexento() As String
        Get
            Return _ctaexento
        End Get
        Set(ByVal Value As String)
            _ctaexento = Value
        End Set
    End Property
    Public Property ctaafecto() As String
        Get
            Return _ctaafecto
        End Get
        Set(ByVal Value As String)
            _ctaafecto = Value
        End Set
    End Property
    Public Property default_docto() As String
        Get
            Return _default_docto
        End Get
        Set(ByVal Value As String)
            _default_docto = Value
        End Set
    End Property
    Public Property periodo() As String
        Get
            Return _periodo
        End Get
        Set(ByVal Value As String)
            _periodo = Value
        End Set
    End Property
    Public Property fechafija() As String
        Get
            Return _fechafija
        End Get
        Set(ByVal Value As String)
            _fechafija = Value
        End Set
    End Property
    Public Property mes01() As Boolean
        Get
            Return _mes01
        End Get
        Set(ByVal Value As Boolean)
            _mes01 = Value
        End Set
    End Property
    Public Property mes02() As Boolean
        Get
            Return _mes02
        End Get
        Set(ByVal Value As Boolean)
            _mes02 = Value
        End Set
    End Property
    Public Property mes03() As Boolean
        Get
            Return _mes03
        End Get
        Set(ByVal Value As Boolean)
            _mes03 = Value
        End Set
    End Property
    Public Property mes04() As Boolean
        Get
            Return _mes04
        End Get
        Set(ByVal Value As Boolean)
            _mes04 = Value
        End Set
    End Property
    Public Property mes05() As Boolean
        Get
            Return _mes05
        End Get
        Set(ByVal Value As Boolean)
            _mes05 = Value
        End Set
    End Property
    Public Property mes06() As Boolean
        Get
            Return _mes06
        End Get
        Set(ByVal Value As Boolean)
            _mes06 = Value
        End Set
    End Property
    Public Property mes07() As Boolean
        Get
            Return _mes07
        End Get
        Set(ByVal Value As Boolean)
            _mes07 = Value
        End Set
    End Property
    Public Property mes08() As Boolean
        Get
            Return _mes08
        End Get
        Set(ByVal Value As Boolean)
            _mes08 = Value
        End Set
    End Property
    Public Property mes09() As Boolean
        Get
            Return _mes09
        End Get
        Set(ByVal Value As Boolean)
            _mes09 = Value
        End Set
    End Property
    Public Property mes10() As Boolean
        Get
            Return _mes10
        End Get
        Set(ByVal Value As Boolean)
            _mes10 = Value
        End Set
    End Property
    Public Property mes11() As Boolean
        Get
            Return _mes11
        End Get
        Set(ByVal Value As Boolean)
            _mes11 = Value
        End Set
    End Property
    Public Property mes12() As Boolean
        Get
            Return _mes12
        End Get
        Set(ByVal Value As Boolean)
            _mes12 = Value
        End Set
    End Property
    '-----
    Public Property etiq_ref1() As String
        Get
            Return _etiq_ref1
        End Get
        Set(ByVal Value As String)
            _etiq_ref1 = Value
        End Set
    End Property
    Public Property etiq_ref2() As String
        Get
            Return _etiq_ref2
        End Get
        Set(ByVal Value As String)
            _etiq_ref2 = Value
        End Set
    End Property
    Public Property etiq_ref3() As String
        Get
            Return _etiq_ref3
        End Get
        Set(ByVal Value As String)
            _etiq_ref3 = Value
        End Set
    End Property
    Public Property referencia1() As String
        Get
            Return _referencia1
        End Get
        Set(ByVal Value As String)
            _referencia1 = Value
        End Set
    End Property
    Public Property referencia2() As String
        Get
            Return _referencia2
        End Get
        Set(ByVal Value As String)
            _referencia2 = Value
        End Set
    End Property
    Public Property referencia3() As String
        Get
            Return _referencia3
        End Get
        Set(ByVal Value As String)
            _referencia3 = Value
        End Set
    End Property


    Public Property folio_suc() As String
        Get
            Return _folio_Suc
        End Get
        Set(ByVal value As String)
            _folio_Suc = value
        End Set
    End Property

    Public Property tolerancia() As String
        Get
            Return _tolerancia
        End Get
        Set(ByVal Value As String)
            _tolerancia = Value
        End Set
    End Property
    Public Property default_sucursal() As String
        Get
            Return _default_sucursal
        End Get
        Set(ByVal Value As String)
            _default_sucursal = Value
        End Set
    End Property

    Public Property Acepta_Servidor() As String
        Get
            Return _Acepta_Servidor
        End Get
        Set(ByVal value As String)
            _Acepta_Servidor = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the Int32 field as text. Get turns the number into digits, and Set needs numeric
    ''' text or it throws.
    ''' </summary>
    Public Property Acepta_Puerto() As String
        Get
            Return _Acepta_Puerto
        End Get
        Set(ByVal value As String)
            _Acepta_Puerto = value
        End Set
    End Property
    Public Property Acepta_Tiempo() As String
        Get
            Return _Acepta_Tiempo
        End Get
        Set(ByVal value As String)
            _Acepta_Tiempo = value
        End Set
    End Property
    Public Property Acepta_Uso() As String
        Get
            Return _Acepta_Uso
        End Get
        Set(ByVal value As String)
            _Acepta_Uso = value
        End Set
    End Property
    Public Property Acepta_Formato() As String
        Get
            Return _Acepta_Formato
        End Get
        Set(ByVal value As String)
            _Acepta_Formato = value
        End Set
    End Property
    Public Property Max_desc_global() As String
        Get
            Return _Max_desc_global
        End Get
        Set(ByVal value As String)
            _Max_desc_global = value
        End Set
    End Property


    Public Property Cliente_Bloq_Cot() As String
        Get
            Return _Cliente_Bloq_Cot
        End Get
        Set(ByVal value As String)
            _Cliente_Bloq_Cot = value
        End Set
    End Property
    Public Property Cliente_Bloq_Doc() As String
        Get
            Return _Cliente_Bloq_Doc
        End Get
        Set(ByVal value As String)
            _Cliente_Bloq_Doc = value
        End Set
    End Property
    Public Property Cliente_Bloq_NP() As String
        Get
            Return _Cliente_Bloq_NP
        End Get
        Set(ByVal value As String)
            _Cliente_Bloq_NP = value
        End Set
    End Property


    Public Property Max_desc_lineal() As String
        Get
            Return _Max_desc_lineal
        End Get
        Set(ByVal value As String)
            _Max_desc_lineal = value
        End Set
    End Property

    ''' <summary>
    ''' Loaded by Leer. A column value that cannot convert to Int32 raises a cast error, which
    ''' Leer's general Catch turns into a False result.
    ''' </summary>
    Public Property Articulorestringido() As Int32
        Get
            Return _articulorestringido
        End Get
        Set(ByVal value As Int32)
            _articulorestringido = value
        End Set
    End Property

    Public Property DtePro() As Boolean
        Get
            Return _dtePro
        End Get
        Set(ByVal Value As Boolean)
            _dtePro = Value
        End Set
    End Property
    Public Property DteHab() As Boolean
        Get
            Return _dteHab
        End Get
        Set(ByVal Value As Boolean)
            _dteHab = Value
        End Set
    End Property

    Public Property DteURL_Documentos() As String
        Get
            Return _dteURL_Documentos
        End Get
        Set(ByVal Value As String)
            _dteURL_Documentos = Value
        End Set
    End Property

    Public Property ImpresionRapida() As Boolean
        Get
            Return _impresionRapida
        End Get
        Set(ByVal value As Boolean)
            _impresionRapida = value
        End Set
    End Property
    Public Property MargenSobreGanancia() As Integer
        Get
            Return _margenSobreGanancia
        End Get
        Set(ByVal value As Integer)
            _margenSobreGanancia = value
        End Set
    End Property
    Public Property ActualizaPrecioAuto() As Integer
        Get
            Return _actualizaPrecioAuto
        End Get
        Set(ByVal value As Integer)
            _actualizaPrecioAuto = value
        End Set
    End Property
    ''' <summary>
    ''' Copies the first VenParametros row into the fields and returns True when a row was there. It
    ''' returns False when the table is empty or any error occurs, in which case mensaje_ex holds
    ''' the reason.
    ''' </summary>
    Public Function Leer() As Boolean
        ' Declared outside the Try so that both Catch blocks can close a reader that was opened
        ' before the failure.
        Dim datos As SqlClient.SqlDataReader = Nothing
        Try
            Dim sql As String
            ' SELECT * returns every column, so a column missing from the table only shows up when
            ' the indexer below asks for it by name.
            sql = " SELECT * FROM VenParametros "
            datos = _bd.obtenerDatos(sql)
            ' Only the first row is read; any further rows of VenParametros are ignored.
            If datos.Read Then
                ' A NULL column leaves the field with whatever it already held, so a second call
                ' to Leer keeps earlier values wherever the row has nulls. Each assignment
                ' converts implicitly from the column type.
                If Not IsDBNull(datos("año")) Then _año = datos("año")
                If Not IsDBNull(datos("fecha")) Then _fecha = datos("fecha")
                If Not IsDBNull(datos("moniva")) Then _moniva = datos("moniva")
                If Not IsDBNull(datos("coment")) Then _coment = datos("coment")
                If Not IsDBNull(datos("conconta")) Then _conconta = datos("conconta")
                If Not IsDBNull(datos("coninven")) Then _coninven = datos("coninven")
                If Not IsDBNull(datos("conventa")) Then _conventa = datos("conventa")
                If Not IsDBNull(datos("modfecha")) Then _modfecha = datos("modfecha")
                If Not IsDBNull(datos("validaoc")) Then _validaoc = datos("validaoc")
                If Not IsDBNull(datos("conpedido")) Then _conpedido = datos("conpedido")
                If Not IsDBNull(datos("cenxdetalle")) Then _cenxdetalle = datos("cenxdetalle")
                If Not IsDBNull(datos("directorio1")) Then _directorio1 = datos("directorio1")
                If Not IsDBNull(datos("directorio2")) Then _directorio2 = datos("directorio2")
                If Not IsDBNull(datos("directorio3")) Then _directorio3 = datos("directorio3")
                If Not IsDBNull(datos("doctoelectronico")) Then _doctoelectronico = datos("doctoelectronico")
                If Not IsDBNull(datos("version")) Then _version = datos("version")
                If Not IsDBNull(datos("ctaclientes")) Then _ctaclientes = datos("ctaclientes")
                If Not IsDBNull(datos("ctaiva")) Then _ctaiva = datos("ctaiva")
                If Not IsDBNull(datos("ctadescuentos")) Then _ctadescuentos = datos("ctadescuentos")
                If Not IsDBNull(datos("ctaimpadic")) Then _ctaimpadic = datos("ctaimpadic")
                If Not IsDBNull(datos("ctaexento")) Then _ctaexento = datos("ctaexento")
                If Not IsDBNull(datos("ctaafecto")) Then _ctaafecto = datos("ctaafecto")
                If Not IsDBNull(datos("default_docto")) Then _default_docto = datos("default_docto")
                If Not IsDBNull(datos("periodo")) Then _periodo = datos("periodo")
                If Not IsDBNull(datos("fechafija")) Then _fechafija = datos("fechafija")
                If Not IsDBNull(datos("etiq_ref1")) Then _etiq_ref1 = datos("etiq_ref1")
                If Not IsDBNull(datos("etiq_ref2")) Then _etiq_ref2 = datos("etiq_ref2")
                If Not IsDBNull(datos("etiq_ref3")) Then _etiq_ref3 = datos("etiq_ref3")
                If Not IsDBNull(datos("referencia1")) Then _referencia1 = datos("referencia1")
                If Not IsDBNull(datos("referencia2")) Then _referencia2 = datos("referencia2")
                If Not IsDBNull(datos("referencia3")) Then _referencia3 = datos("referencia3")
                If Not IsDBNull(datos("default_sucursal")) Then _default_sucursal = datos("default_sucursal")
                If Not IsDBNull(datos("tolerancia")) Then _tolerancia = datos("tolerancia")
                If Not IsDBNull(datos("folio_suc")) Then _folio_Suc = datos("folio_suc")
                If Not IsDBNull(datos("a_servidor")) Then _Acepta_Servidor = datos("a_servidor")
                ' a_puerto goes into an Int32, so a value that will not convert fails the cast and
                ' lands in the general Catch.
                If Not IsDBNull(datos("a_puerto")) Then _Acepta_Puerto = datos("a_puerto")
                If Not IsDBNull(datos("a_tiempo")) Then _Acepta_Tiempo = datos("a_tiempo")
                If Not IsDBNull(datos("a_uso")) Then _Acepta_Uso = datos("a_uso")
                If Not IsDBNull(datos("a_formato")) Then _Acepta_Formato = datos("a_formato")
                If Not IsDBNull(datos("max_desc_global")) Then _Max_desc_global = datos("max_desc_global")
                If Not IsDBNull(datos("max_desc_lineal")) Then _Max_desc_lineal = datos("max_desc_lineal")
                If Not IsDBNull(datos("cotizacion_bloqueado")) Then _Cliente_Bloq_Cot = datos("cotizacion_bloqueado")
                If Not IsDBNull(datos("documento_bloqueado")) Then _Cliente_Bloq_Doc = datos("documento_bloqueado")
                If Not IsDBNull(datos("NP_bloqueado")) Then _Cliente_Bloq_NP = datos("NP_bloqueado")
                If Not IsDBNull(datos("preciocosto")) Then _preciocosto = datos("preciocosto")
                If Not IsDBNull(datos("articulorestringido")) Then _articulorestringido = datos("articulorestringido")
                If Not IsDBNull(datos("margenSobreGanancia")) Then _margenSobreGanancia = datos("margenSobreGanancia")
                If Not IsDBNull(datos("actualizaPrecioAuto")) Then _actualizaPrecioAuto = datos("actualizaPrecioAuto")
                ' Marks that the next Grabar should UPDATE rather than INSERT.
                _isondatabase = True
                Leer = True
            Else
                _isondatabase = False
                Leer = False
            End If
            ' The reader and the connection are closed only after every field is copied, because
            ' the reader needs the open connection while it is read.
            datos.Close()
            _bd.CerrarBD()
        Catch ex As System.IndexOutOfRangeException
            mensaje_ex = "Verificar Campo : " & ex.Message & " en tabla Parametros"
            ' datos is still Nothing when obtenerDatos itself threw, hence the check before
            ' closing.
            If datos IsNot Nothing Then datos.Close()
            _bd.CerrarBD()
        Catch ex As Exception
            mensaje_ex = ex.Message
            _isondatabase = False
            Leer = False
            If datos IsNot Nothing Then datos.Close()
            _bd.CerrarBD()
        End Try
    End Function

    Public Function Leer2() As Boolean

    End Function

    ''' <summary>
    ''' Asks SQL Server for its current date with CONVERT style 105 (dd-mm-yyyy) and stores the text
    ''' in FechaSrv. It returns True when the query produced a row and False on no row or on error.
    ''' </summary>
    Public Function Fecha_Server() As Boolean
        Dim datos As SqlClient.SqlDataReader = Nothing
        Try
            Dim sql As String
            sql = "SELECT     CONVERT(varchar, GETDATE(), 105) AS fecha_servidor"
            datos = _bd.obtenerDatos(sql)
            If datos.Read Then
                ' A NULL result leaves FechaSrv unchanged but still returns True.
                If Not IsDBNull(datos("fecha_servidor")) Then FechaSrv = datos("fecha_servidor")
                Fecha_Server = True
            Else
                Fecha_Server = False
            End If
            datos.Close()
            _bd.CerrarBD()
        Catch ex As Exception
            mensaje_ex = ex.Message
            Fecha_Server = False
            If datos IsNot Nothing Then datos.Close()
            _bd.CerrarBD()
        End Try
    End Function

    ''' <summary>
    ''' Returns the server's date and time as text using CONVERT style 22 (month/day/two-digit year
    ''' with 12-hour time), falling back to the local clock. No row, a NULL value and any exception
    ''' all yield Date.Now turned into a string in the current culture's format, so callers always
    ''' get a non-empty string but cannot tell which clock it came from.
    ''' </summary>
    Public Function DateTime_Server() As String
        Dim retValue As String = ""
        Try
            Dim sql As String
            sql = "SELECT     CONVERT(varchar, GETDATE(), 22) AS fecha_servidor"
            Dim datos As SqlClient.SqlDataReader
            datos = _bd.obtenerDatos(sql)
            If datos.Read Then
                If Not IsDBNull(datos("fecha_servidor")) Then
                    retValue = datos("fecha_servidor")
                End If
            Else
                retValue = Date.Now
            End If
            datos.Close()
        Catch ex As Exception
            ' Exits at once with the local time; the empty check below is not needed because
            ' retValue is already filled.
            retValue = Date.Now
            DateTime_Server = retValue
            Exit Function
        End Try
        ' Covers the NULL case, where retValue kept its initial empty string.
        If retValue = "" Then retValue = Date.Now
        DateTime_Server = retValue
    End Function

    ''' <summary>
    ''' Writes the fields back to VenParametros and returns the result reported by EjecutarSQL. It
    ''' uses UPDATE when _isondatabase says a row exists, otherwise INSERT.
    ''' </summary>
    Public Function Grabar() As Boolean
        Dim sql As String
        If _isondatabase Then
            ' The UPDATE has no WHERE clause, so it sets these columns on every row of
            ' VenParametros, in line with Leer treating the table as one row.
            sql = " UPDATE VenParametros "
            ' SqlNumero places numeric text unquoted and turns Nothing or empty into NULL, so ""
            ' gives conconta = NULL and "2" gives conconta = 2.
            sql += "SET     conconta = " + SqlNumero(_conconta)
            sql += "       ,coninven = " + SqlNumero(_coninven)
            ' conpedido is quoted as text in both branches, unlike the numeric columns around it.
            sql += "       ,conpedido = '" + SqlTexto(_conpedido) + "'"
            sql += "       ,conventa = " + SqlNumero(_conventa)
            sql += "       ,moniva = " + SqlNumero(_moniva)
            sql += "       ,cenxdetalle = " + SqlNumero(_cenxdetalle)
            sql += "       ,modfecha = " + SqlNumero(_modfecha)
            sql += "       ,validaoc = " + SqlNumero(_validaoc)
            sql += "       ,año = " + SqlNumero(_año)
            sql += "       ,fecha = '" + SqlTexto(_fecha) + "'"
            sql += "       ,coment = '" + SqlTexto(_coment) + "'"
            sql += "       ,directorio1 = '" + SqlTexto(_directorio1) + "'"
            sql += "       ,directorio2 = '" + SqlTexto(_directorio2) + "'"
            sql += "       ,directorio3 = '" + SqlTexto(_directorio3) + "'"
            sql += "       ,doctoelectronico = " + SqlNumero(_doctoelectronico)
            sql += "       ,ctaclientes = " + SqlNumero(_ctaclientes)
            sql += "       ,ctaiva = " + SqlNumero(_ctaiva)
            sql += "       ,ctadescuentos = " + SqlNumero(_ctadescuentos)
            sql += "       ,ctaimpadic = " + SqlNumero(_ctaimpadic)
            sql += "       ,ctaexento = " + SqlNumero(_ctaexento)
            sql += "       ,ctaafecto = " + SqlNumero(_ctaafecto)
            sql += "       ,default_docto = " + SqlNumero(_default_docto)
            sql += "       ,periodo = " + SqlNumero(_periodo)
            sql += "       ,fechafija = " + SqlNumero(_fechafija)
            sql += "       ,etiq_ref1 = '" + SqlTexto(_etiq_ref1) + "'"
            sql += "       ,etiq_ref2 = '" + SqlTexto(_etiq_ref2) + "'"
            sql += "       ,etiq_ref3 = '" + SqlTexto(_etiq_ref3) + "'"
            sql += "       ,referencia1 = '" + SqlTexto(_referencia1) + "'"
            sql += "       ,referencia2 = '" + SqlTexto(_referencia2) + "'"
            sql += "       ,referencia3 = '" + SqlTexto(_referencia3) + "'"
            sql += "       ,default_sucursal = '" + SqlTexto(_default_sucursal) + "'"
            ' The leading 0 keeps the statement valid when _tolerancia is empty and leaves numbers
            ' intact: "3" gives 03, and ".5" gives 0.5.
            sql += "       ,tolerancia = 0" + _tolerancia
            sql += "       ,folio_suc = " + SqlNumero(_folio_Suc)
            sql += "       ,a_servidor = '" + SqlTexto(_Acepta_Servidor) + "'"
            ' & turns the Int32 port straight into digits, so it never needs quoting or a NULL
            ' check.
            sql += "       ,a_puerto = " & _Acepta_Puerto
            sql += "       ,a_tiempo = " + SqlNumero(_Acepta_Tiempo)
            sql += "       ,a_uso  = " + SqlNumero(_Acepta_Uso)
            sql += "       ,a_formato  = " + SqlNumero(_Acepta_Formato)
            sql += "       ,max_desc_global  = '0" + SqlTexto(_Max_desc_global) + "'"
            sql += "       ,max_desc_lineal  = '0" + SqlTexto(_Max_desc_lineal) + "'"
            sql += "       ,cotizacion_bloqueado  = '" + SqlTexto(_Cliente_Bloq_Cot) + "'"
            sql += "       ,documento_bloqueado  = '" + SqlTexto(_Cliente_Bloq_Doc) + "'"
            sql += "       ,NP_bloqueado  = '" + SqlTexto(_Cliente_Bloq_NP) + "'"
            ' The two Integer fields default to 0, so they always produce a valid number here.
            sql += "       ,margenSobreGanancia = " & _margenSobreGanancia
            sql += "       ,actualizaPrecioAuto = " & _actualizaPrecioAuto
        Else
            ' This is the only statement that writes larfam, larsub and larart. It does not name
            ' ctaimpadic, ctaexento, ctaafecto, preciocosto or the three *_bloqueado columns, so a
            ' new row does not get those values from this object.
            sql = " INSERT INTO VenParametros (larfam "
            sql += "       ,larsub "
            sql += "       ,larart "
            sql += "       ,conconta "
            sql += "       ,coninven "
            sql += "       ,conpedido "
            sql += "       ,conventa "
            sql += "       ,moniva "
            sql += "       ,cenxdetalle "
            sql += "       ,modfecha "
            sql += "       ,validaoc "
            sql += "       ,año "
            sql += "       ,fecha "
            sql += "       ,coment "
            sql += "       ,directorio1 "
            sql += "       ,directorio2 "
            sql += "       ,directorio3 "
            sql += "       ,doctoelectronico "
            sql += "       ,ctaclientes "
            sql += "       ,ctaiva "
            sql += "       ,ctadescuentos "
            sql += "       ,default_docto "
            sql += "       ,periodo "
            sql += "       ,fechafija "
            sql += "       ,etiq_ref1 "
            sql += "       ,etiq_ref2 "
            sql += "       ,etiq_ref3 "
            sql += "       ,referencia1 "
            sql += "       ,referencia2 "
            sql += "       ,referencia3 "
            sql += "       ,default_sucursal "
            sql += "       ,tolerancia "
            sql += "       ,folio_suc "
            sql += "       ,a_servidor "
            sql += "       ,a_puerto "
            sql += "       ,a_tiempo "
            sql += "       ,a_uso "
            sql += "       ,a_formato "
            sql += "       ,max_desc_global "
            sql += "       ,max_desc_lineal "
            sql += "       ,margenSobreGanancia"
            sql += "       ,actualizaPrecioAuto"
            sql += ")"
            sql += " VALUES ( '" + SqlTexto(_larfam) + "'"
            sql += "         ,'" + SqlTexto(_larsub) + "'"
            sql += "         ,'" + SqlTexto(_larart) + "'"
            ' Here the numeric fields are placed as they stand, without SqlNumero, so each must
            ' already hold a numeric literal before an insert.
            sql += "         ," + _conconta
            sql += "         ," + _coninven
            sql += "         ,'" + SqlTexto(_conpedido) + "'"
            sql += "         ," + _conventa
            sql += "         ," + _moniva
            sql += "         ," + _cenxdetalle
            sql += "         ," + _modfecha
            sql += "         ," + _validaoc
            sql += "         ," + _año
            sql += "         ,'" + SqlTexto(_fecha) + "'"
            sql += "         ,'" + SqlTexto(_coment) + "'"
            sql += "         ,'" + SqlTexto(_directorio1) + "'"
            sql += "         ,'" + SqlTexto(_directorio2) + "'"
            sql += "         ,'" + SqlTexto(_directorio3) + "'"
            sql += "         ," + _doctoelectronico
            sql += "         ," + _ctaclientes
            sql += "         ," + _ctaiva
            sql += "         ," + _ctadescuentos
            sql += "         ," + _default_docto
            sql += "         ," + _periodo
            sql += "         ," + _fechafija
            sql += "       ,'" + SqlTexto(_etiq_ref1) + "'"
            sql += "       ,'" + SqlTexto(_etiq_ref2) + "'"
            sql += "       ,'" + SqlTexto(_etiq_ref3) + "'"
            sql += "       ,'" + SqlTexto(_referencia1) + "'"
            sql += "       ,'" + SqlTexto(_referencia2) + "'"
            sql += "       ,'" + SqlTexto(_referencia3) + "'"
            sql += "       ,'" + SqlTexto(_default_sucursal) + "'"
            ' Unlike in the UPDATE, no 0 is put in front here, so _tolerancia must not be empty
            ' when inserting.
            sql += "       ," + _tolerancia
            sql += "       ," + _folio_Suc
            sql += "       ,'" + SqlTexto(_Acepta_Servidor) + "'"
            sql += "       ," & _Acepta_Puerto
            sql += "       ," + _Acepta_Tiempo
            sql += "       ," + _Acepta_Uso
            sql += "       ," + _Acepta_Formato
            sql += "       ,'0" + SqlTexto(_Max_desc_global) + "'"
            sql += "       ,'0" + SqlTexto(_Max_desc_lineal) + "'"
            sql += "       ," & _margenSobreGanancia
            sql += "       ," & _actualizaPrecioAuto
            sql += " )"
        End If
        Grabar = _bd.EjecutarSQL(sql, False, True)
        ' A failed write clears the flag, so the next call builds an INSERT even after a
        ' successful Leer.
        _isondatabase = Grabar
    End Function

    ''' <summary>
    ''' Loads the twelve month flags for the year in _año from VenPeriodos and records whether that
    ''' row exists, for Grabar_Periodo. Leer, or the año setter, must supply the year first. There
    ''' is no Try here, so a bad year or a connection error goes straight to the caller.
    ''' </summary>
    Public Function Leer_Periodo() As Boolean
        Dim sql As String
        Dim datos As SqlClient.SqlDataReader
        ' The year is placed unquoted, so a Nothing or empty _año leaves "WHERE año = " with
        ' nothing after it, and the query throws.
        sql = " SELECT * FROM VenPeriodos WHERE año = " + _año
        datos = _bd.obtenerDatos(sql)
        If datos.Read Then
            ' NULL flags keep their previous values, and when no row is found all twelve stay
            ' untouched, so flags from an earlier year remain until they are overwritten.
            If Not IsDBNull(datos("mes01")) Then _mes01 = datos("mes01")
            If Not IsDBNull(datos("mes02")) Then _mes02 = datos("mes02")
            If Not IsDBNull(datos("mes03")) Then _mes03 = datos("mes03")
            If Not IsDBNull(datos("mes04")) Then _mes04 = datos("mes04")
            If Not IsDBNull(datos("mes05")) Then _mes05 = datos("mes05")
            If Not IsDBNull(datos("mes06")) Then _mes06 = datos("mes06")
            If Not IsDBNull(datos("mes07")) Then _mes07 = datos("mes07")
            If Not IsDBNull(datos("mes08")) Then _mes08 = datos("mes08")
            If Not IsDBNull(datos("mes09")) Then _mes09 = datos("mes09")
            If Not IsDBNull(datos("mes10")) Then _mes10 = datos("mes10")
            If Not IsDBNull(datos("mes11")) Then _mes11 = datos("mes11")
            If Not IsDBNull(datos("mes12")) Then _mes12 = datos("mes12")
            _periodoondatabase = True
            Leer_Periodo = True
        Else
            _periodoondatabase = False
            Leer_Periodo = False
        End If
        datos.Close()
    End Function
    ''' <summary>
    ''' Saves the month flags for _año and stamps them with login_id and the local date. It updates
    ''' the row Leer_Periodo found, or inserts one when none was found.
    ''' </summary>
    Public Function Grabar_Periodo() As Boolean
        Dim sql As String
        If _periodoondatabase Then
            sql = " UPDATE VenPeriodos "
            ' IIf yields 1 or 0 for each flag. Both arms are constants, so evaluating both of them
            ' has no side effect.
            sql += " SET    mes01 = " & IIf(_mes01, "1", "0")
            sql += ",          mes02 = " & IIf(_mes02, "1", "0")
            sql += ",          mes03 = " & IIf(_mes03, "1", "0")
            sql += ",          mes04 = " & IIf(_mes04, "1", "0")
            sql += ",          mes05 = " & IIf(_mes05, "1", "0")
            sql += ",          mes06 = " & IIf(_mes06, "1", "0")
            sql += ",          mes07 = " & IIf(_mes07, "1", "0")
            sql += ",          mes08 = " & IIf(_mes08, "1", "0")
            sql += ",          mes09 = " & IIf(_mes09, "1", "0")
            sql += ",          mes10 = " & IIf(_mes10, "1", "0")
            sql += ",          mes11 = " & IIf(_mes11, "1", "0")
            sql += ",          mes12 = " & IIf(_mes12, "1", "0")
            sql += ",          logmod = '" + SqlTexto(login_id) + "'"
            ' ToShortDateString follows the workstation's culture, so the stored text depends on
            ' its regional settings.
            sql += ",          fecmod = '" + Now.ToShortDateString + "'"
            sql += " WHERE año = " + _año
        Else
            sql = " INSERT INTO VenPeriodos ( "
            sql += "        año "
            sql += "       ,mes01 "
            sql += "       ,mes02 "
            sql += "       ,mes03 "
            sql += "       ,mes04 "
            sql += "       ,mes05 "
            sql += "       ,mes06 "
            sql += "       ,mes07 "
            sql += "       ,mes08 "
            sql += "       ,mes09 "
            sql += "       ,mes10 "
            sql += "       ,mes11 "
            sql += "       ,mes12 "
            ' On insert, the creation stamps and the modification stamps get the same user and the
            ' same date.
            sql += ",          loging "
            sql += ",          fecing "
            sql += ",          logmod "
            sql += ",          fecmod "
            sql += ")"
            sql += " VALUES ( "
            sql += "          " + _año
            sql += "         ," & IIf(_mes01, "1", "0")
            sql += "         ," & IIf(_mes02, "1", "0")
            sql += "         ," & IIf(_mes03, "1", "0")
            sql += "         ," & IIf(_mes04, "1", "0")
            sql += "         ," & IIf(_mes05, "1", "0")
            sql += "         ," & IIf(_mes06, "1", "0")
            sql += "         ," & IIf(_mes07, "1", "0")
            sql += "         ," & IIf(_mes08, "1", "0")
            sql += "         ," & IIf(_mes09, "1", "0")
            sql += "         ," & IIf(_mes10, "1", "0")
            sql += "         ," & IIf(_mes11, "1", "0")
            sql += "         ," & IIf(_mes12, "1", "0")
            sql += ",          '" + SqlTexto(login_id) + "'"
            sql += ",          '" + Now.ToShortDateString + "'"
            sql += ",          '" + SqlTexto(login_id) + "'"
            sql += ",          '" + Now.ToShortDateString + "'"
            sql += " )"
        End If
        Grabar_Periodo = _bd.EjecutarSQL(sql, False, True)
        ' A failure leaves _periodoondatabase as it was, so a failed update is tried again as an
        ' update next time.
        If Grabar_Periodo Then _periodoondatabase = True
    End Function


    ''' <summary>
    ''' Reports whether the reader's result set includes a column named nombreColumna. It filters
    ''' the schema table, which has one row per column, on ColumnName and checks whether any row is
    ''' left.
    ''' </summary>
    Public Function ValidarColumna(ByVal reader As Common.DbDataReader, ByVal nombreColumna As String) As Boolean
        reader.GetSchemaTable.DefaultView.RowFilter = "ColumnName= '" & nombreColumna & "'"
        Return (reader.GetSchemaTable.DefaultView.Count > 0)
    End Function

    ''' <summary>
    ''' Prepares text for a single-quoted SQL literal by doubling each apostrophe, so d'Ar becomes
    ''' d''Ar. Nothing comes back as Nothing, which the callers' concatenation treats as empty,
    ''' giving ''.
    ''' </summary>
    Private Shared Function SqlTexto(ByVal valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Turns an empty or Nothing value into the NULL keyword and returns anything else unchanged
    ''' and unquoted, so the caller's value must already be a valid numeric literal.
    ''' </summary>
    Private Shared Function SqlNumero(ByVal valor As String) As String
        If String.IsNullOrEmpty(valor) Then Return "NULL"
        Return valor
    End Function

End Class
