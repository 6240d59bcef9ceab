using System;
using System.Data;

namespace Reports
{
    /// <summary>
    /// Informe consumos - Items (Informe 22, from FrmInformeConsumos): the consumption lines grouped
    /// by expense item, with quantity and cost totalled per item and over all. The fields are the
    /// filters Informe sets for reports 6, 20, 21 and 22, plus the brand: "TODAS" keeps every brand
    /// and "" only the articles without one. A number double-clicked opens its document.
    /// </summary>
    public class Consumos_Items : InformeSimple
    {
        public int tipo, coduninegi, coduninegf = 999999, codbodi, codbodf = 99999999, itemini, itemfin = 999999999;
        public DateTime fecini = new DateTime(1900, 1, 1), fecfin = DateTime.Today;
        public long numdoci, numdocf = 999999999;
        public string codbusi = "", codbusf = "ZZZZZZZZZZZZZZZZZZZZ", codsubi = "", codsubf = "ZZZZZZZZZZZZZZZZZZZZ",
                      codfami = "", codfamf = "ZZZZZZZZZZZZZZZZZZZZ", bodegaini, bodegafin, marca = "TODAS";

        public Consumos_Items() : base("Informe consumos - Items", "Informe consumos - Items", "sp_invConsumoItems",
            "execute sp_invConsumoItems @tipo, @coduninegi, @coduninegf, @fecini, @fecfin, @numdoci, @numdocf, @codbusi, @codbusf, " +
            "@codsubi, @codsubf, @codfami, @codfamf, @codbodi, @codbodf, @itemini, @itemfin, @marca", true)
        {
            foreach (var f in new[] { "tipo", "coduninegi", "coduninegf", "codbodi", "codbodf", "itemini", "itemfin" }) Parametro("@" + f, SqlDbType.Int, () => this[f]);
            foreach (var f in new[] { "fecini", "fecfin" }) Parametro("@" + f, SqlDbType.DateTime, () => this[f]);
            foreach (var f in new[] { "numdoci", "numdocf" }) Parametro("@" + f, SqlDbType.BigInt, () => this[f]);
            foreach (var f in new[] { "codbusi", "codbusf", "codsubi", "codsubf", "codfami", "codfamf", "marca" }) Parametro("@" + f, SqlDbType.VarChar, () => this[f]);
            Agrupar(() => Datos["item"], () => "ITEM: " + ToString(Datos["item"]) + " " + ToString(Datos["desitem"]));
            Documento(Columna("numinv", "N°", 2), "numinv");
            Columna("fecdoc", "Fecha", 2, Fecha);
            Columna("tipodoc", "Tipo", 2.5);
            Columna("codbus", "Código", 3);
            Columna("nomart", "Descripción", 6.4);
            Columna("abruni", "U.M.", 1.5);
            Total(Columna("cantidad", "Cantidad", 2.5, Numero), "cantidad");
            Columna("costo", "Costo", 2.5, Numero);
            Total(Columna("total", "Total costo", 3.5, Numero), "total");
        }
    }
}
