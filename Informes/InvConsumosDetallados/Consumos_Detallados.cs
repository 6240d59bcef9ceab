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
    /// Informe 6 "Informe de Consumos - Detallado": one line per consumption or return line in the
    /// ranges MdlVariables.Informe sets from FrmInformeConsumos, with the quantity and cost totals.
    /// A double click on the document number opens it: the tag is "grudoc @ coddoc @ numinv".
    /// </summary>
    public class Consumos_Detallados : StiReport
    {
        /// <summary>Never null: Listado reads its type before it sets it.</summary>
        public string RutEmpresa = "";
        public int tipo;
        public int coduninegi;
        public int coduninegf = 999999;
        public DateTime fecini = new DateTime(1900, 1, 1);
        public DateTime fecfin = DateTime.Today;
        public long numdoci;
        public long numdocf = 999999999;
        public string codbusi = "";
        public string codbusf = "ZZZZZZZZZZZZZZZZZZZZ";
        public string codfami = "";
        public string codfamf = "ZZZZZZZZZZZZZZZZZZZZ";
        public string codsubi = "";
        public string codsubf = "ZZZZZZZZZZZZZZZZZZZZ";
        public int codbodi;
        public int codbodf = 9999;
        public string bodegaini = "";
        public string bodegafin = "";
        public int itemini;
        public int itemfin = 999999999;
        public string subtitulo = "";
        public decimal totalCantidad;
        public decimal totalCosto;
        public StiPage Page1;
        public StiReportTitleBand ReportTitleBand1;
        public StiHeaderBand HeaderBand1;
        public StiDataBand DataBand1;
        public StiFooterBand FooterBand1;
        public sp_Registro_SelDataSource sp_Registro_Sel;
        public sp_invConsumoListarDataSource sp_invConsumoListar;

        public Consumos_Detallados()
        {
            this.InitializeComponent();
        }

        #region Events
        public void Text1__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_Registro_Sel.nombre_fantasia, true);
        public void Text2__GetValue(object sender, StiGetValueEventArgs e) => e.Value = Today.ToString("dd-MM-yyyy");
        public void Text4__GetValue(object sender, StiGetValueEventArgs e) => e.Value = subtitulo + (bodegaini == "" ? "" : "   Bodega: " + bodegaini + " a " + bodegafin);
        public void Tipo__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invConsumoListar.Tipo, true);
        public void Numero__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invConsumoListar.Numero, true);
        public void Numero__GetTag(object sender, StiValueEventArgs e) => e.Value = sp_invConsumoListar.grudoc + " @ " + sp_invConsumoListar.coddoc + " @ " + sp_invConsumoListar.Numero;
        public void Fecha__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invConsumoListar.Fecha.ToString("dd-MM-yyyy");
        public void Bodega__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invConsumoListar.Des__Bodega, true);
        public void UNegocio__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invConsumoListar.Des__U__Negocio, true);
        public void Codigo__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invConsumoListar.Codigo, true);
        public void Descripcion__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invConsumoListar.Descripcion, true);
        public void UM__GetValue(object sender, StiGetValueEventArgs e) => e.Value = ToString(sender, sp_invConsumoListar.UM, true);
        public void Cantidad__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invConsumoListar.Cantidad.ToString("N2");
        public void Costo__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invConsumoListar.Costo.ToString("N2");
        public void Total_costo__GetValue(object sender, StiGetValueEventArgs e) => e.Value = sp_invConsumoListar.Total_costo.ToString("N2");
        public void Text17__GetValue(object sender, StiGetValueEventArgs e) => e.Value = totalCantidad.ToString("N2");
        public void Text18__GetValue(object sender, StiGetValueEventArgs e) => e.Value = totalCosto.ToString("N2");
        public void DataBand1__BeginRender(object sender, EventArgs e) { totalCantidad = 0; totalCosto = 0; }
        public void DataBand1__Rendering(object sender, EventArgs e) { totalCantidad += sp_invConsumoListar.Cantidad; totalCosto += sp_invConsumoListar.Total_costo; }

        public void Getsp_Registro_Sel_SqlCommand(object sender, EventArgs e)
        {
            sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel @RutEmpresa";
            sp_Registro_Sel.Parameters["@RutEmpresa"].ParameterValue = RutEmpresa;
        }

        /// <summary>The parameter names in this command text match the keys set below one for one.</summary>
        public void Getsp_invConsumoListar_SqlCommand(object sender, EventArgs e)
        {
            var ds = sp_invConsumoListar;
            ds.SqlCommand = "execute sp_invConsumoListar @tipo,@coduninegi,@coduninegf,@fecini,@fecfin,@numdoci,@numdocf,@codbusi,@codbusf,@codsubi,@codsubf,@codfami,@codfamf,@codbodi,@codbodf,@itemini,@itemfin";
            ds.Parameters["@tipo"].ParameterValue = tipo;
            ds.Parameters["@coduninegi"].ParameterValue = coduninegi;
            ds.Parameters["@coduninegf"].ParameterValue = coduninegf;
            ds.Parameters["@fecini"].ParameterValue = fecini.Date;
            ds.Parameters["@fecfin"].ParameterValue = fecfin.Date;
            ds.Parameters["@numdoci"].ParameterValue = numdoci;
            ds.Parameters["@numdocf"].ParameterValue = numdocf;
            ds.Parameters["@codbusi"].ParameterValue = codbusi;
            ds.Parameters["@codbusf"].ParameterValue = codbusf;
            ds.Parameters["@codsubi"].ParameterValue = codsubi;
            ds.Parameters["@codsubf"].ParameterValue = codsubf;
            ds.Parameters["@codfami"].ParameterValue = codfami;
            ds.Parameters["@codfamf"].ParameterValue = codfamf;
            ds.Parameters["@codbodi"].ParameterValue = codbodi;
            ds.Parameters["@codbodf"].ParameterValue = codbodf;
            ds.Parameters["@itemini"].ParameterValue = itemini;
            ds.Parameters["@itemfin"].ParameterValue = itemfin;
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
            this.ReportName = "Informe de Consumos - Detallado";
            this.ReportAlias = "Informe de Consumos - Detallado";
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.Page1 = new StiPage { Name = "Page1", PageWidth = 27.9, PageHeight = 21.6, Margins = new StiMargins(0.5, 0.5, 0.5, 0.5), Report = this };
            this.ReportTitleBand1 = new StiReportTitleBand { Name = "ReportTitleBand1", ClientRectangle = new RectangleD(0, 0, 26.9, 2), Page = Page1, Parent = Page1 };
            this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1", ClientRectangle = new RectangleD(0, 2.2, 26.9, 0.5), Page = Page1, Parent = Page1 };
            this.DataBand1 = new StiDataBand { Name = "DataBand1", DataSourceName = "sp_invConsumoListar", ClientRectangle = new RectangleD(0, 2.9, 26.9, 0.5), Page = Page1, Parent = Page1 };
            this.FooterBand1 = new StiFooterBand { Name = "FooterBand1", ClientRectangle = new RectangleD(0, 3.6, 26.9, 0.5), Page = Page1, Parent = Page1 };
            Texto(ReportTitleBand1, "Text1", 0, 20, null, Text1__GetValue).Font = new Font("Arial", 10, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text2", 22, 4.9, null, Text2__GetValue, true);
            var titulo = Texto(ReportTitleBand1, "Text3", 0, 26.9, "Informe de Consumos - Detallado");
            titulo.ClientRectangle = new RectangleD(0, 0.6, 26.9, 0.8);
            titulo.HorAlignment = StiTextHorAlignment.Center;
            titulo.Font = new Font("Arial", 14, FontStyle.Bold);
            Texto(ReportTitleBand1, "Text4", 0, 26.9, null, Text4__GetValue).ClientRectangle = new RectangleD(0, 1.4, 26.9, 0.5);
            string[] titulos = { "Tipo", "Número", "Fecha", "Bodega", "U. Negocio", "Código", "Descripción", "UM", "Cantidad", "Costo", "Total Costo" };
            double[] anchos = { 2.2, 1.6, 1.8, 3, 3, 2.2, 5.5, 1, 1.8, 1.8, 2.2 };
            StiGetValueEventHandler[] valores = { Tipo__GetValue, Numero__GetValue, Fecha__GetValue, Bodega__GetValue, UNegocio__GetValue, Codigo__GetValue,
                Descripcion__GetValue, UM__GetValue, Cantidad__GetValue, Costo__GetValue, Total_costo__GetValue };
            string[] nombres = { "Tipo", "Numero", "Fecha", "Des__Bodega", "Des__U__Negocio", "Codigo", "Descripcion", "UM", "Cantidad", "Costo", "Total_costo" };
            double x = 0;
            for (int i = 0; i < titulos.Length; i++)
            {
                Texto(HeaderBand1, "Text" + (5 + i), x, anchos[i], titulos[i], null, i >= 8).Font = new Font("Arial", 8, FontStyle.Bold);
                Texto(DataBand1, "Datasp_invConsumoListar_" + nombres[i], x, anchos[i], null, valores[i], i >= 8);
                x += anchos[i];
            }
            ((StiText)DataBand1.Components[1]).GetTag += Numero__GetTag;
            Texto(FooterBand1, "Text16", 0, 10, "Total");
            Texto(FooterBand1, "Text17", x - 5.8, 1.8, null, Text17__GetValue, true);
            Texto(FooterBand1, "Text18", x - 2.2, 2.2, null, Text18__GetValue, true);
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
            this.sp_invConsumoListar = new sp_invConsumoListarDataSource();
            this.sp_invConsumoListar.Parameters.AddRange(new StiDataParameter[] {
                new StiDataParameter("@tipo", (int)SqlDbType.Int, 0), new StiDataParameter("@coduninegi", (int)SqlDbType.Int, 0),
                new StiDataParameter("@coduninegf", (int)SqlDbType.Int, 0), new StiDataParameter("@fecini", (int)SqlDbType.DateTime, 0),
                new StiDataParameter("@fecfin", (int)SqlDbType.DateTime, 0), new StiDataParameter("@numdoci", (int)SqlDbType.BigInt, 0),
                new StiDataParameter("@numdocf", (int)SqlDbType.BigInt, 0), new StiDataParameter("@codbusi", (int)SqlDbType.VarChar, 100),
                new StiDataParameter("@codbusf", (int)SqlDbType.VarChar, 100), new StiDataParameter("@codsubi", (int)SqlDbType.VarChar, 50),
                new StiDataParameter("@codsubf", (int)SqlDbType.VarChar, 50), new StiDataParameter("@codfami", (int)SqlDbType.VarChar, 50),
                new StiDataParameter("@codfamf", (int)SqlDbType.VarChar, 50), new StiDataParameter("@codbodi", (int)SqlDbType.Int, 0),
                new StiDataParameter("@codbodf", (int)SqlDbType.Int, 0), new StiDataParameter("@itemini", (int)SqlDbType.Int, 0),
                new StiDataParameter("@itemfin", (int)SqlDbType.Int, 0)});
            this.sp_invConsumoListar.Connecting += Getsp_invConsumoListar_SqlCommand;
            this.DataSources.Add(sp_invConsumoListar);
        }
        #endregion

        public class sp_Registro_SelDataSource : StiSqlSource
        {
            public sp_Registro_SelDataSource() : base("Conexion", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30) { }
            public virtual string nombre_fantasia => (string)StiReport.ChangeType(this["nombre_fantasia"], typeof(string), true);
        }

        public class sp_invConsumoListarDataSource : StiSqlSource
        {
            public sp_invConsumoListarDataSource() : base("Conexion", "sp_invConsumoListar", "sp_invConsumoListar", "", true, false, 30) { }
            public virtual string Tipo => (string)StiReport.ChangeType(this["Tipo"], typeof(string), true);
            public virtual long Numero => (long)StiReport.ChangeType(this["Numero"], typeof(long), true);
            public virtual DateTime Fecha => (DateTime)StiReport.ChangeType(this["Fecha"], typeof(DateTime), true);
            public virtual string Des__Bodega => (string)StiReport.ChangeType(this["Des. Bodega"], typeof(string), true);
            public virtual string Des__U__Negocio => (string)StiReport.ChangeType(this["Des. U. Negocio"], typeof(string), true);
            public virtual string Codigo => (string)StiReport.ChangeType(this["Codigo"], typeof(string), true);
            public virtual string Descripcion => (string)StiReport.ChangeType(this["Descripcion"], typeof(string), true);
            public virtual string UM => (string)StiReport.ChangeType(this["UM"], typeof(string), true);
            public virtual decimal Cantidad => (decimal)StiReport.ChangeType(this["Cantidad"], typeof(decimal), true);
            public virtual decimal Costo => (decimal)StiReport.ChangeType(this["Costo"], typeof(decimal), true);
            public virtual decimal Total_costo => (decimal)StiReport.ChangeType(this["Total costo"], typeof(decimal), true);
            public virtual int grudoc => (int)StiReport.ChangeType(this["grudoc"], typeof(int), true);
            public virtual int coddoc => (int)StiReport.ChangeType(this["coddoc"], typeof(int), true);
        }
    }
}
