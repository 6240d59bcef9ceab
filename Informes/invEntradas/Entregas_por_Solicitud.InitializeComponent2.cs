/*
 * Finishes building the report's object tree. It sets up the last styles and attaches every text
 * component to Page1 and to its containing band, then hooks render handlers and registers the
 * footer aggregates. Each band's child list, the page list and the style list are then rebuilt.
 * Last, it declares the columns and parameters of the data sources, registers a SQL database in
 * the dictionary and hooks a Connecting handler to each source. StyleData3, Page1, every band and
 * text field, each Text*_Sum aggregate and each data source are used here without being created,
 * so they must already exist when this method runs.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using Stimulsoft.Base;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Components;

namespace StiReports
{
    public partial class Entregas_por_Solicitud : Stimulsoft.Report.StiReport
    {
		#region StiReport Designer generated code - do not modify
		/// <summary>
		/// Only property assignments and collection fills happen here. A field used before it is
		/// created elsewhere raises a NullReferenceException at that line.
		/// </summary>
		public void InitializeComponent2()
		{
			// 
			// StyleData3
			// 
			this.StyleData3.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(255, 193, 152, 89), 1,Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			// StyleData3 is not constructed here, only filled in, unlike StyleFooter1 and
			// StyleFooter2 below. Alpha 255 makes each FromArgb colour opaque. The light
			// background and dark brown text set the look of data rows that use this style.
			this.StyleData3.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(255, 240, 237, 232));
			this.StyleData3.Font = new System.Drawing.Font("Arial", 9f);
			this.StyleData3.Image = null;
			this.StyleData3.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(255, 102, 77, 38));
			// 
			// StyleFooter1
			// 
			this.StyleFooter1 = new Stimulsoft.Report.StiStyle();
			// With AllowUseBorderSides false, a component that takes this style is not given the
			// style's border sides. The border below then only describes the style itself.
			this.StyleFooter1.AllowUseBorderSides = false;
			this.StyleFooter1.Description = "";
			this.StyleFooter1.Name = "Footer1";
			this.StyleFooter1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			// Unlike the other border assignments in this method, this one draws the Top side
			// only. A footer row using Footer1 gets a single rule above it in the same brown (193,
			// 152, 89) used by the other borders here.
			this.StyleFooter1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Top, System.Drawing.Color.FromArgb(255, 193, 152, 89), 1,Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			this.StyleFooter1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
			this.StyleFooter1.Font = new System.Drawing.Font("Arial", 9f);
			this.StyleFooter1.Image = null;
			this.StyleFooter1.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(255, 102, 77, 38));
			// 
			// StyleFooter2
			// 
			this.StyleFooter2 = new Stimulsoft.Report.StiStyle();
			this.StyleFooter2.AllowUseBorderSides = false;
			this.StyleFooter2.Description = "";
			// Footer2 right-aligns its text, which suits numeric totals. Footer1 leaves the
			// horizontal alignment at its default.
			this.StyleFooter2.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
			this.StyleFooter2.Name = "Footer2";
			this.StyleFooter2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			// StiBorderSides.None means no line is drawn. The colour and width are kept only so
			// they are at hand if the sides are changed later.
			this.StyleFooter2.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(255, 193, 152, 89), 1,Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			this.StyleFooter2.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
			// 12pt bold, against 9pt regular in Footer1 and StyleData3. Together with the accent
			// text colour below, this makes Footer2 the most prominent of these styles.
			this.StyleFooter2.Font = new System.Drawing.Font("Arial", 12f, System.Drawing.FontStyle.Bold);
			this.StyleFooter2.Image = null;
			this.StyleFooter2.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(255, 193, 152, 89));
			// 
			// StyleCrossTab
			// 
			this.StyleCrossTab = new Stimulsoft.Report.StiCrossTabStyle();
			// A cross-tab style gets only a single base colour here, with no separate border, font
			// or brush objects like the StiStyle entries above.
			this.StyleCrossTab.Color = System.Drawing.Color.FromArgb(255, 242, 234, 221);
			this.StyleCrossTab.Description = "";
			this.StyleCrossTab.Name = "CrossTab";
			// 
			// Entregas_por_Solicitud_PrinterSettings
			// 
			this.PrinterSettings = this.Entregas_por_Solicitud_PrinterSettings;
			// Page1 needs a back-reference to this report before its bands are linked to it. The
			// watermark object is assigned from an existing field rather than created here.
			this.Page1.Report = this;
			this.Page1.Watermark = this.Page1_Watermark;
			// Every component gets two links. Page always points to Page1, and Parent points to
			// the container the component sits in: Page1 for bands, or the band for text fields.
			// For example, Text55 has Page = Page1 and Parent = PageHeaderBand2. A new component
			// needs both set and must also be added to its parent's Components list further down.
			this.PageHeaderBand2.Page = this.Page1;
			this.PageHeaderBand2.Parent = this.Page1;
			this.Text55.Page = this.Page1;
			this.Text55.Parent = this.PageHeaderBand2;
			this.Text56.Page = this.Page1;
			this.Text56.Parent = this.PageHeaderBand2;
			this.Text10.Page = this.Page1;
			this.Text10.Parent = this.PageHeaderBand2;
			this.Text53.Page = this.Page1;
			this.Text53.Parent = this.PageHeaderBand2;
			this.PageFooterBand2.Page = this.Page1;
			this.PageFooterBand2.Parent = this.Page1;
			this.Text6.Page = this.Page1;
			this.Text6.Parent = this.PageFooterBand2;
			this.GroupHeaderBand1.Page = this.Page1;
			this.GroupHeaderBand1.Parent = this.Page1;
			this.Text11.Page = this.Page1;
			this.Text11.Parent = this.GroupHeaderBand1;
			this.GroupHeaderBand2.Page = this.Page1;
			this.GroupHeaderBand2.Parent = this.Page1;
			this.Text12.Page = this.Page1;
			this.Text12.Parent = this.GroupHeaderBand2;
			this.HeaderBand1.Page = this.Page1;
			this.HeaderBand1.Parent = this.Page1;
			this.Text38.Page = this.Page1;
			this.Text38.Parent = this.HeaderBand1;
			this.Text39.Page = this.Page1;
			this.Text39.Parent = this.HeaderBand1;
			this.Text40.Page = this.Page1;
			this.Text40.Parent = this.HeaderBand1;
			this.Text41.Page = this.Page1;
			this.Text41.Parent = this.HeaderBand1;
			this.Text42.Page = this.Page1;
			this.Text42.Parent = this.HeaderBand1;
			this.Text43.Page = this.Page1;
			this.Text43.Parent = this.HeaderBand1;
			this.Text3.Page = this.Page1;
			this.Text3.Parent = this.HeaderBand1;
			this.Text7.Page = this.Page1;
			this.Text7.Parent = this.HeaderBand1;
			this.Datasp_invTrazaOC_PE.Page = this.Page1;
			this.Datasp_invTrazaOC_PE.Parent = this.Page1;
			// Datasp_invTrazaOC_PE_numOC is the only component in this method that gets an
			// Interaction object. Any interactive behaviour of the report hangs off this one
			// field.
			this.Datasp_invTrazaOC_PE_numOC.Interaction = this.Datasp_invTrazaOC_PE_numOC_Interaction;
			this.Datasp_invTrazaOC_PE_numOC.Page = this.Page1;
			this.Datasp_invTrazaOC_PE_numOC.Parent = this.Datasp_invTrazaOC_PE;
			this.Datasp_invTrazaOC_PE_fecdoc.Page = this.Page1;
			this.Datasp_invTrazaOC_PE_fecdoc.Parent = this.Datasp_invTrazaOC_PE;
			this.Datasp_invTrazaOC_PE_codbus.Page = this.Page1;
			this.Datasp_invTrazaOC_PE_codbus.Parent = this.Datasp_invTrazaOC_PE;
			this.Datasp_invTrazaOC_PE_nomart.Page = this.Page1;
			this.Datasp_invTrazaOC_PE_nomart.Parent = this.Datasp_invTrazaOC_PE;
			this.Datasp_invTrazaOC_PE_cantidad.Page = this.Page1;
			this.Datasp_invTrazaOC_PE_cantidad.Parent = this.Datasp_invTrazaOC_PE;
			this.Text1.Page = this.Page1;
			this.Text1.Parent = this.Datasp_invTrazaOC_PE;
			this.Text2.Page = this.Page1;
			this.Text2.Parent = this.Datasp_invTrazaOC_PE;
			this.Text9.Page = this.Page1;
			this.Text9.Parent = this.Datasp_invTrazaOC_PE;
			this.GroupFooterBand2.Page = this.Page1;
			this.GroupFooterBand2.Parent = this.Page1;
			this.Text14.Page = this.Page1;
			this.Text14.Parent = this.GroupFooterBand2;
			this.Text18.Page = this.Page1;
			this.Text18.Parent = this.GroupFooterBand2;
			this.Text19.Page = this.Page1;
			this.Text19.Parent = this.GroupFooterBand2;
			this.Text20.Page = this.Page1;
			this.Text20.Parent = this.GroupFooterBand2;
			this.GroupFooterBand1.Page = this.Page1;
			this.GroupFooterBand1.Parent = this.Page1;
			this.Text13.Page = this.Page1;
			this.Text13.Parent = this.GroupFooterBand1;
			this.Text15.Page = this.Page1;
			this.Text15.Parent = this.GroupFooterBand1;
			this.Text16.Page = this.Page1;
			this.Text16.Parent = this.GroupFooterBand1;
			this.Text17.Page = this.Page1;
			this.Text17.Parent = this.GroupFooterBand1;
			this.FooterBand1.Page = this.Page1;
			this.FooterBand1.Parent = this.Page1;
			this.Text8.Page = this.Page1;
			this.Text8.Parent = this.FooterBand1;
			this.Text4.Page = this.Page1;
			this.Text4.Parent = this.FooterBand1;
			this.Text5.Page = this.Page1;
			this.Text5.Parent = this.FooterBand1;
			// Only the two group headers and the data band get BeginRender, EndRender and
			// Rendering handlers, so per-band logic during rendering lives in those named methods.
			// Each += adds another subscription, so a second run of this method would make every
			// handler fire twice.
			this.GroupHeaderBand2.BeginRender += new System.EventHandler(this.GroupHeaderBand2__BeginRender);
			this.GroupHeaderBand1.BeginRender += new System.EventHandler(this.GroupHeaderBand1__BeginRender);
			this.Datasp_invTrazaOC_PE.BeginRender += new System.EventHandler(this.Datasp_invTrazaOC_PE__BeginRender);
			this.GroupHeaderBand2.EndRender += new System.EventHandler(this.GroupHeaderBand2__EndRender);
			this.GroupHeaderBand1.EndRender += new System.EventHandler(this.GroupHeaderBand1__EndRender);
			this.Datasp_invTrazaOC_PE.EndRender += new System.EventHandler(this.Datasp_invTrazaOC_PE__EndRender);
			this.GroupHeaderBand2.Rendering += new System.EventHandler(this.GroupHeaderBand2__Rendering);
			this.GroupHeaderBand1.Rendering += new System.EventHandler(this.GroupHeaderBand1__Rendering);
			this.Datasp_invTrazaOC_PE.Rendering += new System.EventHandler(this.Datasp_invTrazaOC_PE__Rendering);
			// This handler is attached to the report itself rather than a band, so it fires when
			// the report as a whole finishes rendering.
			this.EndRender += new System.EventHandler(this.Entregas_por_SolicitudWordsToEnd__EndRender);
			// There are eight aggregate objects, one per total field. Text18_Sum to Text20_Sum
			// pair with the texts in GroupFooterBand2, Text15_Sum to Text17_Sum with
			// GroupFooterBand1, and Text4_Sum and Text5_Sum with FooterBand1. When a total text is
			// added or removed, its _Sum object has to be added to or removed from this array to
			// match.
			this.AggregateFunctions = new object[] {
        this.Text18_Sum,
        this.Text19_Sum,
        this.Text20_Sum,
        this.Text15_Sum,
        this.Text16_Sum,
        this.Text17_Sum,
        this.Text4_Sum,
        this.Text5_Sum};
			// 
			// PageHeaderBand2
			// 
			this.PageHeaderBand2.Components.Clear();
			// Each band's list is cleared before it is refilled, so these blocks can run again
			// without duplicating children. The array order is the band's child order.
			this.PageHeaderBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text55,
            this.Text56,
            this.Text10,
            this.Text53});
			// 
			// PageFooterBand2
			// 
			this.PageFooterBand2.Components.Clear();
			this.PageFooterBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text6});
			// 
			// GroupHeaderBand1
			// 
			this.GroupHeaderBand1.Components.Clear();
			this.GroupHeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text11});
			// 
			// GroupHeaderBand2
			// 
			this.GroupHeaderBand2.Components.Clear();
			this.GroupHeaderBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text12});
			// 
			// HeaderBand1
			// 
			this.HeaderBand1.Components.Clear();
			this.HeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text38,
            this.Text39,
            this.Text40,
            this.Text41,
            this.Text42,
            this.Text43,
            this.Text3,
            this.Text7});
			// 
			// Datasp_invTrazaOC_PE
			// 
			this.Datasp_invTrazaOC_PE.Components.Clear();
			// The data band holds eight children. Five are named after fields (numOC, fecdoc,
			// codbus, nomart, cantidad) and three are generic texts.
			this.Datasp_invTrazaOC_PE.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Datasp_invTrazaOC_PE_numOC,
            this.Datasp_invTrazaOC_PE_fecdoc,
            this.Datasp_invTrazaOC_PE_codbus,
            this.Datasp_invTrazaOC_PE_nomart,
            this.Datasp_invTrazaOC_PE_cantidad,
            this.Text1,
            this.Text2,
            this.Text9});
			// 
			// GroupFooterBand2
			// 
			this.GroupFooterBand2.Components.Clear();
			// Text14 sits next to the three totals that have matching aggregates. It is the only
			// child of this footer with no _Sum entry.
			this.GroupFooterBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text14,
            this.Text18,
            this.Text19,
            this.Text20});
			// 
			// GroupFooterBand1
			// 
			this.GroupFooterBand1.Components.Clear();
			this.GroupFooterBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text13,
            this.Text15,
            this.Text16,
            this.Text17});
			// 
			// FooterBand1
			// 
			this.FooterBand1.Components.Clear();
			this.FooterBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text8,
            this.Text4,
            this.Text5});
			// 
			// Page1
			// 
			this.Page1.Components.Clear();
			// Bands are listed in layout order. The group headers open as 1 then 2, and the group
			// footers close as 2 then 1, so group 2 is nested inside group 1 around the data band.
			// Swapping these entries would change the grouping and where the subtotals appear.
			this.Page1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.PageHeaderBand2,
            this.PageFooterBand2,
            this.GroupHeaderBand1,
            this.GroupHeaderBand2,
            this.HeaderBand1,
            this.Datasp_invTrazaOC_PE,
            this.GroupFooterBand2,
            this.GroupFooterBand1,
            this.FooterBand1});
			// The report has exactly one page. Clearing first leaves only Page1 even if pages were
			// added earlier.
			this.Pages.Clear();
			this.Pages.AddRange(new Stimulsoft.Report.Components.StiPage[] {
            this.Page1});
			// 
			// Styles
			// 
			this.Styles.Clear();
			// All twelve style objects are registered here, in the order they were declared. A
			// style built above but left out of this list would not be in the report's style
			// collection.
			this.Styles.AddRange(new Stimulsoft.Report.StiBaseStyle[] {
            this.StyleTitle1,
            this.StyleTitle2,
            this.StyleHeader1,
            this.StyleHeader2,
            this.StyleHeader3,
            this.StyleHeader4,
            this.StyleData1,
            this.StyleData2,
            this.StyleData3,
            this.StyleFooter1,
            this.StyleFooter2,
            this.StyleCrossTab});
			//
			// sp_Registro_Sel
			//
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
            new Stimulsoft.Report.Dictionary.StiDataColumn("Comuna", "Comuna", "Comuna", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("imagen1", "imagen1", "imagen1", typeof(byte[]))});
			// Each source gets its columns before it is added to DataSources. The column lists are
			// appended without a Clear, so they accumulate if this method runs more than once. The
			// imagen1 column is typed byte[], so it carries raw binary data.
			this.DataSources.Add(this.sp_Registro_Sel);
			//
			// conUnidadNegocio
			//
			this.conUnidadNegocio.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("IdUniNeg", "IdUniNeg", "IdUniNeg", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string))});
			this.DataSources.Add(this.conUnidadNegocio);
			//
			// DatosUnidaddeNegocio
			//
			this.DatosUnidaddeNegocio.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("idUniNeg", "idUniNeg", "idUniNeg", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string))});
			// DatosUnidaddeNegocio declares idUniNeg as long, while conUnidadNegocio declares
			// IdUniNeg as int. Values crossing between the two sources differ in type and in the
			// casing of the name.
			this.DataSources.Add(this.DatosUnidaddeNegocio);
			//
			// ListaUsuarios
			//
			this.ListaUsuarios.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("login", "login", "login", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nombre", "nombre", "nombre", typeof(string))});
			this.DataSources.Add(this.ListaUsuarios);
			//
			// sp_invEntradas_Inf
			//
			this.sp_invEntradas_Inf.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("coddoc", "coddoc", "coddoc", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("numinv", "numinv", "numinv", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecdoc", "fecdoc", "fecdoc", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codbus", "codbus", "codbus", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomart", "nomart", "nomart", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("cantidad", "cantidad", "cantidad", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("preuni", "preuni", "preuni", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("pretot", "pretot", "pretot", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codcen", "codcen", "codcen", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("tipo", "tipo", "tipo", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("rutcte", "rutcte", "rutcte", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("digcte", "digcte", "digcte", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomcte", "nomcte", "nomcte", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codbod", "codbod", "codbod", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nombod", "nombod", "nombod", typeof(string))});
			// There are seventeen parameters, each given as a name, a type code and a size.
			// Sixteen come in pairs sharing a stem with i and f endings, such as @numdoci and
			// @numdocf, and @tipo stands alone. The type codes and sizes are passed to Stimulsoft
			// unchanged.
			this.sp_invEntradas_Inf.Parameters.AddRange(new Stimulsoft.Report.Dictionary.StiDataParameter[] {
            new Stimulsoft.Report.Dictionary.StiDataParameter("@uninegi", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@uninegf", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@numdoci", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@numdocf", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@emisioni", 31, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@emisionf", 31, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codbusi", 3, 100),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codbusf", 3, 100),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@famini", 22, 10),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@famfin", 22, 10),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@subini", 22, 10),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@subfin", 22, 10),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codbodi", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codbodf", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@tipo", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@ctactei", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@ctactef", 8, 0)});
			this.DataSources.Add(this.sp_invEntradas_Inf);
			// The source type is set after the source joins DataSources, and only this source is
			// marked as a stored procedure. The other four keep their default source type.
			this.sp_invEntradas_Inf.Type = Stimulsoft.Report.Dictionary.StiSqlSourceType.StoredProcedure;
			//
			// CONECCIONAPRIXUS
			//
			this.Dictionary.Databases.Add(new Stimulsoft.Report.Dictionary.StiSqlDatabase("CONECCIONAPRIXUS", "CONECCIONAPRIXUS", "Initial Catalog=PRIXUS_DB;Integrated Security=False;Password=<password>;User ID=<user>;Data Source=dbserver.example\\SQLEXPRESS;Persist Security Info=False", false));
			// The database just registered under CONECCIONAPRIXUS is the named connection the
			// sources can refer to. Each of the five data sources gets its own Get..._SqlCommand
			// handler on Connecting, which runs when that source opens its connection.
			this.sp_Registro_Sel.Connecting += new System.EventHandler(this.Getsp_Registro_Sel_SqlCommand);
			this.conUnidadNegocio.Connecting += new System.EventHandler(this.GetconUnidadNegocio_SqlCommand);
			this.DatosUnidaddeNegocio.Connecting += new System.EventHandler(this.GetDatosUnidaddeNegocio_SqlCommand);
			this.ListaUsuarios.Connecting += new System.EventHandler(this.GetListaUsuarios_SqlCommand);
			// The stored-procedure source gets its handler last. This happens after its Type and
			// parameters are set, so they are already in place whenever Connecting fires.
			this.sp_invEntradas_Inf.Connecting += new System.EventHandler(this.Getsp_invEntradas_Inf_SqlCommand);
		}
		#endregion
	}
}
