Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Inventario
Imports Stimulsoft.Report.Components

''' <summary>
''' Line costs of the month's cost run, the monetary correction of a year, the count's quantity
''' check, and the count and supplier-matrix reports as the menu opens them.
''' </summary>
Public Class CostosInformesTests

    Private Shared ReadOnly Azar As New Random()

    Public Sub New()
        BaseDeDatos.Preparar()
    End Sub

    Private Shared Function Sql(texto As String, ParamArray pares() As Object) As Object
        Return SqlValor(StrCon, texto, pares)
    End Function

    ''' <summary>A new article, e.g. "CI123456"; returns its code.</summary>
    Private Shared Function Articulo() As String
        Dim codbus As String = "CI" & Azar.Next(100000, 999999)
        Sql("INSERT INTO InvArticulos (codbus, nomart, codfam, codsub) VALUES (@c, 'ARTICULO ' + @c, 'CI', 'CI')", "@c", codbus)
        Return codbus
    End Function

    Private Shared Sub Linea(coddoc As Integer, codbus As String, cantidad As Decimal, precio As Decimal, costo As Decimal, fecha As Date, Optional bodega As Integer = 1)
        Dim numinv As Integer = Azar.Next(100000, 999999)
        Sql("INSERT INTO invEncabezado (coddoc, numinv, fecdoc, codbod, boddes, rutcte) VALUES (@d, @n, @f, @b, 1, 76000111)", "@d", coddoc, "@n", numinv, "@f", fecha, "@b", bodega)
        Sql("INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, codbus, codbod, cantidad, preuni, costo) VALUES (@d, @n, 1, @f, @c, @b, @q, @p, @k)",
            "@d", coddoc, "@n", numinv, "@f", fecha, "@c", codbus, "@b", bodega, "@q", cantidad, "@p", precio, "@k", costo)
    End Sub

    Private Shared Function Costos(codbus As String) As Decimal()
        Dim t = FrmMaestroBase.Tabla("SELECT costo FROM invDetalle WHERE codbus = @c ORDER BY coddoc, preuni", "@c", codbus)
        Return t.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray()
    End Function

    ''' <summary>Runs accion and closes the message box it opens; returns the box's caption.</summary>
    Private Shared Function Aviso(accion As Action) As String
        Dim titulo As String = Nothing
        Using reloj As New Timer With {.Interval = 100}
            AddHandler reloj.Tick, Sub()
                                       Dim caja = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                       If caja IsNot Nothing Then titulo = caja.Text : caja.Close()
                                   End Sub
            reloj.Start()
            accion()
        End Using
        Return titulo
    End Function

    Private Shared Function Visor(titulo As String) As String()
        Dim v = Application.OpenForms.OfType(Of FrmVisorStimulsoft).Last(Function(f) f.Text.StartsWith(titulo))
        Dim textos = v.StiViewerControl1.Report.RenderedPages.SelectMany(Function(p) p.Components.OfType(Of StiText)).Select(Function(t) t.TextValue).ToArray()
        v.Close()
        Return textos
    End Function

    ' Rule: receipts are costed at their price, exits and transfers at the average before them.
    <Fact>
    Public Sub Calculo_del_mes_costea_cada_linea()
        Dim codbus As String = Articulo()
        Dim dia1 As New Date(Today.Year, Today.Month, 1)
        Linea(1, codbus, 10D, 100D, 0D, dia1)
        Linea(1, codbus, 10D, 200D, 0D, dia1)
        Linea(2, codbus, 5D, 0D, 0D, dia1)
        Linea(3, codbus, 2D, 0D, 0D, dia1)
        Using f As New FrmCalculoCostos
            f.Procesar(Today.Month, Today.Year)
        End Using
        Assert.Equal({100D, 200D, 150D, 150D}, Costos(codbus))
    End Sub

    ' Rules: the factor is the variation of the month-end rates of the chosen currency: December
    ' before to December for a last purchase older than the year, June to December for one of the
    ' first semester, none for one of the second; articles without stock are left out; a missing
    ' rate stops the correction.
    <Fact>
    Public Sub Correccion_del_anio_aplica_el_factor_de_la_ultima_compra()
        Dim codmon As Integer = Azar.Next(1000, 9999)
        Sql("INSERT INTO ConMonedas (codmon, nommon) VALUES (@m, 'UF PRUEBA')", "@m", codmon)
        Sql("INSERT INTO venParidades (codmon, [año], dia, mes12) VALUES (@m, 2018, 31, 100)", "@m", codmon)
        Sql("INSERT INTO venParidades (codmon, [año], dia, mes06, mes12) VALUES (@m, 2019, 30, 104, 0)", "@m", codmon)
        Sql("INSERT INTO venParidades (codmon, [año], dia, mes06, mes12) VALUES (@m, 2019, 31, 0, 110)", "@m", codmon)
        Dim antiguo = Articulo(), primero = Articulo(), segundo = Articulo(), agotado = Articulo()
        Linea(1, antiguo, 10D, 100D, 100D, New Date(2018, 11, 15))
        Linea(1, primero, 4D, 50D, 50D, New Date(2019, 3, 15))
        Linea(2, primero, 2D, 0D, 50D, New Date(2019, 10, 1))
        Linea(1, segundo, 1D, 80D, 80D, New Date(2019, 9, 15))
        Linea(1, agotado, 1D, 80D, 80D, New Date(2019, 2, 1))
        Linea(2, agotado, 1D, 0D, 80D, New Date(2019, 2, 2))
        Using f As New FrmCorrecionMonetaria
            f.Show()
            f.txtAgno.Value = 2019
            f.CmbMoneda.SelectedValue = codmon
            Assert.True(f.Calcular())
        End Using
        Dim filas = FrmMaestroBase.Tabla("SELECT codbus, tipomov, factor, costo, ncosto FROM invCorreccion WHERE periodo = 2019 ORDER BY tipomov")
        Dim mias = filas.Rows.Cast(Of DataRow).Where(Function(r) {antiguo, primero, segundo, agotado}.Contains(r("codbus").ToString)).
            Select(Function(r) String.Join(" ", r("codbus"), r("tipomov"), CDec(r("factor")).ToString("0.####"), CDec(r("ncosto")).ToString("0.####"))).ToArray()
        Assert.Equal({antiguo & " 1 10 110", primero & " 2 5,7692 52,8846", segundo & " 3 0 80"}, mias)

        Dim ex = Assert.Throws(Of SqlException)(Function() Sql("EXEC sp_invCorreccion_Calculo 2017, @m", "@m", codmon))
        Assert.Equal("Faltan paridades de la moneda: diciembre de 2016, junio y diciembre de 2017", ex.Errors(0).Message)
    End Sub

    <Fact>
    Public Sub Toma_rechaza_una_cantidad_que_no_es_numero()
        Dim codbus As String = Articulo()
        Using f As New FrmTomaInventario
            f.Show()
            f.CmbCodbod.SelectedValue = 1
            Dim r = f.AgregarLinea(codbus)
            f.dgvToma.CurrentCell = r.Cells("stock_fisico")
            f.dgvToma.BeginEdit(True)
            f.dgvToma.EditingControl.Text = "abc"
            Assert.Equal("Alerta", Aviso(Sub() f.dgvToma.EndEdit()))
            Assert.True(f.dgvToma.IsCurrentCellInEditMode)
            f.dgvToma.EditingControl.Text = "7"
            f.dgvToma.EndEdit()
            Assert.Equal(7D, CDec(r.Cells("stock_fisico").Value))
        End Using
    End Sub

    ' Rule: with no count number the report takes the counts of the warehouse and date, closed ones too.
    <Fact>
    Public Sub Informe_de_toma_sin_numero_muestra_la_toma_cerrada()
        Dim codbus As String = Articulo()
        Dim fecha As New Date(2019, 4, 9)
        Sql("INSERT INTO InvToma (fecha_toma, codbus, stock_logico, stock_fisico, bodega, documento) VALUES (@f, @c, 5, 3, 1, 77)", "@f", fecha, "@c", codbus)
        codToma = 12
        Using f As New FrmInformeToma
            f.Show()
            f.CmbCodbod.SelectedValue = 1
            f.dtpFecdoc.Value = fecha
            f.ButtonX1.PerformClick()
        End Using
        Assert.Contains(codbus, Visor("Informe Toma de Inventario"))
    End Sub

    <Fact>
    Public Sub Matriz_de_proveedores_lista_las_compras_del_periodo()
        Dim codbus As String = Articulo()
        Linea(1, codbus, 3D, 40D, 40D, New Date(2019, 5, 20))
        ' Informe reads the filter form's default instance, as the menu opens it.
        Dim f = Global.Inventario.My.MyProject.Forms.FrmInformeMatrizProveedores
        f.Show()
        f.DtpIni.Value = New Date(2019, 5, 1)
        f.DtpFin.Value = New Date(2019, 5, 31)
        f.BtnAceptar.PerformClick()
        f.Close()
        Dim textos = Visor("Informe Matriz de Proveedores")
        Assert.Contains(codbus, textos)
        Assert.Contains("20-05-2019", textos)
    End Sub

End Class
