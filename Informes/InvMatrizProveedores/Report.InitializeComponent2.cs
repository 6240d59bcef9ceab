/*
 * Finishes building a Stimulsoft report layout in code: it fills in the remaining styles, links
 * each band and text component to Page1 and to its parent band, fills each container's Components
 * collection, and registers styles, data sources, stored-procedure parameters, a SQL database and
 * event handlers on the report. Components get their links in two ways: Page and Parent are set on
 * each one, and then every container's Components list is rebuilt with Clear followed by AddRange.
 * StyleData2, Page1 and every band and text are used here without being created, so they must
 * already hold objects when this method runs. Rows reach the report through each data source's
 * Connecting handler, and band render events drive the group header and the data band.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.Runtime.Serialization.Formatters.Binary;
using Stimulsoft.Controls;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Components;
namespace StiReports
{
	public partial class Report : Stimulsoft.Report.StiReport
	{
		
		/// <summary>
		/// Sets properties on existing fields, so it throws a NullReferenceException if StyleData2,
		/// Page1, any band, any text or any data source field is still null. Calling it again gives
		/// the same tree, because each Components, Pages and Styles collection is cleared before it
		/// is refilled. Each data source, however, is passed to Columns.AddRange and
		/// DataSources.Add without a prior Clear.
		/// </summary>
		public void InitializeComponent2()
		{
			//
			// StyleData2
			//
			StyleData2.Description = "";
			// StyleData2 is not created here, unlike the styles below it. Its properties are
			// overwritten on the instance that already exists.
			StyleData2.Name = "Data2";
			// The StiBorder arguments run in this order: sides, color, width 1, solid pen, no drop
			// shadow, shadow size 4, shadow brush and a final false flag. With StiBorderSides.None
			// no edge is drawn, so the color and width only matter if a component turns sides on.
			StyleData2.Border = new StiBorder(StiBorderSides.None, Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
			// FromArgb with alpha 255 gives a fully opaque fill. The same color is used for
			// StyleData3's brush, so rows in either style share one background.
			StyleData2.Brush = new StiSolidBrush(Color.FromArgb(255, 240, 237, 232));
			StyleData2.Font = new System.Drawing.Font("Arial", 9f);
			StyleData2.Image = null;
			StyleData2.TextBrush = new StiSolidBrush(Color.Black);

			//
			// StyleData3
			//
			this.StyleData3 = new Stimulsoft.Report.StiStyle();
			// StyleData3 is created fresh on each call, so any earlier instance held in this field
			// is replaced, not changed.
			this.StyleData3.AllowUseBorderSides = false;
			this.StyleData3.Description = "";
			this.StyleData3.Name = "Data3";
			this.StyleData3.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			// As in StyleData2, the sides are None, so the colored border stays invisible unless a
			// component enables sides.
			this.StyleData3.Border = new StiBorder(StiBorderSides.None, Color.FromArgb(255, 193, 152, 89), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
			this.StyleData3.Brush = new StiSolidBrush(Color.FromArgb(255, 240, 237, 232));
			this.StyleData3.Font = new System.Drawing.Font("Arial", 9f);
			this.StyleData3.Image = null;
			// The text color here differs from StyleData2's black text, and StyleFooter1 uses this
			// same text color.
			this.StyleData3.TextBrush = new StiSolidBrush(Color.FromArgb(255, 102, 77, 38));

			//
			// StyleFooter1
			//
			this.StyleFooter1 = new Stimulsoft.Report.StiStyle();
			this.StyleFooter1.AllowUseBorderSides = false;
			this.StyleFooter1.Description = "";
			this.StyleFooter1.Name = "Footer1";
			this.StyleFooter1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			// StiBorderSides.Top is the only side set, so footers with this style show a single
			// rule above their content, in the same color that StyleData3 carries unused.
			this.StyleFooter1.Border = new StiBorder(StiBorderSides.Top, Color.FromArgb(255, 193, 152, 89), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
			this.StyleFooter1.Brush = new StiSolidBrush(Color.Transparent);
			// This Font overload states the unit as points and the GDI character set as 0. The
			// other styles use the shorter overload, which takes the size in points by default.
			this.StyleFooter1.Font = new System.Drawing.Font("Arial", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
			this.StyleFooter1.Image = null;
			this.StyleFooter1.TextBrush = new StiSolidBrush(Color.FromArgb(255, 102, 77, 38));

			//
			// StyleFooter2
			//
			this.StyleFooter2 = new Stimulsoft.Report.StiStyle();
			this.StyleFooter2.AllowUseBorderSides = false;
			this.StyleFooter2.Description = "";
			// StyleFooter2 is the only style in this method that sets a horizontal alignment.
			// Right alignment suits totals and other numeric footer values.
			this.StyleFooter2.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
			this.StyleFooter2.Name = "Footer2";
			this.StyleFooter2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			this.StyleFooter2.Border = new StiBorder(StiBorderSides.None, Color.FromArgb(255, 193, 152, 89), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
			this.StyleFooter2.Brush = new StiSolidBrush(Color.Transparent);
			// At 12 points bold, text in this style is larger than the 9-point data styles, and
			// its text color matches the border color used elsewhere.
			this.StyleFooter2.Font = new System.Drawing.Font("Arial", 12f, FontStyle.Bold);
			this.StyleFooter2.Image = null;
			this.StyleFooter2.TextBrush = new StiSolidBrush(Color.FromArgb(255, 193, 152, 89));

			//
			// StyleCrossTab
			//
			this.StyleCrossTab = new Stimulsoft.Report.StiCrossTabStyle();
			// StiCrossTabStyle carries one base Color rather than separate border and brush
			// settings. It is registered in Styles below, but no cross-tab component appears in
			// this page's component lists.
			this.StyleCrossTab.Color = Color.FromArgb(255, 242, 234, 221);
			this.StyleCrossTab.Description = "";
			this.StyleCrossTab.Name = "CrossTab";

			//
			// Report
			//
			this.PrinterSettings = this.Report_PrinterSettings;

			//
			// Page1
			//
			this.Page1.Report = this;
			// The printer settings and the watermark come from fields assigned elsewhere. If
			// either field is null, the report and the page simply get null.
			this.Page1.Watermark = this.Page1_Watermark;

			//
			// PageFooterBand3
			//
			this.PageFooterBand3.Page = this.Page1;
			// Each band gets both Page and Parent. Parent is Page1 itself because this band sits
			// directly on the page, not inside another container.
			this.PageFooterBand3.Parent = this.Page1;

			//
			// Text107
			//
			this.Text107.Page = this.Page1;

			//
			// Text107
			//
			this.Text107.Parent = this.PageFooterBand3;

			//
			// Text108
			//
			this.Text108.Page = this.Page1;

			//
			// Text108
			//
			this.Text108.Parent = this.PageFooterBand3;

			//
			// ReportTitleBand3
			//
			this.ReportTitleBand3.Page = this.Page1;
			// Text109 through Text120 below each get Parent = ReportTitleBand3. They must also
			// appear in that band's Components list further down, or they are not part of the
			// band's children.
			this.ReportTitleBand3.Parent = this.Page1;

			//
			// Text109
			//
			this.Text109.Page = this.Page1;

			//
			// Text109
			//
			this.Text109.Parent = this.ReportTitleBand3;

			//
			// Text110
			//
			this.Text110.Page = this.Page1;

			//
			// Text110
			//
			this.Text110.Parent = this.ReportTitleBand3;

			//
			// Text111
			//
			this.Text111.Page = this.Page1;

			//
			// Text111
			//
			this.Text111.Parent = this.ReportTitleBand3;

			//
			// Text113
			//
			this.Text113.Page = this.Page1;

			//
			// Text113
			//
			this.Text113.Parent = this.ReportTitleBand3;

			//
			// Text114
			//
			this.Text114.Page = this.Page1;

			//
			// Text114
			//
			this.Text114.Parent = this.ReportTitleBand3;

			//
			// Text117
			//
			this.Text117.Page = this.Page1;

			//
			// Text117
			//
			this.Text117.Parent = this.ReportTitleBand3;

			//
			// Text119
			//
			this.Text119.Page = this.Page1;

			//
			// Text119
			//
			this.Text119.Parent = this.ReportTitleBand3;

			//
			// Text120
			//
			this.Text120.Page = this.Page1;

			//
			// Text120
			//
			this.Text120.Parent = this.ReportTitleBand3;

			//
			// GroupHeaderBand1
			//
			this.GroupHeaderBand1.Page = this.Page1;
			// GroupHeaderBand1 is a direct child of Page1. Its BeginRender, Rendering and
			// EndRender events are hooked up further down.
			this.GroupHeaderBand1.Parent = this.Page1;

			//
			// Text1
			//
			this.Text1.Page = this.Page1;

			//
			// Text1
			//
			this.Text1.Parent = this.GroupHeaderBand1;

			//
			// Text2
			//
			this.Text2.Page = this.Page1;

			//
			// Text2
			//
			this.Text2.Parent = this.GroupHeaderBand1;

			//
			// HeaderBand3
			//
			this.HeaderBand3.Page = this.Page1;
			// HeaderBand3 holds ten text components. Each one is parented here and listed again in
			// the HeaderBand3 region.
			this.HeaderBand3.Parent = this.Page1;

			//
			// Text147
			//
			this.Text147.Page = this.Page1;

			//
			// Text147
			//
			this.Text147.Parent = this.HeaderBand3;

			//
			// Text149
			//
			this.Text149.Page = this.Page1;

			//
			// Text149
			//
			this.Text149.Parent = this.HeaderBand3;

			//
			// Text150
			//
			this.Text150.Page = this.Page1;

			//
			// Text150
			//
			this.Text150.Parent = this.HeaderBand3;

			//
			// Text153
			//
			this.Text153.Page = this.Page1;

			//
			// Text153
			//
			this.Text153.Parent = this.HeaderBand3;

			//
			// Text154
			//
			this.Text154.Page = this.Page1;

			//
			// Text154
			//
			this.Text154.Parent = this.HeaderBand3;

			//
			// Text156
			//
			this.Text156.Page = this.Page1;

			//
			// Text156
			//
			this.Text156.Parent = this.HeaderBand3;

			//
			// Text158
			//
			this.Text158.Page = this.Page1;

			//
			// Text158
			//
			this.Text158.Parent = this.HeaderBand3;

			//
			// Text160
			//
			this.Text160.Page = this.Page1;

			//
			// Text160
			//
			this.Text160.Parent = this.HeaderBand3;

			//
			// Text163
			//
			this.Text163.Page = this.Page1;

			//
			// Text163
			//
			this.Text163.Parent = this.HeaderBand3;

			//
			// Text165
			//
			this.Text165.Page = this.Page1;

			//
			// Text165
			//
			this.Text165.Parent = this.HeaderBand3;

			//
			// Datasp_invMatrizProveedores
			//
			this.Datasp_invMatrizProveedores.Page = this.Page1;
			// The data band's Page and Parent are set together. Its own children below point to
			// this band, not to the page, so their positions are relative to it.
			this.Datasp_invMatrizProveedores.Parent = this.Page1;

			//
			// Datasp_invMatrizProveedores_rutcte
			//
			this.Datasp_invMatrizProveedores_rutcte.Page = this.Page1;
			// Each field component of the data band gets Page1 as its page and the data band as
			// its parent, matching the band's Components list further down.
			this.Datasp_invMatrizProveedores_rutcte.Parent = this.Datasp_invMatrizProveedores;

			//
			// Datasp_invMatrizProveedores_nomart
			//
			this.Datasp_invMatrizProveedores_nomart.Page = this.Page1;
			this.Datasp_invMatrizProveedores_nomart.Parent = this.Datasp_invMatrizProveedores;

			//
			// Datasp_invMatrizProveedores_numinv
			//
			this.Datasp_invMatrizProveedores_numinv.Interaction = this.Datasp_invMatrizProveedores_numinv_Interaction;
			this.Datasp_invMatrizProveedores_numinv.Page = this.Page1;
			this.Datasp_invMatrizProveedores_numinv.Parent = this.Datasp_invMatrizProveedores;

			//
			// Datasp_invMatrizProveedores_fecdoc
			//
			this.Datasp_invMatrizProveedores_fecdoc.Page = this.Page1;
			this.Datasp_invMatrizProveedores_fecdoc.Parent = this.Datasp_invMatrizProveedores;

			//
			// Datasp_invMatrizProveedores_cantidad
			//
			this.Datasp_invMatrizProveedores_cantidad.Page = this.Page1;
			this.Datasp_invMatrizProveedores_cantidad.Parent = this.Datasp_invMatrizProveedores;

			//
			// Datasp_invMatrizProveedores_preuni
			//
			this.Datasp_invMatrizProveedores_preuni.Page = this.Page1;
			this.Datasp_invMatrizProveedores_preuni.Parent = this.Datasp_invMatrizProveedores;

			//
			// Text3
			//
			this.Text3.Page = this.Page1;
			// Text3 sits in the data band next to the field components. Unlike many texts above,
			// its Page and Parent are set without a separate comment block.
			this.Text3.Parent = this.Datasp_invMatrizProveedores;

			//
			// GroupFooterBand1
			//
			this.GroupFooterBand1.Page = this.Page1;
			// GroupFooterBand1 holds Text4, Text6, Text7 and Text5. Text4, Text6 and Text5 have
			// aggregate objects in AggregateFunctions, but Text7 has none.
			this.GroupFooterBand1.Parent = this.Page1;

			//
			// Text4
			//
			this.Text4.Page = this.Page1;

			//
			// Text4
			//
			this.Text4.Parent = this.GroupFooterBand1;

			//
			// Text6
			//
			this.Text6.Page = this.Page1;

			//
			// Text6
			//
			this.Text6.Parent = this.GroupFooterBand1;

			//
			// Text7
			//
			this.Text7.Page = this.Page1;

			//
			// Text7
			//
			this.Text7.Parent = this.GroupFooterBand1;

			//
			// Text5
			//
			this.Text5.Page = this.Page1;

			//
			// Text5
			//
			this.Text5.Parent = this.GroupFooterBand1;

			//
			// FooterBand1
			//
			this.FooterBand1.Page = this.Page1;
			// FooterBand1 holds Text8 to Text11. Text8, Text9 and Text11 have entries in
			// AggregateFunctions, while Text10 does not.
			this.FooterBand1.Parent = this.Page1;

			//
			// Text8
			//
			this.Text8.Page = this.Page1;

			//
			// Text8
			//
			this.Text8.Parent = this.FooterBand1;

			//
			// Text9
			//
			this.Text9.Page = this.Page1;

			//
			// Text9
			//
			this.Text9.Parent = this.FooterBand1;

			//
			// Text10
			//
			this.Text10.Page = this.Page1;

			//
			// Text10
			//
			this.Text10.Parent = this.FooterBand1;

			//
			// Text11
			//
			this.Text11.Page = this.Page1;

			//
			// Text11
			//
			this.Text11.Parent = this.FooterBand1;
			// Handlers are attached with +=, so calling this method twice attaches each handler
			// twice and it then runs twice per event. The group header and the data band each get
			// BeginRender, EndRender and Rendering.
			this.GroupHeaderBand1.BeginRender += new System.EventHandler(this.GroupHeaderBand1__BeginRender);
			this.Datasp_invMatrizProveedores.BeginRender += new System.EventHandler(this.Datasp_invMatrizProveedores__BeginRender);
			this.GroupHeaderBand1.EndRender += new System.EventHandler(this.GroupHeaderBand1__EndRender);
			this.Datasp_invMatrizProveedores.EndRender += new System.EventHandler(this.Datasp_invMatrizProveedores__EndRender);
			this.GroupHeaderBand1.Rendering += new System.EventHandler(this.GroupHeaderBand1__Rendering);
			this.Datasp_invMatrizProveedores.Rendering += new System.EventHandler(this.Datasp_invMatrizProveedores__Rendering);
			// This handler is attached to the report's own EndRender, not to any band.
			this.EndRender += new System.EventHandler(this.ReportWordsToEnd__EndRender);
			// Six aggregate objects, one each for Text4, Text6, Text5, Text8, Text9 and Text11,
			// are handed to the engine through this array. It replaces any earlier array rather
			// than appending to it.
			this.AggregateFunctions = new object[] {
				this.Text4_Sum,
				this.Text6_Sum,
				this.Text5_Sum,
				this.Text8_Sum,
				this.Text9_Sum,
				this.Text11_Sum};

			#region PageFooterBand3
			// Clearing first keeps a repeated call from adding the two footer texts twice. The
			// AddRange order is the order of the children in the collection.
			this.PageFooterBand3.Components.Clear();
			this.PageFooterBand3.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
				this.Text107,
				this.Text108});
			#endregion
			#region ReportTitleBand3
			this.ReportTitleBand3.Components.Clear();
			this.ReportTitleBand3.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
				this.Text109,
				this.Text110,
				this.Text111,
				this.Text113,
				this.Text114,
				this.Text117,
				this.Text119,
				this.Text120});
			#endregion
			#region GroupHeaderBand1
			this.GroupHeaderBand1.Components.Clear();
			this.GroupHeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
				this.Text1,
				this.Text2});
			#endregion
			#region HeaderBand3
			this.HeaderBand3.Components.Clear();
			this.HeaderBand3.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
				this.Text147,
				this.Text149,
				this.Text150,
				this.Text153,
				this.Text154,
				this.Text156,
				this.Text158,
				this.Text160,
				this.Text163,
				this.Text165});
			#endregion
			#region Datasp_invMatrizProveedores
			// The seven children of the data band are the six field components plus Text3. Any
			// component parented to the band above but left out of this list would not be among
			// its children.
			this.Datasp_invMatrizProveedores.Components.Clear();
			this.Datasp_invMatrizProveedores.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
				this.Datasp_invMatrizProveedores_rutcte,
				this.Datasp_invMatrizProveedores_nomart,
				this.Datasp_invMatrizProveedores_numinv,
				this.Datasp_invMatrizProveedores_fecdoc,
				this.Datasp_invMatrizProveedores_cantidad,
				this.Datasp_invMatrizProveedores_preuni,
				this.Text3});
			#endregion
			#region GroupFooterBand1
			this.GroupFooterBand1.Components.Clear();
			this.GroupFooterBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
				this.Text4,
				this.Text6,
				this.Text7,
				this.Text5});
			#endregion
			#region FooterBand1
			this.FooterBand1.Components.Clear();
			this.FooterBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
				this.Text8,
				this.Text9,
				this.Text10,
				this.Text11});
			#endregion
			#region Page1
			// Page1's children are its seven bands in the order listed. The nested texts are
			// reached through each band's own Components collection, not through this list.
			this.Page1.Components.Clear();
			this.Page1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
				this.PageFooterBand3,
				this.ReportTitleBand3,
				this.GroupHeaderBand1,
				this.HeaderBand3,
				this.Datasp_invMatrizProveedores,
				this.GroupFooterBand1,
				this.FooterBand1});
			#endregion
			#region Pages
			// The report ends up with exactly one page, Page1, after this Clear and AddRange.
			this.Pages.Clear();
			this.Pages.AddRange(new Stimulsoft.Report.Components.StiPage[] {
				this.Page1});
			#endregion

			#region Styles
			// All twelve styles are registered here. StyleTitle1 through StyleData1 are not
			// assigned in this method, so they must already exist, or null entries end up in the
			// collection.
			this.Styles.Clear();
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
			#endregion

			#region sp_Registro_Sel
			// Each StiDataColumn repeats the column name in all three string arguments and then
			// gives the .NET type. imagen1 is declared as byte[], so it holds raw binary data
			// rather than text.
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
			// Columns are added with AddRange on the existing data source object, with no Clear,
			// so a second call would add each column again.
			this.DataSources.Add(this.sp_Registro_Sel);
			#endregion
			#region DatosSucursal
			this.DatosSucursal.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
				new Stimulsoft.Report.Dictionary.StiDataColumn("nomsuc", "nomsuc", "nomsuc", typeof(string)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("codsuc", "codsuc", "codsuc", typeof(long))});
			this.DataSources.Add(this.DatosSucursal);
			#endregion
			#region conCtacte
			// rutcte is declared as string in this data source but as int in
			// sp_invMatrizProveedores. Comparing or joining the two needs a conversion.
			this.conCtacte.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
				new Stimulsoft.Report.Dictionary.StiDataColumn("rutcte", "rutcte", "rutcte", typeof(string)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("digcte", "digcte", "digcte", typeof(string)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("nomcte", "nomcte", "nomcte", typeof(string))});
			this.DataSources.Add(this.conCtacte);
			#endregion
			#region priSucursales
			this.priSucursales.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
				new Stimulsoft.Report.Dictionary.StiDataColumn("codsuc", "codsuc", "codsuc", typeof(long)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("nomsuc", "nomsuc", "nomsuc", typeof(string))});
			this.DataSources.Add(this.priSucursales);
			#endregion
			#region venVendedores
			this.venVendedores.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
				new Stimulsoft.Report.Dictionary.StiDataColumn("codven", "codven", "codven", typeof(long)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("nomven", "nomven", "nomven", typeof(string))});
			this.DataSources.Add(this.venVendedores);
			#endregion
			#region ConAnalisis
			this.ConAnalisis.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
				new Stimulsoft.Report.Dictionary.StiDataColumn("codigoAnalisis", "codigoAnalisis", "codigoAnalisis", typeof(int)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string))});
			this.DataSources.Add(this.ConAnalisis);
			#endregion
			#region ConUnidadNegocio
			this.ConUnidadNegocio.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
				new Stimulsoft.Report.Dictionary.StiDataColumn("idUniNeg", "idUniNeg", "idUniNeg", typeof(int)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string))});
			this.DataSources.Add(this.ConUnidadNegocio);
			#endregion
			#region datosfiltro
			this.datosfiltro.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
				new Stimulsoft.Report.Dictionary.StiDataColumn("nomanalisis", "nomanalisis", "nomanalisis", typeof(string)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("nomunineg", "nomunineg", "nomunineg", typeof(string))});
			this.DataSources.Add(this.datosfiltro);
			#endregion
			#region sp_invMatrizProveedores
			// These nine columns are the fields the data-band components show, for example rutcte,
			// nomart, numinv, fecdoc, cantidad and preuni. cantidad and preuni are decimal, so
			// computing with them avoids floating-point rounding.
			this.sp_invMatrizProveedores.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
				new Stimulsoft.Report.Dictionary.StiDataColumn("rutcte", "rutcte", "rutcte", typeof(int)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("digcte", "digcte", "digcte", typeof(string)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("nomcte", "nomcte", "nomcte", typeof(string)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("codbus", "codbus", "codbus", typeof(string)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("nomart", "nomart", "nomart", typeof(string)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("numinv", "numinv", "numinv", typeof(long)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("fecdoc", "fecdoc", "fecdoc", typeof(System.DateTime)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("cantidad", "cantidad", "cantidad", typeof(decimal)),
				new Stimulsoft.Report.Dictionary.StiDataColumn("preuni", "preuni", "preuni", typeof(decimal))});
			// Parameters are given as name, numeric type code and size, and they are added in the
			// order listed. Most come in pairs whose names differ only in the final i or f, such
			// as @fechai and @fechaf, or @famini and @famfin.
			this.sp_invMatrizProveedores.Parameters.AddRange(new Stimulsoft.Report.Dictionary.StiDataParameter[] {
				new Stimulsoft.Report.Dictionary.StiDataParameter("@fechai", 31, 0),
				new Stimulsoft.Report.Dictionary.StiDataParameter("@fechaf", 31, 0),
				new Stimulsoft.Report.Dictionary.StiDataParameter("@ctactei", 8, 0),
				new Stimulsoft.Report.Dictionary.StiDataParameter("@ctactef", 8, 0),
				new Stimulsoft.Report.Dictionary.StiDataParameter("@codsuci", 8, 0),
				new Stimulsoft.Report.Dictionary.StiDataParameter("@codsucf", 8, 0),
				new Stimulsoft.Report.Dictionary.StiDataParameter("@codbusi", 22, 100),
				new Stimulsoft.Report.Dictionary.StiDataParameter("@codbusf", 3, 100),
				new Stimulsoft.Report.Dictionary.StiDataParameter("@famini", 22, 10),
				new Stimulsoft.Report.Dictionary.StiDataParameter("@famfin", 22, 10),
				new Stimulsoft.Report.Dictionary.StiDataParameter("@subini", 22, 10),
				new Stimulsoft.Report.Dictionary.StiDataParameter("@subfin", 22, 10)});
			// The source is added to DataSources before its Type is set. Both happen within this
			// method, before any Connecting event can fire.
			this.DataSources.Add(this.sp_invMatrizProveedores);
			// Marking the source as StoredProcedure means its command text is run as a procedure
			// name, with the parameters declared above.
			this.sp_invMatrizProveedores.Type = Stimulsoft.Report.Dictionary.StiSqlSourceType.StoredProcedure;
			#endregion
			#region Database
			// Registers a SQL database whose name and alias are both CONECCIONAPRIXUS. The data
			// sources above are added to DataSources, and this entry is added to
			// Dictionary.Databases.
			this.Dictionary.Databases.Add(new Stimulsoft.Report.Dictionary.StiSqlDatabase("CONECCIONAPRIXUS", "CONECCIONAPRIXUS", "Initial Catalog=PRIXUS_DB;Integrated Security=False;Password=<password>;User ID=<user>;Data Sou"+
				"rce=dbserver.example\\SQLEXPRESS;Persist Security Info=False", false));
			#endregion

			#region Events
			// Each Connecting handler is attached with +=. Each handler's name matches the data
			// source it is attached to.
			this.sp_Registro_Sel.Connecting += new System.EventHandler(this.Getsp_Registro_Sel_SqlCommand);
			this.DatosSucursal.Connecting += new System.EventHandler(this.GetDatosSucursal_SqlCommand);
			this.conCtacte.Connecting += new System.EventHandler(this.GetconCtacte_SqlCommand);
			this.priSucursales.Connecting += new System.EventHandler(this.GetpriSucursales_SqlCommand);
			this.venVendedores.Connecting += new System.EventHandler(this.GetvenVendedores_SqlCommand);
			this.ConAnalisis.Connecting += new System.EventHandler(this.GetConAnalisis_SqlCommand);
			this.ConUnidadNegocio.Connecting += new System.EventHandler(this.GetConUnidadNegocio_SqlCommand);
			this.datosfiltro.Connecting += new System.EventHandler(this.Getdatosfiltro_SqlCommand);
			// sp_invMatrizProveedores gets its Connecting handler like the other sources. It is
			// the only one declared as a stored procedure with parameters.
			this.sp_invMatrizProveedores.Connecting += new System.EventHandler(this.Getsp_invMatrizProveedores_SqlCommand);
			#endregion
		}
	}
}
