Imports System.Data.SqlClient

''' <summary>
''' Customer or supplier (cuenta corriente) of conCtacte, with its branches (ConSucursales), its
''' dispatch addresses (conDirecciones, conDespachos) and the commune/region lookups the forms
''' need. tipo: 1 cliente, 2 proveedor, 9 universal. Leer decides whether Grabar inserts or
''' updates; Grabar writes only conCtacte: branch 1, contact and dispatch address of a new record
''' are written by the caller (GrabarSucursal/GrabarSucursal_Cliente, GrabarDespacho).
''' </summary>
Public Class Clientes

    ''' <summary>
    ''' Kept as trimmed text. RutNumero turns it into the INT key used by the queries, and Leer,
    ''' Grabar, Borrar, Cliente_Uso and the branch and dispatch writers stop early when that fails.
    ''' </summary>
    Private _rutcte As String = ""
    Private _codcte As String = ""
    Private _digcte As String = ""
    Private _nomcte As String = ""
    Private _gircte As String = ""
    Private _dircte As String = ""
    Private _ciudad As String = ""
    ''' <summary>
    ''' Commune id written to conCtacte.comcte. GrabarSucursal_Cliente also copies it into the
    ''' branch's comsuc.
    ''' </summary>
    Private _comcte As Integer
    Private _foncte1 As String = ""
    Private _foncte2 As String = ""
    Private _faxcte1 As String = ""
    Private _emacte As String = ""
    Private _coment As String = ""
    Private _motivo As String = ""
    ''' <summary>
    ''' Held as an Integer but sent to the database as text (CStr) by Grabar.
    ''' </summary>
    Private _codpag As Integer
    Private _plapag As Decimal
    ''' <summary>
    ''' Whole-number text rather than a number. The setters and Leer both normalise it through
    ''' Monto, so discred and Grabar can parse it back.
    ''' </summary>
    Private _maxcred As String = "0"
    Private _uticred As String = "0"
    Private _status As Integer
    ''' <summary>
    ''' The default Date value means "no date": Leer stores it for a NULL column, and Grabar sends
    ''' DBNull for it.
    ''' </summary>
    Private _fecsta As Date
    Private _ingcte As Date
    Private _tipo As Integer
    Private _codven As Integer
    Private _cobrador As Integer
    Private _codlis As Integer
    Private _codlisp As Integer
    Private _codcen As Integer
    Private _medpag As Integer
    Private _loging As String = ""
    Private _logmod As String = ""
    ''' <summary>
    ''' Display text built by FechaTexto. Grabar never reads the two audit date fields and stamps
    ''' GETDATE() instead.
    ''' </summary>
    Private _fecing As String = ""
    Private _fecmod As String = ""

    'Nombres de comuna, ciudad y region
    Private _nomcom As String = ""
    Private _nomciu As String = ""
    Private _nomreg As String = ""
    ''' <summary>
    ''' Only Region_PorComuna and leer_comuna read this. Leer does not fill it.
    ''' </summary>
    Private _idcomuna As Integer

    'Datos de la Sucursal
    Private _codsuc As Integer = 1
    Private _nomsuc As String = ""
    Private _dirsuc As String = ""
    Private _comsuc As Integer
    Private _ciusuc As Integer
    Private _regsuc As Integer
    Private _fonsuc As String = ""
    Private _faxsuc As String = ""

    'Datos de Despacho
    Private _dirdes As String = ""
    ''' <summary>
    ''' The dispatch fields may hold either names or ids as text. GrabarDespacho and
    ''' ActualizarDespacho resolve them through IdPorNombre.
    ''' </summary>
    Private _comdes As String = ""
    Private _ciudes As String = ""
    Private _regdes As String = ""

    Private _bd As BD
    Private _strCon As String
    ''' <summary>
    ''' Set True by a Leer that finds the row or by a successful Grabar. Set False by a Leer that
    ''' misses or by Borrar. It decides between INSERT and UPDATE in Grabar.
    ''' </summary>
    Private _isondatabase As Boolean
    ''' <summary>
    ''' Set only by LeerSucursal and GrabarSucursal. It picks between INSERT and UPDATE for the
    ''' branch.
    ''' </summary>
    Private _sucursalenbd As Boolean

    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
        ' The string is kept for Conexion, which opens a connection per statement through
        ' SqlEjecutar and SqlTabla.
        _strCon = strCon
    End Sub

#Region " Propiedades "
    Public Property rutcte() As String
        Get
            Return _rutcte
        End Get
        Set(ByVal value As String)
            ' Texto maps Nothing to "" before the trim, so setting Nothing never throws.
            _rutcte = Texto(value).Trim
        End Set
    End Property
    Public Property codcte() As String
        Get
            Return _codcte
        End Get
        Set(ByVal value As String)
            _codcte = Texto(value)
        End Set
    End Property
    Public Property digcte() As String
        Get
            Return _digcte
        End Get
        Set(ByVal value As String)
            ' Check digit kept trimmed and upper case; for example "k " becomes "K".
            _digcte = Texto(value).Trim.ToUpper
        End Set
    End Property
    Public Property nomcte() As String
        Get
            Return _nomcte
        End Get
        Set(ByVal value As String)
            _nomcte = Texto(value)
        End Set
    End Property
    Public Property gircte() As String
        Get
            Return _gircte
        End Get
        Set(ByVal value As String)
            _gircte = Texto(value)
        End Set
    End Property
    Public Property dircte() As String
        Get
            Return _dircte
        End Get
        Set(ByVal value As String)
            _dircte = Texto(value)
        End Set
    End Property
    Public Property ciudad() As String
        Get
            Return _ciudad
        End Get
        Set(ByVal value As String)
            _ciudad = Texto(value)
        End Set
    End Property
    Public Property comcte() As Integer
        Get
            Return _comcte
        End Get
        Set(ByVal value As Integer)
            _comcte = value
        End Set
    End Property
    Public Property foncte1() As String
        Get
            Return _foncte1
        End Get
        Set(ByVal value As String)
            _foncte1 = Texto(value)
        End Set
    End Property
    Public Property foncte2() As String
        Get
            Return _foncte2
        End Get
        Set(ByVal value As String)
            _foncte2 = Texto(value)
        End Set
    End Property
    Public Property faxcte1() As String
        Get
            Return _faxcte1
        End Get
        Set(ByVal value As String)
            _faxcte1 = Texto(value)
        End Set
    End Property
    Public Property emacte() As String
        Get
            Return _emacte
        End Get
        Set(ByVal value As String)
            _emacte = Texto(value)
        End Set
    End Property
    Public Property coment() As String
        Get
            Return _coment
        End Get
        Set(ByVal value As String)
            _coment = Texto(value)
        End Set
    End Property
    Public Property motivo() As String
        Get
            Return _motivo
        End Get
        Set(ByVal value As String)
            _motivo = Texto(value)
        End Set
    End Property
    ''' <summary>Condición de pago (VenCondicionPago.codpag).</summary>
    Public Property codpag() As Integer
        Get
            Return _codpag
        End Get
        Set(ByVal value As Integer)
            _codpag = value
        End Set
    End Property
    Public Property plapag() As Decimal
        Get
            Return _plapag
        End Get
        Set(ByVal value As Decimal)
            _plapag = value
        End Set
    End Property
    ''' <summary>Crédito máximo as whole-number text ("1500000"); text that is not a number is 0.</summary>
    Public Property maxcred() As String
        Get
            Return _maxcred
        End Get
        Set(ByVal value As String)
            ' Monto reads the leading number with Val, and "0" formatting rounds to a whole
            ' number. So "1500000.7" becomes "1500001", while "1.500.000" stops at the second dot,
            ' giving 1.5 and then "2".
            _maxcred = Monto(value).ToString("0", Globalization.CultureInfo.InvariantCulture)
        End Set
    End Property
    Public Property uticred() As String
        Get
            Return _uticred
        End Get
        Set(ByVal value As String)
            _uticred = Monto(value).ToString("0", Globalization.CultureInfo.InvariantCulture)
        End Set
    End Property
    ''' <summary>Crédito disponible: máximo menos utilizado.</summary>
    Public ReadOnly Property discred() As String
        Get
            ' For example, max "1500000" and used "400000" give "1100000". When used exceeds max
            ' the result is negative.
            Return (Monto(_maxcred) - Monto(_uticred)).ToString("0", Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property
    Public Property status() As Integer
        Get
            Return _status
        End Get
        Set(ByVal value As Integer)
            _status = value
        End Set
    End Property
    Public Property fecsta() As Date
        Get
            Return _fecsta
        End Get
        Set(ByVal value As Date)
            _fecsta = value
        End Set
    End Property
    Public Property ingcte() As Date
        Get
            Return _ingcte
        End Get
        Set(ByVal value As Date)
            _ingcte = value
        End Set
    End Property
    Public Property tipo() As Integer
        Get
            Return _tipo
        End Get
        Set(ByVal value As Integer)
            _tipo = value
        End Set
    End Property
    Public Property codven() As Integer
        Get
            Return _codven
        End Get
        Set(ByVal value As Integer)
            _codven = value
        End Set
    End Property
    ''' <summary>Cobrador (CobCobradores.codcob), stored in conCtacte.codcob.</summary>
    Public Property cobrador() As Integer
        Get
            Return _cobrador
        End Get
        Set(ByVal value As Integer)
            _cobrador = value
        End Set
    End Property
    Public Property codlis() As Integer
        Get
            Return _codlis
        End Get
        Set(ByVal value As Integer)
            _codlis = value
        End Set
    End Property
    Public Property codlisp() As Integer
        Get
            Return _codlisp
        End Get
        Set(ByVal value As Integer)
            _codlisp = value
        End Set
    End Property
    Public Property codcen() As Integer
        Get
            Return _codcen
        End Get
        Set(ByVal value As Integer)
            _codcen = value
        End Set
    End Property
    Public Property medpag() As Integer
        Get
            Return _medpag
        End Get
        Set(ByVal value As Integer)
            _medpag = value
        End Set
    End Property
    Public Property loging() As String
        Get
            Return _loging
        End Get
        Set(ByVal value As String)
            _loging = Texto(value)
        End Set
    End Property
    Public Property logmod() As String
        Get
            Return _logmod
        End Get
        Set(ByVal value As String)
            _logmod = Texto(value)
        End Set
    End Property
    Public Property fecing() As String
        Get
            Return _fecing
        End Get
        Set(ByVal value As String)
            _fecing = Texto(value)
        End Set
    End Property
    Public Property fecmod() As String
        Get
            Return _fecmod
        End Get
        Set(ByVal value As String)
            _fecmod = Texto(value)
        End Set
    End Property
    Public Property nomcom() As String
        Get
            Return _nomcom
        End Get
        Set(ByVal value As String)
            _nomcom = Texto(value)
        End Set
    End Property
    Public Property nomciu() As String
        Get
            Return _nomciu
        End Get
        Set(ByVal value As String)
            _nomciu = Texto(value)
        End Set
    End Property
    Public Property nomreg() As String
        Get
            Return _nomreg
        End Get
        Set(ByVal value As String)
            _nomreg = Texto(value)
        End Set
    End Property
    ''' <summary>Commune (PriComuna.IdComuna) for Region_PorComuna and leer_comuna.</summary>
    Public Property idcomuna() As Integer
        Get
            Return _idcomuna
        End Get
        Set(ByVal value As Integer)
            _idcomuna = value
        End Set
    End Property
    Public Property codsuc() As Integer
        Get
            Return _codsuc
        End Get
        Set(ByVal value As Integer)
            _codsuc = value
        End Set
    End Property
    Public Property nomsuc() As String
        Get
            Return _nomsuc
        End Get
        Set(ByVal value As String)
            _nomsuc = Texto(value)
        End Set
    End Property
    Public Property dirsuc() As String
        Get
            Return _dirsuc
        End Get
        Set(ByVal value As String)
            _dirsuc = Texto(value)
        End Set
    End Property
    Public Property comsuc() As Integer
        Get
            Return _comsuc
        End Get
        Set(ByVal value As Integer)
            _comsuc = value
        End Set
    End Property
    Public Property ciusuc() As Integer
        Get
            Return _ciusuc
        End Get
        Set(ByVal value As Integer)
            _ciusuc = value
        End Set
    End Property
    Public Property regsuc() As Integer
        Get
            Return _regsuc
        End Get
        Set(ByVal value As Integer)
            _regsuc = value
        End Set
    End Property
    Public Property fonsuc() As String
        Get
            Return _fonsuc
        End Get
        Set(ByVal value As String)
            _fonsuc = Texto(value)
        End Set
    End Property
    Public Property faxsuc() As String
        Get
            Return _faxsuc
        End Get
        Set(ByVal value As String)
            _faxsuc = Texto(value)
        End Set
    End Property
    Public Property dirdes() As String
        Get
            Return _dirdes
        End Get
        Set(ByVal value As String)
            _dirdes = Texto(value)
        End Set
    End Property
    ''' <summary>Commune of the dispatch address: its name (or its id as text).</summary>
    Public Property comdes() As String
        Get
            Return _comdes
        End Get
        Set(ByVal value As String)
            _comdes = Texto(value)
        End Set
    End Property
    Public Property ciudes() As String
        Get
            Return _ciudes
        End Get
        Set(ByVal value As String)
            _ciudes = Texto(value)
        End Set
    End Property
    Public Property regdes() As String
        Get
            Return _regdes
        End Get
        Set(ByVal value As String)
            _regdes = Texto(value)
        End Set
    End Property
#End Region

#Region " Ayudantes "
    ''' <summary>
    ''' Nothing and DBNull become "". Any other value goes through CStr, which throws for types it
    ''' cannot convert.
    ''' </summary>
    Private Shared Function Texto(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
        Return CStr(valor)
    End Function

    ''' <summary>
    ''' Val reads the leading number, so "12abc" gives 12 and "abc" gives 0. CInt then rounds half
    ''' to even (2.5 gives 2) and throws outside the Integer range.
    ''' </summary>
    Private Shared Function Entero(ByVal valor As Object) As Integer
        If valor Is Nothing OrElse IsDBNull(valor) Then Return 0
        Return CInt(Val(CStr(valor).Trim))
    End Function

    ''' <summary>Invariant number of a text ("1500000" → 1500000, "" or "abc" → 0).</summary>
    Private Shared Function Monto(ByVal valor As Object) As Decimal
        If valor Is Nothing OrElse IsDBNull(valor) Then Return 0
        ' A Decimal is returned as it is, avoiding the Double round trip through Val.
        If TypeOf valor Is Decimal Then Return CDec(valor)
        ' Val always uses a dot as the decimal separator, whatever the culture, and ignores text
        ' after the number.
        Return CDec(Val(CStr(valor).Trim))
    End Function

    ''' <summary>The RUT as the INT key of conCtacte; -1 when the text is not a whole number.</summary>
    Private Function RutNumero() As Integer
        Dim n As Long
        ' "12345678" gives 12345678, while "12.345.678", "-5" or "" give -1. Parsing as Long first
        ' lets values above Integer.MaxValue return -1 instead of overflowing.
        If _rutcte = "" OrElse Not Long.TryParse(_rutcte, n) OrElse n > Integer.MaxValue OrElse n < 0 Then Return -1
        Return CInt(n)
    End Function

    Private Function Conexion() As String
        ' An empty string passed to New falls back to the global StrCon.
        Return If(String.IsNullOrEmpty(_strCon), StrCon, _strCon)
    End Function

    ''' <summary>Runs one statement with its parameters; errors are logged and give -1.</summary>
    Private Function Ejecutar(ByVal sql As String, ParamArray pares() As Object) As Integer
        Try
            ' pares is a flat name/value list such as "@rutcte", rut. Callers treat a result below
            ' 1 as nothing written.
            Return SqlEjecutar(Conexion(), sql, pares)
        Catch ex As Exception
            Log(dirdellog, $"ERROR – ‘{ex.Message}’", sql, True, MessageBoxIcon.Error, "Clientes", True)
            ' -1 keeps an exception apart from a statement that ran but touched no rows.
            Return -1
        End Try
    End Function

    ''' <summary>First row of a query, or Nothing.</summary>
    Private Function Fila(ByVal sql As String, ParamArray pares() As Object) As DataRow
        ' Tabla gives Nothing on error, so callers get Nothing both for a failed query and for no
        ' rows.
        Dim t As DataTable = Tabla(sql, pares)
        If t Is Nothing OrElse t.Rows.Count = 0 Then Return Nothing
        Return t.Rows(0)
    End Function

    Private Function Tabla(ByVal sql As String, ParamArray pares() As Object) As DataTable
        Try
            Return SqlTabla(Conexion(), sql, pares)
        Catch ex As Exception
            Log(dirdellog, $"ERROR – ‘{ex.Message}’", sql, True, MessageBoxIcon.Error, "Clientes", True)
            Return Nothing
        End Try
    End Function

    Private Shared Function Campo(ByVal r As DataRow, ByVal nombre As String) As Object
        ' A column absent from the result gives Nothing, which Texto, Entero and Monto turn into
        ' "", 0 and 0.
        If r.Table.Columns.Contains(nombre) Then Return r(nombre)
        Return Nothing
    End Function

    Private Shared Function FechaTexto(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
        ' CDate throws for a value that is not a date. The text is day-month-year with a 24-hour
        ' time.
        Return CDate(valor).ToString("dd-MM-yyyy HH:mm")
    End Function
#End Region

    ''' <summary>
    ''' Loads the conCtacte row of rutcte. Empty or non-numeric rutcte → False without a query. A
    ''' missing row leaves the fields as they were and marks the record as new.
    ''' </summary>
    Public Function Leer() As Boolean
        Dim rut As Integer = RutNumero()
        ' Returns before any query and leaves _isondatabase as it was, so a later Grabar still
        ' follows the earlier state.
        If rut < 0 Then Return False
        Dim r As DataRow = Fila("SELECT * FROM conCtacte WHERE rutcte = @rutcte", "@rutcte", rut)
        If r Is Nothing Then
            ' A miss makes the next Grabar insert a new row.
            _isondatabase = False
            Return False
        End If
        ' From here every field is overwritten, so values from a previously loaded customer do not
        ' survive.
        _codcte = Texto(Campo(r, "codcte"))
        _digcte = Texto(Campo(r, "digcte")).Trim
        _nomcte = Texto(Campo(r, "nomcte"))
        _gircte = Texto(Campo(r, "gircte"))
        _dircte = Texto(Campo(r, "dircte"))
        _ciudad = Texto(Campo(r, "ciudad"))
        _tipo = Entero(Campo(r, "tipo"))
        _status = Entero(Campo(r, "status"))
        _comcte = Entero(Campo(r, "comcte"))
        ' A NULL or 0 branch in the row becomes 1.
        _codsuc = Math.Max(1, Entero(Campo(r, "codsuc")))
        _codven = Entero(Campo(r, "codven"))
        ' The column is codcob while the field is _cobrador; Grabar writes it back as @codcob.
        _cobrador = Entero(Campo(r, "codcob"))
        _codlis = Entero(Campo(r, "codlis"))
        _codlisp = Entero(Campo(r, "codlisp"))
        _codcen = Entero(Campo(r, "codcen"))
        _medpag = Entero(Campo(r, "medpag"))
        _foncte1 = Texto(Campo(r, "foncte1"))
        _foncte2 = Texto(Campo(r, "foncte2"))
        _faxcte1 = Texto(Campo(r, "faxcte1"))
        _emacte = Texto(Campo(r, "emacte"))
        _coment = Texto(Campo(r, "coment"))
        _motivo = Texto(Campo(r, "motivo"))
        _codpag = Entero(Campo(r, "codpag"))
        _plapag = Monto(Campo(r, "plapag"))
        _maxcred = Monto(Campo(r, "maxcred")).ToString("0", Globalization.CultureInfo.InvariantCulture)
        _uticred = Monto(Campo(r, "uticred")).ToString("0", Globalization.CultureInfo.InvariantCulture)
        Dim f As Object = Campo(r, "fecsta")
        ' NULL becomes the default Date, which Grabar turns back into DBNull.
        _fecsta = If(f Is Nothing OrElse IsDBNull(f), Nothing, CDate(f))
        f = Campo(r, "ingcte")
        _ingcte = If(f Is Nothing OrElse IsDBNull(f), Nothing, CDate(f))
        _loging = Texto(Campo(r, "loging"))
        _logmod = Texto(Campo(r, "logmod"))
        ' Only for display; Grabar does not read these.
        _fecing = FechaTexto(Campo(r, "fecing"))
        _fecmod = FechaTexto(Campo(r, "fecmod"))
        _isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Updates the row when the last Leer found it, else inserts it (loging/fecing and logmod/fecmod
    ''' from login_id and the server clock). Writes conCtacte only. False when rutcte is not a number
    ''' or the statement fails.
    ''' </summary>
    Public Function Grabar() As Boolean
        Dim rut As Integer = RutNumero()
        If rut < 0 Then Return False
        ' Comparing with Nothing tests for the default Date, so an unset date is stored as NULL.
        Dim fecsta As Object = If(_fecsta = Nothing, CObj(DBNull.Value), _fecsta)
        Dim ingcte As Object = If(_ingcte = Nothing, CObj(DBNull.Value), _ingcte)
        ' Both statements draw from this one list. The UPDATE leaves codsuc unchanged, @codpag
        ' goes as text, and @login fills loging and logmod on insert and only logmod on update.
        Dim valores() As Object = {"@rutcte", rut, "@codcte", _codcte, "@digcte", _digcte, "@nomcte", _nomcte,
            "@gircte", _gircte, "@dircte", _dircte, "@ciudad", _ciudad, "@tipo", _tipo, "@status", _status,
            "@comcte", _comcte, "@codsuc", _codsuc, "@codven", _codven, "@codcob", _cobrador, "@codlis", _codlis,
            "@codlisp", _codlisp, "@codcen", _codcen, "@medpag", _medpag, "@foncte1", _foncte1,
            "@foncte2", _foncte2, "@faxcte1", _faxcte1, "@emacte", _emacte, "@coment", _coment,
            "@motivo", _motivo, "@codpag", CStr(_codpag), "@plapag", _plapag, "@maxcred", Monto(_maxcred),
            "@uticred", Monto(_uticred), "@fecsta", fecsta, "@ingcte", ingcte, "@login", Texto(login_id)}
        Dim sql As String
        ' A new object has never been read, so it inserts. Call Leer first to update an existing
        ' RUT.
        If _isondatabase Then
            sql = "UPDATE conCtacte SET codcte = @codcte, digcte = @digcte, nomcte = @nomcte, gircte = @gircte," &
                  " dircte = @dircte, ciudad = @ciudad, tipo = @tipo, status = @status, comcte = @comcte," &
                  " codven = @codven, codcob = @codcob, codlis = @codlis, codlisp = @codlisp, codcen = @codcen," &
                  " medpag = @medpag, foncte1 = @foncte1, foncte2 = @foncte2, faxcte1 = @faxcte1, emacte = @emacte," &
                  " coment = @coment, motivo = @motivo, codpag = @codpag, plapag = @plapag, maxcred = @maxcred," &
                  " uticred = @uticred, fecsta = @fecsta, ingcte = @ingcte, logmod = @login, fecmod = GETDATE()" &
                  " WHERE rutcte = @rutcte"
        Else
            sql = "INSERT INTO conCtacte (rutcte, codcte, digcte, nomcte, gircte, dircte, ciudad, tipo, status," &
                  " comcte, codsuc, codven, codcob, codlis, codlisp, codcen, medpag, foncte1, foncte2, faxcte1," &
                  " emacte, coment, motivo, codpag, plapag, maxcred, uticred, fecsta, ingcte, loging, fecing," &
                  " logmod, fecmod) VALUES (@rutcte, @codcte, @digcte, @nomcte, @gircte, @dircte, @ciudad, @tipo," &
                  " @status, @comcte, @codsuc, @codven, @codcob, @codlis, @codlisp, @codcen, @medpag, @foncte1," &
                  " @foncte2, @faxcte1, @emacte, @coment, @motivo, @codpag, @plapag, @maxcred, @uticred, @fecsta," &
                  " @ingcte, @login, GETDATE(), @login, GETDATE())"
        End If
        ' Below 1 covers both an error (-1) and an UPDATE that matched no row. The flag stays as
        ' it was in both cases.
        If Ejecutar(sql, valores) < 1 Then Return False
        ' From now on a second Grabar on the same object updates instead of inserting again.
        _isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Deletes the record loaded or saved last, with its branches, contacts and dispatch addresses.
    ''' False (nothing deleted) when the record was not loaded.
    ''' </summary>
    Public Function Borrar() As Boolean
        ' Requires a prior successful Leer or Grabar.
        If Not _isondatabase Then Return False
        Dim rut As Integer = RutNumero()
        If rut < 0 Then Return False
        ' Only an error on the conCtacte delete stops here. A delete that matched no rows still
        ' goes on to the child tables, whose results are ignored.
        If Ejecutar("DELETE FROM conCtacte WHERE rutcte = @rutcte", "@rutcte", rut) < 0 Then Return False
        Ejecutar("DELETE FROM ConSucursales WHERE rutcte = @rutcte", "@rutcte", rut)
        Ejecutar("DELETE FROM conContactos WHERE rutcte = @rutcte", "@rutcte", rut)
        Ejecutar("DELETE FROM conDespachos WHERE rutcte = @rutcte", "@rutcte", rut)
        Ejecutar("DELETE FROM conDirecciones WHERE rutcte = @rutcte", "@rutcte", rut)
        _isondatabase = False
        ' Clears the branch flag too, so a later GrabarSucursal inserts.
        _sucursalenbd = False
        Return True
    End Function

    ''' <summary>
    ''' Where the RUT is still used: one line "* Sistema de Ventas", "* Cotizaciones",
    ''' "* Sistema de Inventario" (each + newline) per system that counts it, "" when none.
    ''' </summary>
    Public Function Cliente_Uso() As String
        Dim rut As Integer = RutNumero()
        ' A non-numeric RUT gives "", the same as a RUT with no uses.
        If rut < 0 Then Return ""
        Dim resultado As String = ""
        Try
            ' Opens its own connection, closed by Using, instead of going through Tabla.
            Using cn As New SqlConnection(Conexion())
                cn.Open()
                Using cmd As New SqlCommand("sp_conCuentaCorriente_existe", cn)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("@rutcte", rut)
                    Using dr = cmd.ExecuteReader()
                        If dr.Read Then
                            ' Entero reads a NULL total as 0, so a NULL does not throw here.
                            If Entero(dr("TOTVEN")) > 0 Then resultado &= "* Sistema de Ventas" & vbNewLine
                            If Entero(dr("TOTCOT")) > 0 Then resultado &= "* Cotizaciones" & vbNewLine
                            If Entero(dr("TOTINV")) > 0 Then resultado &= "* Sistema de Inventario" & vbNewLine
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' After an error, the lines gathered before the failure are still returned.
            Log(dirdellog, $"ERROR – ‘{ex.Message}’", "sp_conCuentaCorriente_existe", True, MessageBoxIcon.Error, "Clientes", True)
        End Try
        Return resultado
    End Function

