using System;
using System.Data;
using System.Globalization;

namespace Reports
{
    /// <summary>
    /// Informe 5 / Listado 5 "Compras Mensuales": the purchase receipts summed by year and month,
    /// with their number and amount, and the totals. The program sets only RutEmpresa, so FecIni and
    /// FecFin keep their defaults and every receipt to today counts.
    /// </summary>
    public class Compras_Mensuales : InformeSimple
    {
        public DateTime FecIni = new DateTime(1900, 1, 1);
        public DateTime FecFin = DateTime.Today;

        public Compras_Mensuales() : base("Compras Mensuales", "Compras Mensuales", "sp_invComprasMensuales", "execute sp_invComprasMensuales @fecini,@fecfin")
        {
            Parametro("@fecini", SqlDbType.DateTime, () => FecIni.Date);
            Parametro("@fecfin", SqlDbType.DateTime, () => FecFin.Date);
            Columna("agno", "Año", 2);
            Columna("mes", "Mes", 5, () => CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(Convert.ToInt32(Datos["mes"])).ToUpper());
            Total(Columna("documentos", "Recepciones", 3, Entero), "documentos", "Text10");
            Total(Columna("total", "Total Compras", 4, Entero), "total", "Text11");
        }

        protected override string TextoSubtitulo => "Desde " + FecIni.ToString("dd-MM-yyyy") + " al " + FecFin.ToString("dd-MM-yyyy");
    }
}
