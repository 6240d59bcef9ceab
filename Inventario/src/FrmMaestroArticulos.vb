Imports System.IO

''' <summary>
''' Article master (InvArticulos) over the class Articulos. The key is line + subline + code
''' (codfam, codsub, codart); the search code codbus is line, subline and code joined. Buscar
''' through AyuConsultaArticulos (tipo 1), Nuevo proposes the next code of the subline
''' (Leer_Max_Articulo), Grabar checks the bar, alternative and search codes are not used by another
''' article, Borrar is refused while the article is used (Uso lines). It also keeps the colour, size
''' and characteristic tables, shows stock and critical stock per warehouse, and the main image.
''' ClsMonedasVentas.CargaCombo fills CmbMonOri of the default instance, and FormImagenesArticulo
''' calls CArgaImagen on its owner, so the menu opens it as FrmMaestroArticulos.Show().
''' Permission nodes 022..027.
''' </summary>
Public Class FrmMaestroArticulos
    Inherits FrmMaestroBase

    ''' <summary>
    ''' The key boxes for line, subline and code. Cargar makes them read-only and only Nuevo unlocks
    ''' them.
    ''' </summary>
    Friend WithEvents txtCodfam, txtCodsub, txtCodart As TextBox
    Friend WithEvents BtnFamilia, BtnSubFamilia As Button
    Friend lblNomfam, lblNomsub As Label
    Friend txtCodbus, txtNomart, txtNomart2, txtComent, txtCodbar, txtCodalt As TextBox
    Friend txtPrecio, txtComision, txtMargen, txtImpAdi, txtFactorAlt, txtStomin, txtStomax As TextBox
    ''' <summary>Minimum and maximum of the article in the warehouse of CmbBodega (invCritico).</summary>
    Friend txtMinBodega, txtMaxBodega As TextBox
    Friend txtUbiinv1, txtUbiinv2, txtUbiinv3, txtUbiinv4, txtUbiinv5, txtUbiinv6 As TextBox
    ''' <summary>
    ''' Codigo reads these combos through SelectedValue, and Elegir selects in them by the
    ''' ValueMember column of a DataTable source.
    ''' </summary>
    Friend CmbCoduni, CmbCodunipro, CmbMedalt, CmbMonOri, CmbSistema As ComboBox
    Friend WithEvents CmbBodega As ComboBox
    ''' <summary>
    ''' Editable lists: the article stores the text typed or picked, not a code. The + buttons add a
    ''' new text to its catalog.
    ''' </summary>
    Friend CmbColor, CmbTalla, CmbCaracteristica As ComboBox
    Friend WithEvents BtnColor, BtnTalla, BtnCaracteristica As Button
    Friend chkActivo, chkPrecioVar, chkBalanza, chkCompuesto, chkEditaDesc As CheckBox
    ''' <summary>
    ''' Display-only figures filled by Cargar and CargarStock; Nuevo blanks them.
    ''' </summary>
    Friend lblStogen, lblCosto, lblFechaCosto, lblUltimoPrecio, lblStockBodega, lblCritico As Label
    Friend WithEvents BtnSaldos, BtnImagenes, BtnDocumentos As Button
    Friend WithEvents PictureBox1 As PictureBox
    ''' <summary>
    ''' Holds the General, Stock, Ubicaciones and Características pages, placed on the form by
    ''' Bloque.
    ''' </summary>
    Friend TabArticulo As TabControl

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmMaestroArticulos"
        Me.Text = "Maestro de Artículos"
        txtCodfam = Texto("txtCodfam", 60, 50)
        BtnFamilia = Lupa("BtnFamilia")
        lblNomfam = Etiqueta("lblNomfam", 230)
        txtCodsub = Texto("txtCodsub", 60, 50)
        BtnSubFamilia = Lupa("BtnSubFamilia")
        lblNomsub = Etiqueta("lblNomsub", 230)
        txtCodart = Texto("txtCodart", 90, 50)
        txtCodbus = Texto("txtCodbus", 150, 30)
        txtNomart = Texto("txtNomart", 360, 100)
        Fila("Línea", txtCodfam, BtnFamilia, lblNomfam)
        Fila("Sublínea", txtCodsub, BtnSubFamilia, lblNomsub)
        Fila("Código / Búsqueda", txtCodart, txtCodbus)
        Fila("Nombre", txtNomart)

        TabArticulo = New TabControl With {.Name = "TabArticulo", .Size = New Size(520, 300)}
        Dim general As New TabPage("General"), stock As New TabPage("Stock"),
            ubic As New TabPage("Ubicaciones"), carac As New TabPage("Características")
        TabArticulo.TabPages.AddRange(New TabPage() {general, stock, ubic, carac})

        txtNomart2 = Texto("txtNomart2", 360, 100)
        txtComent = Texto("txtComent", 360, 255)
        txtCodbar = Texto("txtCodbar", 150, 50)
        txtCodalt = Texto("txtCodalt", 150, 50)
        CmbCoduni = Combo("CmbCoduni")
        CmbCodunipro = Combo("CmbCodunipro")
        CmbMedalt = Combo("CmbMedalt")
        txtFactorAlt = Texto("txtFactorAlt", 70)
        CmbMonOri = Combo("CmbMonOri")
        txtPrecio = Texto("txtPrecio", 100)
        txtComision = Texto("txtComision", 70)
        txtMargen = Texto("txtMargen", 70)
        txtImpAdi = Texto("txtImpAdi", 70)
        AddHandler txtImpAdi.KeyDown, AddressOf txtImpAdi_KeyDown
        CmbSistema = New ComboBox With {.Name = "CmbSistema", .Width = 100, .DropDownStyle = ComboBoxStyle.DropDownList}
        CmbSistema.Items.AddRange(New Object() {"N/A", "SERIE", "LOTE"})
        chkActivo = Marca("chkActivo", "Activo")
        chkPrecioVar = Marca("chkPrecioVar", "Precio variable")
        chkBalanza = Marca("chkBalanza", "Balanza")
        chkCompuesto = Marca("chkCompuesto", "Compuesto")
        chkEditaDesc = Marca("chkEditaDesc", "Edita descripción")
        Dim y As Integer = 8
        y = FilaEn(general, y, "Nombre 2", txtNomart2)
        y = FilaEn(general, y, "Comentario", txtComent)
        y = FilaEn(general, y, "Cód. barra / alternativo", txtCodbar, txtCodalt)
        y = FilaEn(general, y, "Unidad / de compra", CmbCoduni, CmbCodunipro)
        y = FilaEn(general, y, "Unidad alt. / factor", CmbMedalt, txtFactorAlt)
        y = FilaEn(general, y, "Moneda / precio", CmbMonOri, txtPrecio)
        y = FilaEn(general, y, "Comisión / margen / imp.", txtComision, txtMargen, txtImpAdi)
        y = FilaEn(general, y, "Series / lotes", CmbSistema)
        y = FilaEn(general, y, "", chkActivo, chkPrecioVar, chkBalanza)
        FilaEn(general, y, "", chkCompuesto, chkEditaDesc)

        txtStomin = Texto("txtStomin", 80)
        txtStomax = Texto("txtStomax", 80)
        lblStogen = Etiqueta("lblStogen", 100)
        lblCosto = Etiqueta("lblCosto", 100)
        lblFechaCosto = Etiqueta("lblFechaCosto", 100)
        lblUltimoPrecio = Etiqueta("lblUltimoPrecio", 100)
        CmbBodega = Combo("CmbBodega")
        lblStockBodega = Etiqueta("lblStockBodega", 100)
        lblCritico = Etiqueta("lblCritico", 200)
        txtMinBodega = Texto("txtMinBodega", 80)
        txtMaxBodega = Texto("txtMaxBodega", 80)
        BtnSaldos = New Button With {.Name = "BtnSaldos", .Text = "Saldos por Bodega", .Size = New Size(130, 25)}
        y = 8
        y = FilaEn(stock, y, "Stock mínimo / máximo", txtStomin, txtStomax)
        y = FilaEn(stock, y, "Stock general", lblStogen)
        y = FilaEn(stock, y, "Costo / fecha", lblCosto, lblFechaCosto)
        y = FilaEn(stock, y, "Último precio compra", lblUltimoPrecio)
        y = FilaEn(stock, y, "Bodega", CmbBodega)
        y = FilaEn(stock, y, "Stock en bodega", lblStockBodega)
        y = FilaEn(stock, y, "Stock crítico", lblCritico)
        y = FilaEn(stock, y, "Mín. / máx. en bodega", txtMinBodega, txtMaxBodega)
        FilaEn(stock, y, "", BtnSaldos)

        txtUbiinv1 = Texto("txtUbiinv1", 200, 50) : txtUbiinv2 = Texto("txtUbiinv2", 200, 50)
        txtUbiinv3 = Texto("txtUbiinv3", 200, 50) : txtUbiinv4 = Texto("txtUbiinv4", 200, 50)
        txtUbiinv5 = Texto("txtUbiinv5", 200, 50) : txtUbiinv6 = Texto("txtUbiinv6", 200, 50)
        y = 8
        For Each t As TextBox In New TextBox() {txtUbiinv1, txtUbiinv2, txtUbiinv3, txtUbiinv4, txtUbiinv5, txtUbiinv6}
            y = FilaEn(ubic, y, "Ubicación " & t.Name.Substring(t.Name.Length - 1), t)
        Next

        CmbColor = Combo("CmbColor", ComboBoxStyle.DropDown)
        CmbTalla = Combo("CmbTalla", ComboBoxStyle.DropDown)
        CmbCaracteristica = Combo("CmbCaracteristica", ComboBoxStyle.DropDown)
        BtnColor = Lupa("BtnColor") : BtnColor.Text = "+"
        BtnTalla = Lupa("BtnTalla") : BtnTalla.Text = "+"
        BtnCaracteristica = Lupa("BtnCaracteristica") : BtnCaracteristica.Text = "+"
        y = 8
        y = FilaEn(carac, y, "Color", CmbColor, BtnColor)
        y = FilaEn(carac, y, "Talla", CmbTalla, BtnTalla)
        y = FilaEn(carac, y, "Característica", CmbCaracteristica, BtnCaracteristica)
        carac.Controls.Add(New Label With {.AutoSize = True, .Location = New Point(8, y + 8),
            .Text = "Un valor nuevo se escribe en la lista y se agrega con +."})

        Bloque(TabArticulo)

        PictureBox1 = New PictureBox With {.Name = "PictureBox1", .Size = New Size(160, 160),
            .BorderStyle = BorderStyle.FixedSingle, .SizeMode = PictureBoxSizeMode.Zoom, .Location = New Point(545, 10)}
        BtnImagenes = New Button With {.Name = "BtnImagenes", .Text = "Imágenes", .Size = New Size(160, 25), .Location = New Point(545, 176)}
        BtnDocumentos = New Button With {.Name = "BtnDocumentos", .Text = "Documentos", .Size = New Size(160, 25), .Location = New Point(545, 206)}
        PanelCampos.Controls.AddRange(New Control() {PictureBox1, BtnImagenes, BtnDocumentos})
        Ajustar()
        Me.ClientSize = New Size(720, Me.ClientSize.Height)
    End Sub

    ''' <summary>
    ''' Every combo of this form is 170 wide. The style defaults to a fixed list; the characteristic
    ''' lists pass DropDown so that text can be typed.
    ''' </summary>
    Private Shared Function Combo(nombre As String, Optional estilo As ComboBoxStyle = ComboBoxStyle.DropDownList) As ComboBox
        Return New ComboBox With {.Name = nombre, .Width = 170, .DropDownStyle = estilo}
    End Function

    Private Shared Function Marca(nombre As String, texto As String) As CheckBox
        Return New CheckBox With {.Name = nombre, .Text = texto, .AutoSize = True}
    End Function

    Private Sub FrmMaestroArticulos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Permissions are applied first, then the lists are filled. Nuevo needs the filled lists
        ' to select their first rows.
        AplicarPermisos("nodo022", "nodo023", "nodo025", "nodo026", "nodo027")
        CargarCombos()
        Nuevo()
    End Sub

    Private Sub CargarCombos()
        Dim uni As New Unidades(StrCon)
        uni.Carga_Combo(CmbCoduni)
        uni.Carga_Combo(CmbCodunipro)
        uni.Carga_Combo(CmbMedalt)
        Dim mon As New ClsMonedasVentas(StrCon)
        ' CargaCombo takes no combo. It fills CmbMonOri of the default instance, which is this
        ' window when the menu opened it that way.
        mon.CargaCombo()
        If CmbMonOri.DataSource Is Nothing Then
            ' CargaCombo binds the default instance; a second window takes the same list.
            Dim origen As ComboBox = My.Forms.FrmMaestroArticulos.CmbMonOri
            ' When this window is the default instance, its combo is already bound and nothing is
            ' copied.
            If origen IsNot CmbMonOri Then
                ' Sharing the DataSource shares the currency list. Each form has its own binding
                ' context, so the two combos keep separate selections.
                CmbMonOri.DataSource = origen.DataSource
                CmbMonOri.DisplayMember = "nommon"
                CmbMonOri.ValueMember = "codmon"
            End If
        End If
        ' The warehouse list drives the per-warehouse stock, the critical levels shown, and the
        ' row GrabarCritico writes.
        Llenar(CmbBodega, "SELECT codbod, nombod FROM InvBodega ORDER BY codbod", "codbod", "nombod")
        CargarCaracteristicas()
    End Sub

    ''' <summary>Colour, size and characteristic lists (codigo, descripcion); the article keeps the text.</summary>
    Private Sub CargarCaracteristicas()
        Dim art As New Articulos(StrCon)
        Try
            ' Each list is rebuilt from its catalog. On a failure the error is logged as a
            ' warning, and any list not yet refilled keeps its items.
            Lista(CmbColor, art.grillaColoresArt())
            Lista(CmbTalla, art.grillaTallasArt())
            Lista(CmbCaracteristica, art.grillaCaracteristicasArt())
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "al cargar características " & ex.Message), ex.StackTrace, True, MessageBoxIcon.Warning, "Alerta", True)
        End Try
    End Sub

    Private Shared Sub Lista(cmb As ComboBox, ds As DataSet)
        Dim texto As String = cmb.Text
        ' The typed text is saved first and put back after the rebuild, so the article's value
        ' survives the refresh.
        cmb.Items.Clear()
        ' A blank first item lets the user pick "no value".
        cmb.Items.Add("")
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            For Each r As DataRow In ds.Tables(0).Rows
                cmb.Items.Add(r("descripcion").ToString.Trim)
            Next
        End If
        cmb.Text = texto
    End Sub

