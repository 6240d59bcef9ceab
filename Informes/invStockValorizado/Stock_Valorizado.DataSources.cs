/*
 * Supplies the data for a Stimulsoft stock-valuation report: two stored-procedure calls and two
 * whole-table selects, each typed as a nested StiSqlSource subclass. The handler methods take
 * sender and EventArgs and build each source's SqlCommand text from report values (RutEmpresa,
 * bodega, fecini, fecfin, stock). Only the valuation call fills named parameters. The nested
 * classes expose each result column as a read-only property that looks up the current row by
 * column name and converts it to a fixed .NET type. All four sources pass the same connection
 * name, so a connection change must be made in every constructor, and warning 1591 (missing XML
 * comments) is silenced for the whole file.
 */
#pragma warning disable 1591

namespace Reports {
    
    
    /// <summary>
    /// Clase que representa un reporte.
    /// </summary>
    public partial class Stock_Valorizado : Stimulsoft.Report.StiReport {
        
        /// <summary>
        /// Método que permite inicializar los datos de la fuente de datos 'sp_Registro_Sel'.
        /// </summary>
        public void Getsp_Registro_Sel_SqlCommand(object sender, System.EventArgs e) {
            // The company value is put into the command text, not bound as a parameter. RutEmpresa
            // is turned to text with the report's ToString, each single quote is doubled, and the
            // result is wrapped in quotes. So a value 12'3 becomes execute sp_Registro_Sel
            // '12''3', and the quote does not end the literal early.
            this.sp_Registro_Sel.SqlCommand = (("execute sp_Registro_Sel \'" + this.ToString(this.RutEmpresa).Replace("\'", "\'\'")) + "\'");
        }
        
        /// <summary>
        /// Método que permite inicializar los datos de la fuente de datos 'sp_invStockValorizado'.
        /// </summary>
        public void Getsp_invStockValorizado_SqlCommand(object sender, System.EventArgs e) {
            // The command mixes two styles: the @ names are bound below through Parameters, while
            // bodega's text is pasted in unquoted, followed by the literals 0, '01-01-1900' and 1.
            // With bodega 3 the tail reads ...@subfin,3,0,'01-01-1900',1,@StockCero,@stock.
            // Arguments are matched by position, so this order must follow the procedure's
            // signature exactly.
            this.sp_invStockValorizado.SqlCommand = (((("EXECUTE sp_invAuxiliar_Existencia_Stim_StockValorizado @fecini,@fecfin,@codbusi,@codbusf,@famini," +
                        "@famfin,@subini,@subfin,") + this.ToString(this.bodega)) + ",0,\'01-01-1900\',1,@StockCero,@stock"));
            // Each name assigned below must match a placeholder in the command text above. The
            // date range is the only range taken from report variables, through explicit DateTime
            // casts.
            this.sp_invStockValorizado.Parameters["@fecini"].ParameterValue = ((System.DateTime)(this.fecini));
            this.sp_invStockValorizado.Parameters["@fecfin"].ParameterValue = ((System.DateTime)(this.fecfin));
            // The code ranges are fixed strings running from "0" to a run of Z's: seven for
            // @codbusi/@codbusf and @subini/@subfin, six for @famini/@famfin. The report therefore
            // never passes user-chosen bounds for them, and the procedure's own comparison decides
            // which codes fall inside.
            this.sp_invStockValorizado.Parameters["@codbusi"].ParameterValue = ((string)("0"));
            this.sp_invStockValorizado.Parameters["@codbusf"].ParameterValue = ((string)("ZZZZZZZ"));
            this.sp_invStockValorizado.Parameters["@famini"].ParameterValue = ((string)("0"));
            this.sp_invStockValorizado.Parameters["@famfin"].ParameterValue = ((string)("ZZZZZZ"));
            this.sp_invStockValorizado.Parameters["@subini"].ParameterValue = ((string)("0"));
            this.sp_invStockValorizado.Parameters["@subfin"].ParameterValue = ((string)("ZZZZZZZ"));
            // @StockCero is fixed at 0. @stock is the only one of the two taken from the report,
            // through an explicit int cast, and it is a different value from the decimal stock
            // column the procedure returns.
            this.sp_invStockValorizado.Parameters["@StockCero"].ParameterValue = ((int)(0));
            this.sp_invStockValorizado.Parameters["@stock"].ParameterValue = ((int)(this.stock));
        }
        
