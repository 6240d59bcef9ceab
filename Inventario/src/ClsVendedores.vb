''' <summary>
''' Holds one seller record (code, name, commission) and moves it to and from the database by
''' building stored-procedure calls as SQL text run through BD. Leer loads by code and records in
''' _isondatabase whether the row exists. Grabar uses that flag to choose insert or update, and
''' Borrar deletes only when it is set, so Leer should run first. Grabar and Borrar each ask the
''' user with a Yes/No box before touching the database.
''' </summary>
Public Class ClsVendedores

    Private _codigo As String
    Private _nombre As String
    Private _Comision As String
    Private _bd As BD
    ''' <summary>
    ''' Set by Leer, Grabar and Borrar. It decides between insert and update, and whether a delete
    ''' is sent.
    ''' </summary>
    Private _isondatabase As Boolean


    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub


    Public Property codigo() As String
        Get
            Return _codigo
        End Get
        Set(ByVal Value As String)
            _codigo = Value
        End Set
    End Property

    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal Value As String)
            _nombre = Value
        End Set
    End Property

    Public Property Comision() As String
        Get
            Return _Comision
        End Get
        Set(ByVal Value As String)
            _Comision = Value
        End Set
    End Property


    ''' <summary>
    ''' Doubles each single quote so the value stays inside its quoted literal, e.g. O'Brien becomes
    ''' O''Brien.
    ''' </summary>
    Private Shared Function Literal(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    Public Function Leer() As Boolean

        Dim SQL As String
        Dim RD As SqlClient.SqlDataReader

        SQL = "sp_Vendedores_Sel '" & Literal(Trim(_codigo)) & "'"
        RD = _bd.obtenerDatos(SQL)
        ' When no row matches, _nombre and _Comision keep their previous values.
        If RD.Read Then
            _nombre = Trim(RD.Item("nomven"))
            _Comision = Trim(RD.Item("comision"))

            _isondatabase = True
            Leer = True
        Else
            _isondatabase = False
            Leer = False
        End If

        RD.Close()

    End Function

    Public Function Grabar() As Boolean

        Dim SQL As String
        Dim Res As Integer

        Res = MsgBox("Desea Grabar Vendedor...?", MsgBoxStyle.YesNo)

        ' 6 is the Yes answer. On No the function returns False by default.
        If Res = 6 Then

            If Not _isondatabase Then
                ' Code and name are saved upper-cased, while the commission is only trimmed.
                SQL = "sp_Vendedores_Ins '" & Literal(UCase(Trim(_codigo))) & "', '" & Literal(UCase(Trim(_nombre))) & "', '" & Literal(Trim(_Comision)) & "' "
            Else
                SQL = "sp_Vendedores_Up '" & Literal(UCase(Trim(_codigo))) & "', '" & Literal(UCase(Trim(_nombre))) & "', '" & Literal(Trim(_Comision)) & "' "
            End If

            _bd.EjecutarSQL(SQL, False, True)
            ' After a save the flag is set, so the next Grabar sends an update.
            _isondatabase = True
            Grabar = True
        End If
    End Function

    Public Function Borrar() As Boolean

        Dim SQL As String
        Dim Res As Integer

        Res = MsgBox("Desea Eliminar Local...?", MsgBoxStyle.YesNo)

        If Res = 6 Then

            If _isondatabase Then
                SQL = "sp_Vendedores_Del '" & Literal(Trim(_codigo)) & "'"
                _bd.EjecutarSQL(SQL, False, True)
                MsgBox("Datos Eliminados Correctamente...", MsgBoxStyle.Information)
                Borrar = True
            End If
            ' Cleared even when nothing was deleted. Borrar returns True only when the delete ran.
            _isondatabase = False
        End If

    End Function

End Class
