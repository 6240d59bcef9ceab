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
    /// Informe 7 / Listado 7 "Orden de Compra": the lines of a purchase order with their supplier,
    /// amount and pending balance, and the total amount. Informe sets the document code and number
    /// under the names "@coddoc" and "@numdoc", read through the report's indexer; Listado sets
    /// neither, which lists every order (code 6). A double click on the order number opens it: the
    /// tag is "grudoc @ coddoc @ numinv".
    /// </summary>
    public class Orden_de_Compra : StiReport
    {
        /// <summary>Never null: Listado reads its type before it sets it.</summary>
        public string RutEmpresa = "";
        public decimal totalOrden;
        public StiPage Page1;
        public StiReportTitleBand ReportTitleBand1;
        public StiHeaderBand HeaderBand1;
        public StiDataBand DataBand1;
        public StiFooterBand FooterBand1;
        public sp_Registro_SelDataSource sp_Registro_Sel;
        public sp_invOrdenCompraDataSource sp_invOrdenCompra;

        public Orden_de_Compra()
        {
            this.InitializeComponent();
        }

        #region Events
        public void Text1__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_Registro_Sel.nombre_fantasia, true);
        public void Text2__GetValue(object sender, StiGetValueEventArgs e) => e.Value = Today.ToString("dd-MM-yyyy");
        public void numinv__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invOrdenCompra.numinv, true);
        public void numinv__GetTag(object sender, StiValueEventArgs e) => e.Value = sp_invOrdenCompra.grudoc + " @ " + sp_invOrdenCompra.coddoc + " @ " + sp_invOrdenCompra.numinv;
        public void fecdoc__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invOrdenCompra.fecdoc.ToString("dd-MM-yyyy");
        public void proveedor__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invOrdenCompra.rutcte + "-" + sp_invOrdenCompra.digcte + " " + sp_invOrdenCompra.nomcte;
        public void numlin__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invOrdenCompra.numlin.ToString();
        public void codbus__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invOrdenCompra.codbus, true);
        public void nomart__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invOrdenCompra.nomart, true);
        public void abruni__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invOrdenCompra.abruni, true);
        public void cantidad__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invOrdenCompra.cantidad.ToString("N2");
        public void preuni__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invOrdenCompra.preuni.ToString("N2");
        public void pretot__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invOrdenCompra.pretot.ToString("N2");
        public void salcan__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invOrdenCompra.salcan.ToString("N2");
        public void Text17__GetValue(object sender, StiGetValueEventArgs e) => e.Value = totalOrden.ToString("N2");
        public void DataBand1__BeginRender(object sender, EventArgs e) => totalOrden = 0;
        public void DataBand1__Rendering(object sender, EventArgs e) => totalOrden += sp_invOrdenCompra.pretot;

        public void Getsp_Registro_Sel_SqlCommand(object sender, EventArgs e)
        {
            sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel @RutEmpresa";
            sp_Registro_Sel.Parameters["@RutEmpresa"].ParameterValue = RutEmpresa;
        }

        public void Getsp_invOrdenCompra_SqlCommand(object sender, EventArgs e)
        {
            sp_invOrdenCompra.SqlCommand = "execute sp_invOrdenCompra @coddoc,@numdoc";
            sp_invOrdenCompra.Parameters["@coddoc"].ParameterValue = Convert.ToInt32(Valor("@coddoc", 6));
            sp_invOrdenCompra.Parameters["@numdoc"].ParameterValue = Convert.ToInt64(Valor("@numdoc", 0));
        }

        /// <summary>A value set on the report by a name that is no field; blank or missing gives the default.</summary>
        object Valor(string nombre, object omision)
        {
            var v = this[nombre];
            return v == null || v.ToString().Trim() == "" ? omision : v;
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
            this.ReportName = "Report";
            this.ReportAlias = "Orden de Compra";
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.Page1 = new StiPage { Name = "Page1", PageWidth = 27.9, PageHeight = 21.6, Margins = new StiMargins(0.5, 0.5, 0.5, 0.5), Report = this };
            this.ReportTitleBand1 = new StiReportTitleBand { Name = "ReportTitleBand1", ClientRectangle = new RectangleD(0, 0, 26.9, 1.6), Page = Page1, Parent = Page1 };
            this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1", ClientRectangle = new RectangleD(0, 1.8, 26.9, 0.5), Page = Page1, Parent = Page1 };
            this.DataBand1 = new StiDataBand { Name = "DataBand1", DataSourceName = "sp_invOrdenCompra", ClientRectangle = new RectangleD(0, 2.5, 26.9, 0.5), Page = Page1, Parent = Page1 };
            this.FooterBand1 = new StiFooterBand { Name = "FooterBand1", ClientRectangle = new RectangleD(0, 3.2, 26.9, 0.5), Page = Page1, Parent = Page1 };
            Texto(ReportTitleBand1, "Text1", 0, 20, null, Text1__GetValue).Font = new Font("Arial", 10, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text2", 22, 4.9, null, Text2__GetValue, true);
            var titulo = Texto(ReportTitleBand1, "Text3", 0, 26.9, "Orden de Compra");
            titulo.ClientRectangle = new RectangleD(0, 0.6, 26.9, 0.8);
            titulo.HorAlignment = StiTextHorAlignment.Center;
            titulo.Font = new Font("Arial", 14, FontStyle.Bold);
            string[] titulos = { "N° O.C.", "Fecha", "Proveedor", "Lín.", "Código", "Descripción", "UM", "Cantidad", "Precio", "Total", "Saldo" };
            double[] anchos = { 1.6, 1.8, 5.5, 0.8, 2.2, 5.5, 1, 1.8, 1.8, 2.2, 1.8 };
            StiGetValueEventHandler[] valores = { numinv__GetValue, fecdoc__GetValue, proveedor__GetValue, numlin__GetValue, codbus__GetValue, nomart__GetValue,
                abruni__GetValue, cantidad__GetValue, preuni__GetValue, pretot__GetValue, salcan__GetValue };
            string[] nombres = { "numinv", "fecdoc", "proveedor", "numlin", "codbus", "nomart", "abruni", "cantidad", "preuni", "pretot", "salcan" };
            double x = 0;
            for (int i = 0; i < titulos.Length; i++)
            {
                Texto(HeaderBand1, "Text" + (4 + i), x, anchos[i], titulos[i], null, i >= 7).Font = new Font("Arial", 8, FontStyle.Bold);
                Texto(DataBand1, "Datasp_invOrdenCompra_" + nombres[i], x, anchos[i], null, valores[i], i >= 7);
                x += anchos[i];
            }
            ((StiText)DataBand1.Components[0]).GetTag += numinv__GetTag;
            Texto(FooterBand1, "Text16", 0, 10, "Total Orden de Compra");
            Texto(FooterBand1, "Text17", x - 4, 2.2, null, Text17__GetValue, true);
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
            this.sp_invOrdenCompra = new sp_invOrdenCompraDataSource();
            this.sp_invOrdenCompra.Parameters.AddRange(new StiDataParameter[] {
                new StiDataParameter("@coddoc", (int)SqlDbType.Int, 0), new StiDataParameter("@numdoc", (int)SqlDbType.BigInt, 0)});
            this.sp_invOrdenCompra.Connecting += Getsp_invOrdenCompra_SqlCommand;
            this.DataSources.Add(sp_invOrdenCompra);
        }
        #endregion

        public class sp_Registro_SelDataSource : StiSqlSource
        {
            public sp_Registro_SelDataSource() : base("Conexion", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30) { }
            public virtual string nombre_fantasia => (string)StiReport.ChangeType(this["nombre_fantasia"], typeof(string), true);
        }

        public class sp_invOrdenCompraDataSource : StiSqlSource
        {
            public sp_invOrdenCompraDataSource() : base("Conexion", "sp_invOrdenCompra", "sp_invOrdenCompra", "", true, false, 30) { }
            public virtual int grudoc => (int)StiReport.ChangeType(this["grudoc"], typeof(int), true);
            public virtual int coddoc => (int)StiReport.ChangeType(this["coddoc"], typeof(int), true);
            public virtual long numinv => (long)StiReport.ChangeType(this["numinv"], typeof(long), true);
            public virtual DateTime fecdoc => (DateTime)StiReport.ChangeType(this["fecdoc"], typeof(DateTime), true);
            public virtual int rutcte => (int)StiReport.ChangeType(this["rutcte"], typeof(int), true);
            public virtual string digcte => (string)StiReport.ChangeType(this["digcte"], typeof(string), true);
            public virtual string nomcte => (string)StiReport.ChangeType(this["nomcte"], typeof(string), true);
            public virtual int numlin => (int)StiReport.ChangeType(this["numlin"], typeof(int), true);
            public virtual string codbus => (string)StiReport.ChangeType(this["codbus"], typeof(string), true);
            public virtual string nomart => (string)StiReport.ChangeType(this["nomart"], typeof(string), true);
            public virtual string abruni => (string)StiReport.ChangeType(this["abruni"], typeof(string), true);
            public virtual decimal cantidad => (decimal)StiReport.ChangeType(this["cantidad"], typeof(decimal), true);
            public virtual decimal preuni => (decimal)StiReport.ChangeType(this["preuni"], typeof(decimal), true);
            public virtual decimal pretot => (decimal)StiReport.ChangeType(this["pretot"], typeof(decimal), true);
            public virtual decimal salcan => (decimal)StiReport.ChangeType(this["salcan"], typeof(decimal), true);
        }
    }
}
