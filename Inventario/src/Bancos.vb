''' <summary>
''' Maps one row of conBancos, keyed by codban, onto properties, and saves it through a BD instance
''' with SQL built by concatenation and single quotes doubled. Set codban and call Leer to load
''' nomban and codsbif. Leer also sets _isondatabase, which makes Grabar choose UPDATE over INSERT
''' and allows Borrar's DELETE. Grabar leaves _isondatabase True, so a second Grabar on the same
''' object updates the row it just inserted.
''' </summary>
Public Class Bancos
    Private _codban As String
    Private _nomban As String
    Private _codsbif As String

    Private _bd As BD
    ''' <summary>
    ''' A new object starts False, so Grabar inserts unless Leer found the row.
    ''' </summary>
    Private _isondatabase As Boolean


    Public Sub New(strCon As String)
        _bd = New BD(strCon)
    End Sub

    Public Property codban() As String
        Get
            Return _codban
        End Get
        Set(ByVal value As String)
            _codban = value
        End Set
    End Property

    Public Property codsbif() As String
        Get
            Return _codsbif
        End Get
        Set(value As String)
            _codsbif = value
        End Set
    End Property

    Public Property nomban() As String
        Get
            Return _nomban
        End Get
        Set(value As String)
            _nomban = value
        End Set
    End Property


    Public Function Leer() As Boolean

        Dim _dr As SqlClient.SqlDataReader
        Dim _sql As String = String.Empty

        _sql = " SELECT * FROM conBancos "
        _sql = _sql + "WHERE codban = '" + Replace(_codban, "'", "''") + "'"


        ' An empty or Nothing codban returns False before any query and leaves _isondatabase
        ' unchanged.
        If _codban = "" Then Exit Function

        _dr = _bd.obtenerDatos(_sql)
        If _dr.Read Then
            ' NULL columns keep whatever the property already held, so setting nomban before Leer
            ' survives a NULL in the database.
            If Not IsDBNull(_dr.Item("nomban")) Then
                _nomban = _dr.Item("nomban")
            End If
            If Not IsDBNull(_dr.Item("codsbif")) Then
                _codsbif = _dr.Item("codsbif")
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
            _sql = " UPDATE conBancos "
            _sql = _sql + " SET    nomban = '" + Replace(_nomban, "'", "''") + "'"
            _sql = _sql + "       ,codsbif = '" + Replace(_codsbif, "'", "''") + "'"
            _sql = _sql + " WHERE  codban = '" + Replace(_codban, "'", "''") + "'"
        Else
            _sql = " INSERT INTO conBancos (codban "
            _sql = _sql & "                   ,nomban "
            _sql = _sql & "                   ,codsbif "
            _sql = _sql & ")"

            _sql = _sql + " VALUES ( '" + Replace(_codban, "'", "''") + "'"
            _sql = _sql + "         ,'" + Replace(_nomban, "'", "''") + "'"
            _sql = _sql + "         ,'" + Replace(_codsbif, "'", "''") + "'"
            _sql = _sql + " )"

        End If

        ' Grabar returns True whatever EjecutarSQL returns. With Nuevo False, a duplicate key is
        ' only logged, not flagged in pkregistro.
        _bd.EjecutarSQL(_sql, False, True)

        _isondatabase = True
        Grabar = True
    End Function


    Public Function Borrar() As Boolean
        Dim _sql As String

        If _isondatabase Then
            _sql = " DELETE conBancos "
            _sql = _sql + " WHERE  codban = '" + Replace(_codban, "'", "''") + "'"

            _bd.EjecutarSQL(_sql, False, True)

            Borrar = True
        End If
        ' Borrar returns False only when no DELETE was attempted; either way the object then
        ' counts as not stored.
        _isondatabase = False

    End Function

End Class
