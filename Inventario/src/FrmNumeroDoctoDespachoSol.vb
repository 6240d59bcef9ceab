''' <summary>
''' Shows a dialog that proposes a document number and checks it before the caller goes on. On load
''' it reads a string array from Tag, sets up the sales and inventory header objects and fills the
''' text box with the next correlative. Accept looks the typed number up among the existing headers.
''' If it is taken, it proposes the correlative again. Otherwise it hands the number back through
''' the shared retornoInteger, which cancel leaves at zero.
''' </summary>
Public Class FrmNumeroDoctoDespachoSol
    Private parametrosven As ParametrosVen
    Private unEncabezadoVen As ClsEncabezadoVentas
    Private unEncabezadoInv As ClsEncabezado
    Private Documentos As ClsMDocumentos
    Dim tipo As Integer
    Private Sub FrmNumeroDocto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim datos(2) As String
        ' Tag must hold at least three strings: datos(0) is the type (1 selects sales headers,
        ' anything else inventory), datos(1) is the group and datos(2) is the document code; this
        ' cast replaces the array declared above.
        datos = CType(Me.Tag, String())

        CheckBoxX1.Checked = False
        parametrosven = New ParametrosVen(StrCon)
        parametrosven.Leer()
        unEncabezadoVen = New ClsEncabezadoVentas(StrCon)
        unEncabezadoInv = New ClsEncabezado(StrCon)
        Documentos = New ClsMDocumentos(StrCon)
        tipo = CInt(datos(0))
        unEncabezadoVen.grudoc = datos(1)
        unEncabezadoVen.coddoc = datos(2)
        unEncabezadoInv.coddoc = CStr(2)
        Documentos.Grupo = datos(1)
        Documentos.coddoc = datos(2)
        Documentos.Leer()
        TxtNumDocto.Clear()
        ' BuscaCorrelativo reads tipo and the header fields set above, so it must run after them.
        BuscaCorrelativo()
        Button2.Focus()
        RibbonBar1.Text = Me.Text

    End Sub

    Private Sub cargarDocumentos()

    End Sub

    Private Sub BuscaCorrelativo()

        If tipo = 1 Then
            If codigosuc = "" Then
                If CBool(parametrosven.default_sucursal) Then
                    codigosuc = parametrosven.default_sucursal

                End If
            End If
            ' A folio_suc of 1 selects per-branch numbering through UltimoDocto_suc; any other
            ' value uses the last document overall. For example, a last numinv of "120" proposes
            ' "121", and Tag keeps that proposal.
            If CDbl(parametrosven.folio_suc) = 1 Then
                If unEncabezadoVen.UltimoDocto_suc Then
                    TxtNumDocto.Text = CStr(CDbl(unEncabezadoVen.numinv) + 1)
                    TxtNumDocto.Tag = TxtNumDocto.Text
                Else
                    ' When no previous document is found, the text box keeps its current contents
                    ' and the shared folio is emptied.
                    folio = ""
                End If
            Else
                If unEncabezadoVen.UltimoDocto Then
                    TxtNumDocto.Text = CStr(CDbl(unEncabezadoVen.numinv) + 1)
                    TxtNumDocto.Tag = TxtNumDocto.Text
                Else
                    folio = ""
                End If
            End If

        Else
            If unEncabezadoInv.UltimoDocto Then
                TxtNumDocto.Text = CStr(CDbl(unEncabezadoInv.numinv) + 1)
            End If
        End If
    End Sub


    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        retornoInteger = 0
        abrirdoc = CheckBoxX1.Checked
        ' Empty text passes this check and closes the dialog with retornoInteger still 0, while
        ' non-numeric text keeps the dialog open.
        If TxtNumDocto.Text <> "" AndAlso Not IsNumeric(TxtNumDocto.Text) Then TxtNumDocto.Focus() : Exit Sub
        If tipo = 1 Then
            If TxtNumDocto.Text <> "" Then

                unEncabezadoVen.numinv = TxtNumDocto.Text

                ' The code switches from datos(2) to the shared codigodoc just before the lookup,
                ' so Leer searches under that code.
                unEncabezadoVen.coddoc = codigodoc

                ' Leer returning True means a header with this number already exists, so the
                ' number is rejected and a fresh correlative is proposed; TopMost is dropped so
                ' the alert can appear above the form.
                If unEncabezadoVen.Leer() Then
                    Me.TopMost = False
                    Alerta_Msgbox("Folio en Uso", "Alerta")
                    Me.TopMost = True
                    BuscaCorrelativo()

                    TxtNumDocto.Focus()

                Else

                    retornoInteger = CLng(TxtNumDocto.Text)
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        Else
            If TxtNumDocto.Text <> "" Then

                unEncabezadoInv.numinv = TxtNumDocto.Text

                If unEncabezadoInv.Leer Then
                    Me.TopMost = False
                    Alerta_Msgbox("Folio en Uso", "Alerta")
                    Me.TopMost = True
                    BuscaCorrelativo()

                    TxtNumDocto.Focus()

                Else

                    retornoInteger = CLng(TxtNumDocto.Text)
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        TxtNumDocto.Clear()
        retornoInteger = 0
        ' Cancel also resets the shared codigodoc to "0", which accept never does.
        codigodoc = CStr(0)
        Me.Close()

    End Sub

    Private Sub Cmb_TipoDocto_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub
End Class
