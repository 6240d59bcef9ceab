/*
 * Builds the alternate layout of the same report class in two steps. InitializeComponent creates
 * fourteen decimal sums, the page, its header and footer cells, twelve disabled loose texts, the
 * column titles and the first detail cells, and then calls InitializeComponent2. Until
 * InitializeComponent2 attaches them, none of these texts belongs to a page or a band.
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
        /// First half of the layout setup: creates the data sources, the sums, the page, the page
        /// header and footer, the loose texts, the group and column headers and the first detail
        /// cells (up to Text24), and wires their handlers. InitializeComponent2 finishes the
        /// detail, footer and summary cells, attaches everything to its page and band, wires the
        /// band events and registers the dictionary.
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
            this.Auxiliar = new StiPage { Name = "Auxiliar", PageWidth = 27.9, PageHeight = 21.6 };
            this.Auxiliar.PaperSize = System.Drawing.Printing.PaperKind.Letter;
            this.Text31_Sum = new StiSumDecimalFunctionService();
            this.Text33_Sum = new StiSumDecimalFunctionService();
            this.Text40_Sum = new StiSumDecimalFunctionService();
            this.Text41_Sum = new StiSumDecimalFunctionService();
            this.Text57_Sum1 = new StiSumDecimalFunctionService();
            this.Text57_Sum2 = new StiSumDecimalFunctionService();
            this.Text78_Sum1 = new StiSumDecimalFunctionService();
            this.Text78_Sum2 = new StiSumDecimalFunctionService();
            this.Text45_Sum = new StiSumDecimalFunctionService();
            this.Text46_Sum = new StiSumDecimalFunctionService();
            this.Text47_Sum = new StiSumDecimalFunctionService();
            this.Text48_Sum = new StiSumDecimalFunctionService();
            this.Text49_Sum1 = new StiSumDecimalFunctionService();
            this.Text49_Sum2 = new StiSumDecimalFunctionService();
            StiFormatService fecha = new StiDateFormatService("dd/MM/yyyy", " ");

            // Page header: company data, date and time, title and subtitle.
            this.PageHeaderBand1 = new StiPageHeaderBand { Name = "PageHeaderBand1", ClientRectangle = new RectangleD(0, 0, 26.9, 3.7) };
            this.Text6 = this.Cell("Text6", 0, 0, 12, null, this.Text6__GetValue);
            this.Text3 = this.Cell("Text3", 0, 0.4, 12, null, this.Text3__GetValue);
            this.Text4 = this.Cell("Text4", 0, 0.8, 12, null, this.Text4__GetValue);
            this.Text5 = this.Cell("Text5", 0, 1.2, 12, null, this.Text5__GetValue);
            this.Text7 = this.Cell("Text7", 0, 1.6, 12, null, this.Text7__GetValue);
            this.Text19 = this.Cell("Text19", 0, 2, 12, null, this.Text19__GetValue);
            this.Text73 = this.Cell("Text73", 21, 0, 1.6, null, this.Text73__GetValue);
            this.Text29 = this.Cell("Text29", 22.6, 0, 4.3, fecha, this.Text29__GetValue);
            this.Text2 = this.Cell("Text2", 21, 0.4, 1.6, null, this.Text2__GetValue);
            this.Text30 = this.Cell("Text30", 22.6, 0.4, 4.3, new StiDateFormatService("HH:mm:ss", " "), this.Text30__GetValue);
            this.Text1 = this.Cell("Text1", 0, 2.5, 26.9, null, this.Text1__GetValue);
            this.Text56 = this.Cell("Text56", 0, 3, 26.9, null, this.Text56__GetValue);
            this.PageFooterBand1 = new StiPageFooterBand { Name = "PageFooterBand1", ClientRectangle = new RectangleD(0, 20.1, 26.9, 0.5) };
            this.Text43 = this.Cell("Text43", 21.9, 0, 5, null, this.Text43__GetValue);

            // Loose texts of the page holding column names and alternate-unit values; they are
            // design-time aids and are not printed.
            this.Text65 = this.Cell("Text65", 0, 0, 2, null, this.Text65__GetValue);
            this.Text67 = this.Cell("Text67", 0, 0, 2, null, this.Text67__GetValue);
            this.Text69 = this.Cell("Text69", 0, 0, 2, null, this.Text69__GetValue);
            this.Text62 = this.Cell("Text62", 0, 0, 2, null, this.Text62__GetValue);
            this.Text66 = this.Cell("Text66", 0, 0, 2, null, this.Text66__GetValue);
            this.Text68 = this.Cell("Text68", 0, 0, 2, null, this.Text68__GetValue);
            this.Text71 = this.Cell("Text71", 0, 0, 2, null, this.Text71__GetValue);
            this.Text74 = this.Cell("Text74", 0, 0, 2, null, this.Text74__GetValue);
            this.Text70 = this.Cell("Text70", 0, 0, 2, null, this.Text70__GetValue);
            this.Text72 = this.Cell("Text72", 0, 0, 2, null, this.Text72__GetValue);
            this.Text60 = this.Cell("Text60", 0, 0, 2, null, this.Text60__GetValue);
            this.Text61 = this.Cell("Text61", 0, 0, 2, null, this.Text61__GetValue);
            foreach (StiText t in new[] { Text65, Text67, Text69, Text62, Text66, Text68, Text71, Text74, Text70, Text72, Text60, Text61 })
                t.Enabled = false;

            // Article group; the header only opens the group.
            this.GroupHeaderBand1 = new StiGroupHeaderBand { Name = "GroupHeaderBand1", ClientRectangle = new RectangleD(0, 4.1, 26.9, 0.2) };
            this.GroupHeaderBand1.GetValue += new StiValueEventHandler(this.GroupHeaderBand1__GetValue);
            this.GroupHeaderBand1.BeforePrint += new EventHandler(this.GroupHeaderBand1_BeforePrint);

            // Column titles, in the columns InitializeComponent2 gives the detail cells.
            this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1", ClientRectangle = new RectangleD(0, 4.7, 26.9, 0.8) };
            this.Text10 = this.Cell("Text10", 0, 0, 1.8, null, this.Text10__GetValue);
            this.Text12 = this.Cell("Text12", 1.8, 0, 5, null, this.Text12__GetValue);
            this.Text13 = this.Cell("Text13", 6.8, 0, 1.6, null, this.Text13__GetValue);
            this.Text14 = this.Cell("Text14", 8.4, 0, 1.6, null, this.Text14__GetValue);
            this.Text20 = this.Cell("Text20", 10, 0, 1.4, null, this.Text20__GetValue);
            this.Text18 = this.Cell("Text18", 11.4, 0, 1.2, null, this.Text18__GetValue);
            this.Text23 = this.Cell("Text23", 12.6, 0, 1.6, null, this.Text23__GetValue);
            this.Text17 = this.Cell("Text17", 14.2, 0, 1.4, null, this.Text17__GetValue);
            this.Text58 = this.Cell("Text58", 15.6, 0, 1.6, null, this.Text58__GetValue);
            this.Text8 = this.Cell("Text8", 17.2, 0, 1.2, null, this.Text8__GetValue);
            this.Text16 = this.Cell("Text16", 18.4, 0, 1.4, null, this.Text16__GetValue);
            this.Text59 = this.Cell("Text59", 19.8, 0, 1.4, null, this.Text59__GetValue);
            this.Text25 = this.Cell("Text25", 21.2, 0, 1.4, null, this.Text25__GetValue);
            this.Text26 = this.Cell("Text26", 22.6, 0, 1.4, null, this.Text26__GetValue);
            this.Text27 = this.Cell("Text27", 24, 0, 1.2, null, this.Text27__GetValue);
            this.Text28 = this.Cell("Text28", 25.2, 0, 1.6, null, this.Text28__GetValue);

            // One row per movement; its first cells.
            this.Datasp_invAuxiliar_Existencia = new StiDataBand { Name = "Datasp_invAuxiliar_Existencia", ClientRectangle = new RectangleD(0, 5.9, 26.9, 0.4), DataSourceName = "sp_invAuxiliar_Existencia" };
            this.Text11 = this.Cell("Text11", 0, 0, 1.8, null, this.Text11__GetValue);
            this.Text9 = this.Cell("Text9", 1.8, 0, 5, null, this.Text9__GetValue);
            this.Text9_Interaction = new StiInteraction { DrillDownEnabled = true };
            this.Text15 = this.Cell("Text15", 6.8, 0, 1.6, fecha, this.Text15__GetValue);
            this.Text15.BeforePrint += new EventHandler(this.Text15_Conditions);
            this.Text22 = this.Cell("Text22", 11.4, 0, 1.2, new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " "), this.Text22__GetValue);
            this.Text24 = this.Cell("Text24", 8.4, 0, 1.6, null, this.Text24__GetValue);
            this.Text24.GetTag += new StiValueEventHandler(this.Text24__GetTag);
            this.Text24.GetToolTip += new StiValueEventHandler(this.Text24__GetToolTip);
            this.Text24_Interaction = new StiInteraction { DrillDownEnabled = true };

            this.InitializeComponent2();
        }

        /// <summary>
        /// A text 0.4 high whose value comes from its GetValue handler. The border is set because
        /// the Conditions handlers clone it; page and band are attached by InitializeComponent2.
        /// </summary>
        private StiText Cell(string name, double x, double y, double width, StiFormatService format, StiGetValueEventHandler getValue)
        {
            // No Page or Parent is set, unlike the Cell of the other layout, so this text stays
            // detached until it is placed later.
            StiText text = new StiText { Name = name, ClientRectangle = new RectangleD(x, y, width, 0.4) };
            text.Border = new StiBorder(StiBorderSides.None, Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            // A null format keeps the default text format; only the date and number cells pass
            // one.
            if (format != null) text.TextFormat = format;
            // Only the value handler is wired here; handlers such as Text24's tag and tooltip are
            // added by the caller.
            text.GetValue += getValue;
            return text;
        }
    }
}
