/*
 * Builds the SQL text for each data source of a report and exposes each result row through typed
 * properties. Each Get..._SqlCommand method writes one source's SqlCommand from report variables
 * such as RutEmpresa, codsuc, analisis, unineg, FecIni and FecFin, so it has to run before that
 * source is queried. The conCtacte, priSucursales, venVendedores, ConAnalisis and ConUnidadNegocio
 * queries union a code-0 "all" row with the real rows. datosfiltro then maps the chosen analysis
 * and business-unit codes back to their descriptions. The nested StiSqlSource classes all use the
 * CONECCIONAPRIXUS connection and read columns of the current row by name.
 */
using System;
namespace StiReports
{
    
    
    public partial class Report : Stimulsoft.Report.StiReport
    {
        
        /// <summary>
        /// Sends RutEmpresa as the single argument of sp_Registro_Sel, and the resulting rows are
        /// read through sp_Registro_SelDataSource.
        /// </summary>
        public void Getsp_Registro_Sel_SqlCommand(object sender, System.EventArgs e)
        {
            // ToString turns RutEmpresa into text first, so even a numeric value is sent inside
            // quotes. Doubling each single quote keeps the value within one T-SQL string literal:
            // a value AB'C becomes 'AB''C'.
            this.sp_Registro_Sel.SqlCommand = ("execute sp_Registro_Sel \'" + this.ToString(this.RutEmpresa).Replace("\'", "\'\'") + "\'");
        }
        
        public void GetDatosSucursal_SqlCommand(object sender, System.EventArgs e)
        {
            // codsuc is inserted as bare text with no quotes, so the filter compares it as a
            // number. For example, codsuc 3 gives "where codsuc = 3". The 0 offered as "(TODAS)"
            // by priSucursales matches only a stored branch whose code is 0.
            this.DatosSucursal.SqlCommand = ("select codsuc,nomsuc from priSucursales where codsuc = " + this.ToString(this.codsuc));
        }
        
        public void GetconCtacte_SqlCommand(object sender, System.EventArgs e)
        {
            this.conCtacte.SqlCommand = "SELECT 0 AS rutcte,\'(TODOS)\' AS nomcte\r\nUNION\r\nSELECT  DISTINCT   conCtacte.rutcte, LTRIM(conCtacte.n" +
                "omcte) as nomcte\r\n\tFROM         conCtacte INNER JOIN\r\n\tcotNotaPedido ON conCtacte.rutcte =" +
                " cotNotaPedido.cliente\r\nORDER BY nomcte\r\n";
        }
        
        public void GetpriSucursales_SqlCommand(object sender, System.EventArgs e)
        {
            // Follows the same pattern for branches, labeled '(TODAS)'. With no ORDER BY, the row
            // order, including where the synthetic row lands, is left to the server.
            this.priSucursales.SqlCommand = "SELECT 0 AS codsuc,\'(TODAS)\' as nomsuc \r\nUNION\r\n\tselect codsuc,nomsuc from priSucursales";
        }
        
        public void GetvenVendedores_SqlCommand(object sender, System.EventArgs e)
        {
            this.venVendedores.SqlCommand = "SELECT 0 as codven, \'(TODOS)\' as nomven\r\nUNION\r\nselect codven,nomven from venVendedores";
        }
        
        public void GetConAnalisis_SqlCommand(object sender, System.EventArgs e)
        {
            // The 'TODAS' branch selects FROM conAnalisis, so it yields one copy per table row,
            // which UNION collapses to one. If conAnalisis is empty, the list has no 'TODAS' row.
            // Only the second branch keeps tipoanalisis 1, the same filter datosfiltro uses when
            // naming the chosen code.
            this.ConAnalisis.SqlCommand = "SELECT 0 as [codigoAnalisis]  ,\'TODAS\' AS [descripcion] FROM [conAnalisis] \r\nUNION\r\nSELECT [cod" +
                "igoAnalisis]  ,[descripcion] FROM [conAnalisis] WHERE tipoanalisis=1\r\n";
        }
        
        public void GetConUnidadNegocio_SqlCommand(object sender, System.EventArgs e)
        {
            this.ConUnidadNegocio.SqlCommand = "SELECT 0 as [idUniNeg]  ,\'TODOS\' AS [descripcion] \r\nUNION\r\nSELECT [idUniNeg]  ,[descripcio" +
                "n] FROM [conUnidadNegocio] ";
        }
        
