using System.Data;

namespace Reports
{
    /// <summary>
    /// Stock Negativo (Informe 19, opened from the menu with no filter): every article and warehouse
    /// whose stock is below zero. A code double-clicked opens its Auxiliar de Existencia.
    /// </summary>
    public class Stock_Negativo : InformeSimple
    {
        public Stock_Negativo() : base("Stock por Articulo", "Stock Negativo", "sp_invStock_Valorizado",
            "execute sp_invStock_Valorizado @codbusi, @codbusf, @codbodi, @codbodf, @famini, @famfin, @subini, @subfin, @where")
        {
            foreach (var p in new[] { "@codbusi", "@famini", "@subini" }) Parametro(p, SqlDbType.VarChar, () => "");
            foreach (var p in new[] { "@codbusf", "@famfin", "@subfin" }) Parametro(p, SqlDbType.VarChar, () => "ZZZZZZZZZZZZZZZZZZZZ");
            Parametro("@codbodi", SqlDbType.Int, () => 0);
            Parametro("@codbodf", SqlDbType.Int, () => 99999999);
            Parametro("@where", SqlDbType.VarChar, () => "< 0");
            Columna("bodega", "Bodega", 4, () => ToString(Datos["codbod"]) + " " + ToString(Datos["nombod"]));
            Enlace(Columna("codbus", "Código", 3), () => Datos["codbus"], "Doble click: Auxiliar de Existencia");
            Columna("nomart", "Descripción", 8);
            Columna("abruni", "U.M.", 1.6);
            Columna("saltot", "Stock", 3, Numero);
        }
    }
}
