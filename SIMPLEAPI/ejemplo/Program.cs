using System;
using System.IO;
using System.Security;
using System.Text;
using ChileSystems.DTE.Engine.Documento;
using SIMPLE_API.AutoGeneradorDTE;
using SIMPLE_API.AutoGeneradorDTE.Excepciones;

namespace SIMPLE_API.Ejemplo
{
    /// <summary>
    /// Usage: Ejemplo.exe &lt;template&gt; &lt;key.pem&gt;. Builds the document of a DTE template,
    /// prints what it read, stamps the TED data (DD) with the private key and checks the stamp.
    /// A template the parser refuses prints its message and exits with 1.
    /// </summary>
    static class Program
    {
        static int Main(string[] args)
        {
            if (args.Length != 2)
            {
                Console.Error.WriteLine("Uso: Ejemplo.exe <plantilla> <clave.pem>");
                return 2;
            }

            Documento documento;
            try
            {
                documento = new DatosDTE_PlantillaFacturas(Leer(args[0])).ObtenerDocumento();
            }
            catch (ErrorCargarDocumento ex)
            {
                Console.Error.WriteLine(ex.Message);
                return 1;
            }

            var id = documento.Encabezado.IdentificacionDTE;
            var emisor = documento.Encabezado.Emisor;
            var receptor = documento.Encabezado.Receptor;
            var totales = documento.Encabezado.Totales;
            Console.WriteLine("Documento {0}: tipo {1}, folio {2}, emisión {3:yyyy-MM-dd}, vencimiento {4:yyyy-MM-dd}",
                documento.Id, (int)id.TipoDTE, id.Folio, id.FechaEmision, id.FechaVencimiento);
            Console.WriteLine("Emisor:   {0} {1}", emisor.Rut, emisor.RazonSocial);
            Console.WriteLine("Receptor: {0} {1}", receptor.Rut, receptor.RazonSocial);
            Console.WriteLine("Totales:  neto {0}, exento {1}, IVA {2} ({3}%), total {4}",
                totales.MontoNeto, totales.MontoExento, totales.IVA, totales.TasaIVA, totales.MontoTotal);
            foreach (Detalle d in documento.Detalles)
                Console.WriteLine("Línea {0}: {1} | {2} {3} x {4} = {5}", d.NumeroLinea, d.Nombre, d.Cantidad, d.UnidadMedida, d.Precio, d.MontoItem);

            // The TED data: issuer, type, folio, date, receiver, total and first item, as the SII
            // stamp carries them.
            string primerItem = documento.Detalles.Count > 0 ? documento.Detalles[0].Nombre : "";
            string ted = "<DD><RE>" + emisor.Rut + "</RE><TD>" + (int)id.TipoDTE + "</TD><F>" + id.Folio + "</F>"
                + "<FE>" + id.FechaEmision.ToString("yyyy-MM-dd") + "</FE><RR>" + receptor.Rut + "</RR>"
                + "<RSR>" + Texto(receptor.RazonSocial) + "</RSR><MNT>" + totales.MontoTotal + "</MNT>"
                + "<IT1>" + Texto(primerItem) + "</IT1><TSTED>" + DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss") + "</TSTED></DD>";
            string clave = File.ReadAllText(args[1]);
            string timbre = SIMPLE_API.Security.Timbre.Timbre.Timbrar(ted, clave);
            Console.WriteLine("TED:      " + ted);
            Console.WriteLine("Timbre:   " + timbre);
            Console.WriteLine("Verifica: " + (SIMPLE_API.Security.Timbre.Timbre.VerificarTimbre(ted, clave, timbre) ? "sí" : "no"));
            return 0;
        }

        // The program writes its templates in ISO-8859-1; a file that is not valid UTF-8 is read so.
        static string Leer(string ruta)
        {
            byte[] bytes = File.ReadAllBytes(ruta);
            try
            {
                return new UTF8Encoding(false, true).GetString(bytes);
            }
            catch (DecoderFallbackException)
            {
                return Encoding.GetEncoding("ISO-8859-1").GetString(bytes);
            }
        }

        // Trimmed, cut to the 40 characters the TED allows and escaped for XML.
        static string Texto(string valor)
        {
            valor = (valor ?? "").Trim();
            return SecurityElement.Escape(valor.Length > 40 ? valor.Substring(0, 40) : valor);
        }
    }
}
