''' <summary>
''' Filter of the purchase order trace reports: Informe 1 (receipts against orders, TrazaOC_PE) or
''' 2 (pending of orders, TrazaOC_PE_Comparativo), both emitted with tipo 3 so Informe takes the
''' filters from here. ChkCantidad, ChkPrecio and ChkFec pick what is compared (Informe turns them
''' into Tipo). Informe reads the default instance, so the menu opens it as FrmEntradasCompra.Show().
''' </summary>
Public Class FrmEntradasCompra
    Inherits FrmFiltroInforme

    Friend rbEntradas, rbPendientes, ChkCantidad, ChkPrecio, ChkFec As RadioButton
    Friend DtpDesde, DtpHasta As DateTimePicker
    Friend TxtNumDoc, TxtRutDesde As NumeroEntero
    Friend CmbCodUniIni, CmbItem As ComboBox
    Friend CheckBox1 As CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmEntradasCompra"
        Me.Text = "Entradas por Orden de Compra"
        rbEntradas = Opcion("rbEntradas", "Entradas por orden de compra", True)
        rbPendientes = Opcion("rbPendientes", "Pendiente por orden de compra")
        Fila("Informe", Grupo(rbEntradas, rbPendientes))
        DtpDesde = Fecha("DtpDesde")
        DtpDesde.Value = New Date(Today.Year, Today.Month, 1)
        DtpHasta = Fecha("DtpHasta")
        Fila("Fecha desde / hasta", DtpDesde, DtpHasta)
        TxtNumDoc = Entero("TxtNumDoc", 0, Integer.MaxValue, 0)
        Fila("Orden de compra (0 = todas)", TxtNumDoc)
        TxtRutDesde = Entero("TxtRutDesde", 0, 99999999, 0)
        Fila("RUT proveedor (0 = todos)", TxtRutDesde)
        CmbCodUniIni = Combo("CmbCodUniIni")
        Fila("Unidad de negocio", CmbCodUniIni)
        CmbItem = Combo("CmbItem")
        Fila("Ítem", CmbItem)
        Rangos()
        ChkCantidad = Opcion("ChkCantidad", "Cantidad")
        ChkPrecio = Opcion("ChkPrecio", "Precio")
        ChkFec = Opcion("ChkFec", "Fecha", True)
        Fila("Comparar", Grupo(ChkCantidad, ChkPrecio, ChkFec))
        CheckBox1 = Marca("CheckBox1", "Solo con diferencias")
        Fila("", CheckBox1)
        Botones()
    End Sub

    Protected Overrides Sub Cargar()
        Enlazar(CmbCodUniIni, Tabla(SqlUniNeg, New Object() {0, "TODAS"}))
        Enlazar(CmbItem, Tabla(SqlItems, New Object() {0, "TODOS"}))
    End Sub

    Protected Overrides Sub Emitir()
        If FechasOk(DtpDesde, DtpHasta) Then Informe(If(rbPendientes.Checked, 2, 1), 3, Me)
    End Sub
End Class
