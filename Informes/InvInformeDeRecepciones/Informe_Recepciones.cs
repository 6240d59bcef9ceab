using System;
using System.Data;

namespace Reports
{
    /// <summary>
    /// Informe de Recepciones (Informe 18, filtered in FrmInformeDeRecepciones): the lines of the
    /// purchase receptions between FecIni and FecFin, each beside the quantity of the purchase-order
    /// line it refers to, with the received quantity and the difference totalled. @diferencias 1
    /// keeps only the lines whose quantity differs from the order. A number double-clicked opens its
    /// reception.
    /// </summary>
    public class Informe_Recepciones : InformeSimple
    {
        public DateTime FecIni = DateTime.Today;
        public DateTime FecFin = DateTime.Today;

        public Informe_Recepciones() : base("Report", "Informe de Recepciones", "sp_invInformeDeRecepciones",
            "execute sp_invInformeDeRecepciones @fecini, @fecfin, @codbusdesde, @codbushasta, @guiadesde, @guiahasta, @diferencias", true)
        {
            Variable("@codbusdesde", typeof(string), "");
            Variable("@codbushasta", typeof(string), "ZZZZZZZZZZZZZZZZZZZZ");
            Variable("@guiadesde", typeof(long), "0");
            Variable("@guiahasta", typeof(long), "999999999");
            Variable("@diferencias", typeof(int), "0");
            Parametro("@fecini", SqlDbType.DateTime, () => FecIni);
            Parametro("@fecfin", SqlDbType.DateTime, () => FecFin);
            Parametro("@codbusdesde", SqlDbType.VarChar, () => this["@codbusdesde"]);
            Parametro("@codbushasta", SqlDbType.VarChar, () => this["@codbushasta"]);
            Parametro("@guiadesde", SqlDbType.BigInt, () => this["@guiadesde"]);
            Parametro("@guiahasta", SqlDbType.BigInt, () => this["@guiahasta"]);
            Parametro("@diferencias", SqlDbType.Int, () => this["@diferencias"]);
            Documento(Columna("numinv", "N°", 2), "numinv");
            Columna("fecdoc", "Fecha", 2, Fecha);
            Columna("nomcte", "Proveedor", 5);
            Columna("codbus", "Código", 2.9);
            Columna("nomart", "Descripción", 5.5);
            Columna("numoc", "O.C.", 1.5);
            Total(Columna("cantidad", "Recibido", 2, Numero), "cantidad");
            Columna("pedido", "Pedido", 2, Numero);
            Total(Columna("diferencia", "Diferencia", 3, Numero), "diferencia");
        }
    }
}