        /// <summary>
        /// Método que permite inicializar los datos de la fuente de datos 'invFamilia'.
        /// </summary>
        public void GetinvFamilia_SqlCommand(object sender, System.EventArgs e) {
            // Every row and column of invFamilia is loaded with no filter, so the dates and bodega
            // chosen for the report have no effect on this source.
            this.invFamilia.SqlCommand = "select * from invFamilia";
        }
        
        /// <summary>
        /// Método que permite inicializar los datos de la fúente de datos 'invSubFamilia'.
        /// </summary>
        public void GetinvSubFamilia_SqlCommand(object sender, System.EventArgs e) {
            // Same unfiltered load as for families. Columns that invSubFamiliaDataSource does not
            // declare still arrive through select * but have no typed property.
            this.invSubFamilia.SqlCommand = "select * from invSubFamilia";
        }
        
        /// <summary>
        /// Clase que representa el acceso a los datos de la fuente de datos - sp_Registro_Sel.
        /// </summary>
        public class sp_Registro_SelDataSource : Stimulsoft.Report.Dictionary.StiSqlSource {
            
            /// <summary>
            /// Every constructor here passes the same connection name and an empty command text, so
            /// a source has no query until SqlCommand is assigned, as the handler methods above do
            /// for the report's fields. The last argument is 30 in all four.
            /// </summary>
            public sp_Registro_SelDataSource() : 
                    base("ConexiónPeldarexAlremex", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30) {
            }
            
