/*
 * Integration tests for further inventory reports. Each test seeds its rows with small SQL
 * helpers, loads a report via Informes.Cargar, sets the report variables, renders it and checks
 * the printed texts. Articulo, Documento, Fila and Bodega delete the existing rows for their key
 * before inserting. Stock and Linea only insert, and rely on Articulo or Documento having removed
 * older rows for that article or document. Valores reads a column as the ordered list of texts
 * printed by one named component, and two tests compare whole printed rows found by position.
 */
using System;
using System.Linq;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Xunit;

namespace Parts.Tests
{
    /// <summary>
    /// The plain reports of Informes/: invStockComponentes, invStockBodegas, InvInformeDeRecepciones,
    /// invStockNegativo, invConsumosUniNeg, invConsumosItems, invAuxiliarExistenciaSM and
    /// ListadoArticulos, with the fields MdlVariables.Informe/Listado set.
    /// </summary>
    public class InformesAdicionalesBTests
    {
        /// <summary>
        /// The rendered texts are read from RenderedPages after Informes.Textos has run, in page
        /// order.
        /// </summary>
        static StiText[] Impresos(StiReport report)
        {
            Informes.Textos(report);
            return report.RenderedPages.SelectMany(p => p.Components.OfType<StiText>()).ToArray();
        }

        /// <summary>
        /// Keeps rendering order, so a column's values come out top to bottom and group by group.
        /// </summary>
        static string[] Valores(StiText[] impresos, string nombre) => impresos.Where(t => t.Name == nombre).Select(t => t.TextValue).ToArray();

        static void Articulo(string codbus, string nombre, string columnas = "", string valores = "")
        {
            // Stock and document lines for the code are removed before the article row. The
            // article is then inserted in family FB and subfamily SB; columnas and valores each
            // start with a comma so they extend the two lists.
            foreach (var t in new[] { "InvStock", "invDetalle", "InvArticulos" }) Informes.Ejecutar("DELETE FROM " + t + " WHERE codbus = '" + codbus + "'");
            Informes.Ejecutar("INSERT INTO InvArticulos (codbus, nomart, codfam, codsub" + columnas + ") VALUES ('" + codbus + "', '" + nombre + "', 'FB', 'SB'" + valores + ")");
        }

        /// <summary>
        /// saltot is a string, so the SQL literal is written exactly as given, such as 4.5.
        /// </summary>
        static void Stock(string codbus, int codbod, string saltot) =>
            Informes.Ejecutar("INSERT INTO InvStock (codbus, codbod, saltot) VALUES ('" + codbus + "', " + codbod + ", " + saltot + ")");

        /// <summary>A document dated 10-03-2036; cabecera is a SET list for its header row.</summary>
        static void Documento(int coddoc, long numinv, string cabecera)
        {
            Informes.Ejecutar("DELETE FROM invDetalle WHERE coddoc = " + coddoc + " AND numinv = " + numinv);
            Informes.Ejecutar("DELETE FROM invEncabezado WHERE coddoc = " + coddoc + " AND numinv = " + numinv);
            // codcen starts at 0. A non-empty cabecera, such as codcen = 964, is then applied as a
            // SET clause to that header.
            Informes.Ejecutar("INSERT INTO invEncabezado (coddoc, numinv, fecdoc, codcen) VALUES (" + coddoc + ", " + numinv + ", CONVERT(DATETIME, '10-03-2036', 105), 0)");
            if (cabecera != "") Informes.Ejecutar("UPDATE invEncabezado SET " + cabecera + " WHERE coddoc = " + coddoc + " AND numinv = " + numinv);
        }

        /// <summary>
        /// Every line goes to warehouse 1 with item 0 unless columnas and valores add more.
        /// cantidad and costo are SQL literal strings.
        /// </summary>
        static void Linea(int coddoc, long numinv, int numlin, string codbus, string cantidad, string costo, string columnas = "", string valores = "") =>
            Informes.Ejecutar("INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, codbus, codbod, item, cantidad, costo" + columnas + ") VALUES (" + coddoc + ", " + numinv + ", " +
                              numlin + ", CONVERT(DATETIME, '10-03-2036', 105), '" + codbus + "', 1, 0, " + cantidad + ", " + costo + valores + ")");

