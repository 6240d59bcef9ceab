''' <summary>
''' Records whether the user ticked the option to skip this message, read from checkOmitir once the
''' dialog closes.
''' </summary>
Public Class FrmLoteNoExiste
    Public checkOmitir As Boolean
    Private Sub FrmNumeroDocto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TopMost = True
    End Sub
    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        ' checkOmitir is set only here, so closing the form another way leaves its earlier value.
        If ChkOmitirMsg.Checked Then
            checkOmitir = True
        Else
            checkOmitir = False

        End If
        Me.Close()
    End Sub
End Class
