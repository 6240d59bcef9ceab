' Keeps one row of the InvUnidadMedida table (code, name and abbreviation) and reads, writes and
' deletes it through a BD helper built from a connection string. Leer sets a private flag
' recording whether the row keyed by coduni exists. Grabar issues an UPDATE when the flag is set
' and an INSERT otherwise, and Borrar deletes only when the flag is set. Uso lists the subsystems
' that reference the code, and Carga_Combo binds all units to a combo box.
Imports PrixusUtiles.BD

Public Class Unidades
    Private _coduni As String
    Private _nomuni As String
    Private _abruni As String
    Private _bd As BD
    ''' <summary>
    ''' The flag starts False, so a new object's first Grabar inserts unless Leer has found the row.
    ''' </summary>
    Private _isondatabase As Boolean

    Sub New(ByVal strCon As String)
        Me._bd = New BD(strCon)
    End Sub

    Public Property coduni() As String
        Get
            Return _coduni
        End Get
        Set(ByVal Value As String)
            _coduni = Value
        End Set
    End Property
    Public Property abruni() As String
        Get
            Return _abruni
        End Get
        Set(ByVal Value As String)
            _abruni = Value
        End Set
    End Property

    Public Property nomuni() As String
        Get
            Return _nomuni
        End Get
        Set(ByVal Value As String)
            _nomuni = Value
        End Set
    End Property

    ''' <summary>
    ''' The query runs even when coduni is empty. The method returns True and sets the flag only if
    ''' a row is read, then closes the reader and the connection.
    ''' </summary>
    Public Function Leer() As Boolean
        Dim dr As SqlClient.SqlDataReader
        Dim sql As String = " SELECT * FROM InvUnidadMedida "

        sql += "WHERE coduni = '" + Replace(_coduni, "'", "''") + "'"
        dr = Me._bd.obtenerDatos(sql)
        If dr.Read() Then
            _nomuni = dr.Item("nomuni")
            _abruni = dr.Item("abruni")
            _isondatabase = True
            Leer = True
        Else
            _isondatabase = False
            Leer = False
        End If
        dr.Close()
        Me._bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Returns True and sets the flag on every call regardless of what EjecutarSQL reports, so a
    ''' second call always issues an UPDATE.
    ''' </summary>
    Public Function Grabar() As Boolean
        Dim sql As String
        If _isondatabase Then
            sql = " UPDATE InvUnidadMedida "
            sql = sql + " SET    nomuni      = '" + Replace(Me._nomuni, "'", "''") + "'"
            sql = sql + "        ,abruni      = '" + Replace(Me._abruni, "'", "''") + "'"
            sql = sql + " WHERE  coduni = '" + Replace(Me._coduni, "'", "''") + "'"

        Else
            sql = " INSERT INTO InvUnidadMedida (coduni, "
            sql += "                      nomuni, "
            sql += "                      abruni"
            sql += ")"
            sql = sql + " VALUES ( '" + Replace(Me._coduni, "'", "''") + "'"
            sql = sql + "         ,'" + Replace(Me._nomuni, "'", "''") + "'"
            sql = sql + "         ,'" + Replace(Me._abruni, "'", "''") + "'"
            sql += " )"
        End If
        Me._bd.EjecutarSQL(sql, , True)
        Me._isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' The flag is cleared on every path. The method returns True only when the flag was already
    ''' set before the delete.
    ''' </summary>
    Public Function Borrar() As Boolean
        Borrar = False
        If _isondatabase = True Then
            Dim sql As String
            sql = " DELETE InvUnidadMedida "
            sql = sql + " WHERE  coduni = '" + Replace(_coduni, "'", "''") + "'"
            Me._bd.EjecutarSQL(sql, , True)
            Borrar = True
        End If
        _isondatabase = False
    End Function

    Public Function Uso(ByVal codcon As Integer) As String
        Dim dr As SqlClient.SqlDataReader
        Dim sql As String
        Dim txt As String = ""
        ' The unit code is passed with a leading 0. For example, code KG is sent as '0KG'. The
        ' result is empty, or one line for each subsystem whose count is positive.
        sql = "exec sp_InvUnidad_uso " + "'0" + Replace(_coduni, "'", "''") + "'"
        dr = Me._bd.obtenerDatos(sql)
        Uso = ""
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
    ''' Any exception makes the result False, and so does a dataset with no table. Rows keep the
    ''' order the query returns them in, with nomuni shown and coduni used as the value.
    ''' </summary>
    Public Function Carga_Combo(ByVal cmb As ComboBox) As Boolean
        Try
            Dim ds As DataSet
            Dim sql As String = ""


            sql += " SELECT * FROM InvUnidadMedida "
            Me._bd.SetSentencia(sql)
            ds = Me._bd.ObtenerDataset
            If ds.Tables.Count < 1 Then
                Exit Function
            End If
            With cmb
                .DataSource = ds.Tables(0)
                .DisplayMember = "nomuni"
                .ValueMember = "coduni"
            End With
            Carga_Combo = True
        Catch ex As Exception
            Carga_Combo = False
        End Try
    End Function
End Class
