' Modal dialog that asks for a numeric adjustment and a mode, then hands them to the caller
' through Tag: a string array holding "1" or "2" from the checkbox and the entered value as text,
' or Nothing when cancelled.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.SuperGrid

Public Class FrmReajusteLista

    Private row As String
    Private porcdescuento, descuento, canalt, pretot As String
    Private unCentro As UniNeg
    Private unImpAdi As ClsImpuestos
    Private unanalisis As AnalisisVenta
    Dim maximo_descuento As Double
    Public dr As DataRow

    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        ' A Nothing Tag tells the caller the dialog was cancelled.
        Tag = Nothing
        Close()
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        ' Only slots 0 and 1 are filled; slot 2 stays Nothing.
        Dim paramets(2) As String
        paramets(0) = IIf(CheckBoxX1.Checked, "1", "2")
        paramets(1) = TxtValor.Value.ToString
        Tag = paramets
        Close()
    End Sub

    Private Sub FrmReajusteLista_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each load starts the value at 0.
        TxtValor.Value = 0
        TxtValor.Focus()
    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor.KeyPress
        If e.KeyChar = ChrW(System.Windows.Forms.Keys.Enter) Then
            ' Enter is consumed and replaced by a Tab, so focus moves to the next control.
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
