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
    using System.Globalization;

    /// <summary>
    /// Informe 5 / Listado 5 "Compras Mensuales": the purchase receipts summed by year and month,
    /// with their number and amount, and the totals. The program sets only RutEmpresa, so FecIni and
    /// FecFin keep their defaults and every receipt to today counts.
    /// </summary>
    public class Compras_Mensuales : StiReport
    {
        /// <summary>Never null: Listado reads its type before it sets it.</summary>
        public string RutEmpresa = "";
        public DateTime FecIni = new DateTime(1900, 1, 1);
        public DateTime FecFin = DateTime.Today;
        public int totalDocumentos;
        public decimal totalCompras;
        public StiPage Page1;
        public StiReportTitleBand ReportTitleBand1;
        public StiHeaderBand HeaderBand1;
        public StiDataBand DataBand1;
        public StiFooterBand FooterBand1;
        public sp_Registro_SelDataSource sp_Registro_Sel;
        public sp_invComprasMensualesDataSource sp_invComprasMensuales;

        public Compras_Mensuales()
        {
            this.InitializeComponent();
        }

        #region Events
        public void Text1__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_Registro_Sel.nombre_fantasia, true);
        public void Text2__GetValue(object sender, StiGetValueEventArgs e) => e.Value = Today.ToString("dd-MM-yyyy");
        public void Text4__GetValue(object sender, StiGetValueEventArgs e) => e.Value = "Desde " + FecIni.ToString("dd-MM-yyyy") + " al " + FecFin.ToString("dd-MM-yyyy");
        public void agno__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invComprasMensuales.agno.ToString();
        public void mes__GetValue(object sender, StiGetValueEventArgs e) => e.Value = CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(sp_invComprasMensuales.mes).ToUpper();
        public void documentos__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invComprasMensuales.documentos.ToString("N0");
        public void total__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invComprasMensuales.total.ToString("N0");
        public void Text10__GetValue(object sender, StiGetValueEventArgs e) => e.Value = totalDocumentos.ToString("N0");
        public void Text11__GetValue(object sender, StiGetValueEventArgs e) => e.Value = totalCompras.ToString("N0");
        public void DataBand1__BeginRender(object sender, EventArgs e) { totalDocumentos = 0; totalCompras = 0; }
        public void DataBand1__Rendering(object sender, EventArgs e) { totalDocumentos += sp_invComprasMensuales.documentos; totalCompras += sp_invComprasMensuales.total; }

        public void Getsp_Registro_Sel_SqlCommand(object sender, EventArgs e)
        {
            sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel @RutEmpresa";
            sp_Registro_Sel.Parameters["@RutEmpresa"].ParameterValue = RutEmpresa;
        }

        public void Getsp_invComprasMensuales_SqlCommand(object sender, EventArgs e)
        {
            sp_invComprasMensuales.SqlCommand = "execute sp_invComprasMensuales @fecini,@fecfin";
            sp_invComprasMensuales.Parameters["@fecini"].ParameterValue = FecIni.Date;
            sp_invComprasMensuales.Parameters["@fecfin"].ParameterValue = FecFin.Date;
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
            this.ReportName = "Compras Mensuales";
            this.ReportAlias = "Compras Mensuales";
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.Page1 = new StiPage { Name = "Page1", PageWidth = 21.6, PageHeight = 27.9, Margins = new StiMargins(0.5, 0.5, 0.5, 0.5), Report = this };
            this.ReportTitleBand1 = new StiReportTitleBand { Name = "ReportTitleBand1", ClientRectangle = new RectangleD(0, 0, 20.6, 2), Page = Page1, Parent = Page1 };
            this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1", ClientRectangle = new RectangleD(0, 2.2, 20.6, 0.5), Page = Page1, Parent = Page1 };
            this.DataBand1 = new StiDataBand { Name = "DataBand1", DataSourceName = "sp_invComprasMensuales", ClientRectangle = new RectangleD(0, 2.9, 20.6, 0.5), Page = Page1, Parent = Page1 };
            this.FooterBand1 = new StiFooterBand { Name = "FooterBand1", ClientRectangle = new RectangleD(0, 3.6, 20.6, 0.5), Page = Page1, Parent = Page1 };
            Texto(ReportTitleBand1, "Text1", 0, 15, null, Text1__GetValue).Font = new Font("Arial", 10, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text2", 15.6, 5, null, Text2__GetValue, true);
            var titulo = Texto(ReportTitleBand1, "Text3", 0, 20.6, "Compras Mensuales");
            titulo.ClientRectangle = new RectangleD(0, 0.6, 20.6, 0.8);
            titulo.HorAlignment = StiTextHorAlignment.Center;
            titulo.Font = new Font("Arial", 14, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text4", 0, 20.6, null, Text4__GetValue).ClientRectangle = new RectangleD(0, 1.4, 20.6, 0.5);
            string[] titulos = { "Año", "Mes", "Recepciones", "Total Compras" };
            double[] anchos = { 2, 5, 3, 4 };
            StiGetValueEventHandler[] valores = { agno__GetValue, mes__GetValue, documentos__GetValue, total__GetValue };
            string[] nombres = { "agno", "mes", "documentos", "total" };
            double x = 0;
            for (int i = 0; i < titulos.Length; i++)
            {
                Texto(HeaderBand1, "Text" + (5 + i), x, anchos[i], titulos[i], null, i >= 2).Font = new Font("Arial", 8, FontStyle.Bold);
                Texto(DataBand1, "Datasp_invComprasMensuales_" + nombres[i], x, anchos[i], null, valores[i], i >= 2);
                x += anchos[i];
            }
            Texto(FooterBand1, "Text9", 0, 7, "Total");
            Texto(FooterBand1, "Text10", 7, 3, null, Text10__GetValue, true);
            Texto(FooterBand1, "Text11", 10, 4, null, Text11__GetValue, true);
            this.DataBand1.BeginRender += DataBand1__BeginRender;
            this.DataBand1.Rendering += DataBand1__Rendering;
            this.Page1.Components.AddRange(new StiComponent[] { ReportTitleBand1, HeaderBand1, DataBand1, FooterBand1 });
            this.Pages.Clear();
            this.Pages.Add(Page1);

            this.Dictionary.Databases.Add(new StiSqlDatabase("Conexion", "Conexion", "", false));
            this.sp_Registro_Sel = new sp_Registro_SelDataSource();
            this.sp_Registro_Sel.Parameters.Add(new StiDataParameter("@RutEmpresa", (int)SqlDbType.NVarChar, 0));
            this.sp_Registro_Sel.Connecting += Getsp_Registro_Sel_SqlCommand;
            this.DataSources.Add(sp_Registro_Sel);
            this.sp_invComprasMensuales = new sp_invComprasMensualesDataSource();
            this.sp_invComprasMensuales.Parameters.AddRange(new StiDataParameter[] {
                new StiDataParameter("@fecini", (int)SqlDbType.DateTime, 0), new StiDataParameter("@fecfin", (int)SqlDbType.DateTime, 0)});
            this.sp_invComprasMensuales.Connecting += Getsp_invComprasMensuales_SqlCommand;
            this.DataSources.Add(sp_invComprasMensuales);
        }
        #endregion

        public class sp_Registro_SelDataSource : StiSqlSource
        {
            public sp_Registro_SelDataSource() : base("Conexion", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30) { }
            public virtual string nombre_fantasia => (string)StiReport.ChangeType(this["nombre_fantasia"], typeof(string), true);
        }

        public class sp_invComprasMensualesDataSource : StiSqlSource
        {
            public sp_invComprasMensualesDataSource() : base("Conexion", "sp_invComprasMensuales", "sp_invComprasMensuales", "", true, false, 30) { }
            public virtual int agno => (int)StiReport.ChangeType(this["agno"], typeof(int), true);
            public virtual int mes => (int)StiReport.ChangeType(this["mes"], typeof(int), true);
            public virtual int documentos => (int)StiReport.ChangeType(this["documentos"], typeof(int), true);
            public virtual decimal total => (decimal)StiReport.ChangeType(this["total"], typeof(decimal), true);
        }
    }
}
