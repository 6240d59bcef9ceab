/*
 * Builds the detailed consumption report by configuring the shared InformeSimple base rather than
 * laying out components directly. Public fields hold the filter bounds. The constructor binds each
 * field to a stored procedure parameter through a lambda, then declares the visible columns in
 * display order, marks the number column as the document link and adds totals for quantity and
 * total cost. The subtitle override appends the warehouse range only when one was given.
 */
using System;
using System.Data;

namespace Reports
{
    /// <summary>
    /// Informe 6 "Informe de Consumos - Detallado": one line per consumption or return line in the
    /// ranges MdlVariables.Informe sets from FrmInformeConsumos, with the quantity and cost totals.
    /// A double click on the document number opens it: the tag is "grudoc @ coddoc @ numinv".
    /// </summary>
    public class Consumos_Detallados : InformeSimple
    {
        public int tipo, coduninegi, coduninegf = 999999, codbodi, codbodf = 9999, itemini, itemfin = 999999999;
        public DateTime fecini = new DateTime(1900, 1, 1), fecfin = DateTime.Today;
        public long numdoci, numdocf = 999999999;
        /// <summary>
        /// bodegaini and bodegafin are not sent as parameters; they only feed the subtitle, while
        /// the warehouse filter itself uses codbodi and codbodf.
        /// </summary>
        public string codbusi = "", codbusf = "ZZZZZZZZZZZZZZZZZZZZ", codfami = "", codfamf = "ZZZZZZZZZZZZZZZZZZZZ",
                      codsubi = "", codsubf = "ZZZZZZZZZZZZZZZZZZZZ", bodegaini = "", bodegafin = "";

        public Consumos_Detallados() : base("Informe de Consumos - Detallado", "Informe de Consumos - Detallado", "sp_invConsumoListar",
            "execute sp_invConsumoListar @tipo,@coduninegi,@coduninegf,@fecini,@fecfin,@numdoci,@numdocf,@codbusi,@codbusf,@codsubi,@codsubf,@codfami,@codfamf,@codbodi,@codbodf,@itemini,@itemfin", true)
        {
            // Each iteration captures its own f, so every lambda reads its own field through
            // this[f] when the parameter value is requested, not at construction.
            foreach (var f in new[] { "tipo", "coduninegi", "coduninegf", "codbodi", "codbodf", "itemini", "itemfin" }) Parametro("@" + f, SqlDbType.Int, () => this[f]);
            // Date drops the time part, so a bound set to 15:30 on a given day is sent as that day
            // at 00:00.
            foreach (var f in new[] { "fecini", "fecfin" }) Parametro("@" + f, SqlDbType.DateTime, () => ((DateTime)this[f]).Date);
            foreach (var f in new[] { "numdoci", "numdocf" }) Parametro("@" + f, SqlDbType.BigInt, () => this[f]);
            foreach (var f in new[] { "codbusi", "codbusf", "codsubi", "codsubf", "codfami", "codfamf" }) Parametro("@" + f, SqlDbType.VarChar, () => this[f]);
            Columna("Tipo", "Tipo", 2.2);
            Documento(Columna("Numero", "Número", 1.6), "Numero", " @ ");
            Columna("Fecha", "Fecha", 1.8, FechaGuion);
            // The column key differs from the data column's name, so the value is read explicitly
            // through Datos["Des. Bodega"].
            Columna("Des__Bodega", "Bodega", 3, () => Datos["Des. Bodega"]);
            Columna("Des__U__Negocio", "U. Negocio", 3, () => Datos["Des. U. Negocio"]);
            Columna("Codigo", "Código", 2.2);
            Columna("Descripcion", "Descripción", 5.3);
            Columna("UM", "UM", 1);
            Total(Columna("Cantidad", "Cantidad", 1.8, Numero), "Cantidad", "Text17");
            Columna("Costo", "Costo", 1.8, Numero);
            Total(Columna("Total_costo", "Total Costo", 2.2, () => Datos["Total costo"], Numero), "Total costo", "Text18");
        }

        protected override string TextoSubtitulo => subtitulo + (bodegaini == "" ? "" : "   Bodega: " + bodegaini + " a " + bodegafin);
    }
}
