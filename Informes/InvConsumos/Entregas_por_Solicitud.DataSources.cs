/*
 * Supplies the SQL text and parameter values for a Stimulsoft report's data sources, and typed
 * accessors for the rows they return. The report's handler methods build each source's command in
 * one of three ways. Some put report variables into the text as quoted literals with single quotes
 * doubled. Some use fixed SELECT statements. Two bind named @ parameters from report variables and
 * constants. Each nested StiSqlSource subclass passes the same connection name and an empty
 * command to its base, and its properties read the current row by column name, so those names must
 * match the columns the matching command returns.
 */
namespace StiReports
{
    using Stimulsoft.Report.Dictionary;
    using System;
    using System.Drawing.Drawing2D;
    using System.Drawing.Printing;
    using System.Resources;
    using Stimulsoft.Base;
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Base.Localization;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Dialogs;
    using Stimulsoft.Report.Print;
    using System.Windows.Forms;
    
    
    /// <summary>
    /// Реализует типизированный отчет.
    /// </summary>
    public partial class Entregas_por_Solicitud : Stimulsoft.Report.StiReport
    {
        
        /// <summary>
        /// Builds a call to sp_Registro_Sel with the RutEmpresa report variable as its only
        /// argument, written as a quoted SQL literal. The report's ToString turns the variable into
        /// text, and each single quote is doubled so the value stays inside one literal: a value
        /// a'b is sent as 'a''b'. The text is rebuilt whenever the handler runs, so it carries the
        /// variable's value at that moment.
        /// </summary>
        public void Getsp_Registro_Sel_SqlCommand(object sender, System.EventArgs e)
        {
            this.sp_Registro_Sel.SqlCommand = ("execute sp_Registro_Sel \'" + this.ToString(RutEmpresa).Replace("\'", "\'\'") + "\'");
        }
        
        /// <summary>
        /// Gives the business-unit list an extra row (0, 'TODAS') ahead of the table rows. The
        /// first SELECT has no FROM, so that row is present even when conUnidadNegocio is empty.
        /// UNION rather than UNION ALL drops duplicate rows, so a table row identical to (0,
        /// 'TODAS') merges with it. The result's column names IdUniNeg and descripcion come from
        /// the first SELECT, and those are the names conUnidadNegocioDataSource reads.
        /// </summary>
        public void GetconUnidadNegocio_SqlCommand(object sender, System.EventArgs e)
        {
            this.conUnidadNegocio.SqlCommand = "select 0 AS IdUniNeg,\'TODAS\' AS descripcion\r\nUNION\r\nselect IdUniNeg,descripcion from conUnidadNeg" +
                "ocio";
        }
        
        /// <summary>
        /// Looks up one business unit by the UniNegocios report variable. The value is quoted with
        /// its single quotes doubled, as in Getsp_Registro_Sel_SqlCommand, so idunineg is compared
        /// against a string literal. When UniNegocios holds 0, the code of the 'TODAS' entry built
        /// in GetconUnidadNegocio_SqlCommand, the query returns a row only if the table itself
        /// holds id 0.
        /// </summary>
        public void GetDatosUnidaddeNegocio_SqlCommand(object sender, System.EventArgs e)
        {
            this.DatosUnidaddeNegocio.SqlCommand = ("select idUniNeg,descripcion from conUnidadNegocio  where idunineg=\'" + this.ToString(UniNegocios).Replace("\'", "\'\'") + "\'");
        }
        
        public void GetListaUsuarios_SqlCommand(object sender, System.EventArgs e)
        {
            this.ListaUsuarios.SqlCommand = "select \'0\' as login,\'TODOS\' as nombre from [Peldarex].[dbo].[Usuarios]\r\nunion\r\nselect login," +
                "nombre from [Peldarex].[dbo].[Usuarios]";
        }
        
