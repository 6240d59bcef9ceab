/*
 * Builds the consumption report on one letter-size page. Its bands print the page header and
 * footer, the column headers, the article group, the detail rows sorted by Codigo, and the article
 * and report totals. It sets up four decimal sums and a stored procedure source with seventeen
 * typed parameters.
 */
using System;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Components.TextFormats;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Events;

namespace Reports
{
    public partial class Report : Stimulsoft.Report.StiReport
    {
        /// <summary>
        /// Builds the page, its bands and texts, the totals and the two data sources, and wires
        /// every handler of the class. The data band is sorted by Codigo because the article group
        /// starts whenever Codigo changes.
        /// </summary>
        private void InitializeComponent()
        {
            this.sp_invConsumoListar = new Report.sp_invConsumoListarDataSource();
            this.sp_Registro_Sel = new Report.sp_Registro_SelDataSource();
            this.ReportName = "Report";
            this.ReportAlias = "Report";
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.ScriptLanguage = StiReportLanguageType.CSharp;
            this.Page1 = new StiPage { Name = "Page1", PageWidth = 27.9, PageHeight = 21.6, Margins = new StiMargins(0.5, 0.5, 0.5, 0.5), Report = this };
            this.Page1.PaperSize = System.Drawing.Printing.PaperKind.Letter;
            this.Text32_Sum = new StiSumDecimalFunctionService();
            this.Text33_Sum = new StiSumDecimalFunctionService();
            this.Text45_Sum = new StiSumDecimalFunctionService();
            this.Text23_Sum = new StiSumDecimalFunctionService();
            StiFormatService numero = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");

            // Page header: company, title, subtitle and warehouse range.
            this.PageHeaderBand1 = new StiPageHeaderBand { Name = "PageHeaderBand1", ClientRectangle = new RectangleD(0, 0, 26.9, 2.3), Page = this.Page1, Parent = this.Page1 };
            this.Text6 = new StiText { Name = "Text6", ClientRectangle = new RectangleD(0, 0, 12, 0.8), Page = this.Page1, Parent = this.PageHeaderBand1 };
            this.Text6.GetValue += new StiGetValueEventHandler(this.Text6__GetValue);
            this.Text55 = new StiText { Name = "Text55", ClientRectangle = new RectangleD(0, 0.8, 26.9, 0.6), HorAlignment = StiTextHorAlignment.Center, Page = this.Page1, Parent = this.PageHeaderBand1 };
            this.Text55.GetValue += new StiGetValueEventHandler(this.Text55__GetValue);
            this.Text109 = new StiText { Name = "Text109", ClientRectangle = new RectangleD(0, 1.4, 26.9, 0.4), HorAlignment = StiTextHorAlignment.Center, Page = this.Page1, Parent = this.PageHeaderBand1 };
            this.Text109.GetValue += new StiGetValueEventHandler(this.Text109__GetValue);
            this.Text25 = new StiText { Name = "Text25", ClientRectangle = new RectangleD(0, 1.8, 26.9, 0.4), Page = this.Page1, Parent = this.PageHeaderBand1 };
            this.Text25.GetValue += new StiGetValueEventHandler(this.Text25__GetValue);

            // Page footer: issue time and page N of M.
            this.PageFooterBand1 = new StiPageFooterBand { Name = "PageFooterBand1", ClientRectangle = new RectangleD(0, 20.1, 26.9, 0.5), Page = this.Page1, Parent = this.Page1 };
            this.Text24 = new StiText { Name = "Text24", ClientRectangle = new RectangleD(0, 0, 10, 0.4), Page = this.Page1, Parent = this.PageFooterBand1 };
            this.Text24.GetValue += new StiGetValueEventHandler(this.Text24__GetValue);
            this.Text120 = new StiText { Name = "Text120", ClientRectangle = new RectangleD(16.9, 0, 10, 0.4), HorAlignment = StiTextHorAlignment.Right, Page = this.Page1, Parent = this.PageFooterBand1 };
            this.Text120.GetValue += new StiGetValueEventHandler(this.Text120__GetValue);

            // Column headers: a row of section titles over a row of column titles.
            this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1", ClientRectangle = new RectangleD(0, 2.7, 26.9, 0.8), Page = this.Page1, Parent = this.Page1 };
            this.Text17 = this.Cell("Text17", this.HeaderBand1, 0, 0, 4.8, this.Text17__GetValue);
            this.Text10 = this.Cell("Text10", this.HeaderBand1, 4.8, 0, 8.4, this.Text10__GetValue);
            this.Text11 = this.Cell("Text11", this.HeaderBand1, 13.2, 0, 4.8, this.Text11__GetValue);
            this.Text18 = this.Cell("Text18", this.HeaderBand1, 18, 0, 8.9, this.Text18__GetValue);
            this.Text15 = this.Cell("Text15", this.HeaderBand1, 0, 0.4, 1.8, this.Text15__GetValue);
            this.Text39 = this.Cell("Text39", this.HeaderBand1, 1.8, 0.4, 1.4, this.Text39__GetValue);
            this.Text38 = this.Cell("Text38", this.HeaderBand1, 3.2, 0.4, 1.6, this.Text38__GetValue);
            this.Text40 = this.Cell("Text40", this.HeaderBand1, 4.8, 0.4, 0.8, this.Text40__GetValue);
            this.Text9 = this.Cell("Text9", this.HeaderBand1, 5.6, 0.4, 0.8, this.Text9__GetValue);
            this.Text35 = this.Cell("Text35", this.HeaderBand1, 6.4, 0.4, 1, this.Text35__GetValue);
            this.Text43 = this.Cell("Text43", this.HeaderBand1, 7.4, 0.4, 5, this.Text43__GetValue);
            this.Text12 = this.Cell("Text12", this.HeaderBand1, 12.4, 0.4, 0.8, this.Text12__GetValue);
            this.Text26 = this.Cell("Text26", this.HeaderBand1, 13.2, 0.4, 1.4, this.Text26__GetValue);
            this.Text41 = this.Cell("Text41", this.HeaderBand1, 14.6, 0.4, 1.6, this.Text41__GetValue);
            this.Text1 = this.Cell("Text1", this.HeaderBand1, 16.2, 0.4, 1.8, this.Text1__GetValue);
            this.Text19 = this.Cell("Text19", this.HeaderBand1, 18, 0.4, 2.4, this.Text19__GetValue);
            this.Text20 = this.Cell("Text20", this.HeaderBand1, 20.4, 0.4, 2.4, this.Text20__GetValue);
            this.Text27 = this.Cell("Text27", this.HeaderBand1, 22.8, 0.4, 1.6, this.Text27__GetValue);
            this.Text28 = this.Cell("Text28", this.HeaderBand1, 24.4, 0.4, 1, this.Text28__GetValue);
            this.Text14 = this.Cell("Text14", this.HeaderBand1, 25.4, 0.4, 1.5, this.Text14__GetValue);

            // Article group.
            this.GroupHeaderBand1 = new StiGroupHeaderBand { Name = "GroupHeaderBand1", ClientRectangle = new RectangleD(0, 3.9, 26.9, 0.5), Page = this.Page1, Parent = this.Page1 };
            this.GroupHeaderBand1.GetValue += new StiValueEventHandler(this.GroupHeaderBand1__GetValue);
            this.GroupHeaderBand1.BeginRender += new EventHandler(this.GroupHeaderBand1__BeginRender);
            this.GroupHeaderBand1.Rendering += new EventHandler(this.GroupHeaderBand1__Rendering);
            this.GroupHeaderBand1.EndRender += new EventHandler(this.GroupHeaderBand1__EndRender);
            this.Text34 = this.Cell("Text34", this.GroupHeaderBand1, 0, 0, 12.4, this.Text34__GetValue);

            // One row per consumption line.
            this.DataBand1 = new StiDataBand { Name = "DataBand1", ClientRectangle = new RectangleD(0, 4.8, 26.9, 0.4), DataSourceName = "sp_invConsumoListar", Sort = new string[] { "ASC", "Codigo" }, Page = this.Page1, Parent = this.Page1 };
            this.DataBand1.BeginRender += new EventHandler(this.DataBand1__BeginRender);
            this.DataBand1.Rendering += new EventHandler(this.DataBand1__Rendering);
            this.DataBand1.EndRender += new EventHandler(this.DataBand1__EndRender);
            this.Text16 = this.Cell("Text16", this.DataBand1, 0, 0, 1.8, this.Text16__GetValue);
            this.Text16.GetTag += new StiValueEventHandler(this.Text16__GetTag);
            this.Text16.GetToolTip += new StiValueEventHandler(this.Text16__GetToolTip);
            this.Datasp_invTrazaOC_PE_codbus = this.Cell("Datasp_invTrazaOC_PE_codbus", this.DataBand1, 1.8, 0, 1.4, this.Datasp_invTrazaOC_PE_codbus__GetValue);
            this.Datasp_invTrazaOC_PE_codbus.GetTag += new StiValueEventHandler(this.Datasp_invTrazaOC_PE_codbus__GetTag);
            this.Datasp_invTrazaOC_PE_codbus.GetToolTip += new StiValueEventHandler(this.Datasp_invTrazaOC_PE_codbus__GetToolTip);
            this.Text2 = this.Cell("Text2", this.DataBand1, 3.2, 0, 1.6, this.Text2__GetValue);
            this.Text2.TextFormat = new StiDateFormatService("dd/MM/yyyy", " ");
            this.Text3 = this.Cell("Text3", this.DataBand1, 4.8, 0, 0.8, this.Text3__GetValue);
            this.Text36 = this.Cell("Text36", this.DataBand1, 5.6, 0, 0.8, this.Text36__GetValue);
            this.Text37 = this.Cell("Text37", this.DataBand1, 6.4, 0, 1, this.Text37__GetValue);
            this.Text4 = this.Cell("Text4", this.DataBand1, 7.4, 0, 5, this.Text4__GetValue);
            this.Text5 = this.Cell("Text5", this.DataBand1, 12.4, 0, 0.8, this.Text5__GetValue);
            this.Text8 = this.Cell("Text8", this.DataBand1, 13.2, 0, 1.4, this.Text8__GetValue);
            this.Text8.TextFormat = numero;
            this.Text7 = this.Cell("Text7", this.DataBand1, 14.6, 0, 1.6, this.Text7__GetValue);
            this.Text7.TextFormat = numero;
            this.Text13 = this.Cell("Text13", this.DataBand1, 16.2, 0, 1.8, this.Text13__GetValue);
            this.Text13.TextFormat = numero;
            this.Text21 = this.Cell("Text21", this.DataBand1, 18, 0, 2.4, this.Text21__GetValue);
            this.Text22 = this.Cell("Text22", this.DataBand1, 20.4, 0, 2.4, this.Text22__GetValue);
            this.Text29 = this.Cell("Text29", this.DataBand1, 22.8, 0, 1.6, this.Text29__GetValue);
            this.Text74 = this.Cell("Text74", this.DataBand1, 24.4, 0, 1, this.Text74__GetValue);
            this.Text30 = this.Cell("Text30", this.DataBand1, 25.4, 0, 1.5, this.Text30__GetValue);

            // Article totals.
            this.GroupFooterBand1 = new StiGroupFooterBand { Name = "GroupFooterBand1", ClientRectangle = new RectangleD(0, 5.6, 26.9, 0.5), Page = this.Page1, Parent = this.Page1 };
            this.Text31 = this.Cell("Text31", this.GroupFooterBand1, 7.4, 0, 5.8, this.Text31__GetValue);
            this.Text32 = this.Cell("Text32", this.GroupFooterBand1, 13.2, 0, 1.4, this.Text32__GetValue);
            this.Text32.TextFormat = numero;
            this.Text33 = this.Cell("Text33", this.GroupFooterBand1, 16.2, 0, 1.8, this.Text33__GetValue);
            this.Text33.TextFormat = numero;

            // Report totals.
            this.FooterBand1 = new StiFooterBand { Name = "FooterBand1", ClientRectangle = new RectangleD(0, 6.5, 26.9, 0.5), Page = this.Page1, Parent = this.Page1 };
            this.Text48 = this.Cell("Text48", this.FooterBand1, 7.4, 0, 5.8, this.Text48__GetValue);
            this.Text45 = this.Cell("Text45", this.FooterBand1, 13.2, 0, 1.4, this.Text45__GetValue);
            this.Text45.TextFormat = numero;
            this.Text23 = this.Cell("Text23", this.FooterBand1, 16.2, 0, 1.8, this.Text23__GetValue);
            this.Text23.TextFormat = numero;

            this.EndRender += new EventHandler(this.ReportWordsToEnd__EndRender);
            this.AggregateFunctions = new object[] { this.Text32_Sum, this.Text33_Sum, this.Text45_Sum, this.Text23_Sum };
            this.PageHeaderBand1.Components.AddRange(new StiComponent[] { this.Text6, this.Text55, this.Text109, this.Text25 });
            this.PageFooterBand1.Components.AddRange(new StiComponent[] { this.Text24, this.Text120 });
            this.Page1.Components.Clear();
            this.Page1.Components.AddRange(new StiComponent[] {
                this.PageHeaderBand1, this.PageFooterBand1, this.HeaderBand1, this.GroupHeaderBand1,
                this.DataBand1, this.GroupFooterBand1, this.FooterBand1 });
            this.Pages.Clear();
            this.Pages.Add(this.Page1);

            // Dictionary: the SQL is set by the Connecting handlers in Report.DataSources.cs.
            this.sp_invConsumoListar.Parameters.AddRange(new StiDataParameter[] {
                new StiDataParameter("@tipo", (int)System.Data.SqlDbType.Int, 0),
                new StiDataParameter("@coduninegi", (int)System.Data.SqlDbType.Int, 0),
                new StiDataParameter("@coduninegf", (int)System.Data.SqlDbType.Int, 0),
                new StiDataParameter("@fecini", (int)System.Data.SqlDbType.DateTime, 0),
                new StiDataParameter("@fecfin", (int)System.Data.SqlDbType.DateTime, 0),
                new StiDataParameter("@numdoci", (int)System.Data.SqlDbType.BigInt, 0),
                new StiDataParameter("@numdocf", (int)System.Data.SqlDbType.BigInt, 0),
                new StiDataParameter("@codbusi", (int)System.Data.SqlDbType.VarChar, 100),
                new StiDataParameter("@codbusf", (int)System.Data.SqlDbType.VarChar, 100),
                new StiDataParameter("@codsubi", (int)System.Data.SqlDbType.VarChar, 50),
                new StiDataParameter("@codsubf", (int)System.Data.SqlDbType.VarChar, 50),
                new StiDataParameter("@codfami", (int)System.Data.SqlDbType.VarChar, 50),
                new StiDataParameter("@codfamf", (int)System.Data.SqlDbType.VarChar, 50),
                new StiDataParameter("@codbodi", (int)System.Data.SqlDbType.Int, 0),
                new StiDataParameter("@codbodf", (int)System.Data.SqlDbType.Int, 0),
                new StiDataParameter("@itemini", (int)System.Data.SqlDbType.Int, 0),
                new StiDataParameter("@itemfin", (int)System.Data.SqlDbType.Int, 0) });
            this.sp_invConsumoListar.Type = StiSqlSourceType.StoredProcedure;
            this.DataSources.Add(this.sp_Registro_Sel);
            this.DataSources.Add(this.sp_invConsumoListar);
            this.Dictionary.Databases.Add(new StiSqlDatabase("Conexión", "Conexión", "", false));
            this.sp_Registro_Sel.Connecting += new EventHandler(this.Getsp_Registro_Sel_SqlCommand);
            this.sp_invConsumoListar.Connecting += new EventHandler(this.Getsp_invConsumoListar_SqlCommand);
        }

        /// <summary>A text of one band, 0.4 high, whose value comes from its GetValue handler.</summary>
        private StiText Cell(string name, StiContainer band, double x, double y, double width, StiGetValueEventHandler getValue)
        {
            // No border or format is set here; callers assign TextFormat afterwards when a column
            // needs one.
            StiText text = new StiText { Name = name, ClientRectangle = new RectangleD(x, y, width, 0.4), Page = this.Page1, Parent = band };
            text.GetValue += getValue;
            band.Components.Add(text);
            return text;
        }
    }
}
