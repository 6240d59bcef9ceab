' Reads and writes currency records and their monthly parity values, building SQL text that goes
' through a BD helper created from the constructor's connection string. Each read method sets the
' shared _isondatabase flag from whether a row was found. The next save method uses that flag to
' choose UPDATE over INSERT, so a read for the same keys should come before a save. Numeric values
' pass through ValorNumerico before being joined into the SQL text, and text values have their
' single quotes doubled. Monthly parities travel through the paridades dictionary, which
' LeerParidades fills and GuardarParidad writes back.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Globalization

Public Class ClsMonedasVentas


    ''' <summary>
    ''' Currency fields are held as strings. _codmon goes into SQL unquoted after ValorNumerico,
    ''' while _nommon, _sigmon and _mandec are written as quoted text.
    ''' </summary>
    Private _codmon As String
    Private _nommon As String
    Private _sigmon As String
    Private _mandec As String
    Private _monpar As String
    Private _fecpar As String

    ''' <summary>
    ''' Together with _codmon, _año and _dia select the venParidades row that LeerParidades reads
    ''' and GuardarParidad writes.
    ''' </summary>
    Private _mes As String
    Private _año As String
    Private _dia As String

    Private _bd As BD
    ''' <summary>
    ''' Chooses UPDATE (True) or INSERT (False) in the three save methods and gates Borrar. Every
    ''' read method sets it and every save sets it to True, so currency and parity operations on one
    ''' instance share the same flag.
    ''' </summary>
    Private _isondatabase As Boolean
    ''' <summary>
    ''' Holds keys mes01 to mes12, one parity per month, as strings. GuardarParidad reads all twelve
    ''' keys, so they must exist before it runs.
    ''' </summary>
    Public paridades As New Dictionary(Of String, String)

    ''' <summary>
    ''' Every data method except CargaCombo sends its SQL through this BD instance.
    ''' </summary>
    Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    ''' <summary>
    ''' Null or whitespace input comes back unchanged. Anything else is parsed with invariant
    ''' culture and reprinted, so "1.5E2" gives "150". A comma is not accepted under
    ''' NumberStyles.Float, so "1,5" makes Decimal.Parse throw a FormatException.
    ''' </summary>
    Private Shared Function ValorNumerico(ByVal valor As String) As String
        If String.IsNullOrWhiteSpace(valor) Then Return valor
        Return Decimal.Parse(valor, NumberStyles.Float, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function
    Public Property codmon() As String
        Get
            Return _codmon
        End Get
        Set(ByVal value As String)
            _codmon = value
        End Set
    End Property
    Public Property nommon() As String
        Get
            Return _nommon
        End Get
        Set(ByVal value As String)
            _nommon = value
        End Set
    End Property
    Public Property sigmon() As String
        Get
            Return _sigmon
        End Get
        Set(ByVal value As String)
            _sigmon = value
        End Set
    End Property
    Public Property mandec() As String
        Get
            Return _mandec
        End Get
        Set(ByVal value As String)
            _mandec = value
        End Set
    End Property
    Public Property monpar() As String
        Get
            Return _monpar
        End Get
        Set(ByVal value As String)
            _monpar = value
        End Set
    End Property

    Public Property fecpar() As String
        Get
            Return _fecpar
        End Get
        Set(ByVal value As String)
            _fecpar = value
        End Set
    End Property

    Public Property mes() As String
        Get
            Return _mes
        End Get
        Set(ByVal value As String)
            _mes = value
        End Set
    End Property
    Public Property año() As String
        Get
            Return _año
        End Get
        Set(ByVal value As String)
            _año = value
        End Set
    End Property
    Public Property dia() As String
        Get
            Return _dia
        End Get
        Set(ByVal value As String)
            _dia = value
        End Set
    End Property

    ''' <summary>
    ''' Loads name, symbol and mandec for _codmon into the fields. It returns True and marks the
    ''' record as stored only when a row comes back.
    ''' </summary>
    Function Leer() As Boolean
        Dim dr As SqlDataReader
        Dim strSelect As String

        strSelect = " SELECT * FROM ConMonedas "
        ' The text is built before the guard below. An empty code is returned as-is by
        ' ValorNumerico, so the build does not throw.
        strSelect = strSelect & "WHERE codmon = " & ValorNumerico(_codmon)

        ' In VB a Nothing string equals "", so an unset code skips the query. The function then
        ' returns its default False and leaves _isondatabase as it was.
        If _codmon <> "" Then
            dr = _bd.obtenerDatos(strSelect)

            If dr.Read Then
                _nommon = dr("nommon")
                _sigmon = dr("sigmon")
                _mandec = dr("mandec")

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
    ''' The guard tests the stored _codmon and _fecpar fields, but the query is built from the
    ''' codmon and fecpar parameters.
    ''' </summary>
    Function LeerParidad(ByRef codmon As Integer, ByRef fecpar As Date) As Boolean
        Dim dr As SqlDataReader
        Dim strSelect As String
        If _codmon <> "" And _fecpar <> "" Then
            ' The column is picked from the month of the date. A date in month 3, day 15 reads
            ' column mes03 where dia = 15, aliased as monpar.
            strSelect = " SELECT mes" & Month(fecpar).ToString.PadLeft(2, "0"c) & " AS monpar " &
            " FROM venParidades "
            strSelect = strSelect & " WHERE codmon = " & codmon
            strSelect = strSelect & " AND año = " & Year(fecpar)
            strSelect = strSelect & " AND dia = " & fecpar.Day
            dr = _bd.obtenerDatos(strSelect)

            If dr.Read Then
                ' A NULL month column leaves _monpar at its previous value, yet the call still
                ' returns True.
                If Not IsDBNull(dr("monpar")) Then _monpar = dr("monpar")
                _isondatabase = True
                LeerParidad = True
            Else
                _isondatabase = False
                LeerParidad = False
            End If
            dr.Close()
        End If
    End Function
    ''' <summary>
    ''' Writes the currency's name, symbol and mandec, then marks the record as stored and returns
    ''' True. A second call on the same instance therefore updates rather than inserts.
    ''' </summary>
    Function Grabar() As Boolean
        Dim strInsert As String

        If _isondatabase Then
            '-----------------------------------UPDATE------------------------------------------
            strInsert = " UPDATE conMonedas "

            ' Doubling quotes keeps the SQL literal closed: ab'c is written as 'ab''c'.
            strInsert = strInsert & " SET    nommon = '" & Replace(_nommon, "'", "''") & "'"
            strInsert = strInsert & "       ,sigmon = '" & Replace(_sigmon, "'", "''") & "'"
            strInsert = strInsert & "       ,mandec = '" & Replace(_mandec, "'", "''") & "'"

            strInsert = strInsert & " WHERE  codmon = " & ValorNumerico(_codmon)

        Else
            '-----------------------------------INSERT------------------------------------------
            strInsert = " INSERT INTO conMonedas (codmon "
            strInsert = strInsert & "                   ,nommon "
            strInsert = strInsert & "                   ,sigmon "
            strInsert = strInsert & "                   ,mandec "
            strInsert = strInsert & ")"
            strInsert = strInsert & " VALUES ( " & ValorNumerico(_codmon)
            strInsert = strInsert & "         ,'" & Replace(_nommon, "'", "''") & "'"
            strInsert = strInsert & "         ,'" & Replace(_sigmon, "'", "''") & "'"
            strInsert = strInsert & "         ,'" & Replace(_mandec, "'", "''") & "'"
            strInsert = strInsert & " )"
        End If

        _bd.EjecutarSQL(strInsert, False, True)
        _isondatabase = True

        Grabar = True
    End Function
    ''' <summary>
    ''' Saves a single parity into conParidades, keyed by code and the fecpar text. It relies on
    ''' _isondatabase from whatever read ran last on this instance.
    ''' </summary>
    Function GrabarParidad() As Boolean
        Dim strInsert As String
        If _isondatabase Then
            '-----------------------------------UPDATE------------------------------------------
            strInsert = " UPDATE conParidades "
            ' The leading "0" makes an empty _monpar produce the literal 0. A value such as "12.5"
            ' becomes 012.5, which SQL reads as 12.5.
            strInsert = strInsert & " SET    monpar = 0" & ValorNumerico(_monpar)
            strInsert = strInsert & "       ,logmod = '" & login_id & "'"
            strInsert = strInsert & "       ,fecmod = GETDATE()"
            strInsert = strInsert & " WHERE  codmon = " & ValorNumerico(_codmon)
            ' fecpar is compared as a quoted string, so its text must be in a form the database
            ' converts to the stored date.
            strInsert = strInsert & " AND  fecpar = '" & Replace(_fecpar, "'", "''") & "'"
        Else
            '-----------------------------------INSERT------------------------------------------
            strInsert = " INSERT INTO conParidades (codmon "
            strInsert = strInsert & "                   ,fecpar "
            strInsert = strInsert & "                   ,monpar "
            strInsert = strInsert & "                   ,loging "
            strInsert = strInsert & "                   ,fecing "
            strInsert = strInsert & "                   ,logmod "
            strInsert = strInsert & "                   ,fecmod "
            strInsert = strInsert & ")"
            strInsert = strInsert & " VALUES ( " & ValorNumerico(_codmon)
            strInsert = strInsert & "         ,'" & Replace(_fecpar, "'", "''") & "'"
            strInsert = strInsert & "         ,0" & ValorNumerico(_monpar)
            strInsert = strInsert & "         ,'" & login_id & "'"
            strInsert = strInsert & "         , GETDATE()"
            strInsert = strInsert & "         ,'" & login_id & "'"
            strInsert = strInsert & "         , GETDATE()"
            strInsert = strInsert & " )"
        End If
        _bd.EjecutarSQL(strInsert, False, True)
        _isondatabase = True

        GrabarParidad = True
    End Function

    ''' <summary>
    ''' Runs only for a record known to be stored, and only after the user answers Yes in the
    ''' dialog. In every other case it returns False.
    ''' </summary>
    Function Borrar() As Boolean
        Dim strDelete As String
        Dim Msg As String

        Borrar = False
        If _isondatabase Then
            Msg = MsgBox("Está Seguro ?", MsgBoxStyle.YesNo, "Confirmación")
            If Msg = MsgBoxResult.Yes Then

                strDelete = " DELETE conMonedas "
                strDelete = strDelete & " WHERE  codmon = " & ValorNumerico(_codmon)

                _bd.EjecutarSQL(strDelete, False, True)
                Borrar = True
            End If
            ' On Yes the flag becomes False, so a later Grabar inserts. On No the flag stays True.
            _isondatabase = Not Borrar
        End If
    End Function

    ''' <summary>
    ''' Opens its own connection from StrCon instead of going through _bd, and binds currencies
    ''' sorted by name to the CmbMonOri combo on FrmMaestroArticulos.
    ''' </summary>
    Function CargaCombo() As Boolean
        Dim cnn As ClsConexion
        Dim strSQL As String

        cnn = New ClsConexion
        strSQL = "SELECT codmon,nommon FROM ConMonedas ORDER BY nommon"
        Try

            ' The Using block disposes the connection even when Fill or the binding throws.
            Using sqlConn1 As New SqlConnection(StrCon)
            Dim sqlConn As SqlConnection = sqlConn1

            sqlConn.Open()

            Dim da As New SqlDataAdapter(strSQL, sqlConn)
            Dim dt As New DataTable("Monedas")
            da.Fill(dt)



            ' DisplayMember shows the name while SelectedValue yields codmon.
            With FrmMaestroArticulos.CmbMonOri

                .DataSource = dt
                .DisplayMember = "nommon"
                .ValueMember = "codmon"

            End With
            End Using
        Catch sqlexc1 As Exception
            ' Any failure, whether in connecting, filling or binding, is logged with its source
            ' and stack trace, and control returns to the caller without rethrowing.
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "al cargar combo" & sqlexc1.Source), sqlexc1.StackTrace.ToString, True, MessageBoxIcon.Warning, "Alerta", True)


        End Try

    End Function
    ''' <summary>
    ''' Builds a list of modules that reference _codmon from the stored procedure's counts. The list
    ''' is empty when there is no reader or no row.
    ''' </summary>
    Function Uso(ByVal codcon As Integer) As String
        Dim dr As SqlDataReader
        Dim strSelect As String

        ' The "0" prefix keeps the call valid for an empty code, which sends 0. A code "5" is sent
        ' as 05.
        strSelect = "exec sp_conMoneda_uso 0" & ValorNumerico(_codmon)
        dr = _bd.obtenerDatos(strSelect)
        Uso = ""
        If IsNothing(dr) Then
            Return Uso
        End If
        If dr.HasRows Then
            If dr.Read Then
                ' For TOTVEN=3, TOTCOT=0 and TOTINV=1 the result is "* Sistema de Ventas" and "*
                ' Sistema de Inventario", each followed by a newline.
                If CInt(dr("TOTVEN")) > 0 Then Uso = Uso & "* Sistema de Ventas" & vbNewLine
                If CInt(dr("TOTCOT")) > 0 Then Uso = Uso & "* Cotizaciones" & vbNewLine
                If CInt(dr("TOTINV")) > 0 Then Uso = Uso & "* Sistema de Inventario" & vbNewLine

            End If
        End If
        dr.Close()
    End Function

    ''' <summary>
    ''' Binds every currency, ordered by code, to the given combo through _bd. It returns True only
    ''' when the dataset holds at least one table.
    ''' </summary>
    Function cargamonedas(ByVal cmb As ComboBox) As Boolean
        Dim strSQL As String = "SELECT * FROM conMonedas ORDER BY codmon "
        Dim ds As DataSet


        _bd.SetSentencia((strSQL))
        ds = _bd.ObtenerDataset

        ' With no table the function exits and returns its default False, leaving the combo
        ' untouched.
        If ds.Tables.Count < 1 Then
            Exit Function
        End If

        With cmb
            .DataSource = ds.Tables(0)
            .DisplayMember = "nommon"
            .ValueMember = "codmon"

        End With
        cargamonedas = True
    End Function
    ''' <summary>
    ''' Fills paridades from the venParidades row matching _codmon, _año and _dia.
    ''' </summary>
    Function LeerParidades() As Boolean
        Dim dr As SqlDataReader
        Dim strSelect As String

        strSelect = " SELECT * FROM VenParidades "
        strSelect = strSelect & " WHERE codmon = " & ValorNumerico(_codmon)
        strSelect = strSelect & " AND año = " & ValorNumerico(_año)
        strSelect = strSelect & " AND dia = " & ValorNumerico(_dia)
        dr = _bd.obtenerDatos(strSelect)

        ' On a hit, the flag is set to True, so GuardarParidad updates the existing row. On a
        ' miss, the dictionary keeps its earlier values.
        If dr.Read Then
            ' NULL becomes 0. Each value is converted to String when stored, and that conversion
            ' follows the current culture, so decimals may arrive with a comma separator that
            ' GuardarParidad later changes to a point.
            paridades("mes01") = IIf(Not IsDBNull(dr("mes01")), dr("mes01"), 0)
            paridades("mes02") = IIf(Not IsDBNull(dr("mes02")), dr("mes02"), 0)
            paridades("mes03") = IIf(Not IsDBNull(dr("mes03")), dr("mes03"), 0)
            paridades("mes04") = IIf(Not IsDBNull(dr("mes04")), dr("mes04"), 0)
            paridades("mes05") = IIf(Not IsDBNull(dr("mes05")), dr("mes05"), 0)
            paridades("mes06") = IIf(Not IsDBNull(dr("mes06")), dr("mes06"), 0)
            paridades("mes07") = IIf(Not IsDBNull(dr("mes07")), dr("mes07"), 0)
            paridades("mes08") = IIf(Not IsDBNull(dr("mes08")), dr("mes08"), 0)
            paridades("mes09") = IIf(Not IsDBNull(dr("mes09")), dr("mes09"), 0)
            paridades("mes10") = IIf(Not IsDBNull(dr("mes10")), dr("mes10"), 0)
            paridades("mes11") = IIf(Not IsDBNull(dr("mes11")), dr("mes11"), 0)
            paridades("mes12") = IIf(Not IsDBNull(dr("mes12")), dr("mes12"), 0)

            _isondatabase = True
            LeerParidades = True
        Else
            _isondatabase = False
            LeerParidades = False
        End If
        dr.Close()
    End Function
    ''' <summary>
    ''' Every key mes01 to mes12 must be present and non-Nothing. A missing key throws
    ''' KeyNotFoundException, and Nothing fails on Replace. Calling LeerParidades first, or filling
    ''' all twelve keys, meets this rule.
    ''' </summary>
    Function GuardarParidad() As Boolean
        Dim strInsert As String
        If _isondatabase Then
            '-----------------------------------UPDATE------------------------------------------
            strInsert = " UPDATE venParidades "
            ' "950,25" becomes "950.25", which ValorNumerico keeps, and the "0" prefix gives
            ' 0950.25. A value carrying both separators, such as "1.234,5", turns into "1.234.5"
            ' and throws a FormatException.
            strInsert = strInsert & " SET    mes01 = 0" & ValorNumerico(paridades("mes01").Replace(",", "."))
            strInsert = strInsert & "     ,mes02 = 0" & ValorNumerico(paridades("mes02").Replace(",", "."))
            strInsert = strInsert & "     ,mes03 = 0" & ValorNumerico(paridades("mes03").Replace(",", "."))
            strInsert = strInsert & "     ,mes04 = 0" & ValorNumerico(paridades("mes04").Replace(",", "."))
            strInsert = strInsert & "     ,mes05 = 0" & ValorNumerico(paridades("mes05").Replace(",", "."))
            strInsert = strInsert & "     ,mes06 = 0" & ValorNumerico(paridades("mes06").Replace(",", "."))
            strInsert = strInsert & "     ,mes07 = 0" & ValorNumerico(paridades("mes07").Replace(",", "."))
            strInsert = strInsert & "     ,mes08 = 0" & ValorNumerico(paridades("mes08").Replace(",", "."))
            strInsert = strInsert & "     ,mes09 = 0" & ValorNumerico(paridades("mes09").Replace(",", "."))
            strInsert = strInsert & "     ,mes10 = 0" & ValorNumerico(paridades("mes10").Replace(",", "."))
            strInsert = strInsert & "     ,mes11 = 0" & ValorNumerico(paridades("mes11").Replace(",", "."))
            strInsert = strInsert & "     ,mes12 = 0" & ValorNumerico(paridades("mes12").Replace(",", "."))
            strInsert = strInsert & "       ,logmod = '" & login_id & "'"
            strInsert = strInsert & "       ,fecmod = GETDATE()"
            strInsert = strInsert & " WHERE  codmon = " & ValorNumerico(_codmon)
            strInsert = strInsert & " AND  año = " & ValorNumerico(_año)
            strInsert = strInsert & " AND  dia = " & ValorNumerico(_dia)
        Else
            '-----------------------------------INSERT------------------------------------------
            strInsert = " INSERT INTO VenParidades (codmon "
            ' The column order codmon, dia, año must match the VALUES order below, where _dia
            ' comes before _año.
            strInsert = strInsert & "                   ,dia "
            strInsert = strInsert & "                   ,año "
            strInsert = strInsert & "                   ,mes01 "
            strInsert = strInsert & "                   ,mes02 "
            strInsert = strInsert & "                   ,mes03"
            strInsert = strInsert & "                   ,mes04 "
            strInsert = strInsert & "                   ,mes05 "
            strInsert = strInsert & "                   ,mes06 "
            strInsert = strInsert & "                   ,mes07 "
            strInsert = strInsert & "                   ,mes08 "
            strInsert = strInsert & "                   ,mes09 "
            strInsert = strInsert & "                   ,mes10 "
            strInsert = strInsert & "                   ,mes11 "
            strInsert = strInsert & "                   ,mes12 "
            strInsert = strInsert & "                   ,loging "
            strInsert = strInsert & "                   ,fecing "
            strInsert = strInsert & "                   ,logmod "
            strInsert = strInsert & "                   ,fecmod "
            strInsert = strInsert & ")"
            strInsert = strInsert & " VALUES ( " & ValorNumerico(_codmon)
            strInsert = strInsert & "         ," & ValorNumerico(_dia)
            strInsert = strInsert & "         ," & ValorNumerico(_año)
            strInsert = strInsert & "         ,0" & ValorNumerico(paridades("mes01").Replace(",", "."))
            strInsert = strInsert & "         ,0" & ValorNumerico(paridades("mes02").Replace(",", "."))
            strInsert = strInsert & "         ,0" & ValorNumerico(paridades("mes03").Replace(",", "."))
            strInsert = strInsert & "         ,0" & ValorNumerico(paridades("mes04").Replace(",", "."))
            strInsert = strInsert & "         ,0" & ValorNumerico(paridades("mes05").Replace(",", "."))
            strInsert = strInsert & "         ,0" & ValorNumerico(paridades("mes06").Replace(",", "."))
            strInsert = strInsert & "         ,0" & ValorNumerico(paridades("mes07").Replace(",", "."))
            strInsert = strInsert & "         ,0" & ValorNumerico(paridades("mes08").Replace(",", "."))
            strInsert = strInsert & "         ,0" & ValorNumerico(paridades("mes09").Replace(",", "."))
            strInsert = strInsert & "         ,0" & ValorNumerico(paridades("mes10").Replace(",", "."))
            strInsert = strInsert & "         ,0" & ValorNumerico(paridades("mes11").Replace(",", "."))
            strInsert = strInsert & "         ,0" & ValorNumerico(paridades("mes12").Replace(",", "."))
            strInsert = strInsert & "         ,'" & login_id & "'"
            strInsert = strInsert & "         , GETDATE()"
            strInsert = strInsert & "         ,'" & login_id & "'"
            strInsert = strInsert & "         , GETDATE()"
            strInsert = strInsert & " )"
        End If

        ' After any save the row counts as stored, so repeated calls without a new read issue
        ' UPDATEs.
        _bd.EjecutarSQL(strInsert, False, True)
        _isondatabase = True

        GuardarParidad = True
    End Function

End Class
