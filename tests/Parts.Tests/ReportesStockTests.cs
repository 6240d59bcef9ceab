/*
 * Tests five more inventory reports: price list, monetary correction, supplier matrix, critical
 * stock and valued stock. The helpers rewrite articles, stock, warehouses and documents through
 * Informes.Ejecutar, deleting by key first, and write decimals with the invariant culture so the
 * SQL always gets a dot. Once Impresos has rendered a report, Fila gathers the cells printed on
 * the same page whose top edge lies within 0.01 of a given cell into a name-to-text map, and most
 * values are read from that map. StockValorizado seeds one valued-stock fixture for three tests,
 * one of which also feeds rows to the report directly through RegData.
 */
using System;
using System.Globalization;
using System.Linq;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Xunit;

namespace Parts.Tests
{
    /// <summary>Reports 004 (lista de precios), 008 (corrección monetaria), 010 (matriz por proveedor),
    /// 012 (stock crítico) and 013 (stock valorizado).</summary>
    public class ReportesStockTests
    {
        /// <summary>
        /// Renders through Informes.Textos, discards the strings and returns every printed StiText
        /// page by page.
        /// </summary>
        static StiText[] Impresos(StiReport report)
        {
            Informes.Textos(report);
            return report.RenderedPages.SelectMany(p => p.Components.OfType<StiText>()).ToArray();
        }

        /// <summary>
        /// Throws unless exactly one printed component has this name, so it suits only cells that
        /// print once.
        /// </summary>
        static string Texto(StiText[] impresos, string nombre) => impresos.Single(t => t.Name == nombre).TextValue;

        /// <summary>The texts printed on the same line as the given text, by component name.</summary>
        static System.Collections.Generic.Dictionary<string, string> Fila(StiText[] impresos, StiText celda) =>
            impresos.Where(t => t.PageNumber == celda.PageNumber && Math.Abs(t.ClientRectangle.Y - celda.ClientRectangle.Y) < 0.01)
                    .ToDictionary(t => t.Name, t => t.TextValue);

        /// <summary>
        /// Parses with the current culture; tests use it where only the numeric value is checked,
        /// not its printed form.
        /// </summary>
        static decimal D(string s) => decimal.Parse(s);

        /// <summary>
        /// With the invariant culture, 17.5m is written as 17.5 whatever the thread culture is.
        /// </summary>
        static string S(decimal d) => d.ToString(CultureInfo.InvariantCulture);

        /// <summary>
        /// Deletes the code from the stock, critical, price list and correction tables before the
        /// article itself, then inserts the article with codbar of B plus the code and codalt of
        /// ALT plus the code. stomin and stomax default to 0.
        /// </summary>
        static void Articulo(string codbus, string nombre, string fam, string sub, decimal stomin = 0, decimal stomax = 0)
        {
            foreach (var t in new[] { "InvStock", "invCritico", "VenListaDetalle", "invCorreccion", "InvArticulos" })
                Informes.Ejecutar("DELETE FROM " + t + " WHERE codbus = '" + codbus + "'");
            Informes.Ejecutar("INSERT INTO InvArticulos (codbus, nomart, codfam, codsub, codart, codbar, codalt, stomin, stomax) VALUES ('" + codbus + "', '" +
                              nombre + "', '" + fam + "', '" + sub + "', 'A', 'B" + codbus + "', 'ALT" + codbus + "', " + S(stomin) + ", " + S(stomax) + ")");
        }

        /// <summary>
        /// Adds one InvStock row and, only when minimo is given, an invCritico row for the same
        /// article and warehouse with that minimum and a NULL maximum.
        /// </summary>
        static void Stock(string codbus, int codbod, decimal saltot, decimal? minimo = null)
        {
            Informes.Ejecutar("INSERT INTO InvStock (codbus, codbod, saltot) VALUES ('" + codbus + "', " + codbod + ", " + S(saltot) + ")");
            if (minimo != null)
                Informes.Ejecutar("INSERT INTO invCritico (codbus, codbod, minimo, maximo) VALUES ('" + codbus + "', " + codbod + ", " + S(minimo.Value) + ", NULL)");
        }

        static void Bodega(int codbod, string nombre)
        {
            Informes.Ejecutar("DELETE FROM InvBodega WHERE codbod = " + codbod);
            Informes.Ejecutar("INSERT INTO InvBodega (codbod, nombod) VALUES (" + codbod + ", '" + nombre + "')");
        }

