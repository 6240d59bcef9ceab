using System;
using System.Data;

namespace Reports
{
    /// <summary>
    /// Informe 15 "Informe Toma de Inventario": the lines of one physical count, each article with
    /// its logical and counted stock and the counted less the logical. MdlVariables.Informe sets
    /// codToma, bodega and fecha from the globals codToma, bodegaToma and fechaToma.
    /// </summary>
    public class Toma_de_Inventario : InformeSimple
    {
        public int codToma;
        public int bodega;
        public DateTime fecha = DateTime.Today;

        public Toma_de_Inventario() : base("Toma de Inventario", "Toma de Inventario", "sp_invToma", "execute sp_invToma @codtoma,@bodega,@fecha")
        {
            Parametro("@codtoma", SqlDbType.Int, () => codToma);
            Parametro("@bodega", SqlDbType.Int, () => bodega);
            Parametro("@fecha", SqlDbType.DateTime, () => fecha.Date);
            Columna("codbus", "Código", 2.8);
            Columna("nomart", "Descripción", 7.8);
            Columna("abruni", "UM", 1.2);
            Columna("stock_logico", "Stock Lógico", 2.6, Numero);
            Columna("stock_fisico", "Stock Físico", 2.6, Numero);
            Columna("diferencia", "Diferencia", 2.6, Numero);
        }

        /// <summary>The warehouse name comes from the first line; a count with no lines shows its number only.</summary>
        protected override string TextoSubtitulo =>
            "Toma N° " + codToma + "   Bodega: " + bodega + " " + ToString(Datos["nombod"]) + "   Fecha: " + fecha.ToString("dd-MM-yyyy");
    }
}
