/*
 * Supplies the SQL and the typed columns for the two data sources of the Auxiliar de Existencia
 * report. Each SqlCommand handler rebuilds its query from the report's current values every time
 * its source connects, so a changed variable takes effect on the next render. The company key is
 * spliced into the header query text, while the dates, the warehouse and the ranges go into named
 * parameters of the ledger query. Rango turns an unset or blank range variable into a fallback
 * that leaves that side open. The nested source classes fix the connection and query names and
 * read each column of the current row through StiReport.ChangeType.
 */
using System;
using Stimulsoft.Report;

namespace Reports
{
    public partial class Auxiliar_de_Existencia : Stimulsoft.Report.StiReport
    {
        /// <summary>
        /// Builds the header query each time the source connects, with the company key as a quoted
        /// literal whose single quotes are doubled.
        /// </summary>
        public void Getsp_Registro_Sel_SqlCommand(object sender, System.EventArgs e)
        {
            // Example: a key AB'C becomes execute sp_Registro_Sel 'AB''C', so the quote stays
            // inside the literal instead of ending it.
            sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel '" + this.ToString(RutEmpresa).Replace("'", "''") + "'";
        }

        /// <summary>
        /// Builds the ledger query each time the source connects, from the dates, the warehouse
        /// and the code, family and subfamily ranges the program sets as
        /// "@codbusi".."@subfin"; a range not set is the widest one.
        /// </summary>
        public void Getsp_invAuxiliar_Existencia_SqlCommand(object sender, System.EventArgs e)
        {
            // The command names nine parameters, and the lines below fill all of them by name on
            // every connect.
            sp_invAuxiliar_Existencia.SqlCommand = "EXECUTE sp_invAuxiliar_Existencia @fechai, @fechaf, @codbusi, @codbusf, @famini, @famfin, @subini, @subfin, @bodega";
            // The warehouse is passed as text, produced by the report's ToString, and not as a
            // number.
            sp_invAuxiliar_Existencia.Parameters["@bodega"].ParameterValue = this.ToString(bodega);
            sp_invAuxiliar_Existencia.Parameters["@fechai"].ParameterValue = fecini;
            sp_invAuxiliar_Existencia.Parameters["@fechaf"].ParameterValue = fecfin;
            // Each start and end pair falls back to "0" and to a run of Z characters when the
            // program leaves it unset. Codes use twelve Zs, while families and subfamilies use
            // ten.
            sp_invAuxiliar_Existencia.Parameters["@codbusi"].ParameterValue = Rango("@codbusi", "0");
            sp_invAuxiliar_Existencia.Parameters["@codbusf"].ParameterValue = Rango("@codbusf", "ZZZZZZZZZZZZ");
            sp_invAuxiliar_Existencia.Parameters["@famini"].ParameterValue = Rango("@famini", "0");
            sp_invAuxiliar_Existencia.Parameters["@famfin"].ParameterValue = Rango("@famfin", "ZZZZZZZZZZ");
            sp_invAuxiliar_Existencia.Parameters["@subini"].ParameterValue = Rango("@subini", "0");
            sp_invAuxiliar_Existencia.Parameters["@subfin"].ParameterValue = Rango("@subfin", "ZZZZZZZZZZ");
        }

        string Rango(string nombre, string todos)
        {
            var valor = Convert.ToString(this[nombre]);
            return string.IsNullOrWhiteSpace(valor) ? todos : valor;
        }