#Region "Lectura"
    ''' <summary>Reads the article with this search code into the screen; False when it does not exist.</summary>
    Public Function Cargar(codbus As String) As Boolean
        Dim art As New Articulos(StrCon)
        art.codbus = codbus.Trim
        ' A missing article returns False and leaves the screen untouched.
        If Not art.Leer(True) Then Return False
        esNuevo = False
        txtCodfam.Text = art.codfam : txtCodsub.Text = art.codsub : txtCodart.Text = art.codart
        ' The line and subline names are read from their own tables; an unknown code leaves that
        ' label blank.
        LeerNombres()
        txtCodbus.Text = art.codbus
        txtNomart.Text = art.nomart : txtNomart2.Text = art.nomart2 : txtComent.Text = art.coment
        txtCodbar.Text = art.codbar : txtCodalt.Text = art.codalt
        ' Elegir changes nothing when no row matches, so that combo keeps its current selection.
        Elegir(CmbCoduni, art.coduni) : Elegir(CmbCodunipro, art.codunipro) : Elegir(CmbMedalt, art.medalt)
        Elegir(CmbMonOri, art.monori)
        txtFactorAlt.Text = Cifra(art.factorAlt)
        txtPrecio.Text = Cifra(art.precio) : txtComision.Text = Cifra(art.Comision)
        txtMargen.Text = Cifra(art.MargenEstatico) : txtImpAdi.Text = Cifra(art.imp_adi)
        txtStomin.Text = Cifra(art.stomin) : txtStomax.Text = Cifra(art.stomax)
        ' The stored text is trimmed and upper-cased, then matched against N/A, SERIE and LOTE.
        ' For example, "lote " gives index 2. Anything else, blank included, gives -1, which
        ' Math.Max turns into N/A at index 0.
        CmbSistema.SelectedIndex = Math.Max(0, CmbSistema.Items.IndexOf(If(art.sistema, "").Trim.ToUpper))
        ' A flag is on for any nonzero number; blank or non-numeric text counts as off.
        chkActivo.Checked = Uno(art.activo) : chkPrecioVar.Checked = Uno(art.preciovar)
        chkBalanza.Checked = Uno(art.balanza) : chkCompuesto.Checked = Uno(art.compuesto)
        chkEditaDesc.Checked = Uno(art.editadesc)
        txtUbiinv1.Text = art.ubiinv1 : txtUbiinv2.Text = art.ubiinv2 : txtUbiinv3.Text = art.ubiinv3
        txtUbiinv4.Text = art.ubiinv4 : txtUbiinv5.Text = art.ubiinv5 : txtUbiinv6.Text = art.ubiinv6
        CmbColor.Text = If(art.color, "").Trim : CmbTalla.Text = If(art.talla, "").Trim
        CmbCaracteristica.Text = If(art.caracteristica, "").Trim
        lblCosto.Text = Cifra(art.costo)
        ' A year of 1900 or earlier is taken as "no date" and shows blank.
        lblFechaCosto.Text = If(art.fechacosto.Year > 1900, art.fechacosto.ToShortDateString, "")
        txtCodfam.ReadOnly = True : txtCodsub.ReadOnly = True : txtCodart.ReadOnly = True : txtCodbus.ReadOnly = True
        BtnFamilia.Enabled = False : BtnSubFamilia.Enabled = False
        ' Both lookups check esNuevo, so they must run after esNuevo is set False above, or they
        ' would show nothing.
        CargarStock()
        CArgaImagen()
        Return True
    End Function

    ''' <summary>Total stock, last purchase price, and stock and critical levels of the chosen warehouse.</summary>
    Private Sub CargarStock()
        lblStogen.Text = "" : lblUltimoPrecio.Text = "" : lblStockBodega.Text = "" : lblCritico.Text = ""
        Dim codbus As String = txtCodbus.Text.Trim
        ' A new article, or one without a search code, leaves the stock labels blank.
        If esNuevo OrElse codbus = "" Then Exit Sub
        Try
            Dim art As New Articulos(StrCon)
            art.codbus = codbus
            If art.StockGeneral(0) Then lblStogen.Text = Cifra(art.stogen)
            lblUltimoPrecio.Text = Cifra(art.UltimoPrecio(codbus))
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "stock del artículo " & ex.Message), ex.StackTrace, False, MessageBoxIcon.Warning, "Alerta", True)
        End Try
        ' The warehouse figures are loaded even when the total or last price lookup failed.
        CargarStockBodega()
    End Sub

    Private Sub CargarStockBodega()
        lblStockBodega.Text = "" : lblCritico.Text = "" : txtMinBodega.Text = "" : txtMaxBodega.Text = ""
        ' With no warehouse selected, or a non-numeric value, the warehouse fields stay blank.
        If esNuevo OrElse CmbBodega.SelectedValue Is Nothing OrElse Not IsNumeric(CmbBodega.SelectedValue) Then Exit Sub
        Dim bodega As Integer = CInt(CmbBodega.SelectedValue)
        Dim art As New Articulos(StrCon)
        art.codbus = txtCodbus.Text.Trim
        lblStockBodega.Text = Cifra(art.StockBodegaTotal(art.codbus, bodega))
        ' This object starts with only codbus set, so the minimum and maximum shown are the ones
        ' StockCritico read for this warehouse.
        If art.StockCritico(bodega) Then
            lblCritico.Text = "Mínimo " & Cifra(art.stomin) & "  Máximo " & Cifra(art.stomax)
            txtMinBodega.Text = Cifra(art.stomin) : txtMaxBodega.Text = Cifra(art.stomax)
        Else
            ' Without a row, the min and max boxes stay empty. Saving with both empty keeps the
            ' warehouse undefined.
            lblCritico.Text = "Sin definir"
        End If
    End Sub

    Private Sub CmbBodega_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbBodega.SelectedIndexChanged
        ' Only a visible window reloads the warehouse figures when the warehouse changes.
        If Visible Then CargarStockBodega()
    End Sub

    ''' <summary>
    ''' Shows the main image of the article (or the first one) from the images catalog; the row id
    ''' stays in PictureBox1.Tag for the images window.
    ''' </summary>
    Public Sub CArgaImagen()
        PictureBox1.Image = Nothing
        PictureBox1.Tag = Nothing
        If esNuevo OrElse txtCodbus.Text.Trim = "" Then Exit Sub
        Try
            ' The images sit in the company's _ARCHIVOS database, named from bdempresa. The main
            ' image sorts first, then the lowest idorden, and only that one row is read.
            Dim t As DataTable = Tabla("SELECT TOP 1 id, archivo FROM " & bdempresa & "_ARCHIVOS.dbo.invImagenesArticulo" &
                                       " WHERE codbus = @codbus ORDER BY principal DESC, idorden", "@codbus", txtCodbus.Text.Trim)
            ' When there is no row or the blob is null, the box stays empty.
            If t.Rows.Count = 0 OrElse IsDBNull(t.Rows(0)("archivo")) Then Exit Sub
            Dim bytes() As Byte = CType(t.Rows(0)("archivo"), Byte())
            ' The stream stays open while the image is shown.
            PictureBox1.Image = Image.FromStream(New MemoryStream(bytes))
            ' PictureBox1_Click opens the viewer only when this Tag is set.
            PictureBox1.Tag = t.Rows(0)("id")
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "imagen del artículo " & ex.Message), ex.StackTrace, False, MessageBoxIcon.Warning, "Alerta", True)
        End Try
    End Sub

    Private Sub LeerNombres()
        lblNomfam.Text = "" : lblNomsub.Text = ""
        If txtCodfam.Text.Trim = "" Then Exit Sub
        Dim fam As New Familias(StrCon)
        fam.codfam = txtCodfam.Text.Trim
        If fam.Leer() Then lblNomfam.Text = fam.nomfam
        ' A subline is looked up within its line, so without a line code neither label fills.
        If txtCodsub.Text.Trim = "" Then Exit Sub
        Dim sf As New SubFamilias(StrCon)
        sf.codfam = txtCodfam.Text.Trim
        sf.codsub = txtCodsub.Text.Trim
        If sf.Leer() Then lblNomsub.Text = sf.nomsub
    End Sub
