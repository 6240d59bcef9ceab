namespace Reports
{
    using System;
    using System.Drawing.Printing;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Dialogs;
    using Stimulsoft.Report.Components;
    
    public partial class Stock_por_Articulo : Stimulsoft.Report.StiReport
    {
        
        /// <summary>
        /// This rebuilds the header query text each time the source asks for its command, so the
        /// current value of the tax number variable goes into the statement.
        /// </summary>
        public void Getsp_Registro_Sel_SqlCommand(object sender, System.EventArgs e)
        {
            // The tax number is turned into text before the command is built. The text is used as
            // a literal inside the statement, not as a bound parameter.
            string rut = this.ToString(RutEmpresa);
            // The procedure is called without an argument when the tax number is null or empty, so
            // a missing tax number sends a parameterless call instead of an empty quoted string.
            this.sp_Registro_Sel.SqlCommand = ("execute sp_Registro_Sel " + (string.IsNullOrEmpty(rut) ? "" : "'" + rut.Replace("'", "''") + "'"));
        }
        
        /// <summary>
        /// This sets the stock query text and all nine parameter values in one place each time it
        /// runs. Any value set elsewhere before this handler runs is overwritten.
        /// </summary>
        public void Getsp_invStock_Valorizado_SqlCommand(object sender, System.EventArgs e)
        {
            // The procedure takes its nine arguments by position, so this order of placeholders
            // must match the procedure's parameter list; adding or renaming a parameter means
            // changing this text and the Parameters collection together.
            this.sp_invStock_Valorizado.SqlCommand = "execute sp_invStock_Valorizado @codbusi ,@codbusf ,@codbodi ,@codbodf ,@famini,@famfin,@sub" +
                "ini,@subfin,@where";
            // The values below fix the search to its widest range on every run: codes from '0' to
            // 'Z', warehouses 0 to 999999, and families and subfamilies '0' to 'Z'. Nothing here
            // reads a report variable, so the printed report always covers every article and
            // warehouse that falls inside these bounds.
            this.sp_invStock_Valorizado.Parameters["@codbusi"].ParameterValue = '0';
            this.sp_invStock_Valorizado.Parameters["@codbusf"].ParameterValue = 'Z';
            // Warehouse codes are compared as numbers. A code above 999999 is left out unless this
            // bound is raised.
            this.sp_invStock_Valorizado.Parameters["@codbodi"].ParameterValue = 0;
            this.sp_invStock_Valorizado.Parameters["@codbodf"].ParameterValue = 999999;
            this.sp_invStock_Valorizado.Parameters["@famini"].ParameterValue = '0';
            this.sp_invStock_Valorizado.Parameters["@famfin"].ParameterValue = 'Z';
            this.sp_invStock_Valorizado.Parameters["@subini"].ParameterValue = '0';
            this.sp_invStock_Valorizado.Parameters["@subfin"].ParameterValue = 'Z';
            // The filter argument is passed as the character '0' and not as an empty value. The
            // procedure receives this same value on every run.
            this.sp_invStock_Valorizado.Parameters["@where"].ParameterValue = '0';
        }
        
        /// <summary>
        /// This is the single-row header source with the company's registration data. It is filled
        /// from the procedure call built above, through the named connection, with a 30-second
        /// command timeout.
        /// </summary>
        public class sp_Registro_SelDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            public sp_Registro_SelDataSource() : 
                    base("ConexiónPrixusAlremex", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30)
            {
            }
            /// <summary>
            /// Obtiene el valor de la columna 'idcomuna'.
            /// </summary>
            /// <returns>Valor de la columna idcomuna</returns>
            public virtual int idcomuna
            {
                get
                {
                    // Every getter converts the raw column value through ChangeType, so a column
                    // that is missing or of another type shows up when the property is read, not
                    // when the query runs.
                    return ((int)(StiReport.ChangeType(this["idcomuna"], typeof(int), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'empresa'.
            /// </summary>
            /// <returns>Valor de la columna empresa</returns>
            public virtual string empresa
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["empresa"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'rutemp'.
            /// </summary>
            /// <returns>Valor de la columna rutemp</returns>
            public virtual int rutemp
            {
                get
                {
                    // The tax number is read as an int and its check character comes from a
                    // separate string column.
                    return ((int)(StiReport.ChangeType(this["rutemp"], typeof(int), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'digemp'.
            /// </summary>
            /// <returns>Valor de la columna digemp</returns>
            public virtual string digemp
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["digemp"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'diremp'.
            /// </summary>
            /// <returns>Valor de la columna diremp</returns>
            public virtual string diremp
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["diremp"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'regemp'.
            /// </summary>
            /// <returns>Valor de la columna regemp</returns>
            public virtual int regemp
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["regemp"], typeof(int), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'ciudad'.
            /// </summary>
            /// <returns>Valor de la columna ciudad</returns>
            public virtual string ciudad
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["ciudad"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'fonemp1'.
            /// </summary>
            /// <returns>Valor de la columna fonemp1</returns>
            public virtual string fonemp1
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["fonemp1"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'faxemp1'.
            /// </summary>
            /// <returns>Valor de la columna faxemp1</returns>
            public virtual string faxemp1
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["faxemp1"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'emaemp'.
            /// </summary>
            /// <returns>Valor de la columna emaemp</returns>
            public virtual string emaemp
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["emaemp"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'giremp'.
            /// </summary>
            /// <returns>Valor de la columna giremp</returns>
            public virtual string giremp
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["giremp"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'codigo_postal'.
            /// </summary>
            /// <returns>Valor de la columna codigo_postal</returns>
            public virtual string codigo_postal
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["codigo_postal"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'codigo_actividad'.
            /// </summary>
            /// <returns>Valor de la columna codigo_actividad</returns>
            public virtual int codigo_actividad
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["codigo_actividad"], typeof(int), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'nombre_rep'.
            /// </summary>
            /// <returns>Valor de la columna nombre_rep</returns>
            public virtual string nombre_rep
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["nombre_rep"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'rut_rep'.
            /// </summary>
            /// <returns>Valor de la columna rut_rep</returns>
            public virtual int rut_rep
            {
                get
                {
                    // As with the company, the representative's number and its check character
                    // come from two separate columns.
                    return ((int)(StiReport.ChangeType(this["rut_rep"], typeof(int), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'dv_rep'.
            /// </summary>
            /// <returns>Valor de la columna dv_rep</returns>
            public virtual string dv_rep
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["dv_rep"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'giro'.
            /// </summary>
            /// <returns>Valor de la columna giro</returns>
            public virtual string giro
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["giro"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'oficina_sii'.
            /// </summary>
            /// <returns>Valor de la columna oficina_sii</returns>
            public virtual string oficina_sii
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["oficina_sii"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'fecha_resol'.
            /// </summary>
            /// <returns>Valor de la columna fecha_resol</returns>
            public virtual System.DateTime fecha_resol
            {
                get
                {
                    // A date column that cannot be converted to DateTime fails here, when the
                    // field is read.
                    return ((System.DateTime)(StiReport.ChangeType(this["fecha_resol"], typeof(System.DateTime), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'numero_resol'.
            /// </summary>
            /// <returns>Valor de la columna numero_resol</returns>
            public virtual int numero_resol
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["numero_resol"], typeof(int), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'observaciones'.
            /// </summary>
            /// <returns>Valor de la columna observaciones</returns>
            public virtual string observaciones
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["observaciones"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'Comuna'.
            /// </summary>
            /// <returns>Valor de la columna Comuna</returns>
            public virtual string Comuna
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["Comuna"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'nombre_fantasia'.
            /// </summary>
            /// <returns>Valor de la columna nombre_fantasia</returns>
            public virtual string nombre_fantasia
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["nombre_fantasia"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// This source returns one row per article and warehouse. It uses the same connection name
        /// and timeout as the header source, and its parameters are overwritten by the command
        /// handler above.
        /// </summary>
        public class sp_invStock_ValorizadoDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            public sp_invStock_ValorizadoDataSource() : 
                    base("ConexiónPrixusAlremex", "sp_invStock_Valorizado", "sp_invStock_Valorizado", "", true, false, 30)
            {
            }
            /// <summary>
            /// Obtiene el valor de la columna 'codbod'.
            /// </summary>
            /// <returns>Valor de la columna codbod</returns>
            public virtual int codbod
            {
                get
                {
                    // The warehouse code is an int, while article, family and subfamily bounds are
                    // text; the ranges passed to the procedure follow the same split.
                    return ((int)(StiReport.ChangeType(this["codbod"], typeof(int), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'nombod'.
            /// </summary>
            /// <returns>Valor de la columna nombod</returns>
            public virtual string nombod
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["nombod"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'codbus'.
            /// </summary>
            /// <returns>Valor de la columna codbus</returns>
            public virtual string codbus
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["codbus"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'nomart'.
            /// </summary>
            /// <returns>Valor de la columna nomart</returns>
            public virtual string nomart
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["nomart"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'abruni'.
            /// </summary>
            /// <returns>Valor de la columna abruni</returns>
            public virtual string abruni
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["abruni"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'salini'.
            /// </summary>
            /// <returns>Valor de la columna salini</returns>
            public virtual decimal salini
            {
                get
                {
                    // The opening balance, total balance and physical stock are read as decimal,
                    // so report totals built on them add up without floating-point rounding.
                    return ((decimal)(StiReport.ChangeType(this["salini"], typeof(decimal), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'saltot'.
            /// </summary>
            /// <returns>Valor de la columna saltot</returns>
            public virtual decimal saltot
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["saltot"], typeof(decimal), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'stofis'.
            /// </summary>
            /// <returns>Valor de la columna stofis</returns>
            public virtual decimal stofis
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["stofis"], typeof(decimal), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'codfam'.
            /// </summary>
            /// <returns>Valor de la columna codfam</returns>
            public virtual string codfam
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["codfam"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'codfam1'.
            /// </summary>
            /// <returns>Valor de la columna codfam1</returns>
            public virtual string codfam1
            {
                get
                {
                    // The report has two family columns, the family and a second family code, and
                    // both are read as text.
                    return ((string)(StiReport.ChangeType(this["codfam1"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'ubiinv1'.
            /// </summary>
            /// <returns>Valor de la columna ubiinv1</returns>
            public virtual string ubiinv1
            {
                get
                {
                    // The three storage location columns are read one by one; a location that is
                    // empty in the data still appears as its own field.
                    return ((string)(StiReport.ChangeType(this["ubiinv1"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'ubiinv2'.
            /// </summary>
            /// <returns>Valor de la columna ubiinv2</returns>
            public virtual string ubiinv2
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["ubiinv2"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'ubiinv3'.
            /// </summary>
            /// <returns>Valor de la columna ubiinv3</returns>
            public virtual string ubiinv3
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["ubiinv3"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Obtiene el valor de la columna 'codalt'.
            /// </summary>
            /// <returns>Valor de la columna codalt</returns>
            public virtual string codalt
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["codalt"], typeof(string), true)));
                }
            }
        }
    }
}
