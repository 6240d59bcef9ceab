' Holds the inventory module's settings and per-year period values in memory, and moves them to
' and from the InvParametros and InvPeriodos tables through the BD object built by the
' constructor. Leer fills the setting fields from the first InvParametros row. Grabar writes them
' back, except version and cuerpomailOC, with one UPDATE. Leer_Periodo and Grabar_Periodo do the
' same for the twelve month columns of the InvPeriodos row whose año matches the año property. The
' _isondatabase flag is shared by all four and decides between UPDATE and INSERT in
' Grabar_Periodo, so Leer_Periodo should be the last of them called before Grabar_Periodo. Values
' are spliced into SQL text, with single quotes doubled by SqlTexto.
Imports System.Windows.Forms

Public Class ParametrosInv
    Dim _larfam As String
    Dim _larsub As String
    Dim _larart As String
    Dim _manejaitem As String
    Dim _coninven As String
    Dim _conpedido As String
    Dim _conventa As String
    ''' <summary>
    ''' _moniva is the only Long setting; Leer converts the column to Long on assignment and Grabar
    ''' writes it unquoted through CStr.
    ''' </summary>
    Dim _moniva As Long
    Dim _cenxdetalle As String
    Dim _modfecha As String
    Dim _validaoc As String
    Dim _año As String
    Dim _fecha As String
    Dim _coment As String
    Dim _version As String
    Dim _firma1nombre As String
    Dim _firma1cargo As String
    Dim _firma1email As String
    Dim _firma2nombre As String
    Dim _firma2cargo As String
    Dim _firma2email As String
    ''' <summary>
    ''' _mes01 to _mes12 hold one value per month of the year in _año; Leer_Periodo resets each to
    ''' the text "False" before reading, and Grabar_Periodo writes each back as a quoted literal.
    ''' </summary>
    Dim _mes01 As String
    Dim _mes02 As String
    Dim _mes03 As String
    Dim _mes04 As String
    Dim _mes05 As String
    Dim _mes06 As String
    Dim _mes07 As String
    Dim _mes08 As String
    Dim _mes09 As String
    Dim _mes10 As String
    Dim _mes11 As String
    Dim _mes12 As String
    Dim _cuerpomailOC As String
    ''' <summary>
    ''' Created once in the constructor and used by every query here; only Leer calls CerrarBD on it
    ''' after reading.
    ''' </summary>
    Dim _bd As BD
    ''' <summary>
    ''' True after a read that found a row or after a save, False after a read that found none;
    ''' Grabar_Periodo uses it to choose between UPDATE and INSERT, and Leer, Leer_Periodo and
    ''' Grabar all overwrite it.
    ''' </summary>
    Dim _isondatabase As Boolean
    Dim _ctaexistencia As String
    ''' <summary>
    ''' The two discount limits are kept as text holding numbers; Leer starts them at "0" and Grabar
    ''' turns a decimal comma into a point before writing them.
    ''' </summary>
    Dim _Max_desc_global As String
    Dim _Max_desc_lineal As String
    Dim _costoauto As String
    ''' <summary>
    ''' The field and its property keep the spelling tipoctaexistecia, while the column read and
    ''' written is tipoctaexistencia.
    ''' </summary>
    Dim _tipoctaexistecia As Integer
    Dim _aprobaciones As Integer
    ''' <summary>
    ''' Several fields differ from their column names: _permitedecimal maps to permitirDecimales,
    ''' _permiteEliminarLineasConsumoSol to eliminarLineasConsumoSol, and _marcaCodAuxiliar and
    ''' _codAuxiliar to marcaCodigoAuxiliar and codigoAuxiliar.
    ''' </summary>
    Dim _permitedecimal As Integer
    Dim _manejaserie As Integer
    Dim _manejaOfertas As Integer
    ''' <summary>
    ''' Exposed through the property DevuelveComponentes, while the column is devolvercomponentes.
    ''' </summary>
    Dim _devolvercomponentes As String
    Dim _ultimaCompra As Integer
    Dim _unidadAlternativa As Integer
    Dim _permiteEliminarLineasConsumoSol As Integer
    Dim _marcaCodAuxiliar As Integer
    Dim _codAuxiliar As Integer
    Dim _procesoCalculoApi As Integer
    Dim _agregaLineaEntradaRef As Integer
    Dim _busquedaExacta As Integer
    Dim _multiBodegasKit As Integer

    ''' <summary>
    ''' Only builds the BD object from strCon; nothing is loaded until Leer or Leer_Periodo runs, so
    ''' until then string settings are Nothing and numeric ones 0.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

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

    Public Property manejaitem() As String
        Get
            Return _manejaitem
        End Get
        Set(ByVal Value As String)
            _manejaitem = Value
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

    Public Property moniva() As Long
        Get
            Return _moniva
        End Get
        Set(ByVal Value As Long)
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

    Public Property mes01() As String
        Get
            Return _mes01
        End Get
        Set(ByVal Value As String)
            _mes01 = Value
        End Set
    End Property

    Public Property mes02() As String
        Get
            Return _mes02
        End Get
        Set(ByVal Value As String)
            _mes02 = Value
        End Set
    End Property

    Public Property mes03() As String
        Get
            Return _mes03
        End Get
        Set(ByVal Value As String)
            _mes03 = Value
        End Set
    End Property

    Public Property mes04() As String
        Get
            Return _mes04
        End Get
        Set(ByVal Value As String)
            _mes04 = Value
        End Set
    End Property

    Public Property mes05() As String
        Get
            Return _mes05
        End Get
        Set(ByVal Value As String)
            _mes05 = Value
        End Set
    End Property

    Public Property mes06() As String
        Get
            Return _mes06
        End Get
        Set(ByVal Value As String)
            _mes06 = Value
        End Set
    End Property

    Public Property mes07() As String
        Get
            Return _mes07
        End Get
        Set(ByVal Value As String)
            _mes07 = Value
        End Set
    End Property

    Public Property mes08() As String
        Get
            Return _mes08
        End Get
        Set(ByVal Value As String)
            _mes08 = Value
        End Set
    End Property

    Public Property mes09() As String
        Get
            Return _mes09
        End Get
        Set(ByVal Value As String)
            _mes09 = Value
        End Set
    End Property

    Public Property mes10() As String
        Get
            Return _mes10
        End Get
        Set(ByVal Value As String)
            _mes10 = Value
        End Set
    End Property

    Public Property mes11() As String
        Get
            Return _mes11
        End Get
        Set(ByVal Value As String)
            _mes11 = Value
        End Set
    End Property

    Public Property mes12() As String
        Get
            Return _mes12
        End Get
        Set(ByVal Value As String)
            _mes12 = Value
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

    Public Property firma1nombre() As String
        Get
            Return _firma1nombre
        End Get
        Set(ByVal Value As String)
            _firma1nombre = Value
        End Set
    End Property

    Public Property firma1cargo() As String
        Get
            Return _firma1cargo
        End Get
        Set(ByVal Value As String)
            _firma1cargo = Value
        End Set
    End Property

    Public Property firma1email() As String
        Get
            Return _firma1email
        End Get
        Set(ByVal Value As String)
            _firma1email = Value
        End Set
    End Property

    Public Property firma2nombre() As String
        Get
            Return _firma2nombre
        End Get
        Set(ByVal Value As String)
            _firma2nombre = Value
        End Set
    End Property

    Public Property firma2cargo() As String
        Get
            Return _firma2cargo
        End Get
        Set(ByVal Value As String)
            _firma2cargo = Value
        End Set
    End Property

    Public Property firma2email() As String
        Get
            Return _firma2email
        End Get
        Set(ByVal Value As String)
            _firma2email = Value
        End Set
    End Property

    Public Property cuerpomailOC() As String
        Get
            Return _cuerpomailOC
        End Get
        Set(ByVal Value As String)
            _cuerpomailOC = Value
        End Set
    End Property

    Public Property ctaexistencia() As String
        Get
            Return _ctaexistencia
        End Get
        Set(ByVal Value As String)
            _ctaexistencia = Value
        End Set
    End Property

    Public Property Max_desc_lineal() As String
        Get
            Return _Max_desc_lineal
        End Get
        Set(ByVal Value As String)
            _Max_desc_lineal = Value
        End Set
    End Property

    Public Property Max_desc_global() As String
        Get
            Return _Max_desc_global
        End Get
        Set(ByVal Value As String)
            _Max_desc_global = Value
        End Set
    End Property

    Public Property DevuelveComponentes() As String
        Get
            Return _devolvercomponentes
        End Get
        Set(ByVal Value As String)
            _devolvercomponentes = Value
        End Set
    End Property

    Public Property costoauto() As String
        Get
            Return _costoauto
        End Get
        Set(ByVal Value As String)
            _costoauto = Value
        End Set
    End Property

    Public Property tipoctaexistecia() As Integer
        Get
            Return _tipoctaexistecia
        End Get
        Set(ByVal Value As Integer)
            _tipoctaexistecia = Value
        End Set
    End Property

    Public Property aprobaciones() As Integer
        Get
            Return _aprobaciones
        End Get
        Set(ByVal Value As Integer)
            _aprobaciones = Value
        End Set
    End Property

    Public Property permitedecimal() As Integer
        Get
            Return _permitedecimal
        End Get
        Set(ByVal Value As Integer)
            _permitedecimal = Value
        End Set
    End Property

    Public Property manejaserie() As Integer
        Get
            Return _manejaserie
        End Get
        Set(ByVal Value As Integer)
            _manejaserie = Value
        End Set
    End Property

    Public Property ultimaCompra() As Integer
        Get
            Return _ultimaCompra
        End Get
        Set(ByVal Value As Integer)
            _ultimaCompra = Value
        End Set
    End Property
    'Posteriormente le modificaron el nombre a manejaOfertas
    Public Property ManejaOfertas() As Integer
        Get
            Return _manejaOfertas
        End Get
        Set(ByVal Value As Integer)
            _manejaOfertas = Value
        End Set
    End Property

    Public Property unidadAlternativa() As Integer
        Get
            Return _unidadAlternativa
        End Get
        Set(ByVal Value As Integer)
            _unidadAlternativa = Value
        End Set
    End Property
    Public Property permiteEliminarLineasConsumoSol() As Integer
        Get
            Return _permiteEliminarLineasConsumoSol
        End Get
        Set(ByVal Value As Integer)
            _permiteEliminarLineasConsumoSol = Value
        End Set
    End Property
    Public Property MarcaCodAuxiliar() As Integer 'MULTIPLE CODE
        Get
            Return _marcaCodAuxiliar
        End Get
        Set(ByVal value As Integer)
            _marcaCodAuxiliar = value
        End Set
    End Property

    Public Property CodAuxiliar() As Integer 'MULTIPLE CODE
        Get
            Return _codAuxiliar
        End Get
        Set(ByVal value As Integer)
            _codAuxiliar = value
        End Set
    End Property

    Public Property procesoCalculoApi() As Integer
        Get
            Return _procesoCalculoApi
        End Get
        Set(ByVal value As Integer)
            _procesoCalculoApi = value
        End Set
    End Property

    Public Property AgregaLineaEntradaRef() As Integer
        Get
            Return _agregaLineaEntradaRef
        End Get
        Set(ByVal value As Integer)
            _agregaLineaEntradaRef = value
        End Set
    End Property

    Public Property BusquedaExacta() As Integer
        Get
            Return _busquedaExacta
        End Get
        Set(ByVal value As Integer)
            _busquedaExacta = value
        End Set
    End Property

    Public Property MultiBodegasKit() As Integer
        Get
            Return _multiBodegasKit
        End Get
        Set(ByVal value As Integer)
            _multiBodegasKit = value
        End Set
    End Property

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a '...' literal in the SQL built here;
    ''' for example D'Agua becomes D''Agua. Every quoted value in these statements passes through
    ''' it, except the dates built from Now.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Asks SQL Server for its current date and stores it in FechaSrv. Returns True when the query
    ''' yields a row and False otherwise; a NULL date leaves FechaSrv unchanged but still returns
    ''' True.
    ''' </summary>
    Public Function Fecha_Server() As Boolean
        Dim sql As String

        ' Style 105 of CONVERT gives the day, month and four-digit year joined by hyphens, day
        ' first, and FechaSrv receives that text as is.
        sql = "SELECT     CONVERT(varchar, GETDATE(), 105) AS fecha_servidor"

        Dim dr As SqlClient.SqlDataReader = _bd.obtenerDatos(sql)

        If dr.Read Then
            If Not IsDBNull(dr.Item("fecha_servidor")) Then FechaSrv = dr.Item("fecha_servidor")
            Fecha_Server = True
        Else
            Fecha_Server = False
        End If
        dr.Close()
    End Function

    ''' <summary>
    ''' Loads every setting from InvParametros. Returns True when a row was read; returns False when
    ''' obtenerDatos gives no reader or the table is empty, and also after a message box when a
    ''' column is missing. A NULL column leaves the field's previous value in place, so a second
    ''' call does not clear values that the first call set.
    ''' </summary>
    Public Function Leer() As Boolean
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            Dim sql As String

            ' The integer 0 is stored as the text "0", so both limits stay "0" when their columns
            ' are NULL and are never Nothing when Grabar calls Replace on them.
            _Max_desc_global = 0
            _Max_desc_lineal = 0

            ' SELECT * means every column named below must exist in the table. GETDATE() is added
            ' so the server time comes back in the same round trip as the settings.
            sql = " SELECT * , GETDATE() as dtservidor FROM InvParametros "


            dr = _bd.obtenerDatos(sql)

            ' A Nothing reader returns False at once, without reaching the CerrarBD call below.
            If IsNothing(dr) = True Then
                _isondatabase = False
                Return False
            Else
                ' Only the first row is used; any further rows in InvParametros are ignored.
                If dr.Read Then
                    If Not IsDBNull(dr.Item("larfam")) Then _larfam = dr.Item("larfam")
                    If Not IsDBNull(dr.Item("larsub")) Then _larsub = dr.Item("larsub")
                    If Not IsDBNull(dr.Item("larart")) Then _larart = dr.Item("larart")
                    If Not IsDBNull(dr.Item("manejaitem")) Then _manejaitem = dr.Item("manejaitem")
                    If Not IsDBNull(dr.Item("conventa")) Then _conventa = dr.Item("conventa")
                    ' The column value is converted to Long on assignment; a value that cannot
                    ' convert ends in the general Catch.
                    If Not IsDBNull(dr.Item("moniva")) Then _moniva = dr.Item("moniva")
                    If Not IsDBNull(dr.Item("cenxdetalle")) Then _cenxdetalle = dr.Item("cenxdetalle")
                    If Not IsDBNull(dr.Item("modfecha")) Then _modfecha = dr.Item("modfecha")
                    If Not IsDBNull(dr.Item("validaoc")) Then _validaoc = dr.Item("validaoc")
                    If Not IsDBNull(dr.Item("año")) Then _año = dr.Item("año")
                    If Not IsDBNull(dr.Item("fecha")) Then _fecha = dr.Item("fecha")
                    If Not IsDBNull(dr.Item("coment")) Then _coment = dr.Item("coment")
                    If Not IsDBNull(dr.Item("version")) Then _version = dr.Item("version")
                    If Not IsDBNull(dr.Item("firma1nombre")) Then _firma1nombre = dr.Item("firma1nombre")
                    If Not IsDBNull(dr.Item("firma1cargo")) Then _firma1cargo = dr.Item("firma1cargo")
                    If Not IsDBNull(dr.Item("firma1email")) Then _firma1email = dr.Item("firma1email")
                    If Not IsDBNull(dr.Item("firma2nombre")) Then _firma2nombre = dr.Item("firma2nombre")
                    If Not IsDBNull(dr.Item("firma2cargo")) Then _firma2cargo = dr.Item("firma2cargo")
                    If Not IsDBNull(dr.Item("firma2email")) Then _firma2email = dr.Item("firma2email")
                    If Not IsDBNull(dr.Item("cuerpomailOC")) Then _cuerpomailOC = dr.Item("cuerpomailOC")
                    If Not IsDBNull(dr.Item("ctaexistencia")) Then _ctaexistencia = dr.Item("ctaexistencia")
                    If Not IsDBNull(dr.Item("max_desc_global")) Then _Max_desc_global = dr.Item("max_desc_global")

                    If Not IsDBNull(dr.Item("max_desc_lineal")) Then _Max_desc_lineal = dr.Item("max_desc_lineal")
                    If Not IsDBNull(dr.Item("devolvercomponentes")) Then _devolvercomponentes = dr.Item("devolvercomponentes")
                    If Not IsDBNull(dr.Item("costoauto")) Then _costoauto = dr.Item("costoauto")
                    If Not IsDBNull(dr.Item("tipoctaexistencia")) Then _tipoctaexistecia = dr.Item("tipoctaexistencia")
                    If Not IsDBNull(dr.Item("aprobaciones")) Then _aprobaciones = dr.Item("aprobaciones")
                    If Not IsDBNull(dr.Item("permitirDecimales")) Then _permitedecimal = dr.Item("permitirDecimales") 'Caso 1477
                    If Not IsDBNull(dr.Item("manejaSerie")) Then _manejaserie = dr.Item("manejaSerie") 'Caso 1477
                    If Not IsDBNull(dr.Item("ultimaCompra")) Then _ultimaCompra = dr.Item("ultimaCompra")
                    If Not IsDBNull(dr.Item("manejaOfertas")) Then _manejaOfertas = dr.Item("manejaOfertas")
                    If Not IsDBNull(dr.Item("unidadAlternativa")) Then _unidadAlternativa = dr.Item("unidadAlternativa")
                    ' dtservidor comes from GETDATE() and is never NULL, so it is read without the
                    ' IsDBNull guard; the value goes to DTServidor, not to a field of this class.
                    DTServidor = dr.Item("dtservidor") 'Caso 1245
                    If Not IsDBNull(dr.Item("eliminarLineasConsumoSol")) Then _permiteEliminarLineasConsumoSol = dr.Item("eliminarLineasConsumoSol")

                    If Not IsDBNull(dr.Item("marcaCodigoAuxiliar")) Then _marcaCodAuxiliar = dr.Item("marcaCodigoAuxiliar")
                    If Not IsDBNull(dr.Item("codigoAuxiliar")) Then _codAuxiliar = dr.Item("codigoAuxiliar")
                    If Not IsDBNull(dr.Item("procesoCalculoApi")) Then _procesoCalculoApi = dr.Item("procesoCalculoApi")
                    If Not IsDBNull(dr.Item("agregaLineaEntradaRef")) Then _agregaLineaEntradaRef = dr.Item("agregaLineaEntradaRef")
                    If Not IsDBNull(dr.Item("busquedaExacta")) Then _busquedaExacta = dr.Item("busquedaExacta")
                    If Not IsDBNull(dr.Item("multiBodegasKit")) Then _multiBodegasKit = dr.Item("multiBodegasKit")

                    _isondatabase = True
                    Leer = True
                Else
                    _isondatabase = False
                    Leer = False
                End If
            End If
            ' Leer is the only method here that closes the connection, on this path and in both
            ' Catch blocks.
            dr.Close()
            _bd.CerrarBD()
        Catch ex As System.IndexOutOfRangeException
            ' The reader may be Nothing or already closed when the error happens, so both cases
            ' are checked before closing it.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            _bd.CerrarBD()
            MessageBox.Show("Campo " + ex.Message + " No existe ", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _isondatabase = False
            ' Any other exception ends the call with the function's default value, False, after
            ' showing its message.
            Return False
        Catch ex As Exception
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            _bd.CerrarBD()
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loads the twelve month values for the year in _año from InvPeriodos. Returns True and sets
    ''' _isondatabase when a row exists. When none exists it returns False and clears _isondatabase,
    ''' so the next Grabar_Periodo inserts, and every month stays "False".
    ''' </summary>
    Public Function Leer_Periodo() As Boolean
        ' Assigning the Boolean False to these String fields stores the text "False", which each
        ' month keeps when the year has no row or its column is NULL.
        _mes01 = False
        _mes02 = False
        _mes03 = False
        _mes04 = False
        _mes05 = False
        _mes06 = False
        _mes07 = False
        _mes08 = False
        _mes09 = False
        _mes10 = False
        _mes11 = False
        _mes12 = False

        Dim sql As String

        ' _año must already be set, by Leer or through the año property; the year is compared as
        ' text and only the first matching row is read.
        sql = " SELECT * FROM InvPeriodos WHERE año = '" & SqlTexto(_año) & "'"

        Dim dr As SqlClient.SqlDataReader = _bd.obtenerDatos(sql)

        If dr.Read Then
            If Not IsDBNull(dr.Item("mes01")) Then _mes01 = dr.Item("mes01")
            If Not IsDBNull(dr.Item("mes02")) Then _mes02 = dr.Item("mes02")
            If Not IsDBNull(dr.Item("mes03")) Then _mes03 = dr.Item("mes03")
            If Not IsDBNull(dr.Item("mes04")) Then _mes04 = dr.Item("mes04")
            If Not IsDBNull(dr.Item("mes05")) Then _mes05 = dr.Item("mes05")
            If Not IsDBNull(dr.Item("mes06")) Then _mes06 = dr.Item("mes06")
            If Not IsDBNull(dr.Item("mes07")) Then _mes07 = dr.Item("mes07")
            If Not IsDBNull(dr.Item("mes08")) Then _mes08 = dr.Item("mes08")
            If Not IsDBNull(dr.Item("mes09")) Then _mes09 = dr.Item("mes09")
            If Not IsDBNull(dr.Item("mes10")) Then _mes10 = dr.Item("mes10")
            If Not IsDBNull(dr.Item("mes11")) Then _mes11 = dr.Item("mes11")
            If Not IsDBNull(dr.Item("mes12")) Then _mes12 = dr.Item("mes12")
            _isondatabase = True
            Leer_Periodo = True
        Else
            _isondatabase = False
            Leer_Periodo = False
        End If
        ' Unlike Leer, there is no Try and no CerrarBD here, so any exception raised while reading
        ' reaches the caller.
        dr.Close()
    End Function

    ''' <summary>
    ''' Writes the settings back to InvParametros with one UPDATE built as text. Returns True and
    ''' sets _isondatabase to True whatever EjecutarSQL reports.
    ''' </summary>
    Public Function Grabar() As Boolean
        Dim sql As String

        ' The UPDATE has no WHERE clause, so it applies to every row of InvParametros; Leer reads
        ' only the first.
        sql = " UPDATE InvParametros "
        sql = sql & " SET    larfam = '" & SqlTexto(_larfam) & "'"
        sql = sql & "       ,larsub = '" & SqlTexto(_larsub) & "'"
        sql = sql & "       ,larart = '" & SqlTexto(_larart) & "'"
        sql = sql & "       ,manejaitem = '" & SqlTexto(_manejaitem) & "'"
        sql = sql & "       ,conventa = '" & SqlTexto(_conventa) & "'"
        ' Numeric settings go in unquoted through CStr, which adds no separators, so a moniva of
        ' 19 is written as 19; the Integer settings below follow the same rule.
        sql = sql & "       ,moniva = " & CStr(_moniva)
        sql = sql & "       ,cenxdetalle = '" & SqlTexto(_cenxdetalle) & "'"
        sql = sql & "       ,modfecha = '" & SqlTexto(_modfecha) & "'"
        sql = sql & "       ,validaoc = '" & SqlTexto(_validaoc) & "'"
        sql = sql & "       ,año = '" & SqlTexto(_año) & "'"
        sql = sql & "       ,fecha = '" & SqlTexto(_fecha) & "'"
        sql = sql & "       ,coment = '" & SqlTexto(_coment) & "'"
        sql = sql & "       ,firma1nombre = '" & SqlTexto(_firma1nombre) & "'"
        sql = sql & "       ,firma1cargo = '" & SqlTexto(_firma1cargo) & "'"
        sql = sql & "       ,firma1email = '" & SqlTexto(_firma1email) & "'"
        sql = sql & "       ,firma2nombre = '" & SqlTexto(_firma2nombre) & "'"
        sql = sql & "       ,firma2cargo = '" & SqlTexto(_firma2cargo) & "'"
        sql = sql & "       ,firma2email = '" & SqlTexto(_firma2email) & "'"
        sql = sql & "       ,ctaexistencia = '" & SqlTexto(_ctaexistencia) & "'"
        ' A 0 is prefixed and a decimal comma becomes a point: "12,5" is written as '012.5', and
        ' an empty value as '0'. The field must not be Nothing, since Replace is called on it
        ' directly.
        sql = sql & "       ,max_desc_global  = '0" & SqlTexto(_Max_desc_global.Replace(",", ".")) & "'"

        sql = sql & "       ,max_desc_lineal  = '0" & SqlTexto(_Max_desc_lineal.Replace(",", ".")) & "'"
        sql = sql & "       ,devolvercomponentes  = '" & SqlTexto(_devolvercomponentes) & "'"

        sql = sql & "       ,costoauto  = '" & SqlTexto(_costoauto) & "'"
        sql = sql & "       ,tipoctaexistencia  = " & CStr(_tipoctaexistecia)
        'aprobaciones
        sql = sql & "       ,aprobaciones  = " & CStr(_aprobaciones)
        sql = sql & "       ,permitirDecimales  = " & CStr(_permitedecimal) 'Caso 1477
        sql = sql & "       ,manejaSerie = " & CStr(_manejaserie) 'Caso 1477
        sql = sql & "       ,ultimaCompra  = " & CStr(_ultimaCompra)
        sql = sql & "       ,manejaOfertas = " & CStr(_manejaOfertas)
        sql = sql & "       ,unidadAlternativa = " & CStr(_unidadAlternativa)
        sql = sql & "       ,eliminarLineasConsumoSol = " & CStr(_permiteEliminarLineasConsumoSol)
        sql = sql & "       ,marcaCodigoAuxiliar = " & CStr(_marcaCodAuxiliar)
        sql = sql & "       ,codigoAuxiliar = " & CStr(_codAuxiliar)
        sql = sql & "       ,procesoCalculoApi = " & CStr(_procesoCalculoApi)
        sql = sql & "       ,agregaLineaEntradaRef = " & CStr(_agregaLineaEntradaRef)
        sql = sql & "       ,busquedaExacta = " & CStr(_busquedaExacta)
        sql = sql & "       ,multiBodegasKit = " & CStr(_multiBodegasKit)
        _bd.EjecutarSQL(sql, False, True)
        _isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Saves the twelve month values for the year in _año. It updates the InvPeriodos row when
    ''' _isondatabase is True and inserts a new row otherwise, so it relies on Leer_Periodo having
    ''' run for the same year with no Leer or Grabar in between. Returns EjecutarSQL's result.
    ''' </summary>
    Public Function Grabar_Periodo() As Boolean
        Dim sql As String

        ' On UPDATE only logmod and fecmod are refreshed; loging and fecing, filled on INSERT,
        ' keep their values.
        If _isondatabase = True Then
            sql = " UPDATE InvPeriodos "
            sql = sql & " SET    mes01 = '" & SqlTexto(_mes01) & "'"
            sql = sql & ",          mes02 = '" & SqlTexto(_mes02) & "'"
            sql = sql & ",          mes03 = '" & SqlTexto(_mes03) & "'"
            sql = sql & ",          mes04 = '" & SqlTexto(_mes04) & "'"
            sql = sql & ",          mes05 = '" & SqlTexto(_mes05) & "'"
            sql = sql & ",          mes06 = '" & SqlTexto(_mes06) & "'"
            sql = sql & ",          mes07 = '" & SqlTexto(_mes07) & "'"
            sql = sql & ",          mes08 = '" & SqlTexto(_mes08) & "'"
            sql = sql & ",          mes09 = '" & SqlTexto(_mes09) & "'"
            sql = sql & ",          mes10 = '" & SqlTexto(_mes10) & "'"
            sql = sql & ",          mes11 = '" & SqlTexto(_mes11) & "'"
            sql = sql & ",          mes12 = '" & SqlTexto(_mes12) & "'"
            ' login_id is recorded as the user of the last modification.
            sql = sql & ",          logmod = '" & SqlTexto(login_id) & "'"
            ' The date is the client's, not the server's. It is written as yyyyMMdd, which the
            ' server reads the same way under any date format setting.
            sql = sql & ",          fecmod = '" & Now.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & "'"
            sql = sql & " WHERE año = '" & SqlTexto(_año) & "'"
        Else
            ' A new row gets the same user and date in its creation columns (loging, fecing) and
            ' its modification columns (logmod, fecmod).
            sql = " INSERT INTO InvPeriodos ( "
            sql = sql & "        año "
            sql = sql & "       ,mes01 "
            sql = sql & "       ,mes02 "
            sql = sql & "       ,mes03 "
            sql = sql & "       ,mes04 "
            sql = sql & "       ,mes05 "
            sql = sql & "       ,mes06 "
            sql = sql & "       ,mes07 "
            sql = sql & "       ,mes08 "
            sql = sql & "       ,mes09 "
            sql = sql & "       ,mes10 "
            sql = sql & "       ,mes11 "
            sql = sql & "       ,mes12 "
            sql = sql & ",          loging "
            sql = sql & ",          fecing "
            sql = sql & ",          logmod "
            sql = sql & ",          fecmod "
            sql = sql & ")"
            sql = sql & " VALUES ( "
            sql = sql & "          '" & SqlTexto(_año) & "'"
            sql = sql & "         ,'" & SqlTexto(_mes01) & "'"
            sql = sql & "         ,'" & SqlTexto(_mes02) & "'"
            sql = sql & "         ,'" & SqlTexto(_mes03) & "'"
            sql = sql & "         ,'" & SqlTexto(_mes04) & "'"
            sql = sql & "         ,'" & SqlTexto(_mes05) & "'"
            sql = sql & "         ,'" & SqlTexto(_mes06) & "'"
            sql = sql & "         ,'" & SqlTexto(_mes07) & "'"
            sql = sql & "         ,'" & SqlTexto(_mes08) & "'"
            sql = sql & "         ,'" & SqlTexto(_mes09) & "'"
            sql = sql & "         ,'" & SqlTexto(_mes10) & "'"
            sql = sql & "         ,'" & SqlTexto(_mes11) & "'"
            sql = sql & "         ,'" & SqlTexto(_mes12) & "'"
            sql = sql & ",          '" & SqlTexto(login_id) & "'"
            sql = sql & ",          '" & Now.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & "'"
            sql = sql & ",          '" & SqlTexto(login_id) & "'"
            sql = sql & ",          '" & Now.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & "'"
            sql = sql & " )"
        End If

        Grabar_Periodo = _bd.EjecutarSQL(sql, False, True)
        ' _isondatabase turns True only after a successful save, so a second save of the same year
        ' updates the row instead of inserting it again. After a failure the flag keeps its value,
        ' and a retry runs the same kind of statement.
        If Grabar_Periodo Then _isondatabase = True
    End Function

End Class
