using System;
using System.Data;

namespace Reports
{
    /// <summary>
    /// Auxiliar de Existencia, solo movimientos (Informe 23, from FrmImpAuxiliarExistencia): the
    /// movements of each article between fecini and fecfin, with the entries and exits totalled per
    /// article and over all, without costs or balances. A number double-clicked opens its document.
    /// </summary>
    public class Auxiliar_Solo_Movimientos : InformeSimple
    {
        public DateTime fecini = new DateTime(DateTime.Today.Year, 1, 1);
        public DateTime fecfin = DateTime.Today;
        /// <summary>Warehouse; 0 is every warehouse.</summary>
        public int bodega;

        public Auxiliar_Solo_Movimientos() : base("Auxiliar de Existencia", "Auxiliar de Existencia - Solo Movimientos", "sp_invAuxiliar_Existencia_Stim",
            "execute sp_invAuxiliar_Existencia_Stim @fechai, @fechaf, @codbusi, @codbusf, @famini, @famfin, @subini, @subfin, @bodega")
        {
            Parametro("@fechai", SqlDbType.DateTime, () => fecini);
            Parametro("@fechaf", SqlDbType.DateTime, () => fecfin);
            foreach (var v in new[] { "@codbusi", "@famini", "@subini" }) Variable(v, typeof(string), "");
            foreach (var v in new[] { "@codbusf", "@famfin", "@subfin" }) Variable(v, typeof(string), "ZZZZZZZZZZZZZZZZZZZZ");
            foreach (var p in new[] { "@codbusi", "@codbusf", "@famini", "@famfin", "@subini", "@subfin" }) Parametro(p, SqlDbType.VarChar, () => this[p]);
            Parametro("@bodega", SqlDbType.VarChar, () => bodega.ToString());
            Agrupar(() => Datos["codbus"], () => ToString(Datos["codbus"]) + "  " + ToString(Datos["nomart"]));
            Columna("fecdoc", "Fecha", 2.4, Fecha);
            Columna("alias_doc", "Doc.", 1.6);
            Documento(Columna("numinv", "N°", 2.4), "numinv");
            Columna("bodega", "Bod.", 1.6);
            Columna("abruni", "U.M.", 1.6);
            Total(Columna("entrada", "Entrada", 3, Numero), "entrada");
            Total(Columna("salida", "Salida", 3, Numero), "salida");
        }
    }
}
