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
    /// Informe 1 "Entradas Orden de Compra": each purchase receipt line beside the order line it
    /// fills, with the difference Tipo chooses (1 quantity, otherwise price) and the total received.
    /// MdlVariables.Informe sets Tipo, FecIni, FecFin, Proveedor, ConDif, unineg, item and
    /// subtitulo, and the order number and code ranges under the names "@numdoc", "@codbusi" …
    /// "@codsubf", read through the report's indexer (missing ones keep every order). A double click
    /// on the receipt number opens it: the tag is "grudoc @ coddoc @ numinv".
    /// </summary>
    public class Entradas_Orden_de_Compra : StiReport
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
        public decimal totalCantidad;
        public StiPage Page1;
        public StiReportTitleBand ReportTitleBand1;
        public StiHeaderBand HeaderBand1;
        public StiDataBand DataBand1;
        public StiFooterBand FooterBand1;
        public sp_Registro_SelDataSource sp_Registro_Sel;
        public sp_invTrazaOC_PEDataSource sp_invTrazaOC_PE;

        public Entradas_Orden_de_Compra()
        {
            this.InitializeComponent();
        }

        #region Events
        public void Text1__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_Registro_Sel.nombre_fantasia, true);
        public void Text2__GetValue(object sender, StiGetValueEventArgs e) => e.Value = Today.ToString("dd-MM-yyyy");
        public void Text4__GetValue(object sender, StiGetValueEventArgs e) => e.Value = subtitulo;
        public void numoc__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invTrazaOC_PE.numoc, true);
        public void fecoc__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE.fecoc.ToString("dd-MM-yyyy");
        public void proveedor__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE.rutcte + "-" + sp_invTrazaOC_PE.digcte + " " + sp_invTrazaOC_PE.nomcte;
        public void numinv__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invTrazaOC_PE.numinv, true);
        public void numinv__GetTag(object sender, StiValueEventArgs e) => e.Value = sp_invTrazaOC_PE.grudoc + " @ " + sp_invTrazaOC_PE.coddoc + " @ " + sp_invTrazaOC_PE.numinv;
        public void fecdoc__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE.fecdoc.ToString("dd-MM-yyyy");
        public void codbus__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invTrazaOC_PE.codbus, true);
        public void nomart__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invTrazaOC_PE.nomart, true);
        public void cantidadoc__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE.cantidadoc.ToString("N2");
        public void cantidad__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE.cantidad.ToString("N2");
        public void preunioc__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE.preunioc.ToString("N2");
        public void preuni__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE.preuni.ToString("N2");
        public void diferencia__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invTrazaOC_PE.diferencia.ToString("N2");
        public void Text20__GetValue(object sender, StiGetValueEventArgs e) => e.Value = totalCantidad.ToString("N2");
        public void DataBand1__BeginRender(object sender, EventArgs e) => totalCantidad = 0;
        public void DataBand1__Rendering(object sender, EventArgs e) => totalCantidad += sp_invTrazaOC_PE.cantidad;

        public void Getsp_Registro_Sel_SqlCommand(object sender, EventArgs e)
        {
            sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel @RutEmpresa";
            sp_Registro_Sel.Parameters["@RutEmpresa"].ParameterValue = RutEmpresa;
        }

        /// <summary>The parameter names in this command text match the keys set below one for one.</summary>
        public void Getsp_invTrazaOC_PE_SqlCommand(object sender, EventArgs e)
        {
            var ds = sp_invTrazaOC_PE;
            ds.SqlCommand = "execute sp_invTrazaOC_PE @numdoc,@fecini,@fecfin,@proveedor,@codbusi,@codbusf,@codfami,@codfamf,@codsubi,@codsubf,@unineg,@item,@tipo,@condif";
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
            ds.Parameters["@tipo"].ParameterValue = Tipo;
            ds.Parameters["@condif"].ParameterValue = ConDif ? 1 : 0;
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
            this.ReportAlias = "Entradas Orden de Compra";
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.Page1 = new StiPage { Name = "Page1", PageWidth = 27.9, PageHeight = 21.6, Margins = new StiMargins(0.5, 0.5, 0.5, 0.5), Report = this };
            this.ReportTitleBand1 = new StiReportTitleBand { Name = "ReportTitleBand1", ClientRectangle = new RectangleD(0, 0, 26.9, 2), Page = Page1, Parent = Page1 };
            this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1", ClientRectangle = new RectangleD(0, 2.2, 26.9, 0.5), Page = Page1, Parent = Page1 };
            this.DataBand1 = new StiDataBand { Name = "DataBand1", DataSourceName = "sp_invTrazaOC_PE", ClientRectangle = new RectangleD(0, 2.9, 26.9, 0.5), Page = Page1, Parent = Page1 };
            this.FooterBand1 = new StiFooterBand { Name = "FooterBand1", ClientRectangle = new RectangleD(0, 3.6, 26.9, 0.5), Page = Page1, Parent = Page1 };
            Texto(ReportTitleBand1, "Text1", 0, 20, null, Text1__GetValue).Font = new Font("Arial", 10, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text2", 22, 4.9, null, Text2__GetValue, true);
            var titulo = Texto(ReportTitleBand1, "Text3", 0, 26.9, "Entradas Orden de Compra");
            titulo.ClientRectangle = new RectangleD(0, 0.6, 26.9, 0.8);
            titulo.HorAlignment = StiTextHorAlignment.Center;
            titulo.Font = new Font("Arial", 14, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text4", 0, 26.9, null, Text4__GetValue).ClientRectangle = new RectangleD(0, 1.4, 26.9, 0.5);
            string[] titulos = { "O.C.", "Fecha O.C.", "Proveedor", "Entrada", "Fecha", "Código", "Descripción", "Cant. O.C.", "Cant. Recibida", "Precio O.C.", "Precio", "Diferencia" };
            double[] anchos = { 1.5, 1.8, 5, 1.5, 1.8, 2.2, 5, 1.6, 1.6, 1.6, 1.6, 1.7 };
            StiGetValueEventHandler[] valores = { numoc__GetValue, fecoc__GetValue, proveedor__GetValue, numinv__GetValue, fecdoc__GetValue, codbus__GetValue,
                nomart__GetValue, cantidadoc__GetValue, cantidad__GetValue, preunioc__GetValue, preuni__GetValue, diferencia__GetValue };
            string[] nombres = { "numoc", "fecoc", "proveedor", "numinv", "fecdoc", "codbus", "nomart", "cantidadoc", "cantidad", "preunioc", "preuni", "diferencia" };
            double x = 0;
            for (int i = 0; i < titulos.Length; i++)
            {
                Texto(HeaderBand1, "Text" + (5 + i), x, anchos[i], titulos[i], null, i >= 7).Font = new Font("Arial", 8, FontStyle.Bold);
                Texto(DataBand1, "Datasp_invTrazaOC_PE_" + nombres[i], x, anchos[i], null, valores[i], i >= 7);
                x += anchos[i];
            }
            ((StiText)DataBand1.Components[3]).GetTag += numinv__GetTag;
            Texto(FooterBand1, "Text19", 0, 10, "Total recibido");
            Texto(FooterBand1, "Text20", 20.1, 1.6, null, Text20__GetValue, true);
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
            this.sp_invTrazaOC_PE = new sp_invTrazaOC_PEDataSource();
            this.sp_invTrazaOC_PE.Parameters.AddRange(new StiDataParameter[] {
                new StiDataParameter("@numdoc", (int)SqlDbType.BigInt, 0), new StiDataParameter("@fecini", (int)SqlDbType.DateTime, 0),
                new StiDataParameter("@fecfin", (int)SqlDbType.DateTime, 0), new StiDataParameter("@proveedor", (int)SqlDbType.Int, 0),
                new StiDataParameter("@codbusi", (int)SqlDbType.VarChar, 100), new StiDataParameter("@codbusf", (int)SqlDbType.VarChar, 100),
                new StiDataParameter("@codfami", (int)SqlDbType.VarChar, 50), new StiDataParameter("@codfamf", (int)SqlDbType.VarChar, 50),
                new StiDataParameter("@codsubi", (int)SqlDbType.VarChar, 50), new StiDataParameter("@codsubf", (int)SqlDbType.VarChar, 50),
                new StiDataParameter("@unineg", (int)SqlDbType.Int, 0), new StiDataParameter("@item", (int)SqlDbType.Int, 0),
                new StiDataParameter("@tipo", (int)SqlDbType.Int, 0), new StiDataParameter("@condif", (int)SqlDbType.Int, 0)});
            this.sp_invTrazaOC_PE.Connecting += Getsp_invTrazaOC_PE_SqlCommand;
            this.DataSources.Add(sp_invTrazaOC_PE);
        }
        #endregion

        public class sp_Registro_SelDataSource : StiSqlSource
        {
            public sp_Registro_SelDataSource() : base("Conexion", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30) { }
            public virtual string nombre_fantasia => (string)StiReport.ChangeType(this["nombre_fantasia"], typeof(string), true);
        }

        public class sp_invTrazaOC_PEDataSource : StiSqlSource
        {
            public sp_invTrazaOC_PEDataSource() : base("Conexion", "sp_invTrazaOC_PE", "sp_invTrazaOC_PE", "", true, false, 30) { }
            public virtual long numoc => (long)StiReport.ChangeType(this["numoc"], typeof(long), true);
            public virtual DateTime fecoc => (DateTime)StiReport.ChangeType(this["fecoc"], typeof(DateTime), true);
            public virtual int rutcte => (int)StiReport.ChangeType(this["rutcte"], typeof(int), true);
            public virtual string digcte => (string)StiReport.ChangeType(this["digcte"], typeof(string), true);
            public virtual string nomcte => (string)StiReport.ChangeType(this["nomcte"], typeof(string), true);
            public virtual int grudoc => (int)StiReport.ChangeType(this["grudoc"], typeof(int), true);
            public virtual int coddoc => (int)StiReport.ChangeType(this["coddoc"], typeof(int), true);
            public virtual long numinv => (long)StiReport.ChangeType(this["numinv"], typeof(long), true);
            public virtual DateTime fecdoc => (DateTime)StiReport.ChangeType(this["fecdoc"], typeof(DateTime), true);
            public virtual string codbus => (string)StiReport.ChangeType(this["codbus"], typeof(string), true);
            public virtual string nomart => (string)StiReport.ChangeType(this["nomart"], typeof(string), true);
            public virtual decimal cantidadoc => (decimal)StiReport.ChangeType(this["cantidadoc"], typeof(decimal), true);
            public virtual decimal preunioc => (decimal)StiReport.ChangeType(this["preunioc"], typeof(decimal), true);
            public virtual decimal cantidad => (decimal)StiReport.ChangeType(this["cantidad"], typeof(decimal), true);
            public virtual decimal preuni => (decimal)StiReport.ChangeType(this["preuni"], typeof(decimal), true);
            public virtual decimal diferencia => (decimal)StiReport.ChangeType(this["diferencia"], typeof(decimal), true);
        }
    }
}
