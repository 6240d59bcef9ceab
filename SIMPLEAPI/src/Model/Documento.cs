/*
 * Plain data classes holding one DTE. A Documento owns an Encabezado (identification, issuer,
 * receiver, transport and totals) and lists of lines, discounts or surcharges, references and
 * commissions. Nothing here checks or recomputes a value, so totals and line amounts stay as the
 * template gave them. Unset members keep the C# defaults: null for strings and lists, 0 for
 * numbers and enums, and DateTime.MinValue for dates. The example program reads the four header
 * parts it prints and Detalles without null checks, so those must be set before it runs.
 */
using System;
using System.Collections.Generic;
using ChileSystems.DTE.Engine.Enum;

// The DTE (electronic tax document) model the template parser fills: only the members it sets.
namespace ChileSystems.DTE.Engine.Documento
{
    public class Documento
    {
        public string Id { get; set; }
        public Encabezado Encabezado { get; set; }
        /// <summary>
        /// Program iterates this list without a null check and uses Detalles[0].Nombre as the TED's
        /// first item when the list has any line, so the list must exist even for a document with
        /// no lines.
        /// </summary>
        public List<Detalle> Detalles { get; set; }
        public List<DescuentosRecargos> DescuentosRecargos { get; set; }
        public List<Referencia> Referencias { get; set; }
        public List<ComisionRecargo> Comisiones { get; set; }
    }

    public class Encabezado
    {
        public IdentificacionDTE IdentificacionDTE { get; set; }
        public Emisor Emisor { get; set; }
        public Receptor Receptor { get; set; }
        /// <summary>
        /// Program never reads this, so it may stay null for a document without transport data.
        /// </summary>
        public Transporte Transporte { get; set; }
        public Totales Totales { get; set; }
    }

    public class IdentificacionDTE
    {
        public TipoDTE.DTEType TipoDTE { get; set; }
        public int Folio { get; set; }
        public DateTime FechaEmision { get; set; }
        public int IndicadorNoRebaja { get; set; }
        public TipoDespacho.TipoDespachoEnum TipoDespacho { get; set; }
        public TipoTraslado.TipoTrasladoEnum TipoTraslado { get; set; }
        public IndicadorServicio.IndicadorServicioEnum IndicadorServicio { get; set; }
        public FormaPago.FormaPagoEnum FormaPago { get; set; }
        /// <summary>
        /// A DateTime value cannot be null, so a document without a due date keeps
        /// DateTime.MinValue, which Program prints as 0001-01-01.
        /// </summary>
        public DateTime FechaVencimiento { get; set; }
    }

    public class Emisor
    {
        /// <summary>
        /// Program copies this into the TED's RE element as it is, with no trimming or XML
        /// escaping, unlike the receiver's name.
        /// </summary>
        public string Rut { get; set; }
        public string RazonSocial { get; set; }
        public string Giro { get; set; }
        public string ActividadEconomica { get; set; }
        public string Sucursal { get; set; }
        public int CodigoSucursal { get; set; }
        public string DireccionOrigen { get; set; }
        public string ComunaOrigen { get; set; }
        public string CiudadOrigen { get; set; }
        public string CodigoVendedor { get; set; }
    }

    public class Receptor
    {
        public string Rut { get; set; }
        public string CodigoInterno { get; set; }
        /// <summary>
        /// Goes into the TED's RSR element trimmed, cut to 40 characters and XML-escaped, so a
        /// 55-character name keeps only its first 40 characters there; the console line prints the
        /// name whole.
        /// </summary>
        public string RazonSocial { get; set; }
        public string Giro { get; set; }
        public string Contacto { get; set; }
        public string CorreoElectronico { get; set; }
        public string Direccion { get; set; }
        public string Comuna { get; set; }
        public string Ciudad { get; set; }
    }

    public class Transporte
    {
        public string Patente { get; set; }
        public string RutTransportista { get; set; }
        public string DireccionDestino { get; set; }
        public string ComunaDestino { get; set; }
        public string CiudadDestino { get; set; }
    }

    public class Totales
    {
        public int MontoNeto { get; set; }
        public int MontoExento { get; set; }
        /// <summary>
        /// Holds a percentage, not a fraction: Program prints it followed by %, so 19 shows as
        /// (19%).
        /// </summary>
        public double TasaIVA { get; set; }
        public int IVA { get; set; }
        public List<ImpuestosRetenciones> ImpuestosRetenciones { get; set; }
        public int IVANoRetenido { get; set; }
        public int CreditoEmpresasConstructoras { get; set; }
        /// <summary>
        /// Nothing checks this against MontoNeto + MontoExento + IVA, and Program stamps the stored
        /// value into the TED's MNT element.
        /// </summary>
        public int MontoTotal { get; set; }
        public int MontoNoFacturable { get; set; }
    }

