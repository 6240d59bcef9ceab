/*
 * Tests the consumption-by-article report, both stock ledgers and the stock report against seeded
 * rows. Articulo and Documento each rewrite one article or one document per call, deleting first
 * so reruns insert the same rows again. Auxiliar seeds a fixed four-document history for one
 * article before loading either ledger definition. Impresos renders a report and returns every
 * printed StiText in page and component order, and Fila cuts one ledger row out of that list so
 * cells can be read by name. Most checks address cells by component name, which ties them to the
 * report layouts.
 */
using System;
using System.Linq;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Xunit;

namespace Parts.Tests
{
    /// <summary>Reports 003 (consumos por artículo), 005/006 (auxiliar de existencia) and 011 (stock).</summary>
    public class ReportesExistenciaTests
    {
        /// <summary>
        /// The strings that Informes.Textos returns are discarded; only the pages rendered by that
        /// call are read.
        /// </summary>
        static StiText[] Impresos(StiReport report)
        {
            Informes.Textos(report);
            return report.RenderedPages.SelectMany(p => p.Components.OfType<StiText>()).ToArray();
        }

        /// <summary>
        /// Deletes the article's InvStock rows and then the article, and inserts it again with
        /// subfamily S1, codart A1, codalt of ALT plus the code and ubiinv1 of PASILLO plus the
        /// code. Clearing InvStock also removes stock rows left by an earlier run before the stock
        /// test inserts its own.
        /// </summary>
        static void Articulo(string codbus, string nombre, string fam)
        {
            Informes.Ejecutar("DELETE FROM InvStock WHERE codbus = '" + codbus + "'");
            Informes.Ejecutar("DELETE FROM InvArticulos WHERE codbus = '" + codbus + "'");
            Informes.Ejecutar("INSERT INTO InvArticulos (codbus, nomart, codfam, codsub, codart, codalt, ubiinv1) VALUES ('" +
                              codbus + "', '" + nombre + "', '" + fam + "', 'S1', 'A1', 'ALT" + codbus + "', 'PASILLO " + codbus + "')");
        }

        /// <summary>
        /// Deletes the document's detail and then its header, inserts a header with codbod set to
        /// bodega and boddes set to boddes, and adds one line for each triple in lineas: article,
        /// quantity, unit value. The value is written to both costo and preuni, and the quantity to
        /// both cantidad and cantidadalt, so base and alternate units are equal. A lineas length
        /// that is not a multiple of three throws IndexOutOfRangeException on the last partial
        /// triple.
        /// </summary>
        static void Documento(int coddoc, long numinv, string fecha, int bodega, int boddes, params object[] lineas)
        {
            Informes.Ejecutar("DELETE FROM invDetalle WHERE coddoc = " + coddoc + " AND numinv = " + numinv);
            Informes.Ejecutar("DELETE FROM invEncabezado WHERE coddoc = " + coddoc + " AND numinv = " + numinv);
            Informes.Ejecutar("INSERT INTO invEncabezado (coddoc, numinv, fecdoc, codbod, boddes, codcen, glosa, fecing) VALUES (" + coddoc + ", " +
                              numinv + ", CONVERT(DATETIME, '" + fecha + "', 105), " + bodega + ", " + boddes + ", 0, 'GLOSA', CONVERT(DATETIME, '" + fecha + "', 105))");
            // numlin is i / 3 + 1, so the triples are numbered 1, 2, 3 in order.
            for (int i = 0; i < lineas.Length; i += 3)
                Informes.Ejecutar("INSERT INTO invDetalle (coddoc, numinv, numlin, fecdoc, codbus, codbod, item, cantidad, costo, preuni, cantidadalt) VALUES (" +
                                  coddoc + ", " + numinv + ", " + (i / 3 + 1) + ", CONVERT(DATETIME, '" + fecha + "', 105), '" + lineas[i] + "', " + bodega +
                                  ", 0, " + lineas[i + 1] + ", " + lineas[i + 2] + ", " + lineas[i + 2] + ", " + lineas[i + 1] + ")");
        }

