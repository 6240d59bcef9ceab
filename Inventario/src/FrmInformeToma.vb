' Lets the user pick a warehouse and a date, then sets the shared codToma, bodegaToma and
' fechaToma values and calls Informe with 15. On load the form is fixed in size and its combo is
' bound to the rows of InvBodega.
Imports System.Data.SqlClient
Public Class FrmInformeToma


    Private Sub ButtonX1_Click(sender As System.Object, e As System.EventArgs) Handles ButtonX1.Click
        ' codToma is reset to zero, bodegaToma takes the combo's codbod value, and only the date
        ' part of the picker is kept.
        codToma = 0 : bodegaToma = CInt(CmbCodbod.SelectedValue) : fechaToma = dtpFecdoc.Value.Date
        Informe(15, 0, Me)
    End Sub

    Private Sub FrmInformeToma_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.MinimumSize = New System.Drawing.Size(300, 112)
        ' Equal minimum and maximum sizes keep the form fixed at 300 by 112.
        Me.MaximumSize = New System.Drawing.Size(300, 112)
        Call CargaBodegas()
        ' Skipped when the warehouse query returned no rows or failed, since the combo then has no
        ' item at index 0.
        If Me.CmbCodbod.Items.Count > 0 Then
            Me.CmbCodbod.SelectedIndex = 0
        End If
    End Sub
    Private Sub CargaBodegas()
        Dim StrSQL As String = "SELECT codbod,nombod FROM InvBodega ORDER BY codbod"
        Try
            Using CN As New SqlConnection(StrCon)
                CN.Open()
                Dim da As New SqlDataAdapter(StrSQL, CN)
                Dim dt As New DataTable("Bodega")
                da.Fill(dt)
                With Me.CmbCodbod
                    ' The combo shows nombod while SelectedValue returns codbod, ordered by
                    ' codbod.
                    .DataSource = dt
                    .DisplayMember = "nombod"
                    .ValueMember = "codbod"
                End With
            End Using
        Catch ex As Exception
            ' On failure the message and stack trace go to Log, and the combo stays unbound.
            Call Log(dirdellog, String.Format("ERROR – ‘{0}’", "al cargar combo" + ex.Message), Me.Name + " " + ex.StackTrace.ToString, True, MessageBoxIcon.Exclamation, "Alerta", True)
        End Try
    End Sub

End Class
