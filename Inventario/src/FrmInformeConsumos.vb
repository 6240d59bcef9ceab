''' <summary>
''' Filter of the consumption reports: Informe 6 (detailed), 20 (by article), 21 (by business unit)
''' or 22 (by item, with brand), chosen in CmbInforme. An unchecked date leaves that side of the
''' range open. Informe reads the default instance, so the menu opens it as
''' FrmInformeConsumos.Show().
''' </summary>
Public Class FrmInformeConsumos
    Inherits FrmFiltroInforme

    ''' <summary>
    ''' CmbInforme index to report number: 0→6, 1→20, 2→21, 3→22.
    ''' </summary>
    Private Shared ReadOnly Numeros As Integer() = {6, 20, 21, 22}
    Friend WithEvents CmbInforme As ComboBox
    Friend CmbCodUniIni, CmbCodUniFin, CmbCodbodi, CmbCodbodf, cmbItemDesde, cmbItemHasta As ComboBox
    Friend WithEvents txtMarca As TextBox
    Friend DtpIni, DtpFin As DateTimePicker
    Friend rbConsumos, rbDevoluciones, rbConDev As RadioButton
    Friend TxtNumIni, TxtNumFin As TextBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmInformeConsumos"
        Me.Text = "Informe de Consumos"
        CmbInforme = Combo("CmbInforme", 250)
        CmbInforme.Items.AddRange(New Object() {"Consumos detallado", "Consumos por artículo", "Consumos por unidad de negocio", "Consumos por ítem"})
        Fila("Informe", CmbInforme)
        DtpIni = Fecha("DtpIni", True)
        DtpIni.Value = New Date(Today.Year, Today.Month, 1)
        DtpFin = Fecha("DtpFin", True)
        Fila("Fecha desde / hasta", DtpIni, DtpFin)
        rbConsumos = Opcion("rbConsumos", "Consumos")
        rbDevoluciones = Opcion("rbDevoluciones", "Devoluciones")
        rbConDev = Opcion("rbConDev", "Consumos y devoluciones", True)
        Fila("Movimientos", Grupo(rbConsumos, rbDevoluciones, rbConDev))
        TxtNumIni = Numero("TxtNumIni", "0")
        TxtNumFin = Numero("TxtNumFin", "999999999")
        Fila("Documento desde / hasta", TxtNumIni, TxtNumFin)
        CmbCodUniIni = Combo("CmbCodUniIni", 170)
        CmbCodUniFin = Combo("CmbCodUniFin", 170)
        Fila("Unidad de negocio", CmbCodUniIni, CmbCodUniFin)
        CmbCodbodi = Combo("CmbCodbodi", 170)
        CmbCodbodf = Combo("CmbCodbodf", 170)
        Fila("Bodega desde / hasta", CmbCodbodi, CmbCodbodf)
        cmbItemDesde = Combo("cmbItemDesde", 170)
        cmbItemHasta = Combo("cmbItemHasta", 170)
        Fila("Ítem desde / hasta", cmbItemDesde, cmbItemHasta)
        Rangos()
        ' Brand of report 22, picked with F2 in ayuMarcas (TODAS, SIN MARCA, brands).
        txtMarca = Texto("txtMarca", "TODAS", 200)
        Fila("Marca", txtMarca)
        CmbInforme.SelectedIndex = 0
        Botones()
    End Sub

    Protected Overrides Sub Cargar()
        Rango(CmbCodUniIni, CmbCodUniFin, SqlUniNeg, 0, 999999)
        Rango(CmbCodbodi, CmbCodbodf, SqlBodegas, 0, 99999999)
        Rango(cmbItemDesde, cmbItemHasta, SqlItems, 0, 999999999, "(PRIMERO)", "(ÚLTIMO)")
    End Sub

    Private Sub txtMarca_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMarca.KeyDown
        If e.KeyCode <> Keys.F2 Then Exit Sub
        e.Handled = True
        ' Cleared first, so closing ayuMarcas without a pick leaves the brand unchanged.
        nombreMarca = ""
        Using f As New ayuMarcas
            f.ShowDialog(Me)
        End Using
        If Not String.IsNullOrEmpty(nombreMarca) Then txtMarca.Text = nombreMarca
    End Sub

    Private Sub CmbInforme_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbInforme.SelectedIndexChanged
        ' The brand only applies to report 22 (index 3). The Nothing check covers the event firing
        ' before txtMarca exists.
        If txtMarca IsNot Nothing Then txtMarca.Enabled = (CmbInforme.SelectedIndex = 3)
    End Sub

    Protected Overrides Sub Emitir()
        ' Dates are compared only when both ends are checked.
        If DtpIni.Checked AndAlso DtpFin.Checked AndAlso Not FechasOk(DtpIni, DtpFin) Then Exit Sub
        ' Empty document bounds go back to the full range.
        If TxtNumIni.Text.Trim = "" Then TxtNumIni.Text = "0"
        If TxtNumFin.Text.Trim = "" Then TxtNumFin.Text = "999999999"
        ' Math.Max sends index -1 (no selection) to report 6.
        Informe(Numeros(Math.Max(CmbInforme.SelectedIndex, 0)), 0, Me)
    End Sub
End Class
