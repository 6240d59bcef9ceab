Public Class FrmNumeroFactoring

    Private oConexion As New ClsConexion
    Private numFactoring As ClsComprobante
    Dim periodo As String

    Private Sub FrmNumeroFactoring_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.RibbonBar1.Text = "CORRELATIVO"
        numFactoring = New ClsComprobante(StrCon)
        Button2.Select()
        Button2.Focus()
    End Sub

    Private Sub BuscaCorrelativo()

    End Sub

    ''' <summary>
    ''' Empty or non-numeric text keeps the dialog open, and the number is returned without any range or
    ''' duplicate check.
    ''' </summary>
    Private Sub BtnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles BtnAceptar.Click
        retornoInteger = 0
        Try
            retornoInteger = CLng(TxtNumDocto.Text)
        Catch ex As InvalidCastException
            TxtNumDocto.Focus()
            Exit Sub
        End Try
        Me.Close()

    End Sub

    ''' <summary>
    ''' Cancel always returns 0.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        TxtNumDocto.Clear()
        retornoInteger = 0
        Me.Close()
    End Sub
End Class
