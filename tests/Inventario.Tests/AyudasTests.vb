Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports Inventario

''' <summary>
''' The first-commit lookups as their screens open them: F2 on the field (or the screen's button)
''' opens the lookup, the user types over a column, filters with Enter and double-clicks a row, and
''' the field takes it. A message box that comes up on the way is closed and counted in Avisos.
''' </summary>
Public Class AyudasTests

    ''' <summary>
    ''' Counts message boxes that CerrarAvisos closed. xUnit builds a new instance for each test, so
    ''' it starts at 0 every time; tests assert 0 when no box should appear and 1 when exactly one
    ''' error is expected.
    ''' </summary>
    Private Avisos As Integer

    ''' <summary>
    ''' Runs before each test. Deleting before inserting means the three customers with RUTs
    ''' 91000001 to 91000003 and article AYU-001 are rebuilt the same way on every run, without
    ''' duplicating rows left by a previous run.
    ''' </summary>
    Public Sub New()
        BaseDeDatos.Preparar()
        For Each s As String In {"DELETE FROM conCtacte WHERE rutcte BETWEEN 91000001 AND 91000003",
                "INSERT INTO conCtacte (rutcte, digcte, nomcte, tipo, status) VALUES (91000001, '1', 'ALFA AYUDA', 1, 0), (91000002, '2', 'BETA AYUDA', 1, 0), (91000003, '3', 'GAMMA AYUDA', 2, 0)",
                "DELETE FROM InvArticulos WHERE codbus = 'AYU-001'",
                "INSERT INTO InvArticulos (codbus, codfam, codart, nomart, coduni, activo, marca, precio) VALUES ('AYU-001', '91', '1', 'JUGO AYUDA', 1, 1, 'AYUDAMARCA', 1000)"}
            Ejecutar(s)
        Next
    End Sub

#Region "Apoyo"
    ''' <summary>
    ''' Opens a fresh connection on StrCon for each statement, and the Using block disposes it. No
    ''' transaction is used, so each statement stands on its own.
    ''' </summary>
    Private Shared Sub Ejecutar(sql As String)
        Using cn As New SqlConnection(StrCon)
            cn.Open()
            ' Call is needed here because a Visual Basic statement cannot begin with New.
            Call New SqlCommand(sql, cn).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Raises event metodo (OnKeyDown, OnClick...) of a control as the user's input does.</summary>
    Private Shared Sub Evento(c As Object, metodo As String, e As EventArgs)
        ' The overload is matched on the exact runtime type of e, so a KeyEventArgs picks
        ' OnKeyDown(KeyEventArgs). NonPublic is required because the On* methods are Protected. If
        ' nothing matches, GetMethod returns Nothing and Invoke throws.
        c.GetType.GetMethod(metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {e.GetType}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>
    ''' Calls OnKeyDown directly. The control's KeyDown handlers run at once, without the message
    ''' loop, so F2 reaches the screen's handler that opens the lookup.
    ''' </summary>
    Private Shared Sub Tecla(c As Control, tecla As Keys)
        Evento(c, "OnKeyDown", New KeyEventArgs(tecla))
    End Sub

    ''' <summary>
    ''' Sends the key down (or, with mensaje &amp;H102, the typed character) to c through Mono's window
    ''' procedure, the way a key press reaches it; with PostMessage it goes to the queue the message
    ''' loop takes a key press from.
    ''' </summary>
    Private Shared Sub Pulsar(c As Control, tecla As Keys, Optional metodo As String = "SendMessage", Optional mensaje As Integer = &H100)
        ' XplatUI and Msg are internal types of Mono's System.Windows.Forms assembly, so they are
        ' looked up by name.
        Dim xplat As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI")
        Dim msg As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.Msg")
        ' The signature is (handle, Msg, wParam, lParam). The key code goes in wParam and lParam
        ' stays zero; &H100 and &H102 are the Win32 key-down and character messages. c.Handle also
        ' creates the window handle if it does not exist yet.
        xplat.GetMethod(metodo, BindingFlags.Static Or BindingFlags.NonPublic, Nothing, {GetType(IntPtr), msg, GetType(IntPtr), GetType(IntPtr)}, Nothing) _
            .Invoke(Nothing, {c.Handle, [Enum].ToObject(msg, mensaje), New IntPtr(tecla), IntPtr.Zero})
    End Sub

    ''' <summary>Runs abrir, which opens the modal lookup T, and acts on the lookup once it shows.</summary>
    Private Sub Con(Of T As Form)(abrir As Action, accion As Action(Of T))
        ' A Windows Forms timer ticks on the UI thread through whatever message loop is running,
        ' so it still fires while abrir is blocked inside the lookup's modal loop.
        Dim reloj As New Timer With {.Interval = 100}
        Dim hecho As Boolean = False
        AddHandler reloj.Tick,
            Sub()
                ' Boxes are closed on every tick, even before the lookup is found, so a box raised
                ' while the lookup loads cannot block it from showing.
                CerrarAvisos()
                Dim ayu As T = Application.OpenForms.OfType(Of T).FirstOrDefault
                ' Waiting for Visible means accion only runs once the lookup has loaded and bound
                ' its grid.
                If hecho OrElse ayu Is Nothing OrElse Not ayu.Visible Then Exit Sub
                ' Set before accion runs, because accion may open nested modal loops in which this
                ' timer keeps ticking. Without it, the same lookup would be acted on again.
                hecho = True
                Try
                    accion(ayu)
                Finally
                    ' The Finally ends the lookup's modal loop even when an assertion in accion
                    ' throws, so abrir returns and the test fails instead of hanging.
                    If Not ayu.IsDisposed Then ayu.Close()
                End Try
            End Sub
        reloj.Start()
        Try
            abrir()
        Finally
            ' Stops the ticks so they cannot reach a lookup opened by a later Con call.
            reloj.Dispose()
        End Try
    End Sub

    Private Sub CerrarAvisos()
        ' MessageBoxForm is the type name of a message box window here. ToList takes a copy first,
        ' because closing a form removes it from OpenForms while the loop is running over it.
        For Each m As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList
            Avisos += 1 : m.Close()
        Next
    End Sub

    ''' <summary>Runs a step on a lookup, whose own timer is busy in it, while another closes the boxes.</summary>
    Private Sub CerrandoAvisos(paso As Action)
        ' Con's timer is still inside the Tick that runs accion. This second timer closes any
        ' boxes raised while paso runs; leaving the Using block stops it.
        Using reloj As New Timer With {.Interval = 100}
            AddHandler reloj.Tick, Sub() CerrarAvisos()
            reloj.Start()
            paso()
        End Using
    End Sub

    ''' <summary>Types texto over column columna of the lookup's grid, Enter, then double-clicks row fila.</summary>
    Private Shared Sub Elegir(ayu As Form, columna As Integer, texto As String, fila As Integer)
        ' searchAllChildren True finds the grid inside nested panels. Taking (0) assumes the
        ' control exists.
        Dim g = CType(ayu.Controls.Find("dgvAyuda", True)(0), DataGridView)
        ' Putting the current cell on row 0 sets the ColumnIndex that the lookup's KeyPress reads.
        ' In ayuImpAdicional and ayuSucursales that index becomes colum, the filter column. The
        ' grid must have at least one row.
        g.CurrentCell = g.Rows(0).Cells(columna)
        ' Only the first character goes through the grid's KeyPress, which opens Pn_Buscar seeded
        ' with it. The next line then replaces the seed with the full text.
        Evento(g, "OnKeyPress", New KeyPressEventArgs(texto(0)))
        Dim buscar = CType(ayu.Controls.Find("txtBuscar", True)(0), TextBox)
        buscar.Text = texto
        ' ChrW(13) is Enter; txtBuscar_KeyPress runs FILTRAR on it, which rebinds the grid with
        ' the filtered rows.
        Evento(buscar, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        ' fila counts rows of the filtered result. ayuImpAdicional reads CurrentRow rather than
        ' e.RowIndex, so the current cell must move to that row too.
        g.CurrentCell = g.Rows(fila).Cells(columna)
        ' The arguments are (columnIndex, rowIndex). ayuSucursales reads both and ignores -1.
        Evento(g, "OnCellDoubleClick", New DataGridViewCellEventArgs(columna, fila))
    End Sub
#End Region

    <Fact>
    Public Sub Orden_de_produccion_se_busca_por_el_numero_escrito()
        Ejecutar("DELETE FROM proOP WHERE idOP IN (9101, 9102)")
        Ejecutar("INSERT INTO proOP (idOP, fecha_ingreso, codbus) VALUES (9101, GETDATE(), 'AYU-001'), (9102, GETDATE(), 'AYU-001')")
        ' Reset so a value left by an earlier test cannot satisfy the assertion.
        retornoInteger = 0
        Using a As New ayuOPall
            ' Show is not modal, so Elegir can act on the lookup directly, without Con.
            a.Show()
            Elegir(a, 0, "9102", 0)
        End Using
        Assert.Equal(9102, retornoInteger)
    End Sub

    <Fact>
    Public Sub Cliente_del_documento_de_venta_se_elige_entre_los_clientes()
        Using f As New FrmDocumentos
            f.Show()
            ' F2 on txtRutcte opens ayuClientes modally. Filtering the name column by "AYUDA" is
            ' expected to put BETA AYUDA at row 1.
            Con(Of ayuClientes)(Sub() Tecla(f.txtRutcte, Keys.F2), Sub(a) Elegir(a, 1, "AYUDA", 1))
            Assert.Equal("91000002", f.txtRutcte.Text)
            Assert.Equal("BETA AYUDA", f.lblNomcte.Text)
        End Using
        ' Proves that no message box appeared anywhere in the flow.
        Assert.Equal(0, Avisos)
    End Sub

    <Fact>
    Public Sub Proveedor_de_la_orden_y_cuenta_de_la_devolucion_se_eligen_en_sus_listas()
        Using f As New FrmOrdendeCompra
            f.Show()
            ' Suppliers only: the first one found is the supplier, not the customers before it.
            Con(Of ayuClientes)(Sub() Tecla(f.txtRutcte, Keys.F2), Sub(a) Elegir(a, 1, "AYUDA", 0))
            Assert.Equal("91000003", f.txtRutcte.Text)
        End Using
        Using f As New FrmDevolucion
            f.Show()
            Con(Of ayuClientesProv)(Sub() Tecla(f.txtRutcte, Keys.F2), Sub(a) Elegir(a, 1, "AYUDA", 1))
            Assert.Equal("91000002", f.txtRutcte.Text)
            Assert.Equal("BETA AYUDA", f.lblNomcte.Text)
        End Using
        Assert.Equal(0, Avisos)
    End Sub

    <Fact>
    Public Sub Condicion_de_pago_y_sucursal_del_documento_de_venta_se_eligen_en_sus_ayudas()
        ' Codes 91 and 92 are cleared first, so the inserts repeat cleanly on each run.
        For Each s As String In {"DELETE FROM VenCondicionPago WHERE codpag IN (91, 92)", "DELETE FROM Sucursales WHERE codsuc IN (91, 92)",
                "INSERT INTO VenCondicionPago (codpag, nompag) VALUES (91, 'AYUDA CONTADO'), (92, 'AYUDA 30 DIAS')",
                "INSERT INTO Sucursales (codsuc, nomsuc) VALUES (91, 'AYUDA NORTE'), (92, 'AYUDA SUR')"}
            Ejecutar(s)
        Next
        Using f As New FrmDocumentos
            f.Show()
            Con(Of AyuFormaPago)(Sub() Tecla(f.txtCodpag, Keys.F2), Sub(a) Elegir(a, 1, "AYUDA", 1))
            Assert.Equal("92", f.txtCodpag.Text)
            Assert.Equal("AYUDA 30 DIAS", f.lblNompag.Text)
            ' With column 1, colum becomes "1" and FILTRAR adds WHERE nomsuc LIKE '%AYUDA%'. The
            ' double-click at row 0 stores codigosuc through CInt(...).ToString, giving "91".
            Con(Of ayuSucursales)(Sub() Tecla(f.txtCodsuc, Keys.F2), Sub(a) Elegir(a, 1, "AYUDA", 0))
            Assert.Equal("91", f.txtCodsuc.Text)
            ' codigosuc is shared state and still holds the choice after the lookup has closed.
            Assert.Equal("91", codigosuc)
        End Using
        Assert.Equal(0, Avisos)
    End Sub

    <Fact>
    Public Sub Impuesto_adicional_del_articulo_pasa_a_la_linea_de_venta_y_la_linea_elige_otro()
        For Each s As String In {"DELETE FROM VenImpuestos WHERE codigo IN (91, 92)",
                "INSERT INTO VenImpuestos (codigo, descripcion, valor) VALUES (91, 'AYUDA BEBIDAS', 10), (92, 'AYUDA LICORES', 31.5)"}
            Ejecutar(s)
        Next
        Using f As New FrmMaestroArticulos
            f.Show()
            ' Column 1 filters on descripcion. The double-click copies Cells(0), the codigo, of
            ' the current row into codigoadi.
            Con(Of ayuImpAdicional)(Sub() Tecla(f.txtImpAdi, Keys.F2), Sub(a) Elegir(a, 1, "AYUDA", 0))
            Assert.Equal("91", f.txtImpAdi.Text)
            ' Typing over the rate lists them all again.
            Con(Of ayuImpAdicional)(Sub() Tecla(f.txtImpAdi, Keys.F2), Sub(a) CerrandoAvisos(Sub() Elegir(a, 2, "10", 0)))
            Assert.NotEqual("", f.txtImpAdi.Text)
        End Using
        ' Sets the article's additional tax to 91, so DatosArticulo carries it into the sale line.
        Ejecutar("UPDATE InvArticulos SET imp_adi = 91 WHERE codbus = 'AYU-001'")
        Using f As New FrmDocumentos
            f.Show()
            Dim r As DataRow = f.Detalle().NewRow
            ' DatosArticulo fills the new row from AYU-001 and is expected to return True when it
            ' finds the article.
            Assert.True(f.DatosArticulo(r, "AYU-001"))
            f.Detalle().Rows.Add(r)
            Assert.Equal(91, CInt(r("tip_impadi")))
            Dim columna As Integer = f.dgvDetalle.Columns("nomart").Index
            ' The double-click on the nomart cell of row 0 opens FrmAdicional_LineaDetalle
            ' modally. Inside it, the nested Con opens ayuImpAdicional, which gives two nested
            ' modal loops.
            Con(Of FrmAdicional_LineaDetalle)(Sub() Evento(f.dgvDetalle, "OnCellDoubleClick", New DataGridViewCellEventArgs(columna, 0)),
                Sub(l)
                    Assert.Equal("AYUDA BEBIDAS", l.DescImpAdi.Text)
                    Con(Of ayuImpAdicional)(Sub() Evento(l.DescImpAdi, "OnClick", EventArgs.Empty), Sub(a) Elegir(a, 1, "AYUDA", 1))
                    Assert.Equal("AYUDA LICORES", l.DescImpAdi.Text)
                End Sub)
            ' Closing the line dialog is expected to write the newly chosen 92 back into the
            ' line's tip_impadi.
            Assert.Equal(92, CInt(f.Detalle().Rows(0)("tip_impadi")))
        End Using
        Assert.Equal(0, Avisos)
    End Sub

    <Fact>
    Public Sub Ordenes_pendientes_del_articulo_se_listan_en_Generar_OC_y_abren_la_orden()
        ' The date is formatted yyyy-MM-dd so that it can be placed inside the SQL text as a
        ' string literal.
        Dim hoy As String = Today.ToString("yyyy-MM-dd")
        ' Two documents share number 880601, one with coddoc 8 and one with coddoc 6, and each has
        ' a pending AYU-001 line. The lookup is expected to list one row, with RUT 91000003.
        For Each s As String In {"DELETE FROM invEncabezado WHERE numinv = 880601 AND coddoc IN (6, 8)", "DELETE FROM invDetalle WHERE numinv = 880601 AND coddoc IN (6, 8)",
                "INSERT INTO invEncabezado (coddoc, numinv, fecdoc, rutcte, codbod, codcen, tipo, aprobacion, cerrado) VALUES (8, 880601, '" & hoy & "', 0, 1, 0, 2, 1, 0), (6, 880601, '" & hoy & "', 91000003, 1, 0, 0, 1, 0)",
                "INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, codbus, nomart, codbod, cantidad, salcan, preuni, pretot) VALUES (8, 880601, 1, '" & hoy & "', 'AYU-001', 'JUGO AYUDA', 1, 4, 4, 0, 0), (6, 880601, 1, '" & hoy & "', 'AYU-001', 'JUGO AYUDA', 1, 5, 5, 900, 4500)"}
            Ejecutar(s)
        Next
        Using g As New FrmGenerarOC
            g.Show()
            ' Single throws unless exactly one grid row holds AYU-001.
            Dim fila As DataGridViewRow = g.dgvArticulos.Rows.Cast(Of DataGridViewRow).Single(Function(x) CStr(x.Cells("codbus").Value) = "AYU-001")
            g.dgvArticulos.CurrentCell = fila.Cells("codbus")
            g.btnOrdenes.PerformClick()
            ' ayuOC is found right after PerformClick returns, so btnOrdenes shows it without a
            ' modal loop.
            Using ayu As ayuOC = Application.OpenForms.OfType(Of ayuOC).Single
                Assert.Equal(1, ayu.dgvAyuda.Rows.Count)
                Assert.Equal("91000003-3", CStr(ayu.dgvAyuda.Rows(0).Cells("rutcte").Value))
                ' The arguments are column 0, row 0, position (1,1), and a left-button
                ' MouseEventArgs with a click count of 2.
                Evento(ayu.dgvAyuda, "OnCellMouseDoubleClick", New DataGridViewCellMouseEventArgs(0, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)))
                Using oc As FrmOrdendeCompra = Application.OpenForms.OfType(Of FrmOrdendeCompra).Single
                    Assert.Equal("880601", oc.txtNuminv.Text)
                    ' A second double-click only brings it forward; the menu's Orden de Compra then opens empty.
                    Evento(ayu.dgvAyuda, "OnCellMouseDoubleClick", New DataGridViewCellMouseEventArgs(0, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)))
                    ' permisos is global. It is loaded only for building the menu and reset to
                    ' Nothing afterwards, so later tests do not inherit it.
                    permisos = New Cls_IngModulos(StrCon)
                    permisos.LeerPermisos()
                    Using menu As New FrmMenuPrincipal
                        Dim abast = menu.MenuPrincipal.Items.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = "Abastecimiento")
                        abast.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = "Orden de Compra").PerformClick()
                    End Using
                    permisos = Nothing
                    ' Single with f IsNot oc requires that the menu opened exactly one further
                    ' order form.
                    Using nueva As FrmOrdendeCompra = Application.OpenForms.OfType(Of FrmOrdendeCompra).Single(Function(f) f IsNot oc)
                        Assert.Equal("", nueva.txtNuminv.Text)
                    End Using
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Marca_del_informe_de_consumos_se_elige_en_ayuMarcas()
        Using f As New FrmInformeConsumos
            f.Show()
            ' TODAS and SIN MARCA stay first whatever is typed.
            Con(Of ayuMarcas)(Sub() Tecla(f.txtMarca, Keys.F2), Sub(a) Elegir(a, 0, "AYUDAM", 2))
            Assert.Equal("AYUDAMARCA", f.txtMarca.Text)
        End Using
        Assert.Equal(0, Avisos)
    End Sub

    ''' <summary>
    ''' Escape in the customer lookup after a search that found nothing closes it with nothing
    ''' chosen. An error that escapes one of its handlers is, as Sub Main has it, logged and shown,
    ''' and the document being typed stays open.
    ''' </summary>
    <Fact>
    Public Sub Error_de_un_manejador_se_informa_y_el_documento_sigue_abierto()
        ' Wires the handler that Sub Main uses, so an exception thrown in an event handler is sent
        ' to it. The Finally removes it so other tests do not inherit it.
        AddHandler Application.ThreadException, AddressOf Inicio.ErrorNoControlado
        Try
            Using f As New FrmDocumentos
                f.Show()
                ' Marks the document, so that the last assertion shows this same form survived
                ' with its unsaved text.
                f.txtComent.Text = "SIN GUARDAR"
                Con(Of ayuClientes)(Sub() Tecla(f.txtRutcte, Keys.F2),
                    Sub(a)
                        Evento(a.dgvAyuda, "OnKeyPress", New KeyPressEventArgs("Z"c))
                        a.txtBuscar.Text = "ZZZ NADA"
                        Evento(a.txtBuscar, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                        ' Escape goes through Pulsar's window procedure rather than OnKeyDown, so
                        ' it takes the path a real key takes. The search just returned no rows.
                        CerrandoAvisos(Sub() Pulsar(a.dgvAyuda, Keys.Escape))
                    End Sub)
                Assert.Equal(0, Avisos)
                Assert.Equal("", f.txtRutcte.Text)
                Con(Of ayuClientes)(Sub() Tecla(f.txtRutcte, Keys.F2),
                    Sub(a)
                        ' This handler is attached after the lookup's own KeyDown handler, so it
                        ' runs after it and throws. The ThreadException handler then logs the
                        ' error and shows the single box counted below.
                        AddHandler a.dgvAyuda.KeyDown, Sub() Throw New InvalidOperationException("prueba")
                        CerrandoAvisos(Sub() Pulsar(a.dgvAyuda, Keys.Escape))
                    End Sub)
                Assert.Equal(1, Avisos)
                Assert.Contains("ERROR – ", IO.File.ReadAllText(logfile))
                Assert.True(f.Visible)
                Assert.Equal("SIN GUARDAR", f.txtComent.Text)
            End Using
        Finally
            RemoveHandler Application.ThreadException, AddressOf Inicio.ErrorNoControlado
        End Try
    End Sub

    ''' <summary>
    ''' On a line priced 0, 10% and then an amount typed in the line extras keep the 10%. An
    ''' error in the amount's Validated while Tab is pre-processed is shown by Sub Main's key filter,
    ''' which drops the one an "i" typed into that box raises in Mono, and the dialog and then the
    ''' document with its line go on.
    ''' </summary>
    <Fact>
    Public Sub Error_de_una_tecla_en_un_dialogo_se_informa_y_el_documento_sigue()
        Dim filtro As New Inicio.TeclaProtegida
        ' A message filter sees only messages that the loop pumps, which is why teclear posts Tab
        ' instead of sending it.
        Application.AddMessageFilter(filtro)
        Try
            Using f As New FrmDocumentos
                f.Show()
                Dim r As DataRow = f.Detalle().NewRow
                Assert.True(f.DatosArticulo(r, "AYU-001"))
                r("preuni") = 0
                f.Detalle().Rows.Add(r)
                ' Focuses the box, sets its text and posts Tab, so that leaving the box raises
                ' Validated through the message loop.
                Dim teclear = Sub(t As TextBox, texto As String)
                                  t.Focus() : t.Text = texto
                                  Pulsar(t, Keys.Tab, "PostMessage")
                              End Sub
                Dim falla As Boolean = False
                Dim porcentaje As String = Nothing
                ' Each tick runs at most one step, in queue order: type 10 as the percentage, type
                ' 300 as the amount, record the percentage and arm the throw, then close the
                ' dialog.
                Dim pasos As New Queue(Of Action(Of FrmAdicional_LineaDetalle))({Sub(d) teclear(d.TxtPorc_desc, "10"), Sub(d) teclear(d.TxtMont_desc, "300"),
                    Sub(d)
                        porcentaje = d.TxtPorc_desc.Text
                        ' falla is cleared before throwing, so only the Tab after typing 400 fails
                        ' and any later Validated passes.
                        AddHandler d.TxtMont_desc.Validated, Sub() If falla Then falla = False : Throw New InvalidOperationException("prueba")
                        falla = True : teclear(d.TxtMont_desc, "400")
                    End Sub, Sub(d) d.Close()})
                Using reloj As New Timer With {.Interval = 100}
                    AddHandler reloj.Tick, Sub()
                                               ' Takes the count before CerrarAvisos. If a box is
                                               ' closed on this tick, no step runs, which gives the
                                               ' dialog a tick to settle.
                                               Dim avisos As Integer = Me.Avisos
                                               Dim caja = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(m) m.GetType.Name = "MessageBoxForm")
                                               ' The first tick that sees a box posts an "i"
                                               ' character to the box's focused control and marks
                                               ' the box's Tag. A later tick then closes the box
                                               ' and counts it.
                                               If caja IsNot Nothing AndAlso caja.Tag Is Nothing Then
                                                   caja.Tag = "i" : Pulsar(caja.ActiveControl, CType(AscW("i"c), Keys), "PostMessage", &H102)
                                                   Return
                                               End If
                                               CerrarAvisos()
                                               Dim d = Application.OpenForms.OfType(Of FrmAdicional_LineaDetalle).FirstOrDefault
                                               If avisos = Me.Avisos AndAlso d IsNot Nothing AndAlso pasos.Count > 0 Then pasos.Dequeue()(d)
                                           End Sub
                    reloj.Start()
                    ' Opens the line dialog modally. The timer drives every step from inside that
                    ' loop, and this call returns once the last step closes the dialog.
                    Evento(f.dgvDetalle, "OnCellDoubleClick", New DataGridViewCellEventArgs(f.dgvDetalle.Columns("nomart").Index, 0))
                End Using
                ' The percentage is expected to still read 10 after the amount 300 has been typed.
                Assert.Equal("10", porcentaje)
                Assert.Equal(1, Avisos)
                Assert.Contains("ERROR – ", IO.File.ReadAllText(logfile))
                Assert.True(f.Visible)
                ' The line is expected to survive the error in the dialog.
                Assert.Equal(1, f.Detalle().Rows.Count)
            End Using
        Finally
            Application.RemoveMessageFilter(filtro)
        End Try
    End Sub

    ''' <summary>FormatGrid asked for column "nombre" of a query that names it "Nombre".</summary>
    <Fact>
    Public Sub Lista_de_usuarios_abre_sin_error_y_entrega_el_login()
        Ejecutar("DELETE FROM Usuarios WHERE login = 'ayudante'")
        Ejecutar("INSERT INTO Usuarios (login, nomusu, cargo, codcen, perfil, clave) VALUES ('ayudante', 'AYUDANTE', '', '0', 'ADMIN', 'x')")
        Using f As New FrmUsuarios
            f.Show()
            Con(Of ayuUsuarios)(Sub() f.btnBuscar.PerformClick(),
                Sub(a)
                    ' Single fails unless exactly one row has the login ayudante, and its index
                    ' becomes the row that is double-clicked.
                    Dim i As Integer = a.dgvAyuda.Rows.Cast(Of DataGridViewRow).Single(Function(x) CStr(x.Cells(0).Value) = "ayudante").Index
                    ' The header only reads Nombre if FormatGrid found the query's column and
                    ' relabelled it.
                    Assert.Equal("Nombre", a.dgvAyuda.Columns(1).HeaderText)
                    Evento(a.dgvAyuda, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, i))
                End Sub)
            Assert.Equal("ayudante", f.txtLogin.Text)
        End Using
        Assert.Equal(0, Avisos)
    End Sub

End Class
