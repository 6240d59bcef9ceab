Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Inventario

''' <summary>RUT check digit and the key filters of the customer/supplier forms (Cls_Utiles).</summary>
Public Class UtilesRutTests

    ''' <summary>
    ''' xUnit builds a new instance of the test class for each test, so each test gets its own
    ''' Cls_Utiles.
    ''' </summary>
    Private ReadOnly u As New Cls_Utiles

    <Fact>
    Public Sub ValidarRut_acepta_el_digito_correcto()
        ' The expected digits follow the modulo 11 rule. For 12345678 the digits from the right,
        ' times the weights 2,3,4,5,6,7,2,3, sum to 138; 138 mod 11 is 6, and 11 − 6 = 5.
        Assert.True(u.ValidarRut("12345678", "5"))
        Assert.True(u.ValidarRut("76123456", "0"))
    End Sub

    <Fact>
    Public Sub ValidarRut_rechaza_un_digito_erroneo_o_vacio()
        Assert.False(u.ValidarRut("12345678", "4"))
        ' An empty digit and an empty number must each give False, not an exception.
        Assert.False(u.ValidarRut("12345678", ""))
        Assert.False(u.ValidarRut("", "5"))
    End Sub

    <Fact>
    Public Sub Modulo11_da_0_para_11_y_K_para_10()
        ' 1000013 weighs to 3·2 + 1·3 + 1·2 = 11, and 11 − 0 = 11 maps to "0". 1000005 gives 5·2 +
        ' 1·2 = 12; 12 mod 11 = 1, and 11 − 1 = 10 maps to "K".
        Assert.Equal("0", u.DigitoVerificador("1000013"))
        Assert.Equal("K", u.DigitoVerificador("1000005"))
        ' The check letter is accepted in either case.
        Assert.True(u.ValidarRut("1000005", "k"))
        Assert.True(u.ValidarRut("1000005", "K"))
    End Sub

    <Fact>
    Public Sub SoloNumeros_y_ValoresRut_descartan_lo_que_no_va()
        ' The result reads as whether the key press is discarded. Digits, backspace (8) and Enter
        ' (13) give False and a letter gives True; ValoresRut also lets k and K through.
        Assert.False(u.SoloNumeros("5"c))
        Assert.False(u.SoloNumeros(ChrW(8)))
        Assert.False(u.SoloNumeros(ChrW(13)))
        Assert.True(u.SoloNumeros("a"c))
        Assert.False(u.ValoresRut("k"c))
        Assert.False(u.ValoresRut("K"c))
        Assert.False(u.ValoresRut("7"c))
        Assert.True(u.ValoresRut("x"c))
    End Sub

End Class

''' <summary>Base of the tests that use the company catalog of the SQL Server stand-in.</summary>
Public MustInherit Class PruebaConBase

    ''' <summary>
    ''' xUnit runs this before every test, so the globals Preparar sets are in place each time.
    ''' </summary>
    Protected Sub New()
        BaseDeDatos.Preparar()
        Dim c As New ClsConexion
        c.BDD_("Inventario")
    End Sub

    ''' <summary>
    ''' Opens its own connection on StrCon for each call and returns ExecuteScalar's value: the
    ''' first column of the first row, or Nothing when no row comes back. pares alternates parameter
    ''' name and value, and a lone last item is skipped because the loop stops at Length − 2.
    ''' </summary>
    Protected Shared Function Ejecutar(ByVal sql As String, ParamArray pares() As Object) As Object
        Using cn As New SqlConnection(StrCon)
            cn.Open()
            Using cmd As New SqlCommand(sql, cn)
                ' With pares = {"@rut", 5}, Length is 2, so only i = 0 runs and adds @rut = 5.
                For i As Integer = 0 To pares.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(pares(i)), pares(i + 1))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' tabla is pasted into the SQL text and only the RUT is a parameter; every caller here passes
    ''' one of the fixed table names.
    ''' </summary>
    Protected Shared Function Cuenta(ByVal tabla As String, ByVal rut As Integer) As Integer
        Return CInt(Ejecutar("SELECT COUNT(*) FROM " & tabla & " WHERE rutcte = @rut", "@rut", rut))
    End Function

    ''' <summary>
    ''' Removes every row of the RUT from the six listed tables. Tests call it before and after
    ''' their work, so a run that failed before its cleanup does not leave rows that break the next
    ''' one.
    ''' </summary>
    Protected Shared Sub BorrarRut(ByVal rut As Integer)
        For Each t In {"conCtacte", "ConSucursales", "conContactos", "conDespachos", "conDirecciones", "invEncabezado"}
            Ejecutar("DELETE FROM " & t & " WHERE rutcte = @rut", "@rut", rut)
        Next
    End Sub

End Class

''' <summary>J24/J25: the Clientes record behind FrmClientes and FrmProveedores.</summary>
Public Class ClientesTests
    Inherits PruebaConBase

    ''' <summary>
    ''' This RUT differs from those of the other classes (98760002, 98760003, 98760005, 98760006),
    ''' so one class's cleanup never deletes another's rows.
    ''' </summary>
    Private Const Rut As Integer = 98760001

    ''' <summary>
    ''' Clears the RUT and confirms that Leer finds nothing, then fills a customer ready for Grabar.
    ''' tipo defaults to 1; the branch and dispatch tests pass 2.
    ''' </summary>
    Private Function Nuevo(Optional tipo As Integer = 1) As Clientes
        BorrarRut(Rut)
        Dim c As New Clientes(StrCon)
        c.rutcte = CStr(Rut)
        Assert.False(c.Leer())
        c.tipo = tipo
        ' A lower-case "k" checks that the digit is read back upper-case.
        c.digcte = "k"
        c.codcte = "20240131"
        ' The apostrophe checks that quotes in text survive the save and the read.
        c.nomcte = "COMERCIAL O'HIGGINS"
        c.gircte = "FERRETERIA"
        c.dircte = "AV. MATTA 100"
        c.ciudad = "SANTIAGO"
        c.comcte = 13101
        c.foncte1 = "222333444"
        c.emacte = "ventas@ohiggins.cl"
        c.codpag = 3
        c.plapag = 30D
        ' 1500000 and 250000 are chosen so the read-back discred can be checked as 1500000 −
        ' 250000 = 1250000.
        c.maxcred = "1500000"
        c.uticred = "250000"
        c.status = 2
        c.medpag = 1
        c.codven = 4
        c.cobrador = 5
        c.codlisp = 6
        c.codcen = 7
        c.fecsta = New Date(2024, 3, 15)
        c.ingcte = New Date(2024, 1, 2)
        Return c
    End Function

    <Fact>
    Public Sub Grabar_Leer_Borrar_ida_y_vuelta()
        Dim c = Nuevo()
        ' The read goes through a second object, so every value comes from the table and not from
        ' fields left on c.
        Assert.True(c.Grabar())
        Dim l As New Clientes(StrCon)
        l.rutcte = CStr(Rut)
        Assert.True(l.Leer())
        Assert.Equal("COMERCIAL O'HIGGINS", l.nomcte)
        Assert.Equal("K", l.digcte)
        Assert.Equal("20240131", l.codcte) ' a code of digits (the RUT) stays text, never a date
        Assert.Equal(1, l.tipo)
        Assert.Equal(2, l.status)
        Assert.Equal(13101, l.comcte)
        Assert.Equal(3, l.codpag)
        Assert.Equal(30D, l.plapag)
        Assert.Equal("1500000", l.maxcred)
        Assert.Equal("1250000", l.discred)
        Assert.Equal(5, l.cobrador)
        Assert.Equal(New Date(2024, 3, 15), l.fecsta.Date)
        ' Preparar set login_id to "admin"; appending "" turns Nothing into an empty string before
        ' the comparison.
        Assert.Equal(login_id & "", l.loging)
        Assert.True(l.Borrar())
        Assert.False(New Clientes(StrCon) With {.rutcte = CStr(Rut)}.Leer())
    End Sub

    <Fact>
    Public Sub Segundo_Grabar_actualiza_y_conserva_el_tipo_dado()
        Dim c = Nuevo()
        Assert.True(c.Grabar())
        ' tipo 9 on a second save must overwrite the first, and the count of 1 below shows the row
        ' was updated, not inserted again.
        c.tipo = 9
        c.nomcte = "OTRO NOMBRE"
        Assert.True(c.Grabar())
        Assert.Equal(1, Cuenta("conCtacte", Rut))
        Dim l As New Clientes(StrCon) With {.rutcte = CStr(Rut)}
        Assert.True(l.Leer())
        Assert.Equal(9, l.tipo)
        Assert.Equal("OTRO NOMBRE", l.nomcte)
        BorrarRut(Rut)
    End Sub

    <Fact>
    Public Sub Rut_vacio_o_no_numerico_no_lee_ni_graba()
        ' rutcte is never set, so Leer and Grabar must both return False; "12A" then checks that a
        ' RUT containing a letter is refused too.
        Dim c As New Clientes(StrCon)
        Assert.False(c.Leer())
        Assert.False(c.Grabar())
        c.rutcte = "12A"
        Assert.False(c.Leer())
        Assert.False(c.Borrar())
    End Sub

    <Fact>
    Public Sub Borrar_sin_Leer_no_borra()
        Assert.True(Nuevo().Grabar())
        ' otro has not called Leer, so its Borrar must return False and leave the row in place,
        ' although the RUT exists.
        Dim otro As New Clientes(StrCon) With {.rutcte = CStr(Rut)}
        Assert.False(otro.Borrar())
        Assert.Equal(1, Cuenta("conCtacte", Rut))
        BorrarRut(Rut)
    End Sub

    <Fact>
    Public Sub Borrar_quita_sucursales_contactos_y_despachos()
        Dim c = Nuevo(2)
        Assert.True(c.Grabar())
        c.codsuc = 1
        Assert.False(c.LeerSucursal())
        c.nomsuc = "CASA MATRIZ"
        Assert.True(c.GrabarSucursal())
        c.dirdes = "BODEGA NORTE 5"
        Assert.True(c.GrabarDespacho())
        ' The contact is saved through ClsContactos with branch and contact codes given as text;
        ' its result is not checked, but the count below is.
        Dim k As New ClsContactos(StrCon) With {.rutcte = CStr(Rut), .codsuc = "1", .codcon = "1", .nomcon = "JUAN"}
        k.Grabar()
        Assert.Equal(1, Cuenta("conContactos", Rut))
        ' After the customer's Borrar, no row of the RUT may remain in the customer, branch,
        ' contact or address tables.
        Assert.True(c.Borrar())
        For Each t In {"conCtacte", "ConSucursales", "conContactos", "conDirecciones"}
            Assert.Equal(0, Cuenta(t, Rut))
        Next
    End Sub

    ''' <summary>FrmClientes: a new customer gets branch 1 "CASA MATRIZ" with its own address.</summary>
    <Fact>
    Public Sub Sucursal_del_cliente_nuevo_es_casa_matriz()
        Dim c = Nuevo()
        Assert.True(c.Grabar())
        c.codsuc = 1
        ' The branch does not exist yet. GrabarSucursal_Cliente creates it with the customer's
        ' address and commune, AV. MATTA 100 and 13101 as set in Nuevo.
        Assert.False(c.LeerSucursal_Cliente())
        Assert.True(c.GrabarSucursal_Cliente())
        Dim l As New Clientes(StrCon) With {.rutcte = CStr(Rut), .codsuc = 1}
        Assert.True(l.LeerSucursal_Cliente())
        Assert.Equal("CASA MATRIZ", l.nomsuc)
        Assert.Equal("AV. MATTA 100", l.dirsuc)
        Assert.Equal(13101, l.comsuc)
        ' A second save updates the same branch.
        Assert.True(l.GrabarSucursal_Cliente())
        Assert.Equal(1, Cuenta("ConSucursales", Rut))
        BorrarRut(Rut)
    End Sub

    ''' <summary>FrmProveedores: the dispatch address is looked up by RUT and text before it is added.</summary>
    <Fact>
    Public Sub Despacho_se_encuentra_por_nombre()
        Dim c = Nuevo(2)
        Assert.True(c.Grabar())
        ' The mixed case, the trailing space and a commune name that matches nothing check three
        ' things. The lookup ignores case and the trailing space, and an unknown commune does not
        ' stop the save.
        c.dirdes = "Av. Matta 100 "
        c.comdes = "NO EXISTE"
        ' Nothing is found before GrabarDespacho, which is the case in which FrmProveedores adds
        ' the address.
        Assert.False(c.LeerDespachoNombre(CStr(Rut), "AV. MATTA 100"))
        c.ciudes = "Chillan Viejo"
        Assert.True(c.GrabarDespacho())
        Assert.True(c.LeerDespachoNombre(CStr(Rut), "av. matta 100"))
        Assert.False(c.LeerDespachoNombre(CStr(Rut), "OTRA CALLE 1"))
        Assert.Equal("CHILLAN VIEJO", c.LeerDespachos().Rows(0)("ciudad")) ' a typed city is kept
        Assert.Equal(1, c.LeerDespachos().Rows.Count)
        BorrarRut(Rut)
    End Sub

    ''' <summary>btn_Elimina: a RUT used by a document cannot be deleted.</summary>
    <Fact>
    Public Sub Cliente_Uso_informa_donde_se_usa()
        Dim c = Nuevo()
        Assert.True(c.Grabar())
        Assert.Equal("", c.Cliente_Uso())
        ' The document number is the RUT with a digit appended, so it differs from the supplier
        ' test's 987600021. The row is removed by its own key afterwards.
        Ejecutar("INSERT INTO invEncabezado (coddoc, numinv, rutcte) VALUES (1, 987600011, @rut)", "@rut", Rut)
        ' Each system that uses the RUT adds one line, "* name" and a newline; an unused RUT gives
        ' an empty string.
        Assert.Equal("* Sistema de Inventario" & vbNewLine, c.Cliente_Uso())
        Ejecutar("DELETE FROM invEncabezado WHERE coddoc = 1 AND numinv = 987600011")
        BorrarRut(Rut)
    End Sub

    <Fact>
    Public Sub Region_PorComuna_y_leer_comuna()
        ' The fixture rows are deleted first, so a run that failed before its cleanup does not
        ' make the inserts hit existing keys.
        Ejecutar("DELETE FROM PriComuna WHERE IdComuna = 99901")
        Ejecutar("DELETE FROM priRegion WHERE idRegion = 991")
        Ejecutar("INSERT INTO priRegion (idRegion, descripcion) VALUES (991, 'Region de Prueba')")
        Ejecutar("INSERT INTO PriComuna (IdComuna, idRegion, descripcion) VALUES (99901, 991, 'Comuna de Prueba')")
        Dim c As New Clientes(StrCon)
        c.idcomuna = 99901
        ' The region name comes back upper-cased, while nomcom keeps the stored case. The commune
        ' 99902 does not exist, so the lookups below give an empty string and False.
        Assert.Equal("REGION DE PRUEBA", c.Region_PorComuna())
        Assert.True(c.leer_comuna())
        Assert.Equal("Comuna de Prueba", c.nomcom)
        c.idcomuna = 99902
        Assert.Equal("", c.Region_PorComuna())
        Assert.False(c.leer_comuna())
        ' A dispatch address given by commune and region names keeps their ids.
        Dim d = Nuevo(2)
        Assert.True(d.Grabar())
        d.dirdes = "CALLE 1"
        ' The commune is given by name in upper case and matched to 'Comuna de Prueba'.
        ' GrabarDespacho therefore stores the commune id 99901 and its region 991, not the text.
        d.comdes = "COMUNA DE PRUEBA"
        Assert.True(d.GrabarDespacho())
        Assert.Equal(99901, CInt(Ejecutar("SELECT comdes FROM conDirecciones WHERE rutcte = @rut", "@rut", Rut)))
        Assert.Equal(991, CInt(Ejecutar("SELECT regdes FROM conDirecciones WHERE rutcte = @rut", "@rut", Rut)))
        BorrarRut(Rut)
        Ejecutar("DELETE FROM PriComuna WHERE IdComuna = 99901")
        Ejecutar("DELETE FROM priRegion WHERE idRegion = 991")
    End Sub

End Class

''' <summary>J26: the supplier record of clases_.vb and ClsRegion.</summary>
Public Class ProveedoresTests
    Inherits PruebaConBase

    Private Const Rut As Integer = 98760002

    <Fact>
    Public Sub Grabar_Leer_Borrar_ida_y_vuelta_con_casa_matriz()
        BorrarRut(Rut)
        Dim p As New Proveedores(StrCon)
        p.rutcte = CStr(Rut)
        Assert.False(p.Leer())
        p.digcte = "3"
        p.nomcte = "D'AGOSTINI LTDA"
        p.dircte = "LOS ALERCES 12"
        p.ciudad = "TEMUCO"
        ' tipo is set as text. The read-back compares it after ToString and Trim, so it may come
        ' back padded or as a number.
        p.tipo = "2"
        Assert.True(p.Grabar())
        ' A new supplier gets its main branch, codsuc 1 "CASA MATRIZ", from its own address.
        Assert.Equal("CASA MATRIZ", CStr(Ejecutar("SELECT nomsuc FROM ConSucursales WHERE rutcte = @rut AND codsuc = 1", "@rut", Rut)))
        ' Grabar creates the CASA MATRIZ branch exactly once for the new supplier.
        Assert.Equal(1, Cuenta("ConSucursales", Rut))
        Dim l As New Proveedores(StrCon)
        l.rutcte = CStr(Rut)
        Assert.True(l.Leer())
        Assert.Equal("D'AGOSTINI LTDA", l.nomcte)
        Assert.Equal("2", l.tipo.ToString.Trim)
        Assert.True(l.LeerSucursal())
        ' Borrar succeeds because l called Leer first. It also removes the branch Grabar created,
        ' as the zero counts show.
        Assert.True(l.Borrar())
        Assert.Equal(0, Cuenta("conCtacte", Rut))
        Assert.Equal(0, Cuenta("ConSucursales", Rut))
        Assert.False(New Proveedores(StrCon) With {.rutcte = CStr(Rut)}.Leer())
    End Sub

    <Fact>
    Public Sub Rut_vacio_no_lee_y_Borrar_sin_leer_no_borra()
        Dim p As New Proveedores(StrCon)
        p.rutcte = ""
        Assert.False(p.Leer())
        Assert.False(p.Borrar())
    End Sub

    <Fact>
    Public Sub Ocupado_lista_los_sistemas_que_usan_el_rut()
        BorrarRut(Rut)
        Dim p As New Proveedores(StrCon) With {.rutcte = CStr(Rut)}
        Assert.Equal("", p.Ocupado())
        ' This uses document type 6 instead of the customer test's 1, and the same line of text is
        ' expected.
        Ejecutar("INSERT INTO invEncabezado (coddoc, numinv, rutcte) VALUES (6, 987600021, @rut)", "@rut", Rut)
        Assert.Equal("* Sistema de Inventario" & vbNewLine, p.Ocupado())
        Ejecutar("DELETE FROM invEncabezado WHERE coddoc = 6 AND numinv = 987600021")
    End Sub

    <Fact>
    Public Sub ClsRegion_busca_comuna_exacta_y_ciudad_solo_ids()
        Ejecutar("DELETE FROM PriComuna WHERE IdComuna = 99911")
        Ejecutar("DELETE FROM priRegion WHERE idRegion = 992")
        Ejecutar("DELETE FROM Ciudad WHERE Id = 9921")
        Ejecutar("INSERT INTO priRegion (idRegion, descripcion) VALUES (992, 'REGION XCII')")
        Ejecutar("INSERT INTO PriComuna (IdComuna, idRegion, descripcion) VALUES (99911, 992, 'VILLA PRUEBA')")
        Ejecutar("INSERT INTO Ciudad (Id, Id_Region, Ciudad) VALUES (9921, 992, 'CIUDAD PRUEBA')")
        Dim r As New ClsRegion(StrCon)
        ' The name is found after trimming, but only whole: "VILLA" alone is not a match. The ids
        ' come back as strings.
        Assert.True(r.BuscarComuna("  VILLA PRUEBA "))
        Assert.Equal("99911", r.Id_Comuna)
        Assert.Equal("992", r.Id_Region)
        Assert.False(r.BuscarComuna("VILLA"))
        Dim c As New ClsRegion(StrCon)
        ' BuscarCiudad fills only Id_Ciudad and leaves Ciudad as Nothing. A new object with no ids
        ' set finds no region, city and commune.
        Assert.True(c.BuscarCiudad("CIUDAD PRUEBA"))
        Assert.Equal("9921", c.Id_Ciudad)
        Assert.Null(c.Ciudad)
        Assert.False(New ClsRegion(StrCon).LeerRegCiuCom())
        Ejecutar("DELETE FROM PriComuna WHERE IdComuna = 99911")
        Ejecutar("DELETE FROM priRegion WHERE idRegion = 992")
        Ejecutar("DELETE FROM Ciudad WHERE Id = 9921")
    End Sub

