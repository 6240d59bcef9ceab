using System;
using System.Data;

namespace Reports
{
    /// <summary>
    /// Informe 4 / Listado 4 "Ranking Proveedores": the suppliers by the amount of their purchase
    /// receipts, largest first, numbered, with their number of receipts and the total. The program
    /// sets only RutEmpresa, so FecIni and FecFin keep their defaults and every receipt to today counts.
    /// </summary>
    public class Ranking_Proveedores : InformeSimple
    {
        public DateTime FecIni = new DateTime(1900, 1, 1);
        public DateTime FecFin = DateTime.Today;
        public int posicion;

        public Ranking_Proveedores() : base("Ranking Proveedores", "Ranking Proveedores", "sp_invRankProveedores", "execute sp_invRankProveedores @fecini,@fecfin")
        {
            Parametro("@fecini", SqlDbType.DateTime, () => FecIni.Date);
            Parametro("@fecfin", SqlDbType.DateTime, () => FecFin.Date);
            DataBand1.BeginRender += (s, e) => posicion = 0;
            DataBand1.Rendering += (s, e) => posicion++;
            Columna("posicion", "N°", 1.2, () => posicion);
            Columna("rutcte", "R.U.T.", 2.5, () => ToString(Datos["rutcte"]) + "-" + ToString(Datos["digcte"]));
            Columna("nomcte", "Proveedor", 9.9);
            Columna("documentos", "Recepciones", 2.5, Entero);
            Total(Columna("total", "Total Compras", 3.5, Entero), "total", "Text11");
        }

        protected override string TextoSubtitulo => "Desde " + FecIni.ToString("dd-MM-yyyy") + " al " + FecFin.ToString("dd-MM-yyyy");
    }
}
