' Keeps one currency record (code, name, symbol, mandec) and its exchange rates, reading and
' writing them as SQL text run through a BD object built from the connection string. Currencies
' live in conMonedas and are handled by Leer, Grabar, Borrar and cargamonedas. Rates are read from
' venParidades, either one month through LeerParidad or all twelve months for a year and day into
' the paridades dictionary through LeerParidades, and written back by GuardarParidad, while
' GrabarParidad writes conParidades keyed by codmon and fecpar. The reads, saves and Borrar share
' the _isondatabase flag and each save picks UPDATE or INSERT from it, so the read that ran last
' on the instance decides the next save's path.
Imports System.Data.SqlClient
Public Class Monedas
    Private _codmon, _nommon, _sigmon, _mandec, _monpar, _fecpar As String
    ''' <summary>
    ''' _año and _dia select the venParidades row for LeerParidades and GuardarParidad; they are
    ''' compared as quoted text.
    ''' </summary>
    Private _mes, _año, _dia As String
    Private _bd As BD
    Private _isondatabase As Boolean
    ''' <summary>
    ''' Keys mes01 to mes12 hold one rate per month as text. LeerParidades fills all twelve;
    ''' GuardarParidad reads all twelve, so each key must exist before it runs or the lookup throws
    ''' KeyNotFoundException.
    ''' </summary>
    Public paridades As New Dictionary(Of String, String)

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

    Property codmon() As String
        Get
            Return _codmon
        End Get
        Set(ByVal Value As String)
            _codmon = Value
        End Set
    End Property
    Property nommon() As String
        Get
            Return _nommon
        End Get
        Set(ByVal Value As String)
            _nommon = Value
        End Set
    End Property
    Property sigmon() As String
        Get
            Return _sigmon
        End Get
        Set(ByVal Value As String)
            _sigmon = Value
        End Set
    End Property
    Property mandec() As String
        Get
            Return _mandec
        End Get
        Set(ByVal Value As String)
            _mandec = Value
        End Set
    End Property
    Property monpar() As String
        Get
            Return _monpar
        End Get
        Set(ByVal Value As String)
            _monpar = Value
        End Set
    End Property
    Property fecpar() As String
        Get
            Return _fecpar
        End Get
        Set(ByVal Value As String)
            _fecpar = Value
        End Set
    End Property
    Property mes() As String
        Get
            Return _mes
        End Get
        Set(ByVal Value As String)
            _mes = Value
        End Set
    End Property
    Property año() As String
        Get
            Return _año
        End Get
        Set(ByVal Value As String)
            _año = Value
        End Set
    End Property
    Property dia() As String
        Get
            Return _dia
        End Get
        Set(ByVal Value As String)
            _dia = Value
        End Set
    End Property
    Public Function Leer() As Boolean
        Dim sql As String
        Dim linea As SqlDataReader

        ' The query is built first but run only when codmon is neither empty nor Nothing;
        ' otherwise the function returns False without touching the database or the flag.
        sql = " SELECT * FROM ConMonedas "
        sql = sql & "WHERE codmon = '" & Comillas(_codmon) & "'"
        If _codmon <> "" Then
            linea = _bd.obtenerDatos(sql)
            If linea.Read Then
                ' The three columns are assigned without a null check, so a null in any of them
                ' makes the String conversion throw.
                _nommon = linea("nommon")
                _sigmon = linea("sigmon")
                _mandec = linea("mandec")
                _isondatabase = True
                linea.Close()

                Leer = True
            Else
                _isondatabase = False
                linea.Close()

                Leer = False
            End If
        End If
    End Function
    Public Function LeerParidad(ByRef codmon As Integer, ByRef fecpar As Date) As Boolean
        Dim sql As String
        Dim linea As SqlDataReader

        ' The month column is picked by number padded to two digits, so a date in month 3 with day
        ' 15 reads column mes03 as monpar from the row where dia = 15. codmon, year and day are
        ' compared as bare numbers here, not quoted text.
        sql = " SELECT mes" & Month(fecpar).ToString.PadLeft(2, "0"c) & " AS monpar FROM venParidades "
        sql = sql & " WHERE codmon = " & codmon
        sql = sql & " AND año = " & Year(fecpar)
        sql = sql & " AND dia = " & fecpar.Day

        linea = _bd.obtenerDatos(sql)
        If linea.Read Then
            ' A null rate keeps the previous _monpar, yet the function still returns True because
            ' the row was found.
            If Not IsDBNull(linea("monpar")) Then
                _monpar = linea("monpar")

            End If


            _isondatabase = True
            LeerParidad = True

        Else
            _isondatabase = False
            LeerParidad = False
        End If
        ' The reader is closed on both paths, found or not.
        linea.Close()
    End Function

    Public Function Grabar() As Boolean
        Dim sql As String

        ' After Leer finds the code this updates name, symbol and mandec by codmon; otherwise it
        ' inserts all four columns.
        If _isondatabase Then
            sql = " UPDATE conMonedas "
            sql = sql & " SET    nommon = '" & Comillas(_nommon) & "'"
            sql = sql & "       ,sigmon = '" & Comillas(_sigmon) & "'"
            sql = sql & "       ,mandec = '" & Comillas(_mandec) & "'"
            sql = sql & " WHERE  codmon = '" & Comillas(_codmon) & "'"
        Else
            sql = " INSERT INTO conMonedas (codmon "
            sql = sql & "                   ,nommon "
            sql = sql & "                   ,sigmon "
            sql = sql & "                   ,mandec "
            sql = sql & ")"
            sql = sql & " VALUES ( '" & Comillas(_codmon) & "'"
            sql = sql & "         ,'" & Comillas(_nommon) & "'"
            sql = sql & "         ,'" & Comillas(_sigmon) & "'"
            sql = sql & "         ,'" & Comillas(_mandec) & "'"
            sql = sql & " )"
        End If
        _bd.EjecutarSQL(sql, False, True)
        ' Set after the call regardless of its outcome, so a second Grabar updates.
        _isondatabase = True
        Grabar = True
    End Function
    Public Function GrabarParidad() As Boolean
        Dim sql As String

        ' The flag is the one the currency and rate reads also set, so which branch runs depends
        ' on whichever of Leer, LeerParidad or LeerParidades ran last.
        If _isondatabase Then
            sql = " UPDATE conParidades "
            ' monpar is sent with a leading 0, so '.75' becomes '0.75' and an empty rate becomes
            ' '0'; login_id stamps logmod here, and both loging and logmod on insert.
            sql = sql & " SET    monpar = '0" & Comillas(_monpar) & "'"
            sql = sql & "       ,logmod = '" & Comillas(login_id) & "'"
            sql = sql & "       ,fecmod = GETDATE()"
            sql = sql & " WHERE  codmon = '" & Comillas(_codmon) & "'"
            sql = sql & " AND  fecpar = '" & Comillas(_fecpar) & "'"
        Else
            sql = " INSERT INTO conParidades (codmon "
            sql = sql & "                   ,fecpar "
            sql = sql & "                   ,monpar "
            sql = sql & "                   ,loging "
            sql = sql & "                   ,fecing "
            sql = sql & "                   ,logmod "
            sql = sql & "                   ,fecmod "
            sql = sql & ")"
            sql = sql & " VALUES ( '" & Comillas(_codmon) & "'"
            sql = sql & "         ,'" & Comillas(_fecpar) & "'"
            sql = sql & "         ,'0" & Comillas(_monpar) & "'"
            sql = sql & "         ,'" & Comillas(login_id) & "'"
            sql = sql & "         , GETDATE()"
            sql = sql & "         ,'" & Comillas(login_id) & "'"
            sql = sql & "         , GETDATE()"
            sql = sql & " )"
        End If
        _bd.EjecutarSQL(sql, False, True)

        _isondatabase = True
        GrabarParidad = True
    End Function

    Public Function Borrar() As Boolean
        Dim sql As String
        Dim rpta As String

        ' Starts False so a No answer or an unread record returns False; the prompt appears only
        ' when the flag is set.
        Borrar = False
        If _isondatabase Then
            rpta = MsgBox("Está Seguro ?", MsgBoxStyle.YesNo, "Confirmación")
            If rpta = MsgBoxResult.Yes Then
                'Existe
                sql = " DELETE conMonedas "
                sql = sql & " WHERE  codmon = '" & Comillas(_codmon) & "'"

                _bd.EjecutarSQL(sql, False, True)
                Borrar = True

            End If
            ' The flag turns False only after the DELETE; answering No leaves it True.
            _isondatabase = Not Borrar
        End If
    End Function
    ''' <summary>
    ''' Builds a bulleted list of the areas where the currency appears, querying by _codmon with a
    ''' leading 0, e.g. codmon 7 is sent as '07'.
    ''' </summary>
    Public Function Uso(codcon As Integer) As String
        'devuelve un string indicando donde se uso esta moneda

        Dim sql As String
        Dim linea As SqlDataReader

        sql = "exec sp_conMoneda_uso '0" & Comillas(_codmon) & "'"
        linea = _bd.obtenerDatos(sql)
        Uso = ""

        If IsNothing(linea) Then

        Else
            If linea.HasRows Then
                If linea.Read Then
                    ' Each count above zero adds one line; counts 0, 2 and 0 give only
                    ' Cotizaciones. An empty result means no use was found or no reader came back.
                    If CInt(linea("TOTVEN")) > 0 Then
                        Uso = Uso & "* Sistema de Ventas" & vbNewLine
                    End If

                    If CInt(linea("TOTCOT")) > 0 Then
                        Uso = Uso & "* Cotizaciones" & vbNewLine
                    End If

                    If CInt(linea("TOTINV")) > 0 Then
                        Uso = Uso & "* Sistema de Inventario" & vbNewLine
                    End If

                End If
            End If
            linea.Close()
        End If
    End Function
    ''' <summary>
    ''' The query is handed to SetSentencia before ObtenerDataset is called. The first table,
    ''' ordered by code, is bound with nommon shown and codmon as the value; with no table the combo
    ''' is left alone and False is returned.
    ''' </summary>
    Public Function cargamonedas(cmb As ComboBox) As Boolean

        Dim objdataset As DataSet
        Dim sql As String


        sql = "SELECT * FROM conMonedas ORDER BY codmon "
        _bd.SetSentencia(sql)
        objdataset = _bd.ObtenerDataset

        If objdataset.Tables.Count < 1 Then Exit Function

        With cmb
            .DataSource = objdataset.Tables(0)
            .DisplayMember = "nommon"
            .ValueMember = "codmon"
        End With
        cargamonedas = True

    End Function
    Public Function LeerParidades() As Boolean
        Dim sql As String
        Dim linea As SqlDataReader

        ' Unlike LeerParidad, codmon, año and dia are compared here as quoted text.
        sql = " SELECT * FROM venParidades "
        sql = sql & " WHERE codmon = '" & Comillas(_codmon) & "'"
        sql = sql & " AND año = '" & Comillas(_año) & "'"
        sql = sql & " AND dia = '" & Comillas(_dia) & "'"

        linea = _bd.obtenerDatos(sql)
        If linea.Read Then
            ' Each month column goes under its own key and a null month is stored as 0, so after a
            ' found row all twelve keys exist. When no row is found the dictionary keeps whatever
            ' it held before.
            paridades("mes01") = IIf(Not IsDBNull(linea("mes01")), linea("mes01"), 0)
            paridades("mes02") = IIf(Not IsDBNull(linea("mes02")), linea("mes02"), 0)
            paridades("mes03") = IIf(Not IsDBNull(linea("mes03")), linea("mes03"), 0)
            paridades("mes04") = IIf(Not IsDBNull(linea("mes04")), linea("mes04"), 0)
            paridades("mes05") = IIf(Not IsDBNull(linea("mes05")), linea("mes05"), 0)
            paridades("mes06") = IIf(Not IsDBNull(linea("mes06")), linea("mes06"), 0)
            paridades("mes07") = IIf(Not IsDBNull(linea("mes07")), linea("mes07"), 0)
            paridades("mes08") = IIf(Not IsDBNull(linea("mes08")), linea("mes08"), 0)
            paridades("mes09") = IIf(Not IsDBNull(linea("mes09")), linea("mes09"), 0)
            paridades("mes10") = IIf(Not IsDBNull(linea("mes10")), linea("mes10"), 0)
            paridades("mes11") = IIf(Not IsDBNull(linea("mes11")), linea("mes11"), 0)
            paridades("mes12") = IIf(Not IsDBNull(linea("mes12")), linea("mes12"), 0)
            _isondatabase = True
            LeerParidades = True

        Else
            _isondatabase = False
            LeerParidades = False
        End If
        linea.Close()
    End Function
    Public Function GuardarParidad() As Boolean
        Dim sql As String


        ' Commas become dots before quoting and a 0 is prefixed, so a rate typed as 3,25 is sent
        ' as '03.25' and an empty month as '0'. The row is matched on codmon, año and dia.
        If _isondatabase Then
            sql = " UPDATE venParidades "
            sql = sql & " SET    mes01 = '0" & Comillas(paridades("mes01").Replace(",", ".")) & "'"
            sql = sql & "     ,mes02 = '0" & Comillas(paridades("mes02").Replace(",", ".")) & "'"
            sql = sql & "     ,mes03 = '0" & Comillas(paridades("mes03").Replace(",", ".")) & "'"
            sql = sql & "     ,mes04 = '0" & Comillas(paridades("mes04").Replace(",", ".")) & "'"
            sql = sql & "     ,mes05 = '0" & Comillas(paridades("mes05").Replace(",", ".")) & "'"
            sql = sql & "     ,mes06 = '0" & Comillas(paridades("mes06").Replace(",", ".")) & "'"
            sql = sql & "     ,mes07 = '0" & Comillas(paridades("mes07").Replace(",", ".")) & "'"
            sql = sql & "     ,mes08 = '0" & Comillas(paridades("mes08").Replace(",", ".")) & "'"
            sql = sql & "     ,mes09 = '0" & Comillas(paridades("mes09").Replace(",", ".")) & "'"
            sql = sql & "     ,mes10 = '0" & Comillas(paridades("mes10").Replace(",", ".")) & "'"
            sql = sql & "     ,mes11 = '0" & Comillas(paridades("mes11").Replace(",", ".")) & "'"
            sql = sql & "     ,mes12 = '0" & Comillas(paridades("mes12").Replace(",", ".")) & "'"
            sql = sql & "       ,logmod = '" & Comillas(login_id) & "'"
            sql = sql & "       ,fecmod = GETDATE()"
            sql = sql & " WHERE  codmon = '" & Comillas(_codmon) & "'"
            sql = sql & " AND  año = '" & Comillas(_año) & "'"
            sql = sql & " AND  dia = '" & Comillas(_dia) & "'"
        Else
            ' The insert stores codmon, dia and año as given plus all twelve months, and stamps
            ' both the creation and the modification columns with login_id and the server time.
            sql = " INSERT INTO VenParidades (codmon "
            sql = sql & "                   ,dia "
            sql = sql & "                   ,año "
            sql = sql & "                   ,mes01 "
            sql = sql & "                   ,mes02 "
            sql = sql & "                   ,mes03"
            sql = sql & "                   ,mes04 "
            sql = sql & "                   ,mes05 "
            sql = sql & "                   ,mes06 "
            sql = sql & "                   ,mes07 "
            sql = sql & "                   ,mes08 "
            sql = sql & "                   ,mes09 "
            sql = sql & "                   ,mes10 "
            sql = sql & "                   ,mes11 "
            sql = sql & "                   ,mes12 "
            sql = sql & "                   ,loging "
            sql = sql & "                   ,fecing "
            sql = sql & "                   ,logmod "
            sql = sql & "                   ,fecmod "
            sql = sql & ")"
            sql = sql & " VALUES ( '" & Comillas(_codmon) & "'"
            sql = sql & "         ,'" & Comillas(_dia) & "'"
            sql = sql & "         ,'" & Comillas(_año) & "'"
            sql = sql & "         ,'0" & Comillas(paridades("mes01").Replace(",", ".")) & "'"
            sql = sql & "         ,'0" & Comillas(paridades("mes02").Replace(",", ".")) & "'"
            sql = sql & "         ,'0" & Comillas(paridades("mes03").Replace(",", ".")) & "'"
            sql = sql & "         ,'0" & Comillas(paridades("mes04").Replace(",", ".")) & "'"
            sql = sql & "         ,'0" & Comillas(paridades("mes05").Replace(",", ".")) & "'"
            sql = sql & "         ,'0" & Comillas(paridades("mes06").Replace(",", ".")) & "'"
            sql = sql & "         ,'0" & Comillas(paridades("mes07").Replace(",", ".")) & "'"
            sql = sql & "         ,'0" & Comillas(paridades("mes08").Replace(",", ".")) & "'"
            sql = sql & "         ,'0" & Comillas(paridades("mes09").Replace(",", ".")) & "'"
            sql = sql & "         ,'0" & Comillas(paridades("mes10").Replace(",", ".")) & "'"
            sql = sql & "         ,'0" & Comillas(paridades("mes11").Replace(",", ".")) & "'"
            sql = sql & "         ,'0" & Comillas(paridades("mes12").Replace(",", ".")) & "'"
            sql = sql & "         ,'" & Comillas(login_id) & "'"
            sql = sql & "         , GETDATE()"
            sql = sql & "         ,'" & Comillas(login_id) & "'"
            sql = sql & "         , GETDATE()"
            sql = sql & " )"
        End If
        _bd.EjecutarSQL(sql, False, True)

        ' Marks the row as stored so a second GuardarParidad on the same instance updates instead
        ' of inserting a duplicate.
        _isondatabase = True
        GuardarParidad = True
    End Function
End Class
