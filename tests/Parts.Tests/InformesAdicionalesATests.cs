/*
 * Integration tests that seed inventory rows with Informes.Ejecutar, load a report with
 * Informes.Cargar, set its variables, render it and read back the printed text components. Each
 * test first deletes and then re-inserts its own rows under fixed test document numbers and codes,
 * so a rerun against the same database starts from the same rows. Impresos collects the rendered
 * StiText components. Fila then picks out the cells printed on the same line as a known value,
 * keyed by component name, so assertions can address columns by their data-band names. Expected
 * strings use comma decimals and dot thousands, as the reports format them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Xunit;

namespace Parts.Tests
{
    /// <summary>Reports under Informes/: TrazaOC_PE, TrazaOC_PE_Comparativo, InvRankProveedores,
    /// InvComprasMensuales, InvConsumosDetallados, invOrdenCompra and InvToma.</summary>
    public class InformesAdicionalesATests
    {
        /// <summary>
        /// Informes.Textos is called only for its effect on the report. Its result is dropped, and
        /// the texts are then read from RenderedPages, page after page, in the order each page
        /// lists its components.
        /// </summary>
        static StiText[] Impresos(StiReport report)
        {
            Informes.Textos(report);
            return report.RenderedPages.SelectMany(p => p.Components.OfType<StiText>()).ToArray();
        }

        /// <summary>The texts printed on the same line as the text holding the value, by component name.</summary>
        static Dictionary<string, string> Fila(StiText[] impresos, string valor)
        {
            // Single throws if the value is printed zero or several times, so the anchor value
            // must be unique in the rendered output. Rows are matched by page and by a Y within
            // 0.01, which absorbs floating-point layout. ToDictionary throws if two texts on that
            // line share a name.
            var celda = impresos.Single(t => t.TextValue == valor);
            return impresos.Where(t => t.PageNumber == celda.PageNumber && Math.Abs(t.ClientRectangle.Y - celda.ClientRectangle.Y) < 0.01)
                           .ToDictionary(t => t.Name, t => t.TextValue);
        }

        /// <summary>Purchase order 6/961001 (lines ZZA01A 10 x 100 and ZZA01B 5 x 50) and receipt 1/961011 of 8 x 100 and 5 x 55 against it.</summary>
        static void OrdenConRecepcion(decimal salcanA, decimal salcanB)
        {
            // Deletes before inserting so reruns start from the same rows. The salcan arguments
            // are the quantities still pending on each order line; the tests pass 2 and 0,
            // matching 10 ordered less 8 received for ZZA01A and 5 less 5 for ZZA01B. Receipt
            // lines point back to their order line through coddocorden, numorden and numlinorden,
            // and the receipt header references the order through tipref1 and docref1.
            Informes.Ejecutar(@"
DELETE FROM invDetalle WHERE (coddoc = 6 AND numinv = 961001) OR (coddoc = 1 AND numinv = 961011)
DELETE FROM invEncabezado WHERE (coddoc = 6 AND numinv = 961001) OR (coddoc = 1 AND numinv = 961011)
DELETE FROM InvArticulos WHERE codbus IN ('ZZA01A', 'ZZA01B')
DELETE FROM conCtacte WHERE rutcte = 77100001
INSERT INTO conCtacte (rutcte, digcte, nomcte) VALUES (77100001, '5', 'PROVEEDOR A01')
INSERT INTO InvArticulos (codbus, nomart, codfam, codsub) VALUES ('ZZA01A', 'TORNILLO A01', 'FA1', 'SA1')
INSERT INTO InvArticulos (codbus, nomart, codfam, codsub) VALUES ('ZZA01B', 'TUERCA A01', 'FA1', 'SA1')
INSERT INTO invEncabezado (coddoc, numinv, fecdoc, rutcte) VALUES (6, 961001, CONVERT(DATETIME, '05-03-2037', 105), 77100001)
INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, codbus, cantidad, salcan, preuni) VALUES (6, 961001, 1, CONVERT(DATETIME, '05-03-2037', 105), 'ZZA01A', 10, " + salcanA + @", 100)
INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, codbus, cantidad, salcan, preuni) VALUES (6, 961001, 2, CONVERT(DATETIME, '05-03-2037', 105), 'ZZA01B', 5, " + salcanB + @", 50)
INSERT INTO invEncabezado (coddoc, numinv, fecdoc, rutcte, tipref1, docref1) VALUES (1, 961011, CONVERT(DATETIME, '10-03-2037', 105), 77100001, 6, 961001)
INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, codbus, cantidad, preuni, coddocorden, numorden, numlinorden) VALUES (1, 961011, 1, CONVERT(DATETIME, '10-03-2037', 105), 'ZZA01A', 8, 100, 6, 961001, 1)
INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, codbus, cantidad, preuni, coddocorden, numorden, numlinorden) VALUES (1, 961011, 2, CONVERT(DATETIME, '10-03-2037', 105), 'ZZA01B', 5, 55, 6, 961001, 2)");
        }

        /// <summary>The values MdlVariables.Informe sets for reports 1 and 2 from FrmEntradasCompra.</summary>
        static StiReport Traza(string nombre, int tipo, bool condif)
        {
            var report = Informes.Cargar(nombre);
            report["Tipo"] = tipo;
            report["@numdoc"] = 0;
            report["FecIni"] = new DateTime(2037, 3, 1);
            report["FecFin"] = new DateTime(2037, 3, 31);
            report["Proveedor"] = 77100001;
            // The article range runs from an empty string to a run of Z so that no code is
            // excluded; the month range and supplier then select just the seeded order and
            // receipt.
            report["@codbusi"] = "";
            report["@codbusf"] = "ZZZZZZZZZZZZZZZZZZZZ";
            report["ConDif"] = condif;
            report["unineg"] = 0;
            report["item"] = 0;
            report["subtitulo"] = "Desde 01-03-2037 al 31-03-2037";
            return report;
        }

        [Fact]
        public void Entradas_por_orden_de_compra_compara_cada_recepcion_con_su_linea()
        {
            OrdenConRecepcion(2, 0);
            var report = Traza("TrazaOC_PE", 1, false);
            Assert.Equal("Report", report.ReportName);
            var impresos = Impresos(report);
            var textos = impresos.Select(t => t.TextValue).ToList();
            Assert.Contains("EMPRESA DE INVENTARIO", textos);
            Assert.Contains("Entradas Orden de Compra", textos);
            Assert.Contains("Desde 01-03-2037 al 31-03-2037", textos);
            var a = Fila(impresos, "ZZA01A");
            Assert.Equal("961001", a["Datasp_invTrazaOC_PE_numoc"]);
            Assert.Equal("77100001-5 PROVEEDOR A01", a["Datasp_invTrazaOC_PE_proveedor"]);
            Assert.Equal("10-03-2037", a["Datasp_invTrazaOC_PE_fecdoc"]);
            Assert.Equal("10,00", a["Datasp_invTrazaOC_PE_cantidadoc"]);
            Assert.Equal("8,00", a["Datasp_invTrazaOC_PE_cantidad"]);
            Assert.Equal("2,00", a["Datasp_invTrazaOC_PE_diferencia"]);   // Tipo 1: ordered less received
            Assert.Equal("0,00", Fila(impresos, "ZZA01B")["Datasp_invTrazaOC_PE_diferencia"]);
            // Each receipt-number cell carries a tag of the form '1 @ coddoc @ number', here
            // pointing at receipt 1/961011 rather than at the order.
            Assert.All(impresos.Where(t => t.Name == "Datasp_invTrazaOC_PE_numinv"), t => Assert.Equal("1 @ 1 @ 961011", t.TagValue));
            // Total recibido sums the received quantities of both lines, 8 + 5 = 13.
            Assert.Equal("13,00", Fila(impresos, "Total recibido")["Text20"]);

            // Tipo 3 compares prices; ConDif keeps only the line whose price differs (55 against 50).
            impresos = Impresos(Traza("TrazaOC_PE", 3, true));
            Assert.DoesNotContain(impresos, t => t.TextValue == "ZZA01A");
            // The price difference is order price less received price, 50 - 55 = -5, and the total
            // now counts only ZZA01B's 5 units.
            Assert.Equal("-5,00", Fila(impresos, "ZZA01B")["Datasp_invTrazaOC_PE_diferencia"]);
            Assert.Equal("5,00", Fila(impresos, "Total recibido")["Text20"]);
        }

        [Fact]
        public void Pendiente_por_orden_de_compra_lista_las_lineas_con_saldo_y_su_valor()
        {
            // Reuses the same seed: only ZZA01A still has a balance, so it is the only line
            // listed.
            OrdenConRecepcion(2, 0);
            var report = Traza("TrazaOC_PE_Comparativo", 1, false);
            Assert.Equal("Report", report.ReportName);
            var impresos = Impresos(report);
            Assert.Contains(impresos, t => t.TextValue == "Pendiente Orden de Compra");
            Assert.DoesNotContain(impresos, t => t.TextValue == "ZZA01B");   // fully received
            var a = Fila(impresos, "ZZA01A");
            Assert.Equal("961001", a["Datasp_invTrazaOC_PE_Comparativo_numinv"]);
            Assert.Equal("10,00", a["Datasp_invTrazaOC_PE_Comparativo_cantidad"]);
            Assert.Equal("8,00", a["Datasp_invTrazaOC_PE_Comparativo_recibido"]);
            Assert.Equal("2,00", a["Datasp_invTrazaOC_PE_Comparativo_salcan"]);
            // The pending value is salcan times the order price, 2 x 100 = 200. It is also the
            // whole report total, since ZZA01B contributes nothing.
            Assert.Equal("200,00", a["Datasp_invTrazaOC_PE_Comparativo_pendiente"]);
            // Here the tag points at the purchase order (coddoc 6), not at a receipt.
            Assert.Equal("1 @ 6 @ 961001", impresos.Single(t => t.Name == "Datasp_invTrazaOC_PE_Comparativo_numinv").TagValue);
            Assert.Equal("200,00", Fila(impresos, "Total pendiente")["Text18"]);
        }

        /// <summary>
        /// Replaces a single-line receipt (coddoc 1) for article ZZA04A with the given supplier,
        /// quantity and unit price. The date is in dd-mm-yyyy form to suit SQL style 105. The
        /// ranking and monthly-purchase tests build their data from it.
        /// </summary>
        static void Recepcion(long numinv, string fecha, int rutcte, decimal cantidad, decimal preuni)
        {
            Informes.Ejecutar("DELETE FROM invDetalle WHERE coddoc = 1 AND numinv = " + numinv + "\nDELETE FROM invEncabezado WHERE coddoc = 1 AND numinv = " + numinv +
                "\nINSERT INTO invEncabezado (coddoc, numinv, fecdoc, rutcte) VALUES (1, " + numinv + ", CONVERT(DATETIME, '" + fecha + "', 105), " + rutcte + ")" +
                "\nINSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, codbus, cantidad, preuni) VALUES (1, " + numinv + ", 1, CONVERT(DATETIME, '" + fecha + "', 105), 'ZZA04A', " + cantidad + ", " + preuni + ")");
        }

        [Fact]
        public void Ranking_de_proveedores_ordena_por_monto_comprado()
        {
            // Only the supplier names are seeded here. The receipts below give DOS 1 x 5000 + 3 x
            // 1000 = 8000 over two documents, and UNO 2 x 1000 = 2000 over one.
            Informes.Ejecutar(@"
DELETE FROM conCtacte WHERE rutcte IN (77100002, 77100003)
INSERT INTO conCtacte (rutcte, digcte, nomcte) VALUES (77100002, '1', 'PROVEEDOR A04 UNO')
INSERT INTO conCtacte (rutcte, digcte, nomcte) VALUES (77100003, '2', 'PROVEEDOR A04 DOS')");
            Recepcion(961041, "10-04-2038", 77100002, 2, 1000);
            Recepcion(961042, "11-04-2038", 77100003, 1, 5000);
            Recepcion(961043, "12-04-2038", 77100003, 3, 1000);
            var report = Informes.Cargar("InvRankProveedores");
            report["FecIni"] = new DateTime(2038, 4, 1);
            report["FecFin"] = new DateTime(2038, 4, 30);
            var impresos = Impresos(report);
            Assert.Contains(impresos, t => t.TextValue == "Ranking Proveedores");
            var dos = Fila(impresos, "PROVEEDOR A04 DOS");
            // Position 1 goes to the larger amount, so DOS ranks above UNO.
            Assert.Equal("1", dos["Datasp_invRankProveedores_posicion"]);
            Assert.Equal("77100003-2", dos["Datasp_invRankProveedores_rutcte"]);
            Assert.Equal("2", dos["Datasp_invRankProveedores_documentos"]);
            Assert.Equal("8.000", dos["Datasp_invRankProveedores_total"]);
            var uno = Fila(impresos, "PROVEEDOR A04 UNO");
            Assert.Equal("2", uno["Datasp_invRankProveedores_posicion"]);
            Assert.Equal("2.000", uno["Datasp_invRankProveedores_total"]);
            // The grand total is 8000 + 2000 = 10000, printed with a dot as the thousands
            // separator.
            Assert.Equal("10.000", Fila(impresos, "Total")["Text11"]);
        }

        [Fact]
        public void Compras_mensuales_suma_las_recepciones_de_cada_mes()
        {
            // January gets two receipts, 2 x 500 + 1 x 250 = 1250, and February one, 4 x 100 =
            // 400.
            Recepcion(961051, "15-01-2039", 77100002, 2, 500);
            Recepcion(961052, "20-01-2039", 77100002, 1, 250);
            Recepcion(961053, "03-02-2039", 77100002, 4, 100);
            var report = Informes.Cargar("InvComprasMensuales");
            report["FecIni"] = new DateTime(2039, 1, 1);
            report["FecFin"] = new DateTime(2039, 2, 28);
            var impresos = Impresos(report);
            Assert.Contains(impresos, t => t.TextValue == "Compras Mensuales");
            // Month rows are found by the month name printed in capitals, with the year in its own
            // column.
            var enero = Fila(impresos, "ENERO");
            Assert.Equal("2039", enero["Datasp_invComprasMensuales_agno"]);
            Assert.Equal("2", enero["Datasp_invComprasMensuales_documentos"]);
            Assert.Equal("1.250", enero["Datasp_invComprasMensuales_total"]);
            Assert.Equal("400", Fila(impresos, "FEBRERO")["Datasp_invComprasMensuales_total"]);
            var total = Fila(impresos, "Total");
            // The total row counts 3 documents and sums 1250 + 400 = 1650.
            Assert.Equal("3", total["Text10"]);
            Assert.Equal("1.650", total["Text11"]);
        }

        /// <summary>The values MdlVariables.Informe sets for report 6 from FrmInformeConsumos.</summary>
        static StiReport ConsumosDetallados(int tipo)
        {
            // Numeric ranges run from 0 to large bounds and text ranges from an empty string to a
            // run of Z, so only the document-number and article ranges narrow the data. numdoci
            // and numdocf are set as long values.
            var report = Informes.Cargar("InvConsumosDetallados");
            report["coduninegi"] = 0;
            report["coduninegf"] = 999999;
            report["fecini"] = new DateTime(2040, 6, 1);
            report["fecfin"] = new DateTime(2040, 6, 30);
            report["subtitulo"] = "Desde 01-06-2040 al 30-06-2040";
            // tipo selects which movements are listed: the test uses 0 to list both consumption
            // and return, and 4 to list returns only.
            report["tipo"] = tipo;
            report["numdoci"] = 961061L;
            report["numdocf"] = 961062L;
            report["codbusi"] = "ZZA06A";
            report["codbusf"] = "ZZA06A";
            report["codfami"] = "";
            report["codfamf"] = "ZZZZZZZZZZZZZZZZZZZZ";
            report["codsubi"] = "";
            report["codsubf"] = "ZZZZZZZZZZZZZZZZZZZZ";
            report["codbodi"] = 0;
            report["codbodf"] = 9999;
            report["bodegaini"] = "TODAS";
            report["bodegafin"] = "TODAS";
            report["itemini"] = 0;
            report["itemfin"] = 999999999;
            return report;
        }

        [Fact]
        public void Consumos_detallados_lista_cada_linea_con_los_totales()
        {
            // Seeds a consumption (coddoc 2) of 3 x 200 and a return (coddoc 4) of 1 x 200 for the
            // same article and warehouse, both inside the requested month.
            Informes.Ejecutar(@"
DELETE FROM invDetalle WHERE (coddoc = 2 AND numinv = 961061) OR (coddoc = 4 AND numinv = 961062)
DELETE FROM invEncabezado WHERE (coddoc = 2 AND numinv = 961061) OR (coddoc = 4 AND numinv = 961062)
DELETE FROM InvArticulos WHERE codbus = 'ZZA06A'
INSERT INTO InvArticulos (codbus, nomart, codfam, codsub) VALUES ('ZZA06A', 'GUANTE A06', 'FA6', 'SA6')
INSERT INTO invEncabezado (coddoc, numinv, fecdoc) VALUES (2, 961061, CONVERT(DATETIME, '10-06-2040', 105))
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, codbod, cantidad, costo) VALUES (2, 961061, 1, 'ZZA06A', 1, 3, 200)
INSERT INTO invEncabezado (coddoc, numinv, fecdoc) VALUES (4, 961062, CONVERT(DATETIME, '12-06-2040', 105))
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, codbod, cantidad, costo) VALUES (4, 961062, 1, 'ZZA06A', 1, 1, 200)");
            var report = ConsumosDetallados(0);
            Assert.Equal("Informe de Consumos - Detallado", report.ReportName);
            var impresos = Impresos(report);
            // The subtitle variable is printed followed by the bodegaini and bodegafin labels.
            Assert.Contains(impresos, t => t.TextValue == "Desde 01-06-2040 al 30-06-2040   Bodega: TODAS a TODAS");
            var consumo = Fila(impresos, "961061");
            Assert.Equal("CONSUMO", consumo["Datasp_invConsumoListar_Tipo"]);
            Assert.Equal("GUANTE A06", consumo["Datasp_invConsumoListar_Descripcion"]);
            Assert.Equal("3,00", consumo["Datasp_invConsumoListar_Cantidad"]);
            // Total costo is cantidad times costo, 3 x 200 = 600.
            Assert.Equal("600,00", consumo["Datasp_invConsumoListar_Total_costo"]);
            Assert.Equal("1 @ 2 @ 961061", impresos.Single(t => t.TextValue == "961061").TagValue);
            Assert.Equal("DEVOLUCION", Fila(impresos, "961062")["Datasp_invConsumoListar_Tipo"]);
            var total = Fila(impresos, "Total");
            // The return is added rather than subtracted: the totals are 3 + 1 = 4 units and 600 +
            // 200 = 800.
            Assert.Equal("4,00", total["Text17"]);
            Assert.Equal("800,00", total["Text18"]);

            impresos = Impresos(ConsumosDetallados(4));   // devoluciones only
            Assert.DoesNotContain(impresos, t => t.TextValue == "961061");
            // With only the return left, the cost total drops to 1 x 200.
            Assert.Equal("200,00", Fila(impresos, "Total")["Text18"]);
        }

        [Fact]
        public void Orden_de_compra_lista_sus_lineas_y_el_total()
        {
            // Order 6/961071 has ZZA07A at 4 x 250, fully pending, and ZZA07B at 2 x 1500, with
            // one unit pending.
            Informes.Ejecutar(@"
DELETE FROM invDetalle WHERE coddoc = 6 AND numinv = 961071
DELETE FROM invEncabezado WHERE coddoc = 6 AND numinv = 961071
DELETE FROM InvArticulos WHERE codbus IN ('ZZA07A', 'ZZA07B')
DELETE FROM conCtacte WHERE rutcte = 77100004
INSERT INTO conCtacte (rutcte, digcte, nomcte) VALUES (77100004, '7', 'PROVEEDOR A07')
INSERT INTO InvArticulos (codbus, nomart, codfam, codsub) VALUES ('ZZA07A', 'CABLE A07', 'FA7', 'SA7')
INSERT INTO InvArticulos (codbus, nomart, codfam, codsub) VALUES ('ZZA07B', 'ENCHUFE A07', 'FA7', 'SA7')
INSERT INTO invEncabezado (coddoc, numinv, fecdoc, rutcte) VALUES (6, 961071, CONVERT(DATETIME, '07-07-2036', 105), 77100004)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, cantidad, salcan, preuni) VALUES (6, 961071, 1, 'ZZA07A', 4, 4, 250)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, cantidad, salcan, preuni) VALUES (6, 961071, 2, 'ZZA07B', 2, 1, 1500)");
            var report = Informes.Cargar("invOrdenCompra");
            report["@coddoc"] = 6;
            // The document number is passed as a string here, unlike the numeric @coddoc.
            report["@numdoc"] = "961071";
            Assert.Equal("Report", report.ReportName);
            var impresos = Impresos(report);
            Assert.Contains(impresos, t => t.TextValue == "Orden de Compra");
            var b = Fila(impresos, "ZZA07B");
            Assert.Equal("ENCHUFE A07", b["Datasp_invOrdenCompra_nomart"]);
            Assert.Equal("77100004-7 PROVEEDOR A07", b["Datasp_invOrdenCompra_proveedor"]);
            // pretot is cantidad times preuni, 2 x 1500 = 3000, while salcan is shown as stored.
            Assert.Equal("3.000,00", b["Datasp_invOrdenCompra_pretot"]);
            Assert.Equal("1,00", b["Datasp_invOrdenCompra_salcan"]);
            Assert.All(impresos.Where(t => t.Name == "Datasp_invOrdenCompra_numinv"), t => Assert.Equal("1 @ 6 @ 961071", t.TagValue));
            // One numinv cell prints per order line, two here, and each is tagged with the order
            // itself.
            Assert.Equal(2, impresos.Count(t => t.Name == "Datasp_invOrdenCompra_numinv"));
            // The order total is 4 x 250 + 3000 = 4000.
            Assert.Equal("4.000,00", Fila(impresos, "Total Orden de Compra")["Text17"]);
        }

        [Fact]
        public void Toma_lista_las_lineas_del_conteo_con_su_diferencia()
        {
            // Seeds four count rows in warehouse 951. ZZA15A has documento 0; ZZA15B belongs to
            // count 9615; ZZA15C belongs to another count on the same date and appears again with
            // documento 0 on the next day.
            Informes.Ejecutar(@"
DELETE FROM InvToma WHERE codbus IN ('ZZA15A', 'ZZA15B', 'ZZA15C')
DELETE FROM InvBodega WHERE codbod = 951
INSERT INTO InvBodega (codbod, nombod) VALUES (951, 'BODEGA A15')
INSERT INTO InvToma (fecha_toma, codbus, stock_logico, stock_fisico, bodega, documento) VALUES (CONVERT(DATETIME, '01-07-2041', 105), 'ZZA15A', 10, 8, 951, 0)
INSERT INTO InvToma (fecha_toma, codbus, stock_logico, stock_fisico, bodega, documento) VALUES (CONVERT(DATETIME, '01-07-2041', 105), 'ZZA15B', 5, 6, 951, 9615)
INSERT INTO InvToma (fecha_toma, codbus, stock_logico, stock_fisico, bodega, documento) VALUES (CONVERT(DATETIME, '01-07-2041', 105), 'ZZA15C', 1, 1, 951, 77)
INSERT INTO InvToma (fecha_toma, codbus, stock_logico, stock_fisico, bodega, documento) VALUES (CONVERT(DATETIME, '02-07-2041', 105), 'ZZA15C', 1, 1, 951, 0)");
            var report = Informes.Cargar("InvToma");
            report["codToma"] = 9615;
            report["bodega"] = 951;
            report["fecha"] = new DateTime(2041, 7, 1);
            var impresos = Impresos(report);
            // The header joins the count number, the warehouse code and its name from InvBodega,
            // and the date.
            Assert.Contains(impresos, t => t.TextValue == "Toma N° 9615   Bodega: 951 BODEGA A15   Fecha: 01-07-2041");
            // The difference is physical less logical stock: 8 - 10 = -2 for ZZA15A, which is
            // listed even though its documento is 0, and 6 - 5 = 1 for ZZA15B.
            Assert.Equal("-2,00", Fila(impresos, "ZZA15A")["Datasp_invToma_diferencia"]);
            var b = Fila(impresos, "ZZA15B");
            Assert.Equal("5,00", b["Datasp_invToma_stock_logico"]);
            Assert.Equal("6,00", b["Datasp_invToma_stock_fisico"]);
            Assert.Equal("1,00", b["Datasp_invToma_diferencia"]);
            Assert.DoesNotContain(impresos, t => t.TextValue == "ZZA15C");   // another count's line and another date's
        }
    }
}
