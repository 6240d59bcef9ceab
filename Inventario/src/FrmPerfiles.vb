''' <summary>
''' Profiles (InvPerfiles): code, name and the permission nodes of the menu, one check per node
''' ('1' checked, '0' not). Opened from Administración/Perfiles and from the users screen.
''' </summary>
Public Class FrmPerfiles
    Inherits FrmMantenedor

    ''' <summary>
    ''' Both boxes hold the profile being edited; txtCodigo is locked once a stored profile is
    ''' shown, so its text is then always the profile that Grabar and Eliminar act on.
    ''' </summary>
    Friend WithEvents txtCodigo, txtNombre As TextBox
    ''' <summary>
    ''' Item i of this list stands for row i of Nodos, so reading and saving pair checks with node
    ''' properties by position alone; reordering either side would grant the wrong permissions.
    ''' </summary>
    Friend WithEvents clbNodos As CheckedListBox
    Friend WithEvents btnBuscar, btnNuevo, btnGrabar, btnEliminar, btnTodos, btnNinguno, btnCerrar As Button

    ''' <summary>
    ''' Code of the profile currently shown from storage, or "" when none. Consulta uses it to skip
    ''' a repeat lookup, and btnEliminar uses it to know what to delete.
    ''' </summary>
    Private _cargado As String = ""

    ''' <summary>The nodes of Cls_IngModulos with their captions, in menu order.</summary>
    Public Shared ReadOnly Nodos As String(,) = {
        {"nodo001", "ABASTECIMIENTO"}, {"nodo002", "Abastecimiento\Archivo de Proveedores"},
        {"nodo003", "Abastecimiento\Archivo de Proveedores\Buscar"}, {"nodo004", "Abastecimiento\Archivo de Proveedores\Nuevo"},
        {"nodo005", "Abastecimiento\Archivo de Proveedores\Modificar"}, {"nodo006", "Abastecimiento\Archivo de Proveedores\Borrar"},
        {"nodo007", "Abastecimiento\Archivo de Proveedores\Imprimir"}, {"nodo008", "Abastecimiento\Orden de Compra"},
        {"nodo009", "Abastecimiento\Orden de Compra\Buscar"}, {"nodo010", "Abastecimiento\Orden de Compra\Nuevo"},
        {"nodo011", "Abastecimiento\Orden de Compra\Modificar"}, {"nodo012", "Abastecimiento\Orden de Compra\Borrar"},
        {"nodo013", "Abastecimiento\Orden de Compra\Imprimir"}, {"nodo014", "Abastecimiento\Requisición de Materiales"},
        {"nodo015", "Abastecimiento\Requisición de Materiales\Buscar"}, {"nodo016", "Abastecimiento\Requisición de Materiales\Nuevo"},
        {"nodo017", "Abastecimiento\Requisición de Materiales\Modificar"}, {"nodo018", "Abastecimiento\Requisición de Materiales\Borrar"},
        {"nodo019", "Abastecimiento\Requisición de Materiales\Imprimir"}, {"nodo020", "INVENTARIO"},
        {"nodo021", "Inventario\Artículos"}, {"nodo022", "Inventario\Artículos\Buscar"}, {"nodo023", "Inventario\Artículos\Nuevo"},
        {"nodo024", "Inventario\Artículos\Personalizar colores"}, {"nodo025", "Inventario\Artículos\Modificar"},
        {"nodo026", "Inventario\Artículos\Borrar"}, {"nodo027", "Inventario\Artículos\Imprimir"},
        {"nodo028", "Inventario\Unidades de Medida"}, {"nodo029", "Inventario\Unidades de Medida\Buscar"},
        {"nodo030", "Inventario\Unidades de Medida\Nuevo"}, {"nodo031", "Inventario\Unidades de Medida\Personalizar colores"},
        {"nodo032", "Inventario\Unidades de Medida\Modificar"}, {"nodo033", "Inventario\Unidades de Medida\Borrar"},
        {"nodo034", "Inventario\Unidades de Medida\Imprimir"}, {"nodo035", "Inventario\Ubicaciones de Almacén\Buscar"},
        {"nodo036", "Inventario\Ubicaciones de Almacén\Nueva"}, {"nodo037", "Inventario\Ubicaciones de Almacén\Personalizar colores"},
        {"nodo038", "Inventario\Ubicaciones de Almacén\Modificar"}, {"nodo039", "Inventario\Ubicaciones de Almacén\Borrar"},
        {"nodo040", "Inventario\Ubicaciones de Almacén\Imprimir"}, {"nodo041", "Inventario\Sublíneas"},
        {"nodo042", "Inventario\Sublíneas\Buscar"}, {"nodo043", "Inventario\Sublíneas\Nuevo"},
        {"nodo044", "Inventario\Sublíneas\Personalizar colores"}, {"nodo045", "Inventario\Sublíneas\Modificar"},
        {"nodo046", "Inventario\Sublíneas\Borrar"}, {"nodo047", "Inventario\Sublíneas\Imprimir"},
        {"nodo048", "Inventario\Provisión Salidas"}, {"nodo049", "Inventario\Provisión Salidas\Buscar"},
        {"nodo050", "Inventario\Provisión Salidas\Nuevo"}, {"nodo051", "Inventario\Provisión Salidas\Personalizar colores"},
        {"nodo052", "Inventario\Provisión Salidas\Modificar"}, {"nodo053", "Inventario\Provisión Salidas\Borrar"},
        {"nodo054", "Inventario\Provisión Salidas\Imprimir"}, {"nodo055", "Inventario\Provisión Entradas"},
        {"nodo056", "Inventario\Provisión Entradas\Buscar"}, {"nodo057", "Inventario\Provisión Entradas\Nuevo"},
        {"nodo058", "Inventario\Provisión Entradas\Personalizar colores"}, {"nodo059", "Inventario\Provisión Entradas\Modificar"},
        {"nodo060", "Inventario\Provisión Entradas\Borrar"}, {"nodo061", "Inventario\Provisión Entradas\Imprimir"},
        {"nodo062", "Inventario\Inventario Físico"}, {"nodo063", "Inventario\Inventario Físico\Buscar"},
        {"nodo064", "Inventario\Inventario Físico\Nuevo"}, {"nodo065", "Inventario\Inventario Físico\Personalizar colores"},
        {"nodo066", "Inventario\Inventario Físico\Modificar"}, {"nodo067", "Inventario\Inventario Físico\Borrar"},
        {"nodo068", "Inventario\Inventario Físico\Imprimir"}, {"nodo069", "Inventario\Movimientos Internos"},
        {"nodo070", "Inventario\Movimientos Internos\Buscar"}, {"nodo071", "Inventario\Movimientos Internos\Nuevo"},
        {"nodo072", "Inventario\Movimientos Internos\Personalizar colores"}, {"nodo073", "Inventario\Movimientos Internos\Modificar"},
        {"nodo074", "Inventario\Movimientos Internos\Borrar"}, {"nodo075", "Inventario\Movimientos Internos\Imprimir"},
        {"nodo076", "PV Estadísticas"}, {"nodo077", "Movimiento de Costos"}, {"nodo078", "COSTOS"},
        {"nodo079", "Costos\Estadística de Costos"}, {"nodo080", "Costos\Promedios"}, {"nodo081", "Costos\Costos promedio por sublínea"},
        {"nodo082", "ADMINISTRACIÓN\Permisos"}, {"nodo083", "Administración\Permisos Inventarios"},
        {"nodo084", "Administración\Permisos Artículos"}, {"nodo085", "Administración\Permisos Unidades de Medida"},
        {"nodo086", "Administración\Permisos Ubicaciones"}, {"nodo087", "Administración\Permisos Sublíneas"},
        {"nodo088", "Administración\Permisos Provisión Salidas"}, {"nodo089", "Administración\Permisos Provisión Entradas"},
        {"nodo090", "Administración\Permisos Inventario Físico"}, {"nodo091", "Administración\Permisos Movimientos Internos"},
        {"nodo092", "Administración\Permisos Abastecimiento"}, {"nodo093", "Administración\Permisos Orden de Compra"},
        {"nodo094", "Administración\Permisos Requisición"}, {"nodo095", "Administración\Permisos Proveedores"},
        {"nodo096", "COSTOS (informes)"}, {"nodo097", "Costos\Costos de Ventas por Sublínea"},
        {"nodo098", "Costos\Costos de Entrada por Sublínea"}, {"nodo099", "Costos\Costo de Reportes"},
        {"nodo100", "Costos\Costos Promedios"}, {"nodo101", "Costos\Costos de Ventas por Proveedor"},
        {"nodo102", "Editar Perfiles"}, {"nodo103", "ALMACÉN"}, {"nodo104", "Inventario maestro"},
        {"nodo105", "Almacén\Provisiones"}, {"nodo106", "Almacén\Salidas"}, {"nodo107", "Almacén\Entradas"},
        {"nodo108", "Almacén\Movimientos Internos"}, {"nodo109", "PERFILES"},
        {"nodo40", "Nodo 40"}, {"nodo41", "Nodo 41"}, {"nodo42", "Nodo 42"},
        {"nodo43", "Nodo 43"}, {"nodo44", "Nodo 44"}, {"nodo45", "Nodo 45"}}

    ''' <summary>
    ''' Builds the controls, filling the check list from Nodos in row order. Each item drops the
    ''' first four characters of the node name, so {"nodo001", "ABASTECIMIENTO"} shows as "001
    ''' ABASTECIMIENTO" and "nodo40" shows as "40".
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmPerfiles"
        Me.Text = "PERFILES"
        Me.ClientSize = New Size(560, 560)
        txtCodigo = Caja("txtCodigo", 100, 50)
        txtCodigo.CharacterCasing = CharacterCasing.Upper
        btnBuscar = Boton("btnBuscar", "Buscar", 70)
        btnBuscar.Height = 22
        Fila("Código", txtCodigo, btnBuscar)
        txtNombre = Caja("txtNombre", 380, 100)
        Fila("Nombre", txtNombre)
        clbNodos = New CheckedListBox With {.Name = "clbNodos", .CheckOnClick = True, .IntegralHeight = False,
                                            .Location = New Point(12, Linea), .Size = New Size(536, 400)}
        For i As Integer = 0 To Nodos.GetUpperBound(0)
            clbNodos.Items.Add(Nodos(i, 0).Substring(4) & "  " & Nodos(i, 1))
        Next
        Controls.Add(clbNodos)
        Linea += 408
        btnNuevo = Boton("btnNuevo", "Nuevo", 75)
        btnGrabar = Boton("btnGrabar", "Grabar", 75)
        btnEliminar = Boton("btnEliminar", "Eliminar", 75)
        btnTodos = Boton("btnTodos", "Marcar todo", 85)
        btnNinguno = Boton("btnNinguno", "Desmarcar", 80)
        btnCerrar = Boton("btnCerrar", "Cerrar", 75)
        Botones(btnNuevo, btnGrabar, btnEliminar, btnTodos, btnNinguno, btnCerrar)
    End Sub

    Private Sub FrmPerfiles_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Starts in the empty new-profile state, with the code box editable and focused.
        Limpiar()
    End Sub

    Private Sub Limpiar()
        ' Emptying _cargado matters: with the old code still here, typing that same code again
        ' would make Consulta return at once and show nothing.
        _cargado = ""
        txtCodigo.Enabled = True
        txtCodigo.Clear()
        txtNombre.Clear()
        Marcar(False)
        ' Deleting is offered only after a stored profile has been loaded or saved.
        btnEliminar.Enabled = False
        Me.Text = "PERFILES"
        txtCodigo.Focus()
    End Sub

    Private Sub Marcar(ByVal valor As Boolean)
        For i As Integer = 0 To clbNodos.Items.Count - 1
            clbNodos.SetItemChecked(i, valor)
        Next
    End Sub

    ''' <summary>A node reads as granted when it holds "1" or "True".</summary>
    Public Shared Function Otorgado(ByVal valor As Object) As Boolean
        ' Nothing and DBNull count as not granted. Trimming means " 1 " is granted, and the
        ' case-blind compare also accepts "TRUE". Anything else, such as "0", "" or "S", is not
        ' granted.
        If valor Is Nothing OrElse IsDBNull(valor) Then Return False
        Dim v As String = CStr(valor).Trim
        Return v = "1" OrElse v.Equals("True", StringComparison.OrdinalIgnoreCase)
    End Function

    Private Sub Consulta()
        Dim codigo As String = txtCodigo.Text.Trim
        ' An empty code or the profile already on screen is not read again, so checks changed but
        ' not yet saved are not overwritten.
        If codigo = "" OrElse codigo = _cargado Then Exit Sub
        Dim p As New Usuarios(StrCon)
        p.perfil = codigo
        ' On success Leer_Perfil is expected to have filled nomper and the node properties of p.
        If p.Leer_Perfil() Then
            _cargado = codigo
            txtCodigo.Enabled = False
            txtNombre.Text = p.nomper
            For i As Integer = 0 To Nodos.GetUpperBound(0)
                ' CallByName reads the property named in Nodos, for example p.nodo001. Every node
                ' name must exist on Usuarios, or this late-bound call raises an error.
                clbNodos.SetItemChecked(i, Otorgado(CallByName(p, Nodos(i, 0), CallType.Get)))
            Next
            btnEliminar.Enabled = True
            Me.Text = "PERFIL " & codigo
        Else
            ' Unknown code: the checks are cleared, but the typed name is kept. The code stays
            ' editable and _cargado stays "", so Grabar will create the profile.
            Marcar(False)
            Me.Text = "PERFIL NUEVO " & codigo
        End If
    End Sub

    Private Sub txtCodigo_Leave(sender As Object, e As EventArgs) Handles txtCodigo.Leave
        ' After a load the code box is disabled, so only a code still being typed triggers the
        ' lookup.
        If txtCodigo.Enabled Then Consulta()
    End Sub

    ''' <summary>AyuPerfiles answers through the global perfil, which is put back afterwards.</summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Dim anterior As String = perfil
        ' Emptied before the dialog, so a still-empty perfil afterwards means nothing was chosen.
        perfil = ""
        Dim ayuda As New AyuPerfiles
        ayuda.ShowDialog()
        Dim elegido As String = If(perfil, "").ToString.Trim
        perfil = anterior
        ' Both "" and "0" count as no choice.
        If elegido <> "" AndAlso elegido <> "0" Then
            ' Limpiar runs first so that _cargado is "" and Consulta cannot skip the chosen code,
            ' even if it is the one already shown.
            Limpiar()
            txtCodigo.Text = elegido
            Consulta()
        End If
    End Sub

    Private Sub btnGrabar_Click(sender As Object, e As EventArgs) Handles btnGrabar.Click
        Dim codigo As String = txtCodigo.Text.Trim
        ' Both required fields are listed in the one warning, whichever is missing.
        If codigo = "" OrElse txtNombre.Text.Trim = "" Then
            Alerta_Msgbox(vbCrLf & "Código" & vbCrLf & "Nombre", "Complete los Siguientes Campos:")
            Exit Sub
        End If
        Dim p As New Usuarios(StrCon)
        p.perfil = codigo
        ' Leer_Perfil decides between insert and update; the screen values are set after it.
        p.Leer_Perfil()
        ' The name is assigned after Leer_Perfil, which would otherwise replace it with the stored
        ' value.
        p.nomper = txtNombre.Text.Trim
        For i As Integer = 0 To Nodos.GetUpperBound(0)
            ' Writes every check back by position as "1" or "0" into the property named in Nodos,
            ' the same form that Otorgado reads.
            CallByName(p, Nodos(i, 0), CallType.Let, If(clbNodos.GetItemChecked(i), "1", "0"))
        Next
        ' On success the screen enters the same loaded state as Consulta. On failure nothing on
        ' screen changes and no message is shown here.
        If p.Grabar_Perfil() Then
            _cargado = codigo
            txtCodigo.Enabled = False
            btnEliminar.Enabled = True
            Me.Text = "PERFIL " & codigo
            Info_Msgbox("Perfil Grabado")
        End If
    End Sub

    ''' <summary>A profile that users still have cannot be deleted.</summary>
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        If _cargado = "" Then Exit Sub
        Dim usuarios As Integer = 0
        ' The count is taken straight from the Usuarios table. The Using block closes the
        ' connection before any message is shown.
        Using cn As New SqlClient.SqlConnection(StrCon)
            cn.Open()
            Dim cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM Usuarios WHERE perfil = @perfil", cn)
            cmd.Parameters.AddWithValue("@perfil", _cargado)
            usuarios = CInt(cmd.ExecuteScalar())
        End Using
        If usuarios > 0 Then
            ' The count is shown, for example "Imposible Eliminar - Perfil asignado a 3
            ' usuario(s)".
            Alerta_Msgbox("Imposible Eliminar - Perfil asignado a " & usuarios & " usuario(s)")
            Exit Sub
        End If
        ' Only a Yes answer continues. Any other answer leaves the profile loaded.
        If PreguntaSimple_Msgbox() <> vbYes Then Exit Sub
        Dim p As New Usuarios(StrCon)
        p.perfil = _cargado
        p.Borrar_Perfil()
        ' The form is cleared after the delete call whatever Borrar_Perfil returns.
        Limpiar()
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        ' Drops the loaded profile without saving, leaving an empty editable code.
        Limpiar()
    End Sub

    Private Sub btnTodos_Click(sender As Object, e As EventArgs) Handles btnTodos.Click
        ' Only the checks change; nothing is stored until Grabar.
        Marcar(True)
    End Sub

    Private Sub btnNinguno_Click(sender As Object, e As EventArgs) Handles btnNinguno.Click
        Marcar(False)
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        ' Closes without saving pending check changes.
        Me.Close()
    End Sub

End Class
