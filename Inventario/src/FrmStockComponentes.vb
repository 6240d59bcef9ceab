''' <summary>
''' Filter of the component stock report (Informe 16, invStockComponentes): article, family and
''' subfamily ranges. Informe reads the default instance, so the menu opens it as
''' FrmStockComponentes.Show().
''' </summary>
Public Class FrmStockComponentes
    Inherits FrmFiltroInforme

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmStockComponentes"
        Me.Text = "Informe de Stock de Componentes"
        Rangos()
        Botones()
    End Sub

    Protected Overrides Sub Emitir()
        Informe(16, 0, Me)
    End Sub
End Class
