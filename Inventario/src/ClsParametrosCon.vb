''' <summary>
''' Accounting parameters (conParametros): the number of digits of the class, subclass and account
''' parts of an account code. ayuPlandeCuentaItem pads each part to these lengths.
''' </summary>
Public Class ClsParametrosCon
    Private ReadOnly _con As String

    Public Property Largo_cla As Integer = 2
    Public Property Largo_sub As Integer = 2
    Public Property Largo_cta As Integer = 3

    Public Sub New(strCon As String)
        _con = strCon
    End Sub

    ''' <summary>
    ''' Reads the first parameters row. Without one (or on error) the lengths keep their defaults
    ''' 2, 2 and 3, which give codes such as 1-02-03-045.
    ''' </summary>
    Public Function Leer() As Boolean
        Try
            Dim t As DataTable = SqlTabla(_con, "SELECT TOP 1 largo_cla, largo_sub, largo_cta FROM conParametros")
            If t.Rows.Count = 0 Then Return False
            Dim r As DataRow = t.Rows(0)
            If Num(r("largo_cla")) > 0 Then Largo_cla = CInt(Num(r("largo_cla")))
            If Num(r("largo_sub")) > 0 Then Largo_sub = CInt(Num(r("largo_sub")))
            If Num(r("largo_cta")) > 0 Then Largo_cta = CInt(Num(r("largo_cta")))
            Return True
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Parámetros de Contabilidad " & ex.Message, ex.StackTrace)
            Return False
        End Try
    End Function
End Class
