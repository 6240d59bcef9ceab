''' <summary>
''' One row of InvFamilia keyed by codfam. The _isondatabase flag decides whether Grabar sends an
''' UPDATE or an INSERT. Leer sets it, Grabar sets it to True and Borrar sets it to False.
''' </summary>
Public Class Familias
    ''' <summary>
    ''' Lookup key for Leer when it is not empty; when it is empty, Leer searches by _nomfam and
    ''' fills this field from the row it finds.
    ''' </summary>
    Private _codfam As String
    Private _nomfam As String
    ''' <summary>
    ''' These Long columns are read from the row and written back as bare numbers in both the UPDATE
    ''' and the INSERT, so their values go into the SQL text without quotes.
    ''' </summary>
    Private _facturable As Long
    Private _controlstock As Long
    Private _exento As Long
    Private _stocknegativo As Long
    ''' <summary>
    ''' Database wrapper created from the connection string in the constructor and used by every
    ''' query in the class. Leer calls CerrarBD on it after reading.
    ''' </summary>
    Private _bd As BD
    ''' <summary>
    ''' Starts as False, so a newly constructed object that never ran Leer gets an INSERT from
    ''' Grabar.
    ''' </summary>
    Private _isondatabase As Boolean
    ''' <summary>
    ''' Leer assigns this only when the column is not NULL, so a NULL column leaves the earlier
    ''' value, or 0 on a fresh object.
    ''' </summary>
    Private _MateriaPrima As Long
    Private _ProdTerminado As Long
    Private _ctacontable As String
    Private _ctaexistencias As String
    Private _ctaproductoterminado As String
    Private _Merma As Long
    Private _validastockNP As Long
    Private _validastock As Long
    Private _departamento As Long

    ''' <summary>
    ''' Opens no row; the properties stay at their defaults until Leer or the setters fill them.
    ''' </summary>
    Public Sub New(ByVal strCon As String)

        _bd = New BD(strCon)

    End Sub

    Public Property codfam() As String
        Get
            Return _codfam
        End Get
        Set(ByVal Value As String)
            _codfam = Value
        End Set
    End Property
    Public Property nomfam() As String
        Get
            Return _nomfam
        End Get
        Set(ByVal Value As String)
            _nomfam = Value
        End Set
    End Property
    Public Property facturable() As Long
        Get
            Return _facturable
        End Get
        Set(ByVal Value As Long)
            _facturable = Value
        End Set
    End Property
    Public Property controlstock() As Long
        Get
            Return _controlstock
        End Get
        Set(ByVal Value As Long)
            _controlstock = Value
        End Set
    End Property
    Public Property exento() As Long
        Get
            Return _exento
        End Get
        Set(ByVal Value As Long)
            _exento = Value
        End Set
    End Property
    Public Property MateriaPrima() As Long
        Get
            Return _MateriaPrima
        End Get
        Set(ByVal Value As Long)
            _MateriaPrima = Value
        End Set
    End Property
    Public Property ProdTerminado() As Long
        Get
            Return _ProdTerminado
        End Get
        Set(ByVal Value As Long)
            _ProdTerminado = Value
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
    Public Property ctaexistencias() As String
        Get
            Return _ctaexistencias
        End Get
        Set(ByVal Value As String)
            _ctaexistencias = Value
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
    Public Property Merma() As Long
        Get
            Return _Merma
        End Get
        Set(ByVal Value As Long)
            _Merma = Value
        End Set
    End Property
    Public Property Stocknegativo() As Long
        Get
            Return _stocknegativo
        End Get
        Set(ByVal Value As Long)
            _stocknegativo = Value
        End Set
    End Property
    Public Property validastock() As Long
        Get
            Return _validastock
        End Get
        Set(ByVal Value As Long)
            _validastock = Value
        End Set
    End Property
    Public Property validastockNP() As Long
        Get
            Return _validastockNP
        End Get
        Set(ByVal Value As Long)
            _validastockNP = Value
        End Set
    End Property
    Public Property Departamento() As Long
        Get
            Return _departamento
        End Get
        Set(ByVal Value As Long)
            _departamento = Value
        End Set
    End Property

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal without ending it
    ''' early. For example, a'b becomes a''b, and the database reads it back as a'b.
    ''' </summary>
    Private Shared Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Runs sp_InvBusca_Familia with the current code and returns True as soon as the procedure
    ''' yields at least one row. The contents of that row are never read.
    ''' </summary>
    Public Function FamEnUso() As Boolean
        Dim strsql As String
        Dim dr As SqlClient.SqlDataReader

        strsql = "exec sp_InvBusca_Familia "
        strsql = strsql & "'" & SqlTexto(_codfam) & "'"

        dr = _bd.obtenerDatos(strsql)
        If dr.Read() Then
            FamEnUso = True
        Else
            FamEnUso = False
        End If
        dr.Close()
    End Function
    ''' <summary>
    ''' Loads the first matching InvFamilia row into the fields and returns whether a row was found.
    ''' The lookup uses codfam when it is set and nomfam otherwise. Nullable columns are copied only
    ''' when they are not NULL. facturable, controlstock, validastock, validastockNP, exento and
    ''' ctaexistencias are assigned without a check, so they need non-null values in the row.
    ''' </summary>
    Public Function Leer() As Boolean
        Dim strsql As String
        Dim dr As SqlClient.SqlDataReader

        strsql = " SELECT * FROM InvFamilia "
        ' Example: codfam "" with nomfam "Tools" produces WHERE nomfam = 'Tools'. codfam "F1"
        ' produces WHERE codfam = 'F1', and nomfam is then ignored.
        If _codfam <> "" Then
            strsql = strsql & "WHERE codfam = '" & SqlTexto(_codfam) & "'"
        Else
            strsql = strsql & "WHERE nomfam = '" & SqlTexto(_nomfam) & "'"
        End If

        dr = _bd.obtenerDatos(strsql)
        If dr.Read() Then

            ' Only the field that was not the search key is copied from the row, so the key the
            ' caller set stays as it was.
            If _codfam <> "" Then
                _nomfam = dr("nomfam")
            Else
                _codfam = CStr(dr("codfam"))
            End If
            _facturable = dr("facturable")
            _controlstock = dr("controlstock")
            _validastock = dr("validastock")
            _validastockNP = dr("validastockNP")
            _exento = dr("exento")
            If Not IsDBNull(dr("materiaprima")) Then
                _MateriaPrima = dr("materiaprima")
            End If
            If Not IsDBNull(dr("productoterminado")) Then
                _ProdTerminado = dr("productoterminado")
            End If

            If Not IsDBNull(dr("ctacontable")) Then
                _ctacontable = dr("ctacontable")
            End If
            _ctaexistencias = dr("ctaexistencias")
            If Not IsDBNull(dr("Merma")) Then
                _Merma = dr("Merma")
            End If
            If Not IsDBNull(dr("Stocknegativo")) Then
                _stocknegativo = dr("Stocknegativo")
            End If
            If Not IsDBNull(dr("ctaproductoterminado")) Then
                _ctaproductoterminado = dr("ctaproductoterminado")
            End If

            ' Marks the row as existing, so the next Grabar updates it instead of inserting a
            ' duplicate key.
            _isondatabase = True
            Leer = True
        Else
            _isondatabase = False
            Leer = False
        End If

        dr.Close()
        ' Closes the connection once the reader is done. FamEnUso, Grabar and Borrar do not do
        ' this.
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Builds one UPDATE or INSERT from the current fields and runs it through EjecutarSQL. Text
    ''' fields go through SqlTexto inside quotes, and Long fields are concatenated as numbers. The
    ''' function returns True whenever EjecutarSQL returns without throwing, because the result of
    ''' that call is not examined.
    ''' </summary>
    Public Function Grabar() As Boolean
        Dim strsql As String
        If _isondatabase Then
            strsql = " UPDATE InvFamilia "
            strsql = strsql & " SET    nomfam       = '" & SqlTexto(_nomfam) & "'"
            ' The & operator turns the Long into its decimal text, so a value of 1 yields
            ' facturable = 1.
            strsql = strsql & "       ,facturable   = " & _facturable
            strsql = strsql & "       ,controlstock = " & _controlstock
            strsql = strsql & "       ,validastock = " & _validastock
            strsql = strsql & "       ,validastockNP = " & _validastockNP
            strsql = strsql & "       ,exento = " & _exento
            strsql = strsql & "       ,materiaprima = " & _MateriaPrima
            strsql = strsql & "       ,productoterminado = " & _ProdTerminado
            strsql = strsql & "       ,ctacontable = '" & SqlTexto(_ctacontable) & "'"
            strsql = strsql & "       ,ctaexistencias = '" & SqlTexto(_ctaexistencias) & "'"
            strsql = strsql & "       ,merma = " & _Merma
            strsql = strsql & "       ,Stocknegativo = " & _stocknegativo
            strsql = strsql & "       ,ctaproductoterminado = '" & SqlTexto(_ctaproductoterminado) & "'"
            ' The row is matched on the current codfam, so only the row with that exact code is
            ' changed.
            strsql = strsql & " WHERE  codfam = '" & SqlTexto(_codfam) & "'"

        Else
            ' The column list has 14 entries. The VALUES clause below must keep exactly the same
            ' order and count, or the values land in the wrong columns.
            strsql = " INSERT INTO InvFamilia (codfam, nomfam, facturable, controlstock, validastock, validastockNP, exento, materiaprima, productoterminado, ctacontable, ctaexistencias,merma,stocknegativo,ctaproductoterminado)"
            strsql = strsql & " VALUES ( '" & SqlTexto(_codfam) & "'"
            strsql = strsql & "         ,'" & SqlTexto(_nomfam) & "'"
            strsql = strsql & "         ," & _facturable
            strsql = strsql & "         ," & _controlstock
            strsql = strsql & "         ," & _validastock
            strsql = strsql & "         ," & _validastockNP
            strsql = strsql & "         ," & _exento
            strsql = strsql & "         ," & _MateriaPrima
            strsql = strsql & "         ," & _ProdTerminado
            strsql = strsql & "         ,'" & SqlTexto(_ctacontable) & "'"
            strsql = strsql & "         ,'" & SqlTexto(_ctaexistencias) & "'"
            strsql = strsql & "         ," & _Merma
            strsql = strsql & "         ," & _stocknegativo
            strsql = strsql & "         ,'" & SqlTexto(_ctaproductoterminado) & "'"

            strsql = strsql & " )"

        End If

        _bd.EjecutarSQL(strsql, False, True)
        ' Set after the write so that a second Grabar on the same object issues an UPDATE rather
        ' than inserting the same codfam again.
        _isondatabase = True
        Grabar = True
    End Function

    ''' <summary>
    ''' Sends a DELETE only when the object is marked as stored. Otherwise no SQL runs and the
    ''' function returns the default False.
    ''' </summary>
    Public Function Borrar() As Boolean
        Dim strsql As String

        If _isondatabase Then
            strsql = " DELETE InvFamilia "
            strsql = strsql & " WHERE  codfam = '" & SqlTexto(_codfam) & "'"
            _bd.EjecutarSQL(strsql, False, True)
            Borrar = True
        End If

        ' Cleared in both branches, so a later Grabar on this object inserts the row again.
        _isondatabase = False
    End Function


End Class
