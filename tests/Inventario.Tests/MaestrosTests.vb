Imports Inventario

''' <summary>
''' The masters of currencies, banks, payment terms, business units, expense items, sellers and
''' stores, through their classes in the order their screens call them.
''' </summary>
Public Class MaestrosTests

    Private Shared ReadOnly Azar As New Random()

    Public Sub New()
        BaseDeDatos.Preparar()
    End Sub

    Private Shared Function Codigo() As Integer
        SyncLock Azar
            Return Azar.Next(100000, 999999)
        End SyncLock
    End Function

    Private Shared Function Sql(texto As String, ParamArray pares() As Object) As Object
        Return FrmMaestroBase.Valor(texto, pares)
    End Function

    ''' <summary>A customer carrying the given payment term, seller and bank.</summary>
    Private Shared Sub Cliente(codpag As String, codven As Integer, banco As String)
        FrmMaestroBase.Ejecutar("INSERT INTO conCtacte (rutcte, digcte, tipo, nomcte, codpag, codven, bancopago) VALUES (@r, '1', 1, 'CLIENTE', @p, @v, @b)",
                                "@r", Codigo() + 30000000, "@p", codpag, "@v", codven, "@b", banco)
    End Sub

    ''' <summary>
    ''' A day already saved is updated and a new one inserted on the same object: Leer sets the
    ''' update flag and LeerParidades clears it only for a day without a row.
    ''' </summary>
    <Fact>
    Public Sub Moneda_y_sus_paridades_se_graban_y_se_leen_por_dia_y_mes()
        ' Each test draws its own random code, so rows left by earlier runs or by other tests
        ' seldom share it with this one.
        Dim cod As String = Codigo().ToString
        Dim mon As New ClsMonedasVentas(StrCon)
        mon.codmon = cod
        Assert.False(mon.Leer())
        mon.nommon = "DOLAR"
        mon.sigmon = "US$"
        mon.mandec = "2"
        mon.Grabar()
        ' Before any parity is stored, Uso(0) finds nothing that uses the currency and returns an
        ' empty string.
        Assert.Equal("", mon.Uso(0))
        mon.año = "2025"
        ' Day "1" comes twice, so its second pass updates the row saved on the first pass; the
        ' three distinct days leave the three rows counted below.
        For Each dia In {"1", "2", "1", "3"}
            mon.dia = dia
            mon.Leer()
            mon.LeerParidades()
            For m As Integer = 1 To 12
                ' Only month 3 gets a value, built by putting the day in front of "50.5": day 2
                ' gives "250.5", which is the parity read back for 2 March.
                mon.paridades("mes" & m.ToString("00")) = If(m = 3, dia & "50.5", "0")
            Next
            mon.GuardarParidad()
        Next
        ' codmon is compared as an integer here, so the string code is converted with CInt.
        Assert.Equal(3, CInt(Sql("SELECT COUNT(*) FROM venParidades WHERE codmon = @c", "@c", CInt(cod))))
        Dim leida As New ClsMonedasVentas(StrCon)
        leida.codmon = cod
        ' fecpar is set in day-month-year form, while LeerParidad is also given the same day as a
        ' Date.
        leida.fecpar = "02-03-2025"
        Assert.True(leida.LeerParidad(CInt(cod), New Date(2025, 3, 2)))
        Assert.Equal(250.5D, CDec(leida.monpar))
        ' Once the currency has parities, Uso(0) reports the sales system as one line ending in
        ' vbNewLine.
        Assert.Equal("* Sistema de Ventas" & vbNewLine, leida.Uso(0))
    End Sub

    ''' <summary>The bank lookup reads the banks the screen saves.</summary>
    <Fact>
    Public Sub Banco_grabado_aparece_en_su_busqueda_y_su_listado()
        ' The "B" prefix gives a text code such as "B123456"; the table is queried with that
        ' string, not an integer.
        Dim cod As String = "B" & Codigo()
        Dim ban As New Bancos(StrCon)
        ban.codban = cod
        Assert.False(ban.Leer())
        ban.nomban = "BANCO " & cod
        ban.codsbif = "01"
        ban.Grabar()
        ' The second Grabar on the same object must update the bank's row, and the apostrophe in
        ' the new name must reach the table unchanged.
        ban.nomban = "BANCO D'" & cod
        ban.Grabar()
        Assert.Equal("BANCO D'" & cod, CStr(Sql("SELECT nomban FROM Bancos WHERE codban = @c", "@c", cod)))
        ' The viewer's Text holds the rendered listing, so a saved bank has to show up in it by
        ' name.
        Using visor As New CrystalDecisions.Windows.Forms.CrystalReportViewer
            visor.ReportSource = New CachedcrpListadoBancos
            Assert.Contains("BANCO D'" & cod, visor.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Forma_de_pago_se_graba_con_sus_fechas_y_queda_en_uso_con_un_cliente()
        Dim cod As String = Codigo().ToString
        Dim fp As New FormaPago(StrCon)
        fp.codpag = cod
        Assert.False(fp.Leer())
        fp.nompag = "CREDITO 30"
        fp.candia = "30"
        fp.tippag = "1"
        fp.loging = "admin"
        fp.fecing = "01-03-2025 10:00:00"
        fp.logmod = "admin"
        fp.fecmod = "01-03-2025 10:00:00"
        fp.Grabar()
        Dim leida As New FormaPago(StrCon)
        leida.codpag = cod
        Assert.True(leida.Leer())
        leida.candia = "45"
        leida.fecmod = "02-03-2025 11:00:00"
        ' The second save changes only candia and fecmod, so fecing must still hold the value from
        ' the first save.
        leida.Grabar()
        Assert.Equal(New Date(2025, 3, 1, 10, 0, 0), CDate(Sql("SELECT fecing FROM VenCondicionPago WHERE codpag = @c", "@c", CInt(cod))))
        Assert.Equal(45, CInt(Sql("SELECT candia FROM VenCondicionPago WHERE codpag = @c", "@c", CInt(cod))))
        Assert.Equal("", leida.Uso())
        ' A customer whose codpag is this code is enough to make Uso report the payment term as in
        ' use by sales.
        Cliente(cod, 0, "")
        Assert.Equal("* Sistema de Ventas" & vbNewLine, leida.Uso())
    End Sub

    <Fact>
    Public Sub Unidad_de_negocio_se_graba_y_queda_en_uso_con_un_documento()
        Dim cod As String = Codigo().ToString
        Dim un As New UniNeg(StrCon)
        un.codcen = cod
        Assert.False(un.Leer())
        un.nomcen = "VENTAS"
        un.coment = ""
        un.ctacontable = "4101001"
        un.activo = "1"
        un.tipoAnalisis = "0"
        un.Analisis = "0"
        ' For UniNeg, Grabar returns a Boolean, and the test requires True.
        Assert.True(un.Grabar())
        Dim leida As New UniNeg(StrCon)
        leida.codcen = cod
        Assert.True(leida.Leer())
        Assert.Equal("4101001", leida.ctacontable)
        Assert.Equal("", leida.Uso())
        ' A sales detail line that carries the unit's code makes the unit count as in use by
        ' sales.
        FrmMaestroBase.Ejecutar("INSERT INTO venDetalle (grudoc, coddoc, numinv, numlin, codcen) VALUES (10, 33, @n, 1, @c)", "@n", CInt(cod), "@c", CInt(cod))
        Assert.Equal("* Sistema de Ventas" & vbCrLf, leida.Uso())
        ' An inventory header that also carries it adds a second line, and Uso lists sales before
        ' inventory.
        FrmMaestroBase.Ejecutar("INSERT INTO invEncabezado (coddoc, numinv, codbod, codcen) VALUES (2, @n, 1, @c)", "@n", CInt(cod), "@c", CInt(cod))
        Assert.Equal("* Sistema de Ventas" & vbCrLf & "* Sistema de Inventario" & vbCrLf, leida.Uso())
    End Sub

    <Fact>
    Public Sub Item_de_gasto_toma_el_codigo_siguiente_y_queda_en_uso_con_un_comprobante()
        Dim it As New ClsItem(StrCon)
        it.NuevoCodigo()
        ' When NuevoCodigo leaves coditem as Nothing, code "1" is used instead.
        Dim cod As String = If(it.coditem, "1")
        it.coditem = cod
        it.nomitem = "ARRIENDO"
        it.ctaitem = "40101001"
        it.unineg = "0"
        it.activo = "1"
        Assert.True(it.Grabar())
        Dim otro As New ClsItem(StrCon)
        otro.NuevoCodigo()
        ' After the save, NuevoCodigo on a new object must give the saved code plus one, for
        ' example 5 then 6.
        Assert.Equal(CInt(cod) + 1, CInt(otro.coditem))
        Dim leido As New ClsItem(StrCon)
        leido.coditem = cod
        Assert.True(leido.Leer())
        Assert.Equal("40101001", leido.ctaitem)
        Assert.False(leido.Uso())
        ' An accounting voucher line that references the item turns Uso from False to True; here
        ' Uso is a Boolean, not the text list of systems.
        FrmMaestroBase.Ejecutar("INSERT INTO conComprobantes (periodo, numero, linea, item) VALUES (2025, 1, 1, @i)", "@i", CInt(cod))
        Assert.True(leido.Uso())
    End Sub

    ''' <summary>The seller's store goes with a zero in front and comes back as the same code.</summary>
    <Fact>
    Public Sub Vendedor_guarda_su_local_al_grabar_dos_veces_y_queda_en_uso_con_un_cliente()
        Dim cod As Integer = Codigo()
        Dim ven As New ClsLocales(StrCon)
        ven.codven = cod.ToString
        Assert.False(ven.LeerVen())
        ven.nomven = "maria"
        ven.Comision = "2.5"
        ven.codloc = "7"
        ven.email = "maria@empresa.cl"
        ' Two passes: the first inserts the seller, and the second updates it from the store code
        ' as read back, so a store code lost or changed on the way would show on the second pass.
        For i As Integer = 1 To 2
            ven.GrabarVen()
            Dim leido As New ClsLocales(StrCon)
            leido.codven = cod.ToString
            Assert.True(leido.LeerVen())
            Assert.Equal("7", leido.codloc)
            ' A name saved in lower case is read back in upper case.
            Assert.Equal("MARIA", leido.nomven)
            ven.codloc = leido.codloc
        Next
        Assert.Equal("", ven.Vendedor_Uso(cod))
        ' Payment term "0" is used so that only the seller code links this customer.
        Cliente("0", cod, "")
        Assert.Equal("* Sistema de Ventas" & vbNewLine, ven.Vendedor_Uso(cod))
    End Sub

    <Fact>
    Public Sub Local_devuelve_el_encargado_que_graba()
        Dim cod As String = Codigo().ToString
        Dim loc As New ClsLocales(StrCon)
        loc.codloc = cod
        Assert.False(loc.Leer())
        loc.nomloc = "casa matriz"
        loc.encargado = "juan perez"
        loc.Grabar()
        loc.encargado = "ana soto"
        ' The second Grabar must update the existing store, not insert another, so the manager
        ' read back is the second one.
        loc.Grabar()
        Dim leido As New ClsLocales(StrCon)
        leido.codloc = cod
        Assert.True(leido.Leer())
        ' The store name and manager are both read back in upper case.
        Assert.Equal("CASA MATRIZ", leido.nomloc)
        Assert.Equal("ANA SOTO", leido.encargado)
    End Sub

    <Fact>
    Public Sub Listados_de_monedas_formas_de_pago_y_unidades_de_negocio_muestran_sus_filas()
        Dim cod As Integer = Codigo()
        FrmMaestroBase.Ejecutar("INSERT INTO ConMonedas (codmon, nommon) VALUES (@c, @n)", "@c", cod, "@n", "MONEDA " & cod)
        FrmMaestroBase.Ejecutar("INSERT INTO VenCondicionPago (codpag, nompag) VALUES (@c, @n)", "@c", cod, "@n", "PAGO " & cod)
        FrmMaestroBase.Ejecutar("INSERT INTO conUnidadNegocio (idunineg, descripcion) VALUES (@c, @n)", "@c", cod, "@n", "UNIDAD " & cod)
        ' Each item is wrapped with CObj so the three tuples share one type even though the cached
        ' report classes differ.
        For Each caso In {(CObj(New CachedcrpListadoMonedas), "MONEDA " & cod), (CObj(New CachedCrpListaFormasPago), "PAGO " & cod),
                          (CObj(New CachedCrpListaCentroCosto), "UNIDAD " & cod)}
            Using visor As New CrystalDecisions.Windows.Forms.CrystalReportViewer
                visor.ReportSource = caso.Item1
                Assert.Contains(caso.Item2, visor.Text)
            End Using
        Next
    End Sub

    ''' <summary>Closing a reader gives its connection back to the pool instead of leaving it open.</summary>
    <Fact>
    Public Sub Las_lecturas_devuelven_su_conexion()
        ' sys.sysprocesses counts the server's sessions, so it is counted before the reads to have
        ' a base.
        Dim antes As Integer = CInt(Sql("SELECT COUNT(*) FROM sys.sysprocesses"))
        For i As Integer = 1 To 40
            Dim mon As New ClsMonedasVentas(StrCon)
            mon.codmon = "1"
            Assert.True(mon.Leer())
        Next
        ' Forty reads may leave at most five more sessions than before; readers that kept their
        ' connections would add about one session per read.
        Assert.InRange(CInt(Sql("SELECT COUNT(*) FROM sys.sysprocesses")), 0, antes + 5)
    End Sub

End Class
