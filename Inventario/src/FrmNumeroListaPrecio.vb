#Region "Imports... "
Imports DevComponents.DotNetBar.Bar
Imports DevComponents.DotNetBar


#End Region

Public Class FrmNumeroListaPrecio
    Private unEncabezado As ClsEncabezado
    Private parametros As ParametrosVen
    Private ListaPrecio As ClsListaPrecio

#Region "Sub ... "
    Private Sub FrmNumeroDocto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListaPrecio = New ClsListaPrecio(StrCon)
    End Sub

#End Region

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click

        ' Codes that are not a whole number above zero are ignored; the dialog stays open.
        Dim numero As Integer
        If Integer.TryParse(Txt_Codigo.Text, numero) AndAlso numero > 0 Then
            ListaPrecio.codigo = Txt_Codigo.Text
            ' A code is in use when a list of either kind holds it: by ranges or simple.
            If ListaPrecio.Leer_Encabezado_Rango OrElse SqlValor(StrCon, "SELECT codlis FROM VenListaEncabezado WHERE codlis = @codlis", "@codlis", numero) IsNot Nothing Then
                ' The form is TopMost; it steps down so the alert is not hidden behind it.
                TopMost = False
                Alerta_Msgbox("Codigo se encuentra en Uso", "Alerta")
                TopMost = True
                Txt_Codigo.Text = 0
                Txt_Codigo.Select()
            Else
                folio = Txt_Codigo.Text
                Me.Close()
            End If
        End If
       
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Txt_Codigo.Clear()
        ' An empty folio means no code was accepted.
        folio = ""
        Me.Close()
    End Sub
End Class
