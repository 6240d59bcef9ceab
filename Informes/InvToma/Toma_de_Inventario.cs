namespace Reports
{
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Components;
    using Stimulsoft.Report.Dictionary;
    using Stimulsoft.Report.Events;
    using System;
    using System.Data;
    using System.Drawing;

    /// <summary>
    /// Informe 15 "Informe Toma de Inventario": the lines of one physical count, each article with
    /// its logical and counted stock and the counted less the logical. MdlVariables.Informe sets
    /// codToma, bodega and fecha from the globals codToma, bodegaToma and fechaToma.
    /// </summary>
    public class Toma_de_Inventario : StiReport
    {
        /// <summary>Never null: Listado reads its type before it sets it.</summary>
        public string RutEmpresa = "";
        public int codToma;
        public int bodega;
        public DateTime fecha = DateTime.Today;
        public StiPage Page1;
        public StiReportTitleBand ReportTitleBand1;
        public StiHeaderBand HeaderBand1;
        public StiDataBand DataBand1;
        public sp_Registro_SelDataSource sp_Registro_Sel;
        public sp_invTomaDataSource sp_invToma;

        public Toma_de_Inventario()
        {
            this.InitializeComponent();
        }

        #region Events
        public void Text1__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_Registro_Sel.nombre_fantasia, true);
        public void Text2__GetValue(object sender, StiGetValueEventArgs e) => e.Value = Today.ToString("dd-MM-yyyy");
        /// <summary>The warehouse name comes from the first line; a count with no lines shows its number only.</summary>
        public void Text4__GetValue(object sender, StiGetValueEventArgs e) =>
            e.Value = "Toma N° " + codToma + "   Bodega: " + bodega + " " + sp_invToma.nombod + "   Fecha: " + fecha.ToString("dd-MM-yyyy");
        public void codbus__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invToma.codbus, true);
        public void nomart__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invToma.nomart, true);
        public void abruni__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invToma.abruni, true);
        public void stock_logico__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invToma.stock_logico.ToString("N2");
        public void stock_fisico__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invToma.stock_fisico.ToString("N2");
        public void diferencia__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invToma.diferencia.ToString("N2");

        public void Getsp_Registro_Sel_SqlCommand(object sender, EventArgs e)
        {
            sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel @RutEmpresa";
            sp_Registro_Sel.Parameters["@RutEmpresa"].ParameterValue = RutEmpresa;
        }

        public void Getsp_invToma_SqlCommand(object sender, EventArgs e)
        {
            sp_invToma.SqlCommand = "execute sp_invToma @codtoma,@bodega,@fecha";
            sp_invToma.Parameters["@codtoma"].ParameterValue = codToma;
            sp_invToma.Parameters["@bodega"].ParameterValue = bodega;
            sp_invToma.Parameters["@fecha"].ParameterValue = fecha.Date;
        }
        #endregion

        #region StiReport.Initialize
        StiText Texto(StiBand banda, string nombre, double x, double ancho, string texto, StiGetValueEventHandler valor = null, bool derecha = false)
        {
            var t = new StiText { Name = nombre, Text = texto, ClientRectangle = new RectangleD(x, 0, ancho, banda.ClientRectangle.Height), Page = Page1, Parent = banda };
            if (valor != null) t.GetValue += valor;
            if (derecha) t.HorAlignment = StiTextHorAlignment.Right;
            banda.Components.Add(t);
            return t;
        }

        private void InitializeComponent()
        {
            this.ReportName = "Toma de Inventario";
            this.ReportAlias = "Toma de Inventario";
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.Page1 = new StiPage { Name = "Page1", PageWidth = 21.6, PageHeight = 27.9, Margins = new StiMargins(0.5, 0.5, 0.5, 0.5), Report = this };
            this.ReportTitleBand1 = new StiReportTitleBand { Name = "ReportTitleBand1", ClientRectangle = new RectangleD(0, 0, 20.6, 2), Page = Page1, Parent = Page1 };
            this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1", ClientRectangle = new RectangleD(0, 2.2, 20.6, 0.5), Page = Page1, Parent = Page1 };
            this.DataBand1 = new StiDataBand { Name = "DataBand1", DataSourceName = "sp_invToma", ClientRectangle = new RectangleD(0, 2.9, 20.6, 0.5), Page = Page1, Parent = Page1 };
            Texto(ReportTitleBand1, "Text1", 0, 15, null, Text1__GetValue).Font = new Font("Arial", 10, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text2", 15.6, 5, null, Text2__GetValue, true);
            var titulo = Texto(ReportTitleBand1, "Text3", 0, 20.6, "Toma de Inventario");
            titulo.ClientRectangle = new RectangleD(0, 0.6, 20.6, 0.8);
            titulo.HorAlignment = StiTextHorAlignment.Center;
            titulo.Font = new Font("Arial", 14, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text4", 0, 20.6, null, Text4__GetValue).ClientRectangle = new RectangleD(0, 1.4, 20.6, 0.5);
            string[] titulos = { "Código", "Descripción", "UM", "Stock Lógico", "Stock Físico", "Diferencia" };
            double[] anchos = { 2.8, 8, 1.2, 2.6, 2.6, 2.6 };
            StiGetValueEventHandler[] valores = { codbus__GetValue, nomart__GetValue, abruni__GetValue, stock_logico__GetValue, stock_fisico__GetValue, diferencia__GetValue };
            string[] nombres = { "codbus", "nomart", "abruni", "stock_logico", "stock_fisico", "diferencia" };
            double x = 0;
            for (int i = 0; i < titulos.Length; i++)
            {
                Texto(HeaderBand1, "Text" + (5 + i), x, anchos[i], titulos[i], null, i >= 3).Font = new Font("Arial", 8, FontStyle.Bold);
                Texto(DataBand1, "Datasp_invToma_" + nombres[i], x, anchos[i], null, valores[i], i >= 3);
                x += anchos[i];
            }
            this.Page1.Components.AddRange(new StiComponent[] { ReportTitleBand1, HeaderBand1, DataBand1 });
            this.Pages.Clear();
            this.Pages.Add(Page1);

            this.Dictionary.Databases.Add(new StiSqlDatabase("Conexion", "Conexion", "", false));
            this.sp_Registro_Sel = new sp_Registro_SelDataSource();
            this.sp_Registro_Sel.Parameters.Add(new StiDataParameter("@RutEmpresa", (int)SqlDbType.NVarChar, 0));
            this.sp_Registro_Sel.Connecting += Getsp_Registro_Sel_SqlCommand;
            this.DataSources.Add(sp_Registro_Sel);
            this.sp_invToma = new sp_invTomaDataSource();
            this.sp_invToma.Parameters.AddRange(new StiDataParameter[] {
                new StiDataParameter("@codtoma", (int)SqlDbType.Int, 0), new StiDataParameter("@bodega", (int)SqlDbType.Int, 0),
                new StiDataParameter("@fecha", (int)SqlDbType.DateTime, 0)});
            this.sp_invToma.Connecting += Getsp_invToma_SqlCommand;
            this.DataSources.Add(sp_invToma);
        }
        #endregion

        public class sp_Registro_SelDataSource : StiSqlSource
        {
            public sp_Registro_SelDataSource() : base("Conexion", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30) { }
            public virtual string nombre_fantasia => (string)StiReport.ChangeType(this["nombre_fantasia"], typeof(string), true);
        }

        public class sp_invTomaDataSource : StiSqlSource
        {
            public sp_invTomaDataSource() : base("Conexion", "sp_invToma", "sp_invToma", "", true, false, 30) { }
            public virtual string codbus => (string)StiReport.ChangeType(this["codbus"], typeof(string), true);
            public virtual string nomart => (string)StiReport.ChangeType(this["nomart"], typeof(string), true);
            public virtual string abruni => (string)StiReport.ChangeType(this["abruni"], typeof(string), true);
            public virtual string nombod => (string)StiReport.ChangeType(this["nombod"], typeof(string), true);
            public virtual decimal stock_logico => (decimal)StiReport.ChangeType(this["stock_logico"], typeof(decimal), true);
            public virtual decimal stock_fisico => (decimal)StiReport.ChangeType(this["stock_fisico"], typeof(decimal), true);
            public virtual decimal diferencia => (decimal)StiReport.ChangeType(this["diferencia"], typeof(decimal), true);
        }
    }
}
