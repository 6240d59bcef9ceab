/*
 * Builds the stock report in code as two letter pages, one per warehouse and one consolidated,
 * each with a page header, a footer, column headers, a group header and a data band. NewPage
 * supplies the shared page template, and Cell creates every text and wires its value, tag and
 * tooltip handlers.
 */
namespace Reports
{
    using System;
    using System.Drawing;
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Components;
    using Stimulsoft.Report.Components.TextFormats;
    using Stimulsoft.Report.Dictionary;
    using Stimulsoft.Report.Events;

    public partial class Stock_por_Articulo : StiReport
    {
        /// <summary>
        /// Builds the two layouts (per warehouse, consolidated), their bands and texts, the counts
        /// and sums and the two data sources, and wires every handler of the class. Each page's
        /// Conditions handler leaves only the layout that tipostock selects. The record counts and
        /// the page numbers sit on the page itself, so their printed copies exist before the data
        /// band's EndRender fills them in.
        /// </summary>
        private void InitializeComponent()
        {
            this.sp_Registro_Sel = new Reports.Stock_por_Articulo.sp_Registro_SelDataSource();
            this.sp_invStock_Valorizado = new Reports.Stock_por_Articulo.sp_invStock_ValorizadoDataSource();
            this.ReportName = "Stock por Articulo";
            this.ReportAlias = "Stock por Articulo";
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.ScriptLanguage = StiReportLanguageType.CSharp;
            this.tipostock = 1;
            this.Text63_Count = new StiCountFunctionService();
            this.Text61_Count = new StiCountFunctionService();
            this.Text26_Sum = new StiSumDecimalFunctionService();
            this.Text27_Sum = new StiSumDecimalFunctionService();
            StiFormatService numero = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");

            // ---- Page 1: stock per warehouse ----
            StiPage p = this.Stock_por_Bodega = this.NewPage("Stock por Bodega");
            this.Stock_por_Bodega.BeforePrint += new EventHandler(this.Stock_por_Bodega_Conditions);
            this.PageHeaderBand1 = new StiPageHeaderBand { Name = "PageHeaderBand1", ClientRectangle = new RectangleD(0, 0, 20.6, 3.4), Page = p, Parent = p };
            this.Text41 = this.Cell("Text41", p, this.PageHeaderBand1, 0, 0, 12, this.Text41__GetValue);
            this.Text42 = this.Cell("Text42", p, this.PageHeaderBand1, 0, 0.4, 12, this.Text42__GetValue);
            this.Text43 = this.Cell("Text43", p, this.PageHeaderBand1, 0, 0.8, 12, this.Text43__GetValue);
            this.Text44 = this.Cell("Text44", p, this.PageHeaderBand1, 0, 1.2, 12, this.Text44__GetValue);
            this.Text45 = this.Cell("Text45", p, this.PageHeaderBand1, 0, 1.6, 12, this.Text45__GetValue);
            this.Text46 = this.Cell("Text46", p, this.PageHeaderBand1, 0, 2, 12, this.Text46__GetValue);
            this.Text73 = this.Cell("Text73", p, this.PageHeaderBand1, 15, 0, 1.6, this.Text73__GetValue);
            this.Text9 = this.Cell("Text9", p, this.PageHeaderBand1, 16.6, 0, 4, this.Text9__GetValue);
            this.Text9.TextFormat = new StiDateFormatService("dd/MM/yyyy", " ");
            this.Text6 = this.Cell("Text6", p, this.PageHeaderBand1, 15, 0.4, 1.6, this.Text6__GetValue);
            this.Text11 = this.Cell("Text11", p, this.PageHeaderBand1, 16.6, 0.4, 4, this.Text11__GetValue);
            this.Text11.TextFormat = new StiDateFormatService("HH:mm:ss", " ");
            this.Text1 = this.Cell("Text1", p, this.PageHeaderBand1, 0, 2.5, 20.6, this.Text1__GetValue);
            this.Text2 = this.Cell("Text2", p, this.PageHeaderBand1, 0, 2.9, 20.6, this.Text2__GetValue);
            this.PageFooterBand1 = new StiPageFooterBand { Name = "PageFooterBand1", ClientRectangle = new RectangleD(0, 26.4, 20.6, 0.5), Page = p, Parent = p };
            this.Text62 = this.Cell("Text62", p, p, 0, 26.4, 4, this.Text62__GetValue, this.Text62__GetTag, this.Text62__GetToolTip);
            this.Text63 = this.Cell("Text63", p, p, 4, 26.4, 2, this.Text63__GetValue, this.Text63__GetTag, this.Text63__GetToolTip);
            this.Text5 = this.Cell("Text5", p, p, 15.6, 26.4, 5, this.Text5__GetValue);
            this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1", ClientRectangle = new RectangleD(0, 3.8, 20.6, 0.4), Page = p, Parent = p };
            this.Text59 = this.Cell("Text59", p, this.HeaderBand1, 0, 0, 1, this.Text59__GetValue);
            this.Text10 = this.Cell("Text10", p, this.HeaderBand1, 1, 0, 2.4, this.Text10__GetValue);
            this.Text14 = this.Cell("Text14", p, this.HeaderBand1, 3.4, 0, 2.2, this.Text14__GetValue);
            this.Text12 = this.Cell("Text12", p, this.HeaderBand1, 5.6, 0, 6, this.Text12__GetValue);
            this.Text13 = this.Cell("Text13", p, this.HeaderBand1, 11.6, 0, 1, this.Text13__GetValue);
            this.Text18 = this.Cell("Text18", p, this.HeaderBand1, 12.6, 0, 1.8, this.Text18__GetValue);
            this.Text8 = this.Cell("Text8", p, this.HeaderBand1, 14.4, 0, 1.8, this.Text8__GetValue);
            this.Text3 = this.Cell("Text3", p, this.HeaderBand1, 16.2, 0, 1.5, this.Text3__GetValue);
            this.Text4 = this.Cell("Text4", p, this.HeaderBand1, 17.7, 0, 1.5, this.Text4__GetValue);
            this.Text28 = this.Cell("Text28", p, this.HeaderBand1, 19.2, 0, 1.4, this.Text28__GetValue);
            this.GroupHeaderBand1 = new StiGroupHeaderBand { Name = "GroupHeaderBand1", ClientRectangle = new RectangleD(0, 4.6, 20.6, 0.5), Page = p, Parent = p };
            this.GroupHeaderBand1.GetValue += new StiValueEventHandler(this.GroupHeaderBand1__GetValue);
            this.Text15 = this.Cell("Text15", p, this.GroupHeaderBand1, 0, 0, 1.5, this.Text15__GetValue);
            this.Text16 = this.Cell("Text16", p, this.GroupHeaderBand1, 1.5, 0, 8, this.Text16__GetValue);
            this.Datasp_invStock_Valorizado = new StiDataBand { Name = "Datasp_invStock_Valorizado", ClientRectangle = new RectangleD(0, 5.5, 20.6, 0.4), DataSourceName = "sp_invStock_Valorizado", Sort = new string[] { "ASC", "codbod", "ASC", "codbus" }, Page = p, Parent = p };
            this.Datasp_invStock_Valorizado.BeginRender += new EventHandler(this.Datasp_invStock_Valorizado__BeginRender);
            this.Datasp_invStock_Valorizado.Rendering += new EventHandler(this.Datasp_invStock_Valorizado__Rendering);
            this.Datasp_invStock_Valorizado.EndRender += new EventHandler(this.Datasp_invStock_Valorizado__EndRender);
            StiDataBand d = this.Datasp_invStock_Valorizado;
            this.Text60 = this.Cell("Text60", p, d, 0, 0, 1, this.Text60__GetValue, this.Text60__GetTag, this.Text60__GetToolTip);
            this.Datasp_invStock_Valorizado_codbus = this.Cell("Datasp_invStock_Valorizado_codbus", p, d, 1, 0, 2.4, this.Datasp_invStock_Valorizado_codbus__GetValue, this.Datasp_invStock_Valorizado_codbus__GetTag, this.Datasp_invStock_Valorizado_codbus__GetToolTip);
            this.Text39 = this.Cell("Text39", p, d, 3.4, 0, 2.2, this.Text39__GetValue, this.Text39__GetTag, this.Text39__GetToolTip);
            this.Datasp_invStock_Valorizado_nomart = this.Cell("Datasp_invStock_Valorizado_nomart", p, d, 5.6, 0, 6, this.Datasp_invStock_Valorizado_nomart__GetValue, this.Datasp_invStock_Valorizado_nomart__GetTag, this.Datasp_invStock_Valorizado_nomart__GetToolTip);
            this.Datasp_invStock_Valorizado_abruni = this.Cell("Datasp_invStock_Valorizado_abruni", p, d, 11.6, 0, 1, this.Datasp_invStock_Valorizado_abruni__GetValue);
            this.Datasp_invStock_Valorizado_salini = this.Cell("Datasp_invStock_Valorizado_salini", p, d, 12.6, 0, 1.8, this.Datasp_invStock_Valorizado_salini__GetValue);
            this.Datasp_invStock_Valorizado_salini.TextFormat = numero;
            this.Datasp_invStock_Valorizado_saltot = this.Cell("Datasp_invStock_Valorizado_saltot", p, d, 14.4, 0, 1.8, this.Datasp_invStock_Valorizado_saltot__GetValue);
            this.Datasp_invStock_Valorizado_saltot.TextFormat = numero;
            this.Text29 = this.Cell("Text29", p, d, 16.2, 0, 1.5, this.Text29__GetValue);
            this.Text30 = this.Cell("Text30", p, d, 17.7, 0, 1.5, this.Text30__GetValue);
            this.Text31 = this.Cell("Text31", p, d, 19.2, 0, 1.4, this.Text31__GetValue);
            p.Components.AddRange(new StiComponent[] { this.PageHeaderBand1, this.PageFooterBand1, this.Text5, this.Text62, this.Text63, this.HeaderBand1, this.GroupHeaderBand1, d });

            // ---- Page 2: consolidated stock, one line per article over every warehouse ----
            p = this.Stock_Consolidado = this.NewPage("Stock Consolidado");
            this.Stock_Consolidado.BeforePrint += new EventHandler(this.Stock_Consolidado_Conditions);
            this.PageHeaderBand2 = new StiPageHeaderBand { Name = "PageHeaderBand2", ClientRectangle = new RectangleD(0, 0, 20.6, 3.4), Page = p, Parent = p };
            this.Text47 = this.Cell("Text47", p, this.PageHeaderBand2, 0, 0, 12, this.Text47__GetValue);
            this.Text48 = this.Cell("Text48", p, this.PageHeaderBand2, 0, 0.4, 12, this.Text48__GetValue);
            this.Text49 = this.Cell("Text49", p, this.PageHeaderBand2, 0, 0.8, 12, this.Text49__GetValue);
            this.Text50 = this.Cell("Text50", p, this.PageHeaderBand2, 0, 1.2, 12, this.Text50__GetValue);
            this.Text51 = this.Cell("Text51", p, this.PageHeaderBand2, 0, 1.6, 12, this.Text51__GetValue);
            this.Text52 = this.Cell("Text52", p, this.PageHeaderBand2, 0, 2, 12, this.Text52__GetValue);
            this.Text53 = this.Cell("Text53", p, this.PageHeaderBand2, 15, 0, 1.6, this.Text53__GetValue);
            this.Text55 = this.Cell("Text55", p, this.PageHeaderBand2, 16.6, 0, 4, this.Text55__GetValue);
            this.Text55.TextFormat = new StiDateFormatService("dd/MM/yyyy", " ");
            this.Text54 = this.Cell("Text54", p, this.PageHeaderBand2, 15, 0.4, 1.6, this.Text54__GetValue);
            this.Text57 = this.Cell("Text57", p, this.PageHeaderBand2, 16.6, 0.4, 4, this.Text57__GetValue);
            this.Text57.TextFormat = new StiDateFormatService("HH:mm:ss", " ");
            this.Text7 = this.Cell("Text7", p, this.PageHeaderBand2, 0, 2.5, 20.6, this.Text7__GetValue);
            this.Text56 = this.Cell("Text56", p, this.PageHeaderBand2, 0, 2.9, 20.6, this.Text56__GetValue);
            this.PageFooterBand2 = new StiPageFooterBand { Name = "PageFooterBand2", ClientRectangle = new RectangleD(0, 26.4, 20.6, 0.5), Page = p, Parent = p };
            this.Text58 = this.Cell("Text58", p, p, 0, 26.4, 4, this.Text58__GetValue, this.Text58__GetTag, this.Text58__GetToolTip);
            this.Text61 = this.Cell("Text61", p, p, 4, 26.4, 2, this.Text61__GetValue);
            // A design-time label ("CmbCodbodi"); it is kept but not printed.
            this.Text40 = this.Cell("Text40", p, p, 6, 26.4, 2, this.Text40__GetValue);
            this.Text40.Enabled = false;
            this.Text38 = this.Cell("Text38", p, p, 15.6, 26.4, 5, this.Text38__GetValue);
            this.HeaderBand2 = new StiHeaderBand { Name = "HeaderBand2", ClientRectangle = new RectangleD(0, 3.8, 20.6, 0.4), Page = p, Parent = p };
            this.Text65 = this.Cell("Text65", p, this.HeaderBand2, 0, 0, 1, this.Text65__GetValue);
            this.Text17 = this.Cell("Text17", p, this.HeaderBand2, 1, 0, 2.4, this.Text17__GetValue);
            this.Text19 = this.Cell("Text19", p, this.HeaderBand2, 3.4, 0, 8.2, this.Text19__GetValue);
            this.Text20 = this.Cell("Text20", p, this.HeaderBand2, 11.6, 0, 1, this.Text20__GetValue);
            this.Text22 = this.Cell("Text22", p, this.HeaderBand2, 12.6, 0, 1.8, this.Text22__GetValue);
            this.Text21 = this.Cell("Text21", p, this.HeaderBand2, 14.4, 0, 1.8, this.Text21__GetValue);
            this.Text32 = this.Cell("Text32", p, this.HeaderBand2, 16.2, 0, 1.5, this.Text32__GetValue);
            this.Text33 = this.Cell("Text33", p, this.HeaderBand2, 17.7, 0, 1.5, this.Text33__GetValue);
            this.Text34 = this.Cell("Text34", p, this.HeaderBand2, 19.2, 0, 1.4, this.Text34__GetValue);
            this.GroupHeaderBand2 = new StiGroupHeaderBand { Name = "GroupHeaderBand2", ClientRectangle = new RectangleD(0, 4.6, 20.6, 0.4), Page = p, Parent = p };
            this.GroupHeaderBand2.GetValue += new StiValueEventHandler(this.GroupHeaderBand2__GetValue);
            this.GroupHeaderBand2.BeginRender += new EventHandler(this.GroupHeaderBand2__BeginRender);
            this.GroupHeaderBand2.Rendering += new EventHandler(this.GroupHeaderBand2__Rendering);
            this.GroupHeaderBand2.EndRender += new EventHandler(this.GroupHeaderBand2__EndRender);
            StiGroupHeaderBand g = this.GroupHeaderBand2;
            this.Text64 = this.Cell("Text64", p, g, 0, 0, 1, this.Text64__GetValue, this.Text64__GetTag, this.Text64__GetToolTip);
            this.Text23 = this.Cell("Text23", p, g, 1, 0, 2.4, this.Text23__GetValue, this.Text23__GetTag, this.Text23__GetToolTip);
            this.Text24 = this.Cell("Text24", p, g, 3.4, 0, 8.2, this.Text24__GetValue, this.Text24__GetTag, this.Text24__GetToolTip);
            this.Text25 = this.Cell("Text25", p, g, 11.6, 0, 1, this.Text25__GetValue);
            this.Text26 = this.Cell("Text26", p, g, 12.6, 0, 1.8, this.Text26__GetValue);
            this.Text26.TextFormat = numero;
            this.Text27 = this.Cell("Text27", p, g, 14.4, 0, 1.8, this.Text27__GetValue);
            this.Text27.TextFormat = numero;
            this.Text35 = this.Cell("Text35", p, g, 16.2, 0, 1.5, this.Text35__GetValue);
            this.Text36 = this.Cell("Text36", p, g, 17.7, 0, 1.5, this.Text36__GetValue);
            this.Text37 = this.Cell("Text37", p, g, 19.2, 0, 1.4, this.Text37__GetValue);
            // The rows only feed the group's sums and the count; the group header prints the line.
            this.DataBand1 = new StiDataBand { Name = "DataBand1", ClientRectangle = new RectangleD(0, 5.4, 20.6, 0), DataSourceName = "sp_invStock_Valorizado", Sort = new string[] { "ASC", "codbus" }, Page = p, Parent = p };
            this.DataBand1.BeginRender += new EventHandler(this.DataBand1__BeginRender);
            this.DataBand1.Rendering += new EventHandler(this.DataBand1__Rendering);
            this.DataBand1.EndRender += new EventHandler(this.DataBand1__EndRender);
            p.Components.AddRange(new StiComponent[] { this.PageHeaderBand2, this.PageFooterBand2, this.Text38, this.Text58, this.Text61, this.Text40, this.HeaderBand2, g, this.DataBand1 });

            this.Pages.Clear();
            this.Pages.AddRange(new StiPage[] { this.Stock_por_Bodega, this.Stock_Consolidado });
            this.EndRender += new EventHandler(this.Stock_por_ArticuloWordsToEnd__EndRender);
            this.AggregateFunctions = new object[] { this.Text63_Count, this.Text61_Count, this.Text26_Sum, this.Text27_Sum };

            // Dictionary: the SQL is set by the Connecting handlers in Stock_por_Articulo.DataSources.cs.
            this.sp_invStock_Valorizado.Parameters.AddRange(new StiDataParameter[] {
                new StiDataParameter("@codbusi", (int)System.Data.SqlDbType.VarChar, 100),
                new StiDataParameter("@codbusf", (int)System.Data.SqlDbType.VarChar, 100),
                new StiDataParameter("@codbodi", (int)System.Data.SqlDbType.Int, 0),
                new StiDataParameter("@codbodf", (int)System.Data.SqlDbType.Int, 0),
                new StiDataParameter("@famini", (int)System.Data.SqlDbType.VarChar, 10),
                new StiDataParameter("@famfin", (int)System.Data.SqlDbType.VarChar, 10),
                new StiDataParameter("@subini", (int)System.Data.SqlDbType.VarChar, 10),
                new StiDataParameter("@subfin", (int)System.Data.SqlDbType.VarChar, 10),
                new StiDataParameter("@where", (int)System.Data.SqlDbType.VarChar, 10) });
            this.sp_invStock_Valorizado.Type = StiSqlSourceType.StoredProcedure;
            this.DataSources.Add(this.sp_Registro_Sel);
            this.DataSources.Add(this.sp_invStock_Valorizado);
            this.Dictionary.Databases.Add(new StiSqlDatabase("ConexiónPrixusAlremex", "ConexiónPrixusAlremex", "", false));
            this.sp_Registro_Sel.Connecting += new EventHandler(this.Getsp_Registro_Sel_SqlCommand);
            this.sp_invStock_Valorizado.Connecting += new EventHandler(this.Getsp_invStock_Valorizado_SqlCommand);
        }

