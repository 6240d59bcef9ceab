using System.Data;

namespace Reports
{
    /// <summary>
    /// Stock por Bodegas (Informe 17, opened from the menu with no filter): the stock of every
    /// article in every warehouse, grouped by warehouse. A code double-clicked opens its Auxiliar de
    /// Existencia.
    /// </summary>
    public class Stock_Bodegas : InformeSimple
    {
        public Stock_Bodegas() : base("Stock por Articulo", "Informe Stock por Bodegas", "sp_invStock_Valorizado",
            "execute sp_invStock_Valorizado @codbusi, @codbusf, @codbodi, @codbodf, @famini, @famfin, @subini, @subfin, @where")
        {
            foreach (var p in new[] { "@codbusi", "@famini", "@subini", "@where" }) Parametro(p, SqlDbType.VarChar, () => "");
            foreach (var p in new[] { "@codbusf", "@famfin", "@subfin" }) Parametro(p, SqlDbType.VarChar, () => "ZZZZZZZZZZZZZZZZZZZZ");
            Parametro("@codbodi", SqlDbType.Int, () => 0);
            Parametro("@codbodf", SqlDbType.Int, () => 99999999);
            Agrupar(() => Datos["codbod"], () => "BODEGA: " + ToString(Datos["codbod"]) + " " + ToString(Datos["nombod"]));
            Enlace(Columna("codbus", "Código", 3.5), () => Datos["codbus"], "Doble click: Auxiliar de Existencia");
            Columna("nomart", "Descripción", 9.5);
            Columna("abruni", "U.M.", 2);
            Columna("saltot", "Stock", 3, Numero);
        }
    }
}
