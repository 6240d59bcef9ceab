''' <summary>
''' Maps one row of VenCondicionPago, keyed by a numeric codpag, to string properties and reads or
''' writes it through the BD object created in the constructor. Leer loads the row and sets the flag
''' that makes Grabar choose UPDATE over INSERT; Grabar sets that flag after writing, and Borrar
''' clears it after deleting. Text values are placed inside quotes after SqlTexto doubles their
''' apostrophes, while codpag, candia and tippag pass through SqlNumero and become whole numbers.
''' Uso asks sp_venPago_uso which modules reference the code and returns a list with one line per
''' module.
''' </summary>
Public Class FormaPago
    Private _codpag As String
    Private _nompag As String
    ''' <summary>
    ''' Held as a string but always written as a number through SqlNumero, so text such as "30 days"
    ''' is stored as 30.
    ''' </summary>
    Private _candia As String
    Private _tippag As String
    Private _coment As String
    Private _loging As String
    ''' <summary>
    ''' Kept as plain text and written back quoted, exactly as stored, with no date conversion in
    ''' this class.
    ''' </summary>
    Private _fecing As String
    Private _logmod As String
    Private _fecmod As String
    Private _cuentacontable As String
    Private _cuentacontable2 As String
    Private _bd As BD
    ''' <summary>
    ''' Starts as False, so Grabar on an object that never ran Leer issues an INSERT.
    ''' </summary>
    Private _isondatabase As Boolean

    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    Public Property codpag() As String
        Get
            Return _codpag
        End Get
        Set(ByVal Value As String)
            _codpag = Value
        End Set
    End Property

    Public Property nompag() As String
        Get
            Return _nompag
        End Get
        Set(ByVal Value As String)
            _nompag = Value
        End Set
    End Property

    Public Property candia() As String
        Get
            Return _candia
        End Get
        Set(ByVal Value As String)
            _candia = Value
        End Set
    End Property

    Public Property tippag() As String
        Get
            Return _tippag
        End Get
        Set(ByVal Value As String)
            _tippag = Value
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

    Public Property loging() As String
        Get
            Return _loging
        End Get
        Set(ByVal Value As String)
            _loging = Value
        End Set
    End Property

    Public Property fecing() As String
        Get
            Return _fecing
        End Get
        Set(ByVal Value As String)
            _fecing = Value
        End Set
    End Property

    Public Property logmod() As String
        Get
            Return _logmod
        End Get
        Set(ByVal Value As String)
            _logmod = Value
        End Set
    End Property

    Public Property fecmod() As String
        Get
            Return _fecmod
        End Get
        Set(ByVal Value As String)
            _fecmod = Value
        End Set
    End Property
    Public Property cuentacontable() As String
        Get
            Return _cuentacontable
        End Get
        Set(ByVal Value As String)
            _cuentacontable = Value
        End Set
    End Property
    Public Property cuentacontable2() As String
        Get
            Return _cuentacontable2
        End Get
        Set(ByVal Value As String)
            _cuentacontable2 = Value
        End Set
    End Property

    Private Shared Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Val reads the leading numeric part of the text and CLng rounds it to a Long, so the result
    ''' is always an integer literal. Examples: "12abc" gives "12", Nothing or "" gives "0", "2.5"
    ''' gives "2" and "3.5" gives "4" under CLng's round-half-to-even rule. A value beyond the Long
    ''' range makes CLng throw.
    ''' </summary>
    Private Shared Function SqlNumero(ByVal valor As String) As String
        If valor Is Nothing Then valor = ""
        Return CStr(CLng(Val(valor)))
    End Function

    ''' <summary>
    ''' Fills the fields from the row whose codpag matches. Columns that are NULL leave the previous
    ''' values in place. When codpag is empty, no query runs, the result is the default False and
    ''' the stored flag is unchanged.
    ''' </summary>
    Public Function Leer() As Boolean

        Dim dr As SqlClient.SqlDataReader
        Dim strSql As String

        strSql = " SELECT * FROM VenCondicionPago "
        ' Because codpag is converted to a number, "007" matches the row with code 7.
        strSql = strSql & "WHERE codpag = " & SqlNumero(_codpag)

        If _codpag <> "" Then
            dr = _bd.obtenerDatos(strSql)
            If dr.Read Then

                If Not IsDBNull(dr("nompag")) Then
                    _nompag = dr("nompag")
                End If
                If Not IsDBNull(dr("candia")) Then
                    _candia = dr("candia")
                End If
                If Not IsDBNull(dr("tippag")) Then
                    _tippag = dr("tippag")
                End If
                If Not IsDBNull(dr("candia")) Then
                    _candia = dr("candia")
                End If
                If Not IsDBNull(dr("tippag")) Then
                    _tippag = dr("tippag")
                End If
                If Not IsDBNull(dr("coment")) Then
                    _coment = dr("coment")
                End If
                If Not IsDBNull(dr("loging")) Then
                    _loging = dr("loging")
                End If
                If Not IsDBNull(dr("fecing")) Then
                    _fecing = dr("fecing")
                End If
                If Not IsDBNull(dr("logmod")) Then
                    _logmod = dr("logmod")
                End If
                If Not IsDBNull(dr("fecmod")) Then
                    _fecmod = dr("fecmod")
                End If
                If Not Microsoft.VisualBasic.IsDBNull(dr("cuentacontable")) Then
                    _cuentacontable = dr("cuentacontable")
                End If
                If Not Microsoft.VisualBasic.IsDBNull(dr("cuentacontable2")) Then
                    _cuentacontable2 = dr("cuentacontable2")
                End If
                _isondatabase = True
                Leer = True
            Else
                _isondatabase = False
                Leer = False
            End If
            dr.Close()
        End If

    End Function

    ''' <summary>
    ''' Writes the current fields as an UPDATE or an INSERT depending on the stored flag. It returns
    ''' True once EjecutarSQL returns, without inspecting that call's result.
    ''' </summary>
    Public Function Grabar() As Boolean
        Dim strsql As String

        If _isondatabase = True Then
            strsql = " UPDATE VenCondicionPago "
            strsql = strsql & " SET    nompag = '" & SqlTexto(_nompag) & "'"
            ' candia and tippag go in as unquoted numbers, so non-numeric text is written as 0.
            strsql = strsql & "       ,candia = " & SqlNumero(_candia)
            strsql = strsql & "       ,tippag = " & SqlNumero(_tippag)
            strsql = strsql & "       ,coment = '" & SqlTexto(_coment) & "'"
            strsql = strsql & "       ,loging = '" & SqlTexto(_loging) & "'"
            strsql = strsql & "       ,fecing = '" & SqlTexto(_fecing) & "'"
            strsql = strsql & "       ,logmod = '" & SqlTexto(_logmod) & "'"
            strsql = strsql & "       ,fecmod = '" & SqlTexto(_fecmod) & "'"
            strsql = strsql & "       ,cuentacontable = '" & SqlTexto(_cuentacontable) & "'"
            strsql = strsql & "       ,cuentacontable2 = '" & SqlTexto(_cuentacontable2) & "'"
            strsql = strsql & " WHERE  codpag = " & SqlNumero(_codpag)
        Else
            strsql = " INSERT INTO VenCondicionPago (codpag "
            strsql = strsql & "                   ,nompag "
            strsql = strsql & "                   ,candia "
            strsql = strsql & "                   ,tippag "
            strsql = strsql & "                   ,coment "
            strsql = strsql & "                   ,loging "
            strsql = strsql & "                   ,fecing "
            strsql = strsql & "                   ,logmod "
            strsql = strsql & "                   ,fecmod "
            strsql = strsql & "                   ,cuentacontable "
            strsql = strsql & "                   ,cuentacontable2 "
            strsql = strsql & ")"
            strsql = strsql & " VALUES ( " & SqlNumero(_codpag)
            strsql = strsql & "        ,'" & SqlTexto(_nompag) & "'"
            ' The leading 0 joins the number's text. For example, "30" becomes 030, which SQL
            ' reads as 30, and "-5" becomes 0-5, which evaluates to -5.
            strsql = strsql & "        ,0" & SqlNumero(_candia)
            strsql = strsql & "        ,0" & SqlNumero(_tippag)
            strsql = strsql & "        ,'" & SqlTexto(_coment) & "'"
            strsql = strsql & "        ,'" & SqlTexto(_loging) & "'"
            strsql = strsql & "        ,'" & SqlTexto(_fecing) & "'"
            strsql = strsql & "        ,'" & SqlTexto(_logmod) & "'"
            strsql = strsql & "        ,'" & SqlTexto(_fecmod) & "'"
            strsql = strsql & "        ,'" & SqlTexto(_cuentacontable) & "'"
            strsql = strsql & "        ,'" & SqlTexto(_cuentacontable2) & "'"
            strsql = strsql & " )"
        End If

        _bd.EjecutarSQL(strsql, False, True)
        _isondatabase = True
        Return True

    End Function

    ''' <summary>
    ''' Returns True only when a DELETE was sent, which requires the object to be marked as stored.
    ''' In every case the flag is cleared, so a later Grabar inserts.
    ''' </summary>
    Public Function Borrar() As Boolean
        Dim strsql As String

        If _isondatabase = True Then
            strsql = " DELETE VenCondicionPago "
            strsql = strsql & " WHERE  codpag = " & SqlNumero(_codpag)
            _bd.EjecutarSQL(strsql, False, True)
            Borrar = True
        End If

        _isondatabase = False
        Return Borrar
    End Function

    ''' <summary>
    ''' Runs sp_venPago_uso for this code and reads TOTVEN, TOTCOT and TOTINV from its first row.
    ''' Each count above zero adds one bullet line naming a module. An empty string means no reader,
    ''' no row, or all three counts at zero or below.
    ''' </summary>
    Public Function Uso() As String

        Dim dr As SqlClient.SqlDataReader
        Dim strsql As String

        strsql = "exec sp_venPago_uso 0" & SqlNumero(_codpag)
        dr = _bd.obtenerDatos(strsql)

        Uso = ""
        ' A reader of Nothing skips all reading, so the function returns "".
        If IsNothing(dr) Then
        Else
            If dr.HasRows Then
                If dr.Read Then

                    ' Example: TOTVEN 3, TOTCOT 0 and TOTINV 1 produce "* Sistema de Ventas" and
                    ' "* Sistema de Inventario", each followed by a newline.
                    If CInt(dr("TOTVEN")) > 0 Then Uso = Uso & "* Sistema de Ventas" & vbNewLine
                    If CInt(dr("TOTCOT")) > 0 Then Uso = Uso & "* Cotizaciones" & vbNewLine
                    If CInt(dr("TOTINV")) > 0 Then Uso = Uso & "* Sistema de Inventario" & vbNewLine

                End If
            End If
            dr.Close()
        End If

        Return Uso


    End Function
End Class
