namespace Reports
{
    using System;
    using System.Data.SqlClient;
    using System.Drawing;
    using System.Drawing.Printing;

    using Stimulsoft.Base;
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Dialogs;
    using Stimulsoft.Report.Components;
    using Stimulsoft.Report.Components.TextFormats;
    using Stimulsoft.Report.Print;

    /// <summary>
    /// Summary description for Stock_por_Articulo.
    /// </summary>
    public partial class Stock_por_Articulo : StiReport
    {
        public void InitializeComponent2()
        {
            this.Text40.Margins = new StiMargins(0, 0, 0, 0);
			this.Text40.TextBrush = new StiSolidBrush(System.Drawing.Color.Black);
			this.Text40.TextFormat = new StiNumberFormatService(1, ",", 3, ".", 3, true, false, " ");
			this.Text40.TextOptions = new StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
			this.GroupHeaderBand2.Guid = null;
			this.GroupHeaderBand2.Interaction = null;
			this.DataBand1 = new StiDataBand();
            this.DataBand1.CanGrow = false;
			this.DataBand1.CanShrink = true;
			this.DataBand1.ClientRectangle = new RectangleD(0, 6.8, 26.9, 0.6);
			this.DataBand1.DataSourceName = "sp_invStock_Critico";
			this.DataBand1.Name = "DataBand1";
			this.DataBand1.Sort = new string[] {"ASC", "codbod", "ASC", "codbus"};
			this.DataBand1.Border = new StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new StiSolidBrush(System.Drawing.Color.Black), false);
			this.DataBand1.Brush = new StiSolidBrush(System.Drawing.Color.Transparent);
			this.DataBand1.BusinessObjectGuid = null;
			this.DataBand1.DataRelationName = null;
			this.DataBand1.Guid = null;
			this.DataBand1.Interaction = null;
			this.DataBand1.MasterComponent = null;
			this.Stock_Consolidado.ExcelSheetValue = null;
			this.Stock_Consolidado.Interaction = null;
			this.Stock_Consolidado.Margins = new StiMargins(0.5, 0.5, 0.5, 0.5);
			this.Stock_Consolidado_Watermark = new StiWatermark();
			this.Stock_Consolidado_Watermark.Font = new System.Drawing.Font("Arial", 100F);
			this.Stock_Consolidado_Watermark.Image = null;
			this.Stock_Consolidado_Watermark.TextBrush = new StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(50)), ((System.Byte)(0)), ((System.Byte)(0)), ((System.Byte)(0))));
			this.Stock_por_Articulo_PrinterSettings = new StiPrinterSettings();
			this.PrinterSettings = this.Stock_por_Articulo_PrinterSettings;
			this.Stock_por_Bodega.Report = this;
			this.Stock_por_Bodega.Watermark = this.Stock_por_Bodega_Watermark;
			this.PageHeaderBand1.Page = this.Stock_por_Bodega;
			this.PageHeaderBand1.Parent = this.Stock_por_Bodega;
			this.Text6.Page = this.Stock_por_Bodega;
			this.Text6.Parent = this.PageHeaderBand1;
			this.Text2.Page = this.Stock_por_Bodega;
			this.Text2.Parent = this.PageHeaderBand1;
			this.Text1.Page = this.Stock_por_Bodega;
			this.Text1.Parent = this.PageHeaderBand1;
			this.PageFooterBand1.Page = this.Stock_por_Bodega;
			this.PageFooterBand1.Parent = this.Stock_por_Bodega;
			this.Text5.Page = this.Stock_por_Bodega;
			this.Text5.Parent = this.PageFooterBand1;
			this.GroupHeaderBand1.Page = this.Stock_por_Bodega;
			this.GroupHeaderBand1.Parent = this.Stock_por_Bodega;
			this.Text15.Page = this.Stock_por_Bodega;
			this.Text15.Parent = this.GroupHeaderBand1;
			this.Text16.Page = this.Stock_por_Bodega;
			this.Text16.Parent = this.GroupHeaderBand1;
			this.HeaderBand1.Page = this.Stock_por_Bodega;
			this.HeaderBand1.Parent = this.Stock_por_Bodega;
			this.Text10.Page = this.Stock_por_Bodega;
			this.Text10.Parent = this.HeaderBand1;
			this.Text12.Page = this.Stock_por_Bodega;
			this.Text12.Parent = this.HeaderBand1;
			this.Text13.Page = this.Stock_por_Bodega;
			this.Text13.Parent = this.HeaderBand1;
			this.Text8.Interaction = this.Text8_Interaction;
			this.Text8.Page = this.Stock_por_Bodega;
			this.Text8.Parent = this.HeaderBand1;
			this.Text18.Page = this.Stock_por_Bodega;
			this.Text18.Parent = this.HeaderBand1;
			this.Text3.Page = this.Stock_por_Bodega;
			this.Text3.Parent = this.HeaderBand1;
			this.Text4.Page = this.Stock_por_Bodega;
			this.Text4.Parent = this.HeaderBand1;
			this.Text28.Page = this.Stock_por_Bodega;
			this.Text28.Parent = this.HeaderBand1;
			this.Datasp_invStock_Valorizado.Page = this.Stock_por_Bodega;
			this.Datasp_invStock_Valorizado.Parent = this.Stock_por_Bodega;
			this.Datasp_invStock_Valorizado_codbus.Interaction = this.Datasp_invStock_Valorizado_codbus_Interaction;
			this.Datasp_invStock_Valorizado_codbus.Page = this.Stock_por_Bodega;
			this.Datasp_invStock_Valorizado_codbus.Parent = this.Datasp_invStock_Valorizado;
			this.Datasp_invStock_Valorizado_nomart.Page = this.Stock_por_Bodega;
			this.Datasp_invStock_Valorizado_nomart.Parent = this.Datasp_invStock_Valorizado;
			this.Datasp_invStock_Valorizado_abruni.Page = this.Stock_por_Bodega;
			this.Datasp_invStock_Valorizado_abruni.Parent = this.Datasp_invStock_Valorizado;
			this.Datasp_invStock_Valorizado_saltot.Page = this.Stock_por_Bodega;
			this.Datasp_invStock_Valorizado_saltot.Parent = this.Datasp_invStock_Valorizado;
			this.Text7.Page = this.Stock_por_Bodega;
			this.Text7.Parent = this.Datasp_invStock_Valorizado;
			this.Text9.Page = this.Stock_por_Bodega;
			this.Text9.Parent = this.Datasp_invStock_Valorizado;
			this.Text11.Page = this.Stock_por_Bodega;
			this.Text11.Parent = this.Datasp_invStock_Valorizado;
			this.Text14.Page = this.Stock_por_Bodega;
			this.Text14.Parent = this.Datasp_invStock_Valorizado;
			this.Stock_Consolidado.Report = this;
			this.Stock_Consolidado.Watermark = this.Stock_Consolidado_Watermark;
			this.PageHeaderBand2.Page = this.Stock_Consolidado;
			this.PageHeaderBand2.Parent = this.Stock_Consolidado;
			this.Text17.Page = this.Stock_Consolidado;
			this.Text17.Parent = this.PageHeaderBand2;
			this.Text19.Page = this.Stock_Consolidado;
			this.Text19.Parent = this.PageHeaderBand2;
			this.Text20.Page = this.Stock_Consolidado;
			this.Text20.Parent = this.PageHeaderBand2;
			this.PageFooterBand2.Page = this.Stock_Consolidado;
			this.PageFooterBand2.Parent = this.Stock_Consolidado;
			this.Text21.Page = this.Stock_Consolidado;
			this.Text21.Parent = this.PageFooterBand2;
			this.HeaderBand2.Page = this.Stock_Consolidado;
			this.HeaderBand2.Parent = this.Stock_Consolidado;
			this.Text24.Page = this.Stock_Consolidado;
			this.Text24.Parent = this.HeaderBand2;
			this.Text25.Page = this.Stock_Consolidado;
			this.Text25.Parent = this.HeaderBand2;
			this.Text26.Page = this.Stock_Consolidado;
			this.Text26.Parent = this.HeaderBand2;
			this.Text30.Page = this.Stock_Consolidado;
			this.Text30.Parent = this.HeaderBand2;
			this.Text22.Interaction = this.Text22_Interaction;
			this.Text22.Page = this.Stock_Consolidado;
			this.Text22.Parent = this.HeaderBand2;
			this.Text23.Page = this.Stock_Consolidado;
			this.Text23.Parent = this.HeaderBand2;
			this.Text27.Page = this.Stock_Consolidado;
			this.Text27.Parent = this.HeaderBand2;
			this.Text29.Page = this.Stock_Consolidado;
			this.Text29.Parent = this.HeaderBand2;
			this.GroupHeaderBand2.Page = this.Stock_Consolidado;
			this.GroupHeaderBand2.Parent = this.Stock_Consolidado;
			this.Text33.Interaction = this.Text33_Interaction;
			this.Text33.Page = this.Stock_Consolidado;
			this.Text33.Parent = this.GroupHeaderBand2;
			this.Text34.Page = this.Stock_Consolidado;
			this.Text34.Parent = this.GroupHeaderBand2;
			this.Text35.Page = this.Stock_Consolidado;
			this.Text35.Parent = this.GroupHeaderBand2;
			this.Text36.Page = this.Stock_Consolidado;
			this.Text36.Parent = this.GroupHeaderBand2;
			this.Text37.Page = this.Stock_Consolidado;
			this.Text37.Parent = this.GroupHeaderBand2;
			this.Text38.Page = this.Stock_Consolidado;
			this.Text38.Parent = this.GroupHeaderBand2;
			this.Text39.Page = this.Stock_Consolidado;
			this.Text39.Parent = this.GroupHeaderBand2;
			this.Text40.Page = this.Stock_Consolidado;
			this.Text40.Parent = this.GroupHeaderBand2;
			this.DataBand1.Page = this.Stock_Consolidado;
			this.DataBand1.Parent = this.Stock_Consolidado;
			this.GroupHeaderBand2.BeginRender += new System.EventHandler(this.GroupHeaderBand2__BeginRender);
			this.GroupHeaderBand2.EndRender += new System.EventHandler(this.GroupHeaderBand2__EndRender);
			this.GroupHeaderBand2.Rendering += new System.EventHandler(this.GroupHeaderBand2__Rendering);
			this.EndRender += new System.EventHandler(this.Stock_por_ArticuloWordsToEnd__EndRender);
			this.AggregateFunctions = new object[] {
				this.Text36_Sum,
				this.Text37_Sum,
				this.Text38_Sum,
				this.Text39_Sum1,
				this.Text39_Sum2,
				this.Text40_Sum1,
				this.Text40_Sum2};
			this.PageHeaderBand1.Components.Clear();
			this.PageHeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
					this.Text6,
					this.Text2,
					this.Text1});
			this.PageFooterBand1.Components.Clear();
			this.PageFooterBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
					this.Text5});
			this.GroupHeaderBand1.Components.Clear();
			this.GroupHeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
					this.Text15,
					this.Text16});
			this.HeaderBand1.Components.Clear();
			this.HeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
					this.Text10,
					this.Text12,
					this.Text13,
					this.Text8,
					this.Text18,
					this.Text3,
					this.Text4,
					this.Text28});
			this.Datasp_invStock_Valorizado.Components.Clear();
			this.Datasp_invStock_Valorizado.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
					this.Datasp_invStock_Valorizado_codbus,
					this.Datasp_invStock_Valorizado_nomart,
					this.Datasp_invStock_Valorizado_abruni,
					this.Datasp_invStock_Valorizado_saltot,
					this.Text7,
					this.Text9,
					this.Text11,
					this.Text14});
			this.Stock_por_Bodega.Components.Clear();
			this.Stock_por_Bodega.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
					this.PageHeaderBand1,
					this.PageFooterBand1,
					this.GroupHeaderBand1,
					this.HeaderBand1,
					this.Datasp_invStock_Valorizado});
			this.PageHeaderBand2.Components.Clear();
			this.PageHeaderBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
					this.Text17,
					this.Text19,
					this.Text20});
			this.PageFooterBand2.Components.Clear();
			this.PageFooterBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
					this.Text21});
			this.HeaderBand2.Components.Clear();
			this.HeaderBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
					this.Text24,
					this.Text25,
					this.Text26,
					this.Text30,
					this.Text22,
					this.Text23,
					this.Text27,
					this.Text29});
			this.GroupHeaderBand2.Components.Clear();
			this.GroupHeaderBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
					this.Text33,
					this.Text34,
					this.Text35,
					this.Text36,
					this.Text37,
					this.Text38,
					this.Text39,
					this.Text40});
			this.Stock_Consolidado.Components.Clear();
			this.Stock_Consolidado.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
					this.PageHeaderBand2,
					this.PageFooterBand2,
					this.HeaderBand2,
					this.GroupHeaderBand2,
					this.DataBand1});
			this.Pages.Clear();
			this.Pages.AddRange(new Stimulsoft.Report.Components.StiPage[] {
					this.Stock_por_Bodega,
					this.Stock_Consolidado});
			this.sp_Registro_Sel.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
					new Stimulsoft.Report.Dictionary.StiDataColumn("idcomuna", "idcomuna", "idcomuna", typeof(int)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("empresa", "empresa", "empresa", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("rutemp", "rutemp", "rutemp", typeof(int)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("digemp", "digemp", "digemp", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("diremp", "diremp", "diremp", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("regemp", "regemp", "regemp", typeof(int)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("ciudad", "ciudad", "ciudad", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("fonemp1", "fonemp1", "fonemp1", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("faxemp1", "faxemp1", "faxemp1", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("emaemp", "emaemp", "emaemp", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("giremp", "giremp", "giremp", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("codigo_postal", "codigo_postal", "codigo_postal", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("codigo_actividad", "codigo_actividad", "codigo_actividad", typeof(int)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("nombre_rep", "nombre_rep", "nombre_rep", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("rut_rep", "rut_rep", "rut_rep", typeof(int)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("dv_rep", "dv_rep", "dv_rep", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("giro", "giro", "giro", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("oficina_sii", "oficina_sii", "oficina_sii", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("fecha_resol", "fecha_resol", "fecha_resol", typeof(System.DateTime)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("numero_resol", "numero_resol", "numero_resol", typeof(int)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("observaciones", "observaciones", "observaciones", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("Comuna", "Comuna", "Comuna", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("nombre_fantasia", "nombre_fantasia", "nombre_fantasia", typeof(string))});
			this.DataSources.Add(this.sp_Registro_Sel);
			this.sp_invStock_Critico.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
					new Stimulsoft.Report.Dictionary.StiDataColumn("CODBUS", "CODBUS", "CODBUS", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("nomart", "nomart", "nomart", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("codbod", "codbod", "codbod", typeof(int)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("nombod", "nombod", "nombod", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("abruni", "abruni", "abruni", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("codfam", "codfam", "codfam", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("ubiinv1", "ubiinv1", "ubiinv1", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("ubiinv2", "ubiinv2", "ubiinv2", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("ubiinv3", "ubiinv3", "ubiinv3", typeof(string)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("minimo", "minimo", "minimo", typeof(decimal)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("maximo", "maximo", "maximo", typeof(decimal)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("stockminimo", "stockminimo", "stockminimo", typeof(decimal)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("stockmaximo", "stockmaximo", "stockmaximo", typeof(decimal)),
					new Stimulsoft.Report.Dictionary.StiDataColumn("saltot", "saltot", "saltot", typeof(decimal))});
			this.sp_invStock_Critico.Parameters.AddRange(new Stimulsoft.Report.Dictionary.StiDataParameter[] {
					new Stimulsoft.Report.Dictionary.StiDataParameter("@codbusi", 3, 100),
					new Stimulsoft.Report.Dictionary.StiDataParameter("@codbusf", 3, 100),
					new Stimulsoft.Report.Dictionary.StiDataParameter("@codbodi", 8, 0),
					new Stimulsoft.Report.Dictionary.StiDataParameter("@codbodf", 8, 0),
					new Stimulsoft.Report.Dictionary.StiDataParameter("@famini", 22, 10),
					new Stimulsoft.Report.Dictionary.StiDataParameter("@famfin", 22, 10),
					new Stimulsoft.Report.Dictionary.StiDataParameter("@subini", 22, 10),
					new Stimulsoft.Report.Dictionary.StiDataParameter("@subfin", 22, 10)});
			this.DataSources.Add(this.sp_invStock_Critico);
			this.sp_invStock_Critico.Type = Stimulsoft.Report.Dictionary.StiSqlSourceType.StoredProcedure;
			this.Dictionary.Databases.Add(new Stimulsoft.Report.Dictionary.StiSqlDatabase("ConexiónPrixusAlremex", "ConexiónPrixusAlremex", "Initial Catalog=PRIXUS_00000000;Integrated Security=False;Password=<password>;User ID=<user>;Data " +
						"Source=dbserver.example\\SQLEXPRESS;Persist Security Info=False", false));
			this.sp_Registro_Sel.Connecting += new System.EventHandler(this.Getsp_Registro_Sel_SqlCommand);
			this.sp_invStock_Critico.Connecting += new System.EventHandler(this.Getsp_invStock_Critico_SqlCommand);
		}
    }
}
