' Windows form where the user chooses an output text file path for TxtArchivo1, either through the
' box's custom button or by pressing F4, each opening a save dialog filtered to .txt files.
' Pressing Enter in the box, and each dialog handler when it finishes, sends a Tab to move focus
' onward.
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Keyboard

Imports System.io
Imports PeldarexBaseDeDatos.ClsConexion

Public Class FrmGeneraArchivo
    Private hora As Integer = 0
    Private minuto As Integer = 0
    Private segundo As Integer = 0
    Private milisegundo As Integer = 0
    Private oConexión As New ClsConexion
    Dim Documentos As ClsEncabezadoVentas
    Dim Parametros As ParametrosVen

    Private Sub FrmCentralizacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Closes the form without using the chosen path.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Me.Close()
    End Sub

    Private Sub ButtonX2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtArchivo1.ButtonCustomClick

      
        Dim Guardar As New SaveFileDialog
        Guardar.Filter = "Archivos TXT (*.txt)|*.txt|Todos los Archivos(*.*)|*.*"
        Guardar.FilterIndex = 1
        Guardar.FileName = Guardar.FileName.Replace("/", "")
        ' Only an OK result overwrites the box, so cancelling keeps the previous path.
        If Guardar.ShowDialog() = DialogResult.OK Then
            TxtArchivo1.Text = Guardar.FileName
        End If


        ' The Tab is sent whatever the dialog returned, so focus always leaves the box.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtArchivo1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtArchivo1.KeyUp

        ' F4 opens the same dialog as the custom button but starts in Parametros.directorio1.
        If e.KeyCode = Keys.F4 Then
            Dim Guardar As New SaveFileDialog

            Guardar.InitialDirectory = Parametros.directorio1
            Guardar.Filter = "Archivos TXT (*.txt)|*.txt|Todos los Archivos(*.*)|*.*"
            Guardar.FilterIndex = 1
            If Guardar.ShowDialog() = DialogResult.OK Then
                TxtArchivo1.Text = Guardar.FileName
            End If

            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtArchivo1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtArchivo1.KeyPress
        ' Chr(13) is Enter; turning it into Tab makes Enter advance focus like the dialog
        ' handlers.
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