End Class

''' <summary>J22/J23: users and profiles (Usuarios), screens FrmUsuarios and FrmPerfiles.</summary>
Public Class UsuariosTests
    Inherits PruebaConBase

    <Fact>
    Public Sub Usuario_Grabar_Leer_Borrar_con_codcen_y_comillas()
        ' The fixed login 'prueba9' is removed first, so a row left by an earlier run does not
        ' decide the first Leer.
        Ejecutar("DELETE FROM Usuarios WHERE login = 'prueba9'")
        Dim u As New Usuarios(StrCon) With {.login = "prueba9"}
        ' Borrar deletes only after a successful Leer or Grabar.
        Assert.False(u.Leer())
        Assert.False(u.Borrar())
        u = New Usuarios(StrCon) With {.login = "prueba9"}
        ' Leer finds nothing here and its result is ignored; the fields are filled afterwards and
        ' Grabar inserts the user.
        u.Leer()
        u.nomusu = "BERNARDO O'HIGGINS"
        u.cargo = "BODEGUERO"
        u.codcen = "5"
        u.perfil = "ADMIN"
        ' Apostrophes in the name and in the password check the quoting on both save and read.
        u.clave = "cl'ave"
        Assert.True(u.Grabar())
        Dim l As New Usuarios(StrCon) With {.login = "prueba9"}
        Assert.True(l.Leer())
        Assert.Equal("BERNARDO O'HIGGINS", l.nomusu)
        ' codcen is stored with a leading "0".
        Assert.Equal("05", l.codcen.Trim)
        Assert.Equal("cl'ave", l.clave.Trim)
        l.cargo = "JEFE"
        ' A save after Leer updates the same row; the count of 1 shows that no second row was
        ' inserted.
        Assert.True(l.Grabar())
        Assert.Equal(1, CInt(Ejecutar("SELECT COUNT(*) FROM Usuarios WHERE login = 'prueba9'")))
        Assert.True(l.Borrar())
        Assert.False(New Usuarios(StrCon) With {.login = "prueba9"}.Leer())
    End Sub

    <Fact>
    Public Sub Perfil_Grabar_Leer_Borrar_con_nodos()
        Ejecutar("DELETE FROM InvPerfiles WHERE codigo = 'PRUEBA9'")
        Dim p As New Usuarios(StrCon) With {.perfil = "PRUEBA9"}
        Assert.False(p.Leer_Perfil())
        p.nomper = "BODEGA"
        ' Every node named in column 0 of FrmPerfiles.Nodos is set to "0" by name through
        ' CallByName, so the saved profile has no unset node. Three nodes are then granted.
        For i As Integer = 0 To FrmPerfiles.Nodos.GetUpperBound(0)
            CallByName(p, FrmPerfiles.Nodos(i, 0), CallType.Let, "0")
        Next
        p.nodo001 = "1"
        p.nodo082 = "1"
        ' nodo45 and nodo045 are separate properties, so granting the first must leave the second
        ' denied.
        p.nodo45 = "1"
        Assert.True(p.Grabar_Perfil())
        Dim l As New Usuarios(StrCon) With {.perfil = "PRUEBA9"}
        Assert.True(l.Leer_Perfil())
        Assert.Equal("BODEGA", l.nomper)
        Assert.True(FrmPerfiles.Otorgado(l.nodo001))
        Assert.True(FrmPerfiles.Otorgado(l.nodo082))
        Assert.True(FrmPerfiles.Otorgado(l.nodo45))
        Assert.False(FrmPerfiles.Otorgado(l.nodo045))
        Assert.True(l.Borrar_Perfil())
        Assert.False(New Usuarios(StrCon) With {.perfil = "PRUEBA9"}.Leer_Perfil())
    End Sub

    ''' <summary>Every node of the profile screen is a property of Usuarios.</summary>
    <Fact>
    Public Sub Nodos_de_FrmPerfiles_son_propiedades_de_Usuarios()
        Dim u As New Usuarios(StrCon)
        ' Pins the count at 115 node rows, so a node added to or removed from the screen shows up
        ' here. Each name must be a property that stores and returns the string "1".
        Assert.Equal(115, FrmPerfiles.Nodos.GetLength(0))
        For i As Integer = 0 To FrmPerfiles.Nodos.GetUpperBound(0)
            CallByName(u, FrmPerfiles.Nodos(i, 0), CallType.Let, "1")
            Assert.Equal("1", CStr(CallByName(u, FrmPerfiles.Nodos(i, 0), CallType.Get)))
        Next
        ' Otorgado treats "True" as granted, just as it does "1", and "0" as denied.
        Assert.True(FrmPerfiles.Otorgado("True"))
        Assert.False(FrmPerfiles.Otorgado("0"))
    End Sub

