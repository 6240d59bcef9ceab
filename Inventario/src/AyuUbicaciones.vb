Imports Peldarex.MetodosComunes.mdlVariables
Public Class AyuUbicaciones
    Public CODBUS As String
    Dim unarticulo As Articulos

    ''' <summary>
    ''' Looks up the article whose code is taken from the form's Tag, so Tag must be set before the
    ''' form loads; a Nothing Tag makes ToString throw.
    ''' </summary>
    Private Sub ayuArticulo_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        unarticulo = New Articulos(StrCon)
        unarticulo.codbus = Me.Tag.ToString
        unarticulo.Leer(False)
        ' Copies the article's six location fields into the text boxes for display.
        txtubiinv1.Text = unarticulo.ubiinv1
        txtubiinv2.Text = unarticulo.ubiinv2
        txtUbiinv3.Text = unarticulo.ubiinv3
        txtubiinv4.Text = unarticulo.ubiinv4
        txtubiinv5.Text = unarticulo.ubiinv5
        txtubiinv6.Text = unarticulo.ubiinv6
    End Sub

    Private Sub AyuUbicaciones_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

#Region "Metodo dinamico"
    ''' <summary>
    ''' Catches Escape before the focused control gets it, so the form closes whichever control has
    ''' focus.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
                      ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Escape Then
            Me.Close()
            ' Returning True marks the key as handled.
            Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

End Class
