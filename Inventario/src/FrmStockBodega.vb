''' <summary>
''' Filter of the stock report (Informe 9, invStock): one warehouse or all, per warehouse or
''' consolidated, and which balances to list. Informe reads the default instance, so the menu
''' opens it as FrmStockBodega.Show().
''' </summary>
Public Class FrmStockBodega
    Inherits FrmFiltroInforme

    Friend WithEvents chkConsolida As CheckBox
    Friend CmbCodbodi As ComboBox
    Friend OmitirCerosCheck, TraerNegativosCheck, TraerSolo0Check As CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmStockBodega"
        Me.Text = "Informe de Stock por Bodega"
        CmbCodbodi = Combo("CmbCodbodi")
        Fila("Bodega", CmbCodbodi)
        chkConsolida = Marca("chkConsolida", "Consolidado (todas las bodegas)")
        Fila("", chkConsolida)
        Rangos()
        OmitirCerosCheck = Marca("OmitirCerosCheck", "Omitir saldos cero")
        TraerSolo0Check = Marca("TraerSolo0Check", "Solo saldos cero")
        TraerNegativosCheck = Marca("TraerNegativosCheck", "Solo negativos")
        Fila("Saldos", Grupo(OmitirCerosCheck, TraerSolo0Check, TraerNegativosCheck))
        Botones()
    End Sub

    Protected Overrides Sub Cargar()
        Enlazar(CmbCodbodi, Tabla(SqlBodegas, New Object() {0, "TODAS"}))
    End Sub

    Private Sub chkConsolida_CheckedChanged(sender As Object, e As EventArgs) Handles chkConsolida.CheckedChanged
        ' Consolidated stock sums every warehouse.
        If chkConsolida.Checked AndAlso CmbCodbodi.Items.Count > 0 Then CmbCodbodi.SelectedIndex = 0
        CmbCodbodi.Enabled = Not chkConsolida.Checked
    End Sub

    Protected Overrides Sub Emitir()
        Informe(9, 0, Me)
    End Sub
End Class
