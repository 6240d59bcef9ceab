/*
 * Checks three document reports end to end against seeded rows. Each test first deletes and then
 * reinserts its own keys through Informes.Ejecutar, so every run starts from the same data. It
 * then loads a definition by name with Informes.Cargar, sets parameters through the report indexer
 * and reads the printed strings from Informes.Textos. Tags and the LINQ queries over RenderedPages
 * are only used after Textos has run on the same report, because they read rendered pages, not the
 * template. Traza builds the shared fixture for both TrazaSOL_CON tests, and a local loader
 * chooses the InvConsumos page through the Documento parameter.
 */
using System;
using System.Linq;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Xunit;

namespace Parts.Tests
{
    /// <summary>Document reports: InvConsumos (007), invEntradas (009) and TrazaSOL_CON (014).</summary>
    public class ReportesDocumentosTests
    {
        /// <summary>
        /// Writes a date as two-digit day, month and four-digit year joined by dashes, which is the
        /// text that CONVERT style 105 in the seed SQL parses; for example, the fifth of a month
        /// becomes 05-… with a leading zero.
        /// </summary>
        static string F(DateTime d) => d.ToString("dd-MM-yyyy");

        /// <summary>
        /// Collects the TagValue of every rendered StiText with this name, across all pages and in
        /// page order. The result is empty when nothing has been rendered or no component has the
        /// name, so every caller renders the report first.
        /// </summary>
        static string[] Tags(StiReport report, string name) =>
            report.RenderedPages.SelectMany(p => p.Components.OfType<StiText>()).Where(t => t.Name == name).Select(t => t.TagValue).ToArray();

        [Fact]
        public void Entradas_agrupa_por_bodega_y_proveedor_con_totales()
        {
            // Detail rows are deleted before their headers, and the inserts run parent first.
            // Entry 901 has two lines in warehouse 901 (2 x 100 and 3 x 250), and entry 902 has
            // one line of 5 x 10 in warehouse 902, all for the same supplier.
            Informes.Ejecutar(@"
DELETE FROM invDetalle WHERE coddoc = 4 AND numinv IN (901, 902)
DELETE FROM invEncabezado WHERE coddoc = 4 AND numinv IN (901, 902)
DELETE FROM InvArticulos WHERE codbus IN ('T009A1', 'T009A2')
DELETE FROM InvBodega WHERE codbod IN (901, 902)
DELETE FROM conCtacte WHERE rutcte = 90900001
INSERT INTO InvBodega (codbod, nombod) VALUES (901, 'BODEGA T009 UNO')
INSERT INTO InvBodega (codbod, nombod) VALUES (902, 'BODEGA T009 DOS')
INSERT INTO conCtacte (rutcte, digcte, nomcte) VALUES (90900001, '9', 'PROVEEDOR T009')
INSERT INTO InvArticulos (codbus, nomart, codfam, codsub) VALUES ('T009A1', 'ARTICULO T009 UNO', 'T9', 'T9')
INSERT INTO InvArticulos (codbus, nomart, codfam, codsub) VALUES ('T009A2', 'ARTICULO T009 DOS', 'T9', 'T9')
INSERT INTO invEncabezado (coddoc, numinv, fecdoc, rutcte) VALUES (4, 901, CONVERT(DATETIME, '10-05-2031', 105), 90900001)
INSERT INTO invEncabezado (coddoc, numinv, fecdoc, rutcte) VALUES (4, 902, CONVERT(DATETIME, '11-05-2031', 105), 90900001)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, codbod, cantidad, preuni, pretot) VALUES (4, 901, 1, 'T009A1', 901, 2, 100, 200)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, codbod, cantidad, preuni, pretot) VALUES (4, 901, 2, 'T009A2', 901, 3, 250, 750)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, codbod, cantidad, preuni, pretot) VALUES (4, 902, 1, 'T009A1', 902, 5, 10, 50)");
            // FecIni and FecFin cover both entry dates; subtitulo is printed exactly as given,
            // which the check below confirms.
            var report = Informes.Cargar("invEntradas");
            report["FecIni"] = new DateTime(2031, 5, 1);
            report["FecFin"] = new DateTime(2031, 5, 31);
            report["subtitulo"] = "Desde 01-05-2031 al 31-05-2031";
            var textos = Informes.Textos(report);

