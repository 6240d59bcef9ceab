/*
 * Runs sp_invConsumoListar with the filter fields as typed parameters and lays out the rows
 * grouped by business unit. Each parameter is bound to a lambda that reads its field by name
 * through the indexer. A field set after construction is therefore the value sent when the lambda
 * runs. Sorting, grouping, columns and totals are all set up in the constructor.
 */
using System;
using System.Data;

namespace Reports
{
    /// <summary>
    /// Informe consumos - Unidades de negocio (Informe 21, from FrmInformeConsumos): the lines of
    /// sp_invConsumoListar grouped by business unit, with quantity and cost totalled per unit and
    /// over all. The fields are the filters Informe sets for reports 6, 20, 21 and 22. A number
    /// double-clicked opens its document.
    /// </summary>
    public class Consumos_UniNeg : InformeSimple
    {
        /// <summary>
        /// The defaults span wide ranges, such as units 0 to 999999 and dates from 1 January 1900
        /// to today. A filter left unset keeps these bounds.
        /// </summary>
        public int tipo, coduninegi, coduninegf = 999999, codbodi, codbodf = 99999999, itemini, itemfin = 999999999;
        public DateTime fecini = new DateTime(1900, 1, 1), fecfin = DateTime.Today;
        public long numdoci, numdocf = 999999999;
        public string codbusi = "", codbusf = "ZZZZZZZZZZZZZZZZZZZZ", codsubi = "", codsubf = "ZZZZZZZZZZZZZZZZZZZZ",
                      codfami = "", codfamf = "ZZZZZZZZZZZZZZZZZZZZ", bodegaini, bodegafin;

        public Consumos_UniNeg() : base("Informe consumos - Unidades de negocio", "Informe consumos - Unidades de negocio", "sp_invConsumoListar",
            "execute sp_invConsumoListar @tipo, @coduninegi, @coduninegf, @fecini, @fecfin, @numdoci, @numdocf, @codbusi, @codbusf, " +
            "@codsubi, @codsubf, @codfami, @codfamf, @codbodi, @codbodf, @itemini, @itemfin", true)
        {
            // Each foreach iteration gets its own f, so every lambda reads the field it was
            // registered for.
            foreach (var f in new[] { "tipo", "coduninegi", "coduninegf", "codbodi", "codbodf", "itemini", "itemfin" }) Parametro("@" + f, SqlDbType.Int, () => this[f]);
            foreach (var f in new[] { "fecini", "fecfin" }) Parametro("@" + f, SqlDbType.DateTime, () => this[f]);
            foreach (var f in new[] { "numdoci", "numdocf" }) Parametro("@" + f, SqlDbType.BigInt, () => this[f]);
            foreach (var f in new[] { "codbusi", "codbusf", "codsubi", "codsubf", "codfami", "codfamf" }) Parametro("@" + f, SqlDbType.VarChar, () => this[f]);
            // Rows are sorted ascending by unit code so that each unit's lines come together under
            // one group header.
            DataBand1.Sort = new[] { "ASC", "Cod. U.Negocio" };
            Agrupar(() => Datos["Cod. U.Negocio"], () => "UNIDAD DE NEGOCIO: " + ToString(Datos["Cod. U.Negocio"]) + " " + ToString(Datos["Des. U. Negocio"]));
            Documento(Columna("Numero", "N°", 2), "Numero");
            Columna("Fecha", "Fecha", 2, Fecha);
            Columna("Tipo", "Tipo", 2.5);
            Columna("Codigo", "Código", 3);
            Columna("Descripcion", "Descripción", 6.4);
            Columna("UM", "U.M.", 1.5);
            // Only quantity and line total are summed; the unit cost column gets no total.
            Total(Columna("Cantidad", "Cantidad", 2.5, Numero), "Cantidad");
            Columna("Costo", "Costo", 2.5, Numero);
            Total(Columna("Total costo", "Total costo", 3.5, Numero), "Total costo");
        }
    }
}