End Class

''' <summary>J24/J25 screens: quick edit of FrmClientes (edicion_rapida/codigocte), dispatch addresses, contacts.</summary>
Public Class FormulariosClientesTests
    Inherits PruebaConBase

    Private Const Rut As Integer = 98760003

    <Fact>
    Public Sub Edicion_rapida_carga_y_graba_al_cerrar_y_dialogos_de_despacho_y_contactos()
        BorrarRut(Rut)
        Dim c As New Clientes(StrCon) With {.rutcte = CStr(Rut)}
        c.Leer()
        c.nomcte = "RAPIDA" : c.digcte = "1" : c.tipo = 9 : c.gircte = "GIRO" : c.ciudad = "SANTIAGO"
        Assert.True(c.Grabar())
        ' With edicion_rapida set and codigocte holding the RUT, FrmClientes loads that customer
        ' and locks the RUT box. DoEvents lets the load run before the checks.
        edicion_rapida = True
        codigocte = CStr(Rut)
        Dim f As New FrmClientes
        f.Show()
        Application.DoEvents()
        Assert.Equal("RAPIDA", f.txtNomcte.Text)
        Assert.False(f.txtRutcte.Enabled)
        f.txtNomcte.Text = "RAPIDA 2"
        ' Closing the form saves the edited name and resets edicion_rapida to False; both are
        ' checked after DoEvents.
        f.Close()
        Application.DoEvents()
        Dim l As New Clientes(StrCon) With {.rutcte = CStr(Rut)}
        Assert.True(l.Leer())
        Assert.Equal("RAPIDA 2", l.nomcte)
        Assert.False(edicion_rapida)
        f.Dispose()
        ' A customer that is also a supplier (type 9) stays so, saved from either screen.
        Assert.Equal(9, CInt(l.tipo))
        Dim menu As FrmMenuPrincipal = Global.Inventario.My.MyProject.Forms.FrmMenuPrincipal
        ' FrmProveedores uses unRegistro of the default menu instance, so it is created and read
        ' before the screen opens.
        menu.unRegistro = New Registro(StrCon)
        menu.unRegistro.Leer()
        ' Opening and closing FrmProveedores in quick edit must not change the tipo 9 saved from
        ' FrmClientes.
        edicion_rapida = True
        Using p As New FrmProveedores
            p.Show()
            Application.DoEvents()
            p.Close()
        End Using
        Assert.True(l.Leer())
        Assert.Equal(9, CInt(l.tipo))

        ' FrmDirDespacho takes the RUT from the global txtrutCliente_G and lists one row, the
        ' address saved just before.
        txtrutCliente_G = CStr(Rut)
        l.dirdes = "CALLE UNO 1"
        Assert.True(l.GrabarDespacho())
        Using d As New FrmDirDespacho
            d.Show()
            Application.DoEvents()
            Assert.Equal(1, d.dgvDespachos.Rows.Count)
            d.Close()
        End Using

        ' FrmContactosProveedor takes the RUT from DicDatos("Rutcte"); pressing save with only a
        ' name must add one contact row.
        DicDatos("Rutcte") = CStr(Rut)
        Using k As New FrmContactosProveedor
            k.Show()
            Application.DoEvents()
            k.txtNomcon.Text = "PEDRO"
            k.btnGrabar.PerformClick()
            Assert.Equal(1, Cuenta("conContactos", Rut))
            k.Close()
        End Using
        BorrarRut(Rut)
    End Sub

    ''' <summary>FrmProveedores: two new suppliers saved one after the other each get contact 1 on branch 1.</summary>
    <Fact>
    Public Sub Proveedores_nuevos_seguidos_tienen_cada_uno_su_contacto()
        ' Each pair is a RUT and its modulo 11 digit. 98760005 weighs to 138, 138 mod 11 = 6 and
        ' 11 − 6 = 5; 98760006 weighs to 140, 140 mod 11 = 8 and 11 − 8 = 3.
        Dim proveedores = {(98760005, "5"), (98760006, "3")}
        Dim menu As FrmMenuPrincipal = Global.Inventario.My.MyProject.Forms.FrmMenuPrincipal
        menu.unRegistro = New Registro(StrCon) ' as Sub Main leaves it; the screen shows the company's name
        menu.unRegistro.Leer()
        Using reloj As New Timer With {.Interval = 100}, f As New FrmProveedores
            ' "Proveedor Grabado" is accepted; Nuevo's question whether to save first is answered No.
            AddHandler reloj.Tick, Sub()
                                       ' Every 100 ms the first open modal form is answered by
                                       ' setting its DialogResult, which closes it. The box titled
                                       ' "Confirmación" gets No, and any other gets OK.
                                       Dim caja = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Modal)
                                       If caja IsNot Nothing Then caja.DialogResult = If(caja.Text = "Confirmación", DialogResult.No, DialogResult.OK)
                                   End Sub
            reloj.Start()
            f.Show()
            For Each p In proveedores
                BorrarRut(p.Item1)
                ' ButtonItem3 starts the new supplier and ButtonItem8 saves it; a commune is
                ' selected before the save.
                f.ButtonItem3.PerformClick()
                f.txtRutcte.Text = CStr(p.Item1) : f.txtDigcte.Text = p.Item2
                f.txtNomcte.Text = "PROVEEDOR " & p.Item1 : f.TxtGircte.Text = "FERRETERIA" : f.TxtCiudad.Text = "SANTIAGO"
                f.CmbComcte.SelectedIndex = 0
                f.ButtonItem8.PerformClick()
            Next
        End Using
        For Each p In proveedores
            ' Each supplier's contact 1 on branch 1 must carry that supplier's own name, the
            ' second as well as the first.
            Assert.Equal("PROVEEDOR " & p.Item1, Ejecutar("SELECT nomcon FROM conContactos WHERE rutcte = @rut AND codsuc = 1 AND codcon = 1", "@rut", p.Item1))
            BorrarRut(p.Item1)
        Next
    End Sub

End Class