        // ---- 004 Lista de precios -------------------------------------------------------------
        [Fact]
        public void ListaPrecios_agrupa_por_familia_con_el_precio_de_la_lista_1()
        {
            // Family F04 is reset here because Articulo does not touch InvFamilia.
            Informes.Ejecutar("DELETE FROM InvFamilia WHERE codfam = 'F04'");
            Informes.Ejecutar("INSERT INTO InvFamilia (codfam, nomfam) VALUES ('F04', 'HERRAMIENTAS T04')");
            Articulo("ZZT04B", "SIERRA T04", "F04", "S04");
            Articulo("ZZT04A", "TALADRO T04", "F04", "S04");
            // Both prices go to codlis 1, the list the test name says the report prints.
            Informes.Ejecutar("INSERT INTO VenListaDetalle (codlis, codbus, prelis) VALUES (1, 'ZZT04A', 12500)");
            Informes.Ejecutar("INSERT INTO VenListaDetalle (codlis, codbus, prelis) VALUES (1, 'ZZT04B', 990)");
            var report = Informes.Cargar("InvListadePrecios");
            Assert.Equal("Report", report.ReportName);
            var impresos = Impresos(report);
            var textos = impresos.Select(t => t.TextValue).ToList();
            Assert.Contains("Lista de Precios", textos);
            Assert.Contains("EMPRESA DE INVENTARIO LIMITADA", textos);
            Assert.Contains("F04  HERRAMIENTAS T04", textos);
            var a = impresos.Single(t => t.TextValue == "ZZT04A");
            var b = impresos.Single(t => t.TextValue == "ZZT04B");
            // ZZT04A is inserted second but must print first: higher on the same page or on an
            // earlier page.
            Assert.True(a.ClientRectangle.Y < b.ClientRectangle.Y || a.PageNumber < b.PageNumber);   // sorted by codbus
            var fila = Fila(impresos, a);
            Assert.Equal("TALADRO T04", fila["Datasp_invListado_Articulos_nomart"]);
            Assert.Equal("BZZT04A", fila["Datasp_invListado_Articulos_codbar"]);
            // 12500 prints as 12,500 in Text2, and 990 prints with no separator at all.
            Assert.Equal("12,500", fila["Text2"]);
            Assert.Equal("990", Fila(impresos, b)["Text2"]);
        }

        // ---- 008 Corrección monetaria ---------------------------------------------------------
        [Fact]
        public void CorreccionMonetaria_lista_el_factor_y_el_nuevo_costo_del_periodo()
        {
            Articulo("ZZT08A", "MOTOR T08", "F08", "S08");
            // One correction row for period 2035: factor 3.5, costo 1000, ncosto 1035.
            Informes.Ejecutar("INSERT INTO invCorreccion (periodo, codbus, factor, costo, ncosto) VALUES (2035, 'ZZT08A', 3.5, 1000, 1035)");
            var report = Informes.Cargar("InvCorrecionMonetaria");
            Assert.Equal("Stock por Articulo", report.ReportName);
            report["periodo"] = 2035;
            var impresos = Impresos(report);
            var textos = impresos.Select(t => t.TextValue).ToList();
            Assert.Contains("Correcion Monetaria 2035", textos);
            var codigo = impresos.Single(t => t.TextValue == "ZZT08A");
            Assert.Equal("ZZT08A", codigo.TagValue);
            var fila = Fila(impresos, codigo);
            Assert.Equal("MOTOR T08", fila["Datasp_invStock_Valorizado_nomart"]);
            Assert.Equal("3.50", fila["Datasp_invStock_Valorizado_saltot"]);   // the factor column
            // Text9 is compared as a number, so its printed format is not checked.
            Assert.Equal(1000m, D(fila["Text9"]));
            // ncosto 1035 prints with four decimals.
            Assert.Equal("1.035,0000", fila["Text7"]);
            Assert.Equal("ALTZZT08A", fila["Text13"]);
            // Text13 also carries the code as tag and must print only once.
            Assert.Equal("ZZT08A", impresos.Single(t => t.Name == "Text13").TagValue);

            report = Informes.Cargar("InvCorrecionMonetaria");
            report["periodo"] = 2035;
            report["tipostock"] = 2;   // any tipostock other than 1 hides the page
            Assert.DoesNotContain("Correcion Monetaria 2035", Informes.Textos(report));
        }

