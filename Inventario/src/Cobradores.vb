''' <summary>
''' Collector of the collections system (CobCobradores): code and name. The name goes into the
''' references of the electronic-document files.
''' </summary>
Public Class Cobradores
    Private ReadOnly _con As String

    Public Property codcob As Integer
    Public Property nomcob As String = ""

    Public Sub New(strCon As String)
        _con = strCon
    End Sub

    ''' <summary>
    ''' Reads collector codigo; a negative codigo reads the one already in codcob (ClsAcepta sets
    ''' codcob and calls Leer(-1)). False when it does not exist, and nomcob is then "".
    ''' </summary>
    Public Function Leer(codigo As Integer) As Boolean
        If codigo >= 0 Then codcob = codigo
        nomcob = ""
        Try
            Dim v As Object = SqlValor(_con, "SELECT nomcob FROM CobCobradores WHERE codcob = @codcob", "@codcob", codcob)
            If v Is Nothing Then Return False
            nomcob = v.ToString.Trim
            Return True
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Cobrador " & ex.Message, ex.StackTrace)
            Return False
        End Try
    End Function
End Class