            /// <summary>
            /// Each property reads the current row through the string indexer and converts the raw
            /// value with ChangeType before the cast. The quoted name must match the column name
            /// the procedure returns, letter for letter.
            /// </summary>
            public virtual int idcomuna {
                get {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["idcomuna"], typeof(int), true)));
                }
            }
            
            /// <summary>
            /// empresa and the other text columns go through the same conversion to string, so they
            /// are read exactly like the numeric ones.
            /// </summary>
            public virtual string empresa {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["empresa"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// rutemp is typed int while digemp, the column beside it, is a string, so the two come
            /// back as separate values of different types.
            /// </summary>
            public virtual int rutemp {
                get {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["rutemp"], typeof(int), true)));
                }
            }
            
            public virtual string digemp {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["digemp"], typeof(string), true)));
                }
            }
            
            public virtual string diremp {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["diremp"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// regemp is read as int like idcomuna and rutemp, so arithmetic or comparisons on it
            /// need no further conversion.
            /// </summary>
            public virtual int regemp {
                get {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["regemp"], typeof(int), true)));
                }
            }
            
            public virtual string ciudad {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["ciudad"], typeof(string), true)));
                }
            }
            
            public virtual string fonemp1 {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["fonemp1"], typeof(string), true)));
                }
            }
            
            public virtual string faxemp1 {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["faxemp1"], typeof(string), true)));
                }
            }
            
            public virtual string emaemp {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["emaemp"], typeof(string), true)));
                }
            }
            
            public virtual string giremp {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["giremp"], typeof(string), true)));
                }
            }
            
            public virtual string codigo_postal {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["codigo_postal"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// codigo_actividad is an int while codigo_postal above is a string, so only the first
            /// can be compared numerically.
            /// </summary>
            public virtual int codigo_actividad {
                get {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["codigo_actividad"], typeof(int), true)));
                }
            }
            
            public virtual string nombre_rep {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nombre_rep"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// rut_rep and dv_rep follow the same int-plus-string split as rutemp and digemp.
            /// </summary>
            public virtual int rut_rep {
                get {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["rut_rep"], typeof(int), true)));
                }
            }
            
            public virtual string dv_rep {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["dv_rep"], typeof(string), true)));
                }
            }
            
            public virtual string giro {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["giro"], typeof(string), true)));
                }
            }
            
            public virtual string oficina_sii {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["oficina_sii"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// fecha_resol is the only DateTime column in this source, and the cast after
            /// ChangeType expects the converted value to be a DateTime.
            /// </summary>
            public virtual System.DateTime fecha_resol {
                get {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecha_resol"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual int numero_resol {
                get {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["numero_resol"], typeof(int), true)));
                }
            }
            
            public virtual string observaciones {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["observaciones"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// Comuna is text while idcomuna at the top is an int, so a single row yields both a
            /// numeric id and a name.
            /// </summary>
            public virtual string Comuna {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["Comuna"], typeof(string), true)));
                }
            }
            
            public virtual string nombre_fantasia {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nombre_fantasia"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Clase que representa el acceso a los datos de la fuente de datos - sp_invStockValorizado.
        /// </summary>
        public class sp_invStockValorizadoDataSource : Stimulsoft.Report.Dictionary.StiSqlSource {
            
            /// <summary>
            /// Rows of the valuation procedure. Nothing here checks these properties against the
            /// actual result set, so they must be kept in step with the procedure's output columns
            /// by hand.
            /// </summary>
            public sp_invStockValorizadoDataSource() : 
                    base("ConexiónPeldarexAlremex", "sp_invStockValorizado", "sp_invStockValorizado", "", true, false, 30) {
            }
            
            public virtual string codbus {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["codbus"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// grudoc and coddoc are read as int, unlike numinv below, which is read as long.
            /// </summary>
            public virtual int grudoc {
                get {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["grudoc"], typeof(int), true)));
                }
            }
            
            public virtual int coddoc {
                get {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["coddoc"], typeof(int), true)));
                }
            }
            
            public virtual System.DateTime fecdoc {
                get {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecdoc"], typeof(System.DateTime), true)));
                }
            }
            
            /// <summary>
            /// numinv, linea, orden and orden2 are read as long rather than int, so values beyond
            /// the int range convert without overflow.
            /// </summary>
            public virtual long numinv {
                get {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["numinv"], typeof(long), true)));
                }
            }
            
            public virtual string nomart {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomart"], typeof(string), true)));
                }
            }
            
            public virtual string abruni {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["abruni"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// The quantity and amount columns from preuni through haber are decimal, so arithmetic
            /// on them stays in exact base-10 decimal rather than binary floating point.
            /// </summary>
            public virtual decimal preuni {
                get {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["preuni"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal entrada {
                get {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["entrada"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal cantidad {
                get {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["cantidad"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal costo {
                get {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["costo"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal salida {
                get {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["salida"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal saldo {
                get {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["saldo"], typeof(decimal), true)));
                }
            }
            
            /// <summary>
            /// estado is an int code and alias_doc and operac are strings. The meaning of their
            /// values comes from the procedure and is not interpreted here.
            /// </summary>
            public virtual int estado {
                get {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["estado"], typeof(int), true)));
                }
            }
            
            public virtual string alias_doc {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["alias_doc"], typeof(string), true)));
                }
            }
            
            public virtual string operac {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["operac"], typeof(string), true)));
                }
            }
            
            public virtual decimal stock {
                get {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["stock"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal debe {
                get {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["debe"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal haber {
                get {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["haber"], typeof(decimal), true)));
                }
            }
            
            /// <summary>
            /// codfam and codsub have the same names and string type as the matching columns of
            /// invFamiliaDataSource and invSubFamiliaDataSource. Values from these rows can
            /// therefore be compared with those tables without conversion.
            /// </summary>
            public virtual string codfam {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["codfam"], typeof(string), true)));
                }
            }
            
            public virtual string nomfam {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomfam"], typeof(string), true)));
                }
            }
            
            public virtual string codsub {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["codsub"], typeof(string), true)));
                }
            }
            
            public virtual string nomsub {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomsub"], typeof(string), true)));
                }
            }
            
            public virtual long linea {
                get {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["linea"], typeof(long), true)));
                }
            }
            
            /// <summary>
            /// fecha sits alongside fecdoc, and each is converted to DateTime on its own.
            /// </summary>
            public virtual System.DateTime fecha {
                get {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecha"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual long orden {
                get {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["orden"], typeof(long), true)));
                }
            }
            
            public virtual long orden2 {
                get {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["orden2"], typeof(long), true)));
                }
            }
        }
        
        /// <summary>
        /// Clase que representa el acceso a los datos de la fuente de datos - invFamilia.
        /// </summary>
        public class invFamiliaDataSource : Stimulsoft.Report.Dictionary.StiSqlSource {
            
            /// <summary>
            /// Matches select * from invFamilia, but only the columns listed below get typed
            /// accessors.
            /// </summary>
            public invFamiliaDataSource() : 
                    base("ConexiónPeldarexAlremex", "invFamilia", "invFamilia", "", true, false, 30) {
            }
            
            public virtual string nomfam {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomfam"], typeof(string), true)));
                }
            }
            
            public virtual string codfam {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["codfam"], typeof(string), true)));
                }
            }
            
            public virtual string coment {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["coment"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// controlstock, exento, facturable, materiaprima and productoterminado are all read as
            /// long, so the report sees them as integers rather than booleans.
            /// </summary>
            public virtual long controlstock {
                get {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["controlstock"], typeof(long), true)));
                }
            }
            
            /// <summary>
            /// ctacontable is a string in this source but a long in invSubFamiliaDataSource, so
            /// values from the two cannot be compared directly without converting one side.
            /// </summary>
            public virtual string ctacontable {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["ctacontable"], typeof(string), true)));
                }
            }
            
            public virtual string ctaexistencias {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["ctaexistencias"], typeof(string), true)));
                }
            }
            
            public virtual long exento {
                get {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["exento"], typeof(long), true)));
                }
            }
            
            public virtual long facturable {
                get {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["facturable"], typeof(long), true)));
                }
            }
            
            /// <summary>
            /// fecing and fecmod are DateTime, and loging and logmod below are strings, in both
            /// family sources.
            /// </summary>
            public virtual System.DateTime fecing {
                get {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecing"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual System.DateTime fecmod {
                get {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecmod"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual string loging {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["loging"], typeof(string), true)));
                }
            }
            
            public virtual string logmod {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["logmod"], typeof(string), true)));
                }
            }
            
            public virtual long materiaprima {
                get {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["materiaprima"], typeof(long), true)));
                }
            }
            
            public virtual long productoterminado {
                get {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["productoterminado"], typeof(long), true)));
                }
            }
        }
        
        /// <summary>
        /// Clase que representa el acceso a los datos de la fuente de datos - invSubFamilia.
        /// </summary>
        public class invSubFamiliaDataSource : Stimulsoft.Report.Dictionary.StiSqlSource {
            
            /// <summary>
            /// Same shape as the invFamiliaDataSource constructor, differing only in the source
            /// name and alias.
            /// </summary>
            public invSubFamiliaDataSource() : 
                    base("ConexiónPeldarexAlremex", "invSubFamilia", "invSubFamilia", "", true, false, 30) {
            }
            
            /// <summary>
            /// codfam here has the same name and string type as in invFamiliaDataSource, so a
            /// subfamily row can be matched to its family by plain string equality.
            /// </summary>
            public virtual string codfam {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["codfam"], typeof(string), true)));
                }
            }
            
            public virtual string codsub {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["codsub"], typeof(string), true)));
                }
            }
            
            public virtual string coment {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["coment"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// ctacontable is read as long here. If the column ever holds text, the conversion
            /// depends on ChangeType's handling rather than a direct cast.
            /// </summary>
            public virtual long ctacontable {
                get {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["ctacontable"], typeof(long), true)));
                }
            }
            
            public virtual System.DateTime fecing {
                get {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecing"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual System.DateTime fecmod {
                get {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecmod"], typeof(System.DateTime), true)));
                }
            }
            
            /// <summary>
            /// ID is read as long and is declared only in this source.
            /// </summary>
            public virtual long ID {
                get {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["ID"], typeof(long), true)));
                }
            }
            
            public virtual string loging {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["loging"], typeof(string), true)));
                }
            }
            
            public virtual string logmod {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["logmod"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// nomsub has the same name and string type as the nomsub column of
            /// sp_invStockValorizadoDataSource.
            /// </summary>
            public virtual string nomsub {
                get {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomsub"], typeof(string), true)));
                }
            }
        }
    }
}

#pragma warning restore 1591