        /// <summary>
        /// Deletes the document's detail and header, inserts a header for supplier rutcte with
        /// codsuc 1 and codbod 1, and adds one line per quadruple in lineas: article, warehouse,
        /// quantity, price. The price is written to both preuni and costo. Quantity and price go
        /// through Convert.ToDecimal and the invariant culture.
        /// </summary>
        static void Documento(int coddoc, long numinv, string fecha, int rutcte, params object[] lineas)
        {
            Informes.Ejecutar("DELETE FROM invDetalle WHERE coddoc = " + coddoc + " AND numinv = " + numinv);
            Informes.Ejecutar("DELETE FROM invEncabezado WHERE coddoc = " + coddoc + " AND numinv = " + numinv);
            Informes.Ejecutar("INSERT INTO invEncabezado (coddoc, numinv, fecdoc, rutcte, codsuc, codbod) VALUES (" + coddoc + ", " + numinv +
                              ", CONVERT(DATETIME, '" + fecha + "', 105), " + rutcte + ", 1, 1)");
            for (int i = 0; i < lineas.Length; i += 4)
                Informes.Ejecutar("INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, codbus, codbod, cantidad, preuni, costo) VALUES (" + coddoc + ", " +
                                  numinv + ", " + (i / 4 + 1) + ", CONVERT(DATETIME, '" + fecha + "', 105), '" + lineas[i] + "', " + lineas[i + 1] + ", " +
                                  S(Convert.ToDecimal(lineas[i + 2])) + ", " + S(Convert.ToDecimal(lineas[i + 3])) + ", " + S(Convert.ToDecimal(lineas[i + 3])) + ")");
        }

        // ---- 010 Matriz por proveedor ---------------------------------------------------------
        [Fact]
        public void MatrizProveedores_agrupa_las_compras_por_proveedor_con_totales()
        {
            Informes.Ejecutar("DELETE FROM conCtacte WHERE rutcte = 77123456");
            Informes.Ejecutar("INSERT INTO conCtacte (rutcte, digcte, nomcte) VALUES (77123456, 'K', 'PROVEEDOR T10')");
            Articulo("ZZT10A", "CEMENTO T10", "F10", "S10");
            Articulo("ZZT10B", "ARENA T10", "F10", "S10");
            // Document 940001 has ZZT10A 3 at 1500 and ZZT10B 2 at 250, and 940002 has ZZT10A 1 at
            // 1000, all for the same supplier.
            Documento(1, 940001, "10-07-2033", 77123456, "ZZT10A", 1, 3, 1500, "ZZT10B", 1, 2, 250);
            Documento(1, 940002, "11-07-2033", 77123456, "ZZT10A", 1, 1, 1000);
            var report = Informes.Cargar("InvMatrizProveedores");
            Assert.Equal("Informe Matriz de Proveedores", report.ReportName);
            report["FecIni"] = new DateTime(2033, 7, 1);
            report["FecFin"] = new DateTime(2033, 7, 31);
            var impresos = Impresos(report);
            var textos = impresos.Select(t => t.TextValue).ToList();
            Assert.Contains("Informe Matriz por Proveedor", textos);
            Assert.Contains("01-07-2033", textos);      // dd/MM/yyyy with the culture's separator
            Assert.Contains("77123456-K PROVEEDOR T10 ", textos);
            // One article code prints for each of the three detail lines.
            Assert.Equal(3, textos.Count(t => t == "ZZT10A" || t == "ZZT10B"));
            var documento = impresos.First(t => t.TextValue == "940002");
            // The tag and tooltip are on the document number cell.
            Assert.Equal("1 @ 1 @ 940002", documento.TagValue);
            Assert.Equal("DOBLE CLICK ABRIR DOCUMENTO", documento.ToolTipValue);
            // The line amount is price times quantity: 3 x 1.500 + 2 x 250 + 1 x 1.000 = 6.000.
            Assert.Contains("4.500,00", textos);
            // On Text7's line, Text6 is the quantity 3 + 2 + 1 = 6, Text4 the price sum 1.500 +
            // 250 + 1.000 = 2.750, and Text5 the amount 6.000.
            var grupo = Fila(impresos, impresos.Single(t => t.Name == "Text7"));
            Assert.Equal("6,00", grupo["Text6"]);
            Assert.Equal("2.750,00", grupo["Text4"]);
            Assert.Equal("6.000,00", grupo["Text5"]);
            // Text10's line holds the report totals, equal to the only supplier's.
            var total = Fila(impresos, impresos.Single(t => t.Name == "Text10"));
            Assert.Equal("6.000,00", total["Text11"]);
            Assert.Equal("6,00", total["Text9"]);

            report = Informes.Cargar("InvMatrizProveedores");
            report["FecIni"] = new DateTime(2033, 7, 1);
            report["FecFin"] = new DateTime(2033, 7, 31);
            report["tipo"] = 2;   // any tipo other than 1 hides the page
            Assert.DoesNotContain("Informe Matriz por Proveedor", Informes.Textos(report));
        }