            // This report name is stored in the definition; it is not a title printed on the page.
            Assert.Equal("Entregas por Solicitud", report.ReportName);
            Assert.Contains("Recepciones de Compra e Internas", textos);
            Assert.Contains("EMPRESA DE INVENTARIO LIMITADA\r\n", textos);
            Assert.Contains("Desde 01-05-2031 al 31-05-2031", textos);
            Assert.Contains("BODEGA: BODEGA T009 UNO", textos);
            Assert.Contains("BODEGA: BODEGA T009 DOS", textos);
            Assert.Contains("PROVEEDOR: 90900001-9   PROVEEDOR T009", textos);
            Assert.Contains("ARTICULO T009 DOS", textos);
            Assert.Contains("10-05-2031", textos);
            Assert.Contains("750,00", textos);
            // Supplier subtotal in warehouse 901: unit prices 100 and 250 are summed to 350.
            Assert.Contains("5,00", textos);
            Assert.Contains("350,00", textos);
            // 950,00 is the supplier's line total in warehouse 901: 200 + 750.
            Assert.Contains("950,00", textos);
            // Grand total: quantity with two decimals, line total with N0.
            Assert.Contains("10,00", textos);
            // 10,00 is the quantity 2 + 3 + 5, and 1.000 is the line total 200 + 750 + 50 over
            // both warehouses, printed without decimals.
            Assert.Contains("1.000", textos);
            Assert.Contains("Página 1 de 1", textos);
            // No printed text may still begin with the #%# prefix, and this covers the totals
            // checked above.
            Assert.DoesNotContain(textos, t => t.StartsWith("#%#"));
            // The number cell's tag joins 1, the document code and the entry number with " @ ".
            Assert.Contains("1 @ 4 @ 901", Tags(report, "Datasp_invTrazaOC_PE_numOC"));