        public void Getdatosfiltro_SqlCommand(object sender, System.EventArgs e)
        {
            this.datosfiltro.SqlCommand = (("SELECT COALESCE((SELECT descripcion \r\nFROM conAnalisis\r\nwhere codigoAnalisi" +
                    "s=" + this.ToString(this.analisis)) 
                        + (" AND tipoanalisis=1),\'TODOS\') as nomanalisis\r\n,COALESCE((SELECT [descripcion]    \r" +
                    "\n" +
                    "FROM [conUnidadNegocio]\r\nwhere idUniNeg=" + 
                    this.ToString(this.unineg)) 
                        + "),\'TODOS\') as nomunineg\r\n");
        }
        
        public void Getsp_invMatrizProveedores_SqlCommand(object sender, System.EventArgs e)
        {
            // Unlike the other handlers, this one passes its arguments as command parameters
            // rather than inline text. Each name indexed in Parameters below must already exist on
            // the source. Because the @-names are passed to the procedure positionally, their
            // order here must match the procedure's own parameter list.
            this.sp_invMatrizProveedores.SqlCommand = "execute sp_invMatrizProveedores @fechai,@fechaf,@ctactei,@ctactef,@codsuci,@codsucf,@codbusi" +
                ",@codbusf,@famini,@famfin,@subini,@subfin";
            // Only the date range comes from report variables; the remaining ten arguments are
            // fixed bounds assigned on the following lines.
            this.sp_invMatrizProveedores.Parameters["@fechai"].ParameterValue = this.FecIni;
            this.sp_invMatrizProveedores.Parameters["@fechaf"].ParameterValue = this.FecFin;
            // The account bounds span 0 through 99999999, and both are passed as integers.
            this.sp_invMatrizProveedores.Parameters["@ctactei"].ParameterValue = 0;
            this.sp_invMatrizProveedores.Parameters["@ctactef"].ParameterValue = 99999999;
            // The branch bounds span 0 through 999999.
            this.sp_invMatrizProveedores.Parameters["@codsuci"].ParameterValue = 0;
            this.sp_invMatrizProveedores.Parameters["@codsucf"].ParameterValue = 999999;
            // Each of the three code-range pairs (codbus, fam and sub) uses the integer 0 as its
            // lower bound and the string ZZZZZZZZZ as its upper bound. Changing one range means
            // editing both lines of its pair.
            this.sp_invMatrizProveedores.Parameters["@codbusi"].ParameterValue = 0;
            this.sp_invMatrizProveedores.Parameters["@codbusf"].ParameterValue = "ZZZZZZZZZ";
            this.sp_invMatrizProveedores.Parameters["@famini"].ParameterValue = 0;
            this.sp_invMatrizProveedores.Parameters["@famfin"].ParameterValue = "ZZZZZZZZZ";
            this.sp_invMatrizProveedores.Parameters["@subini"].ParameterValue = 0;
            this.sp_invMatrizProveedores.Parameters["@subfin"].ParameterValue = "ZZZZZZZZZ";
        }
        
        /// <summary>
        /// Typed view of the sp_Registro_Sel result. The base constructor receives the connection
        /// name, the source name and alias, and an empty SQL text; the command text comes from the
        /// SqlCommand that Getsp_Registro_Sel_SqlCommand assigns.
        /// </summary>
        public class sp_Registro_SelDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public sp_Registro_SelDataSource() : 
                    base("CONECCIONAPRIXUS", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30)
            {
            }
            
            public virtual int idcomuna
            {
                get
                {
                    // Each property reads the named column of the current row through ChangeType
                    // and then casts the result. The string key must match the query's output
                    // column name exactly, and the converted value must fit the declared type.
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
            /// The column is converted to a byte array and returned without further processing.
            /// </summary>
            public virtual byte[] imagen1
            {
                get
                {
                    return ((byte[])(Stimulsoft.Report.StiReport.ChangeType(this["imagen1"], typeof(byte[]), true)));
                }
            }
        }
        
        /// <summary>
        /// Rows of the DatosSucursal query, which are branches whose code equals codsuc, as built
        /// by GetDatosSucursal_SqlCommand.
        /// </summary>
        public class DatosSucursalDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public DatosSucursalDataSource() : 
                    base("CONECCIONAPRIXUS", "DatosSucursal", "DatosSucursal", "", true, false, 30)
            {
            }
            
            public virtual string nomsuc
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomsuc"], typeof(string), true)));
                }
            }
            