        /// <summary>
        /// Replaces one code/description row in a lookup table whose key column is named by clave.
        /// </summary>
        static void Fila(string tabla, string clave, int codigo, string descripcion)
        {
            Informes.Ejecutar("DELETE FROM " + tabla + " WHERE " + clave + " = " + codigo);
            Informes.Ejecutar("INSERT INTO " + tabla + " (" + clave + ", descripcion) VALUES (" + codigo + ", '" + descripcion + "')");
        }

        static void Bodega(int codbod, string nombre)
        {
            Informes.Ejecutar("DELETE FROM InvBodega WHERE codbod = " + codbod);
            Informes.Ejecutar("INSERT INTO InvBodega (codbod, nombod) VALUES (" + codbod + ", '" + nombre + "')");
        }

        static StiReport Consumos(string nombre)
        {
            var report = Informes.Cargar(nombre);
            // Shared consumption filters: the whole month, tipo 0, document numbers 970000 to
            // 970999, and article codes from ZZB2 to ZZB2Z, which spans the ZZB21 and ZZB22
            // articles.
            report["fecini"] = new DateTime(2036, 3, 1); report["fecfin"] = new DateTime(2036, 3, 31);
            report["tipo"] = 0;
            report["numdoci"] = 970000L; report["numdocf"] = 970999L;
            report["codbusi"] = "ZZB2"; report["codbusf"] = "ZZB2Z";
            return report;
        }

        [Fact]
        public void StockComponentes_suma_las_bodegas_de_los_articulos_compuestos_del_rango()
        {
            // Only ZZB16A is marked compuesto, so it is the only article listed. Its two
            // warehouses are summed: 3 + 4.5 = 7,50.
            Articulo("ZZB16A", "KIT B16", ", compuesto", ", 1");
            Articulo("ZZB16B", "PIEZA B16");
            Stock("ZZB16A", 1, "3"); Stock("ZZB16A", 2, "4.5"); Stock("ZZB16B", 1, "9");
            var report = Informes.Cargar("invStockComponentes");
            Assert.Equal("Stock por Articulo", report.ReportName);
            report["@codbusini"] = "ZZB16"; report["@codbusfin"] = "ZZB16Z";
            report["@codfamini"] = "FB"; report["@codfamfin"] = "FB";
            var impresos = Impresos(report);
            Assert.Equal("EMPRESA DE INVENTARIO", impresos.First().TextValue);   // company header
            Assert.Equal(new[] { "ZZB16A" }, Valores(impresos, "Datasp_invStock_Componentes_codbus"));
            Assert.Equal("ZZB16A", impresos.Single(t => t.TextValue == "ZZB16A").TagValue);   // opens its Auxiliar de Existencia
            Assert.Equal(new[] { "7,50" }, Valores(impresos, "Datasp_invStock_Componentes_saltot"));
        }

        [Fact]
        public void StockBodegas_agrupa_el_stock_por_bodega()
        {
            Bodega(961, "BODEGA B961"); Bodega(962, "BODEGA B962");
            Articulo("ZZB17A", "ARTICULO B17");
            Stock("ZZB17A", 961, "12"); Stock("ZZB17A", 962, "1.25");
            var impresos = Impresos(Informes.Cargar("invStockBodegas"));
            var textos = impresos.Select(t => t.TextValue).ToList();
            // Warehouse headers print in code order, and each article value is then found after
            // its own group's header.
            int b1 = textos.IndexOf("BODEGA: 961 BODEGA B961"), b2 = textos.IndexOf("BODEGA: 962 BODEGA B962");
            Assert.True(b1 >= 0 && b2 > b1);
            // The stock figure is the third text after the code in that row.
            Assert.Equal("12,00", textos[textos.IndexOf("ZZB17A", b1) + 3]);
            Assert.Equal("1,25", textos[textos.IndexOf("ZZB17A", b2) + 3]);
        }

        [Fact]
        public void StockNegativo_lista_solo_el_stock_bajo_cero()
        {
            Bodega(961, "BODEGA B961");
            Articulo("ZZB19A", "ARTICULO B19A"); Articulo("ZZB19B", "ARTICULO B19B");
            Stock("ZZB19A", 961, "-2"); Stock("ZZB19B", 961, "3");
            var impresos = Impresos(Informes.Cargar("invStockNegativo"));
            var codigo = impresos.Single(t => t.TextValue == "ZZB19A");
            Assert.Equal("ZZB19A", codigo.TagValue);
            Assert.DoesNotContain(impresos, t => t.TextValue == "ZZB19B");
            // Row texts are matched by exact Y and compared in printed order: warehouse, code,
            // name, an empty text and the balance.
            var fila = impresos.Where(t => t.PageNumber == codigo.PageNumber && t.ClientRectangle.Y == codigo.ClientRectangle.Y).Select(t => t.TextValue);
            Assert.Equal(new[] { "961 BODEGA B961", "ZZB19A", "ARTICULO B19A", "", "-2,00" }, fila);
        }