        public void Getsp_invConsumos_Inf_SqlCommand(object sender, System.EventArgs e)
        {
            this.sp_invConsumos_Inf.SqlCommand = "execute sp_invConsumos_Inf \r\n@numdoci,\r\n@numdocf,\r\n@coduninegi,\r\n@coduninegf,\r\n@emisioni,\r\n@emisionf,\r\n@codbusi,\r\n@codbusf,\r\n@codfami,\r\n@codfamf,\r\n@codsubi,\r\n@codsubf,\r\n@Documento,\r\n@tipoIni,\r\n@tipoFin,\r\n@sucorigen,\r\n@sucdestino,\r\n@codigobodegainicial,\r\n@codigobodegafinal";
            // The document-number and business-unit bounds are constants. Every run therefore
            // spans 0 to 99999999999 for document numbers and 0 to 999999 for units, whatever the
            // report variables hold.
            this.sp_invConsumos_Inf.Parameters["@numdoci"].ParameterValue = 0;
            this.sp_invConsumos_Inf.Parameters["@numdocf"].ParameterValue = 99999999999;
            this.sp_invConsumos_Inf.Parameters["@coduninegi"].ParameterValue = 0;
            this.sp_invConsumos_Inf.Parameters["@coduninegf"].ParameterValue = 999999;
            // The start date is rebuilt from the current year and month with day 1. A run on the
            // 20th of a month therefore covers from the first day of that month up to the moment
            // set on the next line.
            this.sp_invConsumos_Inf.Parameters["@emisioni"].ParameterValue = Stimulsoft.Report.Dictionary.StiFunctionsDate.DateSerial(Stimulsoft.Report.Dictionary.StiFunctionsDate.Year(System.DateTime.Now), Stimulsoft.Report.Dictionary.StiFunctionsDate.Month(System.DateTime.Now), 1);
            // DateTime.Now is read when the handler runs. The upper bound is that instant, not the
            // end of the day, so entries later the same day fall outside the range.
            this.sp_invConsumos_Inf.Parameters["@emisionf"].ParameterValue = System.DateTime.Now;
            // The three code ranges pair a numeric 0 as the lower bound with the string "Z" as the
            // upper bound, and both values are passed as they are, without conversion here.
            this.sp_invConsumos_Inf.Parameters["@codbusi"].ParameterValue = 0;
            this.sp_invConsumos_Inf.Parameters["@codbusf"].ParameterValue = "Z";
            this.sp_invConsumos_Inf.Parameters["@codfami"].ParameterValue = 0;
            this.sp_invConsumos_Inf.Parameters["@codfamf"].ParameterValue = "Z";
            this.sp_invConsumos_Inf.Parameters["@codsubi"].ParameterValue = 0;
            this.sp_invConsumos_Inf.Parameters["@codsubf"].ParameterValue = "Z";
            // These seven values are read from report variables at the moment the handler runs.
            // The two warehouse bounds are the same variables GetinvBodega_SqlCommand binds, so
            // the warehouse list and this procedure use one range.
            this.sp_invConsumos_Inf.Parameters["@Documento"].ParameterValue = Documento;
            this.sp_invConsumos_Inf.Parameters["@sucorigen"].ParameterValue = sucorigen;
            this.sp_invConsumos_Inf.Parameters["@sucdestino"].ParameterValue = sucdestino;
            this.sp_invConsumos_Inf.Parameters["@tipoIni"].ParameterValue = tipoIni;
            this.sp_invConsumos_Inf.Parameters["@tipoFin"].ParameterValue = tipoFin;
            this.sp_invConsumos_Inf.Parameters["@codigobodegainicial"].ParameterValue = codigobodegainicial;
            this.sp_invConsumos_Inf.Parameters["@codigobodegafinal"].ParameterValue = codigobodegafinal;
        }
        
        /// <summary>
        /// Builds a fixed three-row list from constants alone: 0 'TODAS', 1 'VENTAS' and 2
        /// 'TRASLADO'. No table is read, so every run returns the same rows. UNION ALL skips the
        /// duplicate check, which changes nothing here because the three codes differ. The column
        /// names cod and descripcion come from the first SELECT, matching TipoTrasladoDataSource.
        /// </summary>
        public void GetTipoTraslado_SqlCommand(object sender, System.EventArgs e)
        {
            this.TipoTraslado.SqlCommand = "SELECT 0 AS cod, \'TODAS\' As descripcion\r\nUNION ALL\r\nSELECT 1 AS cod, \'VENTAS\' as descrip" +
                "cion\r\nUNION ALL\r\nSELECT 2 AS cod, \'TRASLADO\' AS descripcion";
        }
        
        /// <summary>
        /// Lists warehouses whose codbod lies in the range given by the two warehouse report
        /// variables. These are bound as named parameters instead of being written into the text.
        /// BETWEEN includes both ends, so bounds 3 and 5 return codes 3, 4 and 5, and a start
        /// greater than the end returns no rows.
        /// </summary>
        public void GetinvBodega_SqlCommand(object sender, System.EventArgs e)
        {
            this.invBodega.SqlCommand = "select codbod,nombod from invBodega where codbod BETWEEN @codigobodegainicial AND @co" +
                "digobodegafinal";
            this.invBodega.Parameters["@codigobodegainicial"].ParameterValue = codigobodegainicial;
            this.invBodega.Parameters["@codigobodegafinal"].ParameterValue = codigobodegafinal;
        }
        
        /// <summary>
        /// Gives typed access to the sp_Registro_Sel result. Each property reads the current row's
        /// column by name through the source's indexer, converts it with StiReport.ChangeType to
        /// the declared type and casts the result. The constructor passes an empty command, and the
        /// text is assigned by Getsp_Registro_Sel_SqlCommand.
        /// </summary>
        public class sp_Registro_SelDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            /// <summary>
            /// Passes the connection name shared by every source in this file, the source name
            /// twice, an empty command and fixed settings to the base.
            /// </summary>
            public sp_Registro_SelDataSource() : 
                    base("CONECCIONAPRIXUS", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30)
            {
            }
            
