''' <summary>
''' The main window: the menu of the permission tree (each entry enabled by its flag in permisos),
''' the company on the status bar, and the connection sensor that honours the administrator's
''' close (terminarapp) and message (msgusr) requests.
''' </summary>
Public Class FrmMenuPrincipal
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Read in Load: when it is Nothing, the status label and the window title keep their defaults.
    ''' It must be set before the form loads.
    ''' </summary>
    Public unRegistro As Registro
    Friend WithEvents MenuPrincipal As New MenuStrip
    Friend WithEvents lblEmpresa As New ToolStripStatusLabel
    ''' <summary>
    ''' Started only when carga_sensor = 1, with an interval taken from time_sensor in seconds.
    ''' </summary>
    Friend WithEvents TimerSensor As New Timer

    ''' <summary>
    ''' The whole menu is built here. Each entry's Enabled is fixed from permisos as it stands at
    ''' construction, so flags changed later do not alter the menu. Grupo adds top-level items and
    ''' Opcion adds child items, and both go through Habilitado.
    ''' </summary>
    Public Sub New()
        Text = "Inventario"
        ClientSize = New Size(1000, 650)
        StartPosition = FormStartPosition.CenterScreen
        Dim barra As New StatusStrip
        barra.Items.Add(lblEmpresa)
        Controls.Add(barra)
        Controls.Add(MenuPrincipal)
        MainMenuStrip = MenuPrincipal

        ' A disabled group does not open its drop-down, so a child entry is reachable only when
        ' both its own flag and its group's flag allow it.
        Dim abastecimiento = Grupo("Abastecimiento", "nodo001")
        Opcion(abastecimiento, "Archivo de Proveedores", "nodo002", Sub() Abrir(New FrmProveedores))
        Opcion(abastecimiento, "Listado de Proveedores", "nodo007", Sub() FrmCrystalReport.Mostrar("Listado de Proveedores", New CachedCrpListaProveedores))
        Opcion(abastecimiento, "Orden de Compra", "nodo008", Sub() Abrir(New FrmOrdendeCompra))
        ' Entries written without New use the Visual Basic default form instance, so reopening
        ' them brings back the same window. Entries with New create a fresh window on every click.
        Opcion(abastecimiento, "Generar Orden de Compra", "nodo010", Sub() Abrir(FrmGenerarOC))
        Opcion(abastecimiento, "Requisición de Materiales", "nodo014", Sub() Abrir(New FrmSolicitud))
        ' This entry shares nodo008 with Orden de Compra, so one flag governs both.
        Opcion(abastecimiento, "Importaciones", "nodo008", Sub() Abrir(New FrmImportaciones))

        Dim inventario = Grupo("Inventario", "nodo020")
        Opcion(inventario, "Artículos", "nodo021", Sub() Abrir(FrmMaestroArticulos))
        Opcion(inventario, "Unidades de Medida", "nodo028", Sub() Abrir(New FrmUnidades))
        Opcion(inventario, "Ubicaciones de Almacén", "nodo035", Sub() Abrir(New FrmBodegas))
        Opcion(inventario, "Líneas", "nodo041", Sub() Abrir(New FrmFamilias))
        Opcion(inventario, "Sublíneas", "nodo041", Sub() Abrir(New FrmSubFamilias))
        ' An empty flag name makes Habilitado return True, so this entry is enabled whatever
        ' permisos holds.
        Opcion(inventario, "Listas de Precios", "", Sub() Abrir(New FrmListaPrecios))
        Opcion(inventario, "Unidades de Negocio", "", Sub() Abrir(New FrmUnidadesNegocio))
        Opcion(inventario, "Ítems de Gasto", "", Sub() Abrir(New FrmItemsGasto))
        Opcion(inventario, "Provisión Salidas", "nodo048", Sub() Abrir(New FrmConsumo))
        Opcion(inventario, "Provisión Entradas", "nodo055", Sub() Abrir(New FrmEntrada))
        Opcion(inventario, "Inventario Físico", "nodo062", Sub() Abrir(New FrmTomaInventario))
        Opcion(inventario, "Movimientos Internos", "nodo069", Sub() Abrir(New FrmTraspaso))
        Opcion(inventario, "Devoluciones", "nodo069", Sub() Abrir(New FrmDevolucion))
        Opcion(inventario, "Parámetros de Inventario", "", Sub() Abrir(New FrmParametrosInv))

        Dim costos = Grupo("Costos", "nodo078")
        Opcion(costos, "Cálculo de Costos", "nodo080", Sub() Abrir(FrmCalculoCostos))
        Opcion(costos, "Corrección Monetaria", "nodo099", Sub() Abrir(FrmCorrecionMonetaria))

        Dim ventas = Grupo("Ventas", "")
        Opcion(ventas, "Documentos de Venta", "", Sub() Abrir(FrmDocumentos))
        Opcion(ventas, "Clientes", "", Sub() Abrir(New FrmClientes))
        Opcion(ventas, "Vendedores", "", Sub() Abrir(New FrmVendedores))
        Opcion(ventas, "Locales", "", Sub() Abrir(New FrmLocales))
        Opcion(ventas, "Formas de Pago", "", Sub() Abrir(New FrmFormasPago))
        Opcion(ventas, "Monedas", "", Sub() Abrir(New FrmMonedas))
        Opcion(ventas, "Bancos", "", Sub() Abrir(New FrmBancos))
        Opcion(ventas, "Parámetros de Ventas", "", Sub() Abrir(New FrmParametrosVen))

        ' This group uses nodo020, the same flag as the Inventario group, so both groups are
        ' enabled or disabled together.
        Dim informes = Grupo("Informes", "nodo020")
        Opcion(informes, "Auxiliar de Existencia", "", Sub() Abrir(New FrmImpAuxiliarExistencia))
        Opcion(informes, "Stock por Bodega", "", Sub() Abrir(FrmStockBodega))
        Opcion(informes, "Stock Crítico", "", Sub() Abrir(FrmStockCritico))
        Opcion(informes, "Stock Valorizado", "", Sub() Abrir(FrmStockValorizado))
        Opcion(informes, "Stock de Componentes", "", Sub() Abrir(FrmStockComponentes))
        Opcion(informes, "Stock por Bodegas", "", Sub() Informe(17))
        Opcion(informes, "Stock Negativo", "", Sub() Informe(19))
        Opcion(informes, "Entradas / Pendiente Orden de Compra", "", Sub() Abrir(FrmEntradasCompra))
        Opcion(informes, "Ranking Proveedores", "", Sub() Informe(4))
        Opcion(informes, "Compras Mensuales", "", Sub() Informe(5))
        Opcion(informes, "Matriz de Proveedores", "", Sub() Abrir(FrmInformeMatrizProveedores))
        Opcion(informes, "Entregas por Solicitud", "", Sub() Abrir(FrmInformeSolicitud))
        Opcion(informes, "Consumos", "", Sub() Abrir(FrmInformeConsumos))
        Opcion(informes, "Recepciones de Compras e Internas", "", Sub() Abrir(FrmInformeEntrada))
        Opcion(informes, "Informe de Recepciones", "", Sub() Abrir(FrmInformeDeRecepciones))
        Opcion(informes, "Guías de Despacho", "", Sub() Abrir(FrmInformeGuias))
        Opcion(informes, "Toma de Inventario", "", Sub() Abrir(FrmInformeToma))
        ' The empty action means a click on Listados only opens its sub-menu.
        Dim listados = Opcion(informes, "Listados", "", Sub()
                                                          End Sub)
        Dim nombres() As String = {"Artículos", "Pendiente Orden de Compra", "Entregas por Solicitud", "Ranking Proveedores",
                                   "Compras Mensuales", "Consumos", "Orden de Compra", "Auxiliar de Existencia", "Stock", "Recepciones"}
        ' Each entry receives its 1-based position, so "Artículos" calls Listado(1) and
        ' "Recepciones" calls Listado(10). The copy into numero is needed because a lambda that
        ' captured the For variable itself would see its final value.
        For n As Integer = 1 To nombres.Length
            Dim numero As Integer = n
            Opcion(listados, nombres(n - 1), "", Sub() Listado(numero))
        Next

        Dim administracion = Grupo("Administración", "nodo082")
        Opcion(administracion, "Usuarios", "nodo082", Sub() Abrir(FrmUsuarios))
        Opcion(administracion, "Listado de Usuarios", "nodo082", Sub() FrmCrystalReport.Mostrar("Listado de Usuarios", New CachedCrpListaUsuario))
        Opcion(administracion, "Perfiles", "nodo109", Sub() Abrir(New FrmPerfiles))

        Dim utilidades = Grupo("Utilidades", "")
        Opcion(utilidades, "Impresora", "", Sub() Abrir(New FrmImpresoras))
        ' The designer edits the template of the document code in its Tag.
        Dim diseno = Opcion(utilidades, "Diseño de Documentos", "", Sub()
                                                                      End Sub)
        ' The code is the text before the first space, and Substring(2) removes "digit plus
        ' space". For example, "6 Orden de Compra" gives code 6 and caption "Orden de Compra".
        ' This only works because every code here is a single digit.
        For Each d As String In {"1 Recepción de Compra", "2 Consumo", "3 Traspaso", "4 Recepción Interna", "6 Orden de Compra", "8 Solicitud"}
            Dim codigo As Integer = CInt(d.Split(" "c)(0))
            Opcion(diseno, d.Substring(2), "", Sub() Abrir(New FrmDiseñadorDocumentos With {.Tag = codigo}))
        Next
        Opcion(utilidades, "Archivos", "", Sub() Abrir(New FrmArchivos))
        Opcion(utilidades, "Imágenes de Artículos", "", Sub() Abrir(New FrmPruebaImagenes))
        Opcion(utilidades, "Salir", "", Sub() Close())
    End Sub

    ''' <summary>
    ''' A flag opens its entry when it reads 1 or True; an empty flag name is always open.
    ''' </summary>
    Private Function Habilitado(ByVal nodo As String) As Boolean
        ' Unlike FrmMaestroBase.Permitido, missing permisos disables the entry here instead of
        ' enabling it. The flag is read as the property named by nodo, and "true" is accepted in
        ' any letter case.
        If nodo = "" Then Return True
        If permisos Is Nothing Then Return False
        Dim valor As String = CStr(CallByName(permisos, nodo, CallType.Get))
        Return valor IsNot Nothing AndAlso (valor.Trim = "1" OrElse valor.Trim.ToUpper = "TRUE")
    End Function

    Private Function Grupo(ByVal texto As String, ByVal nodo As String) As ToolStripMenuItem
        Dim item As New ToolStripMenuItem(texto)
        item.Enabled = Habilitado(nodo)
        MenuPrincipal.Items.Add(item)
        Return item
    End Function

    Private Function Opcion(ByVal padre As ToolStripMenuItem, ByVal texto As String, ByVal nodo As String, ByVal accion As Action) As ToolStripMenuItem
        Dim item As New ToolStripMenuItem(texto)
        item.Enabled = Habilitado(nodo)
        ' The Action is wrapped in a lambda so it fits the Click event signature.
        AddHandler item.Click, Sub() accion()
        padre.DropDownItems.Add(item)
        Return item
    End Function

    ''' <summary>
    ''' A menu entry opens its screen empty: a lookup that only brought an open document forward
    ''' leaves abrirdoc set, which would make this screen load that document.
    ''' </summary>
    Private Sub Abrir(ByVal frm As Form)
        abrirdoc = False
        ' A screen that closes itself in Load (the designer when no blank template is wanted) is
        ' not shown. Mono lists it as open and then fails in Show on the disposed maximized
        ' window, where .NET returns; disposing it again takes it off the open forms.
        Try
            frm.Show()
        Catch ex As ObjectDisposedException When frm.IsDisposed
            frm.Dispose()
            Exit Sub
        End Try
        ' For a default instance that is already open, Activate brings it to the front.
        frm.Activate()
    End Sub

    Private Sub FrmMenuPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If unRegistro IsNot Nothing Then
            lblEmpresa.Text = unRegistro.empresa & "   -   " & login_id
            Text = "Inventario - " & unRegistro.empresa
        End If
        If carga_sensor = 1 Then
            ' The interval is in milliseconds. Math.Max keeps it at least 1000, so a time_sensor
            ' of 0 or less gives one tick per second instead of an invalid interval.
            TimerSensor.Interval = Math.Max(1, time_sensor) * 1000
            TimerSensor.Start()
        End If
    End Sub

    Private Sub TimerSensor_Tick(sender As Object, e As EventArgs) Handles TimerSensor.Tick
        ' terminarapp and msgusr are checked right after this call on every tick.
        ConexionOK(True)
        If terminarapp Then
            ' The timer is stopped first so that no further tick runs while the balloon shows and
            ' the application exits.
            TimerSensor.Stop()
            Mensaje_Balloom(Me, "Cierre del Sistema", "El administrador ha cerrado la aplicación", 3, 4)
            Application.Exit()
        ElseIf msgusr <> "" Then
            Mensaje_Balloom(Me, "Mensaje del Administrador", msgusr, 10, 2)
            ' Clearing msgusr after showing it means each message appears once rather than on
            ' every tick.
            msgusr = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens a sales document of this application by its number.
    ''' </summary>
    Public Sub abrirDocumento(ByVal coddoc As String, ByVal grudoc As String, ByVal numinv As String)
        ' This uses the same default instance as the "Documentos de Venta" entry, so an open
        ' window is reused. Note that AbrirDocumento takes grudoc before coddoc, the reverse of
        ' this method's parameter order.
        FrmDocumentos.Show()
        FrmDocumentos.Activate()
        FrmDocumentos.AbrirDocumento(grudoc, coddoc, numinv)
    End Sub

End Class
