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
    /// Informe 4 / Listado 4 "Ranking Proveedores": the suppliers by the amount of their purchase
    /// receipts, largest first, numbered, with their number of receipts and the total. The program
    /// sets only RutEmpresa, so FecIni and FecFin keep their defaults and every receipt to today counts.
    /// </summary>
    public class Ranking_Proveedores : StiReport
    {
        /// <summary>Never null: Listado reads its type before it sets it.</summary>
        public string RutEmpresa = "";
        public DateTime FecIni = new DateTime(1900, 1, 1);
        public DateTime FecFin = DateTime.Today;
        public int posicion;
        public decimal totalCompras;
        public StiPage Page1;
        public StiReportTitleBand ReportTitleBand1;
        public StiHeaderBand HeaderBand1;
        public StiDataBand DataBand1;
        public StiFooterBand FooterBand1;
        public sp_Registro_SelDataSource sp_Registro_Sel;
        public sp_invRankProveedoresDataSource sp_invRankProveedores;

        public Ranking_Proveedores()
        {
            this.InitializeComponent();
        }

        #region Events
        public void Text1__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_Registro_Sel.nombre_fantasia, true);
        public void Text2__GetValue(object sender, StiGetValueEventArgs e) => e.Value = Today.ToString("dd-MM-yyyy");
        public void Text4__GetValue(object sender, StiGetValueEventArgs e) => e.Value = "Desde " + FecIni.ToString("dd-MM-yyyy") + " al " + FecFin.ToString("dd-MM-yyyy");
        public void posicion__GetValue(object sender, StiGetValueEventArgs e) => e.Value = posicion.ToString();
        public void rutcte__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invRankProveedores.rutcte + "-" + sp_invRankProveedores.digcte;
        public void nomcte__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invRankProveedores.nomcte, true);
        public void documentos__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invRankProveedores.documentos.ToString("N0");
        public void total__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invRankProveedores.total.ToString("N0");
        public void Text11__GetValue(object sender, StiGetValueEventArgs e) => e.Value = totalCompras.ToString("N0");
        public void DataBand1__BeginRender(object sender, EventArgs e) { posicion = 0; totalCompras = 0; }
        public void DataBand1__BeforePrint(object sender, EventArgs e) { posicion++; totalCompras += sp_invRankProveedores.total; }

        public void Getsp_Registro_Sel_SqlCommand(object sender, EventArgs e)
        {
            sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel @RutEmpresa";
            sp_Registro_Sel.Parameters["@RutEmpresa"].ParameterValue = RutEmpresa;
        }

        public void Getsp_invRankProveedores_SqlCommand(object sender, EventArgs e)
        {
            sp_invRankProveedores.SqlCommand = "execute sp_invRankProveedores @fecini,@fecfin";
            sp_invRankProveedores.Parameters["@fecini"].ParameterValue = FecIni.Date;
            sp_invRankProveedores.Parameters["@fecfin"].ParameterValue = FecFin.Date;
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
            this.ReportName = "Ranking Proveedores";
            this.ReportAlias = "Ranking Proveedores";
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.Page1 = new StiPage { Name = "Page1", PageWidth = 21.6, PageHeight = 27.9, Margins = new StiMargins(0.5, 0.5, 0.5, 0.5), Report = this };
            this.ReportTitleBand1 = new StiReportTitleBand { Name = "ReportTitleBand1", ClientRectangle = new RectangleD(0, 0, 20.6, 2), Page = Page1, Parent = Page1 };
            this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1", ClientRectangle = new RectangleD(0, 2.2, 20.6, 0.5), Page = Page1, Parent = Page1 };
            this.DataBand1 = new StiDataBand { Name = "DataBand1", DataSourceName = "sp_invRankProveedores", ClientRectangle = new RectangleD(0, 2.9, 20.6, 0.5), Page = Page1, Parent = Page1 };
            this.FooterBand1 = new StiFooterBand { Name = "FooterBand1", ClientRectangle = new RectangleD(0, 3.6, 20.6, 0.5), Page = Page1, Parent = Page1 };
            Texto(ReportTitleBand1, "Text1", 0, 15, null, Text1__GetValue).Font = new Font("Arial", 10, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text2", 15.6, 5, null, Text2__GetValue, true);
            var titulo = Texto(ReportTitleBand1, "Text3", 0, 20.6, "Ranking Proveedores");
            titulo.ClientRectangle = new RectangleD(0, 0.6, 20.6, 0.8);
            titulo.HorAlignment = StiTextHorAlignment.Center;
            titulo.Font = new Font("Arial", 14, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text4", 0, 20.6, null, Text4__GetValue).ClientRectangle = new RectangleD(0, 1.4, 20.6, 0.5);
            string[] titulos = { "N°", "R.U.T.", "Proveedor", "Recepciones", "Total Compras" };
            double[] anchos = { 1.2, 2.5, 10, 2.5, 3.5 };
            StiGetValueEventHandler[] valores = { posicion__GetValue, rutcte__GetValue, nomcte__GetValue, documentos__GetValue, total__GetValue };
            string[] nombres = { "posicion", "rutcte", "nomcte", "documentos", "total" };
            double x = 0;
            for (int i = 0; i < titulos.Length; i++)
            {
                Texto(HeaderBand1, "Text" + (5 + i), x, anchos[i], titulos[i], null, i >= 3).Font = new Font("Arial", 8, FontStyle.Bold);
                Texto(DataBand1, "Datasp_invRankProveedores_" + nombres[i], x, anchos[i], null, valores[i], i >= 3);
                x += anchos[i];
            }
            Texto(FooterBand1, "Text10", 0, 10, "Total");
            Texto(FooterBand1, "Text11", x - 3.5, 3.5, null, Text11__GetValue, true);
            this.DataBand1.BeginRender += DataBand1__BeginRender;
            this.DataBand1.BeforePrint += DataBand1__BeforePrint;
            this.Page1.Components.AddRange(new StiComponent[] { ReportTitleBand1, HeaderBand1, DataBand1, FooterBand1 });
            this.Pages.Clear();
            this.Pages.Add(Page1);

            this.Dictionary.Databases.Add(new StiSqlDatabase("Conexion", "Conexion", "", false));
            this.sp_Registro_Sel = new sp_Registro_SelDataSource();
            this.sp_Registro_Sel.Parameters.Add(new StiDataParameter("@RutEmpresa", (int)SqlDbType.NVarChar, 0));
            this.sp_Registro_Sel.Connecting += Getsp_Registro_Sel_SqlCommand;
            this.DataSources.Add(sp_Registro_Sel);
            this.sp_invRankProveedores = new sp_invRankProveedoresDataSource();
            this.sp_invRankProveedores.Parameters.AddRange(new StiDataParameter[] {
                new StiDataParameter("@fecini", (int)SqlDbType.DateTime, 0), new StiDataParameter("@fecfin", (int)SqlDbType.DateTime, 0)});
            this.sp_invRankProveedores.Connecting += Getsp_invRankProveedores_SqlCommand;
            this.DataSources.Add(sp_invRankProveedores);
        }
        #endregion

        public class sp_Registro_SelDataSource : StiSqlSource
        {
            public sp_Registro_SelDataSource() : base("Conexion", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30) { }
            public virtual string nombre_fantasia => (string)StiReport.ChangeType(this["nombre_fantasia"], typeof(string), true);
        }

        public class sp_invRankProveedoresDataSource : StiSqlSource
        {
            public sp_invRankProveedoresDataSource() : base("Conexion", "sp_invRankProveedores", "sp_invRankProveedores", "", true, false, 30) { }
            public virtual int rutcte => (int)StiReport.ChangeType(this["rutcte"], typeof(int), true);
            public virtual string digcte => (string)StiReport.ChangeType(this["digcte"], typeof(string), true);
            public virtual string nomcte => (string)StiReport.ChangeType(this["nomcte"], typeof(string), true);
            public virtual int documentos => (int)StiReport.ChangeType(this["documentos"], typeof(int), true);
            public virtual decimal total => (decimal)StiReport.ChangeType(this["total"], typeof(decimal), true);
        }
    }
}
