''' <summary>
''' Shows and activates the form when it loads, and sets Label1's wait message only while the form
''' is closing.
''' </summary>
Public Class FrmWait3

    Private Sub FrmWait3_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Show()
        Me.Activate()
    End Sub

    Private Sub FrmWait3_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Label1.Text = "Generando Reporte, Espere un Momento..."
    End Sub
End Class
