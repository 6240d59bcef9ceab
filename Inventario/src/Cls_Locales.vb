' Loads, saves and deletes store records and salesperson records through stored procedures. Each
' call is built as a text command with quoted arguments and passed to the BD object created from
' the connection string. Leer or LeerVen fills the fields from the first returned row and sets one
' shared flag recording whether a row was found. Grabar, GrabarVen, Borrar and BorrarVen read that
' flag to choose insert versus update, or whether to delete. The same flag serves both record
' kinds, so the read that precedes a save or delete should be of the same kind.
Imports System.Data.SqlClient

Public Class Cls_Locales
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub
#Region "Propiedades para la base de datos"
    Private _codloc As String
    Private _nomloc As String
    Private _Encargado As String

    Private _codven As String
    Private _nomven As String
    Private _comision As String

    Private _bd As BD                          'objeto bd que agrego para el manejo de BD
    Private _isondatabase As Boolean           'indica si el objeto cargo estaba en la BD
#End Region

#Region "Propiedades expuestas "
    Public Property codloc() As String
        Get
            Return _codloc
        End Get
        Set(ByVal Value As String)
            _codloc = Value
        End Set
    End Property
    Public Property nomloc() As String
        Get
            Return _nomloc
        End Get
        Set(ByVal Value As String)
            _nomloc = Value
        End Set
    End Property
    Public Property encargado() As String
        Get
            Return _Encargado
        End Get
        Set(ByVal Value As String)
            _Encargado = Value
        End Set
    End Property

#End Region

#Region "Propiedades para vendedores"
    Public Property codven() As String
        Get
            Return _codven
        End Get
        Set(ByVal Value As String)
            _codven = Value
        End Set
    End Property
    Public Property nomven() As String
        Get
            Return _nomven
        End Get
        Set(ByVal Value As String)
            _nomven = Value
        End Set
    End Property
    Public Property Comision() As String
        Get
            Return _comision
        End Get
        Set(ByVal Value As String)
            _comision = Value
        End Set
    End Property

#End Region
    Public Function Leer() As Boolean
        ' The code is trimmed and each single quote is doubled so the value sits inside one quoted
        ' string argument of the procedure call.
        Dim strSQL As String = "sp_venLocal_Sel " & "'" & Replace(Trim(_codloc), "'", "''") & "'"
        Dim dr As SqlDataReader = _bd.obtenerDatos(strSQL)
        ' Only the first row is used, and its emaloc column fills the encargado property.
        If dr.Read Then
            _nomloc = Trim(dr("nomloc"))
            _Encargado = Trim(dr("emaloc"))
            _isondatabase = True
            Leer = True
        Else
            _isondatabase = False
            Leer = False
        End If
        dr.Close()
    End Function
    Public Function LeerVen() As Boolean
        Dim strSQL As String = "sp_venVendedores_Sel " & "'" & Replace(Trim(_codven), "'", "''") & "'"
        Dim dr As SqlDataReader = _bd.obtenerDatos(strSQL)
        If dr.Read Then


            ' Each column is copied only when it is not null, so a null column leaves the field's
            ' previous value in place.
            If Not IsDBNull(dr("nomven")) Then
                _nomven = Trim(dr("nomven"))
            End If


            If Not IsDBNull(dr("comision")) Then
                _comision = Trim(dr("comision"))
            End If

            ' A salesperson row also sets the store code, which GrabarVen later sends back.
            If Not IsDBNull(dr("codloc")) Then
                _codloc = Trim(dr("codloc"))
            End If

            _isondatabase = True
            LeerVen = True
        Else
            _isondatabase = False
            LeerVen = False
        End If
        dr.Close()
    End Function
    Public Function Grabar() As Boolean
        Dim strSQL As String
        ' A record not loaded from the database is inserted and a loaded one is updated; the code,
        ' name and encargado values are trimmed and uppercased either way.
        If _isondatabase = False Then
            strSQL = "sp_venLocal_Ins" & " " & Literal(UCase(Trim(_codloc))) & ", " & "'" & _
                     Replace(UCase(Trim(_nomloc)), "'", "''") & "', " & "'" & _
                     Replace(UCase(Trim(_Encargado)), "'", "''") & "' "
        Else
            strSQL = "sp_venLocal_Up" & " " & Literal(UCase(Trim(_codloc))) & ", " & "'" & _
                     Replace(UCase(Trim(_nomloc)), "'", "''") & "', " & "'" & _
                     Replace(UCase(Trim(_Encargado)), "'", "''") & "' "
        End If
        _bd.EjecutarSQL(strSQL, False, True)
        ' Setting the flag after a save means a second Grabar on the same object issues an update
        ' instead of another insert.
        _isondatabase = True
        Return True
    End Function
    Public Function GrabarVen() As Boolean
        Dim strSQL As String

        If _isondatabase = False Then
            ' The store code is sent with a leading zero, so codloc "5" goes as '05' and an empty
            ' code as '0'. Unlike Grabar, the salesperson code and commission are not trimmed or
            ' uppercased.
            strSQL = "sp_venVendedores_Ins" & " " & Literal(_codven) & ", " & "'" & _
                         Replace(UCase(Trim(_nomven)), "'", "''") & "', " & Literal(_comision) & ", " & Literal("0" & _codloc)
        Else
            strSQL = "sp_venVendedores_Up" & " " & Literal(_codven) & ", " & "'" & _
                         Replace(UCase(Trim(_nomven)), "'", "''") & "', " & Literal(_comision) & ", " & Literal("0" & _codloc)
        End If
        _bd.EjecutarSQL(strSQL, False, True)
        _isondatabase = True
        Return True
    End Function
    Public Function Borrar() As Boolean
        Dim i As Integer
        ' Returns True only when the user confirms and the record was previously read. Declining
        ' leaves the flag untouched and returns the default False.
        i = MsgBox("Desea Eliminar Local...?", MsgBoxStyle.YesNo)
        If i = vbYes Then
            If _isondatabase = True Then
                Dim strSQL As String
                strSQL = "sp_venLocal_Del" & " " & Literal(Trim(_codloc))
                _bd.EjecutarSQL(strSQL, False, True)
                MsgBox("Datos Eliminados Correctamente...", MsgBoxStyle.Information)
                Borrar = True
            End If
            ' The flag is cleared after confirmation even when nothing was deleted, so a later
            ' Grabar inserts.
            _isondatabase = False
        End If
    End Function

    Public Function BorrarVen() As Boolean
        Dim i As Integer
        i = MsgBox("Desea Eliminar Vendedor...?", MsgBoxStyle.YesNo)
        ' Same flow as Borrar, keyed on the salesperson code and using the same shared flag.
        If i = vbYes Then
            If _isondatabase = True Then
                Dim strSQL As String
                strSQL = "sp_venVendedores_Del" & " " & Literal(Trim(_codven))
                _bd.EjecutarSQL(strSQL, False, True)
                MsgBox("Datos Eliminados Correctamente...", MsgBoxStyle.Information)
                BorrarVen = True
            End If
            _isondatabase = False
        End If
    End Function

    Private Function Literal(ByVal valor As String) As String
        ' Appending an empty string turns Nothing into an empty string before quoting, and O'Neil
        ' becomes 'O''Neil'.
        Return "'" & Replace(valor & "", "'", "''") & "'"
    End Function

End Class
