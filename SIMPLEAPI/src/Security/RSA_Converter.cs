using System;
using System.Security.Cryptography;
using System.Text.RegularExpressions;

namespace RSA_Handler
{
    /// <summary>
    /// An RSA private key that signs a hash given its algorithm by name ("SHA1") or OID. Mono's
    /// provider takes only an OID, so a name is mapped to its OID first.
    /// </summary>
    public sealed class ClaveRSA
    {
        readonly RSACryptoServiceProvider rsa;
        internal ClaveRSA(RSACryptoServiceProvider rsa) { this.rsa = rsa; }
        public byte[] SignHash(byte[] hash, string algoritmo) => rsa.SignHash(hash, CryptoConfig.MapNameToOID(algoritmo) ?? algoritmo);
    }

    /// <summary>Builds an RSA signer from a PEM private key.</summary>
    public static class RSA_Converter
    {
        /// <summary>
        /// Reads a PEM private key: PKCS#1 ("BEGIN RSA PRIVATE KEY", as the RSASK of an SII CAF) or
        /// unencrypted PKCS#8 ("BEGIN PRIVATE KEY"). The returned key signs with PKCS#1 v1.5,
        /// so equal inputs give equal signatures. A malformed key throws.
        /// </summary>
        public static ClaveRSA CrearRSA_DesdePEM(string pem)
        {
            byte[] der = Convert.FromBase64String(Regex.Replace(pem, "-----[^-]*-----", ""));
            var lector = new LectorDer(der);
            lector.Entrar(0x30);
            lector.Leer(0x02);                      // version
            if (lector.Siguiente == 0x30)           // PKCS#8: AlgorithmIdentifier, then the PKCS#1 key in an OCTET STRING
            {
                lector.Leer(0x30);
                lector = new LectorDer(lector.Leer(0x04));
                lector.Entrar(0x30);
                lector.Leer(0x02);
            }
            byte[] n = lector.Entero(), e = lector.Entero(), d = lector.Entero(), p = lector.Entero(),
                   q = lector.Entero(), dp = lector.Entero(), dq = lector.Entero(), qi = lector.Entero();
            int k = n.Length, h = (k + 1) / 2;
            var rsa = new RSACryptoServiceProvider();
            rsa.ImportParameters(new RSAParameters
            {
                Modulus = n, Exponent = e, D = Ajustar(d, k), P = Ajustar(p, h), Q = Ajustar(q, h),
                DP = Ajustar(dp, h), DQ = Ajustar(dq, h), InverseQ = Ajustar(qi, h)
            });
            return new ClaveRSA(rsa);
        }

        // Left-pads a big-endian number with zeros to the length the provider expects.
        static byte[] Ajustar(byte[] v, int largo)
        {
            if (v.Length >= largo) return v;
            var r = new byte[largo];
            Buffer.BlockCopy(v, 0, r, largo - v.Length, v.Length);
            return r;
        }

        /// <summary>Minimal DER reader: definite lengths, the tags a private key uses.</summary>
        sealed class LectorDer
        {
            readonly byte[] datos;
            int pos;
            public LectorDer(byte[] datos) { this.datos = datos; }
            public int Siguiente => pos < datos.Length ? datos[pos] : -1;

            int Cabecera(byte tag)
            {
                if (Siguiente != tag) throw new CryptographicException("Clave PEM no válida.");
                pos++;
                int largo = datos[pos++];
                if (largo > 0x80)
                {
                    int bytes = largo & 0x7F;
                    for (largo = 0; bytes > 0; bytes--) largo = (largo << 8) | datos[pos++];
                }
                if (largo < 0 || pos + largo > datos.Length) throw new CryptographicException("Clave PEM no válida.");
                return largo;
            }

            /// <summary>Steps into a constructed element (its content follows).</summary>
            public void Entrar(byte tag) { Cabecera(tag); }

            /// <summary>Returns the content of the next element and skips past it.</summary>
            public byte[] Leer(byte tag)
            {
                int largo = Cabecera(tag);
                var r = new byte[largo];
                Buffer.BlockCopy(datos, pos, r, 0, largo);
                pos += largo;
                return r;
            }

            /// <summary>Reads an INTEGER as unsigned big-endian bytes (sign byte removed).</summary>
            public byte[] Entero()
            {
                byte[] v = Leer(0x02);
                int i = 0;
                while (i < v.Length - 1 && v[i] == 0) i++;
                if (i == 0) return v;
                var r = new byte[v.Length - i];
                Buffer.BlockCopy(v, i, r, 0, r.Length);
                return r;
            }
        }
    }
}