    public class ImpuestosRetenciones
    {
        public TipoImpuesto.TipoImpuestoEnum TipoImpuesto { get; set; }
        public double TasaImpuesto { get; set; }
        public int MontoImpuesto { get; set; }
    }

    public class Detalle
    {
        public int NumeroLinea { get; set; }
        public List<CodigoItem> CodigosItem { get; set; }
        public IndicadorFacturacionExencion.IndicadorFacturacionExencionEnum IndicadorExento { get; set; }
        /// <summary>
        /// Only the first line's name enters the TED, as IT1, trimmed and cut to 40 characters;
        /// with no lines, IT1 is empty.
        /// </summary>
        public string Nombre { get; set; }
        public string Descripcion { get; set; }
        public double Cantidad { get; set; }
        public string UnidadMedida { get; set; }
        public double Precio { get; set; }
        public double DescuentoPorcentaje { get; set; }
        public int Descuento { get; set; }
        public double RecargoPorcentaje { get; set; }
        public int Recargo { get; set; }
        public List<TipoImpuesto.TipoImpuestoEnum> CodigoImpuestoAdicional { get; set; }
        /// <summary>
        /// Stored, not derived: nothing multiplies Cantidad by Precio. Program's "x ... =" line
        /// therefore shows whatever the template gave, so 2 x 1500 = 3000 appears only when
        /// MontoItem is 3000.
        /// </summary>
        public int MontoItem { get; set; }
    }

    public class CodigoItem
    {
        public string TipoCodigo { get; set; }
        public string ValorCodigo { get; set; }
    }

    public class DescuentosRecargos
    {
        public int Numero { get; set; }
        public TipoMovimiento.TipoMovimientoEnum TipoMovimiento { get; set; }
        public string Descripcion { get; set; }
        /// <summary>
        /// An unset TipoValor is NotSet, the 0 member, so a code 0 cast in and a missing value give
        /// the same result.
        /// </summary>
        public ExpresionDinero.ExpresionDineroEnum TipoValor { get; set; }
        public double Valor { get; set; }
        public IndicadorExento.IndicadorExentoEnum IndicadorExento { get; set; }
    }

    public class Referencia
    {
        public int Numero { get; set; }
        public string TipoDocumento { get; set; }
        public int IndicadorGlobal { get; set; }
        public string FolioReferencia { get; set; }
        public string RutReferencia { get; set; }
        public DateTime FechaDocumentoReferencia { get; set; }
        public TipoReferencia.TipoReferenciaEnum CodigoReferencia { get; set; }
        public string RazonReferencia { get; set; }
    }

    public class ComisionRecargo
    {
        public int Numero { get; set; }
        public TipoRecargoComision.TipoRecargoComisionEnum TipoMovimiento { get; set; }
        public string Glosa { get; set; }
        public int ValorNeto { get; set; }
        public int ValorExento { get; set; }
        public int IVA { get; set; }
    }
}

// Code lists of the DTE. Values are the numeric codes of the template, cast in; only the two
// lists the parser names by value list their members.
namespace ChileSystems.DTE.Engine.Enum
{
    /// <summary>
    /// These enums have no members, but any int still casts in and ToString gives its digits, so
    /// (TipoDTE.DTEType)33 prints 33.
    /// </summary>
    public static class TipoDTE { public enum DTEType { } }
    public static class TipoDespacho { public enum TipoDespachoEnum { } }
    public static class TipoTraslado { public enum TipoTrasladoEnum { } }
    public static class IndicadorServicio { public enum IndicadorServicioEnum { } }
    public static class FormaPago { public enum FormaPagoEnum { } }
    public static class TipoImpuesto { public enum TipoImpuestoEnum { } }
    public static class IndicadorFacturacionExencion { public enum IndicadorFacturacionExencionEnum { } }
    public static class IndicadorExento { public enum IndicadorExentoEnum { } }
    public static class TipoReferencia { public enum TipoReferenciaEnum { } }
    public static class TipoRecargoComision { public enum TipoRecargoComisionEnum { } }
    /// <summary>
    /// NotSet is 0, the default of an unset field, so codes 1 and 2 cast in become Descuento and
    /// Recargo.
    /// </summary>
    public static class TipoMovimiento { public enum TipoMovimientoEnum { NotSet, Descuento, Recargo } }
    public static class ExpresionDinero { public enum ExpresionDineroEnum { NotSet, Pesos, Porcentaje } }
}
