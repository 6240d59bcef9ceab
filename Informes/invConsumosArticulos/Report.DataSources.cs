/*
 * Supplies the SQL and parameter values for two stored-procedure data sources of a Stimulsoft
 * report, and exposes their result columns as typed properties. Two event handlers fill in each
 * source's command text: one binds seventeen named parameters from report fields, and the other
 * places a single company value into the statement as an escaped Unicode literal. Two nested
 * StiSqlSource subclasses, both built with the same "Conexión" first argument, read each column of
 * the current row by its name and convert the raw value to the property's type. The handlers set
 * the command text and parameter values, so they only take effect if they run before their source
 * runs its query.
 */
using System;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Components;

namespace Reports
{
    public partial class Report : Stimulsoft.Report.StiReport
    {
        /// <summary>
        /// Builds an execute statement that lists the seventeen variables by name. It then copies
        /// the report field with the same name, minus the "@", into each parameter.
        /// </summary>
        public void Getsp_invConsumoListar_SqlCommand(object sender, EventArgs e)
        {
            // The tabs and line breaks are only whitespace to SQL Server, so this is one execute
            // call with seventeen comma-separated arguments. They are passed by position, so their
            // order here must match the procedure's parameter order, not just their names.
            this.sp_invConsumoListar.SqlCommand = "execute sp_invConsumoListar\r\n" + 
		    "\t @tipo\r\n" + 
		    "\t ,@coduninegi \r\n" + 
		    "\t ,@coduninegf\r\n" + 
		    "\t ,@fecini\r\n" + 
		    "\t ,@fecfin\t \r\n" + 
		    "\t ,@numdoci\t \r\n" + 
             "     ,@numdocf\t \r\n" + 
		    "\t ,@codbusi\t \r\n" + 
             "     ,@codbusf\t \r\n" + 
		    "\t ,@codsubi\t\r\n" + 
         "     ,@codsubf\t\r\n" + 
		    "\t ,@codfami\t\r\n" + 
             "     ,@codfamf\t \r\n" + 
		    "\t ,@codbodi\t \r\n" + 
		    "\t ,@codbodf\r\n" + 
		    "\t ,@itemini\r\n" + 
		    "\t ,@itemfin\t";
            // Each parameter is looked up by name in the source's Parameters collection, so every
            // name used here must exist there. Because the assignments are by name, their order
            // does not matter, unlike the order inside the statement text.
            this.sp_invConsumoListar.Parameters["@tipo"].ParameterValue = this.tipo;
            this.sp_invConsumoListar.Parameters["@coduninegi"].ParameterValue = this.coduninegi;
            this.sp_invConsumoListar.Parameters["@coduninegf"].ParameterValue = this.coduninegf;
            this.sp_invConsumoListar.Parameters["@fecini"].ParameterValue = this.fecini;
            this.sp_invConsumoListar.Parameters["@fecfin"].ParameterValue = this.fecfin;
            this.sp_invConsumoListar.Parameters["@numdoci"].ParameterValue = this.numdoci;
            this.sp_invConsumoListar.Parameters["@numdocf"].ParameterValue = this.numdocf;
            this.sp_invConsumoListar.Parameters["@codbusi"].ParameterValue = this.codbusi;
            this.sp_invConsumoListar.Parameters["@codbusf"].ParameterValue = this.codbusf;
            this.sp_invConsumoListar.Parameters["@codsubi"].ParameterValue = this.codsubi;
            this.sp_invConsumoListar.Parameters["@codsubf"].ParameterValue = this.codsubf;
            this.sp_invConsumoListar.Parameters["@codfami"].ParameterValue = this.codfami;
            this.sp_invConsumoListar.Parameters["@codfamf"].ParameterValue = this.codfamf;
            this.sp_invConsumoListar.Parameters["@codbodi"].ParameterValue = this.codbodi;
            this.sp_invConsumoListar.Parameters["@codbodf"].ParameterValue = this.codbodf;
            this.sp_invConsumoListar.Parameters["@itemini"].ParameterValue = this.itemini;
            this.sp_invConsumoListar.Parameters["@itemfin"].ParameterValue = this.itemfin;
        }
        /// <summary>
        /// Unlike the first handler, this one binds no parameters. It writes the value directly
        /// into the statement text.
        /// </summary>
        public void Getsp_Registro_Sel_SqlCommand(object sender, EventArgs e)
        {
            // A null result from ToString falls back to an empty string through ??. Each single
            // quote is then doubled so the value stays inside the N'...' literal: a value ab'c
            // becomes N'ab''c'. The N prefix makes the literal Unicode (nvarchar).
            this.sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel N'" + (ToString(this.rutEmpresa) ?? string.Empty).Replace("'", "''") + "'";
        }

        /// <summary>
        /// Typed view of the rows returned by sp_invConsumoListar. The name and alias passed to the
        /// base match the field this.sp_invConsumoListar, whose SqlCommand the handler above sets.
        /// </summary>
        public class sp_invConsumoListarDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            public sp_invConsumoListarDataSource() : 
                    base("Conexión", "sp_invConsumoListar", "sp_invConsumoListar", "", true, false, 30)
            {
            }
            
