''' <summary>
''' Shows a wait form whose circular indicator starts spinning when the form is built, after the
''' constructor executes a command that toggles its own checked state and caption. A timer adds two
''' per tick and executes another command once the value reaches the maximum.
''' </summary>
Public Class FrmWait

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ActivarProgresoSinFin.Execute()
        CircularProgress1.IsRunning = True

    End Sub

    Private Sub ActivarProgresoSinFin_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActivarProgresoSinFin.Executed
        ' Value is the checked state the command is about to take, so the caption reads "Stop"
        ' once it is checked.
        Dim Value As Boolean = Not Me.ActivarProgresoSinFin.Checked

        Me.ActivarProgresoSinFin.Checked = Not Me.ActivarProgresoSinFin.Checked

        If Value Then
            ActivarProgresoSinFin.Text = "Stop"
        Else
            ActivarProgresoSinFin.Text = "Start"
        End If
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.CircularProgress1.Value += 2
        If Me.CircularProgress1.Value >= Me.CircularProgress1.Maximum Then
            ProgresoDeEjecucion.Execute()
        End If

    End Sub

    Private Sub CircularProgress1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CircularProgress1.ValueChanged

        ' Every Value change keeps the indicator spinning.
        CircularProgress1.IsRunning = True

    End Sub

End Class
