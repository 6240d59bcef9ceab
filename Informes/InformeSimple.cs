using System;
using System.Collections.Generic;
using System.Data;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Components.TextFormats;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Events;

namespace Reports
{
    /// <summary>
    /// Base of the plain reports in Informes/ (each project links this file, so every assembly holds
    /// its own copy). It lays out a page header with the company (sp_Registro_Sel for RutEmpresa),
    /// the title, the subtitle and the issue date, then a header band with the column titles, one
    /// data band over the SQL source Datos with one text per column, and a footer with the column
    /// totals. A group on one value, with its own totals, is optional. The program sets the public
    /// fields with report("name"); names that start with @ are dictionary variables.
    /// </summary>
    public abstract class InformeSimple : StiReport
    {
        public string RutEmpresa = "";
        public string subtitulo = "";
        public StiPage Page1;
        public StiPageHeaderBand PageHeaderBand1;
        public StiHeaderBand HeaderBand1;
        public StiGroupHeaderBand GroupHeaderBand1;
        public StiDataBand DataBand1;
        public StiGroupFooterBand GroupFooterBand1;
        public StiFooterBand FooterBand1;
        public StiSqlSource sp_Registro_Sel;
        public StiSqlSource Datos;
        readonly Dictionary<StiDataParameter, Func<object>> valores = new Dictionary<StiDataParameter, Func<object>>();
        double x;
        int n;

        /// <summary>Quantities and amounts: two decimals, "," for decimals and "." for thousands.</summary>
        protected static readonly StiFormatService Numero = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
        protected static readonly StiFormatService Fecha = new StiDateFormatService("dd/MM/yyyy", " ");
        protected static readonly StiFormatService FechaGuion = new StiDateFormatService("dd-MM-yyyy", " ");
        protected static readonly StiFormatService Entero = new StiNumberFormatService(1, ",", 0, ".", 3, true, false, " ");

        /// <param name="nombre">ReportName, which FrmVisorStimulsoft reads to open what is double-clicked.</param>
        /// <param name="fuente">Name of the rows' source (the procedure it runs).</param>
        /// <param name="sql">Its command; the parameters come from <see cref="Parametro"/>.</param>
        protected InformeSimple(string nombre, string titulo, string fuente, string sql, bool apaisado = false)
        {
            ReportName = ReportAlias = nombre;
            ReportUnit = StiReportUnitType.Centimeters;
            Page1 = new StiPage(this) { Name = "Page1", PageWidth = apaisado ? 27.9 : 21.6, PageHeight = apaisado ? 21.6 : 27.9,
                                        Margins = new StiMargins(1, 1, 1, 1), PaperSize = System.Drawing.Printing.PaperKind.Letter };
            double ancho = Page1.PageWidth - 2;
            Dictionary.Databases.Add(new StiSqlDatabase("Conexion", "Conexion", "", false));
            sp_Registro_Sel = Fuente("sp_Registro_Sel", "execute sp_Registro_Sel @RutEmpresa");
            Parametro(sp_Registro_Sel, "@RutEmpresa", SqlDbType.VarChar, () => RutEmpresa ?? "");
            Datos = Fuente(fuente, sql);

            PageHeaderBand1 = Banda(new StiPageHeaderBand { Name = "PageHeaderBand1" }, 2.4);
            Texto(PageHeaderBand1, "Text1", 0, 0, ancho / 2, () => sp_Registro_Sel["nombre_fantasia"]);
            Texto(PageHeaderBand1, "Text2", 0, 0.4, ancho / 2, () => "R.U.T. : " + ToString(sp_Registro_Sel["rutemp"]) + "-" + ToString(sp_Registro_Sel["digemp"]));
            Texto(PageHeaderBand1, "Text3", ancho / 2, 0, ancho / 2, () => "Emisión: " + DateTime.Now.ToString("g"), StiTextHorAlignment.Right);
            Texto(PageHeaderBand1, "Text4", 0, 1, ancho, () => titulo, StiTextHorAlignment.Center);
            Texto(PageHeaderBand1, "Text5", 0, 1.5, ancho, () => TextoSubtitulo, StiTextHorAlignment.Center);
            HeaderBand1 = Banda(new StiHeaderBand { Name = "HeaderBand1" }, 0.5);
            DataBand1 = Banda(new StiDataBand { Name = "DataBand1", DataSourceName = fuente }, 0.5);
            FooterBand1 = Banda(new StiFooterBand { Name = "FooterBand1" }, 0.6);
            Pages.Clear();
            Pages.Add(Page1);
        }

        /// <summary>The line under the title: subtitulo, unless a report composes its own.</summary>
        protected virtual string TextoSubtitulo => subtitulo;

        StiSqlSource Fuente(string nombre, string sql)
        {
            var s = new StiSqlSource("Conexion", nombre, nombre, sql, true, false, 30) { Type = StiSqlSourceType.StoredProcedure };
            s.Connecting += (o, e) => { foreach (var p in s.Parameters) p.ParameterValue = valores[p](); };
            DataSources.Add(s);
            return s;
        }

        /// <summary>A parameter of the source, given its value from the report each time the source connects.</summary>
        protected void Parametro(StiSqlSource fuente, string nombre, SqlDbType tipo, Func<object> valor)
        {
            var p = new StiDataParameter(nombre, (int)tipo, 0);
            fuente.Parameters.Add(p);
            valores[p] = valor;
        }

        protected void Parametro(string nombre, SqlDbType tipo, Func<object> valor) => Parametro(Datos, nombre, tipo, valor);

        /// <summary>A value set on the report by a name that is no field; blank or missing gives the default.</summary>
        protected object Valor(string nombre, object omision)
        {
            var v = this[nombre];
            return v == null || v.ToString().Trim() == "" ? omision : v;
        }