#Region " Sucursales "
    ''' <summary>True when branch codsuc of rutcte exists; its fields are loaded.</summary>
    Public Function LeerSucursal() As Boolean
        Dim rut As Integer = RutNumero()
        ' Cleared first, so a failed lookup makes the next GrabarSucursal insert.
        _sucursalenbd = False
        If rut < 0 Then Return False
        ' Keyed by rutcte and codsuc, so set codsuc before calling.
        Dim r As DataRow = Fila("SELECT * FROM ConSucursales WHERE rutcte = @rutcte AND codsuc = @codsuc",
                                "@rutcte", rut, "@codsuc", _codsuc)
        ' When no branch matches, the branch fields keep their earlier values.
        If r Is Nothing Then Return False
        _nomsuc = Texto(Campo(r, "nomsuc"))
        _dirsuc = Texto(Campo(r, "dirsuc"))
        _comsuc = Entero(Campo(r, "comsuc"))
        _ciusuc = Entero(Campo(r, "ciusuc"))
        _regsuc = Entero(Campo(r, "regsuc"))
        _fonsuc = Texto(Campo(r, "fonsuc"))
        _faxsuc = Texto(Campo(r, "faxsuc"))
        _sucursalenbd = True
        Return True
    End Function

    ''' <summary>
    ''' Writes branch codsuc from nomsuc, dirdes, dirsuc, comsuc, ciusuc, regsuc, fonsuc, faxsuc and
    ''' ciudad: updates it when LeerSucursal found it, else inserts it.
    ''' </summary>
    Public Function GrabarSucursal() As Boolean
        Dim rut As Integer = RutNumero()
        If rut < 0 Then Return False
        Dim sql As String
        If _sucursalenbd Then
            ' rutcte and codsuc only select the row; they are never changed.
            sql = "UPDATE ConSucursales SET nomsuc = @nomsuc, dirdes = @dirdes, dirsuc = @dirsuc, comsuc = @comsuc," &
                  " ciusuc = @ciusuc, regsuc = @regsuc, fonsuc = @fonsuc, faxsuc = @faxsuc, ciudad = @ciudad" &
                  " WHERE rutcte = @rutcte AND codsuc = @codsuc"
        Else
            sql = "INSERT INTO ConSucursales (rutcte, codsuc, nomsuc, dirdes, dirsuc, comsuc, ciusuc, regsuc, fonsuc," &
                  " faxsuc, ciudad) VALUES (@rutcte, @codsuc, @nomsuc, @dirdes, @dirsuc, @comsuc, @ciusuc, @regsuc," &
                  " @fonsuc, @faxsuc, @ciudad)"
        End If
        ' The dirdes column takes the dispatch address field and ciudad takes the customer's
        ' _ciudad, not a branch value.
        If Ejecutar(sql, "@rutcte", rut, "@codsuc", _codsuc, "@nomsuc", _nomsuc, "@dirdes", _dirdes,
                    "@dirsuc", _dirsuc, "@comsuc", _comsuc, "@ciusuc", _ciusuc, "@regsuc", _regsuc,
                    "@fonsuc", _fonsuc, "@faxsuc", _faxsuc, "@ciudad", _ciudad) < 1 Then Return False
        ' A second call on the same object updates the branch just written.
        _sucursalenbd = True
        Return True
    End Function

    ''' <summary>Customer form: looks up branch codsuc (see LeerSucursal).</summary>
    Public Function LeerSucursal_Cliente() As Boolean
        Return LeerSucursal()
    End Function

    ''' <summary>
    ''' Customer form: branch codsuc takes the customer's own address, commune, city, phone and fax;
    ''' a branch without a name is called "CASA MATRIZ".
    ''' </summary>
    Public Function GrabarSucursal_Cliente() As Boolean
        ' Trim makes a name of only spaces count as empty.
        If _nomsuc.Trim = "" Then _nomsuc = "CASA MATRIZ"
        ' The dispatch field _dirdes is overwritten too, so a later GrabarDespacho on this object
        ' uses the customer's address. ciusuc and regsuc keep their earlier values.
        _dirsuc = _dircte
        _dirdes = _dircte
        _comsuc = _comcte
        _fonsuc = _foncte1
        _faxsuc = _faxcte1
        Return GrabarSucursal()
    End Function