            // Column properties
            public virtual string Tipo
            {
                // Every getter here follows one pattern. this["..."] reads the current row's
                // column by its exact name, and ChangeType converts it to the property type before
                // the cast.
                get
                {
                    return (string)ChangeType(this["Tipo"], typeof(string), true);
                }
            }

            public virtual long Numero
            {
                get
                {
                    // The cast unboxes the converted value as long, so this property depends on
                    // ChangeType producing a long for the Numero column.
                    return (long)ChangeType(this["Numero"], typeof(long), true);
                }
            }

            public virtual DateTime Fecha
            {
                get
                {
                    return (DateTime)ChangeType(this["Fecha"], typeof(DateTime), true);
                }
            }

            public virtual int Cod__Bodega
            {
                get
                {
                    // Property names come from column names, with each space or dot turned into an
                    // underscore. For example, "Cod. Bodega" gives the dot and the space two
                    // underscores, which yields Cod__Bodega.
                    return (int)ChangeType(this["Cod. Bodega"], typeof(int), true);
                }
            }

            public virtual string Des__Bodega
            {
                get
                {
                    return (string)ChangeType(this["Des. Bodega"], typeof(string), true);
                }
            }

            public virtual int Cod__U_Negocio
            {
                get
                {
                    // "Cod. U.Negocio" has a dot and a space, then one more dot, which yields
                    // Cod__U_Negocio. The next property, "Des. U. Negocio", yields Des__U__Negocio
                    // because it has a space after the second dot as well.
                    return (int)ChangeType(this["Cod. U.Negocio"], typeof(int), true);
                }
            }

            public virtual string Des__U__Negocio
            {
                get
                {
                    return (string)ChangeType(this["Des. U. Negocio"], typeof(string), true);
                }
            }

            public virtual string Codigo
            {
                get
                {
                    return (string)ChangeType(this["Codigo"], typeof(string), true);
                }
            }

            public virtual string Descripcion
            {
                get
                {
                    return (string)ChangeType(this["Descripcion"], typeof(string), true);
                }
            }

            public virtual string UM
            {
                get
                {
                    return (string)ChangeType(this["UM"], typeof(string), true);
                }
            }

            public virtual decimal Cantidad
            {
                get
                {
                    // Cantidad, Costo and Total_costo are each read from their own column. The
                    // class does not compute the total from quantity and cost, so it is whatever
                    // the procedure returns.
                    return (decimal)ChangeType(this["Cantidad"], typeof(decimal), true);
                }
            }

            public virtual decimal Costo
            {
                get
                {
                    return (decimal)ChangeType(this["Costo"], typeof(decimal), true);
                }
            }

            public virtual decimal Total_costo
            {
                get
                {
                    // The space in "Total costo" becomes a single underscore, giving Total_costo.
                    return (decimal)ChangeType(this["Total costo"], typeof(decimal), true);
                }
            }

            public virtual string Referencia
            {
                get
                {
                    return (string)ChangeType(this["Referencia"], typeof(string), true);
                }
            }

            public virtual long Num__Ref_
            {
                get
                {
                    // "Num. Ref." ends with a dot, so the property name ends with an underscore:
                    // Num__Ref_.
                    return (long)ChangeType(this["Num. Ref."], typeof(long), true);
                }
            }

            public virtual int Item_de_gasto
            {
                get
                {
                    // Read as int, while Codigo and the family codes are strings. Converting the
                    // "Item de gasto" column's value to int must succeed for this property to
                    // return.
                    return (int)ChangeType(this["Item de gasto"], typeof(int), true);
                }
            }

            public virtual string Cod__Familia
            {
                get
                {
                    return (string)ChangeType(this["Cod. Familia"], typeof(string), true);
                }
            }

            public virtual string Cod__SubFamilia
            {
                get
                {
                    return (string)ChangeType(this["Cod. SubFamilia"], typeof(string), true);
                }
            }

            public virtual string Cod__Articulo
            {
                get
                {
                    return (string)ChangeType(this["Cod. Articulo"], typeof(string), true);
                }
            }

            public virtual int grudoc
            {
                get
                {
                    // grudoc and coddoc have no spaces or dots in their column names, so the
                    // property names match the columns exactly.
                    return (int)ChangeType(this["grudoc"], typeof(int), true);
                }
            }

            public virtual int coddoc
            {
                get
                {
                    return (int)ChangeType(this["coddoc"], typeof(int), true);
                }
            }

            public virtual string Des__Item
            {
                get
                {
                    return (string)ChangeType(this["Des. Item"], typeof(string), true);
                }
            }
        }

        /// <summary>
        /// Typed view of the rows returned by sp_Registro_Sel. Which rows come back depends on the
        /// company value that Getsp_Registro_Sel_SqlCommand places into the statement.
        /// </summary>
        public class sp_Registro_SelDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            public sp_Registro_SelDataSource() : 
                    base("Conexión", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30)
            {
            }
            
