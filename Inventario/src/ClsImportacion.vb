' Reads and writes import documents: one header row in invImpEncabezado and its detail lines in
' invImpDetalle, both keyed by nimport. One instance holds both the header fields and the fields
' of a single detail line, so callers set nimport, load or check the import, fill fields, then
' save. The private flags _insertEncabezado and _insertDetalle carry state between calls. The Leer
' and validaexiste methods set them, the Grabar methods read them to choose UPDATE or INSERT, and
' a successful save sets them to True. The last method writes the import number into a row of
' invEncabezado.
Imports PrixusUtiles

Public Class ClsImportacion
    ''' <summary>
    ''' Shared by header and detail loads, so LeerDetalle after LeerEncabezado replaces the header
    ''' id with the detail row's id. No save statement writes it.
    ''' </summary>
    Private _id As Integer
    ''' <summary>
    ''' The key for every query here. Zero makes the four read methods return False without
    ''' querying, but the save, delete and update methods still run with it.
    ''' </summary>
    Private _nimport As Integer
    Private _fechaemision As Date
    Private _din As Integer
    Private _rut As Integer
    Private _loging As String
    Private _fecing As Date
    Private _logmod As String
    ''' <summary>
    ''' _fecing and _fecmod are filled by LeerEncabezado only, and no statement writes them back;
    ''' both saves stamp those columns with GETDATE() on the server.
    ''' </summary>
    Private _fecmod As Date
    Private _estado As Integer
    ''' <summary>
    ''' Detail line number, read from the numlinea column, and the second half of the key in
    ''' GrabarDetalle's UPDATE.
    ''' </summary>
    Private _numerolinea As Integer
    ''' <summary>
    ''' Read from the detail column codigo, but written to the column codbus by GrabarDetalle and
    ''' matched against codbus by ActualizaImportacionDetalle.
    ''' </summary>
    Private _codbus As String
    Private _unimed As Integer
    Private _cantidad As Decimal
    Private _valoruni As Decimal
    Private _valorunipesos As Decimal
    Private _totallinea As Decimal
    Private _totallineapesos As Decimal
    Private _numOC As Integer
    Private _idlineaOC As Integer
    Private _valoruniimp As Decimal
    Private _totallineaimp As Decimal
    Private _costoimp As Decimal
    Private _porcimp As Decimal

    ''' <summary>
    ''' Starts False, so a new instance inserts its header unless a read method finds the row first.
    ''' No property exposes it; only the read methods and GrabarEncabezado change it.
    ''' </summary>
    Private _insertEncabezado As Boolean
    ''' <summary>
    ''' Unlike the header flag, the insertDetalle property lets callers set this directly, for
    ''' example back to False before inserting another line on the same instance.
    ''' </summary>
    Private _insertDetalle As Boolean
    Private _bd As BD


    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property nimport As Integer
        Get
            Return _nimport
        End Get
        Set(ByVal value As Integer)
            _nimport = value
        End Set
    End Property

    Public Property fechaemision As Date
        Get
            Return _fechaemision
        End Get
        Set(ByVal value As Date)
            _fechaemision = value
        End Set
    End Property

    Public Property din As Integer
        Get
            Return _din
        End Get
        Set(ByVal value As Integer)
            _din = value
        End Set
    End Property

    Public Property rut As Integer
        Get
            Return _rut
        End Get
        Set(ByVal value As Integer)
            _rut = value
        End Set
    End Property

    Public Property estado As Integer
        Get
            Return _estado
        End Get
        Set(ByVal value As Integer)
            _estado = value
        End Set
    End Property

    Public Property numerolinea As Integer
        Get
            Return _numerolinea
        End Get
        Set(ByVal value As Integer)
            _numerolinea = value
        End Set
    End Property

    Public Property codbus As String
        Get
            Return _codbus
        End Get
        Set(ByVal value As String)
            _codbus = value
        End Set
    End Property

    Public Property unimed As Integer
        Get
            Return _unimed
        End Get
        Set(ByVal value As Integer)
            _unimed = value
        End Set
    End Property
    Public Property cantidad As Decimal
        Get
            Return _cantidad
        End Get
        Set(ByVal value As Decimal)
            _cantidad = value
        End Set
    End Property
    Public Property valoruni As Decimal
        Get
            Return _valoruni
        End Get
        Set(ByVal value As Decimal)
            _valoruni = value
        End Set
    End Property
    Public Property valorunipesos As Decimal
        Get
            Return _valorunipesos
        End Get
        Set(ByVal value As Decimal)
            _valorunipesos = value
        End Set
    End Property
    Public Property totallinea As Decimal
        Get
            Return _totallinea
        End Get
        Set(ByVal value As Decimal)
            _totallinea = value
        End Set
    End Property
    Public Property totallineapesos As Decimal
        Get
            Return _totallineapesos
        End Get
        Set(ByVal value As Decimal)
            _totallineapesos = value
        End Set
    End Property
    Public Property loging As String
        Get
            Return _loging
        End Get
        Set(ByVal value As String)
            _loging = value
        End Set
    End Property

    Public Property fecing As Date
        Get
            Return _fecing
        End Get
        Set(ByVal value As Date)
            _fecing = value
        End Set
    End Property

    Public Property logmod As String
        Get
            Return _logmod
        End Get
        Set(ByVal value As String)
            _logmod = value
        End Set
    End Property

    Public Property fecmod As Date
        Get
            Return _fecmod
        End Get
        Set(ByVal value As Date)
            _fecmod = value
        End Set
    End Property

    Public Property numOC As Integer
        Get
            Return _numOC
        End Get
        Set(ByVal value As Integer)
            _numOC = value
        End Set
    End Property
    Public Property idlineaOC As Integer
        Get
            Return _idlineaOC
        End Get
        Set(ByVal value As Integer)
            _idlineaOC = value
        End Set
    End Property

    Public Property insertDetalle As Boolean
        Get
            Return _insertDetalle
        End Get
        Set(ByVal value As Boolean)
            _insertDetalle = value
        End Set
    End Property
    Public Property Valoruniimp As Decimal
        Get
            Return _valoruniimp
        End Get
        Set(ByVal value As Decimal)
            _valoruniimp = value
        End Set
    End Property
    Public Property Totallineaimp As Decimal
        Get
            Return _totallineaimp
        End Get
        Set(ByVal value As Decimal)
            _totallineaimp = value
        End Set
    End Property
    Public Property Costoimp As Decimal
        Get
            Return _costoimp
        End Get
        Set(ByVal value As Decimal)
            _costoimp = value
        End Set
    End Property
    Public Property Porcimp As Decimal
        Get
            Return _porcimp
        End Get
        Set(ByVal value As Decimal)
            _porcimp = value
        End Set
    End Property


    ''' <summary>
    ''' Each instance builds its own _bd from the connection string, and every method sends its
    ''' statements through it.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    ''' <summary>
    ''' Fills the header fields from the row matching _nimport and returns True when one exists,
    ''' also setting the header flag so a later GrabarEncabezado updates. With no row, the flag goes
    ''' False and fields keep their previous values.
    ''' </summary>
    Public Function LeerEncabezado() As Boolean
        Dim bolResult As Boolean = False
        Dim strSql As String
        Dim drt As SqlClient.SqlDataReader

        strSql = " SELECT * FROM invImpEncabezado "
        strSql = strSql & " WHERE nimport = " & _nimport

        ' The SELECT text is built before this check, but nothing runs for import 0; the flag is
        ' left as it was on this path.
        If _nimport = 0 Then
            Return False
        Else
            drt = _bd.obtenerDatos(strSql)
            If IsNothing(drt) Then
                _insertEncabezado = False
                Return False
            End If

            ' Only the first row is read; nimport is expected to identify a single header.
            If drt.Read() Then
                ' A NULL column leaves the field as it was, so values from an earlier load or
                ' assignment survive. Each value is converted implicitly to the field's type, so a
                ' column that can't convert throws here.
                If Not IsDBNull(drt("id")) Then
                    _id = drt("id")
                End If
                If Not IsDBNull(drt("nimport")) Then
                    _nimport = drt("nimport")
                End If
                If Not IsDBNull(drt("fechaemision")) Then
                    _fechaemision = drt("fechaemision")
                End If
                If Not IsDBNull(drt("din")) Then
                    _din = drt("din")
                End If
                If Not IsDBNull(drt("rut")) Then
                    _rut = drt("rut")
                End If
                If Not IsDBNull(drt("estado")) Then
                    _estado = drt("estado")
                End If
                If Not IsDBNull(drt("loging")) Then
                    _loging = drt("loging")
                End If
                If Not IsDBNull(drt("fecing")) Then
                    _fecing = drt("fecing")
                End If
                If Not IsDBNull(drt("logmod")) Then
                    _logmod = drt("logmod")
                End If
                If Not IsDBNull(drt("fecmod")) Then
                    _fecmod = drt("fecmod")
                End If

                ' Marks the header as stored so the next GrabarEncabezado builds an UPDATE.
                Me._insertEncabezado = True
                bolResult = True
            Else
                Me._insertEncabezado = False
                bolResult = False
            End If

            drt.Close()
            _bd.CerrarBD()
        End If

        Return bolResult
    End Function
    ''' <summary>
    ''' Same query and flag handling as LeerEncabezado, but it only tests whether the header exists
    ''' and loads no fields, so values the caller has set stay intact.
    ''' </summary>
    Public Function validaexiste() As Boolean
        Dim bolResult As Boolean = False
        Dim strSql As String
        Dim drt As SqlClient.SqlDataReader

        strSql = " SELECT * FROM invImpEncabezado "
        strSql = strSql & " WHERE nimport = " & _nimport

        If _nimport = 0 Then
            Return False
        Else
            drt = _bd.obtenerDatos(strSql)
            If IsNothing(drt) Then
                _insertEncabezado = False
                Return False
            End If

            If drt.Read() Then
                Me._insertEncabezado = True
                bolResult = True
            Else
                Me._insertEncabezado = False
                bolResult = False
            End If

            drt.Close()
            _bd.CerrarBD()
        End If

        Return bolResult
    End Function

    ''' <summary>
    ''' Loads one detail line for the import and sets the detail flag. The query has no ORDER BY or
    ''' line filter, so with several lines the database decides which row comes first.
    ''' </summary>
    Public Function LeerDetalle() As Boolean
        Dim bolResult As Boolean = False
        Dim strSql As String
        Dim drt As SqlClient.SqlDataReader

        strSql = " SELECT * FROM invImpDetalle "
        strSql = strSql & " WHERE nimport = " & _nimport

        If _nimport = 0 Then
            Return False
        Else
            drt = _bd.obtenerDatos(strSql)
            If IsNothing(drt) Then
                _insertDetalle = False
                Return False
            End If

            ' As in LeerEncabezado, NULL columns leave fields unchanged, and the header fields
            ' other than id and nimport are not touched.
            If drt.Read() Then
                If Not IsDBNull(drt("id")) Then
                    _id = drt("id")
                End If
                If Not IsDBNull(drt("nimport")) Then
                    _nimport = drt("nimport")
                End If
                If Not IsDBNull(drt("numOC")) Then
                    _numOC = drt("numOC")
                End If
                If Not IsDBNull(drt("idlineaOC")) Then
                    _idlineaOC = drt("idlineaOC")
                End If
                ' Column names differ from field names here: numlinea fills _numerolinea and
                ' codigo fills _codbus.
                If Not IsDBNull(drt("numlinea")) Then
                    _numerolinea = drt("numlinea")
                End If
                If Not IsDBNull(drt("codigo")) Then
                    _codbus = drt("codigo")
                End If
                If Not IsDBNull(drt("cantidad")) Then
                    _cantidad = drt("cantidad")
                End If
                If Not IsDBNull(drt("unimed")) Then
                    _unimed = drt("unimed")
                End If
                If Not IsDBNull(drt("ValorUni")) Then
                    _valoruni = drt("ValorUni")
                End If
                If Not IsDBNull(drt("valorUniPesos")) Then
                    _valorunipesos = drt("valorUniPesos")
                End If
                If Not IsDBNull(drt("TotalLinea")) Then
                    _totallinea = drt("TotalLinea")
                End If
                If Not IsDBNull(drt("totalLineaPesos")) Then
                    _totallineapesos = drt("totalLineaPesos")
                End If
                If Not IsDBNull(drt("valoruniimp")) Then
                    _valoruniimp = drt("valoruniimp")
                End If
                If Not IsDBNull(drt("totallineaimp")) Then
                    _totallineaimp = drt("totallineaimp")
                End If
                If Not IsDBNull(drt("costoimp")) Then
                    _costoimp = drt("costoimp")
                End If
                If Not IsDBNull(drt("porcimp")) Then
                    _porcimp = drt("porcimp")
                End If

                Me._insertDetalle = True
                bolResult = True
            Else
                Me._insertDetalle = False
                bolResult = False
            End If

            drt.Close()
            _bd.CerrarBD()
        End If

        Return bolResult
    End Function
    ''' <summary>
    ''' Tests whether the import has at least one detail line and sets the detail flag to match,
    ''' without loading fields. It is the usual step before GrabarDetalle when the caller has
    ''' already filled the fields.
    ''' </summary>
    Public Function validaexistedetalle() As Boolean
        Dim bolResult As Boolean = False
        Dim strSql As String
        Dim drt As SqlClient.SqlDataReader

        strSql = " SELECT * FROM invImpDetalle "
        strSql = strSql & " WHERE nimport = " & _nimport

        If _nimport = 0 Then
            Return False
        Else
            drt = _bd.obtenerDatos(strSql)
            If IsNothing(drt) Then
                _insertDetalle = False
                Return False
            End If

            If drt.Read() Then
                Me._insertDetalle = True
                bolResult = True
            Else
                Me._insertDetalle = False
                bolResult = False
            End If

            drt.Close()
            _bd.CerrarBD()
        End If

        Return bolResult
    End Function

    ''' <summary>
    ''' Saves the header from the current fields. With the flag True, it updates the row for
    ''' _nimport; otherwise it inserts a new one.
    ''' </summary>
    Public Function GrabarEncabezado() As Boolean
        Dim strSql As String
        ' The UPDATE changes only fechaemision, din, logmod and fecmod. The rut, loging and estado
        ' values stay as first inserted; ActualizaEstado is the path for estado.
        If _insertEncabezado Then
            strSql = " UPDATE invImpEncabezado "
            ' The Date is concatenated with Visual Basic's default Date-to-String conversion, so
            ' the literal's text follows the running culture's date format.
            strSql = strSql & " SET    fechaemision  = '" & _fechaemision & "'"
            strSql = strSql & "       ,din    =  " & _din
            strSql = strSql & "       ,logmod  = '" & Replace(_logmod, "'", "''") & "'"
            strSql = strSql & "       ,fecmod  = GETDATE() "
            strSql = strSql & " WHERE  nimport  =  " & _nimport
        Else
            ' Nine columns paired in order with nine values below; adding a column needs a value
            ' at the same position.
            strSql = " INSERT INTO invImpEncabezado (nimport "
            strSql = strSql & ",fechaemision "
            strSql = strSql & ",din "
            strSql = strSql & ",rut "
            strSql = strSql & ",loging "
            strSql = strSql & ",fecing "
            strSql = strSql & ",logmod "
            strSql = strSql & ",fecmod "
            strSql = strSql & ",estado "
            strSql = strSql & ")"
            strSql = strSql & " VALUES ( " & _nimport
            strSql = strSql & "        ,'" & _fechaemision & "'"
            strSql = strSql & "        ," & _din
            strSql = strSql & "        ," & _rut
            strSql = strSql & "        ,'" & Replace(_loging, "'", "''") & "'"
            strSql = strSql & "        ,GETDATE() "
            strSql = strSql & "        ,'" & Replace(_logmod, "'", "''") & "'"
            strSql = strSql & "        ,GETDATE() "
            ' A new header always starts with estado 0, whatever _estado holds.
            strSql = strSql & "        ,0"
            strSql = strSql & ")"
        End If
        ' Returns what EjecutarSQL reports. Setting the flag after a save makes a repeated call on
        ' this instance run UPDATE instead of INSERT.
        If Not _bd.EjecutarSQL(strSql, False, True) Then Return False

        Me._insertEncabezado = True

        Return True
    End Function
    Public Function GrabarDetalle() As Boolean
        Dim strSql As String
        ' The flag chooses UPDATE or INSERT; LeerDetalle, validaexistedetalle and a save set it.
        ' It reflects whether the import has any detail row at all, not whether the line in
        ' numerolinea exists.
        If _insertDetalle Then
            ' Rewrites every value column of one line, including numlinea with the same number it
            ' matches on, but not loging. The row is found by nimport plus numlinea.
            strSql = " UPDATE invImpDetalle "
            strSql = strSql & " SET    codbus  = '" & Replace(_codbus, "'", "''") & "' "
            strSql = strSql & "       ,numOC = " & Me._numOC
            strSql = strSql & "       ,idlineaOC = " & Me._idlineaOC
            strSql = strSql & "       ,numlinea = " & _numerolinea
            strSql = strSql & "       ,unimed = " & _unimed
            ' Decimals go in as the text F2_FormattedValue returns, unquoted, so that text must be
            ' a valid SQL numeric literal.
            strSql = strSql & "       ,cantidad    =  " & _cantidad.F2_FormattedValue()
            strSql = strSql & "       ,ValorUni  = " & _valoruni.F2_FormattedValue()
            strSql = strSql & "       ,valorUniPesos  = " & _valorunipesos.F2_FormattedValue()
            strSql = strSql & "       ,TotalLinea  = " & _totallinea.F2_FormattedValue()
            strSql = strSql & "       ,totalLineaPesos  = " & _totallineapesos.F2_FormattedValue()
            strSql = strSql & "       ,logmod  = '" & Replace(_logmod, "'", "''") & "'"
            strSql = strSql & "       ,fecmod  = GETDATE() "
            strSql = strSql & "       ,valoruniimp = " & _valoruniimp.F2_FormattedValue()
            strSql = strSql & "       ,totallineaimp = " & _totallineaimp.F2_FormattedValue()
            strSql = strSql & "       ,costoimp = " & _costoimp.F2_FormattedValue()
            strSql = strSql & "       ,porcimp = " & _porcimp.F2_FormattedValue()

            strSql = strSql & " WHERE  nimport  =  " & _nimport
            strSql = strSql & " AND  numlinea  =  " & _numerolinea
        Else
            ' Nineteen columns, listed in a different order from the UPDATE and matched by
            ' position to the nineteen values below; keep both lists aligned when editing.
            strSql = " INSERT INTO invImpDetalle (nimport "
            strSql = strSql & ",codbus "
            strSql = strSql & ",unimed "
            strSql = strSql & ",cantidad "
            strSql = strSql & ",ValorUni "
            strSql = strSql & ",valorUniPesos "
            strSql = strSql & ",TotalLinea "
            strSql = strSql & ",totalLineaPesos "
            strSql = strSql & ",loging "
            strSql = strSql & ",fecing "
            strSql = strSql & ",logmod "
            strSql = strSql & ",fecmod "
            strSql = strSql & ",numlinea "
            strSql = strSql & ",numOC"
            strSql = strSql & ",idlineaOC"
            strSql = strSql & ",valoruniimp "
            strSql = strSql & ",totallineaimp "
            strSql = strSql & ",costoimp "
            strSql = strSql & ",porcimp "
            strSql = strSql & ")"
            ' Because a successful insert sets the detail flag, a second line saved on the same
            ' instance becomes an UPDATE of that line number unless insertDetalle is set back to
            ' False first.
            strSql = strSql & " VALUES ( " & _nimport
            strSql = strSql & "        ,'" & Replace(_codbus, "'", "''") & "'"
            strSql = strSql & "        ," & _unimed
            strSql = strSql & "        ," & _cantidad.F2_FormattedValue()
            strSql = strSql & "        ," & _valoruni.F2_FormattedValue()
            strSql = strSql & "        ," & _valorunipesos.F2_FormattedValue()
            strSql = strSql & "        ," & _totallinea.F2_FormattedValue()
            strSql = strSql & "        ," & _totallineapesos.F2_FormattedValue()
            strSql = strSql & "        ,'" & Replace(_loging, "'", "''") & "'"
            strSql = strSql & "        ,GETDATE()"
            strSql = strSql & "        ,'" & Replace(_logmod, "'", "''") & "'"
            strSql = strSql & "        ,GETDATE()"
            strSql = strSql & "        ," & _numerolinea
            strSql = strSql & "        ," & _numOC
            strSql = strSql & "        ," & _idlineaOC
            strSql = strSql & "        ," & _valoruniimp.F2_FormattedValue()
            strSql = strSql & "        ," & _totallineaimp.F2_FormattedValue()
            strSql = strSql & "        ," & _costoimp.F2_FormattedValue()
            strSql = strSql & "        ," & _porcimp.F2_FormattedValue()
            strSql = strSql & ")"
        End If
        ' Returns what EjecutarSQL reports. Setting the detail flag after a save makes a repeated
        ' call on this instance run UPDATE instead of INSERT, as GrabarEncabezado does.
        If Not _bd.EjecutarSQL(strSql, False, True) Then Return False

        Me._insertDetalle = True

        Return True
    End Function

    ''' <summary>
    ''' Leaves both flags unchanged, so after deleting the lines _insertDetalle may still be True
    ''' and GrabarDetalle would then issue an UPDATE for lines that no longer exist.
    ''' </summary>
    Public Function Eliminar() As Boolean
        Dim bolResult As Boolean = False
        Dim strSql As String

        ' Removes every detail line of the import and leaves the header row in place. It returns
        ' what EjecutarSQL reports.
        strSql = "DELETE FROM invImpDetalle WHERE nimport= " & _nimport

        bolResult = _bd.EjecutarSQL(strSql, False, True)

        Return bolResult
    End Function

    ''' <summary>
    ''' Writes only the header's estado from _estado for the row keyed by _nimport. It returns the
    ''' result of EjecutarSQL and does not read or set the header flag.
    ''' </summary>
    Public Function ActualizaEstado() As Boolean
        Dim bolResult As Boolean = False
        Dim strSql As String

        strSql = "UPDATE  invImpEncabezado  "
        strSql = strSql & " SET estado = " & _estado
        strSql = strSql & " WHERE  nimport= " & _nimport

        If _bd.EjecutarSQL(strSql, False, True) Then
            bolResult = True
        Else
            bolResult = False
        End If

        Return bolResult
    End Function
    Public Function ActualizaImportacionDetalle() As Boolean
        Dim bolResult As Boolean = False
        Dim strSql As String

        strSql = "UPDATE  invImpDetalle  "
        strSql = strSql & "SET valoruniimp = " & Me._valoruniimp.F2_FormattedValue()
        strSql = strSql & " ,totallineaimp = " & Me._totallineaimp.F2_FormattedValue()
        strSql = strSql & " ,costoimp = " & Me._costoimp.F2_FormattedValue()
        strSql = strSql & " ,porcimp = " & Me._porcimp.F2_FormattedValue()
        strSql = strSql & " WHERE  nimport= " & _nimport
        ' The code is quoted, with single quotes doubled by Replace, so a code containing an
        ' apostrophe still compares as one string literal.
        strSql = strSql & " AND codbus = '" & Replace(_codbus, "'", "''") & "'"

        If _bd.EjecutarSQL(strSql, False, True) Then
            bolResult = True
        Else
            bolResult = False
        End If

        Return bolResult
    End Function
    ''' <summary>
    ''' Links an invEncabezado row to this import: for the row with the given numinv and coddoc 6,
    ''' it sets tipref2 to 2 and docref2 to _nimport. It returns the result of EjecutarSQL.
    ''' </summary>
    Public Function ActualizaDocRefOrdenCompra(numinv As Integer) As Boolean
        Dim bolResult As Boolean = False
        Dim strSql As String

        ' Unlike the other statements here, this one targets invEncabezado, not the import tables,
        ' and depends only on _nimport and the numinv argument.
        strSql = "UPDATE  invEncabezado  "
        strSql = strSql & " SET tipref2 = 2 "
        strSql = strSql & ", docref2 = " & _nimport
        strSql = strSql & " WHERE  numinv= " & numinv
        strSql = strSql & "AND coddoc = 6"

        If _bd.EjecutarSQL(strSql, False, True) Then
            bolResult = True
        Else
            bolResult = False
        End If


        Return bolResult
    End Function

End Class
