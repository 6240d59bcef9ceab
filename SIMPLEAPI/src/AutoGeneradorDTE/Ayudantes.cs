using System;
using System.Globalization;

namespace SIMPLE_API.AutoGeneradorDTE.Excepciones
{
    /// <summary>Raised when a DTE template cannot be turned into a document; the message names the failing section.</summary>
    public class ErrorCargarDocumento : Exception
    {
        public ErrorCargarDocumento(string mensaje) : base(mensaje) { }
    }
}

namespace SIMPLE_API.AutoGeneradorDTE
{
    /// <summary>Conversions of template fields.</summary>
    internal static class ExtensionesCadena
    {
        /// <summary>
        /// Converts a field to T with the invariant culture ("19.5", "2024-03-15"). A blank field
        /// is an optional value left out and gives default(T); a field that does not convert throws.
        /// </summary>
        public static T ConStr<T>(this string valor)
        {
            if (string.IsNullOrWhiteSpace(valor)) return default(T);
            return (T)Convert.ChangeType(valor.Trim(), typeof(T), CultureInfo.InvariantCulture);
        }

        /// <summary>Returns the field, or porDefecto when the field is blank.</summary>
        public static string DefStr(this string valor, string porDefecto)
        {
            return string.IsNullOrWhiteSpace(valor) ? porDefecto : valor;
        }
    }
}
