using System.Data;

namespace Reports
{
    /// <summary>
    /// Stock de Componentes (Informe 16, filtered in FrmStockComponentes): the articles marked as
    /// composite (compuesto) in the code, family and subfamily ranges, each with its stock summed over
    /// the warehouses. A code double-clicked opens its Auxiliar de Existencia.
    /// </summary>
    public class Stock_Componentes : InformeSimple
    {
        public Stock_Componentes() : base("Stock por Articulo", "Informe Stock Componentes", "sp_invStock_Componentes",
            "execute sp_invStock_Componentes @codbusini, @codbusfin, @codfamini, @codfamfin, @codsubini, @codsubfin")
        {
            foreach (var r in new[] { "codbus", "codfam", "codsub" })
            {
                Variable("@" + r + "ini", typeof(string), "");
                Variable("@" + r + "fin", typeof(string), "ZZZZZZZZZZZZZZZZZZZZ");
                foreach (var p in new[] { "@" + r + "ini", "@" + r + "fin" }) Parametro(p, SqlDbType.VarChar, () => this[p]);
            }
            Enlace(Columna("codbus", "Código", 3), () => Datos["codbus"], "Doble click: Auxiliar de Existencia");
            Columna("nomart", "Descripción", 8.6);
            Columna("abruni", "U.M.", 1.6);
            Columna("codfam", "Familia", 1.8);
            Columna("codsub", "Subfamilia", 1.8);
            Columna("saltot", "Stock", 2.8, Numero);
        }
    }
}