        [Fact]
        public void Consumos_por_articulo_totaliza_cada_articulo_y_el_informe()
        {
            Articulo("C3A", "TORNILLO C3", "F3");
            Articulo("C3B", "TUERCA C3", "F3");
            // C3B is inserted before C3A in this document, yet C3A's total is expected first
            // below.
            Documento(2, 930001, "05-03-2031", 1, 0, "C3B", 5, 20, "C3A", 4, 100);
            Documento(2, 930002, "06-03-2031", 1, 0, "C3A", 6, 100);

            var report = Informes.Cargar("invConsumosArticulos");
            Assert.Equal("Report", report.ReportName);
            // Every range is set. Together they cover both documents, both articles, family F3,
            // warehouse 1 and item 0, which Documento writes on each line.
            report["coduninegi"] = 0; report["coduninegf"] = 999999;
            report["fecini"] = new DateTime(2031, 3, 1); report["fecfin"] = new DateTime(2031, 3, 31);
            report["subtitulo"] = "Desde 01-03-2031 al 31-03-2031";
            report["tipo"] = 0;
            report["numdoci"] = 930001L; report["numdocf"] = 930002L;
            report["codbusi"] = "C3A"; report["codbusf"] = "C3B";
            report["codfami"] = "F3"; report["codfamf"] = "F3";
            report["codsubi"] = ""; report["codsubf"] = "ZZZZ";
            report["codbodi"] = 1; report["codbodf"] = 1;
            // bodegafin is null, and the header then prints 1- with nothing after the dash, as the
            // check below expects.
            report["bodegaini"] = "CENTRAL"; report["bodegafin"] = null;
            report["itemini"] = 0; report["itemfin"] = 999999999;
            var impresos = Impresos(report);
            var textos = impresos.Select(t => t.TextValue).ToList();

            Assert.Contains("INFORME DE CONSUMOS", textos);
            Assert.Contains("BODEGA INICIAL: 1-CENTRAL   HASTA: 1-", textos);
            Assert.Contains("ARTICULO: C3A", textos);
            Assert.Contains("TORNILLO C3", textos);
            // C3A: 4 + 6 units and 400 + 600 of cost; C3B: 5 units and 100; report: 15 and 1.100.
            var totales = textos.SkipWhile(t => t != "TOTAL ARTICULO").ToList();
            Assert.Equal(new[] { "TOTAL ARTICULO", "10,00", "1.000,00" }, totales.Take(3));
            Assert.Contains("5,00", totales);
            // Report total: 4 + 6 + 5 = 15 units, and 1.000 + 5 x 20 = 1.100 of cost.
            var informe = textos.SkipWhile(t => t != "TOTAL INFORME\r\n").Take(3).ToArray();
            Assert.Equal(new[] { "TOTAL INFORME\r\n", "15,00", "1.100,00" }, informe);
            // Double-click tag: group @ document code @ number, on the number and the type cells.
            Assert.Contains(impresos, t => t.Name == "Datasp_invTrazaOC_PE_codbus" && t.TextValue == "930002" && t.TagValue == "1 @ 2 @ 930002");
            // The number cell is named after codbus but holds the document number, so the match
            // uses name, text and tag together.
            Assert.Contains(impresos, t => t.Name == "Text16" && t.TagValue == "1 @ 2 @ 930001");
            Assert.DoesNotContain(textos, t => t.StartsWith("#%#"));
        }

        /// <summary>
        /// Seeds one article with four documents: an entry of 120 at 50, a consumption of 45 at 50,
        /// a consumption of 7 in warehouse 2, and an empty entry dated 1900-01-01. It then loads
        /// the given definition for warehouse 1. The documents are numbered num to num + 3, so each
        /// caller passes a block of its own.
        /// </summary>
        static StiReport Auxiliar(string dll, string codbus, long num)
        {
            Articulo(codbus, "PERNO " + codbus, "F5");
            Documento(1, num, "05-03-2031", 1, 0, codbus, 120, 50);
            Documento(2, num + 1, "10-03-2031", 1, 0, codbus, 45, 50);
            Documento(2, num + 2, "11-03-2031", 2, 0, codbus, 7, 50);   // another warehouse
            Documento(1, num + 3, "01-01-1900", 1, 0, codbus, 0, 0);    // dated 1900-01-01
            var report = Informes.Cargar(dll);
            Assert.Equal("Auxiliar de Existencia", report.ReportName);
            // A fecini of 1900-01-01 brings the 1900 document into range, so its row is printed
            // and can be checked for hidden cells.
            report["fecini"] = new DateTime(1900, 1, 1);
            report["fecfin"] = new DateTime(2031, 3, 31);
            report["bodega"] = 1;
            report["subtitulo"] = "Periodo 2031 Enero a Marzo\r\n Bodega: 1\r\n";
            return report;
        }

