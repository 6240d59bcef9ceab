/*
 * Renders a monetary correction listing for one period from two SQL Server stored procedures.
 * Before data is read, each source's Connecting handler writes its command text and copies a
 * public field (RutEmpresa or periodo) into its parameter, so those fields must be set before
 * rendering. The page header shows the company trade name, the current time and a title built from
 * the period parameter. A header band of fixed headings sits over a data band that prints one row
 * per record through GetValue, GetTag and GetToolTip handlers. The page's BeforePrint handler
 * disables the page unless tipostock is 1, and EndRender rebinds the page-number cell once the
 * total count is known.
 */
namespace Reports
{
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Components;
    using Stimulsoft.Report.Components.TextFormats;
    using Stimulsoft.Report.Dictionary;
    using Stimulsoft.Report.Engine;
    using Stimulsoft.Report.Events;
    using Stimulsoft.Report.Print;
    using System;
    using System.Drawing;
    using System.Drawing.Printing;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The class and page names refer to stock, but the content is the monetary correction listing.
    /// The dictionary variables declared at initialisation mirror the public fields of the same
    /// names.
    /// </summary>
    public class Stock_por_Articulo : StiReport
    {
        public string RutEmpresa;
        public int SoloSaldo;
        public decimal Stock;
        public decimal Entradas;
        public decimal Salidas;
        /// <summary>
        /// Tested in the page's BeforePrint handler; only the value 1 lets the page print.
        /// </summary>
        public int tipostock;
        public int periodo;
        /// <summary>
        /// The report's single page; its design name differs from the class name, and its
        /// BeforePrint event runs Stock_por_Bodega_Conditions.
        /// </summary>
        public StiPage Stock_por_Bodega;
        /// <summary>
        /// Holds Text6, Text2 and Text1, which are evaluated again for every page.
        /// </summary>
        public StiPageHeaderBand PageHeaderBand1;
        public StiText Text6;
        public StiText Text2;
        public StiText Text1;
        /// <summary>
        /// Has no child components of its own; Text5 is parented to the page itself rather than to
        /// this band.
        /// </summary>
        public StiPageFooterBand PageFooterBand1;
        /// <summary>
        /// Page-number cell whose text stays a placeholder until EndRender installs
        /// Text5_GetValue_End.
        /// </summary>
        public StiText Text5;
        /// <summary>
        /// Column headings; PrintIfEmpty makes them print even when the procedure returns no rows.
        /// </summary>
        public StiHeaderBand HeaderBand1;
        /// <summary>
        /// Headings line up with data cells by x position: Text10 over the code (0 to 2.6), Text11
        /// over the alternate code (2.6 to 5.2), Text12 over the description (5.2 to 13.2), Text3
        /// over the factor (13.2 to 15), Text4 over the cost (15 to 17.8) and Text8 over the new
        /// cost (17.8 to 20.6).
        /// </summary>
        public StiText Text10;
        public StiText Text12;
        public StiText Text3;
        public StiText Text4;
        public StiText Text8;
        public StiText Text11;
        /// <summary>
        /// A data band over sp_invInformeCorrecion that prints one row per record returned. It is
        /// fixed height (CanGrow off), so text cells that grow are clipped by the band.
        /// </summary>
        public StiDataBand Datasp_invStock_Valorizado;
        /// <summary>
        /// Article code cell; its value, tag and tooltip all come from codbus, and it carries the
        /// drill-down interaction declared next.
        /// </summary>
        public StiText Datasp_invStock_Valorizado_codbus;
        /// <summary>
        /// Drill-down is enabled, but DrillDownPageGuid is null, so no page of this report is named
        /// as the target.
        /// </summary>
        public StiInteraction Datasp_invStock_Valorizado_codbus_Interaction;
        public StiText Datasp_invStock_Valorizado_nomart;
        /// <summary>
        /// Right-aligned cell under "Factor %", the only data cell besides the new cost that
        /// formats its value through a TextFormat.
        /// </summary>
        public StiText Datasp_invStock_Valorizado_saltot;
        /// <summary>
        /// Right-aligned cell under "Nuevo Costo"; its border names a dash-dot pen, but no sides
        /// are drawn.
        /// </summary>
        public StiText Text7;
        /// <summary>
        /// Right-aligned cell under "Costo" that prints the costo column.
        /// </summary>
        public StiText Text9;
        /// <summary>
        /// Alternate-code cell; it displays codalt but shares the code cell's drill-down and
        /// tooltip behaviour.
        /// </summary>
        public StiText Text13;
        /// <summary>
        /// A separate interaction instance with drill-down enabled, attached to Text13 only.
        /// </summary>
        public StiInteraction Text13_Interaction;
        /// <summary>
        /// Watermark at 100-point Arial with a translucent black brush (alpha 50 of 255); no image
        /// is assigned here.
        /// </summary>
        public StiWatermark Stock_por_Bodega_Watermark;
        /// <summary>
        /// Assigned as the report's PrinterSettings during initialisation.
        /// </summary>
        public StiPrinterSettings Stock_por_Articulo_PrinterSettings;

        /// <summary>
        /// Company data source; only nombre_fantasia is read by this report.
        /// </summary>
        public sp_Registro_SelDataSource sp_Registro_Sel;

        /// <summary>
        /// Rows of the listing, one per article, returned for the requested period.
        /// </summary>
        public sp_invInformeCorrecionDataSource sp_invInformeCorrecion;

        #region StiReport.Engine
        /// <summary>
        /// All layout, data sources and event wiring are built in InitializeComponent, so the
        /// report renders without compiling a script.
        /// </summary>
        public Stock_por_Articulo()
        {
            // The constructor only builds the design: field defaults, data sources and handlers
            // all come from this call, so a caller changes RutEmpresa, periodo or tipostock after
            // construction.
            this.InitializeComponent();
        }
        #endregion

