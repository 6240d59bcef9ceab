Imports System.Data.SqlClient
Imports Inventario

''' <summary>The start: the login check against Usuarios and the permission flags of the user's profile.</summary>
Public Class InicioTests

    Implements IDisposable

    Public Sub New()
        BaseDeDatos.Preparar()
    End Sub

    ' The other tests write as admin.
    Public Sub Dispose() Implements IDisposable.Dispose
        login_id = "admin"
    End Sub

    ' A wrong password is refused; admin/admin is accepted and becomes the session's login_id.
    <Fact>
    Public Sub ValidarUsuario_rechaza_clave_erronea_y_acepta_admin()
        login_id = "nadie"
        Assert.False(Inicio.ValidarUsuario("admin", "otra"))
        Assert.Equal("nadie", login_id)
        Assert.True(Inicio.ValidarUsuario("admin", "admin"))
        Assert.Equal("admin", login_id)
    End Sub

    ' A profile that opens only Abastecimiento / Archivo de Proveedores gives its user those flags and no others.
    <Fact>
    Public Sub LeerPermisos_da_solo_los_nodos_del_perfil()
        Using cn As New SqlConnection(StrCon)
            cn.Open()
            Dim cmd As New SqlCommand("DELETE FROM Usuarios WHERE login = @login; DELETE FROM InvPerfiles WHERE codigo = @perfil;" &
                " INSERT INTO InvPerfiles (codigo, nombre, nodo001, nodo002, nodo020, nodo082) VALUES (@perfil, 'COMPRAS', '1', '1', '0', '0');" &
                " INSERT INTO Usuarios (login, nomusu, perfil, clave) VALUES (@login, 'COMPRADOR', @perfil, 'c1')", cn)
            cmd.Parameters.AddWithValue("@login", "comprador")
            cmd.Parameters.AddWithValue("@perfil", "COMPRAS")
            cmd.ExecuteNonQuery()
        End Using
        Assert.True(Inicio.ValidarUsuario("comprador", "c1"))
        Dim permisos As New Cls_IngModulos(StrCon)
        ' Its result is not used by the start (it reads a second row after the flags), only the flags.
        permisos.LeerPermisos()
        Assert.Equal("1", Trim(permisos.nodo001))
        Assert.Equal("1", Trim(permisos.nodo002))
        Assert.NotEqual("1", Trim(permisos.nodo020 & ""))
        Assert.NotEqual("1", Trim(permisos.nodo082 & ""))
    End Sub

End Class