        [Fact]
        public void Auxiliar_de_existencia_lista_movimientos_y_totales_por_articulo()
        {
            var impresos = Impresos(Auxiliar("invAuxiliarExistencia", "E5A", 950001));
            var textos = impresos.Select(t => t.TextValue).ToList();
            Assert.Contains("Libro Auxiliar de Existencia\r\n", textos);
            Assert.Contains("R.U.T. : 76123456-0", textos);
            Assert.Contains(impresos, t => t.Name == "Text24" && t.TextValue == "ENT" && t.TagValue == "1 @ 1 @ 950001");
            // Text55 and Text58 carry a four-part tag ending in 1 and four spaces, and the
            // comparison includes those spaces; the Text24 entry tag has three parts.
            Assert.Contains(impresos, t => t.Name == "Text55" && t.TextValue == "950002" && t.TagValue == "1 @ 2 @ 950002 @ 1    ");
            Assert.Contains(impresos, t => t.Name == "Text58" && t.TagValue == "1 @ 2 @ 950002 @ 1    ");
            Assert.DoesNotContain(impresos, t => t.Name == "Text55" && t.TextValue == "950003");   // warehouse 2
            // The row dated 1900-01-01 hides its date and price cells.
            Assert.Contains(impresos, t => t.Name == "Text55" && t.TextValue == "950004");
            // No Text15 may show 1900, while at least one Text15 shows 2031.
            Assert.DoesNotContain(impresos, t => t.Name == "Text15" && t.TextValue.Contains("1900"));
            Assert.Contains(impresos, t => t.Name == "Text15" && t.TextValue.Contains("2031"));
            // The 1900 row is found by its printed number 950004, so Fila compares the text here.
            var fila1900 = Fila(impresos, "Text55", "950004", false);
            Assert.DoesNotContain(fila1900, t => t.Name == "Text15" || t.Name == "Text35");
            // The entry row still prints Text35 as 50, so only the 1900 row loses its price cell.
            Assert.Contains(Fila(impresos, "Text55", "950001", false), t => t.Name == "Text35" && t.TextValue == "50");
            // Article totals: 120 in, 45 out, balance 75; debe 6.000, haber 2.250.
            var total = impresos.SkipWhile(t => !(t.Name == "Text42" && t.TextValue == "E5A")).Take(7).ToDictionary(t => t.Name, t => t.TextValue);
            // The block starts at the Text42 holding the code and takes the next seven cells;
            // ToDictionary throws if a name repeats among them. Debe is 120 x 50 = 6.000 and haber
            // 45 x 50 = 2.250, and the 7 units in warehouse 2 are left out.
            Assert.Equal("Total PERNO E5A", total["Text34"]);
            Assert.Equal("120,00", total["Text31"]);
            Assert.Equal("45,00", total["Text33"]);
            Assert.Equal("75,00", total["Text57"]);
            Assert.Equal("6.000", total["Text40"]);
            Assert.Equal("2.250", total["Text41"]);
        }

        [Fact]
        public void Auxiliar_de_existencia_abre_con_el_saldo_anterior_y_lo_arrastra()
        {
            Articulo("E5I", "PERNO E5I", "F5");
            // E5I gets an entry of 10 at 50 dated before fecini and a consumption of 4 inside the
            // period. E5K, outside the article range set below, gets an entry of its own.
            Documento(1, 951001, "05-01-2031", 1, 0, "E5I", 10, 50);   // before the period
            Documento(2, 951002, "10-03-2031", 1, 0, "E5I", 4, 50);
            Articulo("E5K", "PERNO E5K", "F5");
            Documento(1, 951003, "11-03-2031", 1, 0, "E5K", 3, 50);
            var report = Informes.Cargar("invAuxiliarExistencia");
            report["fecini"] = new DateTime(2031, 3, 1);
            report["fecfin"] = new DateTime(2031, 3, 31);
            report["bodega"] = 1;
            // The article range the program sets (the drill-down from a stock line) limits the ledger.
            report["@codbusi"] = "E5I";
            report["@codbusf"] = "E5I";
            var impresos = Impresos(report);
            // E5K must not print anywhere, not even as a code.
            Assert.DoesNotContain(impresos, t => t.TextValue == "E5K");
            // Opening row (01-01-1900, printed INICIAL) with the earlier stock and value; the consumption runs on from it.
            var desde = impresos.SkipWhile(t => !(t.Name == "Text11" && t.TextValue == "E5I")).ToArray();
            // The search starts after E5I's Text11, so the INICIAL row found belongs to E5I.
            var inicial = Fila(desde, "Text24", "INICIAL", false).ToDictionary(t => t.Name, t => t.TextValue);
            Assert.Equal("10,00", inicial["Text36"]);
            // Opening stock 10 and value 10 x 50 = 500.
            Assert.Equal("500", inicial["Text39"]);
            var consumo = Fila(impresos, "Text24", "1 @ 2 @ 951002").ToDictionary(t => t.Name, t => t.TextValue);
            Assert.Equal("6,00", consumo["Text36"]);
            // After the consumption the stock is 10 - 4 = 6 and the value 500 - 4 x 50 = 300.
            Assert.Equal("300", consumo["Text39"]);
            var total = impresos.SkipWhile(t => !(t.Name == "Text42" && t.TextValue == "E5I")).Take(7).ToDictionary(t => t.Name, t => t.TextValue);
            // The balance total equals the last running stock, so the opening stock counts toward
            // it.
            Assert.Equal("6,00", total["Text57"]);
        }