        // ---- 012 Stock crítico ----------------------------------------------------------------
        [Fact]
        public void StockCritico_por_bodega_muestra_la_diferencia_con_el_minimo_y_el_maximo()
        {
            Bodega(97, "BODEGA T12");
            Articulo("ZZT12A", "VALVULA T12", "F12", "S12", 5, 20);
            // Stock 3 in warehouse 97 with no invCritico row; the minimum 5 and maximum 20 come
            // from the article.
            Stock("ZZT12A", 97, 3);
            var report = Informes.Cargar("invStockCritico");
            Assert.Equal("Stock por Articulo", report.ReportName);
            report["tipostock"] = 1;
            // SoloSaldo is passed as an integer.
            report["SoloSaldo"] = 0;
            var impresos = Impresos(report);
            var textos = impresos.Select(t => t.TextValue).ToList();
            Assert.Contains("Stock Critico Por Bodega\r\n", textos);
            Assert.DoesNotContain("Stock Critico Consolidado", textos);
            Assert.Contains("BODEGA T12", textos);
            var codigo = impresos.Single(t => t.TextValue == "ZZT12A");
            Assert.Equal("ZZT12A", codigo.TagValue);
            Assert.Equal("DOBLE CLICK AUX. EXISTENCIA ZZT12A", codigo.ToolTipValue);
            Assert.Contains("VALVULA T12", textos);
            // saltot 3 against minimum 5 gives -2; maximum 20 less saltot 3 gives 17.
            var fila = Fila(impresos, codigo);
            Assert.Equal(3m, D(fila["Datasp_invStock_Valorizado_saltot"]));
            // Text11 is compared as a number, and Text14 as text with three decimals.
            Assert.Equal(-2m, D(fila["Text11"]));
            Assert.Equal("17,000", fila["Text14"]);
        }

