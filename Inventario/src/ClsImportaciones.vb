' Loads and saves one import record across invImportEnc (header), InvImportAnexos (annex lines)
' and invImportDet (detail lines), plus a lookup in invEncabezado. One instance carries header,
' annex and detail values together. Callers set properties, then call a Leer function to fill
' fields from the first matching row, or a Grabar function to write them back through the _bd
' object. Header reads record in _insertEncabezado whether the row exists, and GrabarEncabezado
' uses it to choose UPDATE or INSERT, so reading must come first. Annex and detail writes choose
' by nuevoanexo and nuevodetalle, addressing one line by nimport plus numlinea.
Imports PeldarexUtiles

''' <summary>
''' Holds a single annex line and a single detail line at a time, so saving several lines means
''' setting the line properties and calling GrabarAnexos or GrabarDetalle once per line.
''' </summary>
Public Class ClsImportaciones
    ''' <summary>
    ''' Header fields mirroring invImportEnc columns; _loging and _logmod supply the user names the
    ''' Grabar functions write, while the stored dates come from the server's GETDATE().
    ''' </summary>
    Private _id As Integer
    Private _numimport As Integer
    Private _femision As Date
    Private _din As Integer
    Private _nombrearchivo As String
    Private _archivo As Byte()
    Private _rut As Integer
    Private _fechaentrega As Date
    Private _transporte As String
    Private _ptoembarque As String
    Private _ptodestino As String
    Private _moneda As Decimal
    Private _paridad As Decimal
    Private _cpago As Integer
    Private _glosa As String
    Private _loging As String
    Private _fecing As Date
    Private _logmod As String
    Private _fecmod As Date
    Private _estado As Integer
    Private _numrecepcion As Integer
    Private _existeOC As Integer
    Private _comentariopago As String
    Private _pago As Integer

    ''' <summary>
    ''' Annex fields for one InvImportAnexos row; a non-zero _nuevoanexo makes GrabarAnexos insert,
    ''' and _numlineaanexo locates the line either way.
    ''' </summary>
    Private _tipo As Integer
    Private _numero As Integer
    Private _rutanexo As Integer
    Private _valorneto As Decimal
    Private _femisionanexo As Date
    Private _nuevoanexo As Decimal
    Private _numlineaanexo As Decimal

    ''' <summary>
    ''' Detail fields for one invImportDet row; every amount, including the pesos ones and the final
    ''' unit cost, is stored as given and nothing is calculated from the others here.
    ''' </summary>
    Private _codigo As String
    Private _cantidad As Integer
    Private _unimed As Integer
    Private _valoruni As Decimal
    Private _valorunipesos As Decimal
    Private _totallinea As Decimal
    Private _totallineapesos As Decimal
    Private _asiggastoanexo As Decimal
    Private _costounifinal As Decimal


    ''' <summary>
    ''' A non-zero _nuevodetalle makes GrabarDetalle insert; zero makes it update the row at
    ''' _numlineadetalle.
    ''' </summary>
    Private _nuevodetalle As Decimal
    Private _numlineadetalle As Decimal

    ''' <summary>
    ''' Set by the read functions according to whether a row was found, and set to True by the
    ''' Grabar functions after writing; of the three, only _insertEncabezado is read, by
    ''' GrabarEncabezado.
    ''' </summary>
    Private _insertEncabezado As Boolean
    Private _insertDetalle As Boolean
    Private _insertAnexos As Boolean
    ''' <summary>
    ''' Shared by every query method; the read functions close their reader and call CerrarBD after
    ''' each successful read.
    ''' </summary>
    Dim _bd As BD

    ''' <summary>
    ''' strCon goes to the BD constructor and is not kept, so every later query in this class runs
    ''' through this one _bd.
    ''' </summary>
    Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    Public Property comentariopago() As String
        Get
            Return _comentariopago
        End Get
        Set(ByVal value As String)
            _comentariopago = value
        End Set
    End Property
    ''' <summary>
    ''' Maps to the pagado column; filled by the header loaders and written only by
    ''' pagarImportacion.
    ''' </summary>
    Public Property pago() As Integer
        Get
            Return _pago
        End Get
        Set(ByVal value As Integer)
            _pago = value
        End Set
    End Property
    ''' <summary>
    ''' Used as the lookup key by LeerEncabezadoDeParteEntrada and written only by
    ''' ActualizaEstadoRecepcion; GrabarEncabezado leaves this column out.
    ''' </summary>
    Public Property numrecepcion() As Integer
        Get
            Return _numrecepcion
        End Get
        Set(ByVal value As Integer)
            _numrecepcion = value
        End Set
    End Property
    ''' <summary>
    ''' Filled by LeerOC with the numinv of the matching invEncabezado row, and reset to 0 when no
    ''' reader comes back.
    ''' </summary>
    Public Property existeOC() As Integer
        Get
            Return _existeOC
        End Get
        Set(ByVal value As Integer)
            _existeOC = value
        End Set
    End Property
    ''' <summary>
    ''' Written only by ActualizaEstado and ActualizaEstadoRecepcion; GrabarEncabezado does not
    ''' include it.
    ''' </summary>
    Public Property estado() As Integer
        Get
            Return _estado
        End Get
        Set(ByVal value As Integer)
            _estado = value
        End Set
    End Property
    ''' <summary>
    ''' Assigned by every loader from its own table's id column, so its meaning depends on which
    ''' Leer function ran last.
    ''' </summary>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property
    ''' <summary>
    ''' Key for nearly every query; the loaders and LeerOC skip the database entirely when it is 0.
    ''' </summary>
    Public Property numimport() As Integer
        Get
            Return _numimport
        End Get
        Set(ByVal value As Integer)
            _numimport = value
        End Set
    End Property
    Public Property femision() As Date
        Get
            Return _femision
        End Get
        Set(ByVal value As Date)
            _femision = value
        End Set
    End Property
    Public Property din() As Integer
        Get
            Return _din
        End Get
        Set(ByVal value As Integer)
            _din = value
        End Set
    End Property
    Public Property nombrearchivo() As String
        Get
            Return _nombrearchivo
        End Get
        Set(ByVal value As String)
            _nombrearchivo = value
        End Set
    End Property
    Public Property archivo() As Byte()
        Get
            Return _archivo
        End Get
        Set(ByVal value As Byte())
            _archivo = value
        End Set
    End Property
    Public Property rut() As Integer
        Get
            Return _rut
        End Get
        Set(ByVal value As Integer)
            _rut = value
        End Set
    End Property

    Public Property fechaentrega() As Date
        Get
            Return _fechaentrega
        End Get
        Set(ByVal value As Date)
            _fechaentrega = value
        End Set
    End Property
    Public Property transporte() As String
        Get
            Return _transporte
        End Get
        Set(ByVal value As String)
            _transporte = value
        End Set
    End Property
    Public Property ptoembarque() As String
        Get
            Return _ptoembarque
        End Get
        Set(ByVal value As String)
            _ptoembarque = value
        End Set
    End Property
    Public Property ptodestino() As String
        Get
            Return _ptodestino
        End Get
        Set(ByVal value As String)
            _ptodestino = value
        End Set
    End Property
    Public Property moneda() As Decimal
        Get
            Return _moneda
        End Get
        Set(ByVal value As Decimal)
            _moneda = value
        End Set
    End Property
    Public Property paridad() As Decimal
        Get
            Return _paridad
        End Get
        Set(ByVal value As Decimal)
            _paridad = value
        End Set
    End Property
    Public Property cpago() As Integer
        Get
            Return _cpago
        End Get
        Set(ByVal value As Integer)
            _cpago = value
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
    '-------variables anexos--------
    Public Property tipo() As Integer
        Get
            Return _tipo
        End Get
        Set(ByVal value As Integer)
            _tipo = value
        End Set
    End Property
    Public Property numero() As Integer
        Get
            Return _numero
        End Get
        Set(ByVal value As Integer)
            _numero = value
        End Set
    End Property
    ''' <summary>
    ''' Kept apart from the header rut because both tables have a rut column; LeerAnexo and
    ''' GrabarAnexos map this one to InvImportAnexos.rut.
    ''' </summary>
    Public Property rutanexo() As Integer
        Get
            Return _rutanexo
        End Get
        Set(ByVal value As Integer)
            _rutanexo = value
        End Set
    End Property
    Public Property valorneto() As Decimal
        Get
            Return _valorneto
        End Get
        Set(ByVal value As Decimal)
            _valorneto = value
        End Set
    End Property
    ''' <summary>
    ''' Maps to InvImportAnexos.femision, separate from the header's fechaemision held in femision.
    ''' </summary>
    Public Property femisionanexo() As Date
        Get
            Return _femisionanexo
        End Get
        Set(ByVal value As Date)
            _femisionanexo = value
        End Set
    End Property
    '-------------------------
    '-------------variables detalle ------------
    Public Property codigo() As String
        Get
            Return _codigo
        End Get
        Set(ByVal value As String)
            _codigo = value
        End Set
    End Property
    Public Property cantidad() As Integer
        Get
            Return _cantidad
        End Get
        Set(ByVal value As Integer)
            _cantidad = value
        End Set
    End Property
    Public Property unimed() As Integer
        Get
            Return _unimed
        End Get
        Set(ByVal value As Integer)
            _unimed = value
        End Set
    End Property
    Public Property valoruni() As Decimal
        Get
            Return _valoruni
        End Get
        Set(ByVal value As Decimal)
            _valoruni = value
        End Set
    End Property
    Public Property valorunipesos() As Decimal
        Get
            Return _valorunipesos
        End Get
        Set(ByVal value As Decimal)
            _valorunipesos = value
        End Set
    End Property
    Public Property totallinea() As Decimal
        Get
            Return _totallinea
        End Get
        Set(ByVal value As Decimal)
            _totallinea = value
        End Set
    End Property
    Public Property totallineapesos() As Decimal
        Get
            Return _totallineapesos
        End Get
        Set(ByVal value As Decimal)
            _totallineapesos = value
        End Set
    End Property
    ''' <summary>
    ''' Maps to column asigGastoAnex; the value is stored as supplied and no allocation is computed
    ''' in this class.
    ''' </summary>
    Public Property asiggastoanexo() As Decimal
        Get
            Return _asiggastoanexo
        End Get
        Set(ByVal value As Decimal)
            _asiggastoanexo = value
        End Set
    End Property
    Public Property costounifinal() As Decimal
        Get
            Return _costounifinal
        End Get
        Set(ByVal value As Decimal)
            _costounifinal = value
        End Set
    End Property

    ''' <summary>
    ''' Written to loging only on INSERT, so updates leave the creating user as first recorded.
    ''' </summary>
    Public Property loging() As String
        Get
            Return _loging
        End Get
        Set(ByVal value As String)
            _loging = value
        End Set
    End Property
    ''' <summary>
    ''' Not sent to the database; the INSERT statements use GETDATE() for fecing.
    ''' </summary>
    Public Property fecing() As Date
        Get
            Return _fecing
        End Get
        Set(ByVal value As Date)
            _fecing = value
        End Set
    End Property
    ''' <summary>
    ''' Written on both INSERT and UPDATE, with fecmod taken from GETDATE() rather than from this
    ''' class's fecmod.
    ''' </summary>
    Public Property logmod() As String
        Get
            Return _logmod
        End Get
        Set(ByVal value As String)
            _logmod = value
        End Set
    End Property
    Public Property fecmod() As Date
        Get
            Return _fecmod
        End Get
        Set(ByVal value As Date)
            _fecmod = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Integer over a Decimal field, so values are converted on the way in and out;
    ''' GrabarDetalle only compares it with 0.
    ''' </summary>
    Public Property nuevodetalle() As Integer
        Get
            Return _nuevodetalle
        End Get
        Set(ByVal value As Integer)
            _nuevodetalle = value
        End Set
    End Property
    ''' <summary>
    ''' Identifies the detail line within the import: the WHERE filter on update and the numlinea
    ''' value on insert.
    ''' </summary>
    Public Property numlineadetalle() As Integer
        Get
            Return _numlineadetalle
        End Get
        Set(ByVal value As Integer)
            _numlineadetalle = value
        End Set
    End Property
    ''' <summary>
    ''' Integer view of a Decimal field; GrabarAnexos compares it with 0 to choose between UPDATE
    ''' and INSERT.
    ''' </summary>
    Public Property nuevoanexo() As Integer
        Get
            Return _nuevoanexo
        End Get
        Set(ByVal value As Integer)
            _nuevoanexo = value
        End Set
    End Property
    Public Property numlineaanexo() As Integer
        Get
            Return _numlineaanexo
        End Get
        Set(ByVal value As Integer)
            _numlineaanexo = value
        End Set
    End Property
    '-------------------------------------------------------------------------------
    '-------------------------OPERACIONES CON BD -----------------------------------
    '-------------------------------------------------------------------------------
    Public Function LeerEncabezado() As Boolean
        ' Loads the header for _numimport into the fields from the first row only, returning True
        ' and setting _insertEncabezado when a row exists. Example: numimport 0 returns Boolean's
        ' default False without querying and without touching the flag; numimport 15 with a row
        ' fills the fields and returns True, so a later GrabarEncabezado issues UPDATE.
        Dim sql As String = " SELECT * FROM invImportEnc "
        sql &= " WHERE nimport = " & _numimport
        ' The SQL text is built before this check but is only sent when the key is non-zero.
        If Not _numimport = 0 Then
            Dim dr As SqlClient.SqlDataReader
            dr = _bd.obtenerDatos(sql)
            ' A Nothing reader leaves every field as it was and marks the header as new.
            If IsNothing(dr) Then
                _insertEncabezado = False
                LeerEncabezado = False
            Else
                If dr.Read Then
                    ' Null columns are skipped, so the field keeps whatever it held before; a
                    ' reused instance can keep values from an earlier load.
                    If Not IsDBNull(dr("id")) Then id = dr("id")
                    If Not IsDBNull(dr("nimport")) Then _numimport = dr("nimport")
                    If Not IsDBNull(dr("fechaemision")) Then _femision = dr("fechaemision")
                    If Not IsDBNull(dr("din")) Then _din = dr("din")
                    If Not IsDBNull(dr("nombrearchivo")) Then _nombrearchivo = dr("nombrearchivo")
                    If Not IsDBNull(dr("rut")) Then _rut = dr("rut")
                    If Not IsDBNull(dr("fechaentrega")) Then _fechaentrega = dr("fechaentrega")
                    If Not IsDBNull(dr("transporte")) Then _transporte = dr("transporte")
                    If Not IsDBNull(dr("ptoembarque")) Then _ptoembarque = dr("ptoembarque")
                    If Not IsDBNull(dr("ptodestino")) Then _ptodestino = dr("ptodestino")
                    If Not IsDBNull(dr("moneda")) Then _moneda = dr("moneda")
                    If Not IsDBNull(dr("paridad")) Then _paridad = dr("paridad")
                    If Not IsDBNull(dr("cpago")) Then _cpago = dr("cpago")
                    If Not IsDBNull(dr("glosa")) Then _glosa = dr("glosa")
                    If Not IsDBNull(dr("estado")) Then _estado = dr("estado")
                    If Not IsDBNull(dr("numrecepcion")) Then _numrecepcion = dr("numrecepcion")
                    If Not IsDBNull(dr("pagado")) Then _pago = dr("pagado")
                    If Not IsDBNull(dr("comentariopago")) Then _comentariopago = dr("comentariopago")
                    ' Marks the row as existing so GrabarEncabezado updates instead of inserting.
                    _insertEncabezado = True
                    LeerEncabezado = True
                Else
                    _insertEncabezado = False
                    LeerEncabezado = False
                End If
                ' The reader is closed before CerrarBD is called.
                dr.Close()
                _bd.CerrarBD()
            End If
        End If
    End Function
    ''' <summary>
    ''' Same load as LeerEncabezado, but located by numrecepcion instead of nimport, so after a hit
    ''' _numimport holds the import carrying that reception number. With _numrecepcion 0 no query
    ''' runs and False is returned.
    ''' </summary>
    Public Function LeerEncabezadoDeParteEntrada() As Boolean
        Dim sql As String = " SELECT * FROM invImportEnc "
        sql &= " WHERE numrecepcion = " & _numrecepcion
        If Not _numrecepcion = 0 Then
            Dim dr As SqlClient.SqlDataReader
            dr = _bd.obtenerDatos(sql)
            If IsNothing(dr) Then
                _insertEncabezado = False
                LeerEncabezadoDeParteEntrada = False
            Else
                If dr.Read Then
                    If Not IsDBNull(dr("id")) Then id = dr("id")
                    If Not IsDBNull(dr("nimport")) Then _numimport = dr("nimport")
                    If Not IsDBNull(dr("fechaemision")) Then _femision = dr("fechaemision")
                    If Not IsDBNull(dr("din")) Then _din = dr("din")
                    If Not IsDBNull(dr("nombrearchivo")) Then _nombrearchivo = dr("nombrearchivo")
                    If Not IsDBNull(dr("rut")) Then _rut = dr("rut")
                    If Not IsDBNull(dr("fechaentrega")) Then _fechaentrega = dr("fechaentrega")
                    If Not IsDBNull(dr("transporte")) Then _transporte = dr("transporte")
                    If Not IsDBNull(dr("ptoembarque")) Then _ptoembarque = dr("ptoembarque")
                    If Not IsDBNull(dr("ptodestino")) Then _ptodestino = dr("ptodestino")
                    If Not IsDBNull(dr("moneda")) Then _moneda = dr("moneda")
                    If Not IsDBNull(dr("paridad")) Then _paridad = dr("paridad")
                    If Not IsDBNull(dr("cpago")) Then _cpago = dr("cpago")
                    If Not IsDBNull(dr("glosa")) Then _glosa = dr("glosa")
                    If Not IsDBNull(dr("estado")) Then _estado = dr("estado")
                    If Not IsDBNull(dr("numrecepcion")) Then _numrecepcion = dr("numrecepcion")
                    If Not IsDBNull(dr("pagado")) Then _pago = dr("pagado")
                    If Not IsDBNull(dr("comentariopago")) Then _comentariopago = dr("comentariopago")
                    _insertEncabezado = True
                    LeerEncabezadoDeParteEntrada = True
                Else
                    _insertEncabezado = False
                    LeerEncabezadoDeParteEntrada = False
                End If
                dr.Close()
                _bd.CerrarBD()
            End If
        End If
    End Function
    ''' <summary>
    ''' Reads only numrecepcion for the header at _numimport. True only means the header exists; the
    ''' caller must inspect numrecepcion, which keeps its previous value when the column is NULL.
    ''' </summary>
    Public Function validaParteEntrada() As Boolean
        Dim sql As String = " SELECT * FROM invImportEnc "
        sql &= " WHERE nimport = " & _numimport
        If Not _numimport = 0 Then
            Dim dr As SqlClient.SqlDataReader
            dr = _bd.obtenerDatos(sql)
            If IsNothing(dr) Then
                _insertEncabezado = False
                validaParteEntrada = False
            Else
                If dr.Read Then
                    If Not IsDBNull(dr("numrecepcion")) Then _numrecepcion = dr("numrecepcion")
                    ' This also sets _insertEncabezado, so calling it before GrabarEncabezado
                    ' affects whether that call updates or inserts.
                    _insertEncabezado = True
                    validaParteEntrada = True
                Else
                    _insertEncabezado = False
                    validaParteEntrada = False
                End If
                dr.Close()
                _bd.CerrarBD()
            End If
        End If
    End Function
    ''' <summary>
    ''' Loads the first InvImportAnexos row for _numimport into the annex fields and id; further
    ''' annex lines are not read, and with no ORDER BY the database decides which line comes first.
    ''' The row's rut and femision go to _rutanexo and _femisionanexo, leaving the header's rut and
    ''' date untouched.
    ''' </summary>
    Public Function LeerAnexo() As Boolean
        Dim sql As String = " SELECT * FROM InvImportAnexos "
        sql &= " WHERE nimport = " & _numimport
        If Not _numimport = 0 Then
            Dim dr As SqlClient.SqlDataReader
            dr = _bd.obtenerDatos(sql)
            If IsNothing(dr) Then
                _insertAnexos = False
                LeerAnexo = False
            Else
                If dr.Read Then
                    If Not IsDBNull(dr("id")) Then id = dr("id")
                    If Not IsDBNull(dr("nimport")) Then _numimport = dr("nimport")
                    If Not IsDBNull(dr("tipo")) Then _tipo = dr("tipo")
                    If Not IsDBNull(dr("numero")) Then _numero = dr("numero")
                    If Not IsDBNull(dr("rut")) Then _rutanexo = dr("rut")
                    If Not IsDBNull(dr("valorneto")) Then _valorneto = dr("valorneto")
                    If Not IsDBNull(dr("femision")) Then _femisionanexo = dr("femision")
                    _insertAnexos = True
                    LeerAnexo = True
                Else
                    _insertAnexos = False
                    LeerAnexo = False
                End If
                dr.Close()
                _bd.CerrarBD()
            End If
        End If
    End Function
    ''' <summary>
    ''' Loads the first invImportDet row for _numimport into the detail fields and id; like
    ''' LeerAnexo it reads one line, with no ORDER BY fixing which.
    ''' </summary>
    Public Function LeerDetalle() As Boolean
        Dim sql As String = " SELECT * FROM invImportDet "
        sql &= " WHERE nimport = " & _numimport
        If Not _numimport = 0 Then
            Dim dr As SqlClient.SqlDataReader
            dr = _bd.obtenerDatos(sql)
            If IsNothing(dr) Then
                _insertDetalle = False
                LeerDetalle = False
            Else
                If dr.Read Then
                    If Not IsDBNull(dr("id")) Then id = dr("id")
                    If Not IsDBNull(dr("nimport")) Then _numimport = dr("nimport")
                    If Not IsDBNull(dr("codigo")) Then _codigo = dr("codigo")
                    If Not IsDBNull(dr("cantidad")) Then _cantidad = dr("cantidad")
                    If Not IsDBNull(dr("unimed")) Then _unimed = dr("unimed")
                    If Not IsDBNull(dr("ValorUni")) Then _valoruni = dr("ValorUni")
                    If Not IsDBNull(dr("valorUniPesos")) Then _valorunipesos = dr("valorUniPesos")
                    If Not IsDBNull(dr("TotalLinea")) Then _totallinea = dr("TotalLinea")
                    If Not IsDBNull(dr("totalLineaPesos")) Then _totallineapesos = dr("totalLineaPesos")
                    If Not IsDBNull(dr("asigGastoAnex")) Then _asiggastoanexo = dr("asigGastoAnex")
                    If Not IsDBNull(dr("costoUniFin")) Then _costounifinal = dr("costoUniFin")
                    _insertDetalle = True
                    LeerDetalle = True
                Else
                    _insertDetalle = False
                    LeerDetalle = False
                End If
                dr.Close()
                _bd.CerrarBD()
            End If
        End If
    End Function
    ''' <summary>
    ''' Writes the header as an UPDATE keyed by nimport when _insertEncabezado is True, otherwise as
    ''' an INSERT with nimport as supplied. estado, numrecepcion, pagado and comentariopago are left
    ''' out; they have their own update functions. Text values have single quotes doubled so an
    ''' apostrophe stays inside its literal, e.g. it's becomes it''s.
    ''' </summary>
    Public Function GrabarEncabezado() As Boolean
        Dim sql As String
        If _insertEncabezado Then
            sql = " UPDATE invImportEnc "
            sql &= " SET    fechaemision  = '" & _femision & "'"
            sql &= "       ,din    =  " & _din
            sql &= "       ,nombrearchivo  = '" & Replace(_nombrearchivo, "'", "''") & "'"
            sql &= "       ,rut  = " & _rut
            sql &= "       ,fechaentrega  = '" & _fechaentrega & "'"
            sql &= "       ,transporte  =  '" & Replace(_transporte, "'", "''") & "'"
            sql &= "       ,ptoembarque  =  '" & Replace(_ptoembarque, "'", "''") & "'"
            sql &= "       ,ptodestino  =  '" & Replace(_ptodestino, "'", "''") & "'"
            sql &= "       ,moneda = " & _moneda
            sql &= "       ,paridad = " & _paridad.F4_FormattedValue
            sql &= "       ,cpago = " & _cpago
            sql &= "       ,glosa = '" & Replace(_glosa, "'", "''") & "'"
            sql &= "       ,logmod  = '" & Replace(_logmod, "'", "''") & "'"
            ' The modification time comes from the server's GETDATE(), not from _fecmod.
            sql &= "       ,fecmod  = GETDATE() "
            sql &= " WHERE  nimport  =  " & _numimport
        Else
            ' On insert loging and logmod both come from the instance, and fecing and fecmod both
            ' from GETDATE(), so a new row starts with matching creation and modification stamps.
            sql = " INSERT INTO invImportEnc (nimport "
            sql &= ",fechaemision "
            sql &= ",din "
            sql &= ",nombrearchivo "
            sql &= ",rut "
            sql &= ",fechaentrega "
            sql &= ",transporte "
            sql &= ",ptoembarque "
            sql &= ",ptodestino "
            sql &= ",moneda "
            sql &= ",paridad "
            sql &= ",cpago "
            sql &= ",glosa "
            sql &= ",loging "
            sql &= ",fecing "
            sql &= ",logmod "
            sql &= ",fecmod "
            sql &= ")"
            sql &= " VALUES ( " & _numimport
            sql &= "        ,'" & _femision & "'"
            sql &= "        ," & _din
            sql &= "        ,'" & Replace(_nombrearchivo, "'", "''") & "'"
            sql &= "        ," & _rut
            sql &= "        ,'" & _fechaentrega & "'"
            sql &= "        ,'" & Replace(_transporte, "'", "''") & "'"
            sql &= "        ,'" & Replace(_ptoembarque, "'", "''") & "'"
            sql &= "        ,'" & Replace(_ptodestino, "'", "''") & "'"
            sql &= "        ," & _moneda
            sql &= "        ," & _paridad.F4_FormattedValue
            sql &= "        ," & _cpago
            sql &= "        ,'" & Replace(_glosa, "'", "''") & "'"
            sql &= "        ,'" & Replace(_loging, "'", "''") & "'"
            sql &= "        ,GETDATE() "
            sql &= "        ,'" & Replace(_logmod, "'", "''") & "'"
            sql &= "        ,GETDATE() "
            sql &= ")"
        End If
        _bd.EjecutarSQL(sql, False, True)
        ' Returns True whatever EjecutarSQL reports, and from here the instance treats the header
        ' as existing, so a second call updates the row just inserted.
        _insertEncabezado = True
        Return True
    End Function
    Public Function GrabarAnexos() As Boolean
        Dim sql As String
        If _nuevoanexo = 0 Then
            sql = " UPDATE InvImportAnexos "
            sql &= " SET    tipo  = " & _tipo
            sql &= "       ,numero    =  " & _numero
            sql &= "       ,rut  = " & _rutanexo
            sql &= "       ,valorneto  = " & _valorneto.F2_FormattedValue
            sql &= "       ,femision  = '" & _femisionanexo & "'"
            sql &= "       ,logmod  = '" & Replace(_logmod, "'", "''") & "'"
            sql &= "       ,fecmod  = GETDATE() "
            sql &= " WHERE  nimport  =  " & _numimport
            ' The line number narrows the update to one row; without it every annex of the import
            ' would be overwritten with the same values.
            sql &= " AND  numlinea  =  " & _numlineaanexo
        Else
            sql = " INSERT INTO InvImportAnexos (nimport "
            sql &= ",tipo "
            sql &= ",numero "
            sql &= ",rut "
            sql &= ",valorneto "
            sql &= ",femision "
            sql &= ",loging "
            sql &= ",fecing "
            sql &= ",logmod "
            sql &= ",fecmod "
            sql &= ",numlinea "
            sql &= ")"
            sql &= " VALUES ( " & _numimport
            sql &= "        ," & _tipo
            sql &= "        ," & _numero
            sql &= "        ," & _rutanexo
            sql &= "        ," & _valorneto.F4_FormattedValue
            sql &= "        ,'" & _femisionanexo & "'"
            sql &= "        ,'" & Replace(_loging, "'", "''") & "'"
            sql &= "        ,GETDATE()"
            sql &= "        ,'" & Replace(_logmod, "'", "''") & "'"
            sql &= "        ,GETDATE()"
            sql &= "        ," & _numlineaanexo
            sql &= ")"
        End If

        _bd.EjecutarSQL(sql, False, True)
        _insertAnexos = True
        Return True
    End Function
    ''' <summary>
    ''' Writes one detail line the same way GrabarAnexos writes an annex: zero _nuevodetalle updates
    ''' the row at nimport plus _numlineadetalle, anything else inserts it under that line number.
    ''' All amounts pass through F2_FormattedValue and none are derived here, so the caller supplies
    ''' totals, pesos values and final unit cost already worked out.
    ''' </summary>
    Public Function GrabarDetalle() As Boolean
        Dim sql As String
        If _nuevodetalle = 0 Then
            sql = " UPDATE invImportDet "
            sql &= " SET    codigo  = '" & Replace(_codigo, "'", "''") & "' "
            sql &= "       ,unimed = " & _unimed
            sql &= "       ,cantidad    =  " & _cantidad
            sql &= "       ,ValorUni  = " & _valoruni.F2_FormattedValue
            sql &= "       ,valorUniPesos  = " & _valorunipesos.F2_FormattedValue
            sql &= "       ,TotalLinea  = " & _totallinea.F2_FormattedValue
            sql &= "       ,totalLineaPesos  = " & _totallineapesos.F2_FormattedValue
            sql &= "       ,asigGastoAnex  = " & _asiggastoanexo.F2_FormattedValue
            sql &= "       ,costoUniFin  = " & _costounifinal.F2_FormattedValue
            sql &= "       ,logmod  = '" & Replace(_logmod, "'", "''") & "'"
            sql &= "       ,fecmod  = GETDATE() "
            sql &= " WHERE  nimport  =  " & _numimport
            ' As with annexes, the line number keeps the update to a single row.
            sql &= " AND  numlinea  =  " & _numlineadetalle
        Else
            sql = " INSERT INTO invImportDet (nimport "
            sql &= ",codigo "
            sql &= ",unimed "
            sql &= ",cantidad "
            sql &= ",ValorUni "
            sql &= ",valorUniPesos "
            sql &= ",TotalLinea "
            sql &= ",totalLineaPesos "
            sql &= ",asigGastoAnex "
            sql &= ",costoUniFin "
            sql &= ",loging "
            sql &= ",fecing "
            sql &= ",logmod "
            sql &= ",fecmod "
            sql &= ",numlinea "
            sql &= ")"
            sql &= " VALUES ( " & _numimport
            sql &= "        ,'" & Replace(_codigo, "'", "''") & "'"
            sql &= "        ," & _unimed
            sql &= "        ," & _cantidad
            sql &= "        ," & _valoruni.F2_FormattedValue
            sql &= "        ," & _valorunipesos.F2_FormattedValue
            sql &= "        ," & _totallinea.F2_FormattedValue
            sql &= "        ," & _totallineapesos.F2_FormattedValue
            sql &= "        ," & _asiggastoanexo.F2_FormattedValue
            sql &= "        ," & _costounifinal.F2_FormattedValue
            sql &= "        ,'" & Replace(_loging, "'", "''") & "'"
            sql &= "        ,GETDATE()"
            sql &= "        ,'" & Replace(_logmod, "'", "''") & "'"
            sql &= "        ,GETDATE()"
            sql &= "        ," & _numlineadetalle
            sql &= ")"
        End If

        _bd.EjecutarSQL(sql, False, True)
        _insertDetalle = True
        Return True
    End Function
    Public Function Eliminar(ByVal lineas As Integer) As Boolean
        Dim resultado As Boolean = False
        Dim sql As String = "DELETE FROM invImportDet WHERE nimport= " & _numimport
        sql = sql & " AND numlinea > " & lineas
        _bd.EjecutarSQL(sql, False, True)
        resultado = True
        Return resultado
    End Function
    ''' <summary>
    ''' Same trimming for the InvImportAnexos lines above lineas, also returning True whatever the
    ''' delete does.
    ''' </summary>
    Public Function EliminarLineaAnexo(ByVal lineas As Integer) As Boolean
        Dim resultado As Boolean = False
        Dim sql As String = "DELETE FROM InvImportAnexos WHERE nimport= " & _numimport
        sql = sql & " AND numlinea > " & lineas
        _bd.EjecutarSQL(sql, False, True)
        resultado = True
        Return resultado
    End Function
    ''' <summary>
    ''' Sets only estado for the header at _numimport and, unlike the Grabar functions, passes on
    ''' EjecutarSQL's Boolean as the result.
    ''' </summary>
    Public Function ActualizaEstado() As Boolean
        Dim resultado As Boolean = False
        Dim sql As String = "UPDATE  invImportEnc  "
        sql = sql & " SET estado = " & _estado
        sql = sql & " WHERE  nimport= " & _numimport
        If _bd.EjecutarSQL(sql, False, True) Then
            resultado = True
        Else
            resultado = False
        End If
        Return resultado
    End Function
    ''' <summary>
    ''' Sets estado and numrecepcion together in one UPDATE, the only write of numrecepcion here;
    ''' the result mirrors EjecutarSQL's.
    ''' </summary>
    Public Function ActualizaEstadoRecepcion() As Boolean
        Dim resultado As Boolean = False
        Dim sql As String = "UPDATE  invImportEnc  "
        sql = sql & " SET estado = " & _estado
        sql = sql & ", numrecepcion = " & _numrecepcion
        sql = sql & " WHERE  nimport= " & _numimport
        If _bd.EjecutarSQL(sql, False, True) Then
            resultado = True
        Else
            resultado = False
        End If
        Return resultado
    End Function
    ''' <summary>
    ''' Builds a call to sp_inv_grillaImportacion with five quoted text arguments in fixed order:
    ''' fecIni, FecFin, rut, din, estado. The dictionary must hold all five keys with this exact
    ''' casing, since a default Dictionary(Of String, String) throws KeyNotFoundException for a
    ''' missing or differently cased key.
    ''' </summary>
    Public Function grilla_importacion(filtro As Dictionary(Of String, String)) As DataSet

        Dim strSQL As String = "  sp_inv_grillaImportacion "
        strSQL &= " '" & Replace(filtro("fecIni"), "'", "''") & "'"
        strSQL &= ", '" & Replace(filtro("FecFin"), "'", "''") & "'"
        strSQL &= ", '" & Replace(filtro("rut"), "'", "''") & "'"
        strSQL &= ", '" & Replace(filtro("din"), "'", "''") & "'"
        strSQL &= ", '" & Replace(filtro("estado"), "'", "''") & "'"
        ' Unlike the other queries, this goes through SetSentencia and ObtenerDataset and hands
        ' back the whole result as a DataSet.
        _bd.SetSentencia(strSQL)
        Return _bd.ObtenerDataset()

    End Function

    ''' <summary>
    ''' Looks in invEncabezado for a row whose docref2 equals _numimport under the fixed coddoc and
    ''' tipref2 filters, storing its numinv in _existeOC and returning True when one exists. It also
    ''' overwrites _insertEncabezado, so calling it between LeerEncabezado and GrabarEncabezado
    ''' changes whether the header is updated or inserted.
    ''' </summary>
    Public Function LeerOC() As Boolean
        Dim sql As String = " SELECT numinv FROM invEncabezado "
        sql &= " WHERE coddoc = 6 "
        sql &= " AND tipref2 = 2 "
        sql &= " AND docref2 = " & _numimport
        If Not _numimport = 0 Then
            Dim dr As SqlClient.SqlDataReader
            dr = _bd.obtenerDatos(sql)
            If IsNothing(dr) Then
                _insertEncabezado = False
                ' _existeOC is reset to 0 only when no reader comes back; an empty result keeps
                ' its previous value.
                _existeOC = 0
                LeerOC = False
            Else
                If dr.Read Then
                    If Not IsDBNull(dr("numinv")) Then _existeOC = dr("numinv")
                    _insertEncabezado = True
                    LeerOC = True
                Else
                    _insertEncabezado = False
                    LeerOC = False
                End If
                dr.Close()
                _bd.CerrarBD()
            End If
        End If
    End Function
    ''' <summary>
    ''' Writes pagado and comentariopago for the header at _numimport from _pago and
    ''' _comentariopago, touching no other column; the result mirrors EjecutarSQL's.
    ''' </summary>
    Public Function pagarImportacion() As Boolean
        Dim resultado As Boolean = False
        Dim sql As String = "UPDATE  invImportEnc  "
        sql = sql & " SET pagado = " & _pago
        sql = sql & ", comentariopago = '" & Replace(_comentariopago, "'", "''") & "'"
        sql = sql & " WHERE  nimport= " & _numimport
        If _bd.EjecutarSQL(sql, False, True) Then
            resultado = True
        Else
            resultado = False
        End If
        Return resultado
    End Function

End Class