            public virtual long codsuc
            {
                get
                {
                    // Read as long here, while the ConAnalisis and ConUnidadNegocio codes are read
                    // as int.
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["codsuc"], typeof(long), true)));
                }
            }
        }
        
        public class conCtacteDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public conCtacteDataSource() : 
                    base("CONECCIONAPRIXUS", "conCtacte", "conCtacte", "", true, false, 30)
            {
            }
            
            public virtual string rutcte
            {
                get
                {
                    // rutcte is read as string here but as int in
                    // sp_invMatrizProveedoresDataSource, so matching an account between the two
                    // sources needs a conversion. For example, the synthetic 0 row comes back as
                    // "0".
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["rutcte"], typeof(string), true)));
                }
            }
            
            public virtual string digcte
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["digcte"], typeof(string), true)));
                }
            }
            
            public virtual string nomcte
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomcte"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Rows of the branch list from GetpriSucursales_SqlCommand; code 0 is the '(TODAS)' entry.
        /// </summary>
        public class priSucursalesDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public priSucursalesDataSource() : 
                    base("CONECCIONAPRIXUS", "priSucursales", "priSucursales", "", true, false, 30)
            {
            }
            
            public virtual long codsuc
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["codsuc"], typeof(long), true)));
                }
            }
            
            public virtual string nomsuc
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomsuc"], typeof(string), true)));
                }
            }
        }
        
        public class venVendedoresDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public venVendedoresDataSource() : 
                    base("CONECCIONAPRIXUS", "venVendedores", "venVendedores", "", true, false, 30)
            {
            }
            
            public virtual long codven
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["codven"], typeof(long), true)));
                }
            }
            
            public virtual string nomven
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomven"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Rows of the analysis list from GetConAnalisis_SqlCommand; codigoAnalisis 0 is the
        /// 'TODAS' row when the table has any rows.
        /// </summary>
        public class ConAnalisisDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public ConAnalisisDataSource() : 
                    base("CONECCIONAPRIXUS", "ConAnalisis", "ConAnalisis", "", true, false, 30)
            {
            }
            
            public virtual int codigoAnalisis
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["codigoAnalisis"], typeof(int), true)));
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
        
        public class ConUnidadNegocioDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public ConUnidadNegocioDataSource() : 
                    base("CONECCIONAPRIXUS", "ConUnidadNegocio", "ConUnidadNegocio", "", true, false, 30)
            {
            }
            
            public virtual int idUniNeg
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["idUniNeg"], typeof(int), true)));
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
        /// Single row produced by Getdatosfiltro_SqlCommand, holding the display names for the
        /// chosen analisis and unineg codes.
        /// </summary>
        public class datosfiltroDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public datosfiltroDataSource() : 
                    base("CONECCIONAPRIXUS", "datosfiltro", "datosfiltro", "", true, false, 30)
            {
            }
            
            public virtual string nomanalisis
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomanalisis"], typeof(string), true)));
                }
            }
            
            public virtual string nomunineg
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomunineg"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Typed rows of sp_invMatrizProveedores as parameterized in
        /// Getsp_invMatrizProveedores_SqlCommand. The nine property keys must match the procedure's
        /// result column names.
        /// </summary>
        public class sp_invMatrizProveedoresDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public sp_invMatrizProveedoresDataSource() : 
                    base("CONECCIONAPRIXUS", "sp_invMatrizProveedores", "sp_invMatrizProveedores", "", true, false, 30)
            {
            }
            
            public virtual int rutcte
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["rutcte"], typeof(int), true)));
                }
            }
            
            public virtual string digcte
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["digcte"], typeof(string), true)));
                }
            }
            
            public virtual string nomcte
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomcte"], typeof(string), true)));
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
                    // Converted to DateTime, so date comparisons and formatting in the report work
                    // on real dates rather than text.
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecdoc"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual decimal cantidad
            {
                get
                {
                    // cantidad and preuni are both decimal, so their product stays exact: 2.5
                    // times 1000 gives 2500.0 with no binary rounding.
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["cantidad"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal preuni
            {
                get
                {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["preuni"], typeof(decimal), true)));
                }
            }
        }
    }
}