        [Fact]
        public void StockCritico_consolidado_suma_las_bodegas_de_cada_articulo()
        {
            Bodega(98, "BODEGA T12B");
            Bodega(99, "BODEGA T12C");
            Articulo("ZZT12B", "BOMBA T12", "F12", "S12", 7, 17.5m);
            Stock("ZZT12B", 98, 10, 12);
            // ZZT12B has stock 10 in warehouse 98 with invCritico minimum 12, and 4 in warehouse
            // 99 with minimum 6; the article's stomax is 17.5.
            Stock("ZZT12B", 99, 4, 6);
            var report = Informes.Cargar("invStockCritico");
            report["tipostock"] = 2;
            // SoloSaldo 1 is later expected as the last argument in the SQL command.
            report["SoloSaldo"] = 1;
            var impresos = Impresos(report);
            var textos = impresos.Select(t => t.TextValue).ToList();
            Assert.Contains("Stock Critico Consolidado", textos);
            Assert.DoesNotContain("Stock Critico Por Bodega\r\n", textos);
            var linea = impresos.Single(t => t.TextValue == "ZZT12B");
            Assert.Equal("ZZT12B", linea.TagValue);
            var fila = Fila(impresos, linea);
            Assert.Equal(14m, D(fila["Text36"]));            // saltot 10 + 4
            Assert.Equal(18m, D(fila["Text38"]));            // minimo 12 + 6
            Assert.Equal("35,000", fila["Text37"]);          // stockmaximo 17.5 twice
            Assert.Equal(-4m, D(fila["Text39"]));          // 14 - 18, the minimums of each warehouse
            Assert.Equal("21,000", fila["Text40"]);          // 35 - 14
            // The whole report fits on one page.
            Assert.Equal("Página 1 de 1", impresos.Single(t => t.Name == "Text21").TextValue);
            // SoloSaldo is appended to the command as bare digits.
            Assert.EndsWith("@subfin,1", ((Stimulsoft.Report.Dictionary.StiSqlSource)report.DataSources["sp_invStock_Critico"]).SqlCommand);
        }
        // ---- 013 Stock valorizado -------------------------------------------------------------
        static StiReport StockValorizado(int resumen)
        {
            // Resets family F13 and subfamily S13 with their names. Then, in warehouse 913, it
            // seeds entries of ZZT13A 5 at 100 and 3 at 120, an entry of ZZT13B 2 at 50, and a
            // consumption of ZZT13A 4 at 110.
            Informes.Ejecutar("DELETE FROM InvFamilia WHERE codfam = 'F13'");
            Informes.Ejecutar("DELETE FROM InvSubFamilia WHERE codfam = 'F13'");
            Informes.Ejecutar("INSERT INTO InvFamilia (codfam, nomfam) VALUES ('F13', 'FAMILIA T13')");
            Informes.Ejecutar("INSERT INTO InvSubFamilia (codfam, codsub, nomsub) VALUES ('F13', 'S13', 'SUBFAMILIA T13')");
            Articulo("ZZT13A", "PINTURA T13", "F13", "S13");
            Articulo("ZZT13B", "BROCHA T13", "F13", "S13");
            Documento(1, 950001, "05-05-2034", 0, "ZZT13A", 913, 5, 100, "ZZT13B", 913, 2, 50);
            Documento(1, 950002, "10-05-2034", 0, "ZZT13A", 913, 3, 120);
            Documento(2, 950003, "15-05-2034", 0, "ZZT13A", 913, 4, 110);
            var report = Informes.Cargar("invStockValorizado");
            report["fecini"] = new DateTime(2034, 5, 1);
            report["fecfin"] = new DateTime(2034, 5, 31);
            // resumen 1 prints a line per article, 2 family lines with no article lines, and 3
            // subfamily lines under a family header, as the tests below check.
            report["resumen"] = resumen;
            report["stock"] = 0;
            report["bodega"] = 913;   // a warehouse of its own: other articles' opening rows stay out
            // += appends the range to whatever subtitulo the definition holds; the tests only
            // check that the range text appears.
            report["subtitulo"] += "Desde 01-05-2034 al 31-05-2034";
            return report;
        }

        [Fact]
        public void StockValorizado_detalle_da_una_linea_por_articulo_y_el_total()
        {
            var report = StockValorizado(1);
            Assert.Equal("Stock Valorizado", report.ReportName);
            var impresos = Impresos(report);
            var textos = impresos.Select(t => t.TextValue).ToList();
            Assert.Contains("Stock Valorizado\r\n", textos);
            Assert.DoesNotContain("Stock Valorizado por Familia\r\n", textos);
            Assert.Contains("Desde 01-05-2034 al 31-05-2034", textos);
            var codigo = impresos.Single(t => t.Name == "Text11" && t.TextValue == "ZZT13A");
            Assert.Equal("ZZT13A", codigo.TagValue);
            var a = Fila(impresos, codigo);
            Assert.Equal("PINTURA T13", a["Text13"]);
            Assert.Equal("8,00", a["Text15"]);       // entries 5 + 3
            Assert.Equal("4,00", a["Text21"]);       // exit 4
            Assert.Equal("4,00", a["Text22"]);       // 0 + 8 - 4
            Assert.Equal("110,00", a["Text23"]);     // cost of the article's last row
            Assert.Equal("420,00", a["Text90"]);     // running saldo of that row: 500 + 360 - 440
            var total = Fila(impresos, impresos.Single(t => t.Name == "Text26"));
            // Entries 5 + 3 + 2 = 10 and final stock 4 + 2 = 6; debe 960 is 500 + 360 + 100.
            Assert.Equal("10,00", total["Text25"]);
            Assert.Equal("6,00", total["Text28"]);
            Assert.Equal("520,00", total["Text32"]); // debe 960 - haber 440
        }

