Imports System.Data.SqlClient
Public Class SubFamilias
    Private _codfam As String
    Private _codsub As String
    Private _nomsub As String
    Private _ctacontable As String
    Private _ctaproductoterminado As String
    Private _ctaexistencias As String
    Private _ctamateriaprima As String
    Private _bd As BD
    ''' <summary>
    ''' Set by Leer when the row exists and by Grabar after saving, and cleared by Borrar and by a
    ''' Leer that finds no row. Grabar uses it to choose UPDATE over INSERT, and Borrar only deletes
    ''' while it is True.
    ''' </summary>
    Private _isondatabase As Boolean



    Public Property ctamateriaprima() As String
        Get
            Return _ctamateriaprima
        End Get
        Set(ByVal Value As String)
            _ctamateriaprima = Value
        End Set
    End Property
    Public Property codfam() As String
        Get
            Return _codfam
        End Get
        Set(ByVal Value As String)
            _codfam = Value
        End Set
    End Property
    Public Property codsub() As String
        Get
            Return _codsub
        End Get
        Set(ByVal Value As String)
            _codsub = Value
        End Set
    End Property
    Public Property nomsub() As String
        Get
            Return _nomsub
        End Get
        Set(ByVal Value As String)
            _nomsub = Value
        End Set
    End Property
    Public Property ctacontable() As String
        Get
            Return _ctacontable
        End Get
        Set(ByVal Value As String)
            _ctacontable = Value
        End Set
    End Property
    Public Property ctaproductoterminado() As String
        Get
            Return _ctaproductoterminado
        End Get
        Set(ByVal Value As String)
            _ctaproductoterminado = Value
        End Set
    End Property
    Public Property ctaexistencias() As String
        Get
            Return _ctaexistencias
        End Get
        Set(ByVal Value As String)
            _ctaexistencias = Value
        End Set
    End Property

    ''' <summary>
    ''' Every query of the class runs through the BD object built here from the connection string;
    ''' no row is loaded until Leer is called.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value stays inside the quoted literal it is pasted into,
    ''' e.g. O'Neil becomes O''Neil; Nothing is turned into an empty string so the concatenation
    ''' does not fail.
    ''' </summary>
    Private Shared Function SqlTexto(ByVal valor As String) As String
        If valor Is Nothing Then
            Return ""
        End If
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Lets an account field be cleared: a value that trims to NULL in any letter case, such as "
    ''' null", is emitted as the bare SQL keyword NULL, while any other value, e.g. 4300, becomes
    ''' the quoted literal '4300'.
    ''' </summary>
    Private Shared Function SqlCuenta(ByVal valor As String) As String
        If valor IsNot Nothing AndAlso String.Equals(valor.Trim(), "NULL", StringComparison.OrdinalIgnoreCase) Then
            Return "NULL"
        End If
        Return "'" & SqlTexto(valor) & "'"
    End Function

    ''' <summary>
    ''' Runs the stored procedure with the family and subfamily codes and reports the subfamily as
    ''' in use when it returns at least one row; the reader is closed before returning.
    ''' </summary>
    Public Function SubEnUso() As Boolean
        Dim strSQL As String

        Dim rsR As SqlDataReader
        strSQL = "exec sp_InvBusca_SubFamilia "
        strSQL &= "'" & SqlTexto(_codfam) & "'"
        strSQL &= ", '" & SqlTexto(_codsub) & "'"
        rsR = _bd.obtenerDatos(strSQL)

        If rsR.Read Then
            SubEnUso = True
        Else
            SubEnUso = False
        End If

        rsR.Close()

    End Function

    Public Function Leer() As Boolean

        Dim strSQL As String

        Dim rsR As SqlDataReader

        strSQL = " SELECT * FROM InvSubFamilia "
        strSQL &= "WHERE codfam = '" & SqlTexto(_codfam) & "'"

        ' With no family code the lookup falls back to the name, while still requiring codfam to
        ' be empty in the row; VB string equality treats Nothing like an empty string, so an unset
        ' code also takes this branch.
        If _codfam = "" Then
            strSQL &= " AND nomsub = '" & SqlTexto(_nomsub) & "'"
        Else
            strSQL &= " AND codsub = '" & SqlTexto(_codsub) & "'"
        End If


        rsR = _bd.obtenerDatos(strSQL)

        ' Only the first matching row is used. A NULL column leaves the matching property as it
        ' was, so values set before the call survive.
        If rsR.Read Then
            If Not IsDBNull(rsR.Item("nomsub")) Then
                _nomsub = rsR.Item("nomsub")
            End If
            If Not IsDBNull(rsR.Item("codsub")) Then
                _codsub = rsR.Item("codsub")
            End If
            If Not IsDBNull(rsR.Item("ctacontable")) Then
                _ctacontable = rsR.Item("ctacontable")
            End If
            If Not IsDBNull(rsR.Item("ctaproductoterminado")) Then
                _ctaproductoterminado = rsR.Item("ctaproductoterminado")
            End If
            If Not IsDBNull(rsR.Item("ctaexistencias")) Then
                _ctaexistencias = rsR.Item("ctaexistencias")
            End If
            If Not IsDBNull(rsR.Item("ctamateriaprima")) Then
                _ctamateriaprima = rsR.Item("ctamateriaprima")
            End If
            _isondatabase = True
            Leer = True
        Else
            _isondatabase = False
            Leer = False
        End If

        rsR.Close()

    End Function

    Public Function Grabar() As Boolean
        Dim strSQL As String
        ' The flag alone decides between update and insert, so an existing subfamily must be read
        ' with Leer first, or an INSERT with the same keys is sent. The UPDATE never changes the
        ' key columns codfam and codsub.
        If _isondatabase Then
            strSQL = " UPDATE InvSubFamilia "
            strSQL &= " SET    nomsub = '" & SqlTexto(_nomsub) & "'"
            strSQL &= ",       ctacontable = " & SqlCuenta(_ctacontable)
            strSQL &= ",       ctaproductoterminado = " & SqlCuenta(_ctaproductoterminado)
            strSQL &= ",       ctaexistencias = " & SqlCuenta(_ctaexistencias)
            strSQL &= ",       ctamateriaprima = " & SqlCuenta(_ctamateriaprima)
            strSQL &= " WHERE  codfam = '" & SqlTexto(_codfam) & "'"
            strSQL &= " AND    codsub = '" & SqlTexto(_codsub) & "'"
        Else
            strSQL = " INSERT INTO InvSubFamilia (codfam, codsub, nomsub, ctacontable,ctaproductoterminado,ctaexistencias,ctamateriaprima)"
            strSQL &= " VALUES ( '" & SqlTexto(_codfam) & "'"
            strSQL &= "         ,'" & SqlTexto(_codsub) & "'"
            strSQL &= "         ,'" & SqlTexto(_nomsub) & "'"
            strSQL &= "         ," & SqlCuenta(_ctacontable)
            strSQL &= "         ," & SqlCuenta(_ctaproductoterminado)
            strSQL &= "         ," & SqlCuenta(_ctaexistencias)
            strSQL &= "         ," & SqlCuenta(_ctamateriaprima)
            strSQL &= " )"
        End If
        _bd.EjecutarSQL(strSQL, False, True)
        ' Marking the record as stored makes the next Grabar an UPDATE of the row just inserted.
        _isondatabase = True
        Return True
    End Function

    Public Function Borrar() As Boolean
        Dim strSQL As String
        Borrar = False
        ' Nothing is sent when the record was never read or saved, and the function returns False.
        If Not _isondatabase Then
        Else
            strSQL = " DELETE InvSubFamilia "
            strSQL &= " WHERE  codfam = '" & SqlTexto(_codfam) & "'"
            strSQL &= " AND    codsub = '" & SqlTexto(_codsub) & "'"
            _bd.EjecutarSQL(strSQL, False, True)
            Borrar = True
        End If
        ' Cleared in both branches, so a later Grabar on this object inserts the row again.
        _isondatabase = False
    End Function

End Class