        [Fact]
        public void Recepciones_comparan_cada_linea_con_la_orden_de_compra()
        {
            // Order 6/972001 asks for 10 of ZZB18A. Receipt 1/972101 takes 8 of it against that
            // order line, plus 5 of ZZB18B with no order.
            Articulo("ZZB18A", "ARTICULO B18A"); Articulo("ZZB18B", "ARTICULO B18B");
            Documento(6, 972001, "");
            Linea(6, 972001, 1, "ZZB18A", "10", "100");
            Documento(1, 972101, "");
            Linea(1, 972101, 1, "ZZB18A", "8", "100", ", coddocorden, numorden, numlinorden", ", 6, 972001, 1");
            Linea(1, 972101, 2, "ZZB18B", "5", "50");
            var report = Informes.Cargar("InvInformeDeRecepciones");
            Assert.Equal("Report", report.ReportName);
            report["FecIni"] = new DateTime(2036, 3, 1); report["FecFin"] = new DateTime(2036, 3, 31);
            report["@codbusdesde"] = "ZZB18A"; report["@codbushasta"] = "ZZB18Z";
            report["@guiadesde"] = "972100"; report["@guiahasta"] = "972199";
            report["@diferencias"] = 0;
            var impresos = Impresos(report);
            Assert.Equal(new[] { "ZZB18A", "ZZB18B" }, Valores(impresos, "Datasp_invInformeDeRecepciones_codbus"));
            Assert.Equal(new[] { "10,00", "5,00" }, Valores(impresos, "Datasp_invInformeDeRecepciones_pedido"));   // no order: as received
            // These reports build their tags without spaces around @.
            Assert.Equal("1@1@972101", impresos.First(t => t.TextValue == "972101").TagValue);
            // Totals: received 8 + 5 = 13, and difference (8 - 10) + (5 - 5) = -2.
            Assert.Equal(new[] { "13,00" }, Valores(impresos, "Total_cantidad"));
            Assert.Equal(new[] { "-2,00" }, Valores(impresos, "Total_diferencia"));

            // The same report object is rendered again after the variable changes. With
            // @diferencias 1, only the line whose received quantity differs from the order
            // remains.
            report["@diferencias"] = 1;
            Assert.Equal(new[] { "ZZB18A" }, Valores(Impresos(report), "Datasp_invInformeDeRecepciones_codbus"));
        }

        [Fact]
        public void ConsumosUniNeg_totaliza_cada_unidad_de_negocio_y_el_informe()
        {
            Fila("conUnidadNegocio", "idunineg", 963, "UNIDAD B963"); Fila("conUnidadNegocio", "idunineg", 964, "UNIDAD B964");
            Articulo("ZZB21A", "ARTICULO B21A"); Articulo("ZZB21B", "ARTICULO B21B");
            // Unit 964 gets 2 x 100 = 200; unit 963 gets 1 x 100 + 3 x 50 = 250 over 4 units.
            Documento(2, 970001, "codcen = 964");
            Linea(2, 970001, 1, "ZZB21A", "2", "100");
            Documento(2, 970002, "codcen = 963");
            Linea(2, 970002, 1, "ZZB21A", "1", "100"); Linea(2, 970002, 2, "ZZB21B", "3", "50");
            var report = Consumos("invConsumosUniNeg");
            Assert.Equal("Informe consumos - Unidades de negocio", report.ReportName);
            report["coduninegi"] = 963; report["coduninegf"] = 964;
            var impresos = Impresos(report);
            var textos = impresos.Select(t => t.TextValue).ToList();
            Assert.True(textos.IndexOf("UNIDAD DE NEGOCIO: 963 UNIDAD B963") < textos.IndexOf("UNIDAD DE NEGOCIO: 964 UNIDAD B964"));
            Assert.Equal("1@2@970001", impresos.First(t => t.TextValue == "970001").TagValue);
            // Group totals follow unit order, 963 before 964, and the report total is 250 + 200 =
            // 450.
            Assert.Equal(new[] { "4,00", "2,00" }, Valores(impresos, "TotalGrupo_Cantidad"));
            Assert.Equal(new[] { "250,00", "200,00" }, Valores(impresos, "TotalGrupo_Total costo"));
            Assert.Equal(new[] { "450,00" }, Valores(impresos, "Total_Total costo"));
        }