        #region Events
        /// <summary>
        /// Runs before the page prints. Any tipostock other than 1 hides the whole page, so the
        /// report comes out blank; the default set at initialisation is 1. The border is cloned
        /// before its side is changed so the edit does not reach a border object shared with other
        /// components.
        /// </summary>
        private void Stock_por_Bodega_Conditions(object sender, EventArgs e)
        {
            // The sender is the page, since this handler is attached to the page's BeforePrint.
            // For tipostock 0 or 2 the branch runs; for 1 the page keeps its designed brush and
            // border.
            if (tipostock != 1)
            {
                ((IStiBrush)sender).Brush = new StiSolidBrush(Color.Transparent);
                ((IStiBorder)sender).Border = (StiBorder)((IStiBorder)sender).Border.Clone();
                ((IStiBorder)sender).Border.Side = StiBorderSides.None;
                ((StiComponent)sender).Enabled = false;
            }
        }
        public void Text6__GetValue(object sender, StiGetValueEventArgs e)
        {
            // Shows the company trade name from the first row of the company source; this is a
            // page header, so it is evaluated per page.
            e.Value = ((string)(this.ToString(sender, this.sp_Registro_Sel.nombre_fantasia, true)));
        }
        public void Text2__GetValue(object sender, StiGetValueEventArgs e)
        {
            // Time is the report engine's current-time system variable, not a data column.
            e.Value = ((string)(this.ToString(sender, this.Time, true)));
        }
        public void Text1__GetValue(object sender, StiGetValueEventArgs e)
        {
            // The title reads the period from the stored procedure parameter. That parameter is
            // filled from the periodo field only when the source connects.
            e.Value = ("Correcion Monetaria " + ((string)(this.ToString(sender, this.sp_invInformeCorrecion.Parameters["@periodo"].ParameterValue, true))));
        }
        public void Text5__GetValue(object sender, StiGetValueEventArgs e)
        {
            // A placeholder, not the real text. The total page count is only known once rendering
            // ends, so the value is kept on the printed page and replaced in the EndRender
            // handler.
            e.Value = "#%#{PageNofM}";
            // Without this the placeholder would not be stored on the rendered page and could not
            // be swapped for the final "page N of M" text.
            e.StoreToPrinted = true;
        }
        /// <summary>
        /// Called only through the delegate installed at EndRender, when PageNofM can give the full
        /// count.
        /// </summary>
        public string Text5_GetValue_End(StiComponent sender)
        {
            // Reads the engine's PageNofM system variable each time a printed page is evaluated
            // after EndRender.
            return ((string)(this.ToString(sender, this.PageNofM, true)));
        }
        public void Text10__GetValue(object sender, StiGetValueEventArgs e)
        {
            // The trailing line break is part of the header text and is kept to match the header
            // cell height.
            e.Value = "Cód.Artículo\r\n";
        }
        public void Text12__GetValue(object sender, StiGetValueEventArgs e)
        {
            // Fixed heading over the description column; unlike the two code headings, it has no
            // trailing line break.
            e.Value = "Descripción Artículo";
        }
        public void Text3__GetValue(object sender, StiGetValueEventArgs e)
        {
            // Fixed heading over Datasp_invStock_Valorizado_saltot, which prints the factor
            // column.
            e.Value = "Factor %";
        }
        public void Text4__GetValue(object sender, StiGetValueEventArgs e)
        {
            // Fixed heading over Text9, which prints costo.
            e.Value = "Costo";
        }
        public void Text8__GetValue(object sender, StiGetValueEventArgs e)
        {
            // Fixed heading over Text7, which prints ncosto.
            e.Value = "Nuevo Costo";
        }
        public void Text11__GetValue(object sender, StiGetValueEventArgs e)
        {
            // Same trailing line break as the article-code header so both code headers align.
            e.Value = "Cód.Alt.\r\n";
        }
        /// <summary>
        /// The tag carries the article code for the drill-down interaction attached to this cell.
        /// </summary>
        public void Datasp_invStock_Valorizado_codbus__GetTag(object sender, StiValueEventArgs e)
        {
            // The tag is the bare code, without the tooltip's prefix, so a drill-down receives
            // only the article code.
            e.Value = (object)(((string)(this.ToString(sender, this.sp_invInformeCorrecion.codbus, false))));
        }
        public void Datasp_invStock_Valorizado_codbus__GetValue(object sender, StiGetValueEventArgs e)
        {
            // Rows reach this cell in the data band's sort order, whose last key is codbus.
            e.Value = ((string)(this.ToString(sender, this.sp_invInformeCorrecion.codbus, true)));
        }
        public void Datasp_invStock_Valorizado_codbus__GetToolTip(object sender, StiValueEventArgs e)
        {
            // For a row with code A100, the tooltip reads "DOBLE CLICK AUX. EXISTENCIA A100".
            e.Value = (object)(("DOBLE CLICK AUX. EXISTENCIA " + ((string)(this.ToString(sender, this.sp_invInformeCorrecion.codbus, false)))));
        }
        public void Datasp_invStock_Valorizado_nomart__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = ((string)(this.ToString(sender, this.sp_invInformeCorrecion.nomart, true)));
        }
        public void Datasp_invStock_Valorizado_saltot__GetValue(object sender, StiGetValueEventArgs e)
        {
            // Despite the component name, this cell shows the factor column, not a balance.
            // CheckExcelValue runs before the format so the value also passes through when
            // exporting to a spreadsheet.
            e.Value = this.Datasp_invStock_Valorizado_saltot.TextFormat.Format(((object)(this.CheckExcelValue(sender, this.sp_invInformeCorrecion.factor))));
        }
        public void Text7__GetValue(object sender, StiGetValueEventArgs e)
        {
            // New cost uses its own number format, distinct from the factor cell's format.
            e.Value = this.Text7.TextFormat.Format(((object)(this.CheckExcelValue(sender, this.sp_invInformeCorrecion.ncosto))));
        }
        public void Text9__GetValue(object sender, StiGetValueEventArgs e)
        {
            // Current cost is printed through plain ToString, without the TextFormat the
            // neighbouring numeric cells use.
            e.Value = ((string)(this.ToString(sender, this.sp_invInformeCorrecion.costo, true)));
        }
        /// <summary>
        /// The alternate-code cell also tags the main article code, not codalt. A drill-down from
        /// either code column therefore targets the same article.
        /// </summary>
        public void Text13__GetTag(object sender, StiValueEventArgs e)
        {
            e.Value = (object)(((string)(this.ToString(sender, this.sp_invInformeCorrecion.codbus, false))));
        }
        public void Text13__GetValue(object sender, StiGetValueEventArgs e)
        {
            // Prints codalt; this is the only cell where the alternate code is shown.
            e.Value = ((string)(this.ToString(sender, this.sp_invInformeCorrecion.codalt, true)));
        }
        /// <summary>
        /// The tooltip shows the main code here too, matching the tag rather than the alternate
        /// code displayed in the cell.
        /// </summary>
        public void Text13__GetToolTip(object sender, StiValueEventArgs e)
        {
            e.Value = (object)(("DOBLE CLICK AUX. EXISTENCIA " + ((string)(this.ToString(sender, this.sp_invInformeCorrecion.codbus, false)))));
        }
        /// <summary>
        /// Attached to Connecting, so the command and parameter are set each time the source opens.
        /// Changes to RutEmpresa before rendering therefore take effect. The parameter is declared
        /// as NVarChar, matching the string field.
        /// </summary>
        public void Getsp_Registro_Sel_SqlCommand(object sender, EventArgs e)
        {
            // The command text is rebuilt on every connect, so it always names the procedure
            // together with its single parameter.
            this.sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel @RutEmpresa";
            // The string field is passed as is to the parameter registered as NVarChar with size
            // 0.
            this.sp_Registro_Sel.Parameters["@RutEmpresa"].ParameterValue = this.RutEmpresa;
        }
        public void Getsp_invInformeCorrecion_SqlCommand(object sender, EventArgs e)
        {
            // Same pattern as the company source: the command is set here on connect, not at
            // design time.
            this.sp_invInformeCorrecion.SqlCommand = "execute sp_invInformeCorrecion @periodo";
            // The int field goes into a parameter declared as Int, and Text1 later reads this same
            // ParameterValue for the title.
            this.sp_invInformeCorrecion.Parameters["@periodo"].ParameterValue = this.periodo;
        }
        /// <summary>
        /// Must run after all pages exist. It rebinds Text5 so each printed copy shows its final
        /// page number and total.
        /// </summary>
        public void Stock_por_ArticuloWordsToEnd__EndRender(object sender, EventArgs e)
        {
            ((StiSimpleText)(this.Text5)).SetText(new StiGetValue(this.Text5_GetValue_End));
        }
        #endregion
        #region StiReport.Initialize
        /// <summary>
        /// Order matters here. Data sources are created first because the event handlers and data
        /// band reference them by instance and name. Components are attached to parents before the
        /// component lists are filled. The Connecting handlers are wired last, after the parameters
        /// they write to exist.
        /// </summary>
        private void InitializeComponent()
        {
            this.sp_invInformeCorrecion = new Reports.Stock_por_Articulo.sp_invInformeCorrecionDataSource();
            this.sp_Registro_Sel = new Reports.Stock_por_Articulo.sp_Registro_SelDataSource();
            base.Dictionary.Variables.Add(new StiVariable("Parametros", "", "", "", typeof(string), "", false, StiVariableInitBy.Value, false));
            base.Dictionary.Variables.Add(new StiVariable("Parametros", "RutEmpresa", "RutEmpresa", "", typeof(string), "11111111", false, StiVariableInitBy.Value, false));
            base.Dictionary.Variables.Add(new StiVariable("", "SoloSaldo", "Solo con Saldo", "", typeof(int), "0", false, StiVariableInitBy.Value, false));
            base.Dictionary.Variables.Add(new StiVariable("", "Stock", "Stock", "", typeof(decimal), "", false, StiVariableInitBy.Value, false));
            base.Dictionary.Variables.Add(new StiVariable("", "Entradas", "Entradas", "", typeof(decimal), "", false, StiVariableInitBy.Value, false));
            base.Dictionary.Variables.Add(new StiVariable("", "Salidas", "Salidas", "", typeof(decimal), "", false, StiVariableInitBy.Value, false));
            base.Dictionary.Variables.Add(new StiVariable("", "tipostock", "tipostock", "", typeof(int), "1", false, StiVariableInitBy.Value, false));
            base.Dictionary.Variables.Add(new StiVariable("Parametros", "periodo", "periodo", "", typeof(int), "2016", false, StiVariableInitBy.Value, false));
            this.NeedsCompiling = false;
            this.RutEmpresa = "11111111";
            this.SoloSaldo = 0;
            this.Stock = new decimal(0);
            this.Entradas = new decimal(0);
            this.Salidas = new decimal(0);
            this.tipostock = 1;
            this.periodo = 2016;
            this.EngineVersion = StiEngineVersion.EngineV2;
            string[] dependencies = {
            "System.Dll",
            "System.Drawing.Dll",
            "System.Windows.Forms.Dll",
            "System.Data.Dll",
            "System.Xml.Dll",
            "Stimulsoft.Controls.Dll",
            "Stimulsoft.Base.Dll",
            "Stimulsoft.Report.Dll"};
            this.ReferencedAssemblies = dependencies;
            this.ReportAlias = "Stock por Articulo";
            this.ReportChanged = new System.DateTime(2017, 2, 28, 12, 28, 50, 610);
            this.ReportCreated = System.DateTime.Parse("2013-02-14T14:24:58", System.Globalization.CultureInfo.InvariantCulture);
            this.ReportFile = "C:\\Users\\usuario\\Documents\\Visual Studio 2010\\Projects_Team\\Sistema de In" +
                "ventario\\Inventario\\bin\\Debug\\Informes\\InvCorrecionMonetaria.mrt";
            this.ReportGuid = "ce87535417ff4f4c8066c1b410895e64";
            this.ReportName = "Stock por Articulo";
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.ReportVersion = "2012.3.1500";
            this.ScriptLanguage = StiReportLanguageType.CSharp;
            this.Stock_por_Bodega = new StiPage();
            this.Stock_por_Bodega.BeforePrint += new System.EventHandler(this.Stock_por_Bodega_Conditions);
            this.Stock_por_Bodega.Guid = "a9b375a851bc46d6949affe3ea0269e6";
            this.Stock_por_Bodega.Name = "Stock por Bodega";
            this.Stock_por_Bodega.PageHeight = 27.9;
            this.Stock_por_Bodega.PageWidth = 21.6;
            this.Stock_por_Bodega.PaperSize = System.Drawing.Printing.PaperKind.Letter;
            this.Stock_por_Bodega.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.Black, 2, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Stock_por_Bodega.Brush = new StiSolidBrush(Color.Transparent);
            this.PageHeaderBand1 = new StiPageHeaderBand();
            this.PageHeaderBand1.ClientRectangle = new RectangleD(0, 0.4, 20.6, 2.2);
            this.PageHeaderBand1.Name = "PageHeaderBand1";
            this.PageHeaderBand1.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.PageHeaderBand1.Brush = new StiSolidBrush(Color.Transparent);
            this.Text6 = new StiText();
            this.Text6.ClientRectangle = new RectangleD(12, 0, 8.6, 0.4);
            this.Text6.Guid = "9efbc5b636094d33886bc2e9f7ca51da";
            this.Text6.HorAlignment = StiTextHorAlignment.Right;
            this.Text6.Name = "Text6";
            this.Text6.GetValue += new StiGetValueEventHandler(this.Text6__GetValue);
            this.Text6.Type = StiSystemTextType.DataColumn;
            this.Text6.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text6.Brush = new StiSolidBrush(Color.Transparent);
            this.Text6.Font = new System.Drawing.Font("Arial", 11, System.Drawing.FontStyle.Bold);
            this.Text6.Indicator = null;
            this.Text6.Interaction = null;
            this.Text6.Margins = new StiMargins(0, 0, 0, 0);
            this.Text6.TextBrush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 183, 117, 64));
            this.Text6.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Text2 = new StiText();
            this.Text2.ClientRectangle = new RectangleD(16.4, 1.4, 4.2, 0.4);
            this.Text2.Guid = "2c39ab43ad6e42d3a4c920c334aa3f24";
            this.Text2.HorAlignment = StiTextHorAlignment.Center;
            this.Text2.Name = "Text2";
            this.Text2.GetValue += new StiGetValueEventHandler(this.Text2__GetValue);
            this.Text2.Type = StiSystemTextType.SystemVariables;
            this.Text2.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text2.Brush = new StiSolidBrush(Color.Transparent);
            this.Text2.Font = new System.Drawing.Font("Arial", 9);
            this.Text2.Indicator = null;
            this.Text2.Interaction = null;
            this.Text2.Margins = new StiMargins(0, 0, 0, 0);
            this.Text2.TextBrush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 102, 77, 38));
            this.Text2.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Text1 = new StiText();
            this.Text1.ClientRectangle = new RectangleD(0, 0.6, 20.6, 0.8);
            this.Text1.Guid = "1b7f20d7a80b455c9349b2c296f2e102";
            this.Text1.HorAlignment = StiTextHorAlignment.Center;
            this.Text1.Name = "Text1";
            this.Text1.GetValue += new StiGetValueEventHandler(this.Text1__GetValue);
            this.Text1.Type = StiSystemTextType.Expression;
            this.Text1.VertAlignment = StiVertAlignment.Center;
            this.Text1.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.FromArgb(255, 193, 152, 89), 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text1.Brush = new StiSolidBrush(Color.Transparent);
            this.Text1.Font = new System.Drawing.Font("Arial", 14, ((System.Drawing.FontStyle)((System.Drawing.FontStyle.Bold | System.Drawing.FontStyle.Underline))));
            this.Text1.Indicator = null;
            this.Text1.Interaction = null;
            this.Text1.Margins = new StiMargins(0, 0, 0, 0);
            this.Text1.TextBrush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 193, 152, 89));
            this.Text1.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.PageHeaderBand1.Guid = null;
            this.PageHeaderBand1.Interaction = null;
            this.PageFooterBand1 = new StiPageFooterBand();
            this.PageFooterBand1.ClientRectangle = new RectangleD(0, 26.1, 20.6, 0.8);
            this.PageFooterBand1.Name = "PageFooterBand1";
            this.PageFooterBand1.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.PageFooterBand1.Brush = new StiSolidBrush(Color.Transparent);
            this.PageFooterBand1.Guid = null;
            this.PageFooterBand1.Interaction = null;
            this.Text5 = new StiText();
            this.Text5.ClientRectangle = new RectangleD(22, 26.2, 4.8, 0.6);
            this.Text5.Name = "Text5";
            this.Text5.GetValue += new StiGetValueEventHandler(this.Text5__GetValue);
            this.Text5.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text5.Brush = new StiSolidBrush(Color.Transparent);
            this.Text5.Font = new System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold);
            this.Text5.Guid = null;
            this.Text5.Indicator = null;
            this.Text5.Interaction = null;
            this.Text5.Margins = new StiMargins(0, 0, 0, 0);
            this.Text5.TextBrush = new StiSolidBrush(System.Drawing.Color.Black);
            this.Text5.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.HeaderBand1 = new StiHeaderBand();
            this.HeaderBand1.ClientRectangle = new RectangleD(0, 3.4, 20.6, 0.8);
            this.HeaderBand1.Name = "HeaderBand1";
            this.HeaderBand1.PrintIfEmpty = true;
            this.HeaderBand1.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.HeaderBand1.Brush = new StiSolidBrush(Color.Transparent);
            this.Text10 = new StiText();
            this.Text10.ClientRectangle = new RectangleD(0, 0, 2.6, 0.6);
            this.Text10.Guid = "5c848dd095aa40ba9ad72e6a2d45b66c";
            this.Text10.HorAlignment = StiTextHorAlignment.Center;
            this.Text10.Name = "Text10";
            this.Text10.GetValue += new StiGetValueEventHandler(this.Text10__GetValue);
            this.Text10.Type = StiSystemTextType.Expression;
            this.Text10.VertAlignment = StiVertAlignment.Center;
            this.Text10.Border = new StiBorder(StiBorderSides.All, System.Drawing.Color.FromArgb(255, 193, 152, 89), 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text10.Brush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 242, 234, 221));
            this.Text10.Font = new System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold);
            this.Text10.Indicator = null;
            this.Text10.Interaction = null;
            this.Text10.Margins = new StiMargins(0, 0, 0, 0);
            this.Text10.TextBrush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 193, 152, 89));
            this.Text10.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Text12 = new StiText();
            this.Text12.ClientRectangle = new RectangleD(5.2, 0, 8, 0.6);
            this.Text12.Guid = "d568dd28ca7c4ccba98e567ca4701e6e";
            this.Text12.HorAlignment = StiTextHorAlignment.Center;
            this.Text12.Name = "Text12";
            this.Text12.GetValue += new StiGetValueEventHandler(this.Text12__GetValue);
            this.Text12.Type = StiSystemTextType.Expression;
            this.Text12.VertAlignment = StiVertAlignment.Center;
            this.Text12.Border = new StiBorder(StiBorderSides.All, System.Drawing.Color.FromArgb(255, 193, 152, 89), 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text12.Brush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 242, 234, 221));
            this.Text12.Font = new System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold);
            this.Text12.Indicator = null;
            this.Text12.Interaction = null;
            this.Text12.Margins = new StiMargins(0, 0, 0, 0);
            this.Text12.TextBrush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 193, 152, 89));
            this.Text12.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Text3 = new StiText();
            this.Text3.ClientRectangle = new RectangleD(13.2, 0, 1.8, 0.6);
            this.Text3.Guid = "c21616914eb7488f9cceb69346647ab1";
            this.Text3.HorAlignment = StiTextHorAlignment.Center;
            this.Text3.Name = "Text3";
            this.Text3.GetValue += new StiGetValueEventHandler(this.Text3__GetValue);
            this.Text3.Type = StiSystemTextType.Expression;
            this.Text3.VertAlignment = StiVertAlignment.Center;
            this.Text3.Border = new StiBorder(StiBorderSides.All, System.Drawing.Color.FromArgb(255, 193, 152, 89), 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text3.Brush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 242, 234, 221));
            this.Text3.Font = new System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold);
            this.Text3.Indicator = null;
            this.Text3.Interaction = null;
            this.Text3.Margins = new StiMargins(0, 0, 0, 0);
            this.Text3.TextBrush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 193, 152, 89));
            this.Text3.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Text4 = new StiText();
            this.Text4.ClientRectangle = new RectangleD(15, 0, 2.8, 0.6);
            this.Text4.Guid = "27c34185eabb4e28a3eae3c64c9c8f37";
            this.Text4.HorAlignment = StiTextHorAlignment.Center;
            this.Text4.Name = "Text4";
            this.Text4.GetValue += new StiGetValueEventHandler(this.Text4__GetValue);
            this.Text4.Type = StiSystemTextType.Expression;
            this.Text4.VertAlignment = StiVertAlignment.Center;
            this.Text4.Border = new StiBorder(StiBorderSides.All, System.Drawing.Color.FromArgb(255, 193, 152, 89), 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text4.Brush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 242, 234, 221));
            this.Text4.Font = new System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold);
            this.Text4.Indicator = null;
            this.Text4.Interaction = null;
            this.Text4.Margins = new StiMargins(0, 0, 0, 0);
            this.Text4.TextBrush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 193, 152, 89));
            this.Text4.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Text8 = new StiText();
            this.Text8.ClientRectangle = new RectangleD(17.8, 0, 2.8, 0.6);
            this.Text8.Guid = "e1876e0c28eb41f89504e0ae8f756429";
            this.Text8.HorAlignment = StiTextHorAlignment.Center;
            this.Text8.Name = "Text8";
            this.Text8.GetValue += new StiGetValueEventHandler(this.Text8__GetValue);
            this.Text8.Type = StiSystemTextType.Expression;
            this.Text8.VertAlignment = StiVertAlignment.Center;
            this.Text8.Border = new StiBorder(StiBorderSides.All, System.Drawing.Color.FromArgb(255, 193, 152, 89), 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text8.Brush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 242, 234, 221));
            this.Text8.Font = new System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold);
            this.Text8.Indicator = null;
            this.Text8.Interaction = null;
            this.Text8.Margins = new StiMargins(0, 0, 0, 0);
            this.Text8.TextBrush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 193, 152, 89));
            this.Text8.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Text11 = new StiText();
            this.Text11.ClientRectangle = new RectangleD(2.6, 0, 2.6, 0.6);
            this.Text11.Guid = "c80e4f17201b44a2a7145a93b9f27528";
            this.Text11.HorAlignment = StiTextHorAlignment.Center;
            this.Text11.Name = "Text11";
            this.Text11.GetValue += new StiGetValueEventHandler(this.Text11__GetValue);
            this.Text11.Type = StiSystemTextType.Expression;
            this.Text11.VertAlignment = StiVertAlignment.Center;
            this.Text11.Border = new StiBorder(StiBorderSides.All, System.Drawing.Color.FromArgb(255, 193, 152, 89), 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text11.Brush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 242, 234, 221));
            this.Text11.Font = new System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold);
            this.Text11.Indicator = null;
            this.Text11.Interaction = null;
            this.Text11.Margins = new StiMargins(0, 0, 0, 0);
            this.Text11.TextBrush = new StiSolidBrush(System.Drawing.Color.FromArgb(255, 193, 152, 89));
            this.Text11.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.HeaderBand1.Guid = null;
            this.HeaderBand1.Interaction = null;
            this.Datasp_invStock_Valorizado = new StiDataBand();
            this.Datasp_invStock_Valorizado.CanGrow = false;
            this.Datasp_invStock_Valorizado.CanShrink = true;
            this.Datasp_invStock_Valorizado.ClientRectangle = new RectangleD(0, 5, 20.6, 0.6);
            this.Datasp_invStock_Valorizado.DataSourceName = "sp_invInformeCorrecion";
            this.Datasp_invStock_Valorizado.Name = "Datasp_invStock_Valorizado";
            this.Datasp_invStock_Valorizado.Sort = new string[] {
            "ASC",
            "codbod",
            "ASC",
            "codbus"};
            this.Datasp_invStock_Valorizado.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Datasp_invStock_Valorizado.Brush = new StiSolidBrush(Color.Transparent);
            this.Datasp_invStock_Valorizado.BusinessObjectGuid = null;
            this.Datasp_invStock_Valorizado_codbus = new StiText();
            this.Datasp_invStock_Valorizado_codbus.CanGrow = true;
            this.Datasp_invStock_Valorizado_codbus.ClientRectangle = new RectangleD(0.2, 0, 2.4, 0.4);
            this.Datasp_invStock_Valorizado_codbus.Name = "Datasp_invStock_Valorizado_codbus";
            this.Datasp_invStock_Valorizado_codbus.GetTag += new StiValueEventHandler(this.Datasp_invStock_Valorizado_codbus__GetTag);
            this.Datasp_invStock_Valorizado_codbus.GetValue += new StiGetValueEventHandler(this.Datasp_invStock_Valorizado_codbus__GetValue);
            this.Datasp_invStock_Valorizado_codbus.GetToolTip += new StiValueEventHandler(this.Datasp_invStock_Valorizado_codbus__GetToolTip);
            this.Datasp_invStock_Valorizado_codbus.Type = StiSystemTextType.DataColumn;
            this.Datasp_invStock_Valorizado_codbus.VertAlignment = StiVertAlignment.Center;
            this.Datasp_invStock_Valorizado_codbus.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Datasp_invStock_Valorizado_codbus.Brush = new StiSolidBrush(Color.Transparent);
            this.Datasp_invStock_Valorizado_codbus.Font = new System.Drawing.Font("Arial", 8);
            this.Datasp_invStock_Valorizado_codbus.Guid = null;
            this.Datasp_invStock_Valorizado_codbus.Indicator = null;
            this.Datasp_invStock_Valorizado_codbus_Interaction = new StiInteraction();
            this.Datasp_invStock_Valorizado_codbus_Interaction.DrillDownEnabled = true;
            this.Datasp_invStock_Valorizado_codbus_Interaction.DrillDownPageGuid = null;
            this.Datasp_invStock_Valorizado_codbus.Margins = new StiMargins(0, 0, 0, 0);
            this.Datasp_invStock_Valorizado_codbus.TextBrush = new StiSolidBrush(System.Drawing.Color.Black);
            this.Datasp_invStock_Valorizado_codbus.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Datasp_invStock_Valorizado_nomart = new StiText();
            this.Datasp_invStock_Valorizado_nomart.CanGrow = true;
            this.Datasp_invStock_Valorizado_nomart.ClientRectangle = new RectangleD(5.2, 0, 8, 0.4);
            this.Datasp_invStock_Valorizado_nomart.Name = "Datasp_invStock_Valorizado_nomart";
            this.Datasp_invStock_Valorizado_nomart.GetValue += new StiGetValueEventHandler(this.Datasp_invStock_Valorizado_nomart__GetValue);
            this.Datasp_invStock_Valorizado_nomart.Type = StiSystemTextType.DataColumn;
            this.Datasp_invStock_Valorizado_nomart.VertAlignment = StiVertAlignment.Center;
            this.Datasp_invStock_Valorizado_nomart.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Datasp_invStock_Valorizado_nomart.Brush = new StiSolidBrush(Color.Transparent);
            this.Datasp_invStock_Valorizado_nomart.Font = new System.Drawing.Font("Arial", 8);
            this.Datasp_invStock_Valorizado_nomart.Guid = null;
            this.Datasp_invStock_Valorizado_nomart.Indicator = null;
            this.Datasp_invStock_Valorizado_nomart.Interaction = null;
            this.Datasp_invStock_Valorizado_nomart.Margins = new StiMargins(0, 0, 0, 0);
            this.Datasp_invStock_Valorizado_nomart.TextBrush = new StiSolidBrush(System.Drawing.Color.Black);
            this.Datasp_invStock_Valorizado_nomart.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Datasp_invStock_Valorizado_saltot = new StiText();
            this.Datasp_invStock_Valorizado_saltot.CanGrow = true;
            this.Datasp_invStock_Valorizado_saltot.ClientRectangle = new RectangleD(13.2, 0, 1.8, 0.4);
            this.Datasp_invStock_Valorizado_saltot.HorAlignment = StiTextHorAlignment.Right;
            this.Datasp_invStock_Valorizado_saltot.Name = "Datasp_invStock_Valorizado_saltot";
            this.Datasp_invStock_Valorizado_saltot.GetValue += new StiGetValueEventHandler(this.Datasp_invStock_Valorizado_saltot__GetValue);
            this.Datasp_invStock_Valorizado_saltot.Type = StiSystemTextType.DataColumn;
            this.Datasp_invStock_Valorizado_saltot.VertAlignment = StiVertAlignment.Center;
            this.Datasp_invStock_Valorizado_saltot.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Datasp_invStock_Valorizado_saltot.Brush = new StiSolidBrush(Color.Transparent);
            this.Datasp_invStock_Valorizado_saltot.Font = new System.Drawing.Font("Arial", 8);
            this.Datasp_invStock_Valorizado_saltot.Guid = null;
            this.Datasp_invStock_Valorizado_saltot.Indicator = null;
            this.Datasp_invStock_Valorizado_saltot.Interaction = null;
            this.Datasp_invStock_Valorizado_saltot.Margins = new StiMargins(0, 0, 0, 0);
            this.Datasp_invStock_Valorizado_saltot.TextBrush = new StiSolidBrush(System.Drawing.Color.Black);
            this.Datasp_invStock_Valorizado_saltot.TextFormat = new StiNumberFormatService(1, ".", 2, ",", 3, true, false, " ");
            this.Datasp_invStock_Valorizado_saltot.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Text7 = new StiText();
            this.Text7.ClientRectangle = new RectangleD(17.8, 0, 2.8, 0.4);
            this.Text7.HorAlignment = StiTextHorAlignment.Right;
            this.Text7.Name = "Text7";
            this.Text7.GetValue += new StiGetValueEventHandler(this.Text7__GetValue);
            this.Text7.Type = StiSystemTextType.DataColumn;
            this.Text7.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.FromArgb(255, 193, 152, 89), 1, StiPenStyle.DashDot, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text7.Brush = new StiSolidBrush(Color.Transparent);
            this.Text7.Font = new System.Drawing.Font("Arial", 8);
            this.Text7.Guid = null;
            this.Text7.Indicator = null;
            this.Text7.Interaction = null;
            this.Text7.Margins = new StiMargins(0, 0, 0, 0);
            this.Text7.TextBrush = new StiSolidBrush(System.Drawing.Color.Black);
            this.Text7.TextFormat = new StiNumberFormatService(1, ",", 4, ".", 3, true, false, " ");
            this.Text7.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Text9 = new StiText();
            this.Text9.ClientRectangle = new RectangleD(15, 0, 2.8, 0.4);
            this.Text9.HorAlignment = StiTextHorAlignment.Right;
            this.Text9.Name = "Text9";
            this.Text9.GetValue += new StiGetValueEventHandler(this.Text9__GetValue);
            this.Text9.Type = StiSystemTextType.DataColumn;
            this.Text9.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.FromArgb(255, 193, 152, 89), 1, StiPenStyle.None, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text9.Brush = new StiSolidBrush(Color.Transparent);
            this.Text9.Font = new System.Drawing.Font("Arial", 8);
            this.Text9.Guid = null;
            this.Text9.Indicator = null;
            this.Text9.Interaction = null;
            this.Text9.Margins = new StiMargins(0, 0, 0, 0);
            this.Text9.TextBrush = new StiSolidBrush(System.Drawing.Color.Black);
            this.Text9.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Text13 = new StiText();
            this.Text13.CanGrow = true;
            this.Text13.ClientRectangle = new RectangleD(2.6, 0, 2.6, 0.4);
            this.Text13.Guid = "80276055fde04a0b84f66d024c5351c7";
            this.Text13.Name = "Text13";
            this.Text13.GetTag += new StiValueEventHandler(this.Text13__GetTag);
            this.Text13.GetValue += new StiGetValueEventHandler(this.Text13__GetValue);
            this.Text13.GetToolTip += new StiValueEventHandler(this.Text13__GetToolTip);
            this.Text13.Type = StiSystemTextType.DataColumn;
            this.Text13.VertAlignment = StiVertAlignment.Center;
            this.Text13.Border = new StiBorder(StiBorderSides.None, System.Drawing.Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Text13.Brush = new StiSolidBrush(Color.Transparent);
            this.Text13.Font = new System.Drawing.Font("Arial", 8);
            this.Text13.Indicator = null;
            this.Text13_Interaction = new StiInteraction();
            this.Text13_Interaction.DrillDownEnabled = true;
            this.Text13_Interaction.DrillDownPageGuid = null;
            this.Text13.Margins = new StiMargins(0, 0, 0, 0);
            this.Text13.TextBrush = new StiSolidBrush(System.Drawing.Color.Black);
            this.Text13.TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Datasp_invStock_Valorizado.DataRelationName = null;
            this.Datasp_invStock_Valorizado.Guid = null;
            this.Datasp_invStock_Valorizado.Interaction = null;
            this.Datasp_invStock_Valorizado.MasterComponent = null;
            this.Stock_por_Bodega.ExcelSheetValue = null;
            this.Stock_por_Bodega.Interaction = null;
            this.Stock_por_Bodega.Margins = new StiMargins(0.5, 0.5, 0.5, 0.5);
            this.Stock_por_Bodega_Watermark = new StiWatermark();
            this.Stock_por_Bodega_Watermark.Font = new System.Drawing.Font("Arial", 100);
            this.Stock_por_Bodega_Watermark.Image = null;
            this.Stock_por_Bodega_Watermark.TextBrush = new StiSolidBrush(System.Drawing.Color.FromArgb(50, 0, 0, 0));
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
            this.Text5.Parent = this.Stock_por_Bodega;
            this.HeaderBand1.Page = this.Stock_por_Bodega;
            this.HeaderBand1.Parent = this.Stock_por_Bodega;
            this.Text10.Page = this.Stock_por_Bodega;
            this.Text10.Parent = this.HeaderBand1;
            this.Text12.Page = this.Stock_por_Bodega;
            this.Text12.Parent = this.HeaderBand1;
            this.Text3.Page = this.Stock_por_Bodega;
            this.Text3.Parent = this.HeaderBand1;
            this.Text4.Page = this.Stock_por_Bodega;
            this.Text4.Parent = this.HeaderBand1;
            this.Text8.Page = this.Stock_por_Bodega;
            this.Text8.Parent = this.HeaderBand1;
            this.Text11.Page = this.Stock_por_Bodega;
            this.Text11.Parent = this.HeaderBand1;
            this.Datasp_invStock_Valorizado.Page = this.Stock_por_Bodega;
            this.Datasp_invStock_Valorizado.Parent = this.Stock_por_Bodega;
            this.Datasp_invStock_Valorizado_codbus.Interaction = this.Datasp_invStock_Valorizado_codbus_Interaction;
            this.Datasp_invStock_Valorizado_codbus.Page = this.Stock_por_Bodega;
            this.Datasp_invStock_Valorizado_codbus.Parent = this.Datasp_invStock_Valorizado;
            this.Datasp_invStock_Valorizado_nomart.Page = this.Stock_por_Bodega;
            this.Datasp_invStock_Valorizado_nomart.Parent = this.Datasp_invStock_Valorizado;
            this.Datasp_invStock_Valorizado_saltot.Page = this.Stock_por_Bodega;
            this.Datasp_invStock_Valorizado_saltot.Parent = this.Datasp_invStock_Valorizado;
            this.Text7.Page = this.Stock_por_Bodega;
            this.Text7.Parent = this.Datasp_invStock_Valorizado;
            this.Text9.Page = this.Stock_por_Bodega;
            this.Text9.Parent = this.Datasp_invStock_Valorizado;
            this.Text13.Interaction = this.Text13_Interaction;
            this.Text13.Page = this.Stock_por_Bodega;
            this.Text13.Parent = this.Datasp_invStock_Valorizado;
            this.EndRender += new System.EventHandler(this.Stock_por_ArticuloWordsToEnd__EndRender);
            this.PageHeaderBand1.Components.Clear();
            this.PageHeaderBand1.Components.AddRange(new StiComponent[] {
            this.Text6,
            this.Text2,
            this.Text1});
            this.HeaderBand1.Components.Clear();
            this.HeaderBand1.Components.AddRange(new StiComponent[] {
            this.Text10,
            this.Text12,
            this.Text3,
            this.Text4,
            this.Text8,
            this.Text11});
            this.Datasp_invStock_Valorizado.Components.Clear();
            this.Datasp_invStock_Valorizado.Components.AddRange(new StiComponent[] {
            this.Datasp_invStock_Valorizado_codbus,
            this.Datasp_invStock_Valorizado_nomart,
            this.Datasp_invStock_Valorizado_saltot,
            this.Text7,
            this.Text9,
            this.Text13});
            this.Stock_por_Bodega.Components.Clear();
            this.Stock_por_Bodega.Components.AddRange(new StiComponent[] {
            this.PageHeaderBand1,
            this.PageFooterBand1,
            this.Text5,
            this.HeaderBand1,
            this.Datasp_invStock_Valorizado});
            this.Pages.Clear();
            this.Pages.AddRange(new StiPage[] {
            this.Stock_por_Bodega});
            this.sp_Registro_Sel.Columns.AddRange(new StiDataColumn[] {
            new StiDataColumn("idcomuna", "idcomuna", "idcomuna", typeof(int)),
            new StiDataColumn("empresa", "empresa", "empresa", typeof(string)),
            new StiDataColumn("rutemp", "rutemp", "rutemp", typeof(int)),
            new StiDataColumn("digemp", "digemp", "digemp", typeof(string)),
            new StiDataColumn("diremp", "diremp", "diremp", typeof(string)),
            new StiDataColumn("regemp", "regemp", "regemp", typeof(int)),
            new StiDataColumn("ciudad", "ciudad", "ciudad", typeof(string)),
            new StiDataColumn("fonemp1", "fonemp1", "fonemp1", typeof(string)),
            new StiDataColumn("faxemp1", "faxemp1", "faxemp1", typeof(string)),
            new StiDataColumn("emaemp", "emaemp", "emaemp", typeof(string)),
            new StiDataColumn("giremp", "giremp", "giremp", typeof(string)),
            new StiDataColumn("codigo_postal", "codigo_postal", "codigo_postal", typeof(string)),
            new StiDataColumn("codigo_actividad", "codigo_actividad", "codigo_actividad", typeof(int)),
            new StiDataColumn("nombre_rep", "nombre_rep", "nombre_rep", typeof(string)),
            new StiDataColumn("rut_rep", "rut_rep", "rut_rep", typeof(int)),
            new StiDataColumn("dv_rep", "dv_rep", "dv_rep", typeof(string)),
            new StiDataColumn("giro", "giro", "giro", typeof(string)),
            new StiDataColumn("oficina_sii", "oficina_sii", "oficina_sii", typeof(string)),
            new StiDataColumn("fecha_resol", "fecha_resol", "fecha_resol", typeof(System.DateTime)),
            new StiDataColumn("numero_resol", "numero_resol", "numero_resol", typeof(int)),
            new StiDataColumn("observaciones", "observaciones", "observaciones", typeof(string)),
            new StiDataColumn("Comuna", "Comuna", "Comuna", typeof(string)),
            new StiDataColumn("nombre_fantasia", "nombre_fantasia", "nombre_fantasia", typeof(string))});
            this.sp_Registro_Sel.Parameters.AddRange(new StiDataParameter[] {
            new StiDataParameter("@RutEmpresa", (int)System.Data.SqlDbType.NVarChar, 0)});
            this.DataSources.Add(this.sp_Registro_Sel);
            this.sp_invInformeCorrecion.Columns.AddRange(new StiDataColumn[] {
            new StiDataColumn("periodo", "periodo", "periodo", typeof(int)),
            new StiDataColumn("codbus", "codbus", "codbus", typeof(string)),
            new StiDataColumn("nomart", "nomart", "nomart", typeof(string)),
            new StiDataColumn("tipomov", "tipomov", "tipomov", typeof(int)),
            new StiDataColumn("factoranual", "factoranual", "factoranual", typeof(decimal)),
            new StiDataColumn("factorsemestral", "factorsemestral", "factorsemestral", typeof(decimal)),
            new StiDataColumn("ultmov", "ultmov", "ultmov", typeof(System.DateTime)),
            new StiDataColumn("factor", "factor", "factor", typeof(decimal)),
            new StiDataColumn("costo", "costo", "costo", typeof(decimal)),
            new StiDataColumn("ncosto", "ncosto", "ncosto", typeof(decimal)),
            new StiDataColumn("loging", "loging", "loging", typeof(string)),
            new StiDataColumn("fecing", "fecing", "fecing", typeof(System.DateTime)),
            new StiDataColumn("logmod", "logmod", "logmod", typeof(string)),
            new StiDataColumn("fecmod", "fecmod", "fecmod", typeof(System.DateTime)),
            new StiDataColumn("codalt", "codalt", "codalt", typeof(string))});
            this.sp_invInformeCorrecion.Parameters.AddRange(new StiDataParameter[] {
            new StiDataParameter("@periodo", (int)System.Data.SqlDbType.Int, 0)});
            this.DataSources.Add(this.sp_invInformeCorrecion);
            this.sp_invInformeCorrecion.Type = StiSqlSourceType.StoredProcedure;
            this.Dictionary.Databases.Add(new StiSqlDatabase("ConexiónPeldarexAlremex", "ConexiónPeldarexAlremex", "Initial Catalog=PELDAREX_11111111;Integrated Security=False;Password=" + Environment.GetEnvironmentVariable("INVENTARIODB_PASSWORD") + ";User ID" +
                    "=" + Environment.GetEnvironmentVariable("INVENTARIODB_USER") + ";Data Source=sqlserver.example\\SQLEXPRESS;Persist Security Info=False", false));
            this.sp_Registro_Sel.Connecting += new System.EventHandler(this.Getsp_Registro_Sel_SqlCommand);
            this.sp_invInformeCorrecion.Connecting += new System.EventHandler(this.Getsp_invInformeCorrecion_SqlCommand);
        }
        
        /// <summary>
        /// A typed wrapper over the company stored procedure. Each property converts its column
        /// with StiReport.ChangeType, so a column name here must match the result set exactly.
        /// </summary>
        public class sp_Registro_SelDataSource : StiSqlSource
        {
            /// <summary>
            /// The first argument names the database registered in the report dictionary during
            /// InitializeComponent; both strings must stay identical for the source to find its
            /// connection.
            /// </summary>
            public sp_Registro_SelDataSource() : 
                    base("ConexiónPeldarexAlremex", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30)
            {
            }
            
            /// <summary>
            /// Like every accessor below, this converts the current row's value on each read rather
            /// than caching it.
            /// </summary>
            public virtual int idcomuna
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["idcomuna"], typeof(int), true)));
                }
            }
            
            public virtual string empresa
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["empresa"], typeof(string), true)));
                }
            }
            
            public virtual int rutemp
            {
                get
                {
                    // Read back as int, while the parameter that selects this row is sent as an
                    // NVarChar string.
                    return ((int)(StiReport.ChangeType(this["rutemp"], typeof(int), true)));
                }
            }
            
            public virtual string digemp
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["digemp"], typeof(string), true)));
                }
            }
            
            public virtual string diremp
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["diremp"], typeof(string), true)));
                }
            }
            
            public virtual int regemp
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["regemp"], typeof(int), true)));
                }
            }
            
            public virtual string ciudad
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["ciudad"], typeof(string), true)));
                }
            }
            
            public virtual string fonemp1
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["fonemp1"], typeof(string), true)));
                }
            }
            
            public virtual string faxemp1
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["faxemp1"], typeof(string), true)));
                }
            }
            
            public virtual string emaemp
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["emaemp"], typeof(string), true)));
                }
            }
            
            public virtual string giremp
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["giremp"], typeof(string), true)));
                }
            }
            
            public virtual string codigo_postal
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["codigo_postal"], typeof(string), true)));
                }
            }
            
            public virtual int codigo_actividad
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["codigo_actividad"], typeof(int), true)));
                }
            }
            
            public virtual string nombre_rep
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["nombre_rep"], typeof(string), true)));
                }
            }
            
            public virtual int rut_rep
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["rut_rep"], typeof(int), true)));
                }
            }
            
            public virtual string dv_rep
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["dv_rep"], typeof(string), true)));
                }
            }
            
            public virtual string giro
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["giro"], typeof(string), true)));
                }
            }
            
            public virtual string oficina_sii
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["oficina_sii"], typeof(string), true)));
                }
            }
            
            public virtual System.DateTime fecha_resol
            {
                get
                {
                    return ((System.DateTime)(StiReport.ChangeType(this["fecha_resol"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual int numero_resol
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["numero_resol"], typeof(int), true)));
                }
            }
            
            public virtual string observaciones
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["observaciones"], typeof(string), true)));
                }
            }
            
            public virtual string Comuna
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["Comuna"], typeof(string), true)));
                }
            }
            
            public virtual string nombre_fantasia
            {
                get
                {
                    // Read by Text6 in the page header, once for every page.
                    return ((string)(StiReport.ChangeType(this["nombre_fantasia"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// A typed wrapper over the correction stored procedure. Property names must match the
        /// result columns. Only codbus, codalt, nomart, factor, costo and ncosto are read by the
        /// report cells.
        /// </summary>
        public class sp_invInformeCorrecionDataSource : StiSqlSource
        {
            /// <summary>
            /// The second argument must equal the data band's DataSourceName, which binds the band
            /// to this source by name; the first must match the dictionary's database entry.
            /// </summary>
            public sp_invInformeCorrecionDataSource() : 
                    base("ConexiónPeldarexAlremex", "sp_invInformeCorrecion", "sp_invInformeCorrecion", "", true, false, 30)
            {
            }
            
            /// <summary>
            /// The same on-read conversion applies to all accessors of this source.
            /// </summary>
            public virtual int periodo
            {
                get
                {
                    // The row's own periodo column; the title does not use it and reads the
                    // @periodo parameter instead.
                    return ((int)(StiReport.ChangeType(this["periodo"], typeof(int), true)));
                }
            }
            
            public virtual string codbus
            {
                get
                {
                    // Read by five handlers: the code cell's value, tag and tooltip, and Text13's
                    // tag and tooltip.
                    return ((string)(StiReport.ChangeType(this["codbus"], typeof(string), true)));
                }
            }
            
            public virtual string nomart
            {
                get
                {
                    // Read only by the description cell of the data band.
                    return ((string)(StiReport.ChangeType(this["nomart"], typeof(string), true)));
                }
            }
            
            public virtual int tipomov
            {
                get
                {
                    return ((int)(StiReport.ChangeType(this["tipomov"], typeof(int), true)));
                }
            }
            
            public virtual decimal factoranual
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["factoranual"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal factorsemestral
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["factorsemestral"], typeof(decimal), true)));
                }
            }
            
            public virtual System.DateTime ultmov
            {
                get
                {
                    return ((System.DateTime)(StiReport.ChangeType(this["ultmov"], typeof(System.DateTime), true)));
                }
            }
            
            /// <summary>
            /// This is the value shown under the "Factor %" header.
            /// </summary>
            public virtual decimal factor
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["factor"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal costo
            {
                get
                {
                    // Shown under "Costo" by Text9, through plain ToString.
                    return ((decimal)(StiReport.ChangeType(this["costo"], typeof(decimal), true)));
                }
            }
            
            /// <summary>
            /// This is the value shown under the "Nuevo Costo" header.
            /// </summary>
            public virtual decimal ncosto
            {
                get
                {
                    return ((decimal)(StiReport.ChangeType(this["ncosto"], typeof(decimal), true)));
                }
            }
            
            public virtual string loging
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["loging"], typeof(string), true)));
                }
            }
            
            public virtual System.DateTime fecing
            {
                get
                {
                    return ((System.DateTime)(StiReport.ChangeType(this["fecing"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual string logmod
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["logmod"], typeof(string), true)));
                }
            }
            
            public virtual System.DateTime fecmod
            {
                get
                {
                    return ((System.DateTime)(StiReport.ChangeType(this["fecmod"], typeof(System.DateTime), true)));
                }
            }
            
            /// <summary>
            /// Displayed in the alternate-code column, while its tag and tooltip use codbus.
            /// </summary>
            public virtual string codalt
            {
                get
                {
                    return ((string)(StiReport.ChangeType(this["codalt"], typeof(string), true)));
                }
            }
        }
        #endregion
    }
}
