' Holds one row of the conUnidadNegocio table in memory and moves it to and from the database
' through a BD helper built from a connection string. Leer fills the properties from the row keyed
' by codcen and sets a private flag recording whether that row exists. Grabar uses the flag to
' choose between UPDATE and INSERT, and Borrar uses it to decide whether to delete. Uso reports
' which subsystems reference the code, and Carga_Combo binds all rows to a combo box. Callers set
' codcen and call Leer before Grabar or Borrar so that the flag matches the table.
Imports PrixusUtiles.Str
Imports PrixusUtiles.BD

Public Class UniNeg
    Private _codcen As String
    Public Property codcen() As String
        Get
            Return _codcen
        End Get
        Set(ByVal Value As String)
            _codcen = Value
        End Set
    End Property
    Private _nomcen As String
    Public Property nomcen() As String
        Get
            Return _nomcen
        End Get
        Set(ByVal Value As String)
            _nomcen = Value
        End Set
    End Property
    Private _coment As String
    Public Property coment() As String
        Get
            Return _coment
        End Get
        Set(ByVal Value As String)
            _coment = Value
        End Set
    End Property

    Private _bd As BD
    ''' <summary>
    ''' True only after Leer has found the row or Grabar has succeeded, and False after Borrar or
    ''' after a Leer that found nothing. A freshly built object starts False, so its first Grabar
    ''' issues an INSERT.
    ''' </summary>
    Private _isondatabase As Boolean

    Sub New(ByVal strCon As String)
        Me._bd = New BD(strCon)
    End Sub


    Private _ctacontable As String
    Public Property ctacontable() As String
        Get
            Return _ctacontable
        End Get
        Set(ByVal Value As String)
            _ctacontable = Value
        End Set
    End Property

    Private _activo As String
    Public Property activo() As String
        Get
            Return _activo
        End Get
        Set(ByVal Value As String)
            _activo = Value
        End Set
    End Property


    Private _tipoAnalisis As String
    Public Property tipoAnalisis() As String
        Get
            Return _tipoAnalisis
        End Get
        Set(ByVal Value As String)
            _tipoAnalisis = Value
        End Set
    End Property

    Private _Analisis As String
    Public Property Analisis() As String
        Get
            Return _Analisis
        End Get
        Set(ByVal Value As String)
            _Analisis = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the row exists. With an empty codcen no query runs, the result stays
    ''' False and the flag keeps its previous value. The connection is closed through CerrarBD in
    ''' both cases.
    ''' </summary>
    Public Function Leer() As Boolean
        Dim dr As SqlClient.SqlDataReader
        Dim sql As String = " SELECT * FROM conUnidadNegocio "

        ' Each value embedded in SQL here and below has its single quotes doubled so it stays
        ' inside its string literal. For example, A'B becomes A''B.
        sql += "WHERE idunineg = '" + Replace(_codcen, "'", "''") + "'"

        If _codcen <> "" Then
            dr = Me._bd.obtenerDatos(sql)

            If dr.Read() Then
                _nomcen = dr.Item("descripcion")
                _coment = dr.Item("comentario")

                ' These columns may be NULL. A NULL leaves the property holding whatever value it
                ' had before instead of clearing it.
                If Not IsDBNull(dr.Item("ctacontable")) Then _ctacontable = dr.Item("ctacontable")
                If Not IsDBNull(dr.Item("activo")) Then _activo = dr.Item("activo")
                If Not IsDBNull(dr.Item("tipoAnalisis")) Then _tipoAnalisis = dr.Item("tipoAnalisis")
                If Not IsDBNull(dr.Item("Analisis")) Then _Analisis = dr.Item("Analisis")
                _isondatabase = True
                Leer = True
            Else
                _isondatabase = False
                Leer = False
            End If
            dr.Close()
        End If
        Me._bd.CerrarBD()
    End Function

    ''' <summary>
    ''' The flag becomes True only when EjecutarSQL returns True. After a failed INSERT the flag
    ''' stays False, so the next call tries the INSERT again.
    ''' </summary>
    Public Function Grabar() As Boolean
        Dim sn_error As Boolean
        Dim sql As String
        If _isondatabase Then
            sql = " UPDATE conUnidadNegocio "
            sql = sql + " SET    descripcion  = '" + Replace(Me._nomcen, "'", "''") + "'"
            sql = sql + "       ,comentario  = '" + Replace(Me._coment, "'", "''") + "'"
            sql = sql + "       ,ctacontable  = '" + Replace(Me._ctacontable, "'", "''") + "'"
            sql = sql + ",       activo = '" + Replace(Me._activo, "'", "''") + "'"
            sql = sql + ",      tipoanalisis = '" + Replace(Me._tipoAnalisis, "'", "''") + "'"
            sql = sql + ",       analisis = '" + Replace(Me._Analisis, "'", "''") + "'"
            ' login_id goes into logmod here. On insert it fills both loging and logmod, and on
            ' update fecmod is stamped by the server with GETDATE().
            sql = sql + "       ,logmod  = '" + Replace(login_id, "'", "''") + "'"
            sql = sql + "       ,fecmod  = GETDATE()"
            sql = sql + " WHERE  idunineg  = '" + Replace(Me._codcen, "'", "''") + "'"
        Else
            sql = " INSERT INTO conUnidadNegocio (idunineg "
            sql += "                   ,descripcion "
            sql += "                   ,comentario "
            sql += "                   ,ctacontable "
            sql += "                   ,activo" & ""
            sql += "                   ,tipoanalisis"
            sql += "                   ,analisis"
            sql += "                   ,loging "
            sql += "                   ,logmod "
            sql += ")"
            sql = sql + " VALUES ( '" + Replace(Me._codcen, "'", "''") + "'"
            sql = sql + "        ,'" + Replace(Me._nomcen, "'", "''") + "'"
            sql = sql + "        ,'" + Replace(Me._coment, "'", "''") + "'"
            sql = sql + "        ,'" + Replace(Me._ctacontable, "'", "''") + "'"
            sql = sql + "         ,'" + Replace(Me._activo, "'", "''") + "'"
            sql = sql + "         ,'" + Replace(Me._tipoAnalisis, "'", "''") + "'"
            sql = sql + "         ,'" + Replace(Me._Analisis, "'", "''") + "'"
            sql = sql + "        ,'" + Replace(login_id, "'", "''") + "'"
            sql = sql + "        ,'" + Replace(login_id, "'", "''") + "'"
            sql += " )"
        End If
        sn_error = Me._bd.EjecutarSQL(sql, , True)
        If sn_error = True Then
            Grabar = True
            Me._isondatabase = True
        Else
            Grabar = False
        End If
    End Function

    ''' <summary>
    ''' Deletes only when the row is known to exist, and the result reflects that flag rather than
    ''' the outcome of the DELETE. The flag is cleared on every path, so a following Grabar would
    ''' INSERT.
    ''' </summary>
    Public Function Borrar() As Boolean
        Borrar = False
        If _isondatabase = True Then
            Dim sql As String
            sql = " DELETE conUnidadNegocio "
            sql = sql + " WHERE  idunineg = '" + Replace(_codcen, "'", "''") + "'"
            Me._bd.EjecutarSQL(sql, , True)
            Borrar = True
        End If
        _isondatabase = False
    End Function

    Public Function Uso() As String
        Dim dr As SqlClient.SqlDataReader
        Dim sql As String
        Dim txt As String = ""
        ' The code is passed with a leading 0 added. For example, code 5 is sent as '05'.
        sql = "exec sp_conUnidadNegocio_uso " + "'0" + Replace(_codcen, "'", "''") + "'"
        dr = Me._bd.obtenerDatos(sql)
        Uso = ""
        ' Returns an empty string when there is no reader or no rows. Otherwise it returns one
        ' bulleted line, ending in CR/LF, for each count among TOTVEN, TOTCOT and TOTINV that is
        ' above zero.
        If IsNothing(dr) Then Exit Function


        If dr.HasRows Then

            If dr.Read Then
                If dr.Item("TOTVEN") > 0 Then txt += "* Sistema de Ventas" & vbCrLf

                If dr.Item("TOTCOT") > 0 Then txt += "* Cotizaciones" & vbCrLf
                If dr.Item("TOTINV") > 0 Then txt += "* Sistema de Inventario" & vbCrLf
            End If

        End If
        dr.Close()
        Uso = txt
        Return Uso
    End Function

    ''' <summary>
    ''' Rows are ordered by idunineg, with descripcion shown and idunineg used as the value. If the
    ''' dataset has no table, the combo is left untouched and the result stays False.
    ''' </summary>
    Public Function Carga_Combo(ByVal cmb As ComboBox) As Boolean
        Dim Ds As DataSet
        Dim sql As String
        sql = "SELECT idunineg,descripcion FROM [conUnidadNegocio] ORDER BY idunineg"
        Me._bd.SetSentencia(sql)
        Ds = Me._bd.ObtenerDataset
        If Ds.Tables.Count < 1 Then
            Exit Function
        End If

        With cmb
            .DataSource = Ds.Tables(0)
            .DisplayMember = "descripcion"
            .ValueMember = "idunineg"
        End With
        Carga_Combo = True
    End Function
End Class
