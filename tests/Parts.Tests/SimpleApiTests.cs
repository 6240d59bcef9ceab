/*
 * Exercises two parts of the library: the RSA stamp (Timbre) that signs and verifies a text, and
 * the template parser that turns a delimited string into a Documento. The stamp tests make two
 * 1024-bit keys once and write them as PEM with a small DER encoder (Pem, Entero, Tlv), in both
 * PKCS#1 and PKCS#8 form. The parser tests build templates from pipe-delimited constants through
 * Plantilla and load them with Cargar. They then check the Id prefix, defaults for blank fields,
 * rejection of short input and the two ways tax fields are read.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using ChileSystems.DTE.Engine.Documento;
using SIMPLE_API.AutoGeneradorDTE;
using SIMPLE_API.AutoGeneradorDTE.Excepciones;
using SIMPLE_API.Security.Timbre;
using Xunit;

namespace Parts.Tests
{
    public class SimpleApiTests
    {
        // ---- Timbre -------------------------------------------------------------------------
        static readonly RSAParameters ClaveA = NuevaClave(), ClaveB = NuevaClave();
        /// <summary>
        /// The Ñ and accented letters make the text encoding matter, because the manual check below
        /// hashes this text as ISO-8859-1 bytes.
        /// </summary>
        const string Texto = "<DD><RE>76123456-7</RE><TD>33</TD><F>1234</F><RSR>PEÑALOLÉN ÑANDÚ</RSR></DD>";

        [Fact]
        public void Stamp_verifies_with_its_key_and_the_public_key()
        {
            string pem = Pem(ClaveA, false);
            string timbre = Timbre.Timbrar(Texto, pem);
            Assert.NotEqual("", timbre);
            Assert.True(Timbre.VerificarTimbre(Texto, pem, timbre));
            // The same key in PKCS#8 form must give the identical stamp, which holds because RSA
            // PKCS#1 v1.5 signatures are deterministic.
            Assert.Equal(timbre, Timbre.Timbrar(Texto, Pem(ClaveA, true)));   // same key as PKCS#8
            using (var publica = new RSACryptoServiceProvider())
            {
                // Importing only Modulus and Exponent gives a public-only key, so the stamp must
                // verify without any private parts.
                publica.ImportParameters(new RSAParameters { Modulus = ClaveA.Modulus, Exponent = ClaveA.Exponent });
                // The stamp is expected to be a base64 RSA signature over the SHA-1 of the
                // ISO-8859-1 bytes of the text.
                byte[] sha = SHA1.Create().ComputeHash(Encoding.GetEncoding("ISO-8859-1").GetBytes(Texto));
                Assert.True(publica.VerifyHash(sha, CryptoConfig.MapNameToOID("SHA1"), Convert.FromBase64String(timbre)));
            }
        }

        [Fact]
        public void Stamp_of_another_key_does_not_verify()
        {
            string timbreB = Timbre.Timbrar(Texto, Pem(ClaveB, false));
            Assert.NotEqual("", timbreB);
            Assert.False(Timbre.VerificarTimbre(Texto, Pem(ClaveA, false), timbreB));
            // One appended space changes the hash, so even the signing key's PEM must reject the
            // stamp.
            Assert.False(Timbre.VerificarTimbre(Texto + " ", Pem(ClaveB, false), timbreB));
        }

        static RSAParameters NuevaClave()
        {
            // ExportParameters(true) includes D, P, Q and the CRT values that Pem writes out.
            using (var rsa = new RSACryptoServiceProvider(1024)) return rsa.ExportParameters(true);
        }

        // PKCS#1 RSAPrivateKey, or that key wrapped in PKCS#8, as PEM.
        static string Pem(RSAParameters k, bool pkcs8)
        {
            // A single zero byte is emptied by SkipWhile and then gets one zero back, giving 02 01
            // 00: the version 0 that opens both key sequences.
            byte[] cero = Entero(new byte[] { 0 });
            // Fields follow the RSAPrivateKey order: version, modulus, public exponent, private
            // exponent, the two primes, the two CRT exponents and the coefficient.
            byte[] der = Tlv(0x30, cero, Entero(k.Modulus), Entero(k.Exponent), Entero(k.D), Entero(k.P), Entero(k.Q),
                             Entero(k.DP), Entero(k.DQ), Entero(k.InverseQ));
            string etiqueta = "RSA PRIVATE KEY";
            if (pkcs8)
            {
                byte[] rsaEncryption = { 0x06, 0x09, 0x2A, 0x86, 0x48, 0x86, 0xF7, 0x0D, 0x01, 0x01, 0x01, 0x05, 0x00 };
                // PKCS#8 wraps a version, the algorithm identifier sequence, and the whole PKCS#1
                // DER as an OCTET STRING (tag 0x04).
                der = Tlv(0x30, cero, Tlv(0x30, rsaEncryption), Tlv(0x04, der));
                etiqueta = "PRIVATE KEY";
            }
            // InsertLineBreaks splits the base64 into lines of 76 characters.
            return "-----BEGIN " + etiqueta + "-----\n" + Convert.ToBase64String(der, Base64FormattingOptions.InsertLineBreaks)
                   + "\n-----END " + etiqueta + "-----\n";
        }

        static byte[] Entero(byte[] v)
        {
            // Leading zeros are stripped, then one zero is put back when the value is empty or its
            // top bit is set, since DER integers are signed. For example, a modulus starting 0xC3
            // gets a 0x00 prefix.
            var b = v.SkipWhile(x => x == 0).ToList();
            if (b.Count == 0 || b[0] >= 0x80) b.Insert(0, 0);
            return Tlv(0x02, b.ToArray());
        }

        static byte[] Tlv(byte tag, params byte[][] partes)
        {
            byte[] v = partes.SelectMany(p => p).ToArray();
            var r = new List<byte> { tag };
            // Lengths below 128 use one byte. Otherwise the length is 0x81 plus one byte, or 0x82
            // plus two big-endian bytes. For example, a 129-byte modulus integer gets the header
            // 02 81 81.
            if (v.Length < 0x80) r.Add((byte)v.Length);
            else if (v.Length < 0x100) r.AddRange(new byte[] { 0x81, (byte)v.Length });
            else r.AddRange(new byte[] { 0x82, (byte)(v.Length >> 8), (byte)v.Length });
            r.AddRange(v);
            return r.ToArray();
        }

        // ---- Template parser ----------------------------------------------------------------
        const string Emisor = "76123456-7|Empresa SpA|Ventas|523930|Casa Matriz|1|Calle 1|Santiago|Santiago|V1";
        const string Receptor = "11111111-1|C1|Cliente Ltda|Giro|Juan|j@x.cl|Av 2|Providencia|Santiago";
        const string Detalle = "COD|A1|||0||Desc|2|UN|500|0|0|0|0|0|1000";   // blank name
        const string SinImpuestos = "0|0|0|0|0|0|0|0|0";

        /// <summary>
        /// The header parts are joined by '}' with the tax fields spliced into the totals after the
        /// IVA amount. The header is then joined by '~' with the detail and three empty sections,
        /// giving five sections.
        /// </summary>
        static string Plantilla(string tipo = "33", string folio = "1234", string impuestos = SinImpuestos, string detalle = Detalle)
        {
            string encabezado = string.Join("}", tipo + "|" + folio + "|2024-03-15|||||1|", Emisor, Receptor, "||||",
                                            "1000|0|19|190|" + impuestos + "|0|0|1190|0");
            return string.Join("~", encabezado, detalle, "", "", "");
        }

        /// <summary>
        /// The constructor and ObtenerDocumento can each throw, so a test must pick the call where
        /// a given fault shows up.
        /// </summary>
        static Documento Cargar(string plantilla) => new DatosDTE_PlantillaFacturas(plantilla).ObtenerDocumento();

        static List<ImpuestosRetenciones> Impuestos(string campos) =>
            Cargar(Plantilla(impuestos: campos)).Encabezado.Totales.ImpuestosRetenciones;

        /// <summary>
        /// Types 60 and 61 give the prefix C, 55 and 56 give D, and other types such as 33 and 52
        /// give A, each followed by an underscore and the folio.
        /// </summary>
        [Theory]
        [InlineData("60", "C_1234")]
        [InlineData("61", "C_1234")]
        [InlineData("55", "D_1234")]
        [InlineData("56", "D_1234")]
        [InlineData("33", "A_1234")]
        [InlineData("52", "A_1234")]
        public void Id_prefix_follows_the_type_code(string tipo, string id)
        {
            var doc = Cargar(Plantilla(tipo));
            Assert.Equal(id, doc.Id);
            Assert.Equal(int.Parse(tipo), (int)doc.Encabezado.IdentificacionDTE.TipoDTE);
        }

        [Fact]
        public void Template_fills_the_document_and_blank_fields_take_defaults()
        {
            var doc = Cargar(Plantilla());
            var id = doc.Encabezado.IdentificacionDTE;
            Assert.Equal(1234, id.Folio);
            Assert.Equal(new DateTime(2024, 3, 15), id.FechaEmision);
            // An empty due date stays default(DateTime), empty optional sections stay null, and
            // the company name comes back upper-cased.
            Assert.Equal(default(DateTime), id.FechaVencimiento);
            Assert.Equal("EMPRESA SPA", doc.Encabezado.Emisor.RazonSocial);
            Assert.Equal(19.0, doc.Encabezado.Totales.TasaIVA);
            Assert.Equal(1190, doc.Encabezado.Totales.MontoTotal);
            Assert.Null(doc.Encabezado.Transporte);
            Assert.Null(doc.Encabezado.Totales.ImpuestosRetenciones);
            var d = Assert.Single(doc.Detalles);
            // A blank item name is replaced by this fixed text.
            Assert.Equal("DESCRITO EN GLOSA", d.Nombre);
            Assert.Equal(2.0, d.Cantidad);
            Assert.Equal(1000, d.MontoItem);
            Assert.Equal("A1", Assert.Single(d.CodigosItem).ValorCodigo);
            Assert.Null(doc.DescuentosRecargos);
            Assert.Null(doc.Referencias);
            Assert.Null(doc.Comisiones);
        }

        [Fact]
        public void Too_few_sections_or_header_fields_are_refused()
        {
            // The constructor refuses four sections, a header of six fields, and a non-numeric
            // folio.
            Assert.Throws<ErrorCargarDocumento>(() => new DatosDTE_PlantillaFacturas("33|1|2|3|4|5|6|7|8|9~~~"));
            Assert.Throws<ErrorCargarDocumento>(() => new DatosDTE_PlantillaFacturas("33|1234|2024-03-15|||~~~~"));
            Assert.Throws<ErrorCargarDocumento>(() => new DatosDTE_PlantillaFacturas(Plantilla(folio: "X1")));
            // A header lacking the receiver and totals passes the constructor but fails in
            // ObtenerDocumento. Likewise, a detail row of 14 fields instead of 16 gets a message
            // naming the details.
            var e = Assert.Throws<ErrorCargarDocumento>(() => Cargar("33|1234|2024-03-15|||||1|}" + Emisor + "~~~~"));
            Assert.Contains("encabezado", e.Message);
            e = Assert.Throws<ErrorCargarDocumento>(() => Cargar(Plantilla(detalle: "COD|A1|||0|N|D|2|UN|500|0|0|0|0")));
            Assert.Contains("detalles", e.Message);
        }

        [Fact]
        public void Tax_list_mode_reads_parallel_lists_up_to_the_shortest()
        {
            // When a field holds ';', the first three fields are read as lists of type, rate and
            // amount paired by index. Here the two-entry rate list caps the result.
            var l = Impuestos("15;17;18|19;10|100;200;300|x|x|x|x|x|x");   // fields 7-12 ignored
            Assert.Equal(new[] { 15, 17 }, l.Select(i => (int)i.TipoImpuesto));
            Assert.Equal(new[] { 19.0, 10.0 }, l.Select(i => i.TasaImpuesto));
            Assert.Equal(new[] { 100, 200 }, l.Select(i => i.MontoImpuesto));
        }

        [Fact]
        public void Tax_list_mode_skips_zero_and_blank_types_and_stops_at_20()
        {
            // A type of 0 or blank drops the rate and amount at the same index, which leaves the
            // amounts 20 and 40. A list of 25 entries is cut to 20, and when no entry survives the
            // list is null.
            var l = Impuestos("0;15; ;18|1;2;3;4|10;20;30;40|0|0|0|0|0|0");
            Assert.Equal(new[] { 15, 18 }, l.Select(i => (int)i.TipoImpuesto));
            Assert.Equal(new[] { 20, 40 }, l.Select(i => i.MontoImpuesto));
            string veinticinco = string.Join(";", Enumerable.Repeat("15", 25));
            Assert.Equal(20, Impuestos(veinticinco + "|" + veinticinco + "|" + veinticinco + "|0|0|0|0|0|0").Count);
            Assert.Null(Impuestos("0;0|19;19|1;1|0|0|0|0|0|0"));
        }

        [Fact]
        public void Tax_single_mode_reads_three_slots_and_leaves_out_type_0()
        {
            // Without ';', the nine fields form three type, rate and amount slots, and the middle
            // slot is dropped because its type is 0.
            var l = Impuestos("14|19|100|0|5|50|27|10|30");
            Assert.Equal(new[] { 14, 27 }, l.Select(i => (int)i.TipoImpuesto));
            Assert.Equal(new[] { 100, 30 }, l.Select(i => i.MontoImpuesto));
            Assert.Null(Impuestos(SinImpuestos));
            var blanco = Assert.Single(Impuestos("|5|10|0|0|0|0|0|0"));       // a blank type is still converted
            Assert.Equal(0, (int)blanco.TipoImpuesto);
            Assert.Equal(5.0, blanco.TasaImpuesto);
        }
    }
}
