' Runs a monthly inventory cost and stock recalculation through the BD object, keeping the period
' and the current article's values as string state on the instance. Each database step is a stored
' procedure call or a hand-built UPDATE/DELETE against invArticulos and related tables, with
' quotes doubled in string literals. Per-movement results are collected in memory on the owning
' form: Actualiza_Movimiento appends result rows, and NuevoCostoUltimo keeps one latest-cost row
' per key. The properties a method reads (ano, mes, codbus, costo, _codbod, _codsii) and
' _FrmCalculoCostos must be set before that method is called.
Imports System.Globalization

Public Class CalculoCostos
    Private _mes As String
    Private _ano As String
    Private _operac As String
    Private _codbus As String
    Private _cantidad As String
    Private _codbod As String
    Private _boddes As String
    Private _stogen As String
    Private _costo As String
    Private _sbodega As String
    Private _cbodega As String
    Private _operacion As String
    Private _codsii As String
    ''' <summary>
    ''' Created once in the constructor from the connection string, and used by every database
    ''' method.
    ''' </summary>
    Private _bd As BD
    ''' <summary>
    ''' Set by the caller; Actualiza_Movimiento and NuevoCostoUltimo dereference it with no null
    ''' check.
    ''' </summary>
    Public _FrmCalculoCostos As FrmCalculoCostos
    ''' <summary>
    ''' Last cost seen per article; each call to Actualiza_Movimiento for the same article
    ''' overwrites the earlier value.
    ''' </summary>
    Public costoarticulos As New Dictionary(Of String, Decimal)

    Sub New(ByVal strCon As String)
        _bd = New BD(strCon)


    End Sub

    Public Property mes() As String
        Get
            Return _mes
        End Get
        Set(ByVal Value As String)
            _mes = Value
        End Set
    End Property

    Public Property ano() As String
        Get
            Return _ano
        End Get
        Set(ByVal Value As String)
            _ano = Value
        End Set
    End Property

    Public Property operac() As String
        Get
            Return _operac
        End Get
        Set(ByVal Value As String)
            _operac = Value
        End Set
    End Property

    Public Property codbus() As String
        Get
            Return _codbus
        End Get
        Set(ByVal Value As String)
            _codbus = Value
        End Set
    End Property

    Public Property cantidad() As String
        Get
            Return _cantidad
        End Get
        Set(ByVal Value As String)
            _cantidad = Value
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

    Public Property boddes() As String
        Get
            Return _boddes
        End Get
        Set(ByVal Value As String)
            _boddes = Value
        End Set
    End Property

    Public Property stogen() As String
        Get
            Return _stogen
        End Get
        Set(ByVal Value As String)
            _stogen = Value
        End Set
    End Property

    Public Property costo() As String
        Get
            Return _costo
        End Get
        Set(ByVal Value As String)
            _costo = Value
        End Set
    End Property

    Public Property sbodega() As String
        Get
            Return _sbodega
        End Get
        Set(ByVal Value As String)
            _sbodega = Value
        End Set
    End Property

    Public Property cbodega() As String
        Get
            Return _cbodega
        End Get
        Set(ByVal Value As String)
            _cbodega = Value
        End Set
    End Property

    Public Property codsii() As String
        Get
            Return _codsii
        End Get
        Set(ByVal Value As String)
            _codsii = Value
        End Set
    End Property

    ''' <summary>
    ''' Reports True whenever no exception escapes, without looking at what EjecutarSQL returns; mes
    ''' and ano go through NumeroSql, so an empty or non-integer value throws before any SQL runs.
    ''' </summary>
    Public Function Procesar_Costo() As Boolean
        Dim strSQL As String = "sp_InvCalculo_Costo " & NumeroSql(_mes) & " ," & NumeroSql(_ano)
        _bd.EjecutarSQL(strSQL, False, True)
        Return True
    End Function

    ''' <summary>
    ''' Normalises an integer string for SQL, e.g. " 05" parses to 5 and is written as "5"; Nothing
    ''' or text such as "5a" throws instead of reaching the statement.
    ''' </summary>
    Private Shared Function NumeroSql(ByVal valor As String) As String
        Return Integer.Parse(valor, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    Public Function Trae_Datos_Articulo(ByRef articulo As String, ByRef bodega As Integer) As Boolean
        Dim retval As Boolean = False

        ' The warehouse number picks columns by name, e.g. bodega 3 reads s3 and c3 under the
        ' aliases sbodega and cbodega.
        Dim SQL As String = "SELECT     stogen, costo, s" & bodega & " as sbodega, c" & bodega & " as cbodega"
        SQL = SQL & " FROM invArticulos"
        SQL = SQL & " WHERE (codbus = '" & Replace(articulo, "'", "''") & "')"
        Dim dr As SqlClient.SqlDataReader = _bd.obtenerDatos(SQL)

        If dr.Read Then
            ' A NULL column leaves its field unchanged, so it can still hold the value from an
            ' earlier article.
            If Not IsDBNull(dr("stogen")) Then _stogen = dr("stogen")
            If Not IsDBNull(dr("costo")) Then _costo = dr("costo")
            If Not IsDBNull(dr("sbodega")) Then _sbodega = dr("sbodega")
            If Not IsDBNull(dr("cbodega")) Then _cbodega = dr("cbodega")
            ' True only when the article code matched a row; with no match, none of the four
            ' fields are touched.
            retval = True
        End If
        dr.Close()

        Return retval

    End Function

    ''' <summary>
    ''' operacion is spliced into the SQL as an operator. Any value other than "=" applies it to
    ''' both stogen and the origin warehouse column, e.g. "+" with 2.5 gives "stogen = stogen + 2.5,
    ''' s1 = s1 + 2.5". "=" means a transfer between warehouses and leaves stogen unchanged.
    ''' </summary>
    Public Function Actualiza_Stock_Articulo(ByRef articulo As String, ByRef bodegaorigen As Integer, ByRef bodegadestino As Integer, ByRef cantidad As Double, ByRef operacion As String) As Boolean
        Dim retval As Boolean = False
        Dim sql As String

        If operacion <> "=" Then
            sql = "UPDATE invArticulos "
            ' Double.ToString follows the current culture, so a comma decimal such as "2,5" is
            ' turned into "2.5" for SQL.
            sql = sql & " SET stogen = stogen " & operacion & " " & cantidad.ToString.Replace(",", ".") & ", s" & bodegaorigen & " = s" & bodegaorigen & " " & operacion & " " & cantidad.ToString.Replace(",", ".")
            sql = sql & " WHERE (codbus = '" & Replace(articulo, "'", "''") & "')"
            _bd.EjecutarSQL(sql, False, True)
        Else

            ''Actualiza bodega origen 
            sql = "UPDATE invArticulos "
            sql = sql & " SET s" & bodegaorigen & " = s" & bodegaorigen & " - " & cantidad.ToString.Replace(",", ".")
            sql = sql & " WHERE (codbus = '" & Replace(articulo, "'", "''") & "')"
            _bd.EjecutarSQL(sql, False, True)


            ''Actualiza bodega destino
            If bodegadestino > 0 Then
                sql = "UPDATE invArticulos "
                sql = sql & " SET s" & bodegadestino & " = s" & bodegadestino & " + " & cantidad.ToString.Replace(",", ".")
                sql = sql & " WHERE (codbus = '" & Replace(articulo, "'", "''") & "')"
                _bd.EjecutarSQL(sql, False, True)
            End If

        End If
        retval = True

        Return retval

    End Function


    ''' <summary>
    ''' Writes nothing to the database. It classifies the movement, appends one row to the form's
    ''' dtproceso_final table and records the article's cost. tipoA is 1 when sistema is "I" and
    ''' documento is 1, 2 for any other "I" document, and 3 for every other sistema.
    ''' </summary>
    Public Function Actualiza_Movimiento(ByRef sistema As String, ByRef documento As Integer, ByRef numero As Integer, ByRef linea As Integer,
                                        ByRef stockGeneral As Decimal, ByRef saldo As Decimal, ByRef costo As Decimal,
                                        ByRef stockbod As Decimal, ByRef saldobod As Decimal, ByRef costobod As Decimal,
                                         ByRef id As Integer, ByRef precio As Decimal, ByRef articulo As String,
                                         ByRef grupo As String, ByRef fechacosto As Date, ByRef stockbodOrigen As Decimal,
                                         ByRef stockbodDestino As Decimal, ByRef stockGeneralOrigen As Decimal, ByRef stockGeneralDestino As Decimal) As Boolean

        Dim retval As Boolean = False
        Try
            Dim tipoA As Integer
            If sistema = "I" Then

                Select Case documento
                    Case 1
                        tipoA = 1 ''Recepcion
                    Case Else
                        tipoA = 2 ''egreso
                End Select
            Else
                tipoA = 3 ''Ajuste
            End If


            ' The array order must match the column order of dtproceso_final; ano, mes and _codsii
            ' come from the instance's current state, not from the parameters.
            _FrmCalculoCostos.dtproceso_final.Rows.Add(New Object() {ano, mes, articulo, sistema, grupo, documento, numero, linea, saldo, stockGeneral, costo, precio,
                                                  fechacosto, costobod, stockbod, stockbodOrigen, stockbodDestino, stockGeneralOrigen, stockGeneralDestino, tipoA, _codsii})
            costoarticulos.Item(articulo) = costo

            retval = True

        Catch ex As Exception
            ' Any exception is shown to the user and turned into a False result rather than
            ' rethrown.
            Alerta_Msgbox(ex.Message, "Alerta")
            retval = False
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Keeps one row per period, month, article and warehouse in the form's dictionary. The first
    ''' call for a key creates the row, and later calls overwrite its values, so the row ends up
    ''' holding the last movement's figures. Always returns True.
    ''' </summary>
    Public Function NuevoCostoUltimo(ByRef stockGeneral As Decimal, ByRef saldo As Decimal, ByRef costo As Decimal,
                                  ByRef stockbod As Decimal, ByRef saldobod As Decimal, ByRef costobod As Decimal,
                                  ByRef precio As Decimal, ByRef articulo As String, ByRef ordenid As Integer) As Boolean

        Dim retval As Boolean
        Dim retorno As New Integer
        retorno = -1

        Dim rowUltimoCosto As DataRow
        Dim filtro As String = " periodo=" & _ano & " AND mes= " & _mes & " AND articulo= '" & articulo & "' AND bodega =" & _codbod
        ' The key is built from the raw strings, so "03" and "3" give different keys; e.g. mes
        ' "3", articulo "AB" and _codbod "2" give a key ending in "-3-'AB'-2".
        Dim clave As String = _ano & "-" & _mes & "-" & "'" & articulo & "'" & "-" & _codbod
        If _FrmCalculoCostos.diccionarioultimocosto.ContainsKey(clave) = False Then

            ' NewRow gives a row with dtUltimoCosto's schema but does not add it to the table's
            ' Rows; here it is stored only in the dictionary.
            rowUltimoCosto = _FrmCalculoCostos.dtUltimoCosto.NewRow

            rowUltimoCosto("periodo") = ano
            rowUltimoCosto("mes") = mes
            rowUltimoCosto("articulo") = articulo
            rowUltimoCosto("bodega") = _codbod
            rowUltimoCosto("saldo") = saldo
            rowUltimoCosto("saldocodbod") = saldobod
            rowUltimoCosto("stock") = stockGeneral
            rowUltimoCosto("costo") = costo
            rowUltimoCosto("precio") = precio
            rowUltimoCosto("costoBodega") = costobod
            rowUltimoCosto("stockBodega") = stockbod
            rowUltimoCosto("ordenid") = ordenid
            _FrmCalculoCostos.diccionarioultimocosto.Item(clave) = rowUltimoCosto
        Else
            ' The key columns (periodo, mes, articulo, bodega) keep the values set when the row
            ' was created; only the figures are replaced.
            rowUltimoCosto = _FrmCalculoCostos.diccionarioultimocosto.Item(clave)
            rowUltimoCosto("saldo") = saldo
            rowUltimoCosto("saldocodbod") = saldobod
            rowUltimoCosto("stock") = stockGeneral
            rowUltimoCosto("costo") = costo
            rowUltimoCosto("precio") = precio
            rowUltimoCosto("costoBodega") = costobod
            rowUltimoCosto("stockBodega") = stockbod
            rowUltimoCosto("ordenid") = ordenid
        End If
        retval = True

        Return retval

    End Function
    ''' <summary>
    ''' Uses the costo and codbus properties, not parameters, so both must hold the target article's
    ''' values. It also clears procesarcosto, and unlike most methods it returns EjecutarSQL's own
    ''' result.
    ''' </summary>
    Public Function ActualizaCostos(ByVal fechacosto As Date) As Boolean


        Dim SQL As String = "UPDATE invArticulos"
        ' costo is a string and may carry a culture decimal comma, which is swapped for a point.
        SQL = SQL & " SET procesarcosto=0 , costo = " & costo.ToString.Replace(",", ".")
        SQL = SQL & " , fechacosto= '" & fechacosto.ToString("dd/MM/yyyy HH:mm:ss.fff") & "'"
        SQL = SQL & " WHERE codbus = '" & Replace(codbus.Trim, "'", "''") & "'"

        Return _bd.EjecutarSQL(SQL, False, True)

    End Function
    ''' <summary>
    ''' Has no WHERE clause, so stogen is zeroed on every article; the per-warehouse s columns are
    ''' left as they are.
    ''' </summary>
    Public Function Limpia_Stock_Articulo() As Boolean
        Dim retval As Boolean = False

        Dim sql As String = "UPDATE invArticulos "
        sql = sql & " SET stogen = 0"
        _bd.EjecutarSQL(sql, False, True)
        retval = True

        Return retval

    End Function

    Public Function Procesar_Stock(ByRef agno As Integer, ByVal codbus As String) As Boolean
        Dim retval As Boolean = False

        ' agno is an Integer, so it is concatenated directly; only the article code needs quoting.
        Dim strSQL As String = "sp_InvCalculo_Stock_Nuevo " & agno
        strSQL = strSQL & ",'" & Replace(codbus, "'", "''") & "'"
        _bd.EjecutarSQL(strSQL, False, True)
        retval = True

        Return retval
    End Function


    Public Function Procesar_Total_Documento(ByRef agno As Integer, ByVal codbus As String) As Boolean
        Dim retval As Boolean = False

        ' Same call shape as Procesar_Stock: the year unquoted, then the article code quoted.
        Dim strSQL As String = "sp_InvCalculo_Total_Linea_Cantidad " & agno
        strSQL = strSQL & ",'" & Replace(codbus, "'", "''") & "'"
        _bd.EjecutarSQL(strSQL, False, True)
        retval = True

        Return retval
    End Function

    ''' <summary>
    ''' On a match, only _costo is overwritten, and only when the returned cost is not NULL. The
    ''' reader is closed and CerrarBD is called before returning.
    ''' </summary>
    Public Function Rescata_Costo_Referencia(ByRef tipo As Integer, ByRef numero As Integer, ByRef articulo As String) As Boolean
        Dim retval As Boolean = False

        Dim SQL As String = "sp_InvRescataCostoReferencia " & tipo & ", " & numero & ", '" & Replace(articulo, "'", "''") & "'"

        Dim dr As SqlClient.SqlDataReader = _bd.obtenerDatos(SQL)

        If dr.Read Then
            If Not IsDBNull(dr("costo")) Then _costo = dr("costo")
            retval = True
        End If
        dr.Close()
        _bd.CerrarBD()

        Return retval


    End Function

    Sub LimpiarPasoStockGeneral()
        ' Deletes the whole period for every article, not just the current codbus.
        Dim SQL As String = "DELETE invPasoStockGeneral WHERE periodo = " & NumeroSql(ano)
        _bd.EjecutarSQL(SQL, False, True)
    End Sub
    Sub LimpiarInvCalculoStockInicial()
        ' Deletes only the current period and article, so ano and codbus must both be set first.
        Dim SQL As String = "DELETE invCalculoStockInicial WHERE periodo = " & NumeroSql(ano) & " And codbus = '" & Replace(codbus, "'", "''") & "'"
        _bd.EjecutarSQL(SQL, False, True)
    End Sub
End Class