        /// <summary>The printed cells of the data row holding the given cell (from its Text11 to the next), found by text or by tag.</summary>
        static StiText[] Fila(StiText[] impresos, string nombre, string valor, bool porTag = true)
        {
            // porTag chooses whether TagValue or TextValue is compared. The first match in print
            // order wins, and the assert message names the cell when nothing matches.
            int i = Array.FindIndex(impresos, t => t.Name == nombre && (porTag ? t.TagValue : t.TextValue) == valor);
            Assert.True(i >= 0, nombre + " " + valor);
            // Searching backward from i finds the Text11 that opens the row; if the matched cell
            // is itself a Text11, both ends fall on it and the result is empty.
            int inicio = Array.FindLastIndex(impresos, i, t => t.Name == "Text11");
            // The row ends at the first Text11, Text42 or Text34 found from i onward, so the next
            // row or a total block cuts it off; with no such cell it runs to the end of the list.
            int fin = Array.FindIndex(impresos, i, t => t.Name == "Text11" || t.Name == "Text42" || t.Name == "Text34");
            // Example: with inicio 10 and fin 17, the row is the seven cells 10 to 16.
            return impresos.Skip(inicio).Take((fin < 0 ? impresos.Length : fin) - inicio).ToArray();
        }

        [Fact]
        public void Auxiliar_de_existencia_alternativo_agrega_unidades_alternativas()
        {
            // Same fixture as the base ledger, numbered from 960001. This definition also puts the
            // row tag on the Text24 type cell.
            var impresos = Impresos(Auxiliar("invAuxiliarExistenciaalt", "E6A", 960001));
            Assert.Contains(impresos, t => t.Name == "Text24" && t.TextValue == "CON" && t.TagValue == "1 @ 2 @ 960002");
            Assert.Contains(impresos, t => t.Name == "Text55" && t.TagValue == "1 @ 2 @ 960002 @ 1    ");
            // The space after 960003 keeps longer numbers that start with the same digits from
            // matching.
            Assert.DoesNotContain(impresos, t => t.Name == "Text55" && t.TagValue.StartsWith("1 @ 2 @ 960003 "));   // warehouse 2
            // The row dated 1900-01-01 at midnight hides its date and price cells.
            var fila1900 = Fila(impresos, "Text24", "1 @ 1 @ 960004");
            // The 1900 row is found by its entry tag, code 1 and number 960004.
            Assert.DoesNotContain(fila1900, t => t.Name == "Text15" || t.Name == "Text35");
            // Alternate units beside the base units; stock and saldo run on from the rows before.
            var entrada = Fila(impresos, "Text24", "1 @ 1 @ 960001").ToDictionary(t => t.Name, t => t.TextValue);
            Assert.Equal("120,00", entrada["Text22"]);
            // Text22 and Text63 are the base and alternate entry quantities; both are 120 because
            // Documento writes cantidadalt equal to cantidad.
            Assert.Equal("120,00", entrada["Text63"]);
            // 6.000 = 120 x 50.
            Assert.Equal("6.000", entrada["Text37"]);
            var consumo = Fila(impresos, "Text24", "1 @ 2 @ 960002").ToDictionary(t => t.Name, t => t.TextValue);
            Assert.Equal("45,00", consumo["Text32"]);
            Assert.Equal("45,00", consumo["Text64"]);
            Assert.Equal("75,00", consumo["Text36"]);
            // Running stock 120 - 45 = 75, and value 6.000 - 45 x 50 = 3.750.
            Assert.Equal("3.750", consumo["Text39"]);
            // Article totals: balance 120 - 45 in base and alternate units, debe and haber.
            var total = impresos.SkipWhile(t => !(t.Name == "Text34" && t.TextValue == "Total PERNO E6A")).Take(10).ToDictionary(t => t.Name, t => t.TextValue);
            // The block here is the ten cells from the Total label. Text31 prints 120 without
            // decimals in this layout, unlike 120,00 in the base ledger.
            Assert.Equal("120", total["Text31"]);
            Assert.Equal("45,00", total["Text33"]);
            Assert.Equal("75,00", total["Text57"]);
            // Text78, the balance in alternate units, equals Text57 because both unit columns got
            // the same quantities.
            Assert.Equal("75,00", total["Text78"]);
            Assert.Equal("6.000", total["Text40"]);
            Assert.Equal("2.250", total["Text41"]);
        }

