' Lists the installed printers in a combo box when the form loads and, on the button click, hands
' the chosen name back to the caller through the form's Tag. When the checkbox is ticked, the name
' is also saved to the INI file under DEFAULT/IMPRESORA and copied into default_printer.
Imports System.Drawing.Printing
Public Class FrmImpresoras
    Dim Ini As CIniClass
    Private Sub Frm_Impresoras_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strImp As String
        Dim counter As Integer

        Try

            ' Any exception while listing printers is swallowed, which can leave the list empty or
            ' only partly filled.
            For counter = 0 To PrinterSettings.InstalledPrinters.Count - 1
                strImp = PrinterSettings.InstalledPrinters(counter)
                ComboBox1.Items.Add(strImp)
            Next

        Catch ex As Exception
            ' Error trapping
        End Try
    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If ComboBox1.SelectedItem <> "" Then
            Me.Tag = ComboBox1.SelectedItem
            If CheckBox1.Checked = True Then
                Ini = New CIniClass
                Ini.Archivo = dirini
                Ini.GrabaIni("DEFAULT", "IMPRESORA", ComboBox1.SelectedItem.ToString.Trim)
                default_printer = ComboBox1.SelectedItem.ToString.Trim
            End If
        Else
            ' An empty Tag tells the caller that no printer was chosen.
            Me.Tag = ""
        End If
        Me.Close()
    End Sub
End Class