#End Region

#Region " Despachos "
    ''' <summary>
    ''' Adds a dispatch address (conDirecciones) of rutcte from dirdes, comdes, ciudes and regdes.
    ''' These may hold names (as the forms pass them) or ids; names are turned into the ids of
    ''' PriComuna, Ciudad and priRegion (0 when unknown).
    ''' </summary>
    Public Function GrabarDespacho() As Boolean
        Dim rut As Integer = RutNumero()
        ' A blank address writes nothing and returns False.
        If rut < 0 OrElse _dirdes.Trim = "" Then Return False
        ' Numeric text is taken directly as an id; for example comdes "15" gives idcom 15 without
        ' a lookup.
        Dim idcom As Integer = IdPorNombre(_comdes, "SELECT IdComuna FROM PriComuna WHERE descripcion = @nombre")
        Dim idreg As Integer = IdPorNombre(_regdes, "SELECT idRegion FROM priRegion WHERE descripcion = @nombre")
        ' With regdes blank and idcom 15, the region is read from PriComuna row 15. An unknown
        ' commune leaves the region at 0.
        If idreg = 0 AndAlso idcom <> 0 Then
            Dim r As DataRow = Fila("SELECT idRegion FROM PriComuna WHERE IdComuna = @id", "@id", idcom)
            If r IsNot Nothing Then idreg = Entero(r(0))
        End If
        ' This may add a row to Ciudad as a side effect.
        Dim idciu As Integer = IdCiudad(_ciudes, idreg)
        ' The commune, city and region are stored as ids, with 0 for any that could not be
        ' resolved.
        Return Ejecutar("INSERT INTO conDirecciones (rutcte, dirdes, comdes, ciudes, regdes) VALUES (@rutcte, @dirdes, @comdes, @ciudes, @regdes)",
                        "@rutcte", rut, "@dirdes", _dirdes.Trim, "@comdes", idcom, "@ciudes", idciu, "@regdes", idreg) > 0
    End Function

    ''' <summary>Id of city nombre in Ciudad; a city not listed yet is added (next Id, region idreg) so what was typed is kept.</summary>
    Private Function IdCiudad(ByVal nombre As String, ByVal idreg As Integer) As Integer
        Dim id As Integer = IdPorNombre(nombre, "SELECT Id FROM Ciudad WHERE Ciudad = @nombre")
        ' An id found, or a blank name, returns at once. A blank name gives 0 and adds nothing.
        If id <> 0 OrElse Texto(nombre).Trim = "" Then Return id
        ' The new id is the largest Id plus one; for example a maximum of 40 gives 41, and an
        ' empty table gives 1.
        Dim r As DataRow = Fila("SELECT ISNULL(MAX(Id), 0) + 1 FROM Ciudad")
        If r Is Nothing Then Return 0
        id = Entero(r(0))
        ' The name is stored in upper case. If the insert fails, 0 is returned, so the address is
        ' saved with no city.
        If Ejecutar("INSERT INTO Ciudad (Id, Id_Region, Ciudad) VALUES (@id, @reg, @nombre)", "@id", id, "@reg", idreg, "@nombre", Texto(nombre).Trim.ToUpper) < 1 Then Return 0
        Return id
    End Function

    Private Function IdPorNombre(ByVal valor As String, ByVal sql As String) As Integer
        Dim v As String = Texto(valor).Trim
        If v = "" Then Return 0
        Dim n As Integer
        ' Numeric text is returned as an id without checking that it exists in the table.
        If Integer.TryParse(v, n) Then Return n
        Dim r As DataRow = Fila(sql, "@nombre", v)
        If r Is Nothing Then Return 0
        ' Takes the first column of the first match. No match gives 0.
        Return Entero(r(0))
    End Function

    ''' <summary>True when rut already has a dispatch address with this text (trimmed, any case).</summary>
    Public Function LeerDespachoNombre(ByVal rut As String, ByVal direccion As String) As Boolean
        Dim n As Integer
        ' Uses the rut argument rather than rutcte; text that is not a whole number gives False.
        If Not Integer.TryParse(Texto(rut).Trim, n) Then Return False
        ' Both sides are trimmed and upper-cased, so " calle 1 " matches a stored "CALLE 1".
        Dim r As DataRow = Fila("SELECT TOP 1 id FROM conDirecciones WHERE rutcte = @rutcte AND UPPER(LTRIM(RTRIM(dirdes))) = @dirdes",
                                "@rutcte", n, "@dirdes", Texto(direccion).Trim.ToUpper)
        Return r IsNot Nothing
    End Function

    ''' <summary>Dispatch addresses of rutcte with the names of their commune, city and region.</summary>
    Public Function LeerDespachos() As DataTable
        ' RutNumero's -1 is not checked here, so the query still runs with -1.
        Dim rut As Integer = RutNumero()
        Dim t As DataTable = Tabla("SELECT d.id, d.dirdes, d.comdes, ISNULL(c.descripcion, '') AS comuna," &
                                   " ISNULL(ci.Ciudad, '') AS ciudad, ISNULL(r.descripcion, '') AS region" &
                                   " FROM conDirecciones d LEFT JOIN PriComuna c ON c.IdComuna = d.comdes" &
                                   " LEFT JOIN Ciudad ci ON ci.Id = d.ciudes LEFT JOIN priRegion r ON r.idRegion = d.regdes" &
                                   " WHERE d.rutcte = @rutcte ORDER BY d.id", "@rutcte", rut)
        ' On error this is an empty DataTable with no columns, so code reading columns by name
        ' must handle that.
        Return If(t, New DataTable)
    End Function

    ''' <summary>Changes the dispatch address id (same rules as GrabarDespacho for names).</summary>
    Public Function ActualizarDespacho(ByVal id As Long) As Boolean
        ' Unlike GrabarDespacho, neither the RUT nor a blank address is checked, so a blank
        ' _dirdes is written as "".
        Dim idcom As Integer = IdPorNombre(_comdes, "SELECT IdComuna FROM PriComuna WHERE descripcion = @nombre")
        Dim idreg As Integer = IdPorNombre(_regdes, "SELECT idRegion FROM priRegion WHERE descripcion = @nombre")
        If idreg = 0 AndAlso idcom <> 0 Then
            Dim r As DataRow = Fila("SELECT idRegion FROM PriComuna WHERE IdComuna = @id", "@id", idcom)
            If r IsNot Nothing Then idreg = Entero(r(0))
        End If
        Dim idciu As Integer = IdCiudad(_ciudes, idreg)
        ' The row is chosen by id alone, whatever rutcte holds.
        Return Ejecutar("UPDATE conDirecciones SET dirdes = @dirdes, comdes = @comdes, ciudes = @ciudes, regdes = @regdes WHERE id = @id",
                        "@dirdes", _dirdes.Trim, "@comdes", idcom, "@ciudes", idciu, "@regdes", idreg, "@id", id) > 0
    End Function

    Public Function BorrarDespacho(ByVal id As Long) As Boolean
        ' Deletes by id alone, whatever rutcte holds.
        Return Ejecutar("DELETE FROM conDirecciones WHERE id = @id", "@id", id) > 0
    End Function
#End Region

#Region " Comuna y region "
    ''' <summary>Name of the region of commune idcomuna (PriComuna → priRegion), "" when unknown.</summary>
    Public Function Region_PorComuna() As String
        ' A commune of 0 is treated as none, without a query.
        If _idcomuna = 0 Then Return ""
        Dim r As DataRow = Fila("SELECT ISNULL(r.descripcion, '') AS region FROM PriComuna c" &
                                " LEFT JOIN priRegion r ON r.idRegion = c.idRegion WHERE c.IdComuna = @id", "@id", _idcomuna)
        If r Is Nothing Then Return ""
        ' The region name is also kept in _nomreg, upper-cased. On a miss _nomreg keeps its
        ' earlier value.
        _nomreg = Texto(r("region")).Trim.ToUpper
        Return _nomreg
    End Function

    ''' <summary>Loads nomcom (and nomreg) of commune idcomuna; False when it does not exist.</summary>
    Public Function leer_comuna() As Boolean
        If _idcomuna = 0 Then Return False
        Dim r As DataRow = Fila("SELECT c.descripcion, ISNULL(r.descripcion, '') AS region FROM PriComuna c" &
                                " LEFT JOIN priRegion r ON r.idRegion = c.idRegion WHERE c.IdComuna = @id", "@id", _idcomuna)
        If r Is Nothing Then Return False
        ' The names keep their stored case here, unlike the upper-cased result of
        ' Region_PorComuna.
        _nomcom = Texto(r("descripcion")).Trim
        _nomreg = Texto(r("region")).Trim
        Return True
    End Function
#End Region

End Class
