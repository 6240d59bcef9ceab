''' <summary>
''' Filter of the valued stock report (Informe 11, invStockValorizado): dates, warehouse, detail
''' level (article, family, subfamily) and all or negative stock. Informe reads the default
''' instance, so the menu opens it as FrmStockValorizado.Show().
''' </summary>
Public Class FrmStockValorizado
    Inherits FrmFiltroInforme

    Friend CmbCodbodi As ComboBox
    Friend DTPInicial, DTPFinal As DateTimePicker
    Friend CheckDetallado, CheckFamilia, CheckSubFamilia, rbStockTodos, rbStockNegativo As RadioButton

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmStockValorizado"
        Me.Text = "Informe de Stock Valorizado"
        DTPInicial = Fecha("DTPInicial")
        DTPInicial.Value = New Date(Today.Year, 1, 1)
        DTPFinal = Fecha("DTPFinal")
        Fila("Fecha desde / hasta", DTPInicial, DTPFinal)
        CmbCodbodi = Combo("CmbCodbodi")
        Fila("Bodega", CmbCodbodi)
        Rangos()
        CheckDetallado = Opcion("CheckDetallado", "Por artículo", True)
        CheckFamilia = Opcion("CheckFamilia", "Por familia")
        CheckSubFamilia = Opcion("CheckSubFamilia", "Por subfamilia")
        Fila("Resumen", Grupo(CheckDetallado, CheckFamilia, CheckSubFamilia))
        rbStockTodos = Opcion("rbStockTodos", "Todos", True)
        rbStockNegativo = Opcion("rbStockNegativo", "Solo negativos")
        Fila("Stock", Grupo(rbStockTodos, rbStockNegativo))
        Botones()
    End Sub

    Protected Overrides Sub Cargar()
        Enlazar(CmbCodbodi, Tabla(SqlBodegas, New Object() {0, "TODAS"}))
    End Sub

    Protected Overrides Sub Emitir()
        If FechasOk(DTPInicial, DTPFinal) Then Informe(11, 0, Me)
    End Sub
End Class
