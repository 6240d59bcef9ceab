namespace Reports
{
    /// <summary>
    /// Informe 2 / Listado 2 "Pendiente Orden de Compra": the purchase-order lines with a pending
    /// balance, with the quantity ordered, received and pending and the pending amount, totalled.
    /// MdlVariables.Informe sets the same values as for TrazaOC_PE (Tipo and ConDif are taken and
    /// not used: every pending line differs from its order); Listado sets none, which lists every
    /// pending line. A double click on the order number opens it: the tag is "grudoc @ coddoc @ numinv".
    /// </summary>
    public class Pendiente_Orden_de_Compra : InformeTraza
    {
        public Pendiente_Orden_de_Compra() : base("Pendiente Orden de Compra", "sp_invTrazaOC_PE_Comparativo",
            "execute sp_invTrazaOC_PE_Comparativo @numdoc,@fecini,@fecfin,@proveedor,@codbusi,@codbusf,@codfami,@codfamf,@codsubi,@codsubf,@unineg,@item")
        {
            Documento(Columna("numinv", "O.C.", 1.5), "numinv", " @ ");
            Columna("fecdoc", "Fecha", 1.8, FechaGuion);
            Columna("proveedor", "Proveedor", 5, RutNombre);
            Columna("codbus", "Código", 2.2);
            Columna("nomart", "Descripción", 5.5);
            Columna("cantidad", "Cantidad", 1.8, Numero);
            Columna("recibido", "Recibido", 1.8, Numero);
            Columna("salcan", "Pendiente", 1.8, Numero);
            Columna("preuni", "Precio", 2, Numero);
            Total(Columna("pendiente", "Valor Pendiente", 2.5, Numero), "pendiente", "Text18", "Total pendiente");
        }
    }
}
