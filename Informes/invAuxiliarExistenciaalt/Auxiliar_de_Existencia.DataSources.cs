/*
 * Describes two SQL data sources for a compiled Stimulsoft report, plus the two handlers that
 * produce their command text. Each nested source class derives from StiSqlSource and is built with
 * an empty command. Each exposes typed read-only properties that take one column of the current
 * row through the row indexer and StiReport.ChangeType. The handlers set SqlCommand, and for the
 * second source also its named parameter values, from the report members RutEmpresa, bodega,
 * fecini and fecfin. They have to run before the source executes, or the query will not carry
 * those values.
 */
using System;
using System.Collections.Generic;
using System.Drawing.Drawing2D;
using System.Xml.Serialization;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Controls;
using Stimulsoft.Report;
using Stimulsoft.Report.Export;
using Stimulsoft.Report.Components;

namespace Reports
{
    /// <summary>
    /// Класс, описывающий compiled report
    /// </summary>
    public partial class Auxiliar_de_Existencia : Stimulsoft.Report.StiReport
    {
        /// <summary>
        /// Класс, описывающий источник данных "sp_Registro_SelDataSource".
        /// </summary>

        public class sp_Registro_SelDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// Passes the connection name, the source name (used as both name and alias) and an
            /// empty SQL text, which Getsp_Registro_Sel_SqlCommand fills in later. The trailing
            /// 6000 is the command timeout given to StiSqlSource; the other source passes 100.
            /// </summary>
            public sp_Registro_SelDataSource() : 
                    base("ConexiónPeldarexAlremex", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 6000)
            {
            }
            /// <summary>
            /// Every getter in this class follows one pattern. It reads the column by its key
            /// string from the current row through the indexer, then converts it with
            /// StiReport.ChangeType to the declared type, passing true as the third argument. The
            /// key string, not the property name, is what must match a column of the result set.
            /// Each getter is virtual, so a subclass can override it.
            /// </summary>
            public virtual Int32 idcomuna
            {
                    get
                    {
                        return ((System.Int32)(Stimulsoft.Report.StiReport.ChangeType(this["idcomuna"], typeof(System.Int32), true)));
                    }
            }
            public virtual String empresa
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["empresa"], typeof(System.String), true)));
                    }
            }
            /// <summary>
            /// rutemp and digemp come from separate columns with different types, Int32 and String.
            /// A change to this column's type on the SQL side must still be something ChangeType
            /// can convert to Int32.
            /// </summary>
            public virtual Int32 rutemp
            {
                    get
                    {
                        return ((System.Int32)(Stimulsoft.Report.StiReport.ChangeType(this["rutemp"], typeof(System.Int32), true)));
                    }
            }
            public virtual String digemp
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["digemp"], typeof(System.String), true)));
                    }
            }
            public virtual String diremp
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["diremp"], typeof(System.String), true)));
                    }
            }
            public virtual Int32 regemp
            {
                    get
                    {
                        return ((System.Int32)(Stimulsoft.Report.StiReport.ChangeType(this["regemp"], typeof(System.Int32), true)));
                    }
            }
            public virtual String ciudad
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["ciudad"], typeof(System.String), true)));
                    }
            }
            public virtual String fonemp1
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["fonemp1"], typeof(System.String), true)));
                    }
            }
            public virtual String faxemp1
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["faxemp1"], typeof(System.String), true)));
                    }
            }
            public virtual String emaemp
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["emaemp"], typeof(System.String), true)));
                    }
            }
            public virtual String giremp
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["giremp"], typeof(System.String), true)));
                    }
            }
            public virtual String codigo_postal
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["codigo_postal"], typeof(System.String), true)));
                    }
            }
            public virtual Int32 codigo_actividad
            {
                    get
                    {
                        return ((System.Int32)(Stimulsoft.Report.StiReport.ChangeType(this["codigo_actividad"], typeof(System.Int32), true)));
                    }
            }
            public virtual String nombre_rep
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["nombre_rep"], typeof(System.String), true)));
                    }
            }
            public virtual Int32 rut_rep
            {
                    get
                    {
                        return ((System.Int32)(Stimulsoft.Report.StiReport.ChangeType(this["rut_rep"], typeof(System.Int32), true)));
                    }
            }
            public virtual String dv_rep
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["dv_rep"], typeof(System.String), true)));
                    }
            }
            public virtual String giro
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["giro"], typeof(System.String), true)));
                    }
            }
            public virtual String oficina_sii
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["oficina_sii"], typeof(System.String), true)));
                    }
            }
            /// <summary>
            /// Converted to DateTime, a value type, so this getter returns a DateTime and never
            /// null. How an absent value becomes one is left to ChangeType.
            /// </summary>
            public virtual DateTime fecha_resol
            {
                    get
                    {
                        return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecha_resol"], typeof(System.DateTime), true)));
                    }
            }
            public virtual Int32 numero_resol
            {
                    get
                    {
                        return ((System.Int32)(Stimulsoft.Report.StiReport.ChangeType(this["numero_resol"], typeof(System.Int32), true)));
                    }
            }
            public virtual String observaciones
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["observaciones"], typeof(System.String), true)));
                    }
            }
            /// <summary>
            /// A separate column from idcomuna: that one is read as Int32, while this one is read
            /// as String.
            /// </summary>
            public virtual String Comuna
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["Comuna"], typeof(System.String), true)));
                    }
            }
            public virtual String nombre_fantasia
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["nombre_fantasia"], typeof(System.String), true)));
                    }
            }
        }
        /// <summary>
        /// Класс, описывающий источник данных "sp_invAuxiliar_ExistenciaDataSource".
        /// </summary>

        public class sp_invAuxiliar_ExistenciaDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// Built the same way as the registry source, with the command text left empty for
            /// Getsp_invAuxiliar_Existencia_SqlCommand to fill; the trailing 100 is its command
            /// timeout. The text that handler writes calls sp_invAuxiliar_Existencia_Stim, not the
            /// procedure name passed here.
            /// </summary>
            public sp_invAuxiliar_ExistenciaDataSource() : 
                    base("ConexiónPeldarexAlremex", "sp_invAuxiliar_Existencia", "sp_invAuxiliar_Existencia", "", true, false, 100)
            {
            }
            public virtual String codbus
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["codbus"], typeof(System.String), true)));
                    }
            }
            public virtual Int32 grudoc
            {
                    get
                    {
                        return ((System.Int32)(Stimulsoft.Report.StiReport.ChangeType(this["grudoc"], typeof(System.Int32), true)));
                    }
            }
            public virtual Int32 coddoc
            {
                    get
                    {
                        return ((System.Int32)(Stimulsoft.Report.StiReport.ChangeType(this["coddoc"], typeof(System.Int32), true)));
                    }
            }
            public virtual DateTime fecdoc
            {
                    get
                    {
                        return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecdoc"], typeof(System.DateTime), true)));
                    }
            }
            /// <summary>
            /// numinv, like orden, linea, orden2 and num_linea below, is read as Int64, which holds
            /// values past Int32.MaxValue (2,147,483,647). The registry source's numeric fields are
            /// Int32.
            /// </summary>
            public virtual Int64 numinv
            {
                    get
                    {
                        return ((System.Int64)(Stimulsoft.Report.StiReport.ChangeType(this["numinv"], typeof(System.Int64), true)));
                    }
            }
            public virtual String nomart
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["nomart"], typeof(System.String), true)));
                    }
            }
            public virtual String abruni
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["abruni"], typeof(System.String), true)));
                    }
            }
            /// <summary>
            /// entrada, salida, preuni, costo and stock are Decimal, while debe, haber and saldo
            /// below are Int64. In C#, arithmetic mixing the two groups, such as debe + costo,
            /// yields Decimal.
            /// </summary>
            public virtual Decimal entrada
            {
                    get
                    {
                        return ((System.Decimal)(Stimulsoft.Report.StiReport.ChangeType(this["entrada"], typeof(System.Decimal), true)));
                    }
            }
            public virtual Decimal salida
            {
                    get
                    {
                        return ((System.Decimal)(Stimulsoft.Report.StiReport.ChangeType(this["salida"], typeof(System.Decimal), true)));
                    }
            }
            public virtual Decimal preuni
            {
                    get
                    {
                        return ((System.Decimal)(Stimulsoft.Report.StiReport.ChangeType(this["preuni"], typeof(System.Decimal), true)));
                    }
            }
            public virtual Decimal costo
            {
                    get
                    {
                        return ((System.Decimal)(Stimulsoft.Report.StiReport.ChangeType(this["costo"], typeof(System.Decimal), true)));
                    }
            }
            public virtual Int64 debe
            {
                    get
                    {
                        return ((System.Int64)(Stimulsoft.Report.StiReport.ChangeType(this["debe"], typeof(System.Int64), true)));
                    }
            }
            public virtual Int64 haber
            {
                    get
                    {
                        return ((System.Int64)(Stimulsoft.Report.StiReport.ChangeType(this["haber"], typeof(System.Int64), true)));
                    }
            }
            public virtual String alias_doc
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["alias_doc"], typeof(System.String), true)));
                    }
            }
            public virtual String operac
            {
                    get
                    {
                        return ((System.String)(Stimulsoft.Report.StiReport.ChangeType(this["operac"], typeof(System.String), true)));
                    }
            }
            public virtual Decimal stock
            {
                    get
                    {
                        return ((System.Decimal)(Stimulsoft.Report.StiReport.ChangeType(this["stock"], typeof(System.Decimal), true)));
                    }
            }
            public virtual Int64 saldo
            {
                    get
                    {
                        return ((System.Int64)(Stimulsoft.Report.StiReport.ChangeType(this["saldo"], typeof(System.Int64), true)));
                    }
            }
            public virtual DateTime fecing
            {
                    get
                    {
                        return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecing"], typeof(System.DateTime), true)));
                    }
            }
            public virtual Int64 orden
            {
                    get
                    {
                        return ((System.Int64)(Stimulsoft.Report.StiReport.ChangeType(this["orden"], typeof(System.Int64), true)));
                    }
            }
            public virtual Int32 sistema
            {
                    get
                    {
                        return ((System.Int32)(Stimulsoft.Report.StiReport.ChangeType(this["sistema"], typeof(System.Int32), true)));
                    }
            }
            /// <summary>
            /// horadoc, fecha and fecdoc are separate DateTime columns, and each getter converts
            /// only its own column.
            /// </summary>
            public virtual DateTime horadoc
            {
                    get
                    {
                        return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["horadoc"], typeof(System.DateTime), true)));
                    }
            }
            public virtual DateTime fecha
            {
                    get
                    {
                        return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecha"], typeof(System.DateTime), true)));
                    }
            }
            public virtual Int64 linea
            {
                    get
                    {
                        return ((System.Int64)(Stimulsoft.Report.StiReport.ChangeType(this["linea"], typeof(System.Int64), true)));
                    }
            }
            public virtual Int64 orden2
            {
                    get
                    {
                        return ((System.Int64)(Stimulsoft.Report.StiReport.ChangeType(this["orden2"], typeof(System.Int64), true)));
                    }
            }
            /// <summary>
            /// The property name entradaaalt differs from the column key entradaalt that it reads.
            /// Report expressions use the property name, while the result set must supply the key.
            /// Renaming either one means keeping the other in step.
            /// </summary>
            public virtual Decimal entradaaalt
            {
                    get
                    {
                        return ((System.Decimal)(Stimulsoft.Report.StiReport.ChangeType(this["entradaalt"], typeof(System.Decimal), true)));
                    }
            }
            public virtual Int64 num_linea
            {
                    get
                    {
                        return ((System.Int64)(Stimulsoft.Report.StiReport.ChangeType(this["num_linea"], typeof(System.Int64), true)));
                    }
            }
            public virtual Decimal salidaalt
            {
                    get
                    {
                        return ((System.Decimal)(Stimulsoft.Report.StiReport.ChangeType(this["salidaalt"], typeof(System.Decimal), true)));
                    }
            }
            /// <summary>
            /// stockalt, like entradaaalt and salidaalt, is a Decimal read from its own column,
            /// independent of stock above.
            /// </summary>
            public virtual Decimal stockalt
            {
                    get
                    {
                        return ((System.Decimal)(Stimulsoft.Report.StiReport.ChangeType(this["stockalt"], typeof(System.Decimal), true)));
                    }
            }
        }

        /// <summary>
        /// Event handler with the standard sender/EventArgs signature that rebuilds the SQL text of
        /// sp_Registro_Sel. It uses neither argument and builds the text only from RutEmpresa.
        /// </summary>
        public void Getsp_Registro_Sel_SqlCommand(object sender, System.EventArgs e)
        {
            // RutEmpresa is turned into text by this.ToString and placed inside a single-quoted
            // literal. Each ' is doubled so it stays part of the literal. For example, the value
            // 12'3 produces execute sp_Registro_Sel '12''3'.
            sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel '" + this.ToString(RutEmpresa).Replace("'", "''") + "'";
        }

        public void Getsp_invAuxiliar_Existencia_SqlCommand(object sender, System.EventArgs e)
        {
            // Only the last argument, bodega, is inlined as a quoted literal, with quotes doubled
            // as in the registry handler; the other eight are passed as named parameters. The
            // trailing \r\n only ends the text with a line break.
            sp_invAuxiliar_Existencia.SqlCommand = "EXECUTE sp_invAuxiliar_Existencia_Stim @fechai, @fechaf, @codbusi, @codbusf, @famini, @famfin, @subini, @subfin,'" + this.ToString(bodega).Replace("'", "''") + "'\r\n";
            // fecini and fecfin supply the date bounds. Nothing here checks their order, so a pair
            // where fecini is later than fecfin reaches the procedure unchanged.
            sp_invAuxiliar_Existencia.Parameters["@fechai"].ParameterValue = fecini;
            sp_invAuxiliar_Existencia.Parameters["@fechaf"].ParameterValue = fecfin;
            // The code, family and sub bounds are fixed strings rather than report inputs. Each
            // pair runs from "0" up to a run of Z characters, so every run passes the same bounds.
            // Which rows fall between them is decided by the procedure.
            sp_invAuxiliar_Existencia.Parameters["@codbusi"].ParameterValue = "0";
            sp_invAuxiliar_Existencia.Parameters["@codbusf"].ParameterValue = "ZZZZZZZZZZZZ";
            sp_invAuxiliar_Existencia.Parameters["@famini"].ParameterValue = "0";
            sp_invAuxiliar_Existencia.Parameters["@famfin"].ParameterValue = "ZZZZZZZZZZZZ";
            sp_invAuxiliar_Existencia.Parameters["@subini"].ParameterValue = '0';
            sp_invAuxiliar_Existencia.Parameters["@subfin"].ParameterValue = "ZZZZZZZZZZ";
        }
    }
}
