''' <summary>
''' Start of the program: configuration, login, permissions, session, company, main window.
''' </summary>
Module Inicio

    ''' <summary>
    ''' Permission flags of the logged-in user; the main window enables its menu from them.
    ''' </summary>
    Public permisos As Cls_IngModulos

    Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        ' As .NET does by default, an error that escapes a window's handler is reported and the
        ' program goes on; under Mono it would end Application.Run and close every window.
        AddHandler Application.ThreadException, AddressOf ErrorNoControlado
        If Type.GetType("Mono.Runtime") IsNot Nothing Then Application.AddMessageFilter(New TeclaProtegida)
        Miproceso = Process.GetCurrentProcess()

        Dim ini As New CIniClass
        ini.Archivo = dirini
        mi_Servidor = ini.LeeIni("DEFAULT", "server")
        usuario = ini.LeeIni("DEFAULT", "user")
        pass = ini.LeeIni("DEFAULT", "password")
        rutempresa = ini.LeeIni("DEFAULT", "rutempresa")
        bdempresa = ini.LeeIni("DEFAULT", "bdempresa")
        default_printer = ini.LeeIni("DEFAULT", "IMPRESORA")
        carga_inicial = ini.LeeIni("DEFAULT", "carga_inicial", "1")
        carga_sensor = ini.LeeIni("DEFAULT", "sensor", "1")
        time_sensor = ini.LeeIni("DEFAULT", "tiempo_sensor", "30")

        culture = New Globalization.CultureInfo("es-CL")
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Threading.Thread.CurrentThread.CurrentUICulture = culture
        ' Windows gives every program TMP; Mono reads variables by exact case, and the document
        ' screen asks for "tmp" (then "temp") to open and save files.
        If Environ("tmp") = "" Then Environment.SetEnvironmentVariable("tmp", IO.Path.GetTempPath())

        Dim conexion As New ClsConexion
        conexion.BDD_("Inventario")

        If Not Ingresar() Then Exit Sub

        permisos = New Cls_IngModulos(StrCon)
        permisos.LeerPermisos()
        Insertar_Log(True)

        My.DTE.Estructuras.Empresa.mdlEmpresa.Actualizar(Val(rutempresa))
        Dim parametros As New ParametrosInv(StrCon)
        parametros.Leer()
        FrmMenuPrincipal.unRegistro = New Registro(StrCon)
        FrmMenuPrincipal.unRegistro.Leer()

        Application.Run(FrmMenuPrincipal)
    End Sub

    ''' <summary>
    ''' An error no handler caught: written to the log and shown; the windows stay open.
    ''' </summary>
    Public Sub ErrorNoControlado(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        ' As .NET does, an error raised while one is being shown is dropped.
        If mostrandoError Then Exit Sub
        mostrandoError = True
        Try
            Log(dirdellog, "ERROR – " & e.Exception.Message, e.Exception.ToString, True, MessageBoxIcon.Error, "Error")
        Finally
            mostrandoError = False
        End Try
    End Sub

    Private mostrandoError As Boolean

    ''' <summary>
    ''' Mono pre-processes a key (ProcessCmdKey, ProcessDialogKey/Char, Tab with its Validating and
    ''' Validated) outside any try/catch, so an error there ends the loop of the window or dialog.
    ''' This filter, which Mono calls just before, does that step itself and hands an error to
    ''' ErrorNoControlado, as .NET does; the loop then only dispatches the key.
    ''' </summary>
    Friend Class TeclaProtegida
        Implements IMessageFilter

        Private Shared ReadOnly capturaTeclado As Reflection.FieldInfo = GetType(Application).GetField("keyboard_capture", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            ' WM_KEYDOWN, WM_CHAR, WM_SYSKEYDOWN, WM_SYSCHAR; an open menu's keys stay with Mono.
            If Not {&H100, &H102, &H104, &H106}.Contains(m.Msg) OrElse capturaTeclado.GetValue(Nothing) IsNot Nothing Then Return False
            Dim destino As Control = Control.FromHandle(m.HWnd)
            If destino Is Nothing Then Return False
            Dim tecla As Message = m
            m.Msg = 0
            Try
                Return destino.PreProcessControlMessage(tecla) = PreProcessControlState.MessageProcessed
            Catch ex As Exception
                Dim ventana As Form = destino.FindForm()
                ErrorNoControlado(destino, New Threading.ThreadExceptionEventArgs(ex))
                ' Mono gives the keyboard back to no window when the error box closes.
                If ventana IsNot Nothing AndAlso ventana.ActiveControl IsNot Nothing Then ventana.ActiveControl.Focus()
                Return False
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Asks for user and password until they match a row of Usuarios; False when cancelled.
    ''' </summary>
    Private Function Ingresar() As Boolean
        Do
            Dim frm As New Form With {.Text = "Ingreso al Sistema", .FormBorderStyle = FormBorderStyle.FixedDialog,
                                      .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(300, 120),
                                      .MaximizeBox = False, .MinimizeBox = False}
            Dim txtLogin As New TextBox With {.Name = "txtLogin", .Location = New Point(110, 15), .Width = 170}
            Dim txtClave As New TextBox With {.Name = "txtClave", .Location = New Point(110, 45), .Width = 170, .UseSystemPasswordChar = True}
            Dim btnAceptar As New Button With {.Text = "Aceptar", .Location = New Point(110, 80), .DialogResult = DialogResult.OK}
            Dim btnCancelar As New Button With {.Text = "Cancelar", .Location = New Point(200, 80), .DialogResult = DialogResult.Cancel}
            frm.Controls.AddRange(New Control() {New Label With {.Text = "Usuario", .Location = New Point(15, 18)}, txtLogin,
                                                 New Label With {.Text = "Clave", .Location = New Point(15, 48)}, txtClave, btnAceptar, btnCancelar})
            frm.AcceptButton = btnAceptar
            frm.CancelButton = btnCancelar
            If frm.ShowDialog() <> DialogResult.OK Then Return False

            If ValidarUsuario(txtLogin.Text.Trim, txtClave.Text) Then Return True
            Error_Msgbox("Usuario o clave incorrectos")
        Loop
    End Function

    ' True when login exists in Usuarios with that clave; then login_id and perfil are set.
    Public Function ValidarUsuario(ByVal login As String, ByVal clave As String) As Boolean
        Dim usu As New Usuarios(StrCon)
        usu.login = login
        If Not usu.Leer() OrElse Trim(usu.clave) <> clave Then Return False
        login_id = usu.login
        perfil = usu.perfil
        Return True
    End Function

End Module
