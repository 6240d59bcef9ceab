''' <summary>
''' Users (Usuarios of the Inventario catalog): login, name, position, business unit, profile and
''' password. The login is typed or picked with ayuUsuarios, which writes it into
''' My.Forms.FrmUsuarios.txtLogin; the menu opens the default instance (FrmUsuarios.Show()).
''' </summary>
Public Class FrmUsuarios
    Inherits FrmMantenedor

    ''' <summary>
    ''' WithEvents lets the Leave and Click handlers below attach to these controls.
    ''' </summary>
    Friend WithEvents txtLogin, txtNomusu, txtCargo, txtPerfil, txtClave, txtClave2 As TextBox
    Friend WithEvents CmbCodcen As ComboBox
    Friend WithEvents lblNomper As Label
    Friend WithEvents btnBuscar, btnPerfil As Button
    Friend WithEvents btnNuevo, btnGrabar, btnEliminar, btnPerfiles, btnCerrar As Button

    ''' <summary>
    ''' Replaced on every load, save and delete, so no state carries over between users.
    ''' </summary>
    Private unUsuario As Usuarios
    ''' <summary>
    ''' The login currently loaded, or "" when none is. It stops the same login being reloaded over
    ''' edits, and it gates deletion.
    ''' </summary>
    Private _cargado As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmUsuarios"
        Me.Text = "USUARIOS"
        Me.ClientSize = New Size(520, 290)
        txtLogin = Caja("txtLogin", 140, 20)
        txtLogin.CharacterCasing = CharacterCasing.Lower
        btnBuscar = Boton("btnBuscar", "Buscar", 70)
        btnBuscar.Height = 22
        Fila("Usuario (login)", txtLogin, btnBuscar)
        txtNomusu = Caja("txtNomusu", 340, 100)
        Fila("Nombre", txtNomusu)
        txtCargo = Caja("txtCargo", 340, 100)
        Fila("Cargo", txtCargo)
        CmbCodcen = Combo("CmbCodcen", 240)
        Fila("Unidad de Negocio", CmbCodcen)
        txtPerfil = Caja("txtPerfil", 90, 50)
        txtPerfil.CharacterCasing = CharacterCasing.Upper
        btnPerfil = Boton("btnPerfil", "...", 30)
        btnPerfil.Height = 22
        lblNomper = New Label With {.Name = "lblNomper", .AutoSize = False, .Width = 200, .Height = 20}
        Fila("Perfil", txtPerfil, btnPerfil, lblNomper)
        txtClave = Caja("txtClave", 140, 50)
        txtClave.UseSystemPasswordChar = True
        Fila("Clave", txtClave)
        txtClave2 = Caja("txtClave2", 140, 50)
        txtClave2.UseSystemPasswordChar = True
        Fila("Repita la Clave", txtClave2)
        btnNuevo = Boton("btnNuevo", "Nuevo", 80)
        btnGrabar = Boton("btnGrabar", "Grabar", 80)
        btnEliminar = Boton("btnEliminar", "Eliminar", 80)
        btnPerfiles = Boton("btnPerfiles", "Perfiles", 80)
        btnCerrar = Boton("btnCerrar", "Cerrar", 80)
        Botones(btnNuevo, btnGrabar, btnEliminar, btnPerfiles, btnCerrar)
    End Sub

    Private Sub FrmUsuarios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim oConexion As New ClsConexion
        ' BDD_ runs before any object is built on StrCon for the combo.
        oConexion.BDD_("Inventario")
        Dim uncentro As New UniNeg(StrCon)
        uncentro.Carga_Combo(CmbCodcen)
        Limpiar()
    End Sub

    Private Sub Limpiar()
        unUsuario = New Usuarios(StrCon)
        _cargado = ""
        txtLogin.Enabled = True
        txtLogin.Clear()
        txtNomusu.Clear()
        txtCargo.Clear()
        txtPerfil.Clear()
        lblNomper.Text = ""
        txtClave.Clear()
        txtClave2.Clear()
        ' The first business unit is preselected, or none when the combo is empty.
        CmbCodcen.SelectedIndex = If(CmbCodcen.Items.Count > 0, 0, -1)
        btnEliminar.Enabled = False
        Me.Text = "USUARIOS"
        txtLogin.Focus()
    End Sub

    ''' <summary>Loads the user typed in txtLogin; an unknown login stays on screen as a new user.</summary>
    Private Sub Consulta()
        Dim login As String = txtLogin.Text.Trim
        If login = "" OrElse login = _cargado Then Exit Sub
        unUsuario = New Usuarios(StrCon)
        unUsuario.login = login
        If unUsuario.Leer() Then
            _cargado = login
            ' Disabling the login freezes the key of the loaded user. The Leave handler then no
            ' longer calls Consulta.
            txtLogin.Enabled = False
            txtNomusu.Text = unUsuario.nomusu
            txtCargo.Text = unUsuario.cargo
            ' codcen is stored with a leading "0" ("01" for unit 1).
            Dim cen As Integer = CInt(Val(unUsuario.codcen))
            If CmbCodcen.Items.Count > 0 Then CmbCodcen.SelectedValue = cen
            txtPerfil.Text = unUsuario.perfil
            MostrarPerfil()
            ' The stored password fills both boxes, so Validaciones' match check passes unless the
            ' user retypes one.
            txtClave.Text = unUsuario.clave
            txtClave2.Text = unUsuario.clave
            btnEliminar.Enabled = True
            Me.Text = "USUARIO " & login.ToUpper
        Else
            Me.Text = "USUARIO NUEVO " & login.ToUpper
        End If
    End Sub

    Private Sub MostrarPerfil()
        lblNomper.Text = ""
        If txtPerfil.Text.Trim = "" Then Exit Sub
        Dim p As New Usuarios(StrCon)
        p.perfil = txtPerfil.Text.Trim
        If p.Leer_Perfil() Then lblNomper.Text = p.nomper Else lblNomper.Text = "(no existe)"
    End Sub

    Private Sub txtLogin_Leave(sender As Object, e As EventArgs) Handles txtLogin.Leave
        If txtLogin.Enabled Then Consulta()
    End Sub

    ''' <summary>
    ''' ayuUsuarios writes the chosen login into the default instance; when this window is another
    ''' instance the value is copied over from there.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' Reading My.Forms.FrmUsuarios creates the default instance if it does not exist yet.
        Dim predeterminado As FrmUsuarios = My.Forms.FrmUsuarios
        ' This snapshot shows afterwards whether the help wrote a new login.
        Dim antes As String = predeterminado.txtLogin.Text
        Dim ayuda As New ayuUsuarios
        ayuda.ShowDialog()
        ayuda.Dispose()
        ' When this window is the default instance, the help has already written into its own
        ' txtLogin.
        If predeterminado IsNot Me Then
            Dim elegido As String = predeterminado.txtLogin.Text
            If elegido <> antes Then txtLogin.Text = elegido
            ' A default instance that is not shown, such as one created only by the access above,
            ' is disposed.
            If Not predeterminado.Visible Then predeterminado.Dispose()
        End If
        ' Limpiar clears the login, so it is kept in a local and restored. Clearing first resets
        ' _cargado, so Consulta does not skip, and it removes the previous user's fields.
        If txtLogin.Text.Trim <> "" AndAlso txtLogin.Text.Trim <> _cargado Then
            Dim login As String = txtLogin.Text
            Limpiar()
            txtLogin.Text = login
            Consulta()
        End If
    End Sub

    ''' <summary>AyuPerfiles returns its choice in the global perfil, which is put back afterwards.</summary>
    Private Sub btnPerfil_Click(sender As Object, e As EventArgs) Handles btnPerfil.Click
        ' The global perfil is emptied so only a choice made in the help counts. It is restored
        ' afterwards so other code still sees its value.
        Dim anterior As String = perfil
        perfil = ""
        Dim ayuda As New AyuPerfiles
        ayuda.ShowDialog()
        Dim elegido As String = If(perfil, "").ToString.Trim
        perfil = anterior
        ' An empty value or "0" is treated as no choice, and the current profile stays.
        If elegido <> "" AndAlso elegido <> "0" Then
            txtPerfil.Text = elegido
            MostrarPerfil()
        End If
    End Sub

    Private Sub txtPerfil_Leave(sender As Object, e As EventArgs) Handles txtPerfil.Leave
        MostrarPerfil()
    End Sub

    Private Function Validaciones() As Boolean
        Dim mensaje As String = ""
        If txtLogin.Text.Trim = "" Then mensaje &= "Usuario (login)" & vbCrLf
        If txtNomusu.Text.Trim = "" Then mensaje &= "Nombre" & vbCrLf
        If txtPerfil.Text.Trim = "" Then mensaje &= "Perfil" & vbCrLf
        ' The password is not trimmed, so spaces count, and both boxes must match exactly.
        If txtClave.Text = "" Then mensaje &= "Clave" & vbCrLf
        If mensaje <> "" Then
            Alerta_Msgbox(vbCrLf & mensaje, "Complete los Siguientes Campos:")
            Return False
        End If
        If txtClave.Text <> txtClave2.Text Then
            Alerta_Msgbox("Las Claves no coinciden")
            txtClave2.Focus()
            Return False
        End If
        ' The profile must exist as well as be filled in.
        Dim p As New Usuarios(StrCon)
        p.perfil = txtPerfil.Text.Trim
        If Not p.Leer_Perfil() Then
            Alerta_Msgbox("El Perfil no existe")
            txtPerfil.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub btnGrabar_Click(sender As Object, e As EventArgs) Handles btnGrabar.Click
        If Not Validaciones() Then Exit Sub
        Dim login As String = txtLogin.Text.Trim
        ' The result of Leer is ignored: an existing login is updated with its stored values
        ' preloaded, and an unknown login goes to Grabar as a new user.
        unUsuario = New Usuarios(StrCon)
        unUsuario.login = login
        unUsuario.Leer()
        unUsuario.nomusu = txtNomusu.Text.Trim
        unUsuario.cargo = txtCargo.Text.Trim
        ' Grabar stores "0" & codcen.
        unUsuario.codcen = If(CmbCodcen.SelectedIndex >= 0, CStr(CmbCodcen.SelectedValue), "")
        unUsuario.perfil = txtPerfil.Text.Trim
        unUsuario.clave = txtClave.Text
        If unUsuario.Grabar() Then
            ' After a successful save, the screen enters the same loaded state that Consulta sets.
            _cargado = login
            txtLogin.Enabled = False
            btnEliminar.Enabled = True
            Me.Text = "USUARIO " & login.ToUpper
            Info_Msgbox("Usuario Grabado")
        End If
    End Sub

    ''' <summary>The user logged in now cannot delete himself.</summary>
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        If _cargado = "" Then Exit Sub
        ' The login of the current session is compared ignoring case.
        If String.Equals(_cargado, login_id, StringComparison.OrdinalIgnoreCase) Then
            Alerta_Msgbox("No puede eliminar el usuario con que ingresó al sistema")
            Exit Sub
        End If
        If PreguntaSimple_Msgbox() <> vbYes Then Exit Sub
        unUsuario = New Usuarios(StrCon)
        unUsuario.login = _cargado
        ' Borrar runs only when the user is still found. The screen is cleared whatever the
        ' result.
        If unUsuario.Leer() AndAlso unUsuario.Borrar() Then Info_Msgbox("Usuario Eliminado")
        Limpiar()
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        Limpiar()
    End Sub

    Private Sub btnPerfiles_Click(sender As Object, e As EventArgs) Handles btnPerfiles.Click
        Dim f As New FrmPerfiles
        f.ShowDialog(Me)
        f.Dispose()
        ' The label is refreshed because profiles may have been edited or removed in FrmPerfiles.
        MostrarPerfil()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

End Class
