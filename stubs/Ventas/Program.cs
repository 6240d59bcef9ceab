// Stand-in for the sales program "Ventas y Distribucion", as far as the inventory program talks to
// it: it listens on the named pipe "Ventas y Distribucion - <rut>" and answers a request line
// "OPEN@INV@coddoc@grudoc@codsii@numinv@numinvfin" with two lines: "OK" and the document it opened
// from venEncabezado ("OPEN@grudoc@coddoc@numinv@rutcte@total", or "NOEXISTE@grudoc@coddoc@numinv").
// Runs under Mono: its pipe is the Unix socket <tmp>/CoreFxPipe_<name>, as Mono's client expects.
// The client first lists "\\.\pipe\", which Mono with MONO_IOMAP=all reads as the folder /pipe, so
// this program also puts a link named after the pipe there while it listens.
// Usage: mono Ventas.exe <rut> "<connection string>"
using System;
using System.Data.SqlClient;
using System.Globalization;
using System.IO;
using System.IO.Pipes;
using System.Runtime.InteropServices;

namespace Ventas
{
    static class Program
    {
        [DllImport("libc", SetLastError = true)]
        static extern int symlink(string target, string linkpath);

        static int Main(string[] args)
        {
            if (args.Length < 2) { Console.Error.WriteLine("usage: Ventas.exe <rut> <connection string>"); return 2; }
            string name = "Ventas y Distribucion - " + args[0].Trim(), conexion = args[1];
            string marca = Path.Combine("/pipe", name);
            Directory.CreateDirectory("/pipe");
            File.Delete(marca);
            Console.CancelKeyPress += (s, e) => File.Delete(marca);
            AppDomain.CurrentDomain.ProcessExit += (s, e) => File.Delete(marca);
            Console.WriteLine("listening on pipe " + name);
            while (true)
            {
                using (var pipe = new NamedPipeServerStream(name, PipeDirection.InOut, 1))
                {
                    if (!File.Exists(marca)) symlink(Path.Combine(Path.GetTempPath(), "CoreFxPipe_" + name), marca);
                    pipe.WaitForConnection();
                    try
                    {
                        var r = new StreamReader(pipe);
                        var w = new StreamWriter(pipe) { AutoFlush = true };
                        string linea = r.ReadLine() ?? "";
                        w.WriteLine("OK");
                        w.WriteLine(Responder(linea, conexion));
                    }
                    catch (Exception ex) { Console.Error.WriteLine(ex.Message); }
                }
            }
        }

        /// <summary>Answer to one request line (the second line sent back).</summary>
        static string Responder(string linea, string conexion)
        {
            var p = linea.Split('@');
            if (p.Length < 6 || p[0] != "OPEN") return "ERROR@" + linea;
            using (var cn = new SqlConnection(conexion))
            using (var cmd = new SqlCommand("SELECT rutcte, total FROM venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv", cn))
            {
                cmd.Parameters.AddWithValue("@grudoc", int.Parse(p[3]));
                cmd.Parameters.AddWithValue("@coddoc", int.Parse(p[2]));
                cmd.Parameters.AddWithValue("@numinv", long.Parse(p[5]));
                cn.Open();
                using (var rd = cmd.ExecuteReader())
                {
                    string doc = p[3] + "@" + p[2] + "@" + p[5];
                    string res = rd.Read() ? "OPEN@" + doc + "@" + rd[0] + "@" + Convert.ToDecimal(rd[1]).ToString("0", CultureInfo.InvariantCulture) : "NOEXISTE@" + doc;
                    Console.WriteLine(linea + " -> " + res);
                    return res;
                }
            }
        }
    }
}
