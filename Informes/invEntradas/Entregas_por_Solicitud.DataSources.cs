/*
 * Supplies the SQL text and parameter values for a Stimulsoft report's five SQL data sources, and
 * defines a typed row class for each of them. The Get..._SqlCommand handlers assign the command
 * each source runs. Two handlers splice report variables (RutEmpresa, UniNegocios) into quoted
 * literals after doubling single quotes. Two are fixed queries that add an "all" entry through
 * UNION, and one calls a stored procedure with bound parameters. Each nested StiSqlSource subclass
 * uses the connection name CONECCIONAPRIXUS and exposes the result columns as properties that
 * convert the current row's value with StiReport.ChangeType.
 */
using System;
using System.Linq;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Dictionary;
namespace StiReports
{
    public partial class Entregas_por_Solicitud : StiReport
    {
        /// <summary>
        /// Builds the call to sp_Registro_Sel with RutEmpresa as a quoted string literal. Replace
        /// doubles each single quote, so a value such as O'Hara becomes 'O''Hara' and stays one
        /// literal. The resulting row feeds sp_Registro_SelDataSource, including the imagen1 bytes.
        /// </summary>
        public void Getsp_Registro_Sel_SqlCommand(object sender, EventArgs e)
        {
            this.sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel '" + this.ToString(this.RutEmpresa).Replace("'", "''") + "'";
        }
        public void GetconUnidadNegocio_SqlCommand(object sender, EventArgs e)
        {
            // Adds a row with IdUniNeg 0 and descripcion TODAS to the table's rows. UNION also
            // drops duplicate pairs, and with no ORDER BY the database decides the row order.
            this.conUnidadNegocio.SqlCommand = "select 0 AS IdUniNeg,\'TODAS\' AS descripcion\r\nUNION\r\nselect IdUniNeg,descripcion from conUnidadNegocio";
        }
        public void GetDatosUnidaddeNegocio_SqlCommand(object sender, EventArgs e)
        {
            // Selects business units whose idunineg matches the UniNegocios variable. The value is
            // quoted and its quotes are doubled in the same way as in the sp_Registro_Sel call.
            this.DatosUnidaddeNegocio.SqlCommand = "select idUniNeg,descripcion from conUnidadNegocio  where idunineg='" + this.ToString(this.UniNegocios).Replace("'", "''") + "'";
        }
        public void GetListaUsuarios_SqlCommand(object sender, EventArgs e)
        {
            this.ListaUsuarios.SqlCommand = "select \'0\' as login,\'TODOS\' as nombre from [Peldarex].[dbo].[Usuarios]\r\nunion\r\nselect login,nombre from [Peldarex].[dbo].[Usuarios]";
        }
        public void Getsp_invEntradas_Inf_SqlCommand(object sender, EventArgs e)
        {
            // The command text names 17 placeholders, and the lines below fill them by name on the
            // Parameters collection. Each name here must match a parameter defined on the source,
            // otherwise the indexer lookup below cannot find it.
            this.sp_invEntradas_Inf.SqlCommand = "execute sp_invEntradas_Inf @uninegi,@uninegf,@numdoci,\r\n@numdocf,@emisioni,@emisionf,@codbusi,@codbusf,\r\n@famini,@famfin,@subini,@subfin,@codbodi,@codbodf,@ctactei,@ctactef,@tipo";
            // Every lower bound except the dates is 0, so each range starts at the bottom.
            this.sp_invEntradas_Inf.Parameters["@uninegi"].ParameterValue = 0;
            // Upper bounds are passed as 999, 99999999, int.MaxValue or "Z" to act as open ceilings; any key
            // above these falls outside the range and its rows are dropped silently.
            this.sp_invEntradas_Inf.Parameters["@uninegf"].ParameterValue = 999;
            this.sp_invEntradas_Inf.Parameters["@numdoci"].ParameterValue = 0;
            this.sp_invEntradas_Inf.Parameters["@numdocf"].ParameterValue = int.MaxValue;
            // The emission dates FecIni and FecFin are the only filter taken from report
            // variables; every other range is fixed to its widest span.
            this.sp_invEntradas_Inf.Parameters["@emisioni"].ParameterValue = FecIni;
            this.sp_invEntradas_Inf.Parameters["@emisionf"].ParameterValue = FecFin;
            this.sp_invEntradas_Inf.Parameters["@codbusi"].ParameterValue = 0;
            // The lower bound is the number 0 and the upper bound is the text "Z", so the
            // parameter's declared type decides how each value reaches the procedure.
            this.sp_invEntradas_Inf.Parameters["@codbusf"].ParameterValue = "Z";
            this.sp_invEntradas_Inf.Parameters["@famini"].ParameterValue = 0;
            this.sp_invEntradas_Inf.Parameters["@famfin"].ParameterValue = "Z";
            this.sp_invEntradas_Inf.Parameters["@subini"].ParameterValue = 0;
            this.sp_invEntradas_Inf.Parameters["@subfin"].ParameterValue = "Z";
            this.sp_invEntradas_Inf.Parameters["@codbodi"].ParameterValue = 0;
            this.sp_invEntradas_Inf.Parameters["@codbodf"].ParameterValue = 999;
            // tipo is always 4 for this report and goes to the procedure unchanged.
            this.sp_invEntradas_Inf.Parameters["@tipo"].ParameterValue = 4;
            this.sp_invEntradas_Inf.Parameters["@ctactei"].ParameterValue = 0;
            // With 0 as the lower bound, this range admits customer accounts of up to eight
            // digits, such as 12345678; a larger rutcte is excluded.
            this.sp_invEntradas_Inf.Parameters["@ctactef"].ParameterValue = 99999999;
        }
        /// <summary>
        /// Typed view of one sp_Registro_Sel row. Each property looks up its column by name on the
        /// current row and converts it with ChangeType. The empty command passed to the base
        /// constructor is replaced by Getsp_Registro_Sel_SqlCommand.
        /// </summary>
        public class sp_Registro_SelDataSource : StiSqlSource
        {
            public sp_Registro_SelDataSource() : base("CONECCIONAPRIXUS", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30)
            {
            }
            public virtual int idcomuna
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["idcomuna"], typeof(int), true)));
                }
            }
            public virtual string empresa
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["empresa"], typeof(string), true)));
                }
            }
            public virtual int rutemp
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["rutemp"], typeof(int), true)));
                }
            }
            public virtual string digemp
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["digemp"], typeof(string), true)));
                }
            }
            public virtual string diremp
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["diremp"], typeof(string), true)));
                }
            }
            public virtual int regemp
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["regemp"], typeof(int), true)));
                }
            }
            public virtual string ciudad
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["ciudad"], typeof(string), true)));
                }
            }
            public virtual string fonemp1
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["fonemp1"], typeof(string), true)));
                }
            }
            public virtual string faxemp1
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["faxemp1"], typeof(string), true)));
                }
            }
            public virtual string emaemp
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["emaemp"], typeof(string), true)));
                }
            }
            public virtual string giremp
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["giremp"], typeof(string), true)));
                }
            }
            public virtual string Comuna
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["Comuna"], typeof(string), true)));
                }
            }
            /// <summary>
            /// The logo column comes back as raw bytes and is converted to byte[] for an image
            /// component.
            /// </summary>
            public virtual byte[] imagen1
            {
                get
                {
                    return ((byte[])(StiReport.ChangeType(this["imagen1"], typeof(byte[]), true)));
                }
            }
        }
        /// <summary>
        /// Row view for the business-unit list, including the synthetic IdUniNeg 0 / TODAS row from
        /// GetconUnidadNegocio_SqlCommand.
        /// </summary>
        public class conUnidadNegocioDataSource : StiSqlSource
        {
            public conUnidadNegocioDataSource() : base("CONECCIONAPRIXUS", "conUnidadNegocio", "conUnidadNegocio", "", true, false, 30)
            {
            }
            public virtual int IdUniNeg
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["IdUniNeg"], typeof(int), true)));
                }
            }
            public virtual string descripcion
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["descripcion"], typeof(string), true)));
                }
            }
        }
        /// <summary>
        /// Reads the same table as conUnidadNegocioDataSource, but idUniNeg is typed long here and
        /// int there, so expressions comparing the two work with different types.
        /// </summary>
        public class DatosUnidaddeNegocioDataSource : StiSqlSource
        {
            public DatosUnidaddeNegocioDataSource() : base("CONECCIONAPRIXUS", "DatosUnidaddeNegocio", "DatosUnidaddeNegocio", "", true, false, 30)
            {
            }
            public virtual long idUniNeg
            {
                get
                {
                    return ((long)(StiReport.ChangeType(this["idUniNeg"], typeof(long), true)));
                }
            }
            public virtual string descripcion
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["descripcion"], typeof(string), true)));
                }
            }
        }
        /// <summary>
        /// login is typed string because the synthetic row writes it as the quoted text '0', so
        /// both branches of the UNION yield text.
        /// </summary>
        public class ListaUsuariosDataSource : StiSqlSource
        {
            public ListaUsuariosDataSource() : base("CONECCIONAPRIXUS", "ListaUsuarios", "ListaUsuarios", "", true, false, 30)
            {
            }
            public virtual string login
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["login"], typeof(string), true)));
                }
            }
            public virtual string nombre
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["nombre"], typeof(string), true)));
                }
            }
        }
        /// <summary>
        /// Row view for the sp_invEntradas_Inf result filtered by the parameters above. It holds
        /// document, article, amount, cost-centre, customer and warehouse columns for each entry
        /// line.
        /// </summary>
        public class sp_invEntradas_InfDataSource : StiSqlSource
        {
            public sp_invEntradas_InfDataSource() : base("CONECCIONAPRIXUS", "sp_invEntradas_Inf", "sp_invEntradas_Inf", "", true, false, 30)
            {
            }
            public virtual int coddoc
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["coddoc"], typeof(int), true)));
                }
            }
            /// <summary>
            /// numinv is read as Int64, while the other numeric keys in this class are int.
            /// </summary>
            public virtual Int64 numinv
            {
                get
                {
                    return ((Int64)(StiReport.ChangeType(this["numinv"], typeof(Int64), true)));
                }
            }
            public virtual DateTime fecdoc
            {
                get
                {
                    return ((DateTime)(StiReport.ChangeType(this["fecdoc"], typeof(DateTime), true)));
                }
            }
            public virtual string codbus
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["codbus"], typeof(string), true)));
                }
            }
            public virtual string nomart
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["nomart"], typeof(string), true)));
                }
            }
            /// <summary>
            /// cantidad, preuni and pretot are each read as decimal straight from the procedure;
            /// the report does no arithmetic here.
            /// </summary>
            public virtual decimal cantidad
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["cantidad"], typeof(decimal), true)));
                }
            }
            public virtual decimal preuni
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["preuni"], typeof(decimal), true)));
                }
            }
            public virtual decimal pretot
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["pretot"], typeof(decimal), true)));
                }
            }
            public virtual int codcen
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["codcen"], typeof(int), true)));
                }
            }
            public virtual string descripcion
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["descripcion"], typeof(string), true)));
                }
            }
            public virtual string tipo
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["tipo"], typeof(string), true)));
                }
            }
            /// <summary>
            /// rutcte holds the numeric part and digcte the separate text digit, so the two are
            /// shown together.
            /// </summary>
            public virtual int rutcte
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["rutcte"], typeof(int), true)));
                }
            }
            public virtual string digcte
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["digcte"], typeof(string), true)));
                }
            }
            public virtual string nomcte
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["nomcte"], typeof(string), true)));
                }
            }
            public virtual int codbod
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["codbod"], typeof(int), true)));
                }
            }
            public virtual string nombod
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["nombod"], typeof(string), true)));
                }
            }
        }
    }
}
