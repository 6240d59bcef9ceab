namespace StiReports
{
    using System;
    using System.Windows.Forms;
    using System.Drawing.Printing;
    using Stimulsoft.Controls;
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Dialogs;
    using Stimulsoft.Report.Components;
    
    public partial class Entregas_por_Solicitud : Stimulsoft.Report.StiReport
    {
        
        /// <summary>
        /// Handler that fills sp_Registro_Sel's command with a call to the stored procedure of the
        /// same name, passing RutEmpresa as a quoted text argument.
        /// </summary>
        public void Getsp_Registro_Sel_SqlCommand(object sender, System.EventArgs e)
        {
            // Doubling each single quote keeps the value inside one SQL string literal; for
            // example a value of 12'3 becomes execute sp_Registro_Sel '12''3'.
            sp_Registro_Sel.SqlCommand = ("execute sp_Registro_Sel '" + this.ToString(RutEmpresa).Replace("'", "''") + "'");
        }
        
        /// <summary>
        /// Handler that sets the text of the sp_invTrazaSOL_CON call and assigns every named
        /// parameter it lists, so the command can run without further input.
        /// </summary>
        public void Getsp_invTrazaSOL_CON_SqlCommand(object sender, System.EventArgs e)
        {
            // The pieces join into one line whose last placeholder is @solosaldo, followed by a
            // trailing CRLF; the placeholders are listed with @usuario before @solosaldo, while
            // the values below are assigned by name in another order.
            sp_invTrazaSOL_CON.SqlCommand = "execute sp_invTrazaSOL_CON @numdoci,@numdocf,@coduninegi,@coduninegf,@emisioni," +
                "@emisionf,@codbusi,@codbusf,@codfami,@codfamf,@codsubi,@codsubf,@usuario,@solos" +
                "aldo\r\n";
            // Each pair of parameters ending in i and f gets a low and a high value, here 0 and
            // 99999999999; that high literal is above Int32.MaxValue, so it is a long.
            sp_invTrazaSOL_CON.Parameters["@numdoci"].ParameterValue = 0;
            sp_invTrazaSOL_CON.Parameters["@numdocf"].ParameterValue = 99999999999;
            sp_invTrazaSOL_CON.Parameters["@coduninegi"].ParameterValue = 0;
            sp_invTrazaSOL_CON.Parameters["@coduninegf"].ParameterValue = 999999;
            // Only the two dates and the balance flag vary with report input; every other value in
            // this method is a constant.
            sp_invTrazaSOL_CON.Parameters["@emisioni"].ParameterValue = FecIni;
            sp_invTrazaSOL_CON.Parameters["@emisionf"].ParameterValue = FecFin;
            sp_invTrazaSOL_CON.Parameters["@codbusi"].ParameterValue = 0;
            // The code pairs get 0 as low value and the text "Z" as high value, so the low and
            // high values differ in type.
            sp_invTrazaSOL_CON.Parameters["@codbusf"].ParameterValue = "Z";
            sp_invTrazaSOL_CON.Parameters["@codfami"].ParameterValue = 0;
            sp_invTrazaSOL_CON.Parameters["@codfamf"].ParameterValue = "Z";
            sp_invTrazaSOL_CON.Parameters["@codsubi"].ParameterValue = 0;
            sp_invTrazaSOL_CON.Parameters["@codsubf"].ParameterValue = "Z";
            sp_invTrazaSOL_CON.Parameters["@solosaldo"].ParameterValue = SoloSaldo;
            sp_invTrazaSOL_CON.Parameters["@usuario"].ParameterValue = "0";
        }
        
        /// <summary>
        /// Handler that builds the business-unit pick list with a first entry of IdUniNeg 0
        /// described as (TODAS).
        /// </summary>
        public void GetconUnidadNegocio_SqlCommand(object sender, System.EventArgs e)
        {
            // UNION removes duplicate rows, so the 0/(TODAS) row appears once, plus one row per
            // distinct pair from conUnidadNegocio.
            conUnidadNegocio.SqlCommand = "select 0 AS IdUniNeg,\'(TODAS)\' AS descripcion\r\nUNION\r\nselect IdUniNeg,descripcion from c" +
                "onUnidadNegocio";
        }
        
        /// <summary>
        /// Handler that fetches the id and description of the business unit chosen in UniNegocios.
        /// </summary>
        public void GetDatosUnidaddeNegocio_SqlCommand(object sender, System.EventArgs e)
        {
            // UniNegocios is compared as a quoted text literal against idunineg, with single
            // quotes doubled as in the sp_Registro_Sel handler.
            DatosUnidaddeNegocio.SqlCommand = ("select idUniNeg,descripcion from conUnidadNegocio  where idunineg='" + this.ToString(UniNegocios).Replace("'", "''") + "'");
        }
        
        public void GetListaUsuarios_SqlCommand(object sender, System.EventArgs e)
        {
            ListaUsuarios.SqlCommand = "select \'0\' as login,\'(TODOS)\' as nombre from [Peldarex].[dbo].[Usuarios]\r\nunion\r\nselect lo" +
                "gin,nombre from [Peldarex].[dbo].[Usuarios]";
        }
        
        /// <summary>
        /// Handler that assigns ListaArticulos the same query text the ListaUsuarios handler uses,
        /// so both sources return login and nombre columns.
        /// </summary>
        public void GetListaArticulos_SqlCommand(object sender, System.EventArgs e)
        {
            ListaArticulos.SqlCommand = "select \'0\' as login,\'(TODOS)\' as nombre from [Peldarex].[dbo].[Usuarios]\r\nunion\r\nselect lo" +
                "gin,nombre from [Peldarex].[dbo].[Usuarios]";
        }
        
        /// <summary>
        /// Typed row reader for sp_Registro_Sel; each property reads the column with the same name
        /// from the current row and converts it with StiReport.ChangeType.
        /// </summary>
        public class sp_Registro_SelDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            /// <summary>
            /// The empty string passed to the base is the initial command text;
            /// Getsp_Registro_Sel_SqlCommand supplies the real one.
            /// </summary>
            public sp_Registro_SelDataSource() : 
                    base("CONECCIONAPRIXUS", "sp_Registro_Sel", "sp_Registro_Sel", @"", true, false, 30)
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
            /// Reads the imagen1 column as a raw byte array; no decoding happens here.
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
        /// Typed row reader for sp_invTrazaSOL_CON, with one property per column the procedure
        /// returns, converted to the declared type on each read.
        /// </summary>
        public class sp_invTrazaSOL_CONDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public sp_invTrazaSOL_CONDataSource() : 
                    base("CONECCIONAPRIXUS", "sp_invTrazaSOL_CON", "sp_invTrazaSOL_CON", @"", true, false, 30)
            {
            }
            /// <summary>
            /// numSOL is read as int, while numCON is read as string.
            /// </summary>
            public virtual int numSOL
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["numSOL"], typeof(int), true)));
                }
            }
            public virtual int coddoc
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["coddoc"], typeof(int), true)));
                }
            }
            /// <summary>
            /// The DateTime properties convert the column through StiReport.ChangeType on every
            /// access rather than caching the value.
            /// </summary>
            public virtual DateTime fecdoc
            {
                get
                {
                    return ((DateTime)(StiReport.ChangeType(this["fecdoc"], typeof(DateTime), true)));
                }
            }
            public virtual int numlin
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["numlin"], typeof(int), true)));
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
            public virtual decimal cantidad
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["cantidad"], typeof(decimal), true)));
                }
            }
            public virtual decimal salcan
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["salcan"], typeof(decimal), true)));
                }
            }
            public virtual decimal preuni
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["preuni"], typeof(decimal), true)));
                }
            }
            public virtual DateTime fecent
            {
                get
                {
                    return ((DateTime)(StiReport.ChangeType(this["fecent"], typeof(DateTime), true)));
                }
            }
            public virtual string numCON
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["numCON"], typeof(string), true)));
                }
            }
            public virtual DateTime fecdocCON
            {
                get
                {
                    return ((DateTime)(StiReport.ChangeType(this["fecdocCON"], typeof(DateTime), true)));
                }
            }
            public virtual int numlinCON
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["numlinCON"], typeof(int), true)));
                }
            }
            public virtual string codbusCON
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["codbusCON"], typeof(string), true)));
                }
            }
            public virtual string nomartCON
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["nomartCON"], typeof(string), true)));
                }
            }
            /// <summary>
            /// The column name is coddocCon with a lowercase on, unlike the other CON columns; the
            /// indexer key must match the column name the procedure returns.
            /// </summary>
            public virtual int coddocCon
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["coddocCon"], typeof(int), true)));
                }
            }
            public virtual decimal cantidadCON
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["cantidadCON"], typeof(decimal), true)));
                }
            }
            public virtual decimal preuniCON
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["preuniCON"], typeof(decimal), true)));
                }
            }
            public virtual decimal salcanCON
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["salcanCON"], typeof(decimal), true)));
                }
            }
            public virtual string descripcion
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["descripcion"], typeof(string), true)));
                }
            }
            public virtual int codcen
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["codcen"], typeof(int), true)));
                }
            }
            /// <summary>
            /// The column is read under the name loging as it stands.
            /// </summary>
            public virtual string loging
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["loging"], typeof(string), true)));
                }
            }
            /// <summary>
            /// Saldo is read as its own column from the procedure result; it is not computed from
            /// cantidad or salcan here.
            /// </summary>
            public virtual decimal Saldo
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["Saldo"], typeof(decimal), true)));
                }
            }
        }
        
        /// <summary>
        /// Row reader for the business-unit pick list, matching the IdUniNeg and descripcion
        /// columns built by GetconUnidadNegocio_SqlCommand, including the 0/(TODAS) row.
        /// </summary>
        public class conUnidadNegocioDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public conUnidadNegocioDataSource() : 
                    base("CONECCIONAPRIXUS", "conUnidadNegocio", "conUnidadNegocio", @"", true, false, 30)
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
        /// Row reader for the single business unit chosen through UniNegocios; it reads idUniNeg as
        /// long, while conUnidadNegocioDataSource reads the same column as int.
        /// </summary>
        public class DatosUnidaddeNegocioDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public DatosUnidaddeNegocioDataSource() : 
                    base("CONECCIONAPRIXUS", "DatosUnidaddeNegocio", "DatosUnidaddeNegocio", @"", true, false, 30)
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
        /// Row reader for the user pick list, with the login and nombre columns that
        /// GetListaUsuarios_SqlCommand selects.
        /// </summary>
        public class ListaUsuariosDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public ListaUsuariosDataSource() : 
                    base("CONECCIONAPRIXUS", "ListaUsuarios", "ListaUsuarios", @"", true, false, 30)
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
        /// Row reader for ListaArticulos, exposing the login and nombre columns that
        /// GetListaArticulos_SqlCommand's query returns.
        /// </summary>
        public class ListaArticulosDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            
            public ListaArticulosDataSource() : 
                    base("CONECCIONAPRIXUS", "ListaArticulos", "ListaArticulos", @"", true, false, 30)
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
    }
}
