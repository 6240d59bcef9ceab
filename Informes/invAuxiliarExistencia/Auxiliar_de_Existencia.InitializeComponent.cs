/*
 * Builds the report layout in code on one letter-size landscape page, 27.9 by 21.6 cm.
 * InitializeComponent creates the twelve decimal sums, the bands and the two data sources, then
 * adds the bands to the page in this order: page header, page footer, group header, column header,
 * data, group footer and summary. Cell creates each text and adds it to its band. Each parameter
 * of the stored procedure is declared with its SQL type.
 */
using System;
using System.Drawing;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Components.TextFormats;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Events;

namespace Reports
{
    public partial class Auxiliar_de_Existencia : Stimulsoft.Report.StiReport
    {
        /// <summary>
        /// Builds the page, its bands and texts, the sums and the two data sources, and wires every
        /// handler of the class. Rows are grouped by article (GroupHeaderBand1), with article totals
        /// in GroupFooterBand1 and report totals in ReportSummaryBand1.
        /// </summary>
        private void InitializeComponent()
        {
            this.sp_Registro_Sel = new Auxiliar_de_Existencia.sp_Registro_SelDataSource();
            this.sp_invAuxiliar_Existencia = new Auxiliar_de_Existencia.sp_invAuxiliar_ExistenciaDataSource();
            this.ReportName = "Auxiliar de Existencia";
            this.fecini = new DateTime(DateTime.Today.Year, 1, 1);
            this.fecfin = DateTime.Today;
            this.ReportAlias = "Auxiliar de Existencia";
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.ScriptLanguage = StiReportLanguageType.CSharp;
            this.Auxiliar = new StiPage { Name = "Auxiliar", PageWidth = 27.9, PageHeight = 21.6, Margins = new StiMargins(0.5, 0.5, 0.5, 0.5), Report = this };
            this.Auxiliar.PaperSize = System.Drawing.Printing.PaperKind.Letter;
            this.Text31_Sum = new StiSumDecimalFunctionService();
            this.Text33_Sum = new StiSumDecimalFunctionService();
            this.Text40_Sum = new StiSumDecimalFunctionService();
            this.Text41_Sum = new StiSumDecimalFunctionService();
            this.Text57_Sum1 = new StiSumDecimalFunctionService();
            this.Text57_Sum2 = new StiSumDecimalFunctionService();
            this.Text45_Sum = new StiSumDecimalFunctionService();
            this.Text46_Sum = new StiSumDecimalFunctionService();
            this.Text47_Sum = new StiSumDecimalFunctionService();
            this.Text48_Sum = new StiSumDecimalFunctionService();
            this.Text49_Sum1 = new StiSumDecimalFunctionService();
            this.Text49_Sum2 = new StiSumDecimalFunctionService();
            StiFormatService cantidad = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            StiFormatService monto = new StiNumberFormatService(1, ",", 0, ".", 3, true, false, " ");
            StiFormatService fecha = new StiDateFormatService("dd/MM/yyyy", " ");

            // Page header: company data, date and time, title and subtitle.
            StiContainer b = this.PageHeaderBand1 = new StiPageHeaderBand { Name = "PageHeaderBand1", ClientRectangle = new RectangleD(0, 0, 26.9, 3.7), Page = this.Auxiliar, Parent = this.Auxiliar };
            this.Text6 = this.Cell("Text6", b, 0, 0, 12, null, this.Text6__GetValue);
            this.Text3 = this.Cell("Text3", b, 0, 0.4, 12, null, this.Text3__GetValue);
            this.Text4 = this.Cell("Text4", b, 0, 0.8, 12, null, this.Text4__GetValue);
            this.Text5 = this.Cell("Text5", b, 0, 1.2, 12, null, this.Text5__GetValue);
            this.Text7 = this.Cell("Text7", b, 0, 1.6, 12, null, this.Text7__GetValue);
            this.Text19 = this.Cell("Text19", b, 0, 2, 12, null, this.Text19__GetValue);
            this.Text73 = this.Cell("Text73", b, 21, 0, 1.6, null, this.Text73__GetValue);
            this.Text29 = this.Cell("Text29", b, 22.6, 0, 4.3, fecha, this.Text29__GetValue);
            this.Text2 = this.Cell("Text2", b, 21, 0.4, 1.6, null, this.Text2__GetValue);
            this.Text30 = this.Cell("Text30", b, 22.6, 0.4, 4.3, new StiDateFormatService("HH:mm:ss", " "), this.Text30__GetValue);
            this.Text1 = this.Cell("Text1", b, 0, 2.5, 26.9, null, this.Text1__GetValue);
            this.Text56 = this.Cell("Text56", b, 0, 3, 26.9, null, this.Text56__GetValue);
            b = this.PageFooterBand1 = new StiPageFooterBand { Name = "PageFooterBand1", ClientRectangle = new RectangleD(0, 20.1, 26.9, 0.5), Page = this.Auxiliar, Parent = this.Auxiliar };
            this.Text43 = this.Cell("Text43", b, 21.9, 0, 5, null, this.Text43__GetValue);

            // Article group; the header only opens the group.
            this.GroupHeaderBand1 = new StiGroupHeaderBand { Name = "GroupHeaderBand1", ClientRectangle = new RectangleD(0, 4.1, 26.9, 0.2), Page = this.Auxiliar, Parent = this.Auxiliar };
            this.GroupHeaderBand1.GetValue += new StiValueEventHandler(this.GroupHeaderBand1__GetValue);
            this.GroupHeaderBand1.BeforePrint += new EventHandler(this.GroupHeaderBand1_BeforePrint);
            this.GroupHeaderBand1.BeginRender += new EventHandler(this.GroupHeaderBand1__BeginRender);
            this.GroupHeaderBand1.Rendering += new EventHandler(this.GroupHeaderBand1__Rendering);
            this.GroupHeaderBand1.EndRender += new EventHandler(this.GroupHeaderBand1__EndRender);

            // Column titles.
            b = this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1", ClientRectangle = new RectangleD(0, 4.7, 26.9, 0.8), Page = this.Auxiliar, Parent = this.Auxiliar };
            this.Text10 = this.Cell("Text10", b, 0, 0, 2, null, this.Text10__GetValue);
            this.Text12 = this.Cell("Text12", b, 2, 0, 6, null, this.Text12__GetValue);
            this.Text13 = this.Cell("Text13", b, 8, 0, 1.6, null, this.Text13__GetValue);
            this.Text14 = this.Cell("Text14", b, 9.6, 0, 1.4, null, this.Text14__GetValue);
            this.Text20 = this.Cell("Text20", b, 11, 0, 1.6, null, this.Text20__GetValue);
            this.Text23 = this.Cell("Text23", b, 12.6, 0, 0.8, null, this.Text23__GetValue);
            this.Text18 = this.Cell("Text18", b, 13.4, 0, 1.6, null, this.Text18__GetValue);
            this.Text17 = this.Cell("Text17", b, 15, 0, 1.6, null, this.Text17__GetValue);
            this.Text8 = this.Cell("Text8", b, 16.6, 0, 1.6, null, this.Text8__GetValue);
            this.Text16 = this.Cell("Text16", b, 18.2, 0, 1.6, null, this.Text16__GetValue);
            this.Text25 = this.Cell("Text25", b, 19.8, 0, 1.6, null, this.Text25__GetValue);
            this.Text26 = this.Cell("Text26", b, 21.4, 0, 1.8, null, this.Text26__GetValue);
            this.Text27 = this.Cell("Text27", b, 23.2, 0, 1.8, null, this.Text27__GetValue);
            this.Text28 = this.Cell("Text28", b, 25, 0, 1.9, null, this.Text28__GetValue);

            // One row per movement.
            StiDataBand d = this.Datasp_invAuxiliar_Existencia = new StiDataBand { Name = "Datasp_invAuxiliar_Existencia", ClientRectangle = new RectangleD(0, 5.9, 26.9, 0.4), DataSourceName = "sp_invAuxiliar_Existencia", Page = this.Auxiliar, Parent = this.Auxiliar };
            d.BeforePrint += new EventHandler(this.Datasp_invAuxiliar_Existencia_BeforePrint);
            d.AfterPrint += new EventHandler(this.Datasp_invAuxiliar_Existencia_AfterPrint);
            d.BeginRender += new EventHandler(this.Datasp_invAuxiliar_Existencia__BeginRender);
            d.Rendering += new EventHandler(this.Datasp_invAuxiliar_Existencia__Rendering);
            d.EndRender += new EventHandler(this.Datasp_invAuxiliar_Existencia__EndRender);
            this.Text11 = this.Cell("Text11", d, 0, 0, 2, null, this.Text11__GetValue, this.Text11__GetTag, this.Text11__GetToolTip);
            this.Text9 = this.Cell("Text9", d, 2, 0, 6, null, this.Text9__GetValue, this.Text9__GetTag, this.Text9__GetToolTip);
            this.Text15 = this.Cell("Text15", d, 8, 0, 1.6, fecha, this.Text15__GetValue);
            this.Text15.BeforePrint += new EventHandler(this.Text15_Conditions);
            this.Text24 = this.Cell("Text24", d, 9.6, 0, 1.4, null, this.Text24__GetValue, this.Text24__GetTag, this.Text24__GetToolTip);
            this.Text55 = this.Cell("Text55", d, 11, 0, 1.6, null, this.Text55__GetValue, this.Text55__GetTag, this.Text55__GetToolTip);
            this.Text58 = this.Cell("Text58", d, 12.6, 0, 0.8, null, this.Text58__GetValue, this.Text58__GetTag, this.Text58__GetToolTip);
            this.Text22 = this.Cell("Text22", d, 13.4, 0, 1.6, cantidad, this.Text22__GetValue);
            this.Text32 = this.Cell("Text32", d, 15, 0, 1.6, cantidad, this.Text32__GetValue);
            this.Text35 = this.Cell("Text35", d, 16.6, 0, 1.6, monto, this.Text35__GetValue);
            this.Text35.BeforePrint += new EventHandler(this.Text35_Conditions);
            this.Text36 = this.Cell("Text36", d, 18.2, 0, 1.6, cantidad, this.Text36__GetValue);
            this.Text21 = this.Cell("Text21", d, 19.8, 0, 1.6, monto, this.Text21__GetValue);
            this.Text37 = this.Cell("Text37", d, 21.4, 0, 1.8, monto, this.Text37__GetValue);
            this.Text38 = this.Cell("Text38", d, 23.2, 0, 1.8, monto, this.Text38__GetValue);
            this.Text39 = this.Cell("Text39", d, 25, 0, 1.9, monto, this.Text39__GetValue);

            // Article totals.
            b = this.GroupFooterBand1 = new StiGroupFooterBand { Name = "GroupFooterBand1", ClientRectangle = new RectangleD(0, 6.7, 26.9, 0.5), Page = this.Auxiliar, Parent = this.Auxiliar };
            this.Text42 = this.Cell("Text42", b, 0, 0, 2, null, this.Text42__GetValue);
            this.Text34 = this.Cell("Text34", b, 2, 0, 9, null, this.Text34__GetValue);
            this.Text31 = this.Cell("Text31", b, 13.4, 0, 1.6, cantidad, this.Text31__GetValue);
            this.Text33 = this.Cell("Text33", b, 15, 0, 1.6, cantidad, this.Text33__GetValue);
            this.Text57 = this.Cell("Text57", b, 18.2, 0, 1.6, cantidad, this.Text57__GetValue);
            this.Text40 = this.Cell("Text40", b, 21.4, 0, 1.8, monto, this.Text40__GetValue);
            this.Text41 = this.Cell("Text41", b, 23.2, 0, 1.8, monto, this.Text41__GetValue);

            // Report totals: titles over values.
            b = this.ReportSummaryBand1 = new StiReportSummaryBand { Name = "ReportSummaryBand1", ClientRectangle = new RectangleD(0, 7.6, 26.9, 0.9), Page = this.Auxiliar, Parent = this.Auxiliar };
            this.Text51 = this.Cell("Text51", b, 13.4, 0, 1.6, null, this.Text51__GetValue);
            this.Text50 = this.Cell("Text50", b, 15, 0, 1.6, null, this.Text50__GetValue);
            this.Text52 = this.Cell("Text52", b, 21.4, 0, 1.8, null, this.Text52__GetValue);
            this.Text53 = this.Cell("Text53", b, 23.2, 0, 1.8, null, this.Text53__GetValue);
            this.Text54 = this.Cell("Text54", b, 25, 0, 1.9, null, this.Text54__GetValue);
            this.Text44 = this.Cell("Text44", b, 2, 0.4, 9, null, this.Text44__GetValue);
            this.Text45 = this.Cell("Text45", b, 13.4, 0.4, 1.6, cantidad, this.Text45__GetValue);
            this.Text46 = this.Cell("Text46", b, 15, 0.4, 1.6, cantidad, this.Text46__GetValue);
            this.Text47 = this.Cell("Text47", b, 21.4, 0.4, 1.8, monto, this.Text47__GetValue);
            this.Text48 = this.Cell("Text48", b, 23.2, 0.4, 1.8, monto, this.Text48__GetValue);
            this.Text49 = this.Cell("Text49", b, 25, 0.4, 1.9, monto, this.Text49__GetValue);

            this.EndRender += new EventHandler(this.Auxiliar_de_ExistenciaWordsToEnd__EndRender);
            this.AggregateFunctions = new object[] {
                this.Text31_Sum, this.Text33_Sum, this.Text40_Sum, this.Text41_Sum, this.Text57_Sum1, this.Text57_Sum2,
                this.Text45_Sum, this.Text46_Sum, this.Text47_Sum, this.Text48_Sum, this.Text49_Sum1, this.Text49_Sum2 };
            this.Auxiliar.Components.Clear();
            this.Auxiliar.Components.AddRange(new StiComponent[] {
                this.PageHeaderBand1, this.PageFooterBand1, this.GroupHeaderBand1, this.HeaderBand1,
                this.Datasp_invAuxiliar_Existencia, this.GroupFooterBand1, this.ReportSummaryBand1 });
            this.Pages.Clear();
            this.Pages.Add(this.Auxiliar);

            // Dictionary: the SQL is set by the Connecting handlers in Auxiliar_de_Existencia.DataSources.cs.
            this.sp_invAuxiliar_Existencia.Parameters.AddRange(new StiDataParameter[] {
                new StiDataParameter("@fechai", (int)System.Data.SqlDbType.DateTime, 0),
                new StiDataParameter("@fechaf", (int)System.Data.SqlDbType.DateTime, 0),
                new StiDataParameter("@codbusi", (int)System.Data.SqlDbType.VarChar, 30),
                new StiDataParameter("@codbusf", (int)System.Data.SqlDbType.VarChar, 30),
                new StiDataParameter("@famini", (int)System.Data.SqlDbType.VarChar, 10),
                new StiDataParameter("@famfin", (int)System.Data.SqlDbType.VarChar, 10),
                new StiDataParameter("@subini", (int)System.Data.SqlDbType.VarChar, 10),
                new StiDataParameter("@subfin", (int)System.Data.SqlDbType.VarChar, 10),
                new StiDataParameter("@bodega", (int)System.Data.SqlDbType.VarChar, 10) });
            this.sp_invAuxiliar_Existencia.Type = StiSqlSourceType.StoredProcedure;
            this.DataSources.Add(this.sp_Registro_Sel);
            this.DataSources.Add(this.sp_invAuxiliar_Existencia);
            this.Dictionary.Databases.Add(new StiSqlDatabase("ConexiónPeldarexAlremex", "ConexiónPeldarexAlremex", "", false));
            this.sp_Registro_Sel.Connecting += new EventHandler(this.Getsp_Registro_Sel_SqlCommand);
            this.sp_invAuxiliar_Existencia.Connecting += new EventHandler(this.Getsp_invAuxiliar_Existencia_SqlCommand);
        }

        /// <summary>
        /// A text 0.4 high whose value, tag and tooltip come from its handlers. The border is set
        /// because the Conditions handlers clone it.
        /// </summary>
        private StiText Cell(string name, StiContainer band, double x, double y, double width, StiFormatService format,
                             StiGetValueEventHandler getValue, StiValueEventHandler getTag = null, StiValueEventHandler getToolTip = null)
        {
            // Position and width are in centimetres, the report unit. Each cell is 0.4 high, so
            // the 0.9 summary band holds titles at y 0 above values at y 0.4.
            StiText text = new StiText { Name = name, ClientRectangle = new RectangleD(x, y, width, 0.4), Page = this.Auxiliar, Parent = band };
            // No side of the border is drawn.
            text.Border = new StiBorder(StiBorderSides.None, Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            // With a null format the text keeps its default format, as the title cells do.
            if (format != null) text.TextFormat = format;
            text.GetValue += getValue;
            // Only detail cells pass tag and tooltip handlers; for the others these stay unwired.
            if (getTag != null) text.GetTag += getTag;
            if (getToolTip != null) text.GetToolTip += getToolTip;
            // The text joins its band here, so callers only store the returned reference.
            band.Components.Add(text);
            return text;
        }
    }
}
