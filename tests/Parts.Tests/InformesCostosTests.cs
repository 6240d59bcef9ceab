/*
 * Renders InvConsumos after seeding one inventory consumption and one sales dispatch guide, both
 * dated today. The first test checks that the default variables list the consumption; the second
 * that Documento 3 with guide type 1 lists the sales guide.
 */
using System;
using System.Linq;
using Stimulsoft.Report.Components;
using Xunit;

namespace Parts.Tests
{
    /// <summary>InvConsumos (007) as the Consumos listing loads it, and its sales dispatch guides.</summary>
    public class InformesCostosTests
    {
        /// <summary>
        /// Formatted as dd-MM-yyyy to match CONVERT style 105 in the seed SQL, so the seeded rows
        /// fall on the current date.
        /// </summary>
        static readonly string Hoy = DateTime.Today.ToString("dd-MM-yyyy");

        // The listing sets only RutEmpresa: the defaults must show the consumption page over every warehouse.
        [Fact]
        public void Listado_de_consumos_muestra_los_consumos_del_mes()
        {
            Informes.Ejecutar(@"
DELETE FROM invDetalle WHERE coddoc = 2 AND numinv = 907101
DELETE FROM invEncabezado WHERE coddoc = 2 AND numinv = 907101
DELETE FROM InvArticulos WHERE codbus = 'T007C1'
INSERT INTO InvArticulos (codbus, nomart, codfam, codsub) VALUES ('T007C1', 'ARTICULO CONSUMIDO T007', 'T9', 'T9')
INSERT INTO invEncabezado (coddoc, numinv, fecdoc) VALUES (2, 907101, CONVERT(DATETIME, '" + Hoy + @"', 105))
INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, codbod, cantidad, costo) VALUES (2, 907101, 1, 'T007C1', 3, 4, 10)");
            var report = Informes.Cargar("InvConsumos");
            var textos = Informes.Textos(report);
            Assert.NotEmpty(report.RenderedPages);
            // Every rendered page must be the consumption page.
            Assert.All(report.RenderedPages, p => Assert.Equal("Consumos_y_Devoluciones", p.Name));
            Assert.Contains("ARTICULO CONSUMIDO T007", textos);
        }

        // Sales guides (VENTAS, guide type 1) are the dispatch guides the sales screen saves, tagged with
        // their SII code 52 so that a double-click opens the sales document.
        [Fact]
        public void Guias_de_venta_listan_las_guias_de_despacho_de_ventas()
        {
            Informes.Ejecutar(@"
DELETE FROM venDetalle WHERE grudoc = 50 AND coddoc = 52 AND numinv = 907201
DELETE FROM venEncabezado WHERE grudoc = 50 AND coddoc = 52 AND numinv = 907201
DELETE FROM InvArticulos WHERE codbus = 'T007V1'
INSERT INTO InvArticulos (codbus, nomart, codfam, codsub, costo) VALUES ('T007V1', 'ARTICULO DESPACHADO T007', 'T9', 'T9', 25)
INSERT INTO venEncabezado (grudoc, coddoc, numinv, codsii, rutcte, fecdoc) VALUES (50, 52, 907201, 52, 11111111, CONVERT(DATETIME, '" + Hoy + @"', 105))
INSERT INTO venDetalle (grudoc, coddoc, numinv, numlin, codbus, nomart, cantidad, preuni) VALUES (50, 52, 907201, 1, 'T007V1', 'ARTICULO DESPACHADO T007', 2, 1000)");
            var report = Informes.Cargar("InvConsumos");
            report["Documento"] = 3;
            report["tipoIni"] = 1;
            report["tipoFin"] = 1;
            var textos = Informes.Textos(report);
            Assert.Contains("ARTICULO DESPACHADO T007", textos);
            // The amount is the quantity times the article's cost, 2 x 25 = 50, not times the sale
            // price of 1000.
            Assert.Contains("50,00", textos);
            // Tags are read from every Text103 cell on all pages and must include the one for
            // guide 907201.
            var tags = report.RenderedPages.SelectMany(p => p.Components.OfType<StiText>()).Where(t => t.Name == "Text103").Select(t => t.TagValue);
            Assert.Contains("1 @ 52 @ 907201", tags);
        }
    }
}
