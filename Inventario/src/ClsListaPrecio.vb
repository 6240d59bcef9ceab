Imports System.Data.SqlClient

''' <summary>
''' Reads and writes price lists made of a header (code, name, start and end date) and detail lines
''' (article CodBus with price PreLis). It uses plain queries and stored procedures that all key on
''' the trimmed list code from CodigoSql. The range variant stores seven Rf/Valor pairs per article,
''' and TraerPrecioRango asks the database for the price that applies to a quantity.
''' </summary>
Public Class ClsListaPrecio
    ''' <summary>
    ''' This is the statement buffer shared by most methods. TraerPrecio, TraerPrecioRango and
    ''' TraerPrecioUltimaCompra declare a local sql that hides it.
    ''' </summary>
    Dim sql As String
    Private _Codigo As String
    Private _Nombre As String
    Private _F_Inicio As Date
    Private _F_Termino As Date
    Private _NumFolio As Integer
    Private _CodBus As String
    Private _NomArt As String
    Private _PreLis As String
    Private _bd As BD
    ''' <summary>
    ''' Set to True when a read finds a row or a save succeeds, and to False when a read finds
    ''' nothing.
    ''' </summary>
    Private _isondatabase As Boolean
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub
    ''' <summary>
    ''' Trims the list code and doubles its single quotes, so " L'1 " becomes the literal 'L''1'.
    ''' Every query and procedure call in this class that uses the list code goes through here.
    ''' </summary>
    Private Function CodigoSql() As String
        Return "'" & Replace(Trim(_Codigo), "'", "''") & "'"
    End Function
    Public Property codigo() As String
        Get
            Return _Codigo
        End Get
        Set(Value As String)
            _Codigo = Value
        End Set
    End Property
    Public Property Nombre() As String
        Get
            Return _Nombre
        End Get
        Set(Value As String)
            _Nombre = Value
        End Set
    End Property
    Public Property F_Inicio() As Date
        Get
            Return _F_Inicio
        End Get
        Set(Value As Date)
            _F_Inicio = Value
        End Set
    End Property
    Public Property F_Termino() As Date
        Get
            Return _F_Termino
        End Get
        Set(Value As Date)
            _F_Termino = Value
        End Set
    End Property
    Public Property NumFolio() As Integer
        Get
            Return _NumFolio
        End Get
        Set(Value As Integer)
            _NumFolio = Value
        End Set
    End Property
    Public Property CodBus() As String
        Get
            Return _CodBus
        End Get
        Set(Value As String)
            _CodBus = Value
        End Set
    End Property
    Public Property NomArt() As String
        Get
            Return _NomArt
        End Get
        Set(Value As String)
            _NomArt = Value
        End Set
    End Property
    Public Property PreLis() As String
        Get
            Return _PreLis
        End Get
        Set(Value As String)
            _PreLis = Value
        End Set
    End Property
    ''' <summary>
    ''' Fills Nombre, F_Inicio and F_Termino from InvListaencabezadorango, the same table
    ''' Leer_Encabezado_Rango reads. NULL columns keep their prior values, and CDate parses the
    ''' trimmed date text using the current culture.
    ''' </summary>
    Public Function Leer_Encabezado() As Boolean
        sql = "SELECt * FROM         InvListaencabezadorango WHERE codlis= " & CodigoSql()
        Dim dr As SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read Then
            If Not IsDBNull(dr("nomlis")) Then _Nombre = Trim(dr("nomlis"))
            If Not IsDBNull(dr("fecini")) Then _F_Inicio = CDate(Trim(dr("fecini")))
            If Not IsDBNull(dr("fecfin")) Then _F_Termino = CDate(Trim(dr("fecfin")))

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
    ''' Runs the same query and field mapping as Leer_Encabezado.
    ''' </summary>
    Public Function Leer_Encabezado_Rango() As Boolean
        sql = "SELECt * FROM INVListaencabezadorango WHERE codlis=  " & CodigoSql()
        Dim dr As SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read Then
            If Not IsDBNull(dr("nomlis")) Then _Nombre = Trim(dr("nomlis"))
            If Not IsDBNull(dr("fecini")) Then _F_Inicio = CDate(Trim(dr("fecini")))
            If Not IsDBNull(dr("fecfin")) Then _F_Termino = CDate(Trim(dr("fecfin")))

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
    ''' Fetches NomArt and PreLis for article CodBus in list codigo through Sp_VenListaDetalle_Sel,
    ''' trimming both values. It returns False when the procedure yields no row.
    ''' </summary>
    Public Function Leer_Detalle() As Boolean
        sql = "Sp_VenListaDetalle_Sel " & CodigoSql() & ", '" & Replace(Trim(_CodBus), "'", "''") & "',2"
        Dim dr As SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read Then
            If Not IsDBNull(dr("nomart")) Then _NomArt = Trim(dr("nomart"))
            If Not IsDBNull(dr("prelis")) Then _PreLis = Trim(dr("prelis"))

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
    ''' Loads the highest codlis of InvListaEncabezado into NumFolio. An aggregate without GROUP BY
    ''' always returns one row, so Read succeeds even on an empty table, and a NULL maximum then
    ''' leaves NumFolio unchanged.
    ''' </summary>
    Public Function Folio() As Boolean
        sql = "SELECT MAX(codlis) AS maximo FROM InvListaEncabezado "
        Dim dr As SqlDataReader
        dr = _bd.obtenerDatos(sql)
        If dr.Read Then
            If Not IsDBNull(dr("maximo")) Then _NumFolio = CInt(Trim(dr("maximo")))
            _isondatabase = True
            dr.Close()
            Return True
        Else
            _isondatabase = False
            dr.Close()
            Return False
        End If
    End Function
    Public Function ActualizaPrecio() As Boolean
        ' PreLis is appended unquoted, so it has to be a numeric literal with a dot as decimal
        ' separator.
        sql = "Sp_VenActualiza_Precio " & CodigoSql() & ", '" & Replace(_CodBus, "'", "''") & "', " & _PreLis & ",2"
        If Not _bd.EjecutarSQL(sql, False, True) Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Both dates are written as yyyyMMdd with the invariant culture, an unseparated form that SQL
    ''' Server parses the same way under any language setting.
    ''' </summary>
    Public Function Grabar() As Boolean
        'Grabar Encabezado.
        sql = "Sp_venListaEncabezado_Ins " & CodigoSql() & ", '" & Replace(_Nombre, "'", "''") & "', '" & _F_Inicio.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "', '" & F_Termino.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "'"
        sql &= ",2"
        If Not _bd.EjecutarSQL(sql, False, True) Then Return False
        _isondatabase = True
        Return True
    End Function
    ''' <summary>
    ''' Writes the range-list header with the same date format as Grabar, followed by two zero
    ''' arguments and the current login_id.
    ''' </summary>
    Public Function Grabar_Rango() As Boolean
        'Grabar Encabezado.
        sql = "Sp_venListaEncabezadoRango_Ins " & CodigoSql() & ", '" & Replace(_Nombre, "'", "''") & "', '" & _F_Inicio.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "', '" & F_Termino.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "'"
        sql &= ",2"
        sql &= ",0"
        sql &= ",0"
        sql &= ",'" & login_id & "'"
        If Not _bd.EjecutarSQL(sql, False, True) Then Return False
        _isondatabase = True
        Return True
    End Function
    ''' <summary>
    ''' Prefixing PreLis with 0 turns an unset price into 0 and "15.5" into 015.5, and both are
    ''' valid numbers.
    ''' </summary>
    Public Function Grabar_Detalle() As Boolean
        'Grabar Detalle.
        sql = "Sp_VenListaDetalle_Ins " & CodigoSql() & ", '" & Replace(_CodBus, "'", "''") & "', 0" & _PreLis & ", ''"
        sql &= ",2"
        If Not _bd.EjecutarSQL(sql, False, True) Then Return False
        _isondatabase = True
        Return True
    End Function
    ''' <summary>
    ''' Passes the code and the article, then Rf1, Valor1 through Rf7, Valor7, in the order the
    ''' procedure's positional parameters take them.
    ''' </summary>
    Public Function Grabar_Detalle_Rango() As Boolean
        'Grabar Detalle.
        sql = "Sp_invListaDetalleRango_Ins " & CodigoSql() & ", '" & Replace(_CodBus, "'", "''") & "'"
        sql &= ", " & _rf1
        ' Decimal.ToString follows the current culture. Replacing a comma with a dot turns 12,5
        ' into 12.5, so SQL reads one decimal instead of two separate arguments.
        sql &= ", " & _valor1.ToString.Replace(",", ".")
        sql &= ", " & _rf2
        sql &= ", " & _valor2.ToString.Replace(",", ".")
        sql &= ", " & _rf3
        sql &= ", " & _valor3.ToString.Replace(",", ".")
        sql &= ", " & _rf4
        sql &= ", " & _valor4.ToString.Replace(",", ".")
        sql &= ", " & _rf5
        sql &= ", " & _valor5.ToString.Replace(",", ".")
        sql &= ", " & _rf6
        sql &= ", " & _valor6.ToString.Replace(",", ".")
        sql &= ", " & _rf7
        sql &= ", " & _valor7.ToString.Replace(",", ".")
        If Not _bd.EjecutarSQL(sql, False, True) Then Return False
        _isondatabase = True
        Return True
    End Function
    ''' <summary>
    ''' Always returns True; the outcome of the delete call is discarded.
    ''' </summary>
    Public Function Borrar_Encabezado() As Boolean
        sql = "Sp_VenListaEncabezado_Del " & CodigoSql()
        sql &= ",2"
        _bd.EjecutarSQL(sql, False, True)
        Return True
    End Function
    ''' <summary>
    ''' Reads only the price for CodBus in list codigo. When the reader is Nothing, the function
    ''' ends without an assignment and so returns False.
    ''' </summary>
    Public Function TraerPrecio() As Boolean
        Dim dr As SqlDataReader
        Dim sql = "sp_VenListaDetalle_Sel " & CodigoSql() & ", '" & Replace(_CodBus, "'", "''") & "'"
        sql &= ",2"
        dr = _bd.obtenerDatos(sql)
        If Not IsNothing(dr) Then
            If dr.Read Then
                If Not IsDBNull(dr("prelis")) Then _PreLis = Trim(dr("prelis"))
                dr.Close()
                Return True
            Else
                dr.Close()
                Return False
            End If
        End If

    End Function
    Private _rf1 As Integer
    Private _valor1 As Decimal
    Private _rf2 As Integer
    Private _valor2 As Decimal
    Private _rf3 As Integer
    Private _valor3 As Decimal
    Private _rf4 As Integer
    Private _valor4 As Decimal
    Private _rf5 As Integer
    Private _valor5 As Decimal
    Private _rf6 As Integer
    Private _valor6 As Decimal
    Private _rf7 As Integer
    Private _valor7 As Decimal
    Private _cantidad As Decimal

    ''' <summary>
    ''' Rf1 to Rf7 and Valor1 to Valor7 hold the per-article range data that Grabar_Detalle_Rango
    ''' sends. LimpiaLista removes the stored rows in which every one of these values is zero.
    ''' </summary>
    Public Overridable Property Rf1 As Integer
        Get
            Return _rf1
        End Get
        Set(ByVal value As Integer)
            _rf1 = value
        End Set
    End Property

    Public Overridable Property Valor1 As Decimal
        Get
            Return _valor1
        End Get
        Set(ByVal value As Decimal)
            _valor1 = value
        End Set
    End Property

    Public Overridable Property Rf2 As Integer
        Get
            Return _rf2
        End Get
        Set(ByVal value As Integer)
            _rf2 = value
        End Set
    End Property

    Public Overridable Property Valor2 As Decimal
        Get
            Return _valor2
        End Get
        Set(ByVal value As Decimal)
            _valor2 = value
        End Set
    End Property

    Public Overridable Property Rf3 As Integer
        Get
            Return _rf3
        End Get
        Set(ByVal value As Integer)
            _rf3 = value
        End Set
    End Property

    Public Overridable Property Valor3 As Decimal
        Get
            Return _valor3
        End Get
        Set(ByVal value As Decimal)
            _valor3 = value
        End Set
    End Property

    Public Overridable Property Rf4 As Integer
        Get
            Return _rf4
        End Get
        Set(ByVal value As Integer)
            _rf4 = value
        End Set
    End Property

    Public Overridable Property Valor4 As Decimal
        Get
            Return _valor4
        End Get
        Set(ByVal value As Decimal)
            _valor4 = value
        End Set
    End Property

    Public Overridable Property Rf5 As Integer
        Get
            Return _rf5
        End Get
        Set(ByVal value As Integer)
            _rf5 = value
        End Set
    End Property

    Public Overridable Property Valor5 As Decimal
        Get
            Return _valor5
        End Get
        Set(ByVal value As Decimal)
            _valor5 = value
        End Set
    End Property

    Public Overridable Property Rf6 As Integer
        Get
            Return _rf6
        End Get
        Set(ByVal value As Integer)
            _rf6 = value
        End Set
    End Property

    Public Overridable Property Valor6 As Decimal
        Get
            Return _valor6
        End Get
        Set(ByVal value As Decimal)
            _valor6 = value
        End Set
    End Property

    Public Overridable Property Rf7 As Integer
        Get
            Return _rf7
        End Get
        Set(ByVal value As Integer)
            _rf7 = value
        End Set
    End Property

    Public Overridable Property Valor7 As Decimal
        Get
            Return _valor7
        End Get
        Set(ByVal value As Decimal)
            _valor7 = value
        End Set
    End Property
    ''' <summary>
    ''' Quantity that TraerPrecioRango rounds and sends to sp_invPreciorango.
    ''' </summary>
    Public Overridable Property cantidad As Decimal
        Get
            Return _cantidad
        End Get
        Set(ByVal value As Decimal)
            _cantidad = value
        End Set
    End Property

    ''' <summary>
    ''' PreLis is reset to "0" first, so when no row comes back the caller sees zero rather than the
    ''' previous article's price.
    ''' </summary>
    Public Function TraerPrecioRango() As Boolean
        PreLis = 0
        ' Math.Round rounds half to even by default, so 2.5 becomes 2, 3.5 becomes 4 and 2.6
        ' becomes 3.
        _cantidad = Math.Round(_cantidad, 0)
        Dim dr As SqlDataReader
        Dim sql = "sp_invPreciorango " & CodigoSql() & ", '" & Replace(_CodBus, "'", "''") & "' ," & _cantidad
        dr = _bd.obtenerDatos(sql)
        If Not IsNothing(dr) Then
            If dr.Read Then
                If Not IsDBNull(dr("precio")) Then _PreLis = Trim(dr("precio"))
                TraerPrecioRango = True
                dr.Close()
            Else
                TraerPrecioRango = False
            End If
        End If
        ' Closes the BD connection whether or not a price was found.
        _bd.CerrarBD()
    End Function
    ''' <summary>
    ''' Reads precioentrada from sp_invUltimaCompra for CodBus alone, without the list code. Like
    ''' TraerPrecioRango, it resets PreLis to "0" and rounds the stored cantidad, which this query
    ''' does not send.
    ''' </summary>
    Public Function TraerPrecioUltimaCompra() As Boolean
        PreLis = 0
        _cantidad = Math.Round(_cantidad, 0)
        Dim dr As SqlDataReader
        Dim sql = "sp_invUltimaCompra '" & Replace(_CodBus, "'", "''") & "'"
        dr = _bd.obtenerDatos(sql)
        If Not IsNothing(dr) Then
            If dr.Read Then
                If Not IsDBNull(dr("precioentrada")) Then _PreLis = Trim(dr("precioentrada"))
                TraerPrecioUltimaCompra = True
                dr.Close()
            Else
                TraerPrecioUltimaCompra = False
            End If
        End If
        _bd.CerrarBD()
    End Function
    ''' <summary>
    ''' Returns "" in every case.
    ''' </summary>
    Public Function uso() As String
        uso = ""
    End Function
    ''' <summary>
    ''' Deletes this list's rows in invListaDetalleRango whose fourteen Rf and Valor columns are all
    ''' zero, which is what an article saved with no range filled in leaves behind. It always
    ''' returns True.
    ''' </summary>
    Public Function LimpiaLista()
        sql = " DELETE invListaDetalleRango"
        sql &= " WHERE  codlis = " & CodigoSql()
        sql &= " AND (Rf1 = 0) And (Valor1 = 0) And (Rf2 = 0) And (Valor2 = 0) And (Rf3 = 0)"
        sql &= " AND (valor3 = 0) AND (rf4 = 0) AND (valor4 = 0) AND (rf5 = 0) AND (valor5 = 0) "
        sql &= " AND (rf6 = 0) AND   (valor6 = 0)  AND (rf7 = 0) AND (valor7 = 0) "
        _bd.EjecutarSQL(sql, False, True)
        Return True
    End Function
End Class