#End Region

#Region "Acciones"
    Protected Overrides Sub Buscar()
        ' The article helper returns its choice through these globals. They are cleared first so
        ' an earlier choice is not loaded again.
        codigobus = "" : codigoart = "" : codigofam = "" : codigosub = ""
        Using f As New AyuConsultaArticulos
            f.tipo = 1
            f.ShowDialog(Me)
        End Using
        If codigobus IsNot Nothing AndAlso codigobus.Trim <> "" Then Cargar(codigobus)
    End Sub

    Protected Overrides Sub Nuevo()
        esNuevo = True
        LimpiarTextos(PanelCampos)
        lblNomfam.Text = "" : lblNomsub.Text = ""
        txtCodfam.ReadOnly = False : txtCodsub.ReadOnly = False : txtCodart.ReadOnly = False : txtCodbus.ReadOnly = False
        BtnFamilia.Enabled = True : BtnSubFamilia.Enabled = True
        ' Each combo goes back to its first row; a combo with no items is left alone.
        For Each c As ComboBox In New ComboBox() {CmbCoduni, CmbCodunipro, CmbMedalt, CmbMonOri}
            If c.Items.Count > 0 Then c.SelectedIndex = 0
        Next
        CmbSistema.SelectedIndex = 0
        CmbColor.Text = "" : CmbTalla.Text = "" : CmbCaracteristica.Text = ""
        chkActivo.Checked = True
        chkPrecioVar.Checked = False : chkBalanza.Checked = False : chkCompuesto.Checked = False : chkEditaDesc.Checked = False
        For Each l As Label In New Label() {lblStogen, lblCosto, lblFechaCosto, lblUltimoPrecio, lblStockBodega, lblCritico}
            l.Text = ""
        Next
        PictureBox1.Image = Nothing
        PictureBox1.Tag = Nothing
        txtCodfam.Focus()
    End Sub

    Private Sub BtnFamilia_Click(sender As Object, e As EventArgs) Handles BtnFamilia.Click
        codigofam = ""
        Using f As New ayuFamilias
            f.ShowDialog(Me)
        End Using
        If codigofam IsNot Nothing AndAlso codigofam.Trim <> "" Then
            txtCodfam.Text = codigofam.Trim
            ' A new line invalidates the subline, so the subline is cleared and must be chosen
            ' again.
            txtCodsub.Text = ""
            LeerNombres()
        End If
    End Sub

    Private Sub BtnSubFamilia_Click(sender As Object, e As EventArgs) Handles BtnSubFamilia.Click
        If txtCodfam.Text.Trim = "" Then
            Alerta_Msgbox("Debe elegir primero la línea")
            Exit Sub
        End If
        ' The chosen line is placed in codigofam before the subline helper opens.
        codigofam = txtCodfam.Text.Trim
        codigosub = ""
        Using f As New ayuSubFamilias
            f.ShowDialog(Me)
        End Using
        If codigosub IsNot Nothing AndAlso codigosub.Trim <> "" Then
            txtCodsub.Text = codigosub.Trim
            LeerNombres()
            ' Choosing a subline proposes the next article code in it, overwriting any code
            ' already typed.
            ProponerCodigo()
        End If
    End Sub

    Private Sub Codigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodfam.KeyDown, txtCodsub.KeyDown
        ' F2 on a locked key box does nothing, so the key of a loaded article cannot be changed
        ' through the helpers.
        If e.KeyCode <> Keys.F2 OrElse CType(sender, TextBox).ReadOnly Then Exit Sub
        If sender Is txtCodfam Then BtnFamilia.PerformClick() Else BtnSubFamilia.PerformClick()
    End Sub

    ''' <summary>F2 on the additional tax lists VenImpuestos (ayuImpAdicional); its code comes back in codigoadi.</summary>
    Private Sub txtImpAdi_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode <> Keys.F2 OrElse txtImpAdi.ReadOnly Then Exit Sub
        codigoadi = ""
        Using f As New ayuImpAdicional
            f.ShowDialog(Me)
        End Using
        If Not String.IsNullOrEmpty(codigoadi) Then txtImpAdi.Text = codigoadi
    End Sub

    Private Sub txtCodsub_Leave(sender As Object, e As EventArgs) Handles txtCodsub.Leave
        If Not esNuevo Then Exit Sub
        LeerNombres()
        ' A code is proposed only when the subline exists and no code has been typed yet.
        If lblNomsub.Text <> "" AndAlso txtCodart.Text.Trim = "" Then ProponerCodigo()
    End Sub

    Private Sub txtCodart_Leave(sender As Object, e As EventArgs) Handles txtCodart.Leave
        If esNuevo AndAlso txtCodart.Text.Trim <> "" Then
            ' The search code is rebuilt as line, subline and code joined; for example, 01, 02 and
            ' 00015 give 010200015. This overwrites a search code typed by hand.
            txtCodbus.Text = txtCodfam.Text.Trim & txtCodsub.Text.Trim & txtCodart.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Next code of the subline: the highest codart plus one, zero-padded to the article length of
    ''' the parameters (larart); the search code follows.
    ''' </summary>
    Public Sub ProponerCodigo()
        If txtCodfam.Text.Trim = "" OrElse txtCodsub.Text.Trim = "" Then Exit Sub
        ' The length defaults to 5 when the parameters give no numeric larart.
        Dim largo As Integer = 5
        Dim par As New ParametrosInv(StrCon)
        If par.Leer() AndAlso IsNumeric(par.larart) Then largo = CInt(par.larart)
        Dim art As New Articulos(StrCon)
        art.codfam = txtCodfam.Text.Trim
        art.codsub = txtCodsub.Text.Trim
        art.codart = ""
        art.Leer_Max_Articulo()
        Dim siguiente As Long = 1
        ' With no numeric maximum, as in an empty subline, the code starts at 1. For example, a
        ' maximum of "00041" with length 5 gives "00042". PadLeft never shortens a longer number.
        If art.codart IsNot Nothing AndAlso IsNumeric(art.codart) Then siguiente = CLng(art.codart) + 1
        txtCodart.Text = siguiente.ToString.PadLeft(largo, "0"c)
        txtCodbus.Text = txtCodfam.Text.Trim & txtCodsub.Text.Trim & txtCodart.Text
    End Sub

    ''' <summary>Empty when the codes can be saved, else the reason.</summary>
    Public Function Validar() As String
        For Each t As TextBox In New TextBox() {txtCodfam, txtCodsub, txtCodart, txtCodbus, txtCodbar, txtCodalt}
            ' Codes reach the class as typed, without Lit, so a quote is refused here instead of
            ' being doubled.
            If t.Text.Contains("'") Then Return "Los códigos no pueden llevar comillas"
        Next
        ' The names are re-read so the line and subline are checked against the tables, not
        ' against labels left from earlier.
        LeerNombres()
        If lblNomfam.Text = "" Then Return "Debe elegir una línea existente"
        If lblNomsub.Text = "" Then Return "Debe elegir una sublínea existente de la línea"
        If txtCodart.Text.Trim = "" Then Return "Debe ingresar el código del artículo"
        If txtCodbus.Text.Trim = "" Then Return "Debe ingresar el código de búsqueda"
        If txtNomart.Text.Trim = "" Then Return "Debe ingresar el nombre del artículo"
        Dim codbus As String = txtCodbus.Text.Trim
        Dim chk As New Articulos(StrCon)
        ' Only a new article checks its key, because a loaded article's key boxes are locked.
        If esNuevo Then
            chk.codbus = codbus
            If chk.Leer() Then Return "El código " & codbus & " ya existe"
            If Valor("SELECT COUNT(*) FROM InvArticulos WHERE codfam = @codfam AND codsub = @codsub AND codart = @codart",
                     "@codfam", txtCodfam.Text.Trim, "@codsub", txtCodsub.Text.Trim, "@codart", txtCodart.Text.Trim) > 0 Then
                Return "El código " & txtCodart.Text.Trim & " ya existe en la sublínea"
            End If
        End If
        ' Each check leaves the clashing article's code in codbus, so each uses its own object.
        If txtCodbar.Text.Trim <> "" Then
            chk = New Articulos(StrCon)
            chk.codbus = codbus
            chk.codbar = txtCodbar.Text.Trim
            If chk.CodigoBarraenUso() Then Return "El código de barra está en uso por el artículo " & chk.codbus
        End If
        If txtCodalt.Text.Trim <> "" Then
            chk = New Articulos(StrCon)
            chk.codbus = codbus
            chk.codalt = txtCodalt.Text.Trim
            If chk.CodigoAlternativoenUso() Then Return "El código alternativo está en uso por el artículo " & chk.codbus
            ' The alternative code must also not equal another article's search code.
            chk = New Articulos(StrCon)
            chk.codbus = codbus
            chk.codalt = txtCodalt.Text.Trim
            If chk.CodigoBusEnUso() Then Return "El código alternativo es el código de búsqueda del artículo " & chk.codbus
        End If
        Return ""
    End Function

    Protected Overrides Sub Grabar()
        Dim motivo As String = GrabarArticulo()
        If motivo <> "" Then
            Alerta_Msgbox(motivo)
        Else
            Info_Msgbox("Artículo grabado")
        End If
    End Sub

    ''' <summary>Saves the screen; returns "" when saved, else the reason it was not.</summary>
    Public Function GrabarArticulo() As String
        Dim motivo As String = Validar()
        If motivo <> "" Then Return motivo
        Dim codbus As String = txtCodbus.Text.Trim
        If esNuevo Then
            ' Articulos.Grabar leaves codbus out of its INSERT, so the key row is written first and
            ' Grabar then updates it with the rest of the fields.
            Ejecutar("INSERT INTO InvArticulos (codfam, codsub, codart, codbus, nomart, fechaing, loging, fecing, logmod, fecmod)" &
                     " VALUES (@codfam, @codsub, @codart, @codbus, @nomart, @fechaing, @login, GETDATE(), @login, GETDATE())",
                     "@codfam", txtCodfam.Text.Trim, "@codsub", txtCodsub.Text.Trim, "@codart", txtCodart.Text.Trim,
                     "@codbus", codbus, "@nomart", txtNomart.Text.Trim.ToUpper, "@fechaing", Date.Today.ToString("dd-MM-yyyy"),
                     "@login", If(login_id, ""))
        End If
        ' Reading the row back fills the columns this screen does not show, so they keep the
        ' values read. A failed read stops the save with a reason.
        Dim art As New Articulos(StrCon)
        art.codbus = codbus
        If Not art.Leer(False) Then Return "No se pudo grabar el artículo " & codbus
        art.nomart = Lit(txtNomart.Text.Trim.ToUpper)
        art.nomart2 = Lit(txtNomart2.Text.Trim.ToUpper)
        art.coment = Lit(txtComent.Text.Trim)
        art.codbar = txtCodbar.Text.Trim
        art.codalt = txtCodalt.Text.Trim
        art.coduni = Codigo(CmbCoduni)
        art.codunipro = Codigo(CmbCodunipro)
        art.medalt = Codigo(CmbMedalt)
        art.monori = Codigo(CmbMonOri)
        art.factorAlt = Numero(txtFactorAlt.Text)
        art.precio = NumeroSql(txtPrecio.Text)
        art.Comision = Numero(txtComision.Text)
        art.MargenEstatico = Numero(txtMargen.Text)
        art.imp_adi = NumeroSql(txtImpAdi.Text)
        art.stomin = NumeroSql(txtStomin.Text)
        art.stomax = NumeroSql(txtStomax.Text)
        ' These four fields are not on screen; the values read are passed through NumeroSql like
        ' the numeric fields typed.
        art.faccon = NumeroSql(art.faccon)
        art.salini = NumeroSql(art.salini)
        art.impbase = NumeroSql(art.impbase)
        art.impvariable = NumeroSql(art.impvariable)
        ' Index 0 (N/A), or no selection, stores an empty text; SERIE or LOTE is stored as shown.
        art.sistema = If(CmbSistema.SelectedIndex <= 0, "", CmbSistema.Text)
        art.activo = If(chkActivo.Checked, "1", "0")
        art.preciovar = If(chkPrecioVar.Checked, "1", "0")
        art.balanza = If(chkBalanza.Checked, "1", "0")
        art.compuesto = If(chkCompuesto.Checked, "1", "0")
        art.editadesc = If(chkEditaDesc.Checked, "1", "0")
        art.ubiinv1 = Lit(txtUbiinv1.Text.Trim) : art.ubiinv2 = Lit(txtUbiinv2.Text.Trim) : art.ubiinv3 = Lit(txtUbiinv3.Text.Trim)
        art.ubiinv4 = Lit(txtUbiinv4.Text.Trim) : art.ubiinv5 = Lit(txtUbiinv5.Text.Trim) : art.ubiinv6 = Lit(txtUbiinv6.Text.Trim)
        art.color = Lit(CmbColor.Text.Trim) : art.talla = Lit(CmbTalla.Text.Trim) : art.caracteristica = Lit(CmbCaracteristica.Text.Trim)
        ' A null entry date from the row becomes an empty text.
        art.fechaing = If(art.fechaing, "")
        art.Grabar()
        ' The alternative code is looked up in invArticulosAlt (CodigoAlternativoenUso).
        Ejecutar("DELETE FROM invArticulosAlt WHERE codbus = @codbus", "@codbus", codbus)
        ' The old row is always deleted first, so this save leaves at most one alternative code
        ' for the article.
        If art.codalt <> "" Then Ejecutar("INSERT INTO invArticulosAlt (codbus, codalt) VALUES (@codbus, @codalt)", "@codbus", codbus, "@codalt", art.codalt)
        ' Only the warehouse selected at save time has its critical levels written.
        GrabarCritico(codbus)
        ' Reloading turns a new article into edit mode and refreshes the stock and image.
        Cargar(codbus)
        Return ""
    End Function

    ''' <summary>
    ''' The minimum and maximum typed for the warehouse of CmbBodega go to invCritico (read by
    ''' StockCritico and the critical stock report); both boxes empty leave it undefined.
    ''' </summary>
    Private Sub GrabarCritico(codbus As String)
        ' Without a selected warehouse, invCritico is left unchanged.
        If CmbBodega.SelectedValue Is Nothing OrElse Not IsNumeric(CmbBodega.SelectedValue) Then Exit Sub
        Dim bodega As Integer = CInt(CmbBodega.SelectedValue)
        ' Delete, then insert, so saving replaces the row. For example, min 10 with max blank
        ' stores 10 and NULL.
        Ejecutar("DELETE FROM invCritico WHERE codbus = @codbus AND codbod = @codbod", "@codbus", codbus, "@codbod", bodega)
        If txtMinBodega.Text.Trim = "" AndAlso txtMaxBodega.Text.Trim = "" Then Exit Sub
        Ejecutar("INSERT INTO invCritico (codbus, codbod, minimo, maximo) VALUES (@codbus, @codbod, @minimo, @maximo)",
                 "@codbus", codbus, "@codbod", bodega, "@minimo", Cota(txtMinBodega), "@maximo", Cota(txtMaxBodega))
    End Sub

    ''' <summary>A blank bound is NULL: the article's general minimum or maximum stands for it.</summary>
    Private Shared Function Cota(t As TextBox) As Object
        Return If(t.Text.Trim = "", CObj(DBNull.Value), Numero(t.Text))
    End Function

    Protected Overrides Sub Borrar()
        If esNuevo Then Exit Sub
        Dim art As New Articulos(StrCon)
        art.codbus = txtCodbus.Text.Trim
        If Not art.Leer() Then Exit Sub
        ' Usage is checked before the confirmation, so the user is never asked about an article
        ' that cannot be deleted.
        Dim uso As String = UsoArticulo(art)
        If uso <> "" Then
            Alerta_Msgbox("El artículo no se puede eliminar, está en uso en:" & vbCrLf & uso)
            Exit Sub
        End If
        If PreguntaSimple_Msgbox("¿ Elimina el artículo " & art.nomart & " ?") <> DialogResult.Yes Then Exit Sub
        art.Borrar()
        ' The alternative code and the critical levels are removed along with the article.
        Ejecutar("DELETE FROM invArticulosAlt WHERE codbus = @codbus", "@codbus", art.codbus)
        Ejecutar("DELETE FROM invCritico WHERE codbus = @codbus", "@codbus", art.codbus)
        Nuevo()
    End Sub

    ''' <summary>
    ''' The usage lines of the article ("" when unused). Articulos.Uso reads the code from the global
    ''' codigobus, which is restored afterwards; a movement found by ArtEnUso also counts.
    ''' </summary>
    Public Shared Function UsoArticulo(art As Articulos) As String
        Dim anterior As String = codigobus
        Try
            codigobus = art.codbus
            Dim uso As String = art.Uso()
            ' ArtEnUso is consulted only when Uso reports nothing.
            If uso = "" AndAlso art.ArtEnUso() Then uso = "* Sistema de Inventario" & vbCrLf
            Return uso
        Finally
            codigobus = anterior
        End Try
    End Function

    Protected Overrides Sub Imprimir()
        FrmCrystalReport.Mostrar("Listado de Artículos", New CachedCrpListaArticulos)
    End Sub

    Private Sub BtnSaldos_Click(sender As Object, e As EventArgs) Handles BtnSaldos.Click
        If esNuevo Then Exit Sub
        ' Each click opens a new non-modal window owned by this one.
        Dim frm As New AyuConsultaStock
        frm.Owner = Me
        frm.Text = "Saldos por Bodega Articulo " & txtCodbus.Text.Trim & " " & txtNomart.Text
        frm.CODBUS = txtCodbus.Text.Trim
        frm.Show()
    End Sub

    Private Sub BtnImagenes_Click(sender As Object, e As EventArgs) Handles BtnImagenes.Click
        If esNuevo Then Exit Sub
        ' The default instance serves as the single images window, switched to the current
        ' article. When it is already open, it reloads and is activated instead of being shown
        ' again.
        FormImagenesArticulo.Owner = Me
        FormImagenesArticulo.Text = "IMAGENES " & txtCodbus.Text.Trim & " " & txtNomart.Text
        FormImagenesArticulo.codigoarticulo = txtCodbus.Text.Trim
        If FormImagenesArticulo.Visible Then
            FormImagenesArticulo.CargaDocumentacion(False, False, False)
            FormImagenesArticulo.Activate()
        Else
            FormImagenesArticulo.Show()
        End If
    End Sub

    ''' <summary>A click on the image opens the viewer on that image.</summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        If esNuevo OrElse PictureBox1.Tag Is Nothing Then Exit Sub
        FormImagenesArticulo.Owner = Me
        FormImagenesArticulo.codigoarticulo = txtCodbus.Text.Trim
        FormImagenesArticulo.CargaDocumentacion(True, True)
    End Sub

    Private Sub BtnDocumentos_Click(sender As Object, e As EventArgs) Handles BtnDocumentos.Click
        If esNuevo Then Exit Sub
        Dim codbus As String = txtCodbus.Text.Trim
        ' An open documents window for the same article is brought forward instead of opening a
        ' second one; other articles get their own window.
        For Each frmo As Form In Application.OpenForms
            If TypeOf frmo Is FormDocumentosArticulo AndAlso CType(frmo, FormDocumentosArticulo).codigoarticulo = codbus Then
                frmo.Activate()
                Exit Sub
            End If
        Next
        Dim frm As New FormDocumentosArticulo
        frm.Text = "Documentación " & codbus & " " & txtNomart.Text
        frm.codigoarticulo = codbus
        frm.Show()
    End Sub

    ''' <summary>Adds the colour, size or characteristic typed in its list with the next code.</summary>
    Private Sub BtnCaracteristica_Click(sender As Object, e As EventArgs) Handles BtnColor.Click, BtnTalla.Click, BtnCaracteristica.Click
        ' One handler serves the three buttons, and the sender picks the list.
        Dim cmb As ComboBox = If(sender Is BtnColor, CmbColor, If(sender Is BtnTalla, CmbTalla, CmbCaracteristica))
        Dim texto As String = cmb.Text.Trim.ToUpper
        ' A blank text, or one already in the list exactly as upper-cased, adds nothing.
        If texto = "" OrElse cmb.Items.Contains(texto) Then Exit Sub
        Dim art As New Articulos(StrCon)
        If sender Is BtnColor Then
            ' The code is set to "0" before ultimoColor, so if that call leaves it unchanged the
            ' new code is 1. A last code of 14 gives 15. Talla and Característica follow the same
            ' pattern.
            art.codColor = "0" : art.ultimoColor()
            art.codColor = (Val(art.codColor) + 1).ToString
            art.descripcionColor = Lit(texto) : art.colornuevo = 1
            art.guardarColor()
        ElseIf sender Is BtnTalla Then
            art.codTalla = "0" : art.ultimaTalla()
            art.codTalla = (Val(art.codTalla) + 1).ToString
            art.descripcionTalla = Lit(texto) : art.tallanuevo = 1
            art.guardarTalla()
        Else
            art.codCaracteristica = "0" : art.ultimaCaracteristica()
            art.codCaracteristica = (Val(art.codCaracteristica) + 1).ToString
            art.descripcionCaracteristica = Lit(texto) : art.Caracteristicanuevo = 1
            art.guardarCaracteristica()
        End If
        ' The lists are reloaded and the typed text is put back, so the new value shows as chosen.
        CargarCaracteristicas()
        cmb.Text = texto
    End Sub
