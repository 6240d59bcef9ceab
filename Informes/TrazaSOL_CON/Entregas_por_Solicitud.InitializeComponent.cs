/*
 * Builds the Entregas por Solicitud report in code. InitializeComponent creates the six data
 * sources and sets the report defaults, with the date range running from January 1 of the current
 * year to today. It then lays out the landscape page, its bands and its texts through the two
 * helpers below, and each text gets its value handler and optional number or date format when it
 * is created.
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
        /// First half of the designer setup: report properties, the page, bands, texts and totals
        /// up to Text11, and the data sources, with every GetValue, GetTag and GetToolTip handler
        /// wired. InitializeComponent2 wires Text11, creates Text12 and the styles, then links
        /// everything to its parent, hooks the band events and registers the dictionary.
        /// </summary>
        private void InitializeComponent()
        {
            this.sp_Registro_Sel = new sp_Registro_SelDataSource();
            this.sp_invTrazaSOL_CON = new sp_invTrazaSOL_CONDataSource();
            this.conUnidadNegocio = new conUnidadNegocioDataSource();
            this.DatosUnidaddeNegocio = new DatosUnidaddeNegocioDataSource();
            this.ListaUsuarios = new ListaUsuariosDataSource();
            this.ListaArticulos = new ListaArticulosDataSource();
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
            this.Page1.PageWidth = 27.94;
            this.Page1.PageHeight = 21.59;
            this.Page1.Border = new StiBorder();
            this.Page1.Brush = new StiSolidBrush(System.Drawing.Color.Transparent);
            // Page header: company, date, title, subtitle and the column headings.
            this.PageHeaderBand1 = NewBand<StiPageHeaderBand>("PageHeaderBand1", 3.2);
            this.Text25 = NewText("Text25", 0, 0, 14, 0.8, this.Text25__GetValue, null);
            this.Text34 = NewText("Text34", 22, 0, 3.94, 0.4, this.Text34__GetValue, date);
            this.Text19 = NewText("Text19", 0, 0.8, 25.94, 0.8, this.Text19__GetValue, null);
            this.Text10 = NewText("Text10", 0, 1.6, 25.94, 0.8, this.Text10__GetValue, null);
            this.Text39 = NewText("Text39", 0, 2.4, 1.6, 0.8, this.Text39__GetValue, null);
            this.Text38 = NewText("Text38", 1.6, 2.4, 2, 0.8, this.Text38__GetValue, null);
            this.Text40 = NewText("Text40", 3.6, 2.4, 2.4, 0.8, this.Text40__GetValue, null);
            this.Text43 = NewText("Text43", 6, 2.4, 6, 0.8, this.Text43__GetValue, null);
            this.Text41 = NewText("Text41", 12, 2.4, 2.2, 0.8, this.Text41__GetValue, null);
            this.Text42 = NewText("Text42", 14.2, 2.4, 2.2, 0.8, this.Text42__GetValue, null);
            this.Text46 = NewText("Text46", 16.4, 2.4, 2.2, 0.8, this.Text46__GetValue, null);
            this.Text2 = NewText("Text2", 18.6, 2.4, 2, 0.8, this.Text2__GetValue, null);
            this.Text2.GetToolTip += new StiValueEventHandler(this.Text2__GetToolTip);
            this.Text4 = NewText("Text4", 20.6, 2.4, 2.8, 0.8, this.Text4__GetValue, null);
            this.Text13 = NewText("Text13", 23.4, 2.4, 2.54, 0.8, this.Text13__GetValue, null);
            this.PageFooterBand2 = NewBand<StiPageFooterBand>("PageFooterBand2", 0.6);
            this.Text5 = NewText("Text5", 20, 0, 5.94, 0.6, this.Text5__GetValue, null);
            // Group on the business unit.
            this.GroupHeaderBand1 = NewBand<StiGroupHeaderBand>("GroupHeaderBand1", 0.6);
            this.GroupHeaderBand1.GetValue += new StiValueEventHandler(this.GroupHeaderBand1__GetValue);
            this.Text17 = NewText("Text17", 0, 0, 4, 0.6, this.Text17__GetValue, null);
            this.Text8 = NewText("Text8", 4, 0, 12, 0.6, this.Text8__GetValue, null);
            // Detail rows: request line and the consumption that delivered it.
            this.Datasp_invTrazaOC_PE = NewBand<StiDataBand>("Datasp_invTrazaOC_PE", 0.4);
            this.Datasp_invTrazaOC_PE.DataSourceName = "sp_invTrazaSOL_CON";
            this.Datasp_invTrazaOC_PE_numOC = NewText("Datasp_invTrazaOC_PE_numOC", 0, 0, 1.6, 0.4, this.Datasp_invTrazaOC_PE_numOC__GetValue, null);
            this.Datasp_invTrazaOC_PE_numOC.GetTag += new StiValueEventHandler(this.Datasp_invTrazaOC_PE_numOC__GetTag);
            this.Datasp_invTrazaOC_PE_numOC.GetToolTip += new StiValueEventHandler(this.Datasp_invTrazaOC_PE_numOC__GetToolTip);
            this.Datasp_invTrazaOC_PE_numOC_Interaction = new StiInteraction();
            this.Datasp_invTrazaOC_PE_fecdoc = NewText("Datasp_invTrazaOC_PE_fecdoc", 1.6, 0, 2, 0.4, this.Datasp_invTrazaOC_PE_fecdoc__GetValue, date);
            this.Datasp_invTrazaOC_PE_codbus = NewText("Datasp_invTrazaOC_PE_codbus", 3.6, 0, 2.4, 0.4, this.Datasp_invTrazaOC_PE_codbus__GetValue, null);
            this.Datasp_invTrazaOC_PE_nomart = NewText("Datasp_invTrazaOC_PE_nomart", 6, 0, 6, 0.4, this.Datasp_invTrazaOC_PE_nomart__GetValue, null);
            this.Datasp_invTrazaOC_PE_numPE = NewText("Datasp_invTrazaOC_PE_numPE", 12, 0, 2.2, 0.4, this.Datasp_invTrazaOC_PE_numPE__GetValue, number);
            this.Datasp_invTrazaOC_PE_fecdocPE = NewText("Datasp_invTrazaOC_PE_fecdocPE", 14.2, 0, 2.2, 0.4, this.Datasp_invTrazaOC_PE_fecdocPE__GetValue, number);
            this.Datasp_invTrazaOC_PE_cantidadPE = NewText("Datasp_invTrazaOC_PE_cantidadPE", 16.4, 0, 2.2, 0.4, this.Datasp_invTrazaOC_PE_cantidadPE__GetValue, number);
            this.Datasp_invTrazaOC_PE_fecent = NewText("Datasp_invTrazaOC_PE_fecent", 18.6, 0, 2, 0.4, this.Datasp_invTrazaOC_PE_fecent__GetValue, null);
            this.Text6 = NewText("Text6", 20.6, 0, 2.8, 0.4, this.Text6__GetValue, null);
            this.Text14 = NewText("Text14", 0, 0, 1.6, 0.4, this.Text14__GetValue, null);
            this.Text14.GetTag += new StiValueEventHandler(this.Text14__GetTag);
            this.Text14.GetToolTip += new StiValueEventHandler(this.Text14__GetToolTip);
            this.Text14_Interaction = new StiInteraction();
            this.Text15 = NewText("Text15", 1.6, 0, 2, 0.4, this.Text15__GetValue, date);
            this.Text16 = NewText("Text16", 3.6, 0, 2.4, 0.4, this.Text16__GetValue, null);
            this.Text18 = NewText("Text18", 6, 0, 6, 0.4, this.Text18__GetValue, null);
            this.Text21 = NewText("Text21", 12, 0, 2.2, 0.4, this.Text21__GetValue, number);
            this.Text23 = NewText("Text23", 14.2, 0, 2.2, 0.4, this.Text23__GetValue, number);
            this.Text22 = NewText("Text22", 16.4, 0, 2.2, 0.4, this.Text22__GetValue, number);
            this.Text20 = NewText("Text20", 18.6, 0, 2, 0.4, this.Text20__GetValue, null);
            this.Text26 = NewText("Text26", 23.4, 0, 2.54, 0.4, this.Text26__GetValue, date);
            this.DataBand1 = NewBand<StiDataBand>("DataBand1", 0.4);
            // Business-unit totals and report totals.
            this.GroupFooterBand1 = NewBand<StiGroupFooterBand>("GroupFooterBand1", 0.6);
            this.Text63 = NewText("Text63", 6, 0, 6, 0.6, this.Text63__GetValue, null);
            this.Text1 = NewText("Text1", 12, 0, 2.2, 0.6, this.Text1__GetValue, number);
            this.Text3 = NewText("Text3", 14.2, 0, 2.2, 0.6, this.Text3__GetValue, number);
            this.Text7 = NewText("Text7", 16.4, 0, 2.2, 0.6, this.Text7__GetValue, number);
            this.Text1_Sum = new StiSumDecimalFunctionService();
            this.Text3_Sum = new StiSumDecimalFunctionService();
            this.Text7_Sum = new StiSumDecimalFunctionService();
            this.FooterBand2 = NewBand<StiFooterBand>("FooterBand2", 0.6);
            this.Text107 = NewText("Text107", 6, 0, 6, 0.6, this.Text107__GetValue, null);
            this.Text9 = NewText("Text9", 12, 0, 2.2, 0.6, this.Text9__GetValue, number);
            this.Text9_Sum = new StiSumDecimalFunctionService();
            // Text11 is wired and styled by InitializeComponent2, which also creates Text12.
            this.Text11 = new StiText();
            this.Text11.Name = "Text11";
            this.Text11.ClientRectangle = new RectangleD(14.2, 0, 2.2, 0.6);
            this.Text11_Sum = new StiSumDecimalFunctionService();
            this.Text12_Sum = new StiSumDecimalFunctionService();
            this.InitializeComponent2();
        }

        /// <summary>
        /// Every band gets the same 19.59 cm width placed at the origin, so callers supply only the
        /// name and the height.
        /// </summary>
        private static T NewBand<T>(string name, double height) where T : StiContainer, new()
        {
            T band = new T();
            band.Name = name;
            band.ClientRectangle = new RectangleD(0, 0, 19.59, height);
            return band;
        }

        private static StiText NewText(string name, double x, double y, double width, double height, StiGetValueEventHandler getValue, StiFormatService format)
        {
            StiText text = new StiText();
            text.Name = name;
            text.ClientRectangle = new RectangleD(x, y, width, height);
            text.Type = StiSystemTextType.Expression;
            text.GetValue += getValue;
            // A null format keeps the text's default format, which is what the headings and the
            // plain text columns pass.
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
