using System;
using System.Data;

namespace Reports
{
    /// <summary>
    /// Informe 7 / Listado 7 "Orden de Compra": the lines of a purchase order with their supplier,
    /// amount and pending balance, and the total amount. Informe sets the document code and number
    /// under the names "@coddoc" and "@numdoc", read through the report's indexer; Listado sets
    /// neither, which lists every order (code 6). A double click on the order number opens it: the
    /// tag is "grudoc @ coddoc @ numinv".
    /// </summary>
    public class Orden_de_Compra : InformeSimple
    {
        public Orden_de_Compra() : base("Report", "Orden de Compra", "sp_invOrdenCompra", "execute sp_invOrdenCompra @coddoc,@numdoc", true)
        {
            ReportAlias = "Orden de Compra";
            Parametro("@coddoc", SqlDbType.Int, () => Convert.ToInt32(Valor("@coddoc", 6)));
            Parametro("@numdoc", SqlDbType.BigInt, () => Convert.ToInt64(Valor("@numdoc", 0)));
            Documento(Columna("numinv", "N° O.C.", 1.6), "numinv", " @ ");
            Columna("fecdoc", "Fecha", 1.8, FechaGuion);
            Columna("proveedor", "Proveedor", 5.5, RutNombre);
            Columna("numlin", "Lín.", 0.8);
            Columna("codbus", "Código", 2.2);
            Columna("nomart", "Descripción", 5.4);
            Columna("abruni", "UM", 1);
            Columna("cantidad", "Cantidad", 1.8, Numero);
            Columna("preuni", "Precio", 1.8, Numero);
            Total(Columna("pretot", "Total", 2.2, Numero), "pretot", "Text17", "Total Orden de Compra");
            Columna("salcan", "Saldo", 1.8, Numero);
        }
    }
}