#End Region

#Region "Apoyo"
    ''' <summary>Text for the class's quoted SQL: a quote is doubled.</summary>
    Private Shared Function Lit(texto As String) As String
        Return If(texto, "").Replace("'", "''")
    End Function

    Private Shared Function Codigo(cmb As ComboBox) As Long
        ' No selection, or a non-numeric value, saves 0.
        If cmb.SelectedValue Is Nothing OrElse Not IsNumeric(cmb.SelectedValue) Then Return 0
        Return CLng(cmb.SelectedValue)
    End Function

    ''' <summary>Selects the row whose value reads the same as valor (the class keeps codes as Long).</summary>
    Private Shared Sub Elegir(cmb As ComboBox, valor As Object)
        Dim dt As DataTable = TryCast(cmb.DataSource, DataTable)
        If dt Is Nothing OrElse valor Is Nothing Then Exit Sub
        For i As Integer = 0 To dt.Rows.Count - 1
            ' The values are compared as trimmed text, so a Long 3 matches a column value of "3"
            ' or 3.
            If dt.Rows(i)(cmb.ValueMember).ToString.Trim = valor.ToString.Trim Then
                cmb.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    Private Shared Function Cifra(valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) OrElse Not IsNumeric(valor) Then Return ""
        ' Up to four decimals with trailing zeros dropped; for example, 1234.5 shows as 1,234.5
        ' with the current culture's separators.
        Return CDec(valor).ToString("#,##0.####")
    End Function

    Private Shared Function Uno(valor As Object) As Boolean
        Return valor IsNot Nothing AndAlso IsNumeric(valor) AndAlso CDec(valor) <> 0
    End Function
#End Region

End Class
