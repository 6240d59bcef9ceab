' Asks for the number of a sales document, proposes the next one, and hands the choice back
' through the shared folio variable. Load selects the ventas database, reads parameters and the
' document definition for the shared grupodoc and codigodoc, and fills the box. Accepting checks
' the entry against the final folio and against numbers already in use. Cancelling clears folio.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Validator
Imports System.Data.SqlClient

Public Class FrmNumeroDocto
    Private oConexion As New ClsConexion
    Private unEncabezado As ClsEncabezadoVentas
    Private parametros As ParametrosVen
    Private Documentos As ClsMDocumentos

    Private Sub FrmNumeroDocto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Tag
        Me.RibbonBar1.Text = Me.Tag
        Me.TopMost = True

        oConexion.BDD_("ventas")
        unEncabezado = New ClsEncabezadoVentas(StrCon)
        parametros = New ParametrosVen(StrCon)
        Documentos = New ClsMDocumentos(StrCon)
        parametros.Leer()


        Documentos.Grupo = grupodoc
        Documentos.coddoc = codigodoc

        Documentos.Leer()
        TxtNumDocto.Clear()
        BuscaCorrelativo()
        Button2.Focus()
    End Sub

    ''' <summary>
    ''' Proposes the last stored number plus one, so 150 gives 151, using UltimoDocto_suc when
    ''' folio_suc is 1 and UltimoDocto otherwise. Tag keeps the proposal so that a rejected entry
    ''' can be restored. If no last document is found, folio is cleared and the box stays empty.
    ''' </summary>
    Private Sub BuscaCorrelativo()
        unEncabezado.grudoc = grupodoc
        unEncabezado.coddoc = codigodoc
        If parametros.folio_suc = 1 Then
            If unEncabezado.UltimoDocto_suc() Then
                TxtNumDocto.Text = unEncabezado.numinv + 1
                TxtNumDocto.Tag = TxtNumDocto.Text
            Else
                folio = ""
            End If
        Else
            If unEncabezado.UltimoDocto Then
                TxtNumDocto.Text = unEncabezado.numinv + 1
                TxtNumDocto.Tag = TxtNumDocto.Text
            Else
                folio = ""
            End If
        End If

    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        ' Non-numeric input other than an empty box becomes 0 so CLng cannot throw. An unreadable
        ' final folio becomes 0, which rejects every positive number.
        If TxtNumDocto.Text <> "" AndAlso Not IsNumeric(TxtNumDocto.Text) Then
            TxtNumDocto.Text = 0
        End If

        If Not IsNumeric(Documentos.Folio) Then
            Documentos.Folio = 0
        End If

        ' With a final folio of 500, an entry of 501 is rejected and the proposal restored.
        ' TopMost is dropped while the message shows so the dialog cannot cover it.
        If TxtNumDocto.Text <> "" AndAlso CLng(TxtNumDocto.Text) > CLng(Documentos.Folio) Then
            Me.TopMost = False
            MessageBoxEx.Show("Folio supera el Folio Final definido")
            TxtNumDocto.Text = Me.TxtNumDocto.Tag
            Me.TopMost = True
            Button2.Focus()

        Else


            If TxtNumDocto.Text <> "" Then

                folio = TxtNumDocto.Text
                unEncabezado.grudoc = grupodoc
                unEncabezado.numinv = folio
                unEncabezado.coddoc = codigodoc
                ' A successful LeerCorrelativo means the number is taken, so the proposal is
                ' recomputed and folio cleared. Otherwise the dialog closes with folio holding the
                ' accepted number.
                If unEncabezado.LeerCorrelativo Then
                    Me.TopMost = False
                    Alerta_Msgbox("Folio en Uso", "Alerta")
                    Me.TopMost = True
                    Call BuscaCorrelativo()
                    TxtNumDocto.Focus()
                    folio = ""
                Else
                    Me.Close()
                End If

            Else
                ' An empty box closes the dialog without assigning folio.
                Me.Close()
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        numerodoc = codigodoc
        grupodoc = grupodoc
        If numerodoc <> "" And FrmDocumentos.Cmb_TipoDocto.SelectedIndex >= 0 Then
            ayuGuias.ShowDialog()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TxtNumDocto.Clear()
        folio = ""
        Me.Close()
    End Sub


End Class