        /// <summary>A letter page; its border is set because the Conditions handlers clone it.</summary>
        private StiPage NewPage(string name)
        {
            // Width 21.6 minus the two 0.5 margins leaves 20.6, the width every band in
            // InitializeComponent uses.
            return new StiPage
            {
                Name = name, PageWidth = 21.6, PageHeight = 27.9, PaperSize = System.Drawing.Printing.PaperKind.Letter,
                Margins = new StiMargins(0.5, 0.5, 0.5, 0.5), Report = this,
                Border = new StiBorder(StiBorderSides.None, Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false),
                Brush = new StiSolidBrush(Color.Transparent),
            };
        }

        /// <summary>A text 0.4 high whose value, tag and tooltip come from its handlers.</summary>
        private StiText Cell(string name, StiPage page, StiContainer parent, double x, double y, double width,
                             StiGetValueEventHandler getValue, StiValueEventHandler getTag = null, StiValueEventHandler getToolTip = null)
        {
            // The height is always 0.4, and x and y are relative to the parent.
            StiText text = new StiText { Name = name, ClientRectangle = new RectangleD(x, y, width, 0.4), Page = page, Parent = parent };
            text.GetValue += getValue;
            if (getTag != null) text.GetTag += getTag;
            if (getToolTip != null) text.GetToolTip += getToolTip;
            // Texts whose parent is the page are not added here; the caller adds them through
            // Components.AddRange, so each text is added only once.
            if (parent is StiBand) parent.Components.Add(text);
            return text;
        }
    }
}