            // Column properties
            public virtual int idcomuna
            {
                get
                {
                    // Same pattern as the first source: the current row's column is read by name
                    // and converted with ChangeType to the declared type.
                    return (int)ChangeType(this["idcomuna"], typeof(int), true);
                }
            }

            public virtual string empresa
            {
                get
                {
                    return (string)ChangeType(this["empresa"], typeof(string), true);
                }
            }

            public virtual int rutemp
            {
                get
                {
                    // rutemp is read as int, while digemp is a separate string column. Any text
                    // that combines the two has to be built from both properties.
                    return (int)ChangeType(this["rutemp"], typeof(int), true);
                }
            }

            public virtual string digemp
            {
                get
                {
                    return (string)ChangeType(this["digemp"], typeof(string), true);
                }
            }

            public virtual string diremp
            {
                get
                {
                    return (string)ChangeType(this["diremp"], typeof(string), true);
                }
            }

            public virtual int regemp
            {
                get
                {
                    return (int)ChangeType(this["regemp"], typeof(int), true);
                }
            }

            public virtual string ciudad
            {
                get
                {
                    return (string)ChangeType(this["ciudad"], typeof(string), true);
                }
            }

            public virtual string fonemp1
            {
                get
                {
                    return (string)ChangeType(this["fonemp1"], typeof(string), true);
                }
            }

            public virtual string faxemp1
            {
                get
                {
                    return (string)ChangeType(this["faxemp1"], typeof(string), true);
                }
            }

            public virtual string emaemp
            {
                get
                {
                    return (string)ChangeType(this["emaemp"], typeof(string), true);
                }
            }

            public virtual string giremp
            {
                get
                {
                    return (string)ChangeType(this["giremp"], typeof(string), true);
                }
            }

            public virtual string codigo_postal
            {
                get
                {
                    return (string)ChangeType(this["codigo_postal"], typeof(string), true);
                }
            }

            public virtual int codigo_actividad
            {
                get
                {
                    // codigo_actividad is converted to int, whereas codigo_postal just above is
                    // kept as a string. The type of each property is fixed by its cast, not by the
                    // column.
                    return (int)ChangeType(this["codigo_actividad"], typeof(int), true);
                }
            }

            public virtual string nombre_rep
            {
                get
                {
                    return (string)ChangeType(this["nombre_rep"], typeof(string), true);
                }
            }

            public virtual int rut_rep
            {
                get
                {
                    // rut_rep is an int with its own dv_rep string, but rut_firmante further down
                    // is a string. Code that reads the two must handle the different types.
                    return (int)ChangeType(this["rut_rep"], typeof(int), true);
                }
            }

            public virtual string dv_rep
            {
                get
                {
                    return (string)ChangeType(this["dv_rep"], typeof(string), true);
                }
            }

            public virtual string giro
            {
                get
                {
                    return (string)ChangeType(this["giro"], typeof(string), true);
                }
            }

            public virtual string oficina_sii
            {
                get
                {
                    return (string)ChangeType(this["oficina_sii"], typeof(string), true);
                }
            }

            public virtual DateTime fecha_resol
            {
                get
                {
                    // The value is unboxed as DateTime after conversion. fecha_resol and
                    // fecha_resol_bol are read the same way, each from its own column.
                    return (DateTime)ChangeType(this["fecha_resol"], typeof(DateTime), true);
                }
            }

            public virtual int numero_resol
            {
                get
                {
                    // numero_resol and numero_resol_bol are separate int columns, read
                    // independently, just like their matching dates.
                    return (int)ChangeType(this["numero_resol"], typeof(int), true);
                }
            }

            public virtual string observaciones
            {
                get
                {
                    return (string)ChangeType(this["observaciones"], typeof(string), true);
                }
            }

            public virtual string nombre_fantasia
            {
                get
                {
                    return (string)ChangeType(this["nombre_fantasia"], typeof(string), true);
                }
            }

            public virtual string Comuna
            {
                get
                {
                    // Comuna is the only column name here with an uppercase first letter.
                    // this["..."] needs this exact spelling, as it does for every other name.
                    return (string)ChangeType(this["Comuna"], typeof(string), true);
                }
            }

            public virtual string rut_firmante
            {
                get
                {
                    return (string)ChangeType(this["rut_firmante"], typeof(string), true);
                }
            }

            public virtual DateTime fecha_resol_bol
            {
                get
                {
                    return (DateTime)ChangeType(this["fecha_resol_bol"], typeof(DateTime), true);
                }
            }

            public virtual int numero_resol_bol
            {
                get
                {
                    return (int)ChangeType(this["numero_resol_bol"], typeof(int), true);
                }
            }

            public virtual string nombre_Acepta
            {
                get
                {
                    // Last column of the second source, read as a string like the other text
                    // columns.
                    return (string)ChangeType(this["nombre_Acepta"], typeof(string), true);
                }
            }
        }
    }
}
