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
    /// Informe 2 / Listado 2 "Pendiente Orden de Compra": the purchase-order lines with a pending
    /// balance, with the quantity ordered, received and pending and the pending amount, totalled.
    /// MdlVariables.Informe sets the same values as for TrazaOC_PE (Tipo and ConDif are taken and
    /// not used: every pending line differs from its order); Listado sets none, which lists every
    /// pending line. A double click on the order number opens it: the tag is "grudoc @ coddoc @ numinv".
    /// </summary>
    public class Pendiente_Orden_de_Compra : StiReport
    {
        /// <summary>Never null: Listado reads its type before it sets it.</summary>
        public string RutEmpresa = "";
        public int Tipo = 1;
        public DateTime FecIni = new DateTime(1900, 1, 1);
        public DateTime FecFin = DateTime.Today;
        public int Proveedor;
        public bool ConDif;
        public int unineg;
        public int item;
        public string subtitulo = "";
        public decimal totalPendiente;
        public StiPage Page1;
        public StiReportTitleBand ReportTitleBand1;
        public StiHeaderBand HeaderBand1;
        public StiDataBand DataBand1;
        public StiFooterBand FooterBand1;
        public sp_Registro_SelDataSource sp_Registro_Sel;
        public sp_invTrazaOC_PE_ComparativoDataSource sp_invTrazaOC_PE_Comparativo;

        public Pendiente_Orden_de_Compra()
        {
            this.InitializeComponent();
        }

        #region Events
        public void Text1__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_Registro_Sel.nombre_fantasia, true);
        public void Text2__GetValue(object sender, StiGetValueEventArgs e) => e.Value = Today.ToString("dd-MM-yyyy");
        public void Text4__GetValue(object sender, StiGetValueEventArgs e) => e.Value = subtitulo;
        public void numinv__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invTrazaOC_PE_Comparativo.numinv, true);
        public void numinv__GetTag(object sender, StiValueEventArgs e) => e.Value = sp_invTrazaOC_PE_Comparativo.grudoc + " @ " + sp_invTrazaOC_PE_Comparativo.coddoc + " @ " + sp_invTrazaOC_PE_Comparativo.numinv;
        public void fecdoc__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE_Comparativo.fecdoc.ToString("dd-MM-yyyy");
        public void proveedor__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE_Comparativo.rutcte + "-" + sp_invTrazaOC_PE_Comparativo.digcte + " " + sp_invTrazaOC_PE_Comparativo.nomcte;
        public void codbus__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invTrazaOC_PE_Comparativo.codbus, true);
        public void nomart__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invTrazaOC_PE_Comparativo.nomart, true);
        public void cantidad__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE_Comparativo.cantidad.ToString("N2");
        public void recibido__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE_Comparativo.recibido.ToString("N2");
        public void salcan__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE_Comparativo.salcan.ToString("N2");
        public void preuni__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE_Comparativo.preuni.ToString("N2");
        public void pendiente__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE_Comparativo.pendiente.ToString("N2");
        public void Text18__GetValue(object sender, StiGetValueEventArgs e) => e.Value = totalPendiente.ToString("N2");
        public void DataBand1__BeginRender(object sender, EventArgs e) => totalPendiente = 0;
        public void DataBand1__Rendering(object sender, EventArgs e) => totalPendiente += sp_invTrazaOC_PE_Comparativo.pendiente;

        public void Getsp_Registro_Sel_SqlCommand(object sender, EventArgs e)
        {
            sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel @RutEmpresa";
            sp_Registro_Sel.Parameters["@RutEmpresa"].ParameterValue = RutEmpresa;
        }

        /// <summary>The parameter names in this command text match the keys set below one for one.</summary>
        public void Getsp_invTrazaOC_PE_Comparativo_SqlCommand(object sender, EventArgs e)
        {
            var ds = sp_invTrazaOC_PE_Comparativo;
            ds.SqlCommand = "execute sp_invTrazaOC_PE_Comparativo @numdoc,@fecini,@fecfin,@proveedor,@codbusi,@codbusf,@codfami,@codfamf,@codsubi,@codsubf,@unineg,@item";
            ds.Parameters["@numdoc"].ParameterValue = Convert.ToInt64(Valor("@numdoc", 0));
            ds.Parameters["@fecini"].ParameterValue = FecIni.Date;
            ds.Parameters["@fecfin"].ParameterValue = FecFin.Date;
            ds.Parameters["@proveedor"].ParameterValue = Proveedor;
            ds.Parameters["@codbusi"].ParameterValue = Valor("@codbusi", "");
            ds.Parameters["@codbusf"].ParameterValue = Valor("@codbusf", "ZZZZZZZZZZZZZZZZZZZZ");
            ds.Parameters["@codfami"].ParameterValue = Valor("@codfami", "");
            ds.Parameters["@codfamf"].ParameterValue = Valor("@codfamf", "ZZZZZZZZZZZZZZZZZZZZ");
            ds.Parameters["@codsubi"].ParameterValue = Valor("@codsubi", "");
            ds.Parameters["@codsubf"].ParameterValue = Valor("@codsubf", "ZZZZZZZZZZZZZZZZZZZZ");
            ds.Parameters["@unineg"].ParameterValue = unineg;
            ds.Parameters["@item"].ParameterValue = item;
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
            this.ReportAlias = "Pendiente Orden de Compra";
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.Page1 = new StiPage { Name = "Page1", PageWidth = 27.9, PageHeight = 21.6, Margins = new StiMargins(0.5, 0.5, 0.5, 0.5), Report = this };
            this.ReportTitleBand1 = new StiReportTitleBand { Name = "ReportTitleBand1", ClientRectangle = new RectangleD(0, 0, 26.9, 2), Page = Page1, Parent = Page1 };
            this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1", ClientRectangle = new RectangleD(0, 2.2, 26.9, 0.5), Page = Page1, Parent = Page1 };
            this.DataBand1 = new StiDataBand { Name = "DataBand1", DataSourceName = "sp_invTrazaOC_PE_Comparativo", ClientRectangle = new RectangleD(0, 2.9, 26.9, 0.5), Page = Page1, Parent = Page1 };
            this.FooterBand1 = new StiFooterBand { Name = "FooterBand1", ClientRectangle = new RectangleD(0, 3.6, 26.9, 0.5), Page = Page1, Parent = Page1 };
            Texto(ReportTitleBand1, "Text1", 0, 20, null, Text1__GetValue).Font = new Font("Arial", 10, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text2", 22, 4.9, null, Text2__GetValue, true);
            var titulo = Texto(ReportTitleBand1, "Text3", 0, 26.9, "Pendiente Orden de Compra");
            titulo.ClientRectangle = new RectangleD(0, 0.6, 26.9, 0.8);
            titulo.HorAlignment = StiTextHorAlignment.Center;
            titulo.Font = new Font("Arial", 14, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text4", 0, 26.9, null, Text4__GetValue).ClientRectangle = new RectangleD(0, 1.4, 26.9, 0.5);
            string[] titulos = { "O.C.", "Fecha", "Proveedor", "Código", "Descripción", "Cantidad", "Recibido", "Pendiente", "Precio", "Valor Pendiente" };
            double[] anchos = { 1.5, 1.8, 5.5, 2.2, 5.5, 1.8, 1.8, 1.8, 2, 2.5 };
            StiGetValueEventHandler[] valores = { numinv__GetValue, fecdoc__GetValue, proveedor__GetValue, codbus__GetValue, nomart__GetValue,
                cantidad__GetValue, recibido__GetValue, salcan__GetValue, preuni__GetValue, pendiente__GetValue };
            string[] nombres = { "numinv", "fecdoc", "proveedor", "codbus", "nomart", "cantidad", "recibido", "salcan", "preuni", "pendiente" };
            double x = 0;
            for (int i = 0; i < titulos.Length; i++)
            {
                Texto(HeaderBand1, "Text" + (5 + i), x, anchos[i], titulos[i], null, i >= 5).Font = new Font("Arial", 8, FontStyle.Bold);
                Texto(DataBand1, "Datasp_invTrazaOC_PE_Comparativo_" + nombres[i], x, anchos[i], null, valores[i], i >= 5);
                x += anchos[i];
            }
            ((StiText)DataBand1.Components[0]).GetTag += numinv__GetTag;
            Texto(FooterBand1, "Text17", 0, 10, "Total pendiente");
            Texto(FooterBand1, "Text18", x - 2.5, 2.5, null, Text18__GetValue, true);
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
            this.sp_invTrazaOC_PE_Comparativo = new sp_invTrazaOC_PE_ComparativoDataSource();
            this.sp_invTrazaOC_PE_Comparativo.Parameters.AddRange(new StiDataParameter[] {
                new StiDataParameter("@numdoc", (int)SqlDbType.BigInt, 0), new StiDataParameter("@fecini", (int)SqlDbType.DateTime, 0),
                new StiDataParameter("@fecfin", (int)SqlDbType.DateTime, 0), new StiDataParameter("@proveedor", (int)SqlDbType.Int, 0),
                new StiDataParameter("@codbusi", (int)SqlDbType.VarChar, 100), new StiDataParameter("@codbusf", (int)SqlDbType.VarChar, 100),
                new StiDataParameter("@codfami", (int)SqlDbType.VarChar, 50), new StiDataParameter("@codfamf", (int)SqlDbType.VarChar, 50),
                new StiDataParameter("@codsubi", (int)SqlDbType.VarChar, 50), new StiDataParameter("@codsubf", (int)SqlDbType.VarChar, 50),
                new StiDataParameter("@unineg", (int)SqlDbType.Int, 0), new StiDataParameter("@item", (int)SqlDbType.Int, 0)});
            this.sp_invTrazaOC_PE_Comparativo.Connecting += Getsp_invTrazaOC_PE_Comparativo_SqlCommand;
            this.DataSources.Add(sp_invTrazaOC_PE_Comparativo);
        }
        #endregion

        public class sp_Registro_SelDataSource : StiSqlSource
        {
            public sp_Registro_SelDataSource() : base("Conexion", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30) { }
            public virtual string nombre_fantasia => (string)StiReport.ChangeType(this["nombre_fantasia"], typeof(string), true);
        }

        public class sp_invTrazaOC_PE_ComparativoDataSource : StiSqlSource
        {
            public sp_invTrazaOC_PE_ComparativoDataSource() : base("Conexion", "sp_invTrazaOC_PE_Comparativo", "sp_invTrazaOC_PE_Comparativo", "", true, false, 30) { }
            public virtual int grudoc => (int)StiReport.ChangeType(this["grudoc"], typeof(int), true);
            public virtual int coddoc => (int)StiReport.ChangeType(this["coddoc"], typeof(int), true);
            public virtual long numinv => (long)StiReport.ChangeType(this["numinv"], typeof(long), true);
            public virtual DateTime fecdoc => (DateTime)StiReport.ChangeType(this["fecdoc"], typeof(DateTime), true);
            public virtual int rutcte => (int)StiReport.ChangeType(this["rutcte"], typeof(int), true);
            public virtual string digcte => (string)StiReport.ChangeType(this["digcte"], typeof(string), true);
            public virtual string nomcte => (string)StiReport.ChangeType(this["nomcte"], typeof(string), true);
            public virtual string codbus => (string)StiReport.ChangeType(this["codbus"], typeof(string), true);
            public virtual string nomart => (string)StiReport.ChangeType(this["nomart"], typeof(string), true);
            public virtual decimal cantidad => (decimal)StiReport.ChangeType(this["cantidad"], typeof(decimal), true);
            public virtual decimal recibido => (decimal)StiReport.ChangeType(this["recibido"], typeof(decimal), true);
            public virtual decimal salcan => (decimal)StiReport.ChangeType(this["salcan"], typeof(decimal), true);
            public virtual decimal preuni => (decimal)StiReport.ChangeType(this["preuni"], typeof(decimal), true);
            public virtual decimal pendiente => (decimal)StiReport.ChangeType(this["pendiente"], typeof(decimal), true);
        }
    }
}
