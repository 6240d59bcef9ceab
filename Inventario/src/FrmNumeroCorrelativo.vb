''' <summary>
''' Suggests the next document number for the type in codigodoc and leaves the accepted number in
''' folio. The suggestion comes from BuscaCorrelativo, and accepting checks it with Leer. A number
''' that already exists shows a message and a fresh suggestion instead of closing. sinCancelar must
''' be set before loading to disable cancelling.
''' </summary>
Public Class FrmNumeroCorrelativo
    Dim oConexion As New ClsConexion
    Dim unEncabezado As ClsEncabezado
    Dim parametros As ParametrosVen

    Public sinCancelar As Boolean = False

    Private Sub FrmNumeroDocto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TopMost = True
        unEncabezado = New ClsEncabezado(StrCon)

        Select Case codigodoc
            Case 1
                Text = "PARTE DE ENTRADA"
            Case 2
                Text = "CONSUMO"
            Case 3
                Text = "TRASPASO"
            Case 4
                Text = "RECEPCIÓN INTERNA"
            Case 6
                Text = "ORDEN DE COMPRA"
            Case 8
                Text = "SOLICITUD"
        End Select
        RibbonBar1.Text = Text

        TxtNumDocto.Clear()
        BuscaCorrelativo()
        TxtNumDocto.SelectAll()


        ' Without cancel, focus starts on accept.
        Button2.Enabled = Not sinCancelar

        If Not sinCancelar Then
            Button2.Focus()
        Else
            BtnAceptar.Focus()
        End If


    End Sub


    Sub BuscaCorrelativo()

        unEncabezado = New ClsEncabezado(StrCon)
        unEncabezado.coddoc = codigodoc

        If unEncabezado.UltimoDocto Then
            ' Last number "41" gives a suggested "42".
            TxtNumDocto.Text = CDbl(unEncabezado.numinv) + 1
            TxtNumDocto.Tag = TxtNumDocto.Text
        End If
        ' folio only gets a value when a number is accepted.
        folio = ""
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        If TxtNumDocto.Text <> "" Then
            folio = TxtNumDocto.Text

            unEncabezado.numinv = folio
            unEncabezado.coddoc = codigodoc

            If unEncabezado.Leer Then
                MsgBox("Documento Ya Existe", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Atención")
                BuscaCorrelativo()
                TxtNumDocto.Focus()
                ' folio is cleared again so an existing number is never returned.
                folio = ""
            Else
                Close()
            End If

        Else
            ' An empty box closes with folio empty, the same as cancelling.
            folio = TxtNumDocto.Text
            Close()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TxtNumDocto.Clear()
        folio = ""
        Close()
    End Sub
End Class
