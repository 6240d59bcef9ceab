''' <summary>
''' The main window: the menu of the permission tree (each entry enabled by its flag in permisos),
''' the company on the status bar, and the connection sensor that honours the administrator's
''' close (terminarapp) and message (msgusr) requests.
''' </summary>
Public Class FrmMenuPrincipal
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Public unRegistro As Registro
    Friend WithEvents MenuPrincipal As New MenuStrip
    Friend WithEvents lblEmpresa As New ToolStripStatusLabel
    Friend WithEvents TimerSensor As New Timer

    Public Sub New()
        Text = "Inventario"
        ClientSize = New Size(1000, 650)
        StartPosition = FormStartPosition.CenterScreen
        Dim barra As New StatusStrip
        barra.Items.Add(lblEmpresa)
        Controls.Add(barra)
        Controls.Add(MenuPrincipal)
        MainMenuStrip = MenuPrincipal

        Dim abastecimiento = Grupo("Abastecimiento", "nodo001")
        Opcion(abastecimiento, "Archivo de Proveedores", "nodo002", Sub() Abrir(New FrmProveedores))

        Dim informes = Grupo("Informes", "nodo020")

        Dim administracion = Grupo("Administración", "nodo082")

        Dim utilidades = Grupo("Utilidades", "")
        Opcion(utilidades, "Clientes", "", Sub() Abrir(New FrmClientes))
        Opcion(utilidades, "Impresora", "", Sub() Abrir(New FrmImpresoras))
        Opcion(utilidades, "Diseño de Documentos", "", Sub() Abrir(New FrmDiseñadorDocumentos))
        Opcion(utilidades, "Archivos", "", Sub() Abrir(New FrmArchivos))
        Opcion(utilidades, "Salir", "", Sub() Close())
    End Sub

    ''' <summary>
    ''' A flag opens its entry when it reads 1 or True; an empty flag name is always open.
    ''' </summary>
    Private Function Habilitado(ByVal nodo As String) As Boolean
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
        AddHandler item.Click, Sub() accion()
        padre.DropDownItems.Add(item)
        Return item
    End Function

    Private Sub Abrir(ByVal frm As Form)
        frm.Show()
        frm.Activate()
    End Sub

    Private Sub FrmMenuPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If unRegistro IsNot Nothing Then
            lblEmpresa.Text = unRegistro.empresa & "   -   " & login_id
            Text = "Inventario - " & unRegistro.empresa
        End If
        If carga_sensor = 1 Then
            TimerSensor.Interval = Math.Max(1, time_sensor) * 1000
            TimerSensor.Start()
        End If
    End Sub

    Private Sub TimerSensor_Tick(sender As Object, e As EventArgs) Handles TimerSensor.Tick
        ConexionOK(True)
        If terminarapp Then
            TimerSensor.Stop()
            Mensaje_Balloom(Me, "Cierre del Sistema", "El administrador ha cerrado la aplicación", 3000, 4)
            Application.Exit()
        ElseIf msgusr <> "" Then
            Mensaje_Balloom(Me, "Mensaje del Administrador", msgusr, 10000, 2)
            msgusr = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens a sales document of this application by its number.
    ''' </summary>
    Public Sub abrirDocumento(ByVal coddoc As String, ByVal grudoc As String, ByVal numinv As String)
    End Sub

End Class
