/*
 * Builds the SQL text for the report's two stored-procedure data sources, `sp_Registro_Sel` and
 * `sp_invStock_Critico`, and defines typed row accessors for each. The two handlers write the
 * `SqlCommand` of those sources: one from `RutEmpresa`, the other from fixed parameter values plus
 * `SoloSaldo`. The nested `StiSqlSource` subclasses start with empty command text. Each of their
 * properties reads one column of the current row by name and converts it to the declared type.
 */
using System;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report.Events;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Export;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report;

namespace Reports
{
    public partial class Stock_por_Articulo : Stimulsoft.Report.StiReport
    {
      /// <summary>
      /// Builds the call to `sp_Registro_Sel` with `RutEmpresa` as a single quoted literal
      /// argument.
      /// </summary>
      public void Getsp_Registro_Sel_SqlCommand(Object sender, System.EventArgs e) 
			{ 
				// Each single quote is doubled so the value stays inside its SQL literal. For
				// example, O'Neil becomes `execute sp_Registro_Sel 'O''Neil'`. When the conversion
				// yields null, the `??` substitutes an empty string, giving `execute
				// sp_Registro_Sel ''`.
				sp_Registro_Sel.SqlCommand="execute sp_Registro_Sel '"+(ToString(RutEmpresa) ?? "").Replace("'", "''")+"'";
			}
			
            /// <summary>
            /// Sets the command for `sp_invStock_Critico`. Eight named placeholders are bound
            /// through the source's `Parameters` collection, and `SoloSaldo` is appended as a ninth
            /// positional argument.
            /// </summary>
            public void Getsp_invStock_Critico_SqlCommand(Object sender, System.EventArgs e)
            { 
				// The `SoloSaldo` text is concatenated directly, without quotes. If it converts to
				// "1", the command ends with `,@subfin,1`. The placeholder names must match
				// entries in `Parameters`, or the assignments below fail on lookup.
				sp_invStock_Critico.SqlCommand="execute sp_invStock_Critico  @codbusi ,@codbusf ,@codbodi ,@codbodf ,@famini,@famfin,@subini,@subfin,"+ToString(SoloSaldo);
				// Each bound parameter gets a literal value here, so no user input reaches the
				// procedure except `SoloSaldo`. `@codbusi` and `@codbusf` form a string pair from
				// "" to "ZZZZZZZ".
				sp_invStock_Critico.Parameters["@codbusi"].ParameterValue = "";
				sp_invStock_Critico.Parameters["@codbusf"].ParameterValue = "ZZZZZZZ";
				// The warehouse bounds are numeric, 0 to 100. The family and subfamily pairs below
				// mix an integer 0 for the lower bound with a string for the upper.
				sp_invStock_Critico.Parameters["@codbodi"].ParameterValue = 0;
				sp_invStock_Critico.Parameters["@codbodf"].ParameterValue = 100;
				sp_invStock_Critico.Parameters["@famini"].ParameterValue = 0;
				sp_invStock_Critico.Parameters["@famfin"].ParameterValue = "ZZZZZZZ";
				sp_invStock_Critico.Parameters["@subini"].ParameterValue = 0;
				sp_invStock_Critico.Parameters["@subfin"].ParameterValue = "ZZZZZZZ";
			}

			/// <summary>
			/// Typed view of the `sp_Registro_Sel` result. Each property exposes one column of the
			/// row the report is currently on.
			/// </summary>
			public class sp_Registro_SelDataSource : StiSqlSource
			{
				/// <summary>
				/// Arguments are the connection name, source name, alias, empty command text,
				/// connect-on-start true, reconnect-per-row false and a command timeout of 30.
				/// `Getsp_Registro_Sel_SqlCommand` assigns the command that actually runs.
				/// </summary>
				public sp_Registro_SelDataSource():
						base("ConexiónPrixusAlremex","sp_Registro_Sel","sp_Registro_Sel","",true,false,30){}
			