        /// <summary>Company row of the page header.</summary>
        public class sp_Registro_SelDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// The SQL text is left empty here because Getsp_Registro_Sel_SqlCommand writes it when
            /// the source connects.
            /// </summary>
            public sp_Registro_SelDataSource() :
                    base("ConexiónPeldarexAlremex", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 6000)
            {
            }
            /// <summary>
            /// Each property reads its column by name from the current row and converts the value
            /// to the declared type. Changing a type here changes how the report reads that column.
            /// </summary>
            public virtual Int32 rutemp { get { return (Int32)StiReport.ChangeType(this["rutemp"], typeof(Int32), true); } }
            public virtual String digemp { get { return (String)StiReport.ChangeType(this["digemp"], typeof(String), true); } }
            public virtual String diremp { get { return (String)StiReport.ChangeType(this["diremp"], typeof(String), true); } }
            public virtual String ciudad { get { return (String)StiReport.ChangeType(this["ciudad"], typeof(String), true); } }
            public virtual String fonemp1 { get { return (String)StiReport.ChangeType(this["fonemp1"], typeof(String), true); } }
            public virtual String faxemp1 { get { return (String)StiReport.ChangeType(this["faxemp1"], typeof(String), true); } }
            public virtual String emaemp { get { return (String)StiReport.ChangeType(this["emaemp"], typeof(String), true); } }
            public virtual String giremp { get { return (String)StiReport.ChangeType(this["giremp"], typeof(String), true); } }
            public virtual String Comuna { get { return (String)StiReport.ChangeType(this["Comuna"], typeof(String), true); } }
            public virtual String nombre_fantasia { get { return (String)StiReport.ChangeType(this["nombre_fantasia"], typeof(String), true); } }
        }

        /// <summary>Ledger rows: one per movement, ordered by article.</summary>
        public class sp_invAuxiliar_ExistenciaDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// Like the header source, this one starts with an empty query, which the ledger
            /// handler fills on connect. Only the last constructor argument differs from the header
            /// source.
            /// </summary>
            public sp_invAuxiliar_ExistenciaDataSource() :
                    base("ConexiónPeldarexAlremex", "sp_invAuxiliar_Existencia", "sp_invAuxiliar_Existencia", "", true, false, 100)
            {
            }
            public virtual String codbus { get { return (String)StiReport.ChangeType(this["codbus"], typeof(String), true); } }
            public virtual Int32 grudoc { get { return (Int32)StiReport.ChangeType(this["grudoc"], typeof(Int32), true); } }
            public virtual Int32 coddoc { get { return (Int32)StiReport.ChangeType(this["coddoc"], typeof(Int32), true); } }
            public virtual DateTime fecdoc { get { return (DateTime)StiReport.ChangeType(this["fecdoc"], typeof(DateTime), true); } }
            public virtual Int64 numinv { get { return (Int64)StiReport.ChangeType(this["numinv"], typeof(Int64), true); } }
            public virtual String nomart { get { return (String)StiReport.ChangeType(this["nomart"], typeof(String), true); } }
            public virtual Decimal entrada { get { return (Decimal)StiReport.ChangeType(this["entrada"], typeof(Decimal), true); } }
            public virtual Decimal salida { get { return (Decimal)StiReport.ChangeType(this["salida"], typeof(Decimal), true); } }
            public virtual Decimal preuni { get { return (Decimal)StiReport.ChangeType(this["preuni"], typeof(Decimal), true); } }
            public virtual Decimal costo { get { return (Decimal)StiReport.ChangeType(this["costo"], typeof(Decimal), true); } }
            /// <summary>
            /// debe, haber and saldo are read as whole numbers, while entrada, salida, preuni,
            /// costo and stock keep their decimals.
            /// </summary>
            public virtual Int64 debe { get { return (Int64)StiReport.ChangeType(this["debe"], typeof(Int64), true); } }
            public virtual Int64 haber { get { return (Int64)StiReport.ChangeType(this["haber"], typeof(Int64), true); } }
            public virtual String alias_doc { get { return (String)StiReport.ChangeType(this["alias_doc"], typeof(String), true); } }
            public virtual Decimal stock { get { return (Decimal)StiReport.ChangeType(this["stock"], typeof(Decimal), true); } }
            public virtual Int64 saldo { get { return (Int64)StiReport.ChangeType(this["saldo"], typeof(Int64), true); } }
            public virtual Int64 linea { get { return (Int64)StiReport.ChangeType(this["linea"], typeof(Int64), true); } }
            public virtual Int32 bodega { get { return (Int32)StiReport.ChangeType(this["bodega"], typeof(Int32), true); } }
        }
    }
}
