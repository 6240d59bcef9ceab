''' <summary>
''' Form whose load handler is empty, so opening it runs no setup.
''' </summary>
Public Class FrmConteo

    Private Sub FrmConteo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
