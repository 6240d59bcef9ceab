''' <summary>
''' Price lists over the class ClsListaPrecio, of two kinds (Tipo). By quantity range
''' (InvListaEncabezadoRango / invListaDetalleRango): each article of a list has up to seven ranges,
''' "from quantity" Rf1..Rf7 with its price Valor1..Valor7. Simple (VenListaEncabezado /
''' VenListaDetalle, the lists a sales document offers): one price per article, kept in Valor1.
''' Nuevo asks for the code in FrmNumeroListaPrecio (the next folio proposed, a code no list of
''' either kind holds), Buscar through ayuListaPrecio (Tag 1 when Tipo is simple: it lists every
''' list), and the list read shows in its own kind. Grabar writes the header (Grabar_Rango / Grabar) and every line
''' (Grabar_Detalle_Rango / Grabar_Detalle), then drops the lines left at zero (LimpiaLista in a range
''' list). Cargar Artículos adds every article with zeros; Agregar Artículo sets an article's price in
''' one list or in all of them (Frm_AgregaListaPrecio, ActualizaPrecio); Reajustar raises every price
''' by a percentage or an amount (FrmReajusteLista). Imprimir is report 004 (Informe 25).
''' </summary>
Public Class FrmListaPrecios
    Inherits FrmMaestroBase

    Friend txtCodlis, txtNomlis As TextBox
    Friend dtpFecini, dtpFecfin As DateTimePicker
    Friend WithEvents CmbTipo As ComboBox
    Friend WithEvents dgvLista As DataGridView
    Friend WithEvents BtnCargar, BtnAgregar, BtnReajustar As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmListaPrecios"
        Me.Text = "Listas de Precios"
        txtCodlis = Texto("txtCodlis", 80)
        txtCodlis.ReadOnly = True
        txtNomlis = Texto("txtNomlis", 300, 100)
        dtpFecini = New DateTimePicker With {.Name = "dtpFecini", .Width = 110, .Format = DateTimePickerFormat.Short}
        dtpFecfin = New DateTimePicker With {.Name = "dtpFecfin", .Width = 110, .Format = DateTimePickerFormat.Short}
        CmbTipo = New ComboBox With {.Name = "CmbTipo", .Width = 120, .DropDownStyle = ComboBoxStyle.DropDownList}
        CmbTipo.Items.AddRange({"POR RANGO", "SIMPLE"})
        Fila("Código", txtCodlis)
        Fila("Tipo", CmbTipo)
        Fila("Nombre", txtNomlis)
        Fila("Vigencia desde / hasta", dtpFecini, dtpFecfin)
        BtnCargar = New Button With {.Name = "BtnCargar", .Text = "Cargar Artículos", .Size = New Size(120, 25)}
        BtnAgregar = New Button With {.Name = "BtnAgregar", .Text = "Agregar Artículo", .Size = New Size(120, 25)}
        BtnReajustar = New Button With {.Name = "BtnReajustar", .Text = "Reajustar", .Size = New Size(100, 25)}
        Fila("", BtnCargar, BtnAgregar, BtnReajustar)
        dgvLista = New DataGridView With {.Name = "dgvLista", .Size = New Size(1185, 400), .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.CellSelect,
            .AlternatingRowsDefaultCellStyle = New DataGridViewCellStyle With {.BackColor = Color.Beige}}
        dgvLista.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "codbus", .HeaderText = "Código", .Width = 100, .ReadOnly = True})
        dgvLista.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "nomart", .HeaderText = "Descripción", .Width = 170, .ReadOnly = True})
        For i As Integer = 1 To 7
            Columna("Rf" & i, "Desde " & i, 58, "#,##0")
            Columna("Valor" & i, "Precio " & i, 72, "#,##0.####")
        Next
        Bloque(dgvLista)
        Ajustar()
        CmbTipo.SelectedIndex = 0
    End Sub

    ''' <summary>True when the list shown is a simple one (one price per article).</summary>
    Private ReadOnly Property Simple As Boolean
        Get
            Return CmbTipo.SelectedIndex = 1
        End Get
    End Property

    ''' <summary>A simple list shows only the first price, as "Precio".</summary>
    Private Sub CmbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipo.SelectedIndexChanged
        For i As Integer = 1 To 7
            dgvLista.Columns("Rf" & i).Visible = Not Simple
            dgvLista.Columns("Valor" & i).Visible = Not Simple OrElse i = 1
        Next
        dgvLista.Columns("Valor1").HeaderText = If(Simple, "Precio", "Precio 1")
    End Sub

    Private Sub Columna(nombre As String, titulo As String, ancho As Integer, formato As String)
        Dim c As New DataGridViewTextBoxColumn With {.Name = nombre, .HeaderText = titulo, .Width = ancho, .ValueType = GetType(Decimal)}
        c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        c.DefaultCellStyle.Format = formato
        dgvLista.Columns.Add(c)
    End Sub

    Private Sub FrmListaPrecios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Limpiar()
    End Sub

    Private Sub Limpiar()
        esNuevo = True
        CmbTipo.Enabled = True
        LimpiarTextos()
        dtpFecini.Value = Date.Today
        dtpFecfin.Value = New Date(Date.Today.Year, 12, 31)
        dgvLista.Rows.Clear()
    End Sub

    Private Shared Function Dec(v As Object) As Decimal
        If v Is Nothing OrElse IsDBNull(v) OrElse Not IsNumeric(v) Then Return 0
        Return CDec(v)
    End Function

#Region "Líneas"
    ''' <summary>The line of the article, added with zeros when the list does not have it yet.</summary>
    Public Function Linea(codbus As String) As DataGridViewRow
        For Each r As DataGridViewRow In dgvLista.Rows
            If CStr(r.Cells("codbus").Value).Trim = codbus.Trim Then Return r
        Next
        Dim art As New Articulos(StrCon)
        art.codbus = codbus.Trim
        If Not art.Leer() Then Return Nothing
        Dim i As Integer = dgvLista.Rows.Add(art.codbus, art.nomart)
        For c As Integer = 2 To dgvLista.Columns.Count - 1
            dgvLista.Rows(i).Cells(c).Value = 0D
        Next
        Return dgvLista.Rows(i)
    End Function

    Private Sub BtnCargar_Click(sender As Object, e As EventArgs) Handles BtnCargar.Click
        For Each r As DataRow In Tabla("SELECT codbus FROM InvArticulos WHERE ISNULL(activo, 1) = 1 ORDER BY codbus").Rows
            Linea(r("codbus").ToString)
        Next
    End Sub

    ''' <summary>
    ''' Sets the first price of an article in the list chosen in Frm_AgregaListaPrecio, or in every
    ''' list (TODAS); the line on screen follows when the list shown is among them.
    ''' </summary>
    Private Sub BtnAgregar_Click(sender As Object, e As EventArgs) Handles BtnAgregar.Click
        codigobus = "" : codigoart = "" : codigofam = "" : codigosub = ""
        Using f As New AyuConsultaArticulos
            f.tipo = 1
            f.ShowDialog(Me)
        End Using
        If codigobus Is Nothing OrElse codigobus.Trim = "" Then Exit Sub
        Dim codbus As String = codigobus.Trim
        Dim lista As Integer, precio As Decimal
        Using f As New Frm_AgregaListaPrecio
            f.Text = "Agregar " & codbus & " a Lista de Precios"
            f.StartPosition = FormStartPosition.CenterParent
            f.ShowDialog(Me)
            If f.Tag Is Nothing OrElse CInt(f.Tag) <> 1 Then Exit Sub
            lista = CInt(f.CmbCodlis.SelectedValue)
            precio = CDec(f.txtPrecio.Value)
        End Using
        Dim listas As New List(Of Integer)
        If lista = 0 Then
            For Each r As DataRow In Tabla("SELECT codlis FROM InvListaEncabezado").Rows
                listas.Add(CInt(r("codlis")))
            Next
        Else
            listas.Add(lista)
        End If
        Dim lp As New ClsListaPrecio(StrCon)
        lp.CodBus = codbus
        lp.PreLis = precio.ToString(Globalization.CultureInfo.InvariantCulture)
        For Each codlis As Integer In listas
            lp.codigo = codlis.ToString
            lp.ActualizaPrecio()
        Next
        If lista = 0 OrElse lista.ToString = txtCodlis.Text.Trim Then
            Dim fila = Linea(codbus)
            If fila IsNot Nothing Then fila.Cells("Valor1").Value = precio : dgvLista.CurrentCell = fila.Cells("Valor1")
        End If
    End Sub

    ''' <summary>Every price of the list raised by the percentage (Tag "1") or the amount (Tag "2") given.</summary>
    Private Sub BtnReajustar_Click(sender As Object, e As EventArgs) Handles BtnReajustar.Click
        Dim datos() As String
        Using f As New FrmReajusteLista
            f.ShowDialog(Me)
            datos = TryCast(f.Tag, String())
        End Using
        If datos Is Nothing Then Exit Sub
        Reajustar(datos(0) = "1", Numero(datos(1)))
    End Sub

    Public Sub Reajustar(porcentaje As Boolean, valor As Decimal)
        dgvLista.EndEdit()
        For Each r As DataGridViewRow In dgvLista.Rows
            For i As Integer = 1 To 7
                Dim v As Decimal = Dec(r.Cells("Valor" & i).Value)
                If v = 0 Then Continue For
                r.Cells("Valor" & i).Value = Math.Round(If(porcentaje, v * (1 + valor / 100), v + valor), 4)
            Next
        Next
    End Sub

    Private Sub dgvLista_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvLista.DataError
        Alerta_Msgbox("Debe ingresar un número")
        e.Cancel = True
    End Sub
#End Region

#Region "Acciones"
    Protected Overrides Sub Nuevo()
        Dim lp As New ClsListaPrecio(StrCon)
        lp.Folio()
        folio = ""
        Using f As New FrmNumeroListaPrecio
            f.Txt_Codigo.Text = (lp.NumFolio + 1).ToString
            f.ShowDialog(Me)
        End Using
        If String.IsNullOrEmpty(folio) Then Exit Sub
        Limpiar()
        txtCodlis.Text = folio
        txtNomlis.Focus()
    End Sub

    ''' <summary>
    ''' Reads the list with this code, header and lines, in its kind (a range list, else a simple
    ''' one); False when it does not exist.
    ''' </summary>
    Public Function Cargar(codigo As String) As Boolean
        Dim lp As New ClsListaPrecio(StrCon)
        lp.codigo = codigo.Trim
        If Not IsNumeric(lp.codigo) Then Return False
        Dim cab As DataTable = Nothing
        If Not lp.Leer_Encabezado_Rango() Then
            cab = Tabla("SELECT nomlis, fecini, fecfin FROM VenListaEncabezado WHERE codlis = @codlis", "@codlis", CInt(lp.codigo))
            If cab.Rows.Count = 0 Then Return False
            lp.Nombre = cab.Rows(0)("nomlis").ToString.Trim
            If IsDate(cab.Rows(0)("fecini")) Then lp.F_Inicio = CDate(cab.Rows(0)("fecini"))
            If IsDate(cab.Rows(0)("fecfin")) Then lp.F_Termino = CDate(cab.Rows(0)("fecfin"))
        End If
        Limpiar()
        esNuevo = False
        CmbTipo.SelectedIndex = If(cab Is Nothing, 0, 1)
        CmbTipo.Enabled = False
        txtCodlis.Text = lp.codigo
        txtNomlis.Text = lp.Nombre
        If lp.F_Inicio.Year > 1900 Then dtpFecini.Value = lp.F_Inicio
        If lp.F_Termino.Year > 1900 Then dtpFecfin.Value = lp.F_Termino
        If cab IsNot Nothing Then
            For Each r As DataRow In Tabla("SELECT codbus FROM VenListaDetalle WHERE codlis = @codlis ORDER BY codbus", "@codlis", CInt(lp.codigo)).Rows
                lp.CodBus = r("codbus").ToString.Trim
                If lp.Leer_Detalle() Then Linea(lp.CodBus).Cells("Valor1").Value = Numero(lp.PreLis)
            Next
            Return True
        End If
        Dim t As DataTable = Tabla("SELECT d.*, a.nomart FROM invListaDetalleRango d LEFT JOIN InvArticulos a ON a.codbus = d.codbus" &
                                   " WHERE d.codlis = @codlis ORDER BY d.codbus", "@codlis", CInt(lp.codigo))
        For Each r As DataRow In t.Rows
            Dim i As Integer = dgvLista.Rows.Add(r("codbus").ToString.Trim, r("nomart").ToString)
            For c As Integer = 1 To 7
                dgvLista.Rows(i).Cells("Rf" & c).Value = Dec(r("Rf" & c))
                dgvLista.Rows(i).Cells("Valor" & c).Value = Dec(r("Valor" & c))
            Next
        Next
        Return True
    End Function

    Protected Overrides Sub Buscar()
        codigolis = ""
        Using f As New ayuListaPrecio
            If Simple Then f.Tag = 1
            f.ShowDialog(Me)
        End Using
        If codigolis IsNot Nothing AndAlso codigolis.Trim <> "" Then Cargar(codigolis)
    End Sub

    Protected Overrides Sub Grabar()
        Dim motivo As String = GrabarLista()
        If motivo <> "" Then Alerta_Msgbox(motivo) Else Info_Msgbox("Lista de precios grabada")
    End Sub

    ''' <summary>Saves header and lines; returns "" when saved, else the reason it was not.</summary>
    Public Function GrabarLista() As String
        dgvLista.EndEdit()
        If Not IsNumeric(txtCodlis.Text) Then Return "Debe crear la lista con Nuevo o elegirla con Buscar"
        If txtNomlis.Text.Trim = "" Then txtNomlis.Focus() : Return "Debe ingresar el nombre de la lista"
        If dtpFecfin.Value.Date < dtpFecini.Value.Date Then Return "La fecha de término es anterior a la de inicio"
        Dim lp As New ClsListaPrecio(StrCon)
        lp.codigo = CInt(txtCodlis.Text).ToString
        lp.Nombre = txtNomlis.Text.Trim.ToUpper
        lp.F_Inicio = dtpFecini.Value.Date
        lp.F_Termino = dtpFecfin.Value.Date
        If Simple Then
            lp.Grabar()
            For Each r As DataGridViewRow In dgvLista.Rows
                lp.CodBus = CStr(r.Cells("codbus").Value)
                lp.PreLis = Dec(r.Cells("Valor1").Value).ToString(Globalization.CultureInfo.InvariantCulture)
                lp.Grabar_Detalle()
            Next
            Ejecutar("DELETE FROM VenListaDetalle WHERE codlis = @codlis AND prelis = 0", "@codlis", CInt(lp.codigo))
            Cargar(lp.codigo)
            Return ""
        End If
        lp.Grabar_Rango()
        For Each r As DataGridViewRow In dgvLista.Rows
            lp.CodBus = CStr(r.Cells("codbus").Value)
            For i As Integer = 1 To 7
                CallByName(lp, "Rf" & i, CallType.Let, CInt(Dec(r.Cells("Rf" & i).Value)))
                CallByName(lp, "Valor" & i, CallType.Let, Dec(r.Cells("Valor" & i).Value))
            Next
            lp.Grabar_Detalle_Rango()
        Next
        lp.LimpiaLista()
        Cargar(lp.codigo)
        Return ""
    End Function

    Protected Overrides Sub Borrar()
        If esNuevo Then Exit Sub
        If PreguntaSimple_Msgbox("¿ Elimina la lista de precios " & txtNomlis.Text.Trim & " ?") <> DialogResult.Yes Then Exit Sub
        Dim lp As New ClsListaPrecio(StrCon)
        lp.codigo = txtCodlis.Text.Trim
        lp.Borrar_Encabezado()
        Limpiar()
    End Sub

    Protected Overrides Sub Imprimir()
        If esNuevo Then
            Alerta_Msgbox("Debe grabar o elegir una lista de precios")
            Exit Sub
        End If
        Informe(26, 0, Me)
    End Sub
#End Region

End Class
