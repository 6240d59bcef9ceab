''' <summary>
''' Collects a reason text in TxtMotivo, where pressing Enter moves focus on like Tab; ButtonX1
''' closes the form.
''' </summary>
Public Class FrmGlosaMotivo
#Region "Variables Globales"
    Dim hora As Integer = 0
    Dim minuto As Integer = 0
    Dim segundo As Integer = 0
    Dim milisegundo As Integer = 0
    Dim oConexión As New ClsConexion
    Dim Documentos As ClsEncabezadoVentas
    Dim Parametros As ParametrosVen
#End Region

#Region "Eventos Formulario"

    Private Sub FrmCentralizacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        Me.Close()
    End Sub

    Private Sub TxtArchivo1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMotivo.KeyPress
        ' Chr(13) is the carriage return that Enter produces; sending "{TAB}" moves focus to the
        ' next control in tab order.
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
#End Region

End Class
