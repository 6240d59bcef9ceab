' Loads a price-list combo box when the form opens, and leaves Tag set to 1 only when Button1
' closes the form. The combo is filled by a UNION query that puts a code-0 'TODAS' row beside the
' range price lists, showing nomlis and keeping codlis as the value.
#Region "Imports ... "
Imports System.Data
Imports System.Data.SqlClient
#End Region

Public Class Frm_AgregaListaPrecio

#Region "Variables"
    Dim Ini As CIniClass
#End Region

#Region "Sun ... "
    Private Sub Frm_Impresoras_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call CargaListaPrecio()
    End Sub
#End Region

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Tag marks acceptance; closing through Button2 or the window leaves Tag unchanged.
        Me.Tag = 1
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

#Region "Funciones ... "
    Private Sub CargaListaPrecio()
        Dim SQL As String

        SQL = "SELECT "
        SQL &= "  0 AS codlis,'TODAS' as nomlis "
        SQL &= " UNION "
        SQL &= " SELECT codlis,nomlis FROM  invListaEncabezadoRango "
        Try

            Using Cn As New SqlConnection(StrCon)
                Cn.Open()
                Dim Da = New SqlDataAdapter(SQL, Cn)
                Dim Dt As New DataTable("ListaEncabezado")
                Da.Fill(Dt)
                With Me.CmbCodlis
                    .DataSource = Dt
                    .DisplayMember = "nomlis"
                    .ValueMember = "codlis"
                End With
                ' Selects the first row only when the query returned any.
                If CmbCodlis.Items.Count > 0 Then CmbCodlis.SelectedIndex = 0
            End Using

        Catch ex As Exception
            ' Failures while connecting, querying or binding go to Log with the message and stack
            ' trace, and the form still opens.
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "al cargar combo" & ex.Message), Me.Name & " " & ex.StackTrace.ToString, True, MessageBoxIcon.Exclamation, "Alerta", True)
        End Try
    End Sub

#End Region

End Class
