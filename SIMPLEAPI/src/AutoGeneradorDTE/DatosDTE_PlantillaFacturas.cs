/*
 * Turns one text template into a DTE Documento from the ChileSystems engine. The input uses '~'
 * between sections, '}' between lines inside a section, '|' between fields, and ';' for several
 * taxes packed into one field. The constructor splits the sections, checks the rough shape and
 * derives the document Id from the type code and folio. ObtenerDocumento then rebuilds the header,
 * detail lines, global discount or charge, references and commissions, each from its own section
 * (indexes 0 to 4). Each builder catches any parsing exception and throws ErrorCargarDocumento
 * instead; ConstruirDetalles returns an empty list when nothing is kept, while the later optional
 * builders return null.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ChileSystems.DTE.Engine;
using ChileSystems.DTE.Engine.Documento;
using ChileSystems.DTE.Engine.Enum;
using SIMPLE_API.AutoGeneradorDTE.Excepciones;

namespace SIMPLE_API.AutoGeneradorDTE
{
    /// <summary>
    /// Keeps the split sections between construction and ObtenerDocumento. The constructor only
    /// validates the shape and computes the Id; all field parsing waits until ObtenerDocumento is
    /// called.
    /// </summary>
    class DatosDTE_PlantillaFacturas
    {
        /// <summary>
        /// Prefix letter plus folio, for example "A_1234"; assigned once in the constructor and
        /// copied into every Documento built.
        /// </summary>
        string idDocumento;
        /// <summary>
        /// Sections by index: 0 header, 1 detail lines, 2 discount or charge, 3 references, 4
        /// commissions. Any sections after index 4 are never read.
        /// </summary>
        string[] datos;
        /// <summary>
        /// Replaced on every ObtenerDocumento call, so it only ever holds the most recently built
        /// document.
        /// </summary>
        Documento miDocumento;

        /// <summary>
        /// Convierte la cadena datos en un objeto Documento para la DTE, construye algunos valores necesarios de
        /// inmediato.
        /// </summary>
        /// <param name="datos"></param>
        public DatosDTE_PlantillaFacturas(string datos)
        {
            //crea un arreglo a partir de datos separados por ~ en el string de entrada.
            this.datos = datos.Trim().Split('~');

            // Splits the whole header section on '|' without first splitting on '}'. Pieces from
            // all header lines count toward the length check below, and where two lines meet, the
            // last field of one line and the first field of the next stay joined in a single
            // piece. Only indexes 0 and 1 are used here, and both lie on the identification line.
            string[] encabezado = this.datos[0].Split('|');   //obtiene la primera division + documento (Encabezado)

            // Verificar que no falten límites de una linea en la plantilla
            if (this.datos.Length < 5)
            {
                // String.Split always returns at least one element, so reading datos[0] above
                // cannot fail. Input with fewer than five '~'-separated sections stops here.
                throw new ErrorCargarDocumento("Error al cargar los datos crudos del DTE <DatosDTE_PlantillaFacturas.DatosDTE_PlantillaFacturas>");
            }

            //Verifica que no falten columnas en la linea del encabezado
            if (encabezado.Length < 10)
            {
                // Counts pipe-separated pieces across the whole header section, so this check only
                // rejects very short headers. It does not check each line.
                throw new ErrorCargarDocumento("Error al cargar el numero de folio en  <DatosDTE_PlantillaFacturas.DatosDTE_PlantillaFacturas>");
            }

            // Obtiene el número de folio para definir el tipo de DTE
            if (!Int32.TryParse(encabezado[1], out int folio))
            {
                // A folio that is not numeric is rejected here, before any other field is parsed.
                throw new ErrorCargarDocumento("Error al cargar el numero de folio en  <DatosDTE_PlantillaFacturas.DatosDTE_PlantillaFacturas>");
            }

            // The trimmed type code picks the prefix. "60" or "61" with folio 1234 gives "C_1234",
            // "55" or "56" gives "D_1234", and any other code, such as "33", gives "A_1234".
            switch (encabezado[0].Trim())
            {
                case "60":
                case "61":
                    idDocumento = "C_" + folio.ToString();
                    break;
                case "55":
                case "56":
                    idDocumento = "D_" + folio.ToString();
                    break;
                default:
                    idDocumento = "A_" + folio.ToString();
                    break;
            }
        }


        /// <summary>
        /// Devuelve el documento
        /// </summary>
        /// <returns></returns>
        public Documento ObtenerDocumento()
        {
            // Builds a new Documento and re-parses every section on each call, so repeated calls
            // return separate objects.
            miDocumento = new Documento();
            miDocumento.Id = idDocumento;
            // The header is built first, so a header error is thrown before the other sections are
            // read. Each builder reads only its own section, so this order does not change the
            // data produced.
            miDocumento.Encabezado = ConstruirEncabezado();
            miDocumento.Detalles = ConstruirDetalles();
            miDocumento.DescuentosRecargos = ConstruirDescuentosRecargos();
            miDocumento.Referencias = ConstruirReferencias();
            miDocumento.Comisiones = ConstruirComisiones();

            return miDocumento;
        }

        /// <summary>
        /// Construye el encabezado del documento
        /// </summary>
        /// <returns></returns>
        private Encabezado ConstruirEncabezado()
        {
            Encabezado encabezado = new Encabezado();
            IdentificacionDTE identificacion = new IdentificacionDTE();
            Emisor emisor = new Emisor();
            Receptor receptor = new Receptor();
            Transporte transporte = new Transporte();
            Totales totales = new Totales();

            try
            {
                // Uppercasing the whole section means every text field, including the e-mail
                // address, comes out in upper case. A header with fewer than five '}'-separated
                // lines throws IndexOutOfRange, which the catch below reports as a header error.
                string[] lineas = datos[0].Trim().ToUpper().Split('}');
                string[] lineaIdentificacion = lineas[0].Trim().Split('|');
                string[] lineaEmisor = lineas[1].Trim().Split('|');
                string[] lineaReceptor = lineas[2].Trim().Split('|');
                string[] lineaTransporte = lineas[3].Trim().Split('|');
                string[] lineaTotales = lineas[4].Trim().Split('|');

                //identificación del documento
                identificacion.TipoDTE = (TipoDTE.DTEType)Convert.ToInt16(lineaIdentificacion[0]);
                // The type, the folio and the issue date are parsed strictly with Convert and
                // DateTime.Parse, so empty or malformed text throws here. The remaining
                // identification fields go through ConStr.
                identificacion.Folio = Convert.ToInt32(lineaIdentificacion[1]);
                // DateTime.Parse uses the current culture, so the date text must follow the format
                // the running process expects.
                identificacion.FechaEmision = DateTime.Parse(lineaIdentificacion[2]);
                identificacion.IndicadorNoRebaja = lineaIdentificacion[3].ConStr<Int16>();
                identificacion.TipoDespacho = (TipoDespacho.TipoDespachoEnum)lineaIdentificacion[4].ConStr<Int16>();
                identificacion.TipoTraslado = (TipoTraslado.TipoTrasladoEnum)lineaIdentificacion[5].ConStr<Int16>();
                identificacion.IndicadorServicio = (IndicadorServicio.IndicadorServicioEnum)lineaIdentificacion[6].ConStr<Int16>();
                identificacion.FormaPago = (FormaPago.FormaPagoEnum)lineaIdentificacion[7].ConStr<Int16>();
                identificacion.FechaVencimiento = lineaIdentificacion[8].ConStr<DateTime>();

                //emisor
                emisor.Rut = lineaEmisor[0];
                emisor.RazonSocial = lineaEmisor[1];
                emisor.Giro = lineaEmisor[2];
                emisor.ActividadEconomica = lineaEmisor[3];
                emisor.Sucursal = lineaEmisor[4];
                emisor.CodigoSucursal = lineaEmisor[5].ConStr<int>();
                emisor.DireccionOrigen = lineaEmisor[6];
                emisor.ComunaOrigen = lineaEmisor[7];
                emisor.CiudadOrigen = lineaEmisor[8];
                // Index 9 is the last field read, so the issuer line needs at least 10 fields. A
                // shorter line throws and is reported as a header error.
                emisor.CodigoVendedor = lineaEmisor[9];

                //receptor
                receptor.Rut = lineaReceptor[0];
                receptor.CodigoInterno = lineaReceptor[1];
                receptor.RazonSocial = lineaReceptor[2];
                receptor.Giro = lineaReceptor[3];
                receptor.Contacto = lineaReceptor[4];
                receptor.CorreoElectronico = lineaReceptor[5];
                receptor.Direccion = lineaReceptor[6];
                receptor.Comuna = lineaReceptor[7];
                // The receiver line needs at least 9 fields.
                receptor.Ciudad = lineaReceptor[8];

                //transporte
                transporte.Patente = lineaTransporte[0];
                transporte.RutTransportista = lineaTransporte[1];
                transporte.DireccionDestino = lineaTransporte[2];
                transporte.ComunaDestino = lineaTransporte[3];
                // Even when no transport is wanted, this line still needs 5 pipe fields, for
                // example "||||". An empty line splits into a single field and makes the reads
                // above throw.
                transporte.CiudadDestino = lineaTransporte[4];

                //totales
                totales.MontoNeto = lineaTotales[0].ConStr<int>();
                totales.MontoExento = lineaTotales[1].ConStr<int>();
                totales.TasaIVA = lineaTotales[2].ConStr<double>();
                totales.IVA = lineaTotales[3].ConStr<int>();
                // Fields 4 to 12 are the tax slots read by ListaImpuestosRetenciones, and fields
                // 13 to 16 follow them. The totals line therefore needs 17 fields even when ';'
                // lists are used.
                totales.ImpuestosRetenciones = ListaImpuestosRetenciones(lineaTotales);
                totales.IVANoRetenido = lineaTotales[13].ConStr<int>();
                totales.CreditoEmpresasConstructoras = lineaTotales[14].ConStr<int>();
                totales.MontoTotal = lineaTotales[15].ConStr<int>();
                totales.MontoNoFacturable = lineaTotales[16].ConStr<int>();

                encabezado.IdentificacionDTE = identificacion;
                encabezado.Emisor = emisor;
                encabezado.Receptor = receptor;
                // Transport data is attached only when a plate number is present; otherwise the
                // parsed destination fields are dropped.
                if (!string.IsNullOrEmpty(transporte.Patente)) encabezado.Transporte = transporte;
                encabezado.Totales = totales;
            }
            catch (Exception)
            {
                // Any exception, including index errors from short lines, is replaced by this
                // message, and the original exception is not passed on as an inner exception.
                throw new ErrorCargarDocumento("Error al cargar el encabezado en <DatosDTE_PlantillaFacturas.ConstruirEncabezado>");
            }

            return encabezado;
        }

        /// <summary>
        /// Construye la lista de impuestos y retenciones a partir de la linea de totales
        /// </summary>
        /// <param name="Linea4"></param>
        /// <returns></returns>
        private List<ImpuestosRetenciones> ListaImpuestosRetenciones(string[] Linea4)
        {
            // Stays null unless at least one tax is added, so the header's ImpuestosRetenciones
            // becomes null rather than an empty list.
            List<ImpuestosRetenciones> lista = null;

            // The format is chosen by field 4. If it contains ';', fields 4, 5 and 6 are parallel
            // lists and fields 7 to 12 are ignored. If not, there are three fixed slots of type,
            // rate and amount.
            if (Linea4[4].Contains(";"))
            {
                //varios impuestos separados por ;
                string[] tipos = Linea4[4].Split(';');
                string[] tasas = Linea4[5].Split(';');
                string[] montos = Linea4[6].Split(';');

                // Only complete triples are used. For example, tipos "15;17;", tasas "19;10" and
                // montos "100;50;0" give min(3, 2, 3) = 2 taxes. At most 20 taxes are kept.
                int cantidad = Math.Min(tipos.Length, Math.Min(tasas.Length, montos.Length));
                cantidad = Math.Min(cantidad, 20);

                for (int i = 0; i < cantidad; i++)
                {
                    // Skips placeholder entries, such as "0" or the empty element left by a
                    // trailing ';'. Skipped entries still use up their position in the three
                    // lists.
                    if (tipos[i].Trim() != "0" && !string.IsNullOrEmpty(tipos[i].Trim()))
                    {
                        if (lista == null)
                        {
                            lista = new List<ImpuestosRetenciones>();
                        }

                        ImpuestosRetenciones impuesto = new ImpuestosRetenciones();
                        impuesto.TipoImpuesto = (TipoImpuesto.TipoImpuestoEnum)tipos[i].ConStr<Int16>();
                        impuesto.TasaImpuesto = tasas[i].ConStr<double>();
                        impuesto.MontoImpuesto = montos[i].ConStr<int>();
                        lista.Add(impuesto);
                    }
                }
            }
            else
            {
                // First fixed slot, fields 4 to 6. Only a type of exactly "0" after trimming marks
                // a slot as unused.
                if (Linea4[4].Trim() != "0")
                {
                    if (lista == null)
                    {
                        lista = new List<ImpuestosRetenciones>();
                    }

                    ImpuestosRetenciones impuesto1 = new ImpuestosRetenciones();
                    impuesto1.TipoImpuesto = (TipoImpuesto.TipoImpuestoEnum)Linea4[4].ConStr<Int16>();
                    impuesto1.TasaImpuesto = Linea4[5].ConStr<double>();
                    impuesto1.MontoImpuesto = Linea4[6].ConStr<int>();
                    lista.Add(impuesto1);
                }

                // Second fixed slot, fields 7 to 9.
                if (Linea4[7].Trim() != "0")
                {
                    if (lista == null)
                    {
                        lista = new List<ImpuestosRetenciones>();
                    }

                    ImpuestosRetenciones impuesto2 = new ImpuestosRetenciones();
                    impuesto2.TipoImpuesto = (TipoImpuesto.TipoImpuestoEnum)Linea4[7].ConStr<Int16>();
                    impuesto2.TasaImpuesto = Linea4[8].ConStr<double>();
                    impuesto2.MontoImpuesto = Linea4[9].ConStr<int>();
                    lista.Add(impuesto2);
                }

                // Third fixed slot, fields 10 to 12.
                if (Linea4[10].Trim() != "0")
                {
                    if (lista == null)
                    {
                        lista = new List<ImpuestosRetenciones>();
                    }

                    ImpuestosRetenciones impuesto3 = new ImpuestosRetenciones();
                    impuesto3.TipoImpuesto = (TipoImpuesto.TipoImpuestoEnum)Linea4[10].ConStr<Int16>();
                    impuesto3.TasaImpuesto = Linea4[11].ConStr<double>();
                    impuesto3.MontoImpuesto = Linea4[12].ConStr<int>();
                    lista.Add(impuesto3);
                }
            }

            return lista;
        }

        /// <summary>
        /// Construye la lista de detalles
        /// </summary>
        /// <returns></returns>
        private List<Detalle> ConstruirDetalles()
        {
            //inicializa la lista
            List<Detalle> lista = new List<Detalle>();
            // Counts only the lines that are kept, so line numbers run 1, 2, 3 with no gaps even
            // when short lines are skipped.
            int numero = 1;

            try
            {
                // Each '}'-separated line in section 1 is one item.
                string[] detalles = datos[1].Trim().ToUpper().Split('}');

                foreach (string linea in detalles)
                {
                    string[] campos = linea.Trim().Split('|');

                    //Verifica que no falten campos en la linea del detalle
                    if (campos.Length < 14)
                    {
                        // Short lines, such as the empty piece after a trailing '}', are dropped
                        // silently and do not use up a line number.
                        continue;
                    }

                    Detalle d = new Detalle();   //inicializa el elemento de la lista
                    d.NumeroLinea = numero;
                    // Fields 0 to 3 hold up to two item-code pairs.
                    d.CodigosItem = ListaItem(campos);
                    d.IndicadorExento = (IndicadorFacturacionExencion.IndicadorFacturacionExencionEnum)campos[4].ConStr<Int16>();
                    d.Nombre = campos[5].DefStr("DESCRITO EN GLOSA");
                    d.Descripcion = campos[6];
                    d.Cantidad = campos[7].ConStr<double>();
                    d.UnidadMedida = campos[8];
                    d.Precio = campos[9].ConStr<double>();
                    d.DescuentoPorcentaje = campos[10].ConStr<double>();
                    d.Descuento = campos[11].ConStr<int>();
                    d.RecargoPorcentaje = campos[12].ConStr<double>();
                    d.Recargo = campos[13].ConStr<int>();

                    // Fields 14 and 15 are read here, so a kept line must have at least 16 fields;
                    // otherwise the catch below reports the index error as a detail error.
                    if (campos[14].ConStr<Int16>() != 0)
                    {
                        // Each detail line carries at most one additional tax code.
                        d.CodigoImpuestoAdicional = new List<TipoImpuesto.TipoImpuestoEnum>();
                        d.CodigoImpuestoAdicional.Add((TipoImpuesto.TipoImpuestoEnum)campos[14].ConStr<Int16>());
                    }

                    d.MontoItem = campos[15].ConStr<int>();

                    lista.Add(d);

                    numero++;
                }
            }
            catch (Exception)
            {
                throw new ErrorCargarDocumento("Error al cargar detalles en <DatosDTE_PlantillaFacturas.ConstruirDetalles>");
            }

            // Unlike the other optional builders, this one returns an empty list, not null, when
            // no line is kept.
            return lista;
        }

        /// <summary>
        /// Construye la lista de códigos del item a partir de la linea de detalle
        /// </summary>
        /// <param name="linea"></param>
        /// <returns></returns>
        private List<CodigoItem> ListaItem(string[] linea)
        {
            // Stays null when neither code type is filled in.
            List<CodigoItem> lista = null;

            // A pair is added when its type field is not blank. The value is taken as is, even if
            // it is empty.
            if (!string.IsNullOrEmpty(linea[0].Trim()))
            {
                if (lista == null)
                {
                    lista = new List<CodigoItem>();
                }

                CodigoItem codigo1 = new CodigoItem();
                codigo1.TipoCodigo = linea[0].ToUpper();
                codigo1.ValorCodigo = linea[1].ToUpper();
                lista.Add(codigo1);
            }

            // Second pair, using fields 2 and 3.
            if (!string.IsNullOrEmpty(linea[2].Trim()))
            {
                if (lista == null)
                {
                    lista = new List<CodigoItem>();
                }

                CodigoItem codigo2 = new CodigoItem();
                codigo2.TipoCodigo = linea[2].ToUpper();
                codigo2.ValorCodigo = linea[3].ToUpper();
                lista.Add(codigo2);
            }

            return lista;
        }

        /// <summary>
        /// Construye la lista de descuentos y recargos
        /// </summary>
        /// <returns></returns>
        private List<DescuentosRecargos> ConstruirDescuentosRecargos()
        {
            //Inicializa la lista
            List<DescuentosRecargos> lista = null;

            try
            {
                // This section is split only on '|', not on '}', so it holds a single global
                // discount or charge.
                string[] descuentos_recargos = datos[2].Trim().ToUpper().Split('|');

                // An empty first field means there is no discount or charge, and the method
                // returns null.
                if (!string.IsNullOrEmpty(descuentos_recargos[0].Trim()))
                {
                    DescuentosRecargos dr = new DescuentosRecargos(); //inicializa el elemento de la lista

                    dr.Numero = 1; //el numero de descuentosrecargos es 1
                    // The section was uppercased above, so "d" and "r" are accepted too. A value
                    // with trailing spaces does not match and gives NotSet.
                    dr.TipoMovimiento = ObtenerTipoMovimiento(descuentos_recargos[0]);
                    dr.Descripcion = descuentos_recargos[1];
                    dr.TipoValor = ObtenerTipoValor(descuentos_recargos[2]);
                    dr.Valor = descuentos_recargos[3].ConStr<double>();
                    dr.IndicadorExento = (IndicadorExento.IndicadorExentoEnum)descuentos_recargos[4].ConStr<Int16>();

                    lista = new List<DescuentosRecargos>(); //inicializa la lista para no tener una excepción
                    lista.Add(dr);
                }
            }
            catch (Exception)
            {

                throw new ErrorCargarDocumento("Error al cargar descuentos y recargos en <DatosDTE_PlantillaFacturas.ConstruirDescuentosRecargos>");
            }

            return lista;
        }

        private TipoMovimiento.TipoMovimientoEnum ObtenerTipoMovimiento(string simbolo)
        {
            TipoMovimiento.TipoMovimientoEnum resultado;

            // The comparison is exact and case-sensitive. Any other text, including an empty
            // string, gives NotSet without throwing.
            switch (simbolo)
            {
                case "D":
                    resultado = TipoMovimiento.TipoMovimientoEnum.Descuento;
                    break;
                case "R":
                    resultado = TipoMovimiento.TipoMovimientoEnum.Recargo;
                    break;
                default:
                    resultado = TipoMovimiento.TipoMovimientoEnum.NotSet;
                    break;
            }

            return resultado;
        }

        private ExpresionDinero.ExpresionDineroEnum ObtenerTipoValor(string simbolo)
        {
            ExpresionDinero.ExpresionDineroEnum resultado;

            // "$" gives Pesos and "%" gives Porcentaje. Anything else falls back to NotSet instead
            // of raising an error.
            switch (simbolo)
            {
                case "$":
                    resultado = ExpresionDinero.ExpresionDineroEnum.Pesos;
                    break;
                case "%":
                    resultado = ExpresionDinero.ExpresionDineroEnum.Porcentaje;
                    break;
                default:
                    resultado = ExpresionDinero.ExpresionDineroEnum.NotSet;
                    break;
            }

            return resultado;
        }

        /// <summary>
        /// Construye la lista de referencias
        /// </summary>
        /// <returns></returns>
        private List<Referencia> ConstruirReferencias()
        {
            //inicializa la lista
            List<Referencia> lista = null;

            try
            {
                int numero = 1;
                // Each '}'-separated line in section 3 is one reference.
                string[] referencias = datos[3].Trim().ToUpper().Split('}');

                foreach (string linea in referencias)
                {
                    string[] campos = linea.Trim().Split('|');

                    //Verifica que no falten campos en la linea del encabezado
                    if (campos.Length < 7)
                    {
                        // Lines with fewer than 7 fields are skipped.
                        continue;
                    }

                    if (string.IsNullOrEmpty(campos[0].Trim()))
                    {
                        // A line with a blank document type is skipped without using up a
                        // reference number.
                        continue;
                    }

                    // The list is created on the first kept line, so the method returns null when
                    // no reference is kept.
                    if (numero == 1)
                    {
                        lista = new List<Referencia>(); //inicializa la lista
                    }

                    Referencia r = new Referencia();   //inicializa el elemento de la lista
                    r.Numero = numero;
                    // Keeps only the first three characters; for example "ABCDE" becomes "ABC".
                    if (campos[0].ToString().Length > 3) campos[0] = campos[0].ToString().Substring(0, 3);
                    r.TipoDocumento = campos[0].ToString(); //campo[0] debería ser TAGs como "HES" (Hija Electrónica de Servicios)
                    r.IndicadorGlobal = campos[1].ConStr<int>();
                    // The folio and RUT are stored as text, without any conversion.
                    r.FolioReferencia = campos[2];
                    r.RutReferencia = campos[3];
                    r.FechaDocumentoReferencia = campos[4].ConStr<DateTime>();
                    r.CodigoReferencia = (TipoReferencia.TipoReferenciaEnum)campos[5].ConStr<Int16>();
                    r.RazonReferencia = campos[6];

                    lista.Add(r);

                    numero++;
                }
            }
            catch (Exception)
            {
                throw new ErrorCargarDocumento("Error al cargar referencias en <DatosDTE_PlantillaFacturas.ConstruirReferencias>");
            }

            return lista;
        }

        /// <summary>
        /// Construye la lista de comisiones
        /// </summary>
        /// <returns></returns>
        private List<ComisionRecargo> ConstruirComisiones()
        {
            //inicializa la lista
            List<ComisionRecargo> lista = null;

            try
            {
                int numero = 1;
                // Each '}'-separated line in section 4 is one commission or charge.
                string[] comisiones = datos[4].Trim().ToUpper().Split('}');

                foreach (string linea in comisiones)
                {
                    string[] campos = linea.Trim().Split('|');

                    //Verificar que no falten campos en la linea del encabezado
                    if (campos.Length < 5)
                    {
                        // Lines with fewer than 5 fields are skipped.
                        continue;
                    }

                    if (string.IsNullOrEmpty(campos[0].Trim()))
                    {
                        continue;
                    }

                    if (numero == 1)
                    {
                        lista = new List<ComisionRecargo>(); //inicializa la lista
                    }

                    ComisionRecargo com = new ComisionRecargo(); //inicializa el elemento en la lista
                    com.Numero = numero;
                    // The movement type here is a numeric code, not the "D"/"R" symbols used in
                    // the discount section.
                    com.TipoMovimiento = (TipoRecargoComision.TipoRecargoComisionEnum)campos[0].ConStr<Int16>();
                    com.Glosa = campos[1];
                    com.ValorNeto = campos[2].ConStr<Int32>();
                    com.ValorExento = campos[3].ConStr<Int32>();
                    com.IVA = campos[4].ConStr<Int32>();

                    lista.Add(com);

                    numero++;
                }
            }
            catch (Exception)
            {
                throw new ErrorCargarDocumento("Error al cargar comisiones en <DatosDTE_PlantillaFacturas.ConstruirComisiones>");
            }
            // Null when no line was kept, because the list is created only on the first kept line.
            return lista;
        }
    }
}
