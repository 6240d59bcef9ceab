using System;
using System.Data;

namespace Reports
{
    /// <summary>
    /// Base of the purchase-order traces TrazaOC_PE and TrazaOC_PE_Comparativo (both projects link
    /// this file): the fields MdlVariables.Informe sets for reports 1 and 2, and the parameters their
    /// procedures share, in this order. The order number and code ranges come under the names
    /// "@numdoc", "@codbusi" … "@codsubf", read through the report's indexer; blank or missing ones
    /// keep every order.
    /// </summary>
    public abstract class InformeTraza : InformeSimple
    {
        public int Tipo = 1;
        public DateTime FecIni = new DateTime(1900, 1, 1);
        public DateTime FecFin = DateTime.Today;
        public int Proveedor;
        public bool ConDif;
        public int unineg;
        public int item;

        protected InformeTraza(string titulo, string fuente, string sql) : base("Report", titulo, fuente, sql, true)
        {
            ReportAlias = titulo;
            Parametro("@numdoc", SqlDbType.BigInt, () => Convert.ToInt64(Valor("@numdoc", 0)));
            Parametro("@fecini", SqlDbType.DateTime, () => FecIni.Date);
            Parametro("@fecfin", SqlDbType.DateTime, () => FecFin.Date);
            Parametro("@proveedor", SqlDbType.Int, () => Proveedor);
            foreach (var r in new[] { "@codbus", "@codfam", "@codsub" })
            {
                Parametro(r + "i", SqlDbType.VarChar, () => Valor(r + "i", ""));
                Parametro(r + "f", SqlDbType.VarChar, () => Valor(r + "f", "ZZZZZZZZZZZZZZZZZZZZ"));
            }
            Parametro("@unineg", SqlDbType.Int, () => unineg);
            Parametro("@item", SqlDbType.Int, () => item);
        }
    }
}