        [Fact]
        public void ConsumosItems_agrupa_por_item_y_filtra_la_marca()
        {
            Fila("ConItem", "codigo", 965, "ITEM B965");
            Articulo("ZZB22A", "ARTICULO B22A", ", marca", ", 'MARCA B22'"); Articulo("ZZB22B", "ARTICULO B22B");
            Documento(2, 970003, "");
            Linea(2, 970003, 1, "ZZB22A", "2", "10"); Linea(2, 970003, 2, "ZZB22B", "1", "10");
            // Linea inserts item 0, so both lines are moved to item 965 afterwards.
            Informes.Ejecutar("UPDATE invDetalle SET item = 965 WHERE coddoc = 2 AND numinv = 970003");
            var report = Consumos("invConsumosItems");
            Assert.Equal("Informe consumos - Items", report.ReportName);
            report["itemini"] = 965; report["itemfin"] = 965; report["marca"] = "MARCA B22";
            var impresos = Impresos(report);
            Assert.Contains("ITEM: 965 ITEM B965", impresos.Select(t => t.TextValue));
            Assert.Equal(new[] { "ZZB22A" }, Valores(impresos, "Datasp_invConsumoItems_codbus"));
            // Only ZZB22A carries MARCA B22, so the item total is 2 x 10 = 20.
            Assert.Equal(new[] { "20,00" }, Valores(impresos, "TotalGrupo_total"));

            report["marca"] = "";   // SIN MARCA
            // An empty marca lists the lines whose article has no brand, which leaves ZZB22B.
            Assert.Equal(new[] { "ZZB22B" }, Valores(Impresos(report), "Datasp_invConsumoItems_codbus"));
        }

        [Fact]
        public void AuxiliarSoloMovimientos_totaliza_entradas_y_salidas_del_articulo()
        {
            Articulo("ZZB23A", "ARTICULO B23");
            // A receipt (coddoc 1) of 10 and a consumption (coddoc 2) of 4 for the same article
            // show up as entrada and salida.
            Documento(1, 976001, ""); Linea(1, 976001, 1, "ZZB23A", "10", "100");
            Documento(2, 976002, ""); Linea(2, 976002, 1, "ZZB23A", "4", "100");
            var report = Informes.Cargar("invAuxiliarExistenciaSM");
            Assert.Equal("Auxiliar de Existencia", report.ReportName);
            report["fecini"] = new DateTime(2036, 3, 1); report["fecfin"] = new DateTime(2036, 3, 31);
            report["@codbusi"] = "ZZB23A"; report["@codbusf"] = "ZZB23A";
            report["bodega"] = 0;
            var impresos = Impresos(report);
            Assert.Contains("ZZB23A  ARTICULO B23", impresos.Select(t => t.TextValue));
            Assert.Equal("1@2@976002", impresos.Single(t => t.TextValue == "976002").TagValue);
            Assert.Equal(new[] { "10,00" }, Valores(impresos, "TotalGrupo_entrada"));
            Assert.Equal(new[] { "4,00" }, Valores(impresos, "TotalGrupo_salida"));
        }

        [Fact]
        public void ListadoArticulos_lista_cada_articulo_con_precio_y_stock()
        {
            Articulo("ZZB01A", "ARTICULO B01", ", precio, stogen", ", 1500, 7");
            var impresos = Impresos(Informes.Cargar("ListadoArticulos"));
            var codigo = impresos.Single(t => t.TextValue == "ZZB01A");
            var fila = impresos.Where(t => t.PageNumber == codigo.PageNumber && t.ClientRectangle.Y == codigo.ClientRectangle.Y).Select(t => t.TextValue);
            // The row shows the code and name, two empty texts, precio 1500 and stogen 7.
            Assert.Equal(new[] { "ZZB01A", "ARTICULO B01", "", "", "1.500,00", "7,00" }, fila);
        }
    }
}