				#region data
				/// <summary>
				/// Each getter looks up the column by its exact name in `this[...]` and passes it
				/// to `ChangeType` with the property's type. A renamed column in the procedure's
				/// output breaks the matching property.
				/// </summary>
				public virtual System.Int32 idcomuna
				{
					get {return (System.Int32)ChangeType(this["idcomuna"], typeof(System.Int32), true);}
				}
				public virtual System.String empresa
				{
					get {return (System.String)ChangeType(this["empresa"], typeof(System.String), true);}
				}
				public virtual System.Int32 rutemp
				{
					get {return (System.Int32)ChangeType(this["rutemp"], typeof(System.Int32), true);}
				}
				public virtual System.String digemp
				{
					get {return (System.String)ChangeType(this["digemp"], typeof(System.String), true);}
				}
				public virtual System.String diremp
				{
					get {return (System.String)ChangeType(this["diremp"], typeof(System.String), true);}
				}
				public virtual System.Int32 regemp
				{
					get {return (System.Int32)ChangeType(this["regemp"], typeof(System.Int32), true);}
				}
				public virtual System.String ciudad
				{
					get {return (System.String)ChangeType(this["ciudad"], typeof(System.String), true);}
				}
				public virtual System.String fonemp1
				{
					get {return (System.String)ChangeType(this["fonemp1"], typeof(System.String), true);}
				}
				public virtual System.String faxemp1
				{
					get {return (System.String)ChangeType(this["faxemp1"], typeof(System.String), true);}
				}
				public virtual System.String emaemp
				{
					get {return (System.String)ChangeType(this["emaemp"], typeof(System.String), true);}
				}
				public virtual System.String giremp
				{
					get {return (System.String)ChangeType(this["giremp"], typeof(System.String), true);}
				}
				public virtual System.String codigo_postal
				{
					get {return (System.String)ChangeType(this["codigo_postal"], typeof(System.String), true);}
				}
				public virtual System.Int32 codigo_actividad
				{
					get {return (System.Int32)ChangeType(this["codigo_actividad"], typeof(System.Int32), true);}
				}
				public virtual System.String nombre_rep
				{
					get {return (System.String)ChangeType(this["nombre_rep"], typeof(System.String), true);}
				}
				public virtual System.Int32 rut_rep
				{
					get {return (System.Int32)ChangeType(this["rut_rep"], typeof(System.Int32), true);}
				}
				public virtual System.String dv_rep
				{
					get {return (System.String)ChangeType(this["dv_rep"], typeof(System.String), true);}
				}
				public virtual System.String giro
				{
					get {return (System.String)ChangeType(this["giro"], typeof(System.String), true);}
				}
				public virtual System.String oficina_sii
				{
					get {return (System.String)ChangeType(this["oficina_sii"], typeof(System.String), true);}
				}
				/// <summary>
				/// The column is cast to `DateTime` after `ChangeType`. A value that cannot convert
				/// to a date fails when this property is read.
				/// </summary>
				public virtual System.DateTime fecha_resol
				{
					get {return (System.DateTime)ChangeType(this["fecha_resol"], typeof(System.DateTime), true);}
				}
				public virtual System.Int32 numero_resol
				{
					get {return (System.Int32)ChangeType(this["numero_resol"], typeof(System.Int32), true);}
				}
				public virtual System.String observaciones
				{
					get {return (System.String)ChangeType(this["observaciones"], typeof(System.String), true);}
				}
				public virtual System.String Comuna
				{
					get {return (System.String)ChangeType(this["Comuna"], typeof(System.String), true);}
				}
				public virtual System.String nombre_fantasia
				{
					get {return (System.String)ChangeType(this["nombre_fantasia"], typeof(System.String), true);}
				}
				#endregion data
			}
        /// <summary>
        /// Typed view of the `sp_invStock_Critico` result. It uses the same connection and settings
        /// as the other source and is likewise filled by its `SqlCommand` handler.
        /// </summary>
        public class sp_invStock_CriticoDataSource : StiSqlSource
        {
            public sp_invStock_CriticoDataSource()
                : base("ConexiónPrixusAlremex", "sp_invStock_Critico", "sp_invStock_Critico", "", true, false, 30)
            {
            }

            #region data
            /// <summary>
            /// `CODBUS` is read with upper-case letters while most other columns here are
            /// lower-case. The string must match the result column as written.
            /// </summary>
            public virtual System.String CODBUS
            {
                get { return (System.String)ChangeType(this["CODBUS"], typeof(System.String), true); }
            }
            public virtual System.String nomart
            {
                get { return (System.String)ChangeType(this["nomart"], typeof(System.String), true); }
            }
            public virtual System.Int32 codbod
            {
                get { return (System.Int32)ChangeType(this["codbod"], typeof(System.Int32), true); }
            }
            public virtual System.String nombod
            {
                get { return (System.String)ChangeType(this["nombod"], typeof(System.String), true); }
            }
            public virtual System.String abruni
            {
                get { return (System.String)ChangeType(this["abruni"], typeof(System.String), true); }
            }
            public virtual System.String codfam
            {
                get { return (System.String)ChangeType(this["codfam"], typeof(System.String), true); }
            }
            public virtual System.String ubiinv1
            {
                get { return (System.String)ChangeType(this["ubiinv1"], typeof(System.String), true); }
            }
            public virtual System.String ubiinv2
            {
                get { return (System.String)ChangeType(this["ubiinv2"], typeof(System.String), true); }
            }
            public virtual System.String ubiinv3
            {
                get { return (System.String)ChangeType(this["ubiinv3"], typeof(System.String), true); }
            }
            /// <summary>
            /// The quantity columns, from `minimo` through `saltot`, are converted to `Decimal`,
            /// while `codbod` is converted to `Int32`.
            /// </summary>
            public virtual System.Decimal minimo
            {
                get { return (System.Decimal)ChangeType(this["minimo"], typeof(System.Decimal), true); }
            }
            public virtual System.Decimal maximo
            {
                get { return (System.Decimal)ChangeType(this["maximo"], typeof(System.Decimal), true); }
            }
            public virtual System.Decimal stockminimo
            {
                get { return (System.Decimal)ChangeType(this["stockminimo"], typeof(System.Decimal), true); }
            }
            public virtual System.Decimal stockmaximo
            {
                get { return (System.Decimal)ChangeType(this["stockmaximo"], typeof(System.Decimal), true); }
            }
            /// <summary>
            /// `saltot` is the last column exposed. It is read and converted the same way as the
            /// decimal limits above it.
            /// </summary>
            public virtual System.Decimal saltot
            {
                get { return (System.Decimal)ChangeType(this["saltot"], typeof(System.Decimal), true); }
            }
            #endregion data
        }
    }
}