            /// <summary>
            /// Only the string given to the indexer decides which column is read; the property name
            /// plays no part in the lookup. That string must therefore match the column name the
            /// procedure returns.
            /// </summary>
            public virtual int idcomuna
            {
                get
                {
                    // For value types such as int, the object returned by ChangeType is unboxed by
                    // the direct cast, so it must already be of exactly the declared type.
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["idcomuna"], typeof(int), true)));
                }
            }
            
            public virtual string empresa
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["empresa"], typeof(string), true)));
                }
            }
            
            public virtual int rutemp
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["rutemp"], typeof(int), true)));
                }
            }
            
            public virtual string digemp
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["digemp"], typeof(string), true)));
                }
            }
            
            public virtual string diremp
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["diremp"], typeof(string), true)));
                }
            }
            
            public virtual int regemp
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["regemp"], typeof(int), true)));
                }
            }
            
            public virtual string ciudad
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["ciudad"], typeof(string), true)));
                }
            }
            
            public virtual string fonemp1
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["fonemp1"], typeof(string), true)));
                }
            }
            
            public virtual string faxemp1
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["faxemp1"], typeof(string), true)));
                }
            }
            
            public virtual string emaemp
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["emaemp"], typeof(string), true)));
                }
            }
            
            public virtual string giremp
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["giremp"], typeof(string), true)));
                }
            }
            
            public virtual string Comuna
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["Comuna"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// The column is converted to a byte array and returned as is; the getter does no
            /// decoding of its own.
            /// </summary>
            public virtual byte[] imagen1
            {
                get
                {
                    return ((byte[])(Stimulsoft.Report.StiReport.ChangeType(this["imagen1"], typeof(byte[]), true)));
                }
            }
            
            public virtual string codigo_postal
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["codigo_postal"], typeof(string), true)));
                }
            }
            
            public virtual int codigo_actividad
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["codigo_actividad"], typeof(int), true)));
                }
            }
            
            public virtual string nombre_rep
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nombre_rep"], typeof(string), true)));
                }
            }
            
            public virtual int rut_rep
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["rut_rep"], typeof(int), true)));
                }
            }
            
            public virtual string dv_rep
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["dv_rep"], typeof(string), true)));
                }
            }
            
            public virtual string giro
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["giro"], typeof(string), true)));
                }
            }
            
            public virtual string oficina_sii
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["oficina_sii"], typeof(string), true)));
                }
            }
            
            public virtual System.DateTime fecha_resol
            {
                get
                {
                    // DateTime columns go through the same ChangeType conversion and unboxing cast
                    // as the int getters.
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecha_resol"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual int numero_resol
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["numero_resol"], typeof(int), true)));
                }
            }
            
            public virtual string observaciones
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["observaciones"], typeof(string), true)));
                }
            }
            
            public virtual string nombre_fantasia
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nombre_fantasia"], typeof(string), true)));
                }
            }
            
            public virtual string rut_firmante
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["rut_firmante"], typeof(string), true)));
                }
            }
            
            public virtual System.DateTime fecha_resol_bol
            {
                get
                {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecha_resol_bol"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual int numero_resol_bol
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["numero_resol_bol"], typeof(int), true)));
                }
            }
            
            public virtual string nombre_Acepta
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nombre_Acepta"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Gives typed access to the business-unit list. Its column names are the aliases in the
        /// first SELECT of GetconUnidadNegocio_SqlCommand. IdUniNeg is read as int here, while
        /// DatosUnidaddeNegocioDataSource reads the same id as long.
        /// </summary>
        public class conUnidadNegocioDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public conUnidadNegocioDataSource() : 
                    base("CONECCIONAPRIXUS", "conUnidadNegocio", "conUnidadNegocio", "", true, false, 30)
            {
            }
            
            public virtual int IdUniNeg
            {
                get
                {
                    // The 'TODAS' entry carries IdUniNeg 0, so code using this value has to treat
                    // 0 as that entry and not as a table row.
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["IdUniNeg"], typeof(int), true)));
                }
            }
            
            public virtual string descripcion
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["descripcion"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Gives typed access to the single-unit lookup built from the UniNegocios variable. The
        /// query selects at most the rows whose id equals that value.
        /// </summary>
        public class DatosUnidaddeNegocioDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public DatosUnidaddeNegocioDataSource() : 
                    base("CONECCIONAPRIXUS", "DatosUnidaddeNegocio", "DatosUnidaddeNegocio", "", true, false, 30)
            {
            }
            
            public virtual long idUniNeg
            {
                get
                {
                    // The lowercase name idUniNeg matches the select list of
                    // GetDatosUnidaddeNegocio_SqlCommand, and the value is converted to long, not
                    // int.
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["idUniNeg"], typeof(long), true)));
                }
            }
            
            public virtual string descripcion
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["descripcion"], typeof(string), true)));
                }
            }
        }
        
        public class ListaUsuariosDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public ListaUsuariosDataSource() : 
                    base("CONECCIONAPRIXUS", "ListaUsuarios", "ListaUsuarios", "", true, false, 30)
            {
            }
            
            public virtual string login
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["login"], typeof(string), true)));
                }
            }
            
            public virtual string nombre
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nombre"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Gives typed access to the rows of sp_invConsumos_Inf. The parameters bound in
        /// Getsp_invConsumos_Inf_SqlCommand decide which rows appear, and these getters read them
        /// one row at a time. Every name passed to the indexer must match a column the procedure
        /// returns.
        /// </summary>
        public class sp_invConsumos_InfDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public sp_invConsumos_InfDataSource() : 
                    base("CONECCIONAPRIXUS", "sp_invConsumos_Inf", "sp_invConsumos_Inf", "", true, false, 30)
            {
            }
            
            public virtual int coddoc
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["coddoc"], typeof(int), true)));
                }
            }
            
            /// <summary>
            /// numinv is converted to long, a wider type than the int used for coddoc.
            /// </summary>
            public virtual long numinv
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["numinv"], typeof(long), true)));
                }
            }
            
            public virtual System.DateTime fecdoc
            {
                get
                {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecdoc"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual string codbus
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["codbus"], typeof(string), true)));
                }
            }
            
            public virtual string nomart
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomart"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// Columns declared as decimal are converted to decimal before the cast, so their
            /// fractional digits are kept exactly rather than rounded through a floating-point
            /// type.
            /// </summary>
            public virtual decimal preuni
            {
                get
                {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["preuni"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal pretot
            {
                get
                {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["pretot"], typeof(decimal), true)));
                }
            }
            
            public virtual int codcen
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["codcen"], typeof(int), true)));
                }
            }
            
            public virtual string descripcion
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["descripcion"], typeof(string), true)));
                }
            }
            
            public virtual string nomuni
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomuni"], typeof(string), true)));
                }
            }
            
            public virtual string codsub
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["codsub"], typeof(string), true)));
                }
            }
            
            public virtual string nomsub
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomsub"], typeof(string), true)));
                }
            }
            
            public virtual string codfam
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["codfam"], typeof(string), true)));
                }
            }
            
            public virtual string nomfam
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomfam"], typeof(string), true)));
                }
            }
            
            public virtual decimal cantidad
            {
                get
                {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["cantidad"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal costo
            {
                get
                {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["costo"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal costototal
            {
                get
                {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["costototal"], typeof(decimal), true)));
                }
            }
            
            public virtual int item
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["item"], typeof(int), true)));
                }
            }
            
            public virtual string nombre_item
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nombre_item"], typeof(string), true)));
                }
            }
            
            public virtual int motivo
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["motivo"], typeof(int), true)));
                }
            }
            
            /// <summary>
            /// The destination and origin columns are read separately as int and string getters;
            /// nothing here ties each code to its name.
            /// </summary>
            public virtual int codsuc_destino
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["codsuc_destino"], typeof(int), true)));
                }
            }
            
            public virtual string nomsuc_destino
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomsuc_destino"], typeof(string), true)));
                }
            }
            
            public virtual int codsuc_origen
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["codsuc_origen"], typeof(int), true)));
                }
            }
            
            public virtual string nomsuc_origen
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomsuc_origen"], typeof(string), true)));
                }
            }
            
            public virtual string abruni
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["abruni"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Gives typed access to the constant list from GetTipoTraslado_SqlCommand. cod is read as
        /// int, matching the integer literals 0, 1 and 2 in that query.
        /// </summary>
        public class TipoTrasladoDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public TipoTrasladoDataSource() : 
                    base("CONECCIONAPRIXUS", "TipoTraslado", "TipoTraslado", "", true, false, 30)
            {
            }
            
            public virtual int cod
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["cod"], typeof(int), true)));
                }
            }
            
            public virtual string descripcion
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["descripcion"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Gives typed access to the warehouse range query. The rows present depend on the same two
        /// report variables that are bound for sp_invConsumos_Inf.
        /// </summary>
        public class invBodegaDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public invBodegaDataSource() : 
                    base("CONECCIONAPRIXUS", "invBodega", "invBodega", "", true, false, 30)
            {
            }
            
            public virtual long codbod
            {
                get
                {
                    // codbod is converted to long; the query compares it against the two bound
                    // warehouse bounds.
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["codbod"], typeof(long), true)));
                }
            }
            
            public virtual string nombod
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nombod"], typeof(string), true)));
                }
            }
        }
    }
}
