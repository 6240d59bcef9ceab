using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using Stimulsoft.Report;

namespace Parts.Tests
{
    /// <summary>
    /// Loads a report part the way Inventario.exe does (bin/Informes/&lt;name&gt;.dll) and points it
    /// at the SQL Server stand-in that .ci/run starts (port in SQLSERVER_PORT).
    /// </summary>
    static class Informes
    {
        public static readonly string Empresa = "PELDAREX_76123456";

        public static string Conexion(string catalogo = null)
        {
            var puerto = Environment.GetEnvironmentVariable("SQLSERVER_PORT") ?? "1433";
            return "Data Source=127.0.0.1," + puerto + ";Initial Catalog=" + (catalogo ?? Empresa) +
                   ";User ID=sa;Password=inventario";
        }

        public static void Ejecutar(string sql)
        {
            using (var cnx = new SqlConnection(Conexion()))
            using (var cmd = new SqlCommand(sql, cnx))
            {
                cnx.Open();
                cmd.ExecuteNonQuery();
            }
        }

        public static StiReport Cargar(string nombre)
        {
            // If no folder up to the root holds Enterprise.sln, GetDirectoryName returns null and
            // Path.Combine throws, so the loop stops with an exception instead of running on.
            var dir = AppDomain.CurrentDomain.BaseDirectory;
            while (!File.Exists(Path.Combine(dir, "Enterprise.sln"))) dir = Path.GetDirectoryName(dir);
            var report = StiReport.GetReportFromAssembly(Path.Combine(dir, "bin", "Informes", nombre + ".dll"), true);
            ((Stimulsoft.Report.Dictionary.StiSqlDatabase)report.Dictionary.Databases[0]).ConnectionString = Conexion();
            // The report indexer sets a public field or property named RutEmpresa on the report
            // class if there is one; otherwise it sets the dictionary variable of that name, and
            // failing both it keeps an extra value.
            report["RutEmpresa"] = "76123456";
            return report;
        }

        /// <summary>Every rendered text of the report, page after page.</summary>
        public static string[] Textos(StiReport report)
        {
            report.Render();
            return report.RenderedPages.SelectMany(p => p.Components.OfType<Stimulsoft.Report.Components.StiText>())
                .Select(t => t.TextValue ?? "").ToArray();
        }
    }
}
