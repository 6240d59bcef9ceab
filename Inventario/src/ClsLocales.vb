' Loads, saves and deletes two kinds of records, a local and a vendor, by building
' stored-procedure calls as text and running them through a BD object created from the connection
' string. Callers set the key property (codloc or codven), call Leer or LeerVen to fill the other
' properties, change them and then call Grabar or GrabarVen. Every read, save and delete updates
' one shared _isondatabase flag, and both save methods choose the insert or the update procedure
' from it, so the last read or delete on the instance decides which procedure runs. Every quoted
' text value passes through Comillas first.
Imports System.Data.SqlClient
Public Class ClsLocales
    Private _codloc, _nomloc, _Encargado, _codven, _nomven, _comision As String
    Private _cargo, _fono1, _fono2, _celu, _fax, _email As String
    Private _bd As BD
    ''' <summary>
    ''' True after a found read or any save, False after a failed read or a confirmed delete; it is
    ''' shared by the local and the vendor methods alike.
    ''' </summary>
    Private _isondatabase As Boolean

    Property codloc() As String
        Get
            Return _codloc
        End Get
        Set(ByVal Value As String)
            _codloc = Value
        End Set
    End Property
    Property nomloc() As String
        Get
            Return _nomloc
        End Get
        Set(ByVal Value As String)
            _nomloc = Value
        End Set
    End Property
    Property encargado() As String
        Get
            Return _Encargado
        End Get
        Set(ByVal Value As String)
            _Encargado = Value
        End Set
    End Property
    Property codven() As String
        Get
            Return _codven
        End Get
        Set(ByVal Value As String)
            _codven = Value
        End Set
    End Property
    Property nomven() As String
        Get
            Return _nomven
        End Get
        Set(ByVal Value As String)
            _nomven = Value
        End Set
    End Property
    Property Comision() As String
        Get
            Return _comision
        End Get
        Set(ByVal Value As String)
            _comision = Value
        End Set
    End Property
    Property cargo() As String
        Get
            Return _cargo
        End Get
        Set(ByVal Value As String)
            _cargo = Value
        End Set
    End Property
    Property fono1() As String
        Get
            Return _fono1
        End Get
        Set(ByVal Value As String)
            _fono1 = Value
        End Set
    End Property
    Property fono2() As String
        Get
            Return _fono2
        End Get
        Set(ByVal Value As String)
            _fono2 = Value
        End Set
    End Property
    Property celu() As String
        Get
            Return _celu
        End Get
        Set(ByVal Value As String)
            _celu = Value
        End Set
    End Property
    Property fax() As String
        Get
            Return _fax
        End Get
        Set(ByVal Value As String)
            _fax = Value
        End Set
    End Property
    Property email() As String
        Get
            Return _email
        End Get
        Set(ByVal Value As String)
            _email = Value
        End Set
    End Property
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' literal, e.g. it's becomes
    ''' it''s; Nothing and empty strings come back unchanged.
    ''' </summary>
    Private Shared Function Comillas(ByVal valor As String) As String
        If String.IsNullOrEmpty(valor) Then Return valor
        Return valor.Replace("'", "''")
    End Function

    Public Function Leer() As Boolean
        Dim sql As String
        Dim linea As SqlDataReader

        ' Only nomloc and encargado are refreshed from the row, and encargado takes the emaloc
        ' column; the reader is closed in both branches before returning.
        sql = "sp_VenLocal_Sel '" & Comillas(Trim(_codloc)) & "'"
        linea = _bd.obtenerDatos(sql)
        If linea.Read Then
            _nomloc = Trim(linea("nomloc"))
            _Encargado = Trim(linea("emaloc"))
            _isondatabase = True
            linea.Close()

            Leer = True
        Else
            _isondatabase = False
            linea.Close()
            Leer = False
        End If
    End Function
    Public Function LeerVen() As Boolean
        Dim sql As String
        Dim linea As SqlDataReader

        ' The code is sent with a leading 0, so a codven of 12 is passed as '012'.
        sql = "sp_Vendedores_Sel '0" & Comillas(Trim(_codven)) & "'"
        linea = _bd.obtenerDatos(sql)
        ' A null column leaves the matching property at whatever value it already held, so a
        ' reused instance can carry earlier phone, fax or email values into the next GrabarVen.
        If Not IsNothing(linea) AndAlso linea.Read Then
            If Not IsDBNull(linea("nomven")) Then
                _nomven = Trim(linea("nomven"))
            End If
            If Not IsDBNull(linea("comision")) Then
                _comision = Trim(linea("comision"))
            End If
            ' codloc is overwritten from the vendor row, so after LeerVen the instance's codloc is
            ' the vendor's, not the one set before the call.
            If Not IsDBNull(linea("codloc")) Then
                _codloc = Trim(linea("codloc"))
            End If
            If Not IsDBNull(linea("cargo")) Then
                _cargo = Trim(linea("cargo"))
            End If
            If Not IsDBNull(linea("fono1")) Then
                _fono1 = Trim(linea("fono1"))
            End If
            If Not IsDBNull(linea("fono2")) Then
                _fono2 = Trim(linea("fono2"))
            End If
            If Not IsDBNull(linea("celu")) Then
                _celu = Trim(linea("celu"))
            End If
            If Not IsDBNull(linea("fax")) Then
                _fax = Trim(linea("fax"))
            End If
            If Not IsDBNull(linea("email")) Then
                _email = Trim(linea("email"))
            End If
            _isondatabase = True
            LeerVen = True

        Else
            _isondatabase = False
            LeerVen = False
        End If
        ' Closed once after either branch, behind the same Nothing check used before reading.
        If Not IsNothing(linea) Then linea.Close()
    End Function

    Public Function Grabar() As Boolean
        Dim sql As String

        ' Insert or update is chosen only from the flag; all three values are trimmed and
        ' upper-cased, so a name entered as ' centro ' is sent as 'CENTRO'.
        If Not _isondatabase Then
            sql = "sp_Local_Ins '" & Comillas(UCase(Trim(_codloc))) & "', '" & _
                Comillas(UCase(Trim(_nomloc))) & "', '" & Comillas(UCase(Trim(_Encargado))) & "' "
        Else
            sql = "sp_Local_Up '" & Comillas(UCase(Trim(_codloc))) & "', '" & _
                Comillas(UCase(Trim(_nomloc))) & "', '" & Comillas(UCase(Trim(_Encargado))) & "' "
        End If
        ' The method sets the flag and returns True after this call whatever EjecutarSQL does, so
        ' a second Grabar on the instance takes the update path.
        _bd.EjecutarSQL(sql, False, True)

        'Local..actualizado..o..creado
        _isondatabase = True
        Grabar = True
    End Function
    Public Function GrabarVen() As Boolean
        Dim sql As String

        If Not _isondatabase Then
            sql = "sp_Vendedores_Ins "
        Else
            sql = "sp_Vendedores_Up "
        End If
        ' Only nomven is trimmed and upper-cased; the other values are sent as set. codloc gets a
        ' leading 0, e.g. 5 becomes '05', while codven is sent without one.
        sql = sql & "'" & Comillas(_codven) & "'"
        sql = sql & ", '" & Comillas(UCase(Trim(_nomven))) & "'"
        sql = sql & ", '" & Comillas(_comision) & "'"
        sql = sql & ", '0" & Comillas(_codloc) & "'"
        sql = sql & ", '" & Comillas(_cargo) & "'"
        sql = sql & ", '" & Comillas(_fono1) & "'"
        sql = sql & ", '" & Comillas(_fono2) & "'"
        sql = sql & ", '" & Comillas(_celu) & "'"
        sql = sql & ", '" & Comillas(_fax) & "'"
        sql = sql & ", '" & Comillas(_email) & "'"
        ' After this the next GrabarVen on the same instance calls the update procedure.
        _bd.EjecutarSQL(sql, False, True)

        _isondatabase = True
        GrabarVen = True
    End Function
    Public Function Borrar() As Boolean
        Dim rpta As Integer
        Dim sql As String

        ' On No the function returns False and the flag is untouched; on Yes with nothing read, no
        ' call is made, it returns False and the flag stays False.
        rpta = MsgBox("Desea Eliminar Local...?", MsgBoxStyle.YesNo)
        If rpta = MsgBoxResult.Yes Then
            If _isondatabase Then
                sql = "sp_Local_Del '" & Comillas(Trim(_codloc)) & "'"
                _bd.EjecutarSQL(sql, False, True)
                MsgBox("Datos Eliminados Correctamente...", MsgBoxStyle.Information)
                Borrar = True
            End If
            ' Cleared even when nothing was deleted, so a following Grabar inserts.
            _isondatabase = False
        End If
    End Function
    Public Function BorrarVen() As Boolean
        Dim rpta As Integer
        Dim sql As String

        ' Same flow as Borrar, keyed on codven, which is sent trimmed and without the leading 0
        ' that LeerVen adds.
        rpta = MsgBox("Desea Eliminar Vendedor...?", MsgBoxStyle.YesNo)
        If rpta = MsgBoxResult.Yes Then
            If _isondatabase Then
                sql = "sp_Vendedores_Del '" & Comillas(Trim(_codven)) & "'"
                _bd.EjecutarSQL(sql, False, True)
                MsgBox("Datos Eliminados Correctamente...", MsgBoxStyle.Information)
                BorrarVen = True
            End If
            _isondatabase = False
        End If
    End Function
    ''' <summary>
    ''' Returns a bulleted list of the areas where the vendor appears, or an empty string when the
    ''' count row is missing or no reader comes back; codven is sent as a bare number.
    ''' </summary>
    Public Function Vendedor_Uso(codven As Integer) As String
        'devuelve un string indicando donde se uso este vendedor

        Dim sql As String
        Dim linea As SqlDataReader

        sql = "exec sp_venVendedores_uso " & codven
        linea = _bd.obtenerDatos(sql)
        Vendedor_Uso = ""

        If IsNothing(linea) Then

        Else
            If linea.HasRows Then
                If linea.Read Then
                    ' Each count above zero adds one line; counts 3, 0 and 1 give two lines,
                    ' Sistema de Ventas followed by Sistema de Inventario.
                    If CInt(linea("TOTVEN")) > 0 Then
                        Vendedor_Uso = Vendedor_Uso & "* Sistema de Ventas" & vbNewLine
                    End If

                    If CInt(linea("TOTCOT")) > 0 Then
                        Vendedor_Uso = Vendedor_Uso & "* Cotizaciones" & vbNewLine
                    End If

                    If CInt(linea("TOTINV")) > 0 Then
                        Vendedor_Uso = Vendedor_Uso & "* Sistema de Inventario" & vbNewLine
                    End If

                End If
            End If
            linea.Close()
        End If
    End Function
End Class
