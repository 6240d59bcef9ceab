using System.Data;

namespace Reports
{
    /// <summary>
    /// Informe 1 "Entradas Orden de Compra": each purchase receipt line beside the order line it
    /// fills, with the difference Tipo chooses (1 quantity, otherwise price) and the total received;
    /// ConDif keeps only the lines that differ. A double click on the receipt number opens it: the
    /// tag is "grudoc @ coddoc @ numinv".
    /// </summary>
    public class Entradas_Orden_de_Compra : InformeTraza
    {
        public Entradas_Orden_de_Compra() : base("Entradas Orden de Compra", "sp_invTrazaOC_PE",
            "execute sp_invTrazaOC_PE @numdoc,@fecini,@fecfin,@proveedor,@codbusi,@codbusf,@codfami,@codfamf,@codsubi,@codsubf,@unineg,@item,@tipo,@condif")
        {
            Parametro("@tipo", SqlDbType.Int, () => Tipo);
            Parametro("@condif", SqlDbType.Int, () => ConDif ? 1 : 0);
            Columna("numoc", "O.C.", 1.5);
            Columna("fecoc", "Fecha O.C.", 1.8, FechaGuion);
            Columna("proveedor", "Proveedor", 4.5, RutNombre);
            Documento(Columna("numinv", "Entrada", 1.5), "numinv", " @ ");
            Columna("fecdoc", "Fecha", 1.8, FechaGuion);
            Columna("codbus", "Código", 2.2);
            Columna("nomart", "Descripción", 4.5);
            Columna("cantidadoc", "Cant. O.C.", 1.6, Numero);
            Total(Columna("cantidad", "Cant. Recibida", 1.6, Numero), "cantidad", "Text20", "Total recibido");
            Columna("preunioc", "Precio O.C.", 1.6, Numero);
            Columna("preuni", "Precio", 1.6, Numero);
            Columna("diferencia", "Diferencia", 1.7, Numero);
        }
    }
}
