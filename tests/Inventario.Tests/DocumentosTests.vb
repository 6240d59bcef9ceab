Imports System.Data.SqlClient
Imports Inventario

''' <summary>
''' Inventory documents through ClsEncabezado: a receipt read back with its stock effect, the
''' check behind "Documento Ya Existe", a consumption against a request and the supplier offers of a
''' request line.
''' </summary>
Public Class DocumentosTests

    ''' <summary>
    ''' Each test builds on the articles DOC-001 and DOC-002. They are deleted together with their
    ''' InvStock rows and inserted again, so every test starts with no stock row for them and Stock
    ''' reads 0.
    ''' </summary>
    Public Sub New()
        BaseDeDatos.Preparar()
        Ejecutar("DELETE FROM InvArticulos WHERE codbus IN ('DOC-001', 'DOC-002')")
        Ejecutar("DELETE FROM InvStock WHERE codbus IN ('DOC-001', 'DOC-002')")
        Ejecutar("INSERT INTO InvArticulos (codbus, codfam, codart, nomart, coduni, activo) VALUES ('DOC-001', '90', '1', 'PERNO', 1, 1)")
        Ejecutar("INSERT INTO InvArticulos (codbus, codfam, codart, nomart, coduni, activo) VALUES ('DOC-002', '90', '2', 'GOLILLA', 1, 1)")
    End Sub

    Private Shared Function Ejecutar(sql As String, ParamArray pares() As Object) As Object
        Using cn As New SqlConnection(StrCon)
            cn.Open()
            Using cmd As New SqlCommand(sql, cn)
                For i As Integer = 0 To pares.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(pares(i)), pares(i + 1))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A missing InvStock row gives Nothing and a NULL saltot gives DBNull. Both read as 0, so an
    ''' article that was never received shows zero stock instead of failing the conversion.
    ''' </summary>
    Private Shared Function Stock(codbus As String, bod As Integer) As Decimal
        Dim v As Object = Ejecutar("SELECT saltot FROM InvStock WHERE codbus = @c AND codbod = @b", "@c", codbus, "@b", bod)
        Return If(v Is Nothing OrElse IsDBNull(v), 0D, CDec(v))
    End Function

    ''' <summary>Header of a new document coddoc/numinv in warehouse 1; any earlier one is removed.</summary>
    Private Shared Function Documento(coddoc As Integer, numinv As Long) As ClsEncabezado
        ' Header and lines are deleted with the same coddoc/numinv key, so the number is free
        ' again when a test runs a second time. The fixed fecdoc and rutcte are the values the
        ' reading test compares.
        Ejecutar("DELETE FROM invEncabezado WHERE coddoc = @c AND numinv = @n", "@c", coddoc, "@n", numinv)
        Ejecutar("DELETE FROM invDetalle WHERE coddoc = @c AND numinv = @n", "@c", coddoc, "@n", numinv)
        Return New ClsEncabezado(StrCon) With {.coddoc = CStr(coddoc), .numinv = CStr(numinv), .fecdoc = "05-03-2024", .codbod = "1", .rutcte = "76555444"}
    End Function

    ''' <summary>
    ''' tipref, docref and numlin fill coddocorden, numorden and numlinorden, which tie a line to a
    ''' line of another document. A plain receipt leaves them at 0.
    ''' </summary>
    Private Shared Sub Linea(t As DataTable, codbus As String, cantidad As Decimal, precio As Decimal, Optional tipref As Integer = 0, Optional docref As Long = 0, Optional numlin As Integer = 0)
        Dim r As DataRow = t.NewRow
        r("codbus") = codbus : r("cantidad") = cantidad : r("preuni") = precio
        r("coddocorden") = tipref : r("numorden") = docref : r("numlinorden") = numlin
        t.Rows.Add(r)
    End Sub

    <Fact>
    Public Sub Recepcion_de_dos_lineas_se_lee_de_nuevo_y_sube_el_stock()
        Dim enc As ClsEncabezado = Documento(1, 880001)
        Dim t As DataTable = ClsEncabezado.TablaDetalle()
        Linea(t, "DOC-001", 10, 1500)
        Linea(t, "DOC-002", 20, 300)
        Assert.True(enc.Grabar(t))

        Dim leido As New ClsEncabezado(StrCon) With {.coddoc = "1", .numinv = "880001"}
        Assert.True(leido.Leer())
        Assert.Equal("76555444", leido.rutcte)
        ' The header total is the sum of the lines, 10 × 1500 = 15000 plus 20 × 300 = 6000, and it
        ' is read back as text.
        Assert.Equal("21000", leido.total)
        Dim d As DataTable = leido.LeerDetalle()
        Assert.Equal(2, d.Rows.Count)
        ' Lines come back in the order they were written, so row 1 is GOLILLA, with pretot 20 ×
        ' 300 = 6000.
        Assert.Equal("DOC-002", d.Rows(1)("codbus"))
        Assert.Equal(20D, CDec(d.Rows(1)("cantidad")))
        Assert.Equal(6000D, CDec(d.Rows(1)("pretot")))
        Assert.Equal(10D, Stock("DOC-001", 1))
        Assert.Equal(20D, Stock("DOC-002", 1))

        ' Saving it again with another quantity replaces the effect instead of adding to it.
        d.Rows(0)("cantidad") = 4D
        ' The same document is saved a second time, so Grabar has to take out the stock of the
        ' first save before applying 4. Adding the new quantity instead would leave 14.
        Assert.True(leido.Grabar(d))
        Assert.Equal(4D, Stock("DOC-001", 1))
    End Sub

    <Fact>
    Public Sub Numero_usado_se_reconoce_y_se_propone_el_siguiente()
        Dim enc As ClsEncabezado = Documento(4, 880002)
        ' Higher type-4 numbers from other runs are removed, so the last document of type 4 is
        ' this one.
        Ejecutar("DELETE FROM invEncabezado WHERE coddoc = 4 AND numinv > 880002")
        Dim t As DataTable = ClsEncabezado.TablaDetalle()
        Linea(t, "DOC-001", 1, 0)
        Assert.True(enc.Grabar(t))

        ' FrmNumeroCorrelativo refuses a number whose Leer is True and proposes UltimoDocto + 1.
        Assert.True(New ClsEncabezado(StrCon) With {.coddoc = "4", .numinv = "880002"}.Leer())
        Assert.False(New ClsEncabezado(StrCon) With {.coddoc = "4", .numinv = "880003"}.Leer())
        ' Leer matches on both coddoc and numinv, so the same number under type 1 is not found.
        Assert.False(New ClsEncabezado(StrCon) With {.coddoc = "1", .numinv = "880002"}.Leer())
        Dim ultimo As New ClsEncabezado(StrCon) With {.coddoc = "4"}
        ' UltimoDocto fills numinv with the highest number of its coddoc.
        Assert.True(ultimo.UltimoDocto())
        Assert.Equal("880002", ultimo.numinv)
    End Sub

    <Fact>
    Public Sub Consumo_contra_solicitud_baja_su_saldo_y_el_stock()
        Dim entrada As ClsEncabezado = Documento(1, 880003)
        Dim t As DataTable = ClsEncabezado.TablaDetalle()
        Linea(t, "DOC-001", 10, 100)
        Assert.True(entrada.Grabar(t))

        Dim sol As ClsEncabezado = Documento(8, 880003)
        sol.tipo = "1" : sol.aprobacion = "1"
        t = ClsEncabezado.TablaDetalle()
        Linea(t, "DOC-001", 5, 0)
        Assert.True(sol.Grabar(t))
        ' A fresh request line has a pending balance salcan equal to its quantity, 5.
        Assert.Equal(5D, CDec(sol.LeerDetalle().Rows(0)("salcan")))

        Dim consumo As ClsEncabezado = Documento(2, 880003)
        t = ClsEncabezado.TablaDetalle()
        Linea(t, "DOC-001", 3, 0, 8, 880003, 1)
        Assert.True(consumo.Grabar(t))

        ' The request balance becomes 5 − 3 = 2, and the stock becomes the receipt's 10 − 3 = 7.
        Assert.Equal(2D, CDec(sol.LeerDetalle().Rows(0)("salcan")))
        Assert.Equal(7D, Stock("DOC-001", 1))
    End Sub

    <Fact>
    Public Sub Ofertas_de_una_linea_de_solicitud_se_guardan_y_dan_el_precio_del_proveedor()
        Dim sol As ClsEncabezado = Documento(8, 880004)
        sol.tipo = "2" : sol.aprobacion = "1"
        Dim t As DataTable = ClsEncabezado.TablaDetalle()
        Linea(t, "DOC-001", 10, 0)
        Linea(t, "DOC-002", 4, 0)
        Assert.True(sol.Grabar(t))

        ' As the request screen keeps them: a ClsOfertas in column "oferta" of the line, stored
        ' after the request.
        FrmDocumentoInventario.LeerOfertas("880004", t)
        ' The InvOfertas query below finds this name, so the stored offer takes its name from the
        ' table row.
        t.Rows(1)("nomart") = "CODO 1/2'"
        t.Rows(1)("oferta") = New ClsOfertas(StrCon) With {.RutProveedor1 = "76555444", .Preuni1 = "120,5", .RutProveedor2 = "77111222", .Preuni2 = "99"}
        CerrandoCajas(Sub() FrmDocumentoInventario.GrabarOfertas("880004", t))

        Dim d As DataTable = sol.LeerDetalle()
        FrmDocumentoInventario.LeerOfertas("880004", d)
        Assert.True(IsDBNull(d.Rows(0)("oferta")))
        Dim o As ClsOfertas = CType(d.Rows(1)("oferta"), ClsOfertas)
        Assert.Equal("77111222", o.RutProveedor2)
        Assert.Equal(120.5D, CDec(o.Preuni1))
        ' What an order loading this request takes for offer 2 of line 2 (ayuOfertaOC, ObtenerOfertas).
        Dim precio As DataTable = New ClsOfertas(StrCon) With {.Numinv = "880004", .Numlin = "2"}.ObtenerOfertas(2)
        Assert.Equal(99D, CDec(precio.Rows(0)("preuni")))
        ' pretot2 is the line quantity times offer 2's price: 4 × 99 = 396.
        Assert.Equal(396D, CDec(Ejecutar("SELECT pretot2 FROM InvOfertas WHERE coddoc = 8 AND numinv = 880004 AND numlin = 2")))
        Assert.Equal("CODO 1/2'", Ejecutar("SELECT nomart FROM InvOfertas WHERE coddoc = 8 AND numinv = 880004 AND numlin = 2"))

        ' Storing again replaces them: a line whose offer was taken away keeps none.
        d.Rows(1)("oferta") = DBNull.Value
        ' With no offer left on any line, storing again leaves no InvOfertas row for the request.
        ' Earlier rows are therefore deleted, not kept.
        FrmDocumentoInventario.GrabarOfertas("880004", d)
        Assert.Equal(0, CInt(Ejecutar("SELECT COUNT(*) FROM InvOfertas WHERE coddoc = 8 AND numinv = 880004")))
    End Sub

End Class
