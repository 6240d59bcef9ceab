''' <summary>
''' Maps one row of InvBodega, keyed by codbod, and saves it through BD with concatenated SQL and
''' single quotes doubled. Leer loads nombod and the audit fields loging, fecing, logmod and fecmod.
''' Grabar writes only codbod and nombod, so the audit columns are not written from this class.
''' _isondatabase, set by Leer and Grabar, picks UPDATE or INSERT and allows Borrar's DELETE. Uso
''' runs a stored procedure and lists, as text, the modules whose usage count is above zero.
''' </summary>
Public Class Bodega
    Private _codbod As String
    Private _nombod As String
    Private _loging As String
    Private _fecing As Date
    Private _logmod As String
    Private _fecmod As Date

    Private _bd As BD
    Private _isondatabase As Boolean

    Public Sub New(strCon As String)
        _bd = New BD(strCon)
    End Sub

    Public Property codbod() As String
        Get
            Return _codbod
        End Get
        Set(ByVal value As String)
            _codbod = value
        End Set
    End Property

    Public Property nombod() As String
        Get
            Return _nombod
        End Get
        Set(value As String)
            _nombod = value
        End Set
    End Property

    Public Property loging() As String
        Get
            Return _loging
        End Get
        Set(value As String)
            _loging = value
        End Set
    End Property

    ''' <summary>
    ''' A String property over a Date field, relying on implicit conversion. Setting text that is
    ''' not a valid date throws InvalidCastException, and an unset value reads back as Date's
    ''' default.
    ''' </summary>
    Public Property fecing() As String
        Get
            Return _fecing
        End Get
        Set(value As String)
            _fecing = value
        End Set
    End Property

    Public Property logmod() As String
        Get
            Return _logmod
        End Get
        Set(value As String)
            _logmod = value
        End Set
    End Property

    Public Property fecmod() As String
        Get
            Return _fecmod
        End Get
        Set(value As String)
            _fecmod = value
        End Set
    End Property


    Public Function Leer() As Boolean

        Dim _dr As SqlClient.SqlDataReader
        Dim _sql As String = String.Empty

        _sql = " SELECT * FROM InvBodega "
        _sql = _sql + "WHERE codbod = '" + Replace(_codbod, "'", "''") + "'"


        ' An empty or Nothing codbod returns False before any query and leaves _isondatabase
        ' unchanged.
        If _codbod = "" Then Exit Function

        _dr = _bd.obtenerDatos(_sql)
        If _dr.Read Then
            ' nombod must be non-NULL: it has no DBNull check, and assigning DBNull to a String
            ' throws.
            _nombod = _dr.Item("nombod")

            If Not IsDBNull(_dr.Item("loging")) Then
                _loging = _dr.Item("loging")
            End If
            If Not IsDBNull(_dr.Item("fecing")) Then
                _fecing = _dr.Item("fecing")
            End If
            If Not IsDBNull(_dr.Item("logmod")) Then
                _logmod = _dr.Item("logmod")
            End If
            If Not IsDBNull(_dr.Item("fecmod")) Then
                ' Goes through the fecmod property, so the value is converted to text and back
                ' into the Date field. The text form drops fractions of a second.
                fecmod = _dr.Item("fecmod")
            End If

            _isondatabase = True
            Leer = True
        Else
            _isondatabase = False
            Leer = False
        End If
        _dr.Close()

    End Function


    Public Function Grabar() As Boolean
        Dim _sql As String

        If _isondatabase Then
            _sql = " UPDATE InvBodega "
            _sql = _sql + " SET    nombod = '" + Replace(_nombod, "'", "''") + "'"
            _sql = _sql + " WHERE  codbod = '" + Replace(_codbod, "'", "''") + "'"
        Else
            _sql = " INSERT INTO InvBodega (codbod "
            _sql = _sql & "                   ,nombod "
            _sql = _sql & ")"

            _sql = _sql + " VALUES ( '" + Replace(_codbod, "'", "''") + "'"
            _sql = _sql + "         ,'" + Replace(_nombod, "'", "''") + "'"
            _sql = _sql + " )"

        End If

        ' As in Bancos, Grabar returns True and marks the row stored whatever EjecutarSQL returns.
        _bd.EjecutarSQL(_sql, False, True)

        _isondatabase = True
        Grabar = True
    End Function


    Public Function Borrar() As Boolean
        Dim _sql As String

        If _isondatabase Then
            _sql = " DELETE InvBodega "
            _sql = _sql + " WHERE  codbod = '" + Replace(_codbod, "'", "''") + "'"

            _bd.EjecutarSQL(_sql, False, True)

            Borrar = True
        End If
        _isondatabase = False
    End Function


    ''' <summary>
    ''' Builds one line per count above zero. For example, TOTVEN 3, TOTCOT 0 and TOTINV 1 give "*
    ''' Sistema de Ventas" and "* Sistema de Inventario", each ending in vbCrLf. An empty result
    ''' means no usage, no row, or a failed query that returned Nothing.
    ''' </summary>
    Public Function Uso(codcon As Integer) As String
        Dim _dr As SqlClient.SqlDataReader
        Dim _sql As String

        _sql = "exec sp_invBodega_uso '0" + Replace(_codbod, "'", "''") + "'"
        _dr = _bd.obtenerDatos(_sql)

        ' _sql is reused to hold the result text, starting empty.
        _sql = ""
        If IsNothing(_dr) Then Return _sql

        If _dr.HasRows Then
            If _dr.Read Then
                If CInt(_dr.Item("TOTVEN")) > 0 Then _sql += "* Sistema de Ventas" + vbCrLf
                If CInt(_dr.Item("TOTCOT")) > 0 Then _sql += "* Cotizaciones" + vbCrLf
                If CInt(_dr.Item("TOTINV")) > 0 Then _sql += "* Sistema de Inventario" + vbCrLf
            End If
        End If
        _dr.Close()

        Return _sql
    End Function

End Class