        [Fact]
        public void StockValorizado_por_familia_y_subfamilia_suma_el_saldo_de_cada_articulo()
        {
            var impresos = Impresos(StockValorizado(2));
            // The F13 family line shows entries of 10 and stock of 6.
            var familia = Fila(impresos, impresos.Single(t => t.Name == "Text65" && t.TextValue == "F13"));
            Assert.Equal("FAMILIA T13", familia["Text64"]);
            Assert.Equal("10,00", familia["Text54"]);
            Assert.Equal("6,00", familia["Text56"]);
            Assert.Equal("520,00", familia["Text63"]);    // last saldo of each article: 420 + 100
            Assert.Equal("520,00", Texto(impresos, "Text45"));
            Assert.DoesNotContain(impresos, t => t.Name == "Text11");

            impresos = Impresos(StockValorizado(3));
            Assert.Contains(impresos, t => t.TextValue == "FAMILIA: F13 FAMILIA T13");
            var sub = Fila(impresos, impresos.Single(t => t.Name == "Text98" && t.TextValue == "S13"));
            Assert.Equal("SUBFAMILIA T13", sub["Text97"]);
            // Text88 prints 4,00 for S13, while Text89 and Text24 repeat the family's 6 and 520.
            Assert.Equal("4,00", sub["Text88"]);
            Assert.Equal("6,00", sub["Text89"]);
            Assert.Equal("520,00", sub["Text24"]);
            // Text100's line holds the family totals in this layout, with Text105 and Text91 equal
            // to the subfamily values.
            var fam = Fila(impresos, impresos.Single(t => t.Name == "Text100"));
            Assert.Equal("6,00", fam["Text105"]);
            Assert.Equal("520,00", fam["Text91"]);
            Assert.Equal("520,00", Texto(impresos, "Text96"));
        }

        [Fact]
        public void StockValorizado_toma_el_saldo_inicial_solo_de_las_filas_INICIAL()
        {
            var report = StockValorizado(1);
            // Replacing bodega 913 with 3 only changes the command text checked next.
            report["bodega"] = 3;
            Informes.Textos(report);
            // The tail of the rendered command has the warehouse 3 and the other arguments in
            // order, with the literal date 01-01-1900.
            Assert.EndsWith("@subfin,3,0,'01-01-1900',1,@StockCero,@stock", ((Stimulsoft.Report.Dictionary.StiSqlSource)report.DataSources["sp_invStockValorizado"]).SqlCommand);

            // Rows handed to the report directly, with an INICIAL row whose entrada and debe are set, to check what each total takes from it.
            var filas = new System.Data.DataTable("sp_invStockValorizado");
            foreach (var n in new[] { "codbus", "nomart", "alias_doc", "codfam", "codsub" }) filas.Columns.Add(n, typeof(string));
            // The table is named like the data source; row order is the order the report receives.
            foreach (var n in new[] { "stock", "entrada", "salida", "costo", "saldo", "debe", "haber" }) filas.Columns.Add(n, typeof(decimal));
            // The INICIAL row has stock 10, entrada 10, costo 7, saldo 70 and debe 1000.
            filas.Rows.Add("ZZT13C", "RODILLO T13", "INICIAL", "F13", "S13", 10m, 10m, 0m, 7m, 70m, 1000m, 0m);
            filas.Rows.Add("ZZT13C", "RODILLO T13", "ENT", "F13", "S13", 5m, 5m, 0m, 7m, 35m, 500m, 0m);
            filas.Rows.Add("ZZT13C", "RODILLO T13", "ENT", "F13", "S13", 3m, 3m, 0m, 7m, 21m, 0m, 0m);
            // The consumption row is last, so its costo 8 is the article's cost.
            filas.Rows.Add("ZZT13C", "RODILLO T13", "CON", "F13", "S13", -4m, 0m, 4m, 8m, -32m, 0m, 400m);
            report = Informes.Cargar("invStockValorizado");
            report["resumen"] = 1;
            // The report gets this table and no fecini, fecfin or bodega.
            report.RegData(filas);
            var impresos = Impresos(report);
            var c = Fila(impresos, impresos.Single(t => t.Name == "Text11"));
            Assert.Equal("10,00", c["Text9"]);        // stock of the INICIAL row only
            Assert.Equal("8,00", c["Text15"]);        // entries without the INICIAL row
            Assert.Equal("4,00", c["Text21"]);
            Assert.Equal("14,00", c["Text22"]);       // 10 + 8 - 4
            Assert.Equal("8,00", c["Text23"]);        // cost of the last row
            var total = Fila(impresos, impresos.Single(t => t.Name == "Text26"));
            Assert.Equal("14,00", total["Text28"]);
            // Text28 is the article's 14. Debe 1.000 + 500 = 1.500 counts the INICIAL row,
            // although the entries total does not.
            Assert.Equal("1.100,00", total["Text32"]); // debe 1.500 - haber 400, INICIAL included
        }
    }
}
