''' <summary>
''' Asks for a file to attach to offer 1, 2 or 3 of an article, titled from the public fields nomart
''' and oferta that the caller sets before showing the form, and closes once a file is chosen.
''' </summary>
Public Class AyuOfertas
    Public nomart As String
    Public oferta As Integer

    Private Sub AyuOfertas_Load(sender As Object, e As EventArgs) Handles Me.Load

        If Not validar_coneccion(Me.Text, Me.Name & " " & sender.ToString) Then
            Me.Close()
        End If

        ' Any other value of oferta keeps the designer title.
        If oferta = 1 Then
            Me.Text = String.Format("Adjuntar Archivos Oferta 1 de {0}", nomart)
        ElseIf oferta = 2 Then
            Me.Text = String.Format("Adjuntar Archivos Oferta 2 de {0}", nomart)
        ElseIf oferta = 3 Then
            Me.Text = String.Format("Adjuntar Archivos Oferta 3 de {0}", nomart)
        End If

    End Sub

    ' The chosen file stays in TextBoxX1 for the caller.
    Private Sub BtnArchivo1_Click(sender As Object, e As EventArgs) Handles BtnArchivo1.Click
        Using dlg As New OpenFileDialog
            If dlg.ShowDialog(Me) = DialogResult.OK Then TextBoxX1.Text = dlg.FileName : Close()
        End Using
    End Sub

End Class