        /// <summary>
        /// Returns a new, unrendered invStock report with bodega 0 and a fixed subtitle; the caller
        /// picks tipostock.
        /// </summary>
        static StiReport Stock(int tipostock)
        {
            var report = Informes.Cargar("invStock");
            report["tipostock"] = tipostock;
            report["bodega"] = 0;
            report["subtitulo"] = "Bodega: TODAS";
            return report;
        }

        [Fact]
        public void Stock_por_bodega_y_consolidado_segun_tipostock()
        {
            Articulo("K11A", "CLAVO K11", "F11");
            Articulo("K11B", "GRAPA K11", "F11");
            // K11A has saltot 10, 5 and 0 in three warehouses, and K11B has 7 in one; Articulo has
            // already cleared earlier stock rows for both codes.
            Informes.Ejecutar("INSERT INTO InvStock (codbus, codbod, salini, saltot) VALUES ('K11A', 1, 2, 10)");
            Informes.Ejecutar("INSERT INTO InvStock (codbus, codbod, salini, saltot) VALUES ('K11A', 2, 1, 5)");
            Informes.Ejecutar("INSERT INTO InvStock (codbus, codbod, salini, saltot) VALUES ('K11A', 3, 0, 0)");
            Informes.Ejecutar("INSERT INTO InvStock (codbus, codbod, salini, saltot) VALUES ('K11B', 1, 0, 7)");

            var porBodega = Impresos(Stock(1));
            var textos = porBodega.Select(t => t.TextValue).ToList();
            // This second Stock(1) is loaded only to read its name and is never rendered.
            Assert.Equal("Stock por Articulo", Stock(1).ReportName);
            Assert.Contains("Control de Stock por Bodega\r\n", textos);
            Assert.DoesNotContain("Control de Stock Consolidado\r\n", textos);
            Assert.Contains("EMPRESA DE INVENTARIO", textos);
            Assert.Contains("Bodega: TODAS", textos);
            // The article code cell carries the code as tag for the drill-down to the ledger.
            var filas = porBodega.Where(t => t.Name == "Datasp_invStock_Valorizado_codbus").ToList();
            // Exactly three K11A rows, one per warehouse including the one at 0, each with the
            // code as both text and tag.
            Assert.Equal(3, filas.Count(t => t.TextValue == "K11A" && t.TagValue == "K11A"));
            Assert.Contains(porBodega, t => t.Name == "Datasp_invStock_Valorizado_saltot" && t.TextValue == "10,00");
            // Text39 prints codalt, which Articulo sets to ALT plus the code.
            Assert.Contains(porBodega, t => t.Name == "Text39" && t.TextValue == "ALTK11B");
            // The record count is the number of rows printed.
            Assert.Equal(filas.Count.ToString(), porBodega.First(t => t.Name == "Text63").TextValue);

            var consolidado = Impresos(Stock(2));
            textos = consolidado.Select(t => t.TextValue).ToList();
            Assert.Contains("Control de Stock Consolidado\r\n", textos);
            Assert.DoesNotContain("Control de Stock por Bodega\r\n", textos);
            // Three warehouses of K11A give one line with 10 + 5 + 0 = 15, but three records.
            var lineas = consolidado.Where(t => t.Name == "Text23").ToList();
            // Values for K11A are read from the first matching cells printed after its Text23 code
            // cell.
            var k11a = consolidado.SkipWhile(t => !(t.Name == "Text23" && t.TextValue == "K11A")).ToList();
            Assert.Single(lineas, t => t.TextValue == "K11A");
            Assert.Equal("15,00", k11a.First(t => t.Name == "Text27").TextValue);
            Assert.Equal("3,00", k11a.First(t => t.Name == "Text26").TextValue);
            // Text61 counts records, not lines: at least the printed lines plus the two extra K11A
            // records folded into one line.
            Assert.True(long.Parse(consolidado.First(t => t.Name == "Text61").TextValue) >= lineas.Count + 2);

            // tipostock 3 prints neither heading.
            textos = Informes.Textos(Stock(3)).ToList();
            Assert.DoesNotContain("Control de Stock por Bodega\r\n", textos);
            Assert.DoesNotContain("Control de Stock Consolidado\r\n", textos);
        }
    }
}
