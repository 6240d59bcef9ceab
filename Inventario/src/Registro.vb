Imports System.Data.SqlClient
''' <summary>
''' The company record of rutempresa (sp_Registro_Sel), with the branch (priSucursales) and comuna
''' (PriComuna) that the electronic-document files print.
''' </summary>
Public Class Registro
    Private _bd As BD
    Public rutemp As Integer
    Public digemp As String
    Public empresa As String
    Public nombrefantasia As String
    Public giremp As String
    Public emaemp As String
    Public ciudad As String
    Public comemp As Integer
    Public comuna As String
    Public codact As Integer
    Public oficina_sii As String
    Public fecha_resol As String
    Public numero_resol As Integer
    Public rut_firmante As String
    Public codsuc As String = "0"
    Public dirsuc As String
    Public comsuc As Integer
    Public codigosii As String

    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    Private Shared Function Texto(ByVal valor As Object) As String
        If IsDBNull(valor) Then Return ""
        Return Trim(CStr(valor))
    End Function

    ''' <summary>
    ''' Fills the public fields from the first row returned for rutempresa, and returns False with
    ''' the fields unchanged when there is none. Call this before Leer_Sucursal, because it sets
    ''' dirsuc and comsuc to the company address and comuna, and a branch read then overwrites them.
    ''' </summary>
    Public Function Leer() As Boolean
        Dim dt As New DataTable
        Using cnx As New SqlConnection(StrCon)
            Dim da As New SqlDataAdapter("exec sp_Registro_Sel @RutEmpresa", cnx)
            ' A rutempresa of Nothing is sent as "".
            da.SelectCommand.Parameters.AddWithValue("@RutEmpresa", If(rutempresa, ""))
            da.Fill(dt)
        End Using
        If dt.Rows.Count = 0 Then Return False
        Dim dr As DataRow = dt.Rows(0)
        ' Val turns the "" from a NULL column into 0, and reads only leading digits, so "12abc"
        ' gives 12.
        rutemp = Val(Texto(dr("rutemp")))
        digemp = Texto(dr("digemp"))
        empresa = Texto(dr("empresa"))
        nombrefantasia = Texto(dr("nombre_fantasia"))
        giremp = Texto(dr("giremp"))
        emaemp = Texto(dr("emaemp"))
        ciudad = Texto(dr("ciudad"))
        comemp = Val(Texto(dr("idcomuna")))
        comuna = Texto(dr("Comuna"))
        codact = Val(Texto(dr("codigo_actividad")))
        oficina_sii = Texto(dr("oficina_sii"))
        fecha_resol = Texto(dr("fecha_resol"))
        numero_resol = Val(Texto(dr("numero_resol")))
        rut_firmante = Texto(dr("rut_firmante"))
        dirsuc = Texto(dr("diremp"))
        ' The branch comuna starts as the company comuna, so it stays that way when Leer_Sucursal
        ' finds no row.
        comsuc = comemp
        Return True
    End Function

    ''' <summary>
    ''' Reads branch codsuc, or branch codigo when it is not 0, over the company address.
    ''' </summary>
    Public Function Leer_Sucursal(ByVal codigo As Integer) As Boolean
        ' A nonzero codigo is kept in codsuc, for example 5 becomes "5", so later calls with 0
        ' read that same branch.
        If codigo <> 0 Then codsuc = codigo
        Dim dt As New DataTable
        Using cnx As New SqlConnection(StrCon)
            Dim da As New SqlDataAdapter("SELECT dirsuc, comsuc, codigosii FROM priSucursales WHERE codsuc = @codsuc", cnx)
            da.SelectCommand.Parameters.AddWithValue("@codsuc", Val(codsuc))
            da.Fill(dt)
        End Using
        ' With no matching branch, dirsuc and comsuc keep what Leer set.
        If dt.Rows.Count = 0 Then Return False
        dirsuc = Texto(dt.Rows(0)("dirsuc"))
        comsuc = Val(Texto(dt.Rows(0)("comsuc")))
        codigosii = Texto(dt.Rows(0)("codigosii"))
        Return True
    End Function

    ''' <summary>
    ''' Name of comuna comemp.
    ''' </summary>
    Public Function leer_comuna() As Boolean
        ' Looks up comemp, not comsuc, and overwrites comuna only when a value comes back.
        Using cnx As New SqlConnection(StrCon)
            Dim cmd As New SqlCommand("SELECT descripcion FROM PriComuna WHERE IdComuna = @id", cnx)
            cmd.Parameters.AddWithValue("@id", comemp)
            cnx.Open()
            Dim r As Object = cmd.ExecuteScalar()
            ' ExecuteScalar gives Nothing when there is no row and DBNull when the column is NULL,
            ' and both return False.
            If r Is Nothing OrElse IsDBNull(r) Then Return False
            comuna = Trim(CStr(r))
        End Using
        Return True
    End Function

End Class
