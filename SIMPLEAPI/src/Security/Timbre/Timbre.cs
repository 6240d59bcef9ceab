/*
 * Signs text with RSA over its SHA-1 hash, reading the key from a PEM string through
 * RSA_Converter, and returns the signature as Base64. Timbrar signs, then passes its result to
 * VerificarTimbre, which repeats every step and compares strings.
 */
using System;
using System.Security.Cryptography;
using System.Text;
using System.Web;

namespace SIMPLE_API.Security.Timbre
{
    public static class Timbre
    {
        static bool verbose = false;
        public static string Timbrar(string text, string privateKey)
        {
            // Characters that ISO-8859-1 cannot represent become a replacement byte, so the hash
            // depends on this exact encoding.
            var encoding = Encoding.GetEncoding("ISO-8859-1");
            byte[] encodedText = encoding.GetBytes(text);
            var sha1acbr = new SHA1CryptoServiceProvider();
            byte[] sha = sha1acbr.ComputeHash(encodedText);
            var rsa = RSA_Handler.RSA_Converter.CrearRSA_DesdePEM(privateKey);
            var signedBytes = rsa.SignHash(sha, "SHA1");
            var signedString = Convert.ToBase64String(signedBytes);
            // A mismatch makes Timbrar return an empty string instead of throwing.
            if (VerificarTimbre(text, privateKey, signedString))
                return signedString;
            return "";
        }
        public static bool VerificarTimbre(string text, string privateKey,string resultado)
        {
            var encoding = Encoding.GetEncoding("ISO-8859-1");
            byte[] encodedText = encoding.GetBytes(text);
            var sha1acbr = new SHA1CryptoServiceProvider();
            byte[] sha = sha1acbr.ComputeHash(encodedText);
            var rsa = RSA_Handler.RSA_Converter.CrearRSA_DesdePEM(privateKey);
            var signedBytes = rsa.SignHash(sha, "SHA1");
            var signedString = Convert.ToBase64String(signedBytes);
            // The comparison is ordinal and case-sensitive, and a null resultado throws
            // NullReferenceException.
            return resultado.Equals(signedString);            
        }
    }
}