            // An entry numbered above 999 is listed too.
            Informes.Ejecutar(@"
DELETE FROM invDetalle WHERE coddoc = 4 AND numinv = 1903
DELETE FROM invEncabezado WHERE coddoc = 4 AND numinv = 1903
INSERT INTO invEncabezado (coddoc, numinv, fecdoc, rutcte) VALUES (4, 1903, CONVERT(DATETIME, '10-07-2031', 105), 90900001)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, codbod, cantidad, preuni, pretot) VALUES (4, 1903, 1, 'T009A1', 901, 1, 10, 10)");
            // A new report is loaded for the second range instead of reusing the one already
            // rendered; subtitulo is left unset this time.
            report = Informes.Cargar("invEntradas");
            report["FecIni"] = new DateTime(2031, 7, 1);
            report["FecFin"] = new DateTime(2031, 7, 31);
            // The strings are thrown away; only the rendered pages that Tags reads below are
            // needed.
            Informes.Textos(report);
            // Shows that a four-digit entry number reaches the tag in full.
            Assert.Contains("1 @ 4 @ 1903", Tags(report, "Datasp_invTrazaOC_PE_numOC"));
        }

        /// <summary>
        /// Seeds one business unit, one article and two code 8 headers with one line each: 91401
        /// asks for 10 with salcan 4, and 91402 asks for 15 with salcan 0. Two code 2 lines point
        /// back to them through numorden and numlinorden with quantities 6 and 15. Every call
        /// reruns the seed, so both calls in a test see the same rows.
        /// </summary>
        static StiReport Traza(bool soloSaldo)
        {
            Informes.Ejecutar(@"
DELETE FROM invDetalle WHERE coddoc IN (2, 8) AND numinv IN (91401, 91402, 91411, 91412)
DELETE FROM invEncabezado WHERE coddoc = 8 AND numinv IN (91401, 91402)
DELETE FROM InvArticulos WHERE codbus = 'T014A1'
DELETE FROM conUnidadNegocio WHERE idunineg = 914
INSERT INTO conUnidadNegocio (idunineg, descripcion) VALUES (914, 'UNIDAD T014')
INSERT INTO InvArticulos (codbus, nomart, codfam, codsub) VALUES ('T014A1', 'ARTICULO T014', 'T9', 'T9')
INSERT INTO invEncabezado (coddoc, numinv, fecdoc, codcen, loging) VALUES (8, 91401, CONVERT(DATETIME, '10-06-2032', 105), 914, 'usr014')
INSERT INTO invEncabezado (coddoc, numinv, fecdoc, codcen, loging) VALUES (8, 91402, CONVERT(DATETIME, '11-06-2032', 105), 914, 'usr014')
INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, fecent, codbus, cantidad, salcan) VALUES (8, 91401, 1, CONVERT(DATETIME, '10-06-2032', 105), CONVERT(DATETIME, '20-06-2032', 105), 'T014A1', 10, 4)
INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, fecent, codbus, cantidad, salcan) VALUES (8, 91402, 1, CONVERT(DATETIME, '11-06-2032', 105), CONVERT(DATETIME, '21-06-2032', 105), 'T014A1', 15, 0)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, numorden, numlinorden, cantidad) VALUES (2, 91411, 1, 'T014A1', 91401, 1, 6)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, numorden, numlinorden, cantidad) VALUES (2, 91412, 1, 'T014A1', 91402, 1, 15)");
            var r = Informes.Cargar("TrazaSOL_CON");
            r["FecIni"] = new DateTime(2032, 6, 1);
            r["FecFin"] = new DateTime(2032, 6, 30);
            // True is expected to keep only requests with quantity still pending: 91401 still has
            // 4, while 91402 got 15 of 15.
            r["SoloSaldo"] = soloSaldo;
            r["subtitulo"] = "Desde 01-06-2032 al 30-06-2032";
            return r;
        }

        [Fact]
        public void Traza_solicitudes_agrupa_por_unidad_y_filtra_pendientes()
        {
            var report = Traza(false);
            var textos = Informes.Textos(report);

            Assert.Equal("Entregas por Solicitud", report.ReportName);
            Assert.Contains("Entregas por Solicitud", textos);
            Assert.Contains("914 - UNIDAD T014", textos);
            Assert.Contains("91402", textos);
            Assert.Contains("91411", textos);
            Assert.Contains("usr014", textos);
            // The fecent of request 91401's line prints in day-month-year form.
            Assert.Contains("20-06-2032", textos);
            Assert.Contains("6,00", textos);
            Assert.Contains("Página 1 de 1", textos);
            Assert.Contains("1 @ 8 @ 91401", Tags(report, "Datasp_invTrazaOC_PE_numOC"));
            // Text14 must carry the same tags as the request number cell, in the same order, so
            // both cells point to the same document.
            Assert.Equal(Tags(report, "Datasp_invTrazaOC_PE_numOC"), Tags(report, "Text14"));

            // A second fixture with SoloSaldo true. 91402 must be absent from every printed text,
            // not only from the number column.
            var pendientes = Informes.Textos(Traza(true));
            Assert.Contains("91401", pendientes);
            Assert.DoesNotContain("91402", pendientes);
        }

        [Fact]
        public void Traza_solicitudes_totaliza_unidad_e_informe()
        {
            var report = Traza(false);
            var textos = Informes.Textos(report);
            // Requested 10 + 15, delivered 6 + 15 and pending 4, per unit and for the report.
            Assert.Contains("TOTAL UNIDAD DE NEGOCIO", textos);
            Assert.Contains("TOTAL INFORME\r\n", textos);
            // Text1, Text3 and Text7 are read as the unit totals and Text9, Text11 and Text12 as
            // the report totals. Single throws if any of these names prints more than once.
            var totales = new[] { "Text1", "Text3", "Text7", "Text9", "Text11", "Text12" }
                .Select(n => report.RenderedPages.SelectMany(p => p.Components.OfType<StiText>()).Single(t => t.Name == n).TextValue);
            // 25 = 10 + 15 requested, 21 = 6 + 15 delivered, and 4 is the salcan of 91401; the
            // unit and report totals match because there is only one unit.
            Assert.Equal(new[] { "25,00", "21,00", "4,00", "25,00", "21,00", "4,00" }, totales);
        }

        [Fact]
        public void Guias_de_despacho_eligen_pagina_por_documento()
        {
            // Every header is dated today, in the same text that CONVERT style 105 reads; the same
            // string also builds subtitulo, and no date parameter is set here.
            var hoy = F(DateTime.Today);
            // Code 4 holds 907001 (2 x 75 and 3 x 50) and 907002 (5 x 20); code 3 holds one line
            // of 4 x 10 and code 2 one line of 5 x 10. All lines are in warehouse 907 and unit
            // 907.
            Informes.Ejecutar(@"
DELETE FROM invDetalle WHERE coddoc IN (2, 3, 4) AND numinv IN (907001, 907002)
DELETE FROM invEncabezado WHERE coddoc IN (2, 3, 4) AND numinv IN (907001, 907002)
DELETE FROM InvArticulos WHERE codbus = 'T007A1'
DELETE FROM conUnidadNegocio WHERE idunineg = 907
DELETE FROM priSucursales WHERE codsuc IN (907, 908)
INSERT INTO conUnidadNegocio (idunineg, descripcion) VALUES (907, 'UNIDAD T007')
INSERT INTO priSucursales (codsuc, nomsuc) VALUES (907, 'SUC T007 ORIGEN')
INSERT INTO priSucursales (codsuc, nomsuc) VALUES (908, 'SUC T007 DESTINO')
INSERT INTO InvArticulos (codbus, nomart, codfam, codsub) VALUES ('T007A1', 'ARTICULO T007', 'T9', 'T9')
INSERT INTO invEncabezado (coddoc, numinv, fecdoc, codcen, sucorigen, sucdestino) VALUES (4, 907001, CONVERT(DATETIME, '" + hoy + @"', 105), 907, 907, 908)
INSERT INTO invEncabezado (coddoc, numinv, fecdoc, codcen, sucorigen, sucdestino) VALUES (4, 907002, CONVERT(DATETIME, '" + hoy + @"', 105), 907, 907, 908)
INSERT INTO invEncabezado (coddoc, numinv, fecdoc, codcen, sucorigen, sucdestino) VALUES (3, 907001, CONVERT(DATETIME, '" + hoy + @"', 105), 907, 907, 908)
INSERT INTO invEncabezado (coddoc, numinv, fecdoc, codcen, item) VALUES (2, 907001, CONVERT(DATETIME, '" + hoy + @"', 105), 907, 0)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, codbod, cantidad, costo) VALUES (4, 907001, 1, 'T007A1', 907, 2, 75)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, codbod, cantidad, costo) VALUES (4, 907001, 2, 'T007A1', 907, 3, 50)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, codbod, cantidad, costo) VALUES (4, 907002, 1, 'T007A1', 907, 5, 20)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, codbod, cantidad, costo) VALUES (3, 907001, 1, 'T007A1', 907, 4, 10)
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, codbod, cantidad, costo) VALUES (2, 907001, 1, 'T007A1', 907, 5, 10)");
            // Builds a new InvConsumos for one Documento value with warehouse range 907 to 907, so
            // the three cases never share rendered pages.
            Func<int, StiReport> cargar = documento =>
            {
                var r = Informes.Cargar("InvConsumos");
                r["codigobodegainicial"] = 907;
                r["codigobodegafinal"] = 907;
                r["subtitulo2"] = "TRASLADO";
                r["Documento"] = documento;
                r["subtitulo"] = "Desde " + hoy + " al " + hoy;
                return r;
            };
            // Documento 4: only Informe_Consumo prints, with running totals 2 + 3 + 5 and 150 + 150 + 100.
            var report = cargar(4);
            var textos = Informes.Textos(report);
            Assert.Equal("Entregas por Solicitud", report.ReportName);
            // Every rendered page must be Informe_Consumo, so the other two pages did not print
            // for this Documento.
            Assert.All(report.RenderedPages, p => Assert.Equal("Informe_Consumo", p.Name));
            Assert.Contains("Informe de Guías de Despacho", textos);
            Assert.Contains("TRASLADO", textos);
            Assert.Contains("S.Destino", textos);
            Assert.Contains("SUC T007 DESTINO", textos);
            Assert.Contains("ARTICULO T007", textos);
            Assert.Contains("10,00", textos);
            // Each running amount is quantity times costo: 2 x 75 and 3 x 50 give 150 each, and 5
            // x 20 gives 100.
            Assert.Contains("400,00", textos);
            Assert.Contains("Página 1 de 1", textos);
            Assert.DoesNotContain(textos, t => t.StartsWith("#%#"));
            // On this page the tag is on Text139 and is repeated on Text141; the tags include
            // 907002, the second code 4 document.
            Assert.Contains("1 @ 4 @ 907002", Tags(report, "Text139"));
            Assert.Equal(Tags(report, "Text139"), Tags(report, "Text141"));

            // Documento 3: only Informe_Consumo_2, which has no destination column.
            report = cargar(3);
            textos = Informes.Textos(report);
            Assert.All(report.RenderedPages, p => Assert.Equal("Informe_Consumo_2", p.Name));
            Assert.DoesNotContain("S.Destino", textos);
            // On the Informe_Consumo_2 page the tag is carried by Text105.
            Assert.Contains("1 @ 3 @ 907001", Tags(report, "Text105"));

            // Documento 1: only Consumos_y_Devoluciones, with the consumption (code 2) and the returns (code 4):
            // each quantity in its own column, 0 in the other, and returns negated in the net column.
            report = cargar(1);
            textos = Informes.Textos(report);
            Assert.All(report.RenderedPages, p => Assert.Equal("Consumos_y_Devoluciones", p.Name));
            Assert.Contains("INFORME DE CONSUMOS", textos);
            Assert.Contains("BODEGA INICIAL: 907    HASTA: 907", textos);
            Assert.Contains("907 - UNIDAD T007", textos);
            // -5,00 is the return quantity of 907002 negated in the net column.
            Assert.Contains("-5,00", textos);
            var consumo = report.RenderedPages.SelectMany(p => p.Components.OfType<StiText>())
                .Where(t => t.Name == "Datasp_invTrazaOC_PE_cantidad" || t.Name == "Text3").Select(t => t.TextValue).ToArray();
            // The values are read in print order as pairs of cantidad and Text3. The consumption
            // comes first (5, 0), then the returns (0, 2), (0, 3) and (0, 5). The code 3 line of 4
            // units appears in neither column.
            Assert.Equal(new[] { "5,00", "0", "0", "2,00", "0", "3,00", "0", "5,00" }, consumo);
            Assert.Contains("Página 1 de 1", textos);
            // Here the tag is on the number cell again, with code 2 for the consumption.
            Assert.Contains("1 @ 2 @ 907001", Tags(report, "Datasp_invTrazaOC_PE_numOC"));
        }
    }
}
