Imports System.Data.SqlClient
''' <summary>
''' Maps one row of the ConItem table, keyed by codigo, onto fields. Leer loads the row, Grabar
''' writes it back and Borrar deletes it, while _isondatabase records whether the row is known to
''' exist.
''' </summary>
Public Class ClsItem
    Private _coditem As String
    Private _nomitem As String
    Private _ctaitem As String
    Private _activo As String
    Public _unineg As String
    Private _bd As BD
    ''' <summary>
    ''' Set by Leer, Grabar and Borrar. Grabar uses it to choose UPDATE over INSERT, and Borrar does
    ''' nothing while it is False.
    ''' </summary>
    Private _isondatabase As Boolean
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub
    Public Property coditem() As String
        Get
            Return _coditem
        End Get
        Set(Value As String)
            _coditem = Value
        End Set
    End Property
    Public Property nomitem() As String
        Get
            Return _nomitem
        End Get
        Set(Value As String)
            _nomitem = Value
        End Set
    End Property
    Public Property ctaitem() As String
        Get
            Return _ctaitem
        End Get
        Set(Value As String)
            _ctaitem = Value
        End Set
    End Property
    Public Property activo() As String
        Get
            Return _activo
        End Get
        Set(Value As String)
            _activo = Value
        End Set
    End Property
    Public Property unineg() As String
        Get
            Return _unineg
        End Get
        Set(Value As String)
            _unineg = Value
        End Set
    End Property
    ''' <summary>
    ''' Looks up the row whose codigo equals coditem, doubling single quotes so a code like A'1
    ''' becomes the literal 'A''1'. A NULL column leaves its field at the previous value, so a
    ''' reused instance can still hold data from an earlier item.
    ''' </summary>
    Public Function Leer() As Boolean
        Dim sql As String = " SELECT * FROM ConItem "
        sql &= " WHERE codigo = '" & Replace(_coditem, "'", "''") & "'"
        Dim dr As SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read Then
            If Not IsDBNull(dr("descripcion")) Then _nomitem = dr("descripcion")
            If Not IsDBNull(dr("cuenta")) Then _ctaitem = dr("cuenta")
            If Not IsDBNull(dr("activo")) Then _activo = dr("activo")
            If Not IsDBNull(dr("unineg")) Then _unineg = dr("unineg")

            ' Marks the item as existing so that the next Grabar issues an UPDATE instead of an
            ' INSERT.
            _isondatabase = True
            dr.Close()
            Return True
        Else
            _isondatabase = False
            dr.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' The sincod argument is not read anywhere in this method; the branch depends only on
    ''' _isondatabase.
    ''' </summary>
    Public Function Grabar(Optional ByVal sincod As Boolean = False) As Boolean
        Dim sql As String
        If _isondatabase = True Then
            sql = " UPDATE conItem "
            sql &= " SET    descripcion = '" & Replace(_nomitem, "'", "''") & "'"
            sql &= ",       cuenta = '" & Replace(_ctaitem, "'", "''") & "'"
            ' activo is placed without quotes, so it has to hold a numeric literal such as 1 or 0.
            sql &= ",       activo = " & _activo
            sql &= ",       logmod = '" & login_id & "'"
            sql &= ",       fecmod = GETDATE()"
            ' The leading 0 keeps the statement valid when unineg is unset (Nothing concatenates
            ' as nothing, giving 0). Otherwise it only adds a leading zero, so "12" becomes 012,
            ' which SQL Server reads as 12.
            sql &= ",       unineg = 0" & _unineg
            sql &= " WHERE   codigo = '" & Replace(_coditem, "'", "''") & "'"

        Else
            sql = " INSERT INTO conitem (codigo,descripcion "
            sql &= "                   ,cuenta"
            sql &= "                   ,activo"
            sql &= "                   ,unineg"
            sql &= "                   ,loging"
            sql &= "                   ,logmod"
            sql &= ")"
            sql &= " VALUES ( '" & Replace(_coditem, "'", "''") & "'"
            sql &= "         ,'" & Replace(_nomitem, "'", "''") & "'"
            sql &= "         ,'" & Replace(_ctaitem, "'", "''") & "'"
            sql &= "         ," & _activo
            sql &= "         ," & _unineg
            sql &= "         ,'" & login_id & "'"
            sql &= "         ,'" & login_id & "'"
            sql &= " )"
        End If
        Dim exito As Boolean = _bd.EjecutarSQL(sql, False, True)
        ' The flag follows the outcome, so after an UPDATE that fails the next call attempts an
        ' INSERT.
        _isondatabase = exito
        Return exito
    End Function

    ''' <summary>
    ''' Returns False without touching the database unless the item was first loaded by Leer or
    ''' saved by Grabar. After a successful delete the instance counts as new again.
    ''' </summary>
    Public Function Borrar() As Boolean
        If _isondatabase Then
            Dim sql As String = " DELETE conitem "
            sql &= " WHERE  codigo = '" & Replace(_coditem, "'", "''") & "'"
            Borrar = _bd.EjecutarSQL(sql, False, True)
        End If
        If Borrar Then _isondatabase = False
    End Function
    ''' <summary>
    ''' Counts conComprobantes rows whose item column equals this code. It returns True only for a
    ''' count above zero; a Nothing reader, no row or a zero count all yield False.
    ''' </summary>
    Public Function Uso() As Boolean
        Dim dr As SqlDataReader
        Dim sql As String
        sql = " select COUNT(numero) as Total from conComprobantes"
        sql &= " WHERE item = '" & Replace(_coditem, "'", "''") & "'"
        dr = _bd.obtenerDatos(sql)
        Uso = False
        If IsNothing(dr) Then
            Exit Function
        Else
            If dr.HasRows Then
                If dr.Read Then
                    If CInt(dr("Total")) > 0 Then
                        Uso = True
                        dr.Close()
                        Exit Function
                    End If
                End If
            End If
            dr.Close()
        End If
    End Function
    ''' <summary>
    ''' Sets coditem to the highest existing codigo plus one, so a maximum of 41 gives 42. On an
    ''' empty table MAX returns NULL, which leaves coditem unchanged yet still returns True.
    ''' </summary>
    Public Function NuevoCodigo() As Boolean
        Try
            Dim dr As SqlDataReader
            Dim sql As String

            sql = " SELECT MAX(codigo) as codigo FROM conItem "

            dr = _bd.obtenerDatos(sql)

            If dr.Read Then
                ' CInt throws when the maximum code is not numeric. The Catch then shows the
                ' message, and the function returns its default value of False.
                If Not IsDBNull(dr("codigo")) Then _coditem = CInt(dr("codigo")) + 1
                NuevoCodigo = True
                dr.Close()
                ' The BD connection is closed on both branches after the reader.
                _bd.CerrarBD()
            Else
                NuevoCodigo = False
                dr.Close()
                _bd.CerrarBD()
            End If
            Return NuevoCodigo
        Catch ex As Exception
            Alerta_Msgbox(ex.Message, "Alerta")
        End Try
    End Function
End Class
