' Shows a progress window for a save. Callers pass a maximum and a current value to
' Estado_Grabacion, which stores both in fields and applies them to the bar. Calls from other
' threads are re-run on the bar's thread through Invoke. Failures are logged instead of thrown.
Imports System.Threading
Public Class Grabando
    Dim TRD As Thread
    Dim maximun As Integer
    Dim valor As Integer
    Delegate Sub Setestadobarra(ByVal progresobarra As Integer)
    Public Sub Estado_Grabacion(ByVal maxvalue As Integer, ByVal value As Integer)
        maximun = maxvalue
        valor = value
        cargar_barra()
    End Sub
    Private Sub cargar_barra()
        Call progreso_barra(valor)
    End Sub

    Private Sub progreso_barra(ByVal progresobarra As Integer)
        Try
            If barra.InvokeRequired Then
                Dim de As New Setestadobarra(AddressOf progreso_barra)
                barra.Invoke(de, New Object() {progresobarra})
            Else
                Me.Show()
                barra.Maximum = maximun
                barra.Value = progresobarra
                ' With a maximum of 10, setting the value to 9 closes the form, so the step just
                ' before the maximum ends the display.
                If barra.Value + 1 = barra.Maximum Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "progreso_barra"), ex.Message, False, MessageBoxIcon.Exclamation, "Error en Sensor BD", True)
        End Try

    End Sub
    
    Private Sub Grabando_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Runs the bar update on a background thread with the stored value, so that update
            ' goes through the Invoke path.
            TRD = New Thread(AddressOf cargar_barra)
            TRD.IsBackground = True
            TRD.Start()
            TRD.Priority = ThreadPriority.Normal
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Trhead"), ex.Message, False, MessageBoxIcon.Exclamation, "Error en Sensor BD", True)
        End Try
    End Sub
End Class