        /// <summary>A dictionary variable (the names report("@x") sets) with its value when the program sets none.</summary>
        protected void Variable(string nombre, Type tipo, string valor) =>
            Dictionary.Variables.Add(new StiVariable("", nombre, nombre, "", tipo, valor, false, StiVariableInitBy.Value, false));

        T Banda<T>(T banda, double alto) where T : StiBand
        {
            banda.ClientRectangle = new RectangleD(0, 0, Page1.PageWidth - 2, alto);
            banda.Page = Page1;
            banda.Parent = Page1;
            Page1.Components.Add(banda);
            return banda;
        }

        protected StiText Texto(StiContainer banda, string nombre, double izq, double arriba, double ancho, Func<object> valor,
                                StiTextHorAlignment alineacion = StiTextHorAlignment.Left, StiFormatService formato = null)
        {
            var t = new StiText { Name = nombre, ClientRectangle = new RectangleD(izq, arriba, ancho, 0.4), HorAlignment = alineacion, Page = Page1, Parent = banda };
            if (formato != null) t.TextFormat = formato;
            t.GetValue += (s, e) => e.Value = formato == null ? ToString(valor()) : formato.Format(valor());
            banda.Components.Add(t);
            return t;
        }

        /// <summary>Next column: its title in the header band and a text of the data band showing the column of Datos.</summary>
        protected StiText Columna(string columna, string titulo, double ancho, StiFormatService formato = null) =>
            Columna(columna, titulo, ancho, () => Datos[columna], formato);

        protected StiText Columna(string nombre, string titulo, double ancho, Func<object> valor, StiFormatService formato = null)
        {
            var derecha = formato is StiNumberFormatService ? StiTextHorAlignment.Right : StiTextHorAlignment.Left;
            n++;
            Texto(HeaderBand1, "Titulo" + n, x, 0, ancho, () => titulo, derecha);
            var celda = Texto(DataBand1, "Data" + Datos.Name + "_" + nombre, x, 0, ancho, valor, derecha, formato);
            x += ancho;
            return celda;
        }

        /// <summary>Tag and tooltip of a cell: FrmVisorStimulsoft opens what the tag names when the cell is double-clicked.</summary>
        protected static void Enlace(StiText celda, Func<object> tag, string ayuda)
        {
            celda.GetTag += (s, e) => e.Value = tag();
            celda.GetToolTip += (s, e) => e.Value = ayuda;
        }

        /// <summary>The tag "grudoc@coddoc@number" by which FrmVisorStimulsoft opens the document of the row.</summary>
        protected void Documento(StiText celda, string numero, string separador = "@") =>
            Enlace(celda, () => ToString(Datos["grudoc"]) + separador + ToString(Datos["coddoc"]) + separador + ToString(Datos[numero]), "Doble click: abrir documento");

        /// <summary>The supplier of the row: "rut-dv name".</summary>
        protected object RutNombre() => ToString(Datos["rutcte"]) + "-" + ToString(Datos["digcte"]) + " " + ToString(Datos["nomcte"]);

        /// <summary>Rows start a new group whenever the value of clave changes; the header shows titulo.</summary>
        protected void Agrupar(Func<object> clave, Func<object> titulo)
        {
            GroupHeaderBand1 = new StiGroupHeaderBand { Name = "GroupHeaderBand1", ClientRectangle = new RectangleD(0, 0, Page1.PageWidth - 2, 0.5), Page = Page1, Parent = Page1 };
            GroupHeaderBand1.GetValue += (s, e) => e.Value = clave();
            Texto(GroupHeaderBand1, "TextGrupo", 0, 0, Page1.PageWidth - 2, titulo);
            GroupFooterBand1 = new StiGroupFooterBand { Name = "GroupFooterBand1", ClientRectangle = new RectangleD(0, 0, Page1.PageWidth - 2, 0.6), Page = Page1, Parent = Page1 };
            int i = Page1.Components.IndexOf(DataBand1);
            Page1.Components.Insert(i + 1, GroupFooterBand1);
            Page1.Components.Insert(i, GroupHeaderBand1);
        }

        /// <summary>
        /// Sum of a numeric column of Datos under its cell: in the footer over every row, and in the
        /// group footer over the rows of the group when there is a group. Rows add up as the data
        /// band renders each one, and the group sum starts again with each group. The first total
        /// puts the label (etiqueta) before it; nombre names the footer text.
        /// </summary>
        protected void Total(StiText celda, string columna, string nombre = null, string etiqueta = "Total")
        {
            decimal total = 0, grupo = 0;
            DataBand1.BeginRender += (s, e) => total = 0;
            DataBand1.Rendering += (s, e) => { var v = Convert.ToDecimal(Datos[columna] ?? 0m); total += v; grupo += v; };
            var r = celda.ClientRectangle;
            Texto(FooterBand1, nombre ?? "Total_" + columna, r.X, 0.1, r.Width, () => total, StiTextHorAlignment.Right, celda.TextFormat);
            if (FooterBand1.Components.Count == 1) Texto(FooterBand1, "TextTotal", 0, 0.1, r.X, () => etiqueta);
            if (GroupHeaderBand1 == null) return;
            GroupHeaderBand1.BeginRender += (s, e) => grupo = 0;
            Texto(GroupFooterBand1, "TotalGrupo_" + columna, r.X, 0.1, r.Width, () => grupo, StiTextHorAlignment.Right, celda.TextFormat);
            if (GroupFooterBand1.Components.Count == 1) Texto(GroupFooterBand1, "TextTotalGrupo", 0, 0.1, 4, () => "Total grupo");
        }
    }
}
