''' <summary>
''' Filter of the critical stock report (Informe 13, invStockCritico): a warehouse range, or all
''' warehouses consolidated (bodi..bodf). Informe reads the default instance, so the menu opens it
''' as FrmStockCritico.Show().
''' </summary>
Public Class FrmStockCritico
    Inherits FrmFiltroInforme

    ''' <summary>Warehouse range of the consolidated report: every warehouse.</summary>
    Public bodi As Integer = 0, bodf As Integer = 99999999
    Friend WithEvents chkConsolida As CheckBox
    Friend CmbCodbodi, CmbCodbodf, ComboBox1 As ComboBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmStockCritico"
        Me.Text = "Informe de Stock Crítico"
        CmbCodbodi = Combo("CmbCodbodi", 170)
        CmbCodbodf = Combo("CmbCodbodf", 170)
        Fila("Bodega desde / hasta", CmbCodbodi, CmbCodbodf)
        chkConsolida = Marca("chkConsolida", "Consolidado (todas las bodegas)")
        Fila("", chkConsolida)
        Rangos()
        ' The index is sent as SoloSaldo to sp_invStock_Critico.
        ComboBox1 = Combo("ComboBox1", 170)
        ComboBox1.Items.AddRange(New Object() {"Todos los artículos", "Solo con saldo"})
        ComboBox1.SelectedIndex = 0
        Fila("Artículos", ComboBox1)
        Botones()
    End Sub

    Protected Overrides Sub Cargar()
        Rango(CmbCodbodi, CmbCodbodf, SqlBodegas, bodi, bodf)
    End Sub

    Private Sub chkConsolida_CheckedChanged(sender As Object, e As EventArgs) Handles chkConsolida.CheckedChanged
        CmbCodbodi.Enabled = Not chkConsolida.Checked
        CmbCodbodf.Enabled = Not chkConsolida.Checked
    End Sub

    Protected Overrides Sub Emitir()
        Informe(13, 0, Me)
    End Sub
End Class
