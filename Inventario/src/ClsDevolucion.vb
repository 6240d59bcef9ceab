Imports System.Data.SqlClient
Imports PrixusUtiles.BDUtiles

Public Class ClsDevolucion
    ''' <summary>
    ''' Header fields mirror columns of one InvEncabezado row; Leer fills them from the database and
    ''' Grabar/Borrar use them to build SQL.
    ''' </summary>
    Private _numinv As String
    Private _fecdoc As String
    Private _rutcte As String
    Private _tipref1 As String
    Private _docref1 As String
    Private _codmon As String
    Private _codcen As String
    ''' <summary>
    ''' Held as Long while the monpar property exposes it as String, so every get and set goes
    ''' through an implicit conversion.
    ''' </summary>
    Private _monpar As Long
    Private _codbod As String
    Private _boddes As String
    Private _glosa As String

    '//////////////////////////////

    Private _bd As BD

    ''' <summary>
    ''' Tracks whether the row is known to exist. Leer and Grabar set it, Borrar clears it, and
    ''' Grabar reads it to choose between UPDATE and INSERT.
    ''' </summary>
    Private _isondatabase As Boolean

    ''' <summary>
    ''' Every query of this instance runs through the BD object built here from the given connection
    ''' string.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    '//////////////////////////////
    Public Property numinv() As String
        Get
            Return _numinv
        End Get
        Set(ByVal Value As String)
            _numinv = Value
        End Set
    End Property

    Public Property fecdoc() As String
        Get
            Return _fecdoc
        End Get
        Set(ByVal Value As String)
            _fecdoc = Value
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

    Public Property tipref1() As String
        Get
            Return _tipref1
        End Get
        Set(ByVal Value As String)
            _tipref1 = Value
        End Set
    End Property

    Public Property docref1() As String
        Get
            Return _docref1
        End Get
        Set(ByVal Value As String)
            _docref1 = Value
        End Set
    End Property

    Public Property codcen() As String
        Get
            Return _codcen
        End Get
        Set(ByVal Value As String)
            _codcen = Value
        End Set
    End Property

    Public Property codbod() As String
        Get
            Return _codbod
        End Get
        Set(ByVal Value As String)
            _codbod = Value
        End Set
    End Property

    Public Property codmon() As String
        Get
            Return _codmon
        End Get
        Set(ByVal Value As String)
            _codmon = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter converts the string to Long, so text that is not numeric throws an
    ''' InvalidCastException at assignment. The getter turns the stored number back into text, for
    ''' example 250 gives "250".
    ''' </summary>
    Public Property monpar() As String
        Get
            Return _monpar
        End Get
        Set(ByVal Value As String)
            _monpar = Value
        End Set
    End Property

    Public Property boddes() As String
        Get
            Return _boddes
        End Get
        Set(ByVal Value As String)
            _boddes = Value
        End Set
    End Property

    Public Property glosa() As String
        Get
            Return _glosa
        End Get
        Set(ByVal Value As String)
            _glosa = Value
        End Set
    End Property

    '//////////////////////////////

    Public Function Leer() As Boolean
        ' Loads the header identified by codigodoc and _numinv into the fields, and returns True
        ' only when a row is found.
        Dim strSql As String
        Dim datos As SqlDataReader
        strSql = " SELECT * FROM Invencabezado "
        strSql += "WHERE coddoc = " & codigodoc
        ' Single quotes are doubled before the value is embedded in the literal. For example
        ' O'Hara becomes 'O''Hara', so the quote stays part of the value.
        strSql += "AND   numinv = '" & Replace(_numinv, "'", "''") & "'"
        ' With an empty numinv no query is run, the fields and _isondatabase keep their values,
        ' and the function returns its default False.
        If _numinv <> "" Then
            datos = _bd.obtenerDatos(strSql)
            If datos.Read Then
                ' Each column is assigned straight from the reader. A database NULL in any of
                ' these columns would fail the conversion to the field's type.
                _fecdoc = datos.Item("fecdoc")
                _rutcte = datos.Item("rutcte")
                _tipref1 = datos.Item("tipref1")
                _docref1 = datos.Item("docref1")
                _codmon = datos.Item("codmon")
                _monpar = datos.Item("monpar")
                _codcen = datos.Item("codcen")
                _codbod = datos.Item("codbod")
                _boddes = datos.Item("boddes")
                _glosa = datos.Item("glosa")
                _isondatabase = True
                Leer = True
            Else
                ' Marking the record as absent makes the next Grabar insert a new row instead of
                ' updating.
                _isondatabase = False
                Leer = False
            End If

            ' The reader is closed here on both paths, after the fields have been copied out.
            datos.Close()
        End If
    End Function

    ''' <summary>
    ''' Writes the header, either as an UPDATE of the existing row or as an INSERT, depending on
    ''' _isondatabase.
    ''' </summary>
    Public Function Grabar() As Boolean

        Dim strSql As String

        If _isondatabase Then
            strSql = " UPDATE InvEncabezado "
            strSql += " SET    fecdoc = '" & Replace(_fecdoc, "'", "''") & "'"
            strSql += "       ,rutcte =  '" & Replace(_rutcte, "'", "''") & "'"
            strSql += "       ,tipref1 = '" & Replace(_tipref1, "'", "''") & "'"
            strSql += "       ,docref1 = '" & Replace(_docref1, "'", "''") & "'"
            ' A literal 0 is placed before the currency code inside the quotes. For example codmon
            ' "5" is stored as '05', and an empty codmon is stored as '0'.
            strSql += "       ,codmon =  '0" & Replace(_codmon, "'", "''") & "'"
            ' The leading 0 keeps the SQL numeric even when the value is zero. For example 1200
            ' becomes 01200, and 0 becomes 00.
            strSql += "       ,monpar =  0" & _monpar
            strSql += "       ,codbod =  '" & Replace(_codbod, "'", "''") & "'"
            strSql += "       ,codcen =  '" & Replace(_codcen, "'", "''") & "'"
            strSql += "       ,boddes =  '" & Replace(_boddes, "'", "''") & "'"
            strSql += "       ,glosa  = '" & Replace(_glosa, "'", "''") & "'"
            strSql += "       ,logmod = 'ADMIN' "
            ' The modification stamp is today's date, formatted as a short date string under the
            ' current culture, and the user is the fixed text ADMIN.
            strSql += "       ,fecmod = '" & Date.Today.ToShortDateString.ToString.Trim & "'"
            strSql += " WHERE  coddoc = " & codigodoc
            strSql += "   AND  numinv =  '" & Replace(_numinv, "'", "''") & "'"
        Else
            strSql = " INSERT INTO InvEncabezado (coddoc "
            strSql += "                       ,numinv "
            strSql += "                       ,fecdoc "
            strSql += "                       ,rutcte "
            strSql += "                       ,tipref1 "
            strSql += "                       ,docref1 "
            strSql += "                       ,codmon "
            strSql += "                       ,monpar "
            strSql += "                       ,codbod "
            strSql += "                       ,codcen "
            strSql += "                       ,boddes "
            strSql += "                       ,glosa "
            strSql += "                       ,loging "
            strSql += "                       ,fecing "
            strSql += "                       ,logmod "
            strSql += "                       ,fecmod "
            strSql += ")"
            ' codigodoc is concatenated without quotes, so it must render as a valid SQL numeric
            ' literal.
            strSql += " VALUES ( " & codigodoc
            strSql += "         ,'" & Replace(_numinv, "'", "''") & "'"
            strSql += "         ,'" & Replace(_fecdoc, "'", "''") & "'"
            strSql += "         ,'" & Replace(_rutcte, "'", "''") & "'"
            strSql += "         ,'" & Replace(_tipref1, "'", "''") & "'"
            strSql += "         ,'" & Replace(_docref1, "'", "''") & "'"
            strSql += "         ,'0" & Replace(_codmon, "'", "''") & "'"
            strSql += "         ,0" & _monpar
            strSql += "         ,'" & Replace(_codbod, "'", "''") & "'"
            strSql += "         ,'" & Replace(_codcen, "'", "''") & "'"
            strSql += "         ,'" & Replace(_boddes, "'", "''") & "'"
            strSql += "         ,'" & Replace(_glosa, "'", "''") & "'"
            strSql += "         , 'ADMIN' "
            ' On insert, the creation and modification columns receive the same user and the same
            ' date.
            strSql += "         ,'" & Date.Today.ToShortDateString.ToString.Trim & "'"
            strSql += "         , 'ADMIN' "
            strSql += "         ,'" & Date.Today.ToShortDateString.ToString.Trim & "'"
            strSql += " )"

        End If
        _bd.EjecutarSQL(strSql, False, True)
        ' After a successful execution the row exists, so a second Grabar on this object issues an
        ' UPDATE. The function returns True whenever EjecutarSQL does not throw.
        _isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Deletes the header row only when it is known to exist, and returns True in that case.
    ''' Otherwise it returns the default False.
    ''' </summary>
    Public Function Borrar() As Boolean
        Dim strSql As String
        ' borrar el encabezado
        If _isondatabase Then
            strSql = " DELETE InvEncabezado "
            strSql += " WHERE  coddoc = " & codigodoc
            strSql += " AND    numinv = '" & Replace(_numinv, "'", "''") & "'"
            _bd.EjecutarSQL(strSql, False, True)
            Borrar = True
        End If
        ' The flag is cleared on both paths, so a later Grabar re-inserts the header using the
        ' current field values.
        _isondatabase = False
    End Function

End Class
