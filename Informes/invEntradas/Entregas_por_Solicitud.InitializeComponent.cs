/*
 * Builds the report layout in code: data sources, report settings, the page, bands, texts, sum
 * services and the first styles, then hands over to InitializeComponent2. NewBand and NewText keep
 * the repeated band and text setup in one place.
 */
using System;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Components.TextFormats;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Engine;
using Stimulsoft.Report.Events;

namespace StiReports
{
    public partial class Entregas_por_Solicitud : Stimulsoft.Report.StiReport
    {
        #region StiReport Designer generated code - do not modify
        /// <summary>
        /// First half of the designer setup: report properties, the page, bands, texts, totals,
        /// styles up to StyleData3 and the data sources, with every GetValue, GetTag and GetToolTip
        /// handler wired. InitializeComponent2 then links them to their parents, hooks the band
        /// events and registers the dictionary.
        /// </summary>
        private void InitializeComponent()
        {
            this.sp_Registro_Sel = new sp_Registro_SelDataSource();
            this.conUnidadNegocio = new conUnidadNegocioDataSource();
            this.DatosUnidaddeNegocio = new DatosUnidaddeNegocioDataSource();
            this.ListaUsuarios = new ListaUsuariosDataSource();
            this.sp_invEntradas_Inf = new sp_invEntradas_InfDataSource();
            this.NeedsCompiling = false;
            this.EngineVersion = StiEngineVersion.EngineV2;
            this.ReportAlias = "Entregas por Solicitud";
            this.ReportName = "Entregas por Solicitud";
            this.FecIni = new DateTime(DateTime.Today.Year, 1, 1);
            this.FecFin = DateTime.Today;
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.ScriptLanguage = StiReportLanguageType.CSharp;
            StiNumberFormatService number = new StiNumberFormatService(1, ",", 2, ".", 3, true, true, " ");
            StiDateFormatService date = new StiDateFormatService("dd/MM/yyyy", " ");
            this.Page1 = new StiPage();
            this.Page1.Name = "Page1";
            this.Page1.PageWidth = 21.59;
            this.Page1.PageHeight = 27.94;
            this.Page1.Border = new StiBorder();
            this.Page1.Brush = new StiSolidBrush(System.Drawing.Color.Transparent);
            this.Page1_Watermark = new StiWatermark();
            this.Entregas_por_Solicitud_PrinterSettings = new Stimulsoft.Report.Print.StiPrinterSettings();
            // Page header: company, date, subtitle and title.
            this.PageHeaderBand2 = NewBand<StiPageHeaderBand>("PageHeaderBand2", 2.4);
            this.Text55 = NewText("Text55", 0, 0, 12, 0.8, this.Text55__GetValue, null);
            this.Text56 = NewText("Text56", 16, 0, 3.59, 0.4, this.Text56__GetValue, date);
            this.Text53 = NewText("Text53", 0, 0.8, 19.59, 0.8, this.Text53__GetValue, null);
            this.Text10 = NewText("Text10", 0, 1.6, 19.59, 0.8, this.Text10__GetValue, null);
            this.PageFooterBand2 = NewBand<StiPageFooterBand>("PageFooterBand2", 0.6);
            this.Text6 = NewText("Text6", 14, 0, 5.59, 0.6, this.Text6__GetValue, null);
            // Groups: warehouse, then supplier.
            this.GroupHeaderBand1 = NewBand<StiGroupHeaderBand>("GroupHeaderBand1", 0.6);
            this.GroupHeaderBand1.GetValue += new StiValueEventHandler(this.GroupHeaderBand1__GetValue);
            this.Text11 = NewText("Text11", 0, 0, 19.59, 0.6, this.Text11__GetValue, null);
            this.GroupHeaderBand2 = NewBand<StiGroupHeaderBand>("GroupHeaderBand2", 0.6);
            this.GroupHeaderBand2.GetValue += new StiValueEventHandler(this.GroupHeaderBand2__GetValue);
            this.Text12 = NewText("Text12", 0, 0, 19.59, 0.6, this.Text12__GetValue, null);
            // Column headings.
            this.HeaderBand1 = NewBand<StiHeaderBand>("HeaderBand1", 0.8);
            this.Text39 = NewText("Text39", 0, 0, 1.5, 0.8, this.Text39__GetValue, null);
            this.Text38 = NewText("Text38", 1.5, 0, 2, 0.8, this.Text38__GetValue, null);
            this.Text40 = NewText("Text40", 3.5, 0, 2.5, 0.8, this.Text40__GetValue, null);
            this.Text43 = NewText("Text43", 6, 0, 5.5, 0.8, this.Text43__GetValue, null);
            this.Text41 = NewText("Text41", 11.5, 0, 1.8, 0.8, this.Text41__GetValue, null);
            this.Text3 = NewText("Text3", 13.3, 0, 2, 0.8, this.Text3__GetValue, null);
            this.Text42 = NewText("Text42", 15.3, 0, 2.3, 0.8, this.Text42__GetValue, null);
            this.Text7 = NewText("Text7", 17.6, 0, 1.99, 0.8, this.Text7__GetValue, null);
            // Detail rows.
            this.Datasp_invTrazaOC_PE = NewBand<StiDataBand>("Datasp_invTrazaOC_PE", 0.4);
            this.Datasp_invTrazaOC_PE.DataSourceName = "sp_invEntradas_Inf";
            this.Datasp_invTrazaOC_PE_numOC = NewText("Datasp_invTrazaOC_PE_numOC", 0, 0, 1.5, 0.4, this.Datasp_invTrazaOC_PE_numOC__GetValue, null);
            this.Datasp_invTrazaOC_PE_numOC.GetTag += new StiValueEventHandler(this.Datasp_invTrazaOC_PE_numOC__GetTag);
            this.Datasp_invTrazaOC_PE_numOC.GetToolTip += new StiValueEventHandler(this.Datasp_invTrazaOC_PE_numOC__GetToolTip);
            this.Datasp_invTrazaOC_PE_numOC_Interaction = new StiInteraction();
            this.Datasp_invTrazaOC_PE_fecdoc = NewText("Datasp_invTrazaOC_PE_fecdoc", 1.5, 0, 2, 0.4, this.Datasp_invTrazaOC_PE_fecdoc__GetValue, date);
            this.Datasp_invTrazaOC_PE_codbus = NewText("Datasp_invTrazaOC_PE_codbus", 3.5, 0, 2.5, 0.4, this.Datasp_invTrazaOC_PE_codbus__GetValue, null);
            this.Datasp_invTrazaOC_PE_nomart = NewText("Datasp_invTrazaOC_PE_nomart", 6, 0, 5.5, 0.4, this.Datasp_invTrazaOC_PE_nomart__GetValue, null);
            this.Datasp_invTrazaOC_PE_cantidad = NewText("Datasp_invTrazaOC_PE_cantidad", 11.5, 0, 1.8, 0.4, this.Datasp_invTrazaOC_PE_cantidad__GetValue, number);
            this.Text1 = NewText("Text1", 13.3, 0, 2, 0.4, this.Text1__GetValue, number);
            this.Text2 = NewText("Text2", 15.3, 0, 2.3, 0.4, this.Text2__GetValue, number);
            this.Text9 = NewText("Text9", 17.6, 0, 1.99, 0.4, this.Text9__GetValue, null);
            // Supplier totals, warehouse totals and the grand total.
            this.GroupFooterBand2 = NewBand<StiGroupFooterBand>("GroupFooterBand2", 0.6);
            this.Text14 = NewText("Text14", 6, 0, 5.5, 0.6, this.Text14__GetValue, null);
            this.Text18 = NewText("Text18", 11.5, 0, 1.8, 0.6, this.Text18__GetValue, number);
            this.Text19 = NewText("Text19", 13.3, 0, 2, 0.6, this.Text19__GetValue, number);
            this.Text20 = NewText("Text20", 15.3, 0, 2.3, 0.6, this.Text20__GetValue, number);
            this.Text18_Sum = new StiSumDecimalFunctionService();
            this.Text19_Sum = new StiSumDecimalFunctionService();
            this.Text20_Sum = new StiSumDecimalFunctionService();
            this.GroupFooterBand1 = NewBand<StiGroupFooterBand>("GroupFooterBand1", 0.6);
            this.Text13 = NewText("Text13", 6, 0, 5.5, 0.6, this.Text13__GetValue, null);
            this.Text15 = NewText("Text15", 11.5, 0, 1.8, 0.6, this.Text15__GetValue, number);
            this.Text16 = NewText("Text16", 13.3, 0, 2, 0.6, this.Text16__GetValue, number);
            this.Text17 = NewText("Text17", 15.3, 0, 2.3, 0.6, this.Text17__GetValue, number);
            this.Text15_Sum = new StiSumDecimalFunctionService();
            this.Text16_Sum = new StiSumDecimalFunctionService();
            this.Text17_Sum = new StiSumDecimalFunctionService();
            this.FooterBand1 = NewBand<StiFooterBand>("FooterBand1", 0.6);
            this.Text8 = NewText("Text8", 6, 0, 5.5, 0.6, this.Text8__GetValue, null);
            this.Text4 = NewText("Text4", 11.5, 0, 1.8, 0.6, this.Text4__GetValue, number);
            this.Text5 = NewText("Text5", 15.3, 0, 2.3, 0.6, this.Text5__GetValue, number);
            this.Text4_Sum = new StiSumDecimalFunctionService();
            this.Text5_Sum = new StiSumDecimalFunctionService();
            // Styles up to StyleData3; InitializeComponent2 sets StyleData3's look and adds the rest.
            this.StyleTitle1 = new StiStyle();
            this.StyleTitle1.Name = "Title1";
            this.StyleTitle2 = new StiStyle();
            this.StyleTitle2.Name = "Title2";
            this.StyleHeader1 = new StiStyle();
            this.StyleHeader1.Name = "Header1";
            this.StyleHeader2 = new StiStyle();
            this.StyleHeader2.Name = "Header2";
            this.StyleHeader3 = new StiStyle();
            this.StyleHeader3.Name = "Header3";
            this.StyleHeader4 = new StiStyle();
            this.StyleHeader4.Name = "Header4";
            this.StyleData1 = new StiStyle();
            this.StyleData1.Name = "Data1";
            this.StyleData2 = new StiStyle();
            this.StyleData2.Name = "Data2";
            this.StyleData3 = new StiStyle();
            this.StyleData3.AllowUseBorderSides = false;
            this.StyleData3.Name = "Data3";
            this.InitializeComponent2();
        }

        private static T NewBand<T>(string name, double height) where T : StiContainer, new()
        {
            T band = new T();
            band.Name = name;
            // Every band gets the same 19.59 cm width, so callers pass only a name and a height.
            band.ClientRectangle = new RectangleD(0, 0, 19.59, height);
            return band;
        }

        private static StiText NewText(string name, double x, double y, double width, double height, StiGetValueEventHandler getValue, StiFormatService format)
        {
            StiText text = new StiText();
            text.Name = name;
            text.ClientRectangle = new RectangleD(x, y, width, height);
            // An expression text takes its content from the GetValue handler attached on the next
            // line.
            text.Type = StiSystemTextType.Expression;
            text.GetValue += getValue;
            // A null format keeps the text's default. The number and date services are shared by
            // every text they are passed to.
            if (format != null) text.TextFormat = format;
            text.Border = new StiBorder();
            text.Brush = new StiSolidBrush(System.Drawing.Color.Transparent);
            text.TextBrush = new StiSolidBrush(System.Drawing.Color.Black);
            text.Font = new System.Drawing.Font("Arial", 8F);
            return text;
        }
        #endregion
    }
}
