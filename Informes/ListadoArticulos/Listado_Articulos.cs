using System.Data;

namespace Reports
{
    /// <summary>Listado de Articulos (Listado 1, from the article master): every article with its family, price and stock.</summary>
    public class Listado_Articulos : InformeSimple
    {
        public Listado_Articulos() : base("Listado de Articulos", "Listado de Articulos", "sp_invListado_Articulos",
            "execute sp_invListado_Articulos @codfami, @codfamf, @codsubi, @codsubf")
        {
            // "*" leaves that side of the range open.
            foreach (var p in new[] { "@codfami", "@codfamf", "@codsubi", "@codsubf" }) Parametro(p, SqlDbType.VarChar, () => "*");
            Columna("codbus", "Código", 3);
            Columna("nomart", "Descripción", 6.6);
            Columna("abruni", "U.M.", 1.4);
            Columna("nomfam", "Familia", 3);
            Columna("precio", "Precio", 2.8, Numero);
            Columna("stogen", "Stock", 2.8, Numero);
        }
    }
}
