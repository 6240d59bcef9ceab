namespace Reports
{
    using System;
    using System.Data;
    using System.Drawing;
    using System.Drawing.Printing;
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Components;
    using Stimulsoft.Report.Components.TextFormats;
    using Stimulsoft.Report.Dictionary;
    using Stimulsoft.Report.Engine;
    using Stimulsoft.Report.Events;
    using Stimulsoft.Report.Print;

    /// <summary>
    /// Report setup: the three pages (Detalle, Resumen_Familia, Resumen_Sub_Familia, of which the
    /// page Conditions keep only the one resumen names), their bands, texts and totals, each
    /// wired to its handler, and the dictionary with its four data sources.
    /// </summary>
    public partial class Stock_Valorizado
    {
        /// <summary>
        /// ReportName is the name the viewer's double-click switch expects ("Stock Valorizado"
        /// opens the Auxiliar de Existencia for the article code in the tag). The band order on
        /// each page is the grouping order: the group headers, the data band, then the group
        /// footers from the innermost group out, then the footer. The empty bands exist for their
        /// events: the group keys, and the BeforePrint/AfterPrint handlers that keep the saldo
        /// sums.
        /// </summary>
        private void InitializeComponent()
        {
            this.sp_Registro_Sel = new Stock_Valorizado.sp_Registro_SelDataSource();
            this.sp_invStockValorizado = new Stock_Valorizado.sp_invStockValorizadoDataSource();
            this.invFamilia = new Stock_Valorizado.invFamiliaDataSource();
            this.invSubFamilia = new Stock_Valorizado.invSubFamiliaDataSource();
            this.NeedsCompiling = false;
            this.RutEmpresa = "11111111";
            this.fecini = new DateTime(DateTime.Today.Year, 1, 1);
            this.fecfin = DateTime.Today;
            this.resumen = 1;
            this.subtitulo = "";
            this.EngineVersion = StiEngineVersion.EngineV2;
            this.ReportAlias = "Stock Valorizado";
            this.ReportName = "Stock Valorizado";
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.ScriptLanguage = StiReportLanguageType.CSharp;
            // Detalle (resumen 1): one line per article.
            this.Detalle = new StiPage();
            this.Detalle.Name = "Detalle";
            this.Detalle.PageWidth = 27.9;
            this.Detalle.PageHeight = 21.6;
            this.Detalle.PaperSize = PaperKind.Letter;
            this.Detalle.Margins = new StiMargins(1, 1, 1, 1);
            this.Detalle.Border = new StiBorder(StiBorderSides.None, Color.Black, 2, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Detalle.Brush = new StiSolidBrush(Color.Transparent);
            this.Detalle.BeforePrint += new EventHandler(this.Detalle_Conditions);
            this.PageHeaderBand1 = new StiPageHeaderBand();
            this.PageHeaderBand1.ClientRectangle = new RectangleD(0, 0, 25.9, 4.0);
            this.PageHeaderBand1.Name = "PageHeaderBand1";
            this.PageHeaderBand1.Page = this.Detalle;
            this.PageHeaderBand1.Parent = this.Detalle;
            this.Text6 = new StiText();
            this.Text6.ClientRectangle = new RectangleD(0, 0.0, 8, 0.5);
            this.Text6.Name = "Text6";
            this.Text6.GetValue += new StiGetValueEventHandler(this.Text6__GetValue);
            this.Text6.Page = this.Detalle;
            this.Text6.Parent = this.PageHeaderBand1;
            this.Text3 = new StiText();
            this.Text3.ClientRectangle = new RectangleD(0, 0.5, 8, 0.5);
            this.Text3.Name = "Text3";
            this.Text3.GetValue += new StiGetValueEventHandler(this.Text3__GetValue);
            this.Text3.Page = this.Detalle;
            this.Text3.Parent = this.PageHeaderBand1;
            this.Text4 = new StiText();
            this.Text4.ClientRectangle = new RectangleD(0, 1.0, 8, 0.5);
            this.Text4.Name = "Text4";
            this.Text4.GetValue += new StiGetValueEventHandler(this.Text4__GetValue);
            this.Text4.Page = this.Detalle;
            this.Text4.Parent = this.PageHeaderBand1;
            this.Text5 = new StiText();
            this.Text5.ClientRectangle = new RectangleD(0, 1.5, 8, 0.5);
            this.Text5.Name = "Text5";
            this.Text5.GetValue += new StiGetValueEventHandler(this.Text5__GetValue);
            this.Text5.Page = this.Detalle;
            this.Text5.Parent = this.PageHeaderBand1;
            this.Text7 = new StiText();
            this.Text7.ClientRectangle = new RectangleD(0, 2.0, 8, 0.5);
            this.Text7.Name = "Text7";
            this.Text7.GetValue += new StiGetValueEventHandler(this.Text7__GetValue);
            this.Text7.Page = this.Detalle;
            this.Text7.Parent = this.PageHeaderBand1;
            this.Text19 = new StiText();
            this.Text19.ClientRectangle = new RectangleD(0, 2.5, 8, 0.5);
            this.Text19.Name = "Text19";
            this.Text19.GetValue += new StiGetValueEventHandler(this.Text19__GetValue);
            this.Text19.Page = this.Detalle;
            this.Text19.Parent = this.PageHeaderBand1;
            this.Text73 = new StiText();
            this.Text73.ClientRectangle = new RectangleD(19.9, 0, 2, 0.5);
            this.Text73.Name = "Text73";
            this.Text73.GetValue += new StiGetValueEventHandler(this.Text73__GetValue);
            this.Text73.Page = this.Detalle;
            this.Text73.Parent = this.PageHeaderBand1;
            this.Text29 = new StiText();
            this.Text29.ClientRectangle = new RectangleD(21.9, 0, 4, 0.5);
            this.Text29.Name = "Text29";
            this.Text29.TextFormat = new StiDateFormatService("dd/MM/yyyy", " ");
            this.Text29.GetValue += new StiGetValueEventHandler(this.Text29__GetValue);
            this.Text29.Page = this.Detalle;
            this.Text29.Parent = this.PageHeaderBand1;
            this.Text2 = new StiText();
            this.Text2.ClientRectangle = new RectangleD(19.9, 0.5, 2, 0.5);
            this.Text2.Name = "Text2";
            this.Text2.GetValue += new StiGetValueEventHandler(this.Text2__GetValue);
            this.Text2.Page = this.Detalle;
            this.Text2.Parent = this.PageHeaderBand1;
            this.Text30 = new StiText();
            this.Text30.ClientRectangle = new RectangleD(21.9, 0.5, 4, 0.5);
            this.Text30.Name = "Text30";
            this.Text30.TextFormat = new StiDateFormatService("HH:mm:ss", " ");
            this.Text30.GetValue += new StiGetValueEventHandler(this.Text30__GetValue);
            this.Text30.Page = this.Detalle;
            this.Text30.Parent = this.PageHeaderBand1;
            this.Text1 = new StiText();
            this.Text1.ClientRectangle = new RectangleD(8, 0.6, 10, 0.8);
            this.Text1.Name = "Text1";
            this.Text1.HorAlignment = StiTextHorAlignment.Center;
            this.Text1.GetValue += new StiGetValueEventHandler(this.Text1__GetValue);
            this.Text1.Page = this.Detalle;
            this.Text1.Parent = this.PageHeaderBand1;
            this.Text78 = new StiText();
            this.Text78.ClientRectangle = new RectangleD(8, 1.5, 10, 1.2);
            this.Text78.Name = "Text78";
            this.Text78.HorAlignment = StiTextHorAlignment.Center;
            this.Text78.GetValue += new StiGetValueEventHandler(this.Text78__GetValue);
            this.Text78.Page = this.Detalle;
            this.Text78.Parent = this.PageHeaderBand1;
            this.Text10 = new StiText();
            this.Text10.ClientRectangle = new RectangleD(0, 3.2, 3, 0.8);
            this.Text10.Name = "Text10";
            this.Text10.HorAlignment = StiTextHorAlignment.Center;
            this.Text10.GetValue += new StiGetValueEventHandler(this.Text10__GetValue);
            this.Text10.Page = this.Detalle;
            this.Text10.Parent = this.PageHeaderBand1;
            this.Text12 = new StiText();
            this.Text12.ClientRectangle = new RectangleD(3, 3.2, 8, 0.8);
            this.Text12.Name = "Text12";
            this.Text12.HorAlignment = StiTextHorAlignment.Center;
            this.Text12.GetValue += new StiGetValueEventHandler(this.Text12__GetValue);
            this.Text12.Page = this.Detalle;
            this.Text12.Parent = this.PageHeaderBand1;
            this.Text18 = new StiText();
            this.Text18.ClientRectangle = new RectangleD(11, 3.2, 2.5, 0.8);
            this.Text18.Name = "Text18";
            this.Text18.HorAlignment = StiTextHorAlignment.Center;
            this.Text18.GetValue += new StiGetValueEventHandler(this.Text18__GetValue);
            this.Text18.Page = this.Detalle;
            this.Text18.Parent = this.PageHeaderBand1;
            this.Text14 = new StiText();
            this.Text14.ClientRectangle = new RectangleD(13.5, 3.2, 2.5, 0.8);
            this.Text14.Name = "Text14";
            this.Text14.HorAlignment = StiTextHorAlignment.Center;
            this.Text14.GetValue += new StiGetValueEventHandler(this.Text14__GetValue);
            this.Text14.Page = this.Detalle;
            this.Text14.Parent = this.PageHeaderBand1;
            this.Text20 = new StiText();
            this.Text20.ClientRectangle = new RectangleD(16, 3.2, 2.5, 0.8);
            this.Text20.Name = "Text20";
            this.Text20.HorAlignment = StiTextHorAlignment.Center;
            this.Text20.GetValue += new StiGetValueEventHandler(this.Text20__GetValue);
            this.Text20.Page = this.Detalle;
            this.Text20.Parent = this.PageHeaderBand1;
            this.Text17 = new StiText();
            this.Text17.ClientRectangle = new RectangleD(18.5, 3.2, 2.5, 0.8);
            this.Text17.Name = "Text17";
            this.Text17.HorAlignment = StiTextHorAlignment.Center;
            this.Text17.GetValue += new StiGetValueEventHandler(this.Text17__GetValue);
            this.Text17.Page = this.Detalle;
            this.Text17.Parent = this.PageHeaderBand1;
            this.Text8 = new StiText();
            this.Text8.ClientRectangle = new RectangleD(21, 3.2, 2.4, 0.8);
            this.Text8.Name = "Text8";
            this.Text8.HorAlignment = StiTextHorAlignment.Center;
            this.Text8.GetValue += new StiGetValueEventHandler(this.Text8__GetValue);
            this.Text8.Page = this.Detalle;
            this.Text8.Parent = this.PageHeaderBand1;
            this.Text16 = new StiText();
            this.Text16.ClientRectangle = new RectangleD(23.4, 3.2, 2.5, 0.8);
            this.Text16.Name = "Text16";
            this.Text16.HorAlignment = StiTextHorAlignment.Center;
            this.Text16.GetValue += new StiGetValueEventHandler(this.Text16__GetValue);
            this.Text16.Page = this.Detalle;
            this.Text16.Parent = this.PageHeaderBand1;
            this.PageFooterBand1 = new StiPageFooterBand();
            this.PageFooterBand1.ClientRectangle = new RectangleD(0, 18.9, 25.9, 0.6);
            this.PageFooterBand1.Name = "PageFooterBand1";
            this.PageFooterBand1.Page = this.Detalle;
            this.PageFooterBand1.Parent = this.Detalle;
            this.Text84 = new StiText();
            this.Text84.ClientRectangle = new RectangleD(19.9, 0, 6, 0.6);
            this.Text84.Name = "Text84";
            this.Text84.HorAlignment = StiTextHorAlignment.Right;
            this.Text84.GetValue += new StiGetValueEventHandler(this.Text84__GetValue);
            this.Text84.Page = this.Detalle;
            this.Text84.Parent = this.PageFooterBand1;
            this.GroupHeaderBand1 = new StiGroupHeaderBand();
            this.GroupHeaderBand1.ClientRectangle = new RectangleD(0, 4.4, 25.9, 0);
            this.GroupHeaderBand1.Name = "GroupHeaderBand1";
            this.GroupHeaderBand1.GetValue += new StiValueEventHandler(this.GroupHeaderBand1__GetValue);
            this.GroupHeaderBand1.Page = this.Detalle;
            this.GroupHeaderBand1.Parent = this.Detalle;
            this.Datasp_invAuxiliar_Existencia = new StiDataBand();
            this.Datasp_invAuxiliar_Existencia.ClientRectangle = new RectangleD(0, 4.6, 25.9, 0);
            this.Datasp_invAuxiliar_Existencia.Name = "Datasp_invAuxiliar_Existencia";
            this.Datasp_invAuxiliar_Existencia.DataSourceName = "sp_invStockValorizado";
            this.Datasp_invAuxiliar_Existencia.Page = this.Detalle;
            this.Datasp_invAuxiliar_Existencia.Parent = this.Detalle;
            this.GroupFooterBand1 = new StiGroupFooterBand();
            this.GroupFooterBand1.ClientRectangle = new RectangleD(0, 4.8, 25.9, 0.5);
            this.GroupFooterBand1.Name = "GroupFooterBand1";
            this.GroupFooterBand1.Page = this.Detalle;
            this.GroupFooterBand1.Parent = this.Detalle;
            this.Text11 = new StiText();
            this.Text11.ClientRectangle = new RectangleD(0, 0, 3, 0.5);
            this.Text11.Name = "Text11";
            this.Text11.GetValue += new StiGetValueEventHandler(this.Text11__GetValue);
            this.Text11.GetTag += new StiValueEventHandler(this.Text11__GetTag);
            this.Text11.GetToolTip += new StiValueEventHandler(this.Text11__GetToolTip);
            this.Text11_Interaction = new StiInteraction();
            this.Text11_Interaction.DrillDownEnabled = true;
            this.Text11.Interaction = this.Text11_Interaction;
            this.Text11.Page = this.Detalle;
            this.Text11.Parent = this.GroupFooterBand1;
            this.Text13 = new StiText();
            this.Text13.ClientRectangle = new RectangleD(3, 0, 8, 0.5);
            this.Text13.Name = "Text13";
            this.Text13.GetValue += new StiGetValueEventHandler(this.Text13__GetValue);
            this.Text13.GetTag += new StiValueEventHandler(this.Text13__GetTag);
            this.Text13.GetToolTip += new StiValueEventHandler(this.Text13__GetToolTip);
            this.Text13.Page = this.Detalle;
            this.Text13.Parent = this.GroupFooterBand1;
            this.Text9 = new StiText();
            this.Text9.ClientRectangle = new RectangleD(11, 0, 2.5, 0.5);
            this.Text9.Name = "Text9";
            this.Text9.HorAlignment = StiTextHorAlignment.Right;
            this.Text9.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text9.GetValue += new StiGetValueEventHandler(this.Text9__GetValue);
            this.Text9.Page = this.Detalle;
            this.Text9.Parent = this.GroupFooterBand1;
            this.Text15 = new StiText();
            this.Text15.ClientRectangle = new RectangleD(13.5, 0, 2.5, 0.5);
            this.Text15.Name = "Text15";
            this.Text15.HorAlignment = StiTextHorAlignment.Right;
            this.Text15.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text15.GetValue += new StiGetValueEventHandler(this.Text15__GetValue);
            this.Text15.Page = this.Detalle;
            this.Text15.Parent = this.GroupFooterBand1;
            this.Text21 = new StiText();
            this.Text21.ClientRectangle = new RectangleD(16, 0, 2.5, 0.5);
            this.Text21.Name = "Text21";
            this.Text21.HorAlignment = StiTextHorAlignment.Right;
            this.Text21.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text21.GetValue += new StiGetValueEventHandler(this.Text21__GetValue);
            this.Text21.Page = this.Detalle;
            this.Text21.Parent = this.GroupFooterBand1;
            this.Text22 = new StiText();
            this.Text22.ClientRectangle = new RectangleD(18.5, 0, 2.5, 0.5);
            this.Text22.Name = "Text22";
            this.Text22.HorAlignment = StiTextHorAlignment.Right;
            this.Text22.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text22.GetValue += new StiGetValueEventHandler(this.Text22__GetValue);
            this.Text22.Page = this.Detalle;
            this.Text22.Parent = this.GroupFooterBand1;
            this.Text23 = new StiText();
            this.Text23.ClientRectangle = new RectangleD(21, 0, 2.4, 0.5);
            this.Text23.Name = "Text23";
            this.Text23.HorAlignment = StiTextHorAlignment.Right;
            this.Text23.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text23.GetValue += new StiGetValueEventHandler(this.Text23__GetValue);
            this.Text23.Page = this.Detalle;
            this.Text23.Parent = this.GroupFooterBand1;
            this.Text90 = new StiText();
            this.Text90.ClientRectangle = new RectangleD(23.4, 0, 2.5, 0.5);
            this.Text90.Name = "Text90";
            this.Text90.HorAlignment = StiTextHorAlignment.Right;
            this.Text90.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text90.GetValue += new StiGetValueEventHandler(this.Text90__GetValue);
            this.Text90.Page = this.Detalle;
            this.Text90.Parent = this.GroupFooterBand1;
            this.FooterBand1 = new StiFooterBand();
            this.FooterBand1.ClientRectangle = new RectangleD(0, 5.5, 25.9, 0.6);
            this.FooterBand1.Name = "FooterBand1";
            this.FooterBand1.Page = this.Detalle;
            this.FooterBand1.Parent = this.Detalle;
            this.Text26 = new StiText();
            this.Text26.ClientRectangle = new RectangleD(3, 0, 8, 0.6);
            this.Text26.Name = "Text26";
            this.Text26.GetValue += new StiGetValueEventHandler(this.Text26__GetValue);
            this.Text26_Interaction = new StiInteraction();
            this.Text26_Interaction.DrillDownEnabled = true;
            this.Text26.Interaction = this.Text26_Interaction;
            this.Text26.Page = this.Detalle;
            this.Text26.Parent = this.FooterBand1;
            this.Text25 = new StiText();
            this.Text25.ClientRectangle = new RectangleD(13.5, 0, 2.5, 0.6);
            this.Text25.Name = "Text25";
            this.Text25.HorAlignment = StiTextHorAlignment.Right;
            this.Text25.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text25.GetValue += new StiGetValueEventHandler(this.Text25__GetValue);
            this.Text25.Page = this.Detalle;
            this.Text25.Parent = this.FooterBand1;
            this.Text27 = new StiText();
            this.Text27.ClientRectangle = new RectangleD(16, 0, 2.5, 0.6);
            this.Text27.Name = "Text27";
            this.Text27.HorAlignment = StiTextHorAlignment.Right;
            this.Text27.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text27.GetValue += new StiGetValueEventHandler(this.Text27__GetValue);
            this.Text27.Page = this.Detalle;
            this.Text27.Parent = this.FooterBand1;
            this.Text28 = new StiText();
            this.Text28.ClientRectangle = new RectangleD(18.5, 0, 2.5, 0.6);
            this.Text28.Name = "Text28";
            this.Text28.HorAlignment = StiTextHorAlignment.Right;
            this.Text28.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text28.GetValue += new StiGetValueEventHandler(this.Text28__GetValue);
            this.Text28.Page = this.Detalle;
            this.Text28.Parent = this.FooterBand1;
            this.Text32 = new StiText();
            this.Text32.ClientRectangle = new RectangleD(23.4, 0, 2.5, 0.6);
            this.Text32.Name = "Text32";
            this.Text32.HorAlignment = StiTextHorAlignment.Right;
            this.Text32.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text32.GetValue += new StiGetValueEventHandler(this.Text32__GetValue);
            this.Text32.Page = this.Detalle;
            this.Text32.Parent = this.FooterBand1;
            this.Detalle_Watermark = new StiWatermark();
            this.Detalle.Watermark = this.Detalle_Watermark;
            // Resumen_Familia (resumen 2): one line per family.
            this.Resumen_Familia = new StiPage();
            this.Resumen_Familia.Name = "Resumen Familia";
            this.Resumen_Familia.PageWidth = 27.9;
            this.Resumen_Familia.PageHeight = 21.6;
            this.Resumen_Familia.PaperSize = PaperKind.Letter;
            this.Resumen_Familia.Margins = new StiMargins(1, 1, 1, 1);
            this.Resumen_Familia.Border = new StiBorder(StiBorderSides.None, Color.Black, 2, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Resumen_Familia.Brush = new StiSolidBrush(Color.Transparent);
            this.Resumen_Familia.GetTag += new StiValueEventHandler(this.Resumen_Familia__GetTag);
            this.Resumen_Familia.GetToolTip += new StiValueEventHandler(this.Resumen_Familia__GetToolTip);
            this.Resumen_Familia.BeforePrint += new EventHandler(this.Resumen_Familia_Conditions);
            this.PageHeaderBand2 = new StiPageHeaderBand();
            this.PageHeaderBand2.ClientRectangle = new RectangleD(0, 0, 25.9, 4.0);
            this.PageHeaderBand2.Name = "PageHeaderBand2";
            this.PageHeaderBand2.Page = this.Resumen_Familia;
            this.PageHeaderBand2.Parent = this.Resumen_Familia;
            this.Text33 = new StiText();
            this.Text33.ClientRectangle = new RectangleD(0, 0.0, 8, 0.5);
            this.Text33.Name = "Text33";
            this.Text33.GetValue += new StiGetValueEventHandler(this.Text33__GetValue);
            this.Text33.Page = this.Resumen_Familia;
            this.Text33.Parent = this.PageHeaderBand2;
            this.Text36 = new StiText();
            this.Text36.ClientRectangle = new RectangleD(0, 0.5, 8, 0.5);
            this.Text36.Name = "Text36";
            this.Text36.GetValue += new StiGetValueEventHandler(this.Text36__GetValue);
            this.Text36.Page = this.Resumen_Familia;
            this.Text36.Parent = this.PageHeaderBand2;
            this.Text37 = new StiText();
            this.Text37.ClientRectangle = new RectangleD(0, 1.0, 8, 0.5);
            this.Text37.Name = "Text37";
            this.Text37.GetValue += new StiGetValueEventHandler(this.Text37__GetValue);
            this.Text37.Page = this.Resumen_Familia;
            this.Text37.Parent = this.PageHeaderBand2;
            this.Text38 = new StiText();
            this.Text38.ClientRectangle = new RectangleD(0, 1.5, 8, 0.5);
            this.Text38.Name = "Text38";
            this.Text38.GetValue += new StiGetValueEventHandler(this.Text38__GetValue);
            this.Text38.Page = this.Resumen_Familia;
            this.Text38.Parent = this.PageHeaderBand2;
            this.Text39 = new StiText();
            this.Text39.ClientRectangle = new RectangleD(0, 2.0, 8, 0.5);
            this.Text39.Name = "Text39";
            this.Text39.GetValue += new StiGetValueEventHandler(this.Text39__GetValue);
            this.Text39.Page = this.Resumen_Familia;
            this.Text39.Parent = this.PageHeaderBand2;
            this.Text40 = new StiText();
            this.Text40.ClientRectangle = new RectangleD(0, 2.5, 8, 0.5);
            this.Text40.Name = "Text40";
            this.Text40.GetValue += new StiGetValueEventHandler(this.Text40__GetValue);
            this.Text40.Page = this.Resumen_Familia;
            this.Text40.Parent = this.PageHeaderBand2;
            this.Text34 = new StiText();
            this.Text34.ClientRectangle = new RectangleD(19.9, 0, 2, 0.5);
            this.Text34.Name = "Text34";
            this.Text34.GetValue += new StiGetValueEventHandler(this.Text34__GetValue);
            this.Text34.Page = this.Resumen_Familia;
            this.Text34.Parent = this.PageHeaderBand2;
            this.Text41 = new StiText();
            this.Text41.ClientRectangle = new RectangleD(21.9, 0, 4, 0.5);
            this.Text41.Name = "Text41";
            this.Text41.TextFormat = new StiDateFormatService("dd/MM/yyyy", " ");
            this.Text41.GetValue += new StiGetValueEventHandler(this.Text41__GetValue);
            this.Text41.Page = this.Resumen_Familia;
            this.Text41.Parent = this.PageHeaderBand2;
            this.Text35 = new StiText();
            this.Text35.ClientRectangle = new RectangleD(19.9, 0.5, 2, 0.5);
            this.Text35.Name = "Text35";
            this.Text35.GetValue += new StiGetValueEventHandler(this.Text35__GetValue);
            this.Text35.Page = this.Resumen_Familia;
            this.Text35.Parent = this.PageHeaderBand2;
            this.Text42 = new StiText();
            this.Text42.ClientRectangle = new RectangleD(21.9, 0.5, 4, 0.5);
            this.Text42.Name = "Text42";
            this.Text42.TextFormat = new StiDateFormatService("HH:mm:ss", " ");
            this.Text42.GetValue += new StiGetValueEventHandler(this.Text42__GetValue);
            this.Text42.Page = this.Resumen_Familia;
            this.Text42.Parent = this.PageHeaderBand2;
            this.Text31 = new StiText();
            this.Text31.ClientRectangle = new RectangleD(8, 0.6, 10, 0.8);
            this.Text31.Name = "Text31";
            this.Text31.HorAlignment = StiTextHorAlignment.Center;
            this.Text31.GetValue += new StiGetValueEventHandler(this.Text31__GetValue);
            this.Text31.Page = this.Resumen_Familia;
            this.Text31.Parent = this.PageHeaderBand2;
            this.Text58 = new StiText();
            this.Text58.ClientRectangle = new RectangleD(8, 1.5, 10, 1.2);
            this.Text58.Name = "Text58";
            this.Text58.HorAlignment = StiTextHorAlignment.Center;
            this.Text58.GetValue += new StiGetValueEventHandler(this.Text58__GetValue);
            this.Text58.Page = this.Resumen_Familia;
            this.Text58.Parent = this.PageHeaderBand2;
            this.Text43 = new StiText();
            this.Text43.ClientRectangle = new RectangleD(0, 3.2, 3, 0.8);
            this.Text43.Name = "Text43";
            this.Text43.HorAlignment = StiTextHorAlignment.Center;
            this.Text43.GetValue += new StiGetValueEventHandler(this.Text43__GetValue);
            this.Text43.Page = this.Resumen_Familia;
            this.Text43.Parent = this.PageHeaderBand2;
            this.Text44 = new StiText();
            this.Text44.ClientRectangle = new RectangleD(3, 3.2, 8, 0.8);
            this.Text44.Name = "Text44";
            this.Text44.HorAlignment = StiTextHorAlignment.Center;
            this.Text44.GetValue += new StiGetValueEventHandler(this.Text44__GetValue);
            this.Text44.Page = this.Resumen_Familia;
            this.Text44.Parent = this.PageHeaderBand2;
            this.Text47 = new StiText();
            this.Text47.ClientRectangle = new RectangleD(11, 3.2, 2.5, 0.8);
            this.Text47.Name = "Text47";
            this.Text47.HorAlignment = StiTextHorAlignment.Center;
            this.Text47.GetValue += new StiGetValueEventHandler(this.Text47__GetValue);
            this.Text47.Page = this.Resumen_Familia;
            this.Text47.Parent = this.PageHeaderBand2;
            this.Text49 = new StiText();
            this.Text49.ClientRectangle = new RectangleD(13.5, 3.2, 2.5, 0.8);
            this.Text49.Name = "Text49";
            this.Text49.HorAlignment = StiTextHorAlignment.Center;
            this.Text49.GetValue += new StiGetValueEventHandler(this.Text49__GetValue);
            this.Text49.Page = this.Resumen_Familia;
            this.Text49.Parent = this.PageHeaderBand2;
            this.Text50 = new StiText();
            this.Text50.ClientRectangle = new RectangleD(16, 3.2, 2.5, 0.8);
            this.Text50.Name = "Text50";
            this.Text50.HorAlignment = StiTextHorAlignment.Center;
            this.Text50.GetValue += new StiGetValueEventHandler(this.Text50__GetValue);
            this.Text50.Page = this.Resumen_Familia;
            this.Text50.Parent = this.PageHeaderBand2;
            this.Text46 = new StiText();
            this.Text46.ClientRectangle = new RectangleD(18.5, 3.2, 2.5, 0.8);
            this.Text46.Name = "Text46";
            this.Text46.HorAlignment = StiTextHorAlignment.Center;
            this.Text46.GetValue += new StiGetValueEventHandler(this.Text46__GetValue);
            this.Text46.Page = this.Resumen_Familia;
            this.Text46.Parent = this.PageHeaderBand2;
            this.Text48 = new StiText();
            this.Text48.ClientRectangle = new RectangleD(23.4, 3.2, 2.5, 0.8);
            this.Text48.Name = "Text48";
            this.Text48.HorAlignment = StiTextHorAlignment.Center;
            this.Text48.GetValue += new StiGetValueEventHandler(this.Text48__GetValue);
            this.Text48.Page = this.Resumen_Familia;
            this.Text48.Parent = this.PageHeaderBand2;
            this.PageFooterBand2 = new StiPageFooterBand();
            this.PageFooterBand2.ClientRectangle = new RectangleD(0, 18.9, 25.9, 0.6);
            this.PageFooterBand2.Name = "PageFooterBand2";
            this.PageFooterBand2.Page = this.Resumen_Familia;
            this.PageFooterBand2.Parent = this.Resumen_Familia;
            this.Text85 = new StiText();
            this.Text85.ClientRectangle = new RectangleD(19.9, 0, 6, 0.6);
            this.Text85.Name = "Text85";
            this.Text85.HorAlignment = StiTextHorAlignment.Right;
            this.Text85.GetValue += new StiGetValueEventHandler(this.Text85__GetValue);
            this.Text85.Page = this.Resumen_Familia;
            this.Text85.Parent = this.PageFooterBand2;
            this.GroupHeaderBand3 = new StiGroupHeaderBand();
            this.GroupHeaderBand3.ClientRectangle = new RectangleD(0, 4.4, 25.9, 0);
            this.GroupHeaderBand3.Name = "GroupHeaderBand3";
            this.GroupHeaderBand3.GetValue += new StiValueEventHandler(this.GroupHeaderBand3__GetValue);
            this.GroupHeaderBand3.BeforePrint += new EventHandler(this.GroupHeaderBand3_BeforePrint);
            this.GroupHeaderBand3.Page = this.Resumen_Familia;
            this.GroupHeaderBand3.Parent = this.Resumen_Familia;
            this.GroupHeaderBand6 = new StiGroupHeaderBand();
            this.GroupHeaderBand6.ClientRectangle = new RectangleD(0, 4.5, 25.9, 0);
            this.GroupHeaderBand6.Name = "GroupHeaderBand6";
            this.GroupHeaderBand6.GetValue += new StiValueEventHandler(this.GroupHeaderBand6__GetValue);
            this.GroupHeaderBand6.Page = this.Resumen_Familia;
            this.GroupHeaderBand6.Parent = this.Resumen_Familia;
            this.DataBand1 = new StiDataBand();
            this.DataBand1.ClientRectangle = new RectangleD(0, 4.6, 25.9, 0);
            this.DataBand1.Name = "DataBand1";
            this.DataBand1.DataSourceName = "sp_invStockValorizado";
            this.DataBand1.Page = this.Resumen_Familia;
            this.DataBand1.Parent = this.Resumen_Familia;
            this.GroupFooterBand6 = new StiGroupFooterBand();
            this.GroupFooterBand6.ClientRectangle = new RectangleD(0, 4.7, 25.9, 0);
            this.GroupFooterBand6.Name = "GroupFooterBand6";
            this.GroupFooterBand6.AfterPrint += new EventHandler(this.GroupFooterBand6_AfterPrint);
            this.GroupFooterBand6.Page = this.Resumen_Familia;
            this.GroupFooterBand6.Parent = this.Resumen_Familia;
            this.GroupFooterBand5 = new StiGroupFooterBand();
            this.GroupFooterBand5.ClientRectangle = new RectangleD(0, 4.8, 25.9, 0.5);
            this.GroupFooterBand5.Name = "GroupFooterBand5";
            this.GroupFooterBand5.Page = this.Resumen_Familia;
            this.GroupFooterBand5.Parent = this.Resumen_Familia;
            this.Text65 = new StiText();
            this.Text65.ClientRectangle = new RectangleD(0, 0, 3, 0.5);
            this.Text65.Name = "Text65";
            this.Text65.GetValue += new StiGetValueEventHandler(this.Text65__GetValue);
            this.Text65.GetTag += new StiValueEventHandler(this.Text65__GetTag);
            this.Text65.GetToolTip += new StiValueEventHandler(this.Text65__GetToolTip);
            this.Text65.Page = this.Resumen_Familia;
            this.Text65.Parent = this.GroupFooterBand5;
            this.Text64 = new StiText();
            this.Text64.ClientRectangle = new RectangleD(3, 0, 8, 0.5);
            this.Text64.Name = "Text64";
            this.Text64.GetValue += new StiGetValueEventHandler(this.Text64__GetValue);
            this.Text64.GetTag += new StiValueEventHandler(this.Text64__GetTag);
            this.Text64.GetToolTip += new StiValueEventHandler(this.Text64__GetToolTip);
            this.Text64.Page = this.Resumen_Familia;
            this.Text64.Parent = this.GroupFooterBand5;
            this.Text51 = new StiText();
            this.Text51.ClientRectangle = new RectangleD(11, 0, 2.5, 0.5);
            this.Text51.Name = "Text51";
            this.Text51.HorAlignment = StiTextHorAlignment.Right;
            this.Text51.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text51.GetValue += new StiGetValueEventHandler(this.Text51__GetValue);
            this.Text51.Page = this.Resumen_Familia;
            this.Text51.Parent = this.GroupFooterBand5;
            this.Text54 = new StiText();
            this.Text54.ClientRectangle = new RectangleD(13.5, 0, 2.5, 0.5);
            this.Text54.Name = "Text54";
            this.Text54.HorAlignment = StiTextHorAlignment.Right;
            this.Text54.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text54.GetValue += new StiGetValueEventHandler(this.Text54__GetValue);
            this.Text54.Page = this.Resumen_Familia;
            this.Text54.Parent = this.GroupFooterBand5;
            this.Text55 = new StiText();
            this.Text55.ClientRectangle = new RectangleD(16, 0, 2.5, 0.5);
            this.Text55.Name = "Text55";
            this.Text55.HorAlignment = StiTextHorAlignment.Right;
            this.Text55.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text55.GetValue += new StiGetValueEventHandler(this.Text55__GetValue);
            this.Text55.Page = this.Resumen_Familia;
            this.Text55.Parent = this.GroupFooterBand5;
            this.Text56 = new StiText();
            this.Text56.ClientRectangle = new RectangleD(18.5, 0, 2.5, 0.5);
            this.Text56.Name = "Text56";
            this.Text56.HorAlignment = StiTextHorAlignment.Right;
            this.Text56.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text56.GetValue += new StiGetValueEventHandler(this.Text56__GetValue);
            this.Text56.Page = this.Resumen_Familia;
            this.Text56.Parent = this.GroupFooterBand5;
            this.Text63 = new StiText();
            this.Text63.ClientRectangle = new RectangleD(23.4, 0, 2.5, 0.5);
            this.Text63.Name = "Text63";
            this.Text63.HorAlignment = StiTextHorAlignment.Right;
            this.Text63.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text63.GetValue += new StiGetValueEventHandler(this.Text63__GetValue);
            this.Text63.Page = this.Resumen_Familia;
            this.Text63.Parent = this.GroupFooterBand5;
            this.FooterBand2 = new StiFooterBand();
            this.FooterBand2.ClientRectangle = new RectangleD(0, 5.5, 25.9, 0.6);
            this.FooterBand2.Name = "FooterBand2";
            this.FooterBand2.Page = this.Resumen_Familia;
            this.FooterBand2.Parent = this.Resumen_Familia;
            this.Text59 = new StiText();
            this.Text59.ClientRectangle = new RectangleD(3, 0, 8, 0.6);
            this.Text59.Name = "Text59";
            this.Text59.GetValue += new StiGetValueEventHandler(this.Text59__GetValue);
            this.Text59_Interaction = new StiInteraction();
            this.Text59_Interaction.DrillDownEnabled = true;
            this.Text59.Interaction = this.Text59_Interaction;
            this.Text59.Page = this.Resumen_Familia;
            this.Text59.Parent = this.FooterBand2;
            this.Text60 = new StiText();
            this.Text60.ClientRectangle = new RectangleD(13.5, 0, 2.5, 0.6);
            this.Text60.Name = "Text60";
            this.Text60.HorAlignment = StiTextHorAlignment.Right;
            this.Text60.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text60.GetValue += new StiGetValueEventHandler(this.Text60__GetValue);
            this.Text60.Page = this.Resumen_Familia;
            this.Text60.Parent = this.FooterBand2;
            this.Text61 = new StiText();
            this.Text61.ClientRectangle = new RectangleD(16, 0, 2.5, 0.6);
            this.Text61.Name = "Text61";
            this.Text61.HorAlignment = StiTextHorAlignment.Right;
            this.Text61.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text61.GetValue += new StiGetValueEventHandler(this.Text61__GetValue);
            this.Text61.Page = this.Resumen_Familia;
            this.Text61.Parent = this.FooterBand2;
            this.Text62 = new StiText();
            this.Text62.ClientRectangle = new RectangleD(18.5, 0, 2.5, 0.6);
            this.Text62.Name = "Text62";
            this.Text62.HorAlignment = StiTextHorAlignment.Right;
            this.Text62.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text62.GetValue += new StiGetValueEventHandler(this.Text62__GetValue);
            this.Text62.Page = this.Resumen_Familia;
            this.Text62.Parent = this.FooterBand2;
            this.Text45 = new StiText();
            this.Text45.ClientRectangle = new RectangleD(23.4, 0, 2.5, 0.6);
            this.Text45.Name = "Text45";
            this.Text45.HorAlignment = StiTextHorAlignment.Right;
            this.Text45.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text45.GetValue += new StiGetValueEventHandler(this.Text45__GetValue);
            this.Text45.Page = this.Resumen_Familia;
            this.Text45.Parent = this.FooterBand2;
            this.Resumen_Familia_Watermark = new StiWatermark();
            this.Resumen_Familia.Watermark = this.Resumen_Familia_Watermark;
            // Resumen_Sub_Familia (resumen 3): one line per subfamily, with family totals.
            this.Resumen_Sub_Familia = new StiPage();
            this.Resumen_Sub_Familia.Name = "Resumen Sub Familia";
            this.Resumen_Sub_Familia.PageWidth = 27.9;
            this.Resumen_Sub_Familia.PageHeight = 21.6;
            this.Resumen_Sub_Familia.PaperSize = PaperKind.Letter;
            this.Resumen_Sub_Familia.Margins = new StiMargins(1, 1, 1, 1);
            this.Resumen_Sub_Familia.Border = new StiBorder(StiBorderSides.None, Color.Black, 2, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false);
            this.Resumen_Sub_Familia.Brush = new StiSolidBrush(Color.Transparent);
            this.Resumen_Sub_Familia.BeforePrint += new EventHandler(this.Resumen_Sub_Familia_Conditions);
            this.PageHeaderBand3 = new StiPageHeaderBand();
            this.PageHeaderBand3.ClientRectangle = new RectangleD(0, 0, 25.9, 4.0);
            this.PageHeaderBand3.Name = "PageHeaderBand3";
            this.PageHeaderBand3.Page = this.Resumen_Sub_Familia;
            this.PageHeaderBand3.Parent = this.Resumen_Sub_Familia;
            this.Text53 = new StiText();
            this.Text53.ClientRectangle = new RectangleD(0, 0.0, 8, 0.5);
            this.Text53.Name = "Text53";
            this.Text53.GetValue += new StiGetValueEventHandler(this.Text53__GetValue);
            this.Text53.Page = this.Resumen_Sub_Familia;
            this.Text53.Parent = this.PageHeaderBand3;
            this.Text68 = new StiText();
            this.Text68.ClientRectangle = new RectangleD(0, 0.5, 8, 0.5);
            this.Text68.Name = "Text68";
            this.Text68.GetValue += new StiGetValueEventHandler(this.Text68__GetValue);
            this.Text68.Page = this.Resumen_Sub_Familia;
            this.Text68.Parent = this.PageHeaderBand3;
            this.Text69 = new StiText();
            this.Text69.ClientRectangle = new RectangleD(0, 1.0, 8, 0.5);
            this.Text69.Name = "Text69";
            this.Text69.GetValue += new StiGetValueEventHandler(this.Text69__GetValue);
            this.Text69.Page = this.Resumen_Sub_Familia;
            this.Text69.Parent = this.PageHeaderBand3;
            this.Text70 = new StiText();
            this.Text70.ClientRectangle = new RectangleD(0, 1.5, 8, 0.5);
            this.Text70.Name = "Text70";
            this.Text70.GetValue += new StiGetValueEventHandler(this.Text70__GetValue);
            this.Text70.Page = this.Resumen_Sub_Familia;
            this.Text70.Parent = this.PageHeaderBand3;
            this.Text71 = new StiText();
            this.Text71.ClientRectangle = new RectangleD(0, 2.0, 8, 0.5);
            this.Text71.Name = "Text71";
            this.Text71.GetValue += new StiGetValueEventHandler(this.Text71__GetValue);
            this.Text71.Page = this.Resumen_Sub_Familia;
            this.Text71.Parent = this.PageHeaderBand3;
            this.Text72 = new StiText();
            this.Text72.ClientRectangle = new RectangleD(0, 2.5, 8, 0.5);
            this.Text72.Name = "Text72";
            this.Text72.GetValue += new StiGetValueEventHandler(this.Text72__GetValue);
            this.Text72.Page = this.Resumen_Sub_Familia;
            this.Text72.Parent = this.PageHeaderBand3;
            this.Text66 = new StiText();
            this.Text66.ClientRectangle = new RectangleD(19.9, 0, 2, 0.5);
            this.Text66.Name = "Text66";
            this.Text66.GetValue += new StiGetValueEventHandler(this.Text66__GetValue);
            this.Text66.Page = this.Resumen_Sub_Familia;
            this.Text66.Parent = this.PageHeaderBand3;
            this.Text74 = new StiText();
            this.Text74.ClientRectangle = new RectangleD(21.9, 0, 4, 0.5);
            this.Text74.Name = "Text74";
            this.Text74.TextFormat = new StiDateFormatService("dd/MM/yyyy", " ");
            this.Text74.GetValue += new StiGetValueEventHandler(this.Text74__GetValue);
            this.Text74.Page = this.Resumen_Sub_Familia;
            this.Text74.Parent = this.PageHeaderBand3;
            this.Text67 = new StiText();
            this.Text67.ClientRectangle = new RectangleD(19.9, 0.5, 2, 0.5);
            this.Text67.Name = "Text67";
            this.Text67.GetValue += new StiGetValueEventHandler(this.Text67__GetValue);
            this.Text67.Page = this.Resumen_Sub_Familia;
            this.Text67.Parent = this.PageHeaderBand3;
            this.Text75 = new StiText();
            this.Text75.ClientRectangle = new RectangleD(21.9, 0.5, 4, 0.5);
            this.Text75.Name = "Text75";
            this.Text75.TextFormat = new StiDateFormatService("HH:mm:ss", " ");
            this.Text75.GetValue += new StiGetValueEventHandler(this.Text75__GetValue);
            this.Text75.Page = this.Resumen_Sub_Familia;
            this.Text75.Parent = this.PageHeaderBand3;
            this.Text52 = new StiText();
            this.Text52.ClientRectangle = new RectangleD(8, 0.6, 10, 0.8);
            this.Text52.Name = "Text52";
            this.Text52.HorAlignment = StiTextHorAlignment.Center;
            this.Text52.GetValue += new StiGetValueEventHandler(this.Text52__GetValue);
            this.Text52.Page = this.Resumen_Sub_Familia;
            this.Text52.Parent = this.PageHeaderBand3;
            this.Text57 = new StiText();
            this.Text57.ClientRectangle = new RectangleD(8, 1.5, 10, 1.2);
            this.Text57.Name = "Text57";
            this.Text57.HorAlignment = StiTextHorAlignment.Center;
            this.Text57.GetValue += new StiGetValueEventHandler(this.Text57__GetValue);
            this.Text57.Page = this.Resumen_Sub_Familia;
            this.Text57.Parent = this.PageHeaderBand3;
            this.Text76 = new StiText();
            this.Text76.ClientRectangle = new RectangleD(0, 3.2, 3, 0.8);
            this.Text76.Name = "Text76";
            this.Text76.HorAlignment = StiTextHorAlignment.Center;
            this.Text76.GetValue += new StiGetValueEventHandler(this.Text76__GetValue);
            this.Text76.Page = this.Resumen_Sub_Familia;
            this.Text76.Parent = this.PageHeaderBand3;
            this.Text77 = new StiText();
            this.Text77.ClientRectangle = new RectangleD(3, 3.2, 8, 0.8);
            this.Text77.Name = "Text77";
            this.Text77.HorAlignment = StiTextHorAlignment.Center;
            this.Text77.GetValue += new StiGetValueEventHandler(this.Text77__GetValue);
            this.Text77.Page = this.Resumen_Sub_Familia;
            this.Text77.Parent = this.PageHeaderBand3;
            this.Text80 = new StiText();
            this.Text80.ClientRectangle = new RectangleD(11, 3.2, 2.5, 0.8);
            this.Text80.Name = "Text80";
            this.Text80.HorAlignment = StiTextHorAlignment.Center;
            this.Text80.GetValue += new StiGetValueEventHandler(this.Text80__GetValue);
            this.Text80.Page = this.Resumen_Sub_Familia;
            this.Text80.Parent = this.PageHeaderBand3;
            this.Text82 = new StiText();
            this.Text82.ClientRectangle = new RectangleD(13.5, 3.2, 2.5, 0.8);
            this.Text82.Name = "Text82";
            this.Text82.HorAlignment = StiTextHorAlignment.Center;
            this.Text82.GetValue += new StiGetValueEventHandler(this.Text82__GetValue);
            this.Text82.Page = this.Resumen_Sub_Familia;
            this.Text82.Parent = this.PageHeaderBand3;
            this.Text83 = new StiText();
            this.Text83.ClientRectangle = new RectangleD(16, 3.2, 2.5, 0.8);
            this.Text83.Name = "Text83";
            this.Text83.HorAlignment = StiTextHorAlignment.Center;
            this.Text83.GetValue += new StiGetValueEventHandler(this.Text83__GetValue);
            this.Text83.Page = this.Resumen_Sub_Familia;
            this.Text83.Parent = this.PageHeaderBand3;
            this.Text79 = new StiText();
            this.Text79.ClientRectangle = new RectangleD(18.5, 3.2, 2.5, 0.8);
            this.Text79.Name = "Text79";
            this.Text79.HorAlignment = StiTextHorAlignment.Center;
            this.Text79.GetValue += new StiGetValueEventHandler(this.Text79__GetValue);
            this.Text79.Page = this.Resumen_Sub_Familia;
            this.Text79.Parent = this.PageHeaderBand3;
            this.Text81 = new StiText();
            this.Text81.ClientRectangle = new RectangleD(23.4, 3.2, 2.5, 0.8);
            this.Text81.Name = "Text81";
            this.Text81.HorAlignment = StiTextHorAlignment.Center;
            this.Text81.GetValue += new StiGetValueEventHandler(this.Text81__GetValue);
            this.Text81.Page = this.Resumen_Sub_Familia;
            this.Text81.Parent = this.PageHeaderBand3;
            this.PageFooterBand3 = new StiPageFooterBand();
            this.PageFooterBand3.ClientRectangle = new RectangleD(0, 18.9, 25.9, 0.6);
            this.PageFooterBand3.Name = "PageFooterBand3";
            this.PageFooterBand3.Page = this.Resumen_Sub_Familia;
            this.PageFooterBand3.Parent = this.Resumen_Sub_Familia;
            this.Text106 = new StiText();
            this.Text106.ClientRectangle = new RectangleD(19.9, 0, 6, 0.6);
            this.Text106.Name = "Text106";
            this.Text106.HorAlignment = StiTextHorAlignment.Right;
            this.Text106.GetValue += new StiGetValueEventHandler(this.Text106__GetValue);
            this.Text106.Page = this.Resumen_Sub_Familia;
            this.Text106.Parent = this.PageFooterBand3;
            this.GroupHeaderBand2 = new StiGroupHeaderBand();
            this.GroupHeaderBand2.ClientRectangle = new RectangleD(0, 4.4, 25.9, 0.6);
            this.GroupHeaderBand2.Name = "GroupHeaderBand2";
            this.GroupHeaderBand2.GetValue += new StiValueEventHandler(this.GroupHeaderBand2__GetValue);
            this.GroupHeaderBand2.BeforePrint += new EventHandler(this.GroupHeaderBand2_BeforePrint);
            this.GroupHeaderBand2.Page = this.Resumen_Sub_Familia;
            this.GroupHeaderBand2.Parent = this.Resumen_Sub_Familia;
            this.Text99 = new StiText();
            this.Text99.ClientRectangle = new RectangleD(0, 0, 18, 0.6);
            this.Text99.Name = "Text99";
            this.Text99.GetValue += new StiGetValueEventHandler(this.Text99__GetValue);
            this.Text99.Page = this.Resumen_Sub_Familia;
            this.Text99.Parent = this.GroupHeaderBand2;
            this.GroupHeaderBand4 = new StiGroupHeaderBand();
            this.GroupHeaderBand4.ClientRectangle = new RectangleD(0, 5.1, 25.9, 0);
            this.GroupHeaderBand4.Name = "GroupHeaderBand4";
            this.GroupHeaderBand4.GetValue += new StiValueEventHandler(this.GroupHeaderBand4__GetValue);
            this.GroupHeaderBand4.BeforePrint += new EventHandler(this.GroupHeaderBand4_BeforePrint);
            this.GroupHeaderBand4.Page = this.Resumen_Sub_Familia;
            this.GroupHeaderBand4.Parent = this.Resumen_Sub_Familia;
            this.GroupHeaderBand5 = new StiGroupHeaderBand();
            this.GroupHeaderBand5.ClientRectangle = new RectangleD(0, 5.2, 25.9, 0);
            this.GroupHeaderBand5.Name = "GroupHeaderBand5";
            this.GroupHeaderBand5.GetValue += new StiValueEventHandler(this.GroupHeaderBand5__GetValue);
            this.GroupHeaderBand5.AfterPrint += new EventHandler(this.GroupHeaderBand5_AfterPrint);
            this.GroupHeaderBand5.Page = this.Resumen_Sub_Familia;
            this.GroupHeaderBand5.Parent = this.Resumen_Sub_Familia;
            this.DataBand2 = new StiDataBand();
            this.DataBand2.ClientRectangle = new RectangleD(0, 5.3, 25.9, 0);
            this.DataBand2.Name = "DataBand2";
            this.DataBand2.DataSourceName = "sp_invStockValorizado";
            this.DataBand2.Page = this.Resumen_Sub_Familia;
            this.DataBand2.Parent = this.Resumen_Sub_Familia;
            this.GroupFooterBand4 = new StiGroupFooterBand();
            this.GroupFooterBand4.ClientRectangle = new RectangleD(0, 5.4, 25.9, 0);
            this.GroupFooterBand4.Name = "GroupFooterBand4";
            this.GroupFooterBand4.AfterPrint += new EventHandler(this.GroupFooterBand4_AfterPrint);
            this.GroupFooterBand4.Page = this.Resumen_Sub_Familia;
            this.GroupFooterBand4.Parent = this.Resumen_Sub_Familia;
            this.GroupFooterBand2 = new StiGroupFooterBand();
            this.GroupFooterBand2.ClientRectangle = new RectangleD(0, 5.5, 25.9, 0.5);
            this.GroupFooterBand2.Name = "GroupFooterBand2";
            this.GroupFooterBand2.Page = this.Resumen_Sub_Familia;
            this.GroupFooterBand2.Parent = this.Resumen_Sub_Familia;
            this.Text98 = new StiText();
            this.Text98.ClientRectangle = new RectangleD(0, 0, 3, 0.5);
            this.Text98.Name = "Text98";
            this.Text98.GetValue += new StiGetValueEventHandler(this.Text98__GetValue);
            this.Text98.GetTag += new StiValueEventHandler(this.Text98__GetTag);
            this.Text98.GetToolTip += new StiValueEventHandler(this.Text98__GetToolTip);
            this.Text98.Page = this.Resumen_Sub_Familia;
            this.Text98.Parent = this.GroupFooterBand2;
            this.Text97 = new StiText();
            this.Text97.ClientRectangle = new RectangleD(3, 0, 8, 0.5);
            this.Text97.Name = "Text97";
            this.Text97.GetValue += new StiGetValueEventHandler(this.Text97__GetValue);
            this.Text97.GetTag += new StiValueEventHandler(this.Text97__GetTag);
            this.Text97.GetToolTip += new StiValueEventHandler(this.Text97__GetToolTip);
            this.Text97.Page = this.Resumen_Sub_Familia;
            this.Text97.Parent = this.GroupFooterBand2;
            this.Text86 = new StiText();
            this.Text86.ClientRectangle = new RectangleD(11, 0, 2.5, 0.5);
            this.Text86.Name = "Text86";
            this.Text86.HorAlignment = StiTextHorAlignment.Right;
            this.Text86.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text86.GetValue += new StiGetValueEventHandler(this.Text86__GetValue);
            this.Text86.Page = this.Resumen_Sub_Familia;
            this.Text86.Parent = this.GroupFooterBand2;
            this.Text87 = new StiText();
            this.Text87.ClientRectangle = new RectangleD(13.5, 0, 2.5, 0.5);
            this.Text87.Name = "Text87";
            this.Text87.HorAlignment = StiTextHorAlignment.Right;
            this.Text87.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text87.GetValue += new StiGetValueEventHandler(this.Text87__GetValue);
            this.Text87.Page = this.Resumen_Sub_Familia;
            this.Text87.Parent = this.GroupFooterBand2;
            this.Text88 = new StiText();
            this.Text88.ClientRectangle = new RectangleD(16, 0, 2.5, 0.5);
            this.Text88.Name = "Text88";
            this.Text88.HorAlignment = StiTextHorAlignment.Right;
            this.Text88.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text88.GetValue += new StiGetValueEventHandler(this.Text88__GetValue);
            this.Text88.Page = this.Resumen_Sub_Familia;
            this.Text88.Parent = this.GroupFooterBand2;
            this.Text89 = new StiText();
            this.Text89.ClientRectangle = new RectangleD(18.5, 0, 2.5, 0.5);
            this.Text89.Name = "Text89";
            this.Text89.HorAlignment = StiTextHorAlignment.Right;
            this.Text89.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text89.GetValue += new StiGetValueEventHandler(this.Text89__GetValue);
            this.Text89.Page = this.Resumen_Sub_Familia;
            this.Text89.Parent = this.GroupFooterBand2;
            this.Text24 = new StiText();
            this.Text24.ClientRectangle = new RectangleD(23.4, 0, 2.5, 0.5);
            this.Text24.Name = "Text24";
            this.Text24.HorAlignment = StiTextHorAlignment.Right;
            this.Text24.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text24.GetValue += new StiGetValueEventHandler(this.Text24__GetValue);
            this.Text24.Page = this.Resumen_Sub_Familia;
            this.Text24.Parent = this.GroupFooterBand2;
            this.GroupFooterBand3 = new StiGroupFooterBand();
            this.GroupFooterBand3.ClientRectangle = new RectangleD(0, 6.1, 25.9, 0.6);
            this.GroupFooterBand3.Name = "GroupFooterBand3";
            this.GroupFooterBand3.Page = this.Resumen_Sub_Familia;
            this.GroupFooterBand3.Parent = this.Resumen_Sub_Familia;
            this.Text100 = new StiText();
            this.Text100.ClientRectangle = new RectangleD(3, 0, 8, 0.6);
            this.Text100.Name = "Text100";
            this.Text100.GetValue += new StiGetValueEventHandler(this.Text100__GetValue);
            this.Text100.Page = this.Resumen_Sub_Familia;
            this.Text100.Parent = this.GroupFooterBand3;
            this.Text102 = new StiText();
            this.Text102.ClientRectangle = new RectangleD(11, 0, 2.5, 0.6);
            this.Text102.Name = "Text102";
            this.Text102.HorAlignment = StiTextHorAlignment.Right;
            this.Text102.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text102.GetValue += new StiGetValueEventHandler(this.Text102__GetValue);
            this.Text102.Page = this.Resumen_Sub_Familia;
            this.Text102.Parent = this.GroupFooterBand3;
            this.Text103 = new StiText();
            this.Text103.ClientRectangle = new RectangleD(13.5, 0, 2.5, 0.6);
            this.Text103.Name = "Text103";
            this.Text103.HorAlignment = StiTextHorAlignment.Right;
            this.Text103.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text103.GetValue += new StiGetValueEventHandler(this.Text103__GetValue);
            this.Text103.Page = this.Resumen_Sub_Familia;
            this.Text103.Parent = this.GroupFooterBand3;
            this.Text104 = new StiText();
            this.Text104.ClientRectangle = new RectangleD(16, 0, 2.5, 0.6);
            this.Text104.Name = "Text104";
            this.Text104.HorAlignment = StiTextHorAlignment.Right;
            this.Text104.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text104.GetValue += new StiGetValueEventHandler(this.Text104__GetValue);
            this.Text104.Page = this.Resumen_Sub_Familia;
            this.Text104.Parent = this.GroupFooterBand3;
            this.Text105 = new StiText();
            this.Text105.ClientRectangle = new RectangleD(18.5, 0, 2.5, 0.6);
            this.Text105.Name = "Text105";
            this.Text105.HorAlignment = StiTextHorAlignment.Right;
            this.Text105.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text105.GetValue += new StiGetValueEventHandler(this.Text105__GetValue);
            this.Text105.Page = this.Resumen_Sub_Familia;
            this.Text105.Parent = this.GroupFooterBand3;
            this.Text91 = new StiText();
            this.Text91.ClientRectangle = new RectangleD(23.4, 0, 2.5, 0.6);
            this.Text91.Name = "Text91";
            this.Text91.HorAlignment = StiTextHorAlignment.Right;
            this.Text91.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text91.GetValue += new StiGetValueEventHandler(this.Text91__GetValue);
            this.Text91.Page = this.Resumen_Sub_Familia;
            this.Text91.Parent = this.GroupFooterBand3;
            this.FooterBand3 = new StiFooterBand();
            this.FooterBand3.ClientRectangle = new RectangleD(0, 6.8, 25.9, 0.6);
            this.FooterBand3.Name = "FooterBand3";
            this.FooterBand3.Page = this.Resumen_Sub_Familia;
            this.FooterBand3.Parent = this.Resumen_Sub_Familia;
            this.Text92 = new StiText();
            this.Text92.ClientRectangle = new RectangleD(3, 0, 8, 0.6);
            this.Text92.Name = "Text92";
            this.Text92.GetValue += new StiGetValueEventHandler(this.Text92__GetValue);
            this.Text92_Interaction = new StiInteraction();
            this.Text92_Interaction.DrillDownEnabled = true;
            this.Text92.Interaction = this.Text92_Interaction;
            this.Text92.Page = this.Resumen_Sub_Familia;
            this.Text92.Parent = this.FooterBand3;
            this.Text93 = new StiText();
            this.Text93.ClientRectangle = new RectangleD(13.5, 0, 2.5, 0.6);
            this.Text93.Name = "Text93";
            this.Text93.HorAlignment = StiTextHorAlignment.Right;
            this.Text93.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text93.GetValue += new StiGetValueEventHandler(this.Text93__GetValue);
            this.Text93.Page = this.Resumen_Sub_Familia;
            this.Text93.Parent = this.FooterBand3;
            this.Text94 = new StiText();
            this.Text94.ClientRectangle = new RectangleD(16, 0, 2.5, 0.6);
            this.Text94.Name = "Text94";
            this.Text94.HorAlignment = StiTextHorAlignment.Right;
            this.Text94.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text94.GetValue += new StiGetValueEventHandler(this.Text94__GetValue);
            this.Text94.Page = this.Resumen_Sub_Familia;
            this.Text94.Parent = this.FooterBand3;
            this.Text95 = new StiText();
            this.Text95.ClientRectangle = new RectangleD(18.5, 0, 2.5, 0.6);
            this.Text95.Name = "Text95";
            this.Text95.HorAlignment = StiTextHorAlignment.Right;
            this.Text95.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text95.GetValue += new StiGetValueEventHandler(this.Text95__GetValue);
            this.Text95.Page = this.Resumen_Sub_Familia;
            this.Text95.Parent = this.FooterBand3;
            this.Text96 = new StiText();
            this.Text96.ClientRectangle = new RectangleD(23.4, 0, 2.5, 0.6);
            this.Text96.Name = "Text96";
            this.Text96.HorAlignment = StiTextHorAlignment.Right;
            this.Text96.TextFormat = new StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
            this.Text96.GetValue += new StiGetValueEventHandler(this.Text96__GetValue);
            this.Text96.Page = this.Resumen_Sub_Familia;
            this.Text96.Parent = this.FooterBand3;
            this.Resumen_Sub_Familia_Watermark = new StiWatermark();
            this.Resumen_Sub_Familia.Watermark = this.Resumen_Sub_Familia_Watermark;
            this.Stock_Valorizado_PrinterSettings = new StiPrinterSettings();
            this.PrinterSettings = this.Stock_Valorizado_PrinterSettings;
            // Totals: each band's BeginRender resets them, Rendering feeds them, EndRender prints them.
            this.Text9_Sum = new StiSumDecimalFunctionService();
            this.Text15_Sum = new StiSumDecimalFunctionService();
            this.Text21_Sum = new StiSumDecimalFunctionService();
            this.Text22_Sum1 = new StiSumDecimalFunctionService();
            this.Text22_Sum2 = new StiSumDecimalFunctionService();
            this.Text22_Sum3 = new StiSumDecimalFunctionService();
            this.Text23_Last = new StiLastFunctionService();
            this.Text90_Last = new StiLastFunctionService();
            this.Text25_Sum = new StiSumDecimalFunctionService();
            this.Text27_Sum = new StiSumDecimalFunctionService();
            this.Text28_Sum1 = new StiSumDecimalFunctionService();
            this.Text28_Sum2 = new StiSumDecimalFunctionService();
            this.Text28_Sum3 = new StiSumDecimalFunctionService();
            this.Text32_Sum1 = new StiSumDecimalFunctionService();
            this.Text32_Sum2 = new StiSumDecimalFunctionService();
            this.Text51_Sum = new StiSumDecimalFunctionService();
            this.Text54_Sum = new StiSumDecimalFunctionService();
            this.Text55_Sum = new StiSumDecimalFunctionService();
            this.Text56_Sum1 = new StiSumDecimalFunctionService();
            this.Text56_Sum2 = new StiSumDecimalFunctionService();
            this.Text56_Sum3 = new StiSumDecimalFunctionService();
            this.Text60_Sum = new StiSumDecimalFunctionService();
            this.Text61_Sum = new StiSumDecimalFunctionService();
            this.Text62_Sum1 = new StiSumDecimalFunctionService();
            this.Text62_Sum2 = new StiSumDecimalFunctionService();
            this.Text62_Sum3 = new StiSumDecimalFunctionService();
            this.Text86_Sum = new StiSumDecimalFunctionService();
            this.Text87_Sum = new StiSumDecimalFunctionService();
            this.Text88_Sum = new StiSumDecimalFunctionService();
            this.Text89_Sum1 = new StiSumDecimalFunctionService();
            this.Text89_Sum2 = new StiSumDecimalFunctionService();
            this.Text89_Sum3 = new StiSumDecimalFunctionService();
            this.Text102_Sum = new StiSumDecimalFunctionService();
            this.Text103_Sum = new StiSumDecimalFunctionService();
            this.Text104_Sum = new StiSumDecimalFunctionService();
            this.Text105_Sum1 = new StiSumDecimalFunctionService();
            this.Text105_Sum2 = new StiSumDecimalFunctionService();
            this.Text105_Sum3 = new StiSumDecimalFunctionService();
            this.Text93_Sum = new StiSumDecimalFunctionService();
            this.Text94_Sum = new StiSumDecimalFunctionService();
            this.Text95_Sum1 = new StiSumDecimalFunctionService();
            this.Text95_Sum2 = new StiSumDecimalFunctionService();
            this.Text95_Sum3 = new StiSumDecimalFunctionService();
            this.GroupHeaderBand1.BeginRender += new EventHandler(this.GroupHeaderBand1__BeginRender);
            this.GroupHeaderBand1.Rendering += new EventHandler(this.GroupHeaderBand1__Rendering);
            this.GroupHeaderBand1.EndRender += new EventHandler(this.GroupHeaderBand1__EndRender);
            this.Datasp_invAuxiliar_Existencia.BeginRender += new EventHandler(this.Datasp_invAuxiliar_Existencia__BeginRender);
            this.Datasp_invAuxiliar_Existencia.Rendering += new EventHandler(this.Datasp_invAuxiliar_Existencia__Rendering);
            this.Datasp_invAuxiliar_Existencia.EndRender += new EventHandler(this.Datasp_invAuxiliar_Existencia__EndRender);
            this.GroupHeaderBand3.BeginRender += new EventHandler(this.GroupHeaderBand3__BeginRender);
            this.GroupHeaderBand3.Rendering += new EventHandler(this.GroupHeaderBand3__Rendering);
            this.GroupHeaderBand3.EndRender += new EventHandler(this.GroupHeaderBand3__EndRender);
            this.DataBand1.BeginRender += new EventHandler(this.DataBand1__BeginRender);
            this.DataBand1.Rendering += new EventHandler(this.DataBand1__Rendering);
            this.DataBand1.EndRender += new EventHandler(this.DataBand1__EndRender);
            this.GroupHeaderBand4.BeginRender += new EventHandler(this.GroupHeaderBand4__BeginRender);
            this.GroupHeaderBand4.Rendering += new EventHandler(this.GroupHeaderBand4__Rendering);
            this.GroupHeaderBand4.EndRender += new EventHandler(this.GroupHeaderBand4__EndRender);
            this.GroupHeaderBand2.BeginRender += new EventHandler(this.GroupHeaderBand2__BeginRender);
            this.GroupHeaderBand2.Rendering += new EventHandler(this.GroupHeaderBand2__Rendering);
            this.GroupHeaderBand2.EndRender += new EventHandler(this.GroupHeaderBand2__EndRender);
            this.DataBand2.BeginRender += new EventHandler(this.DataBand2__BeginRender);
            this.DataBand2.Rendering += new EventHandler(this.DataBand2__Rendering);
            this.DataBand2.EndRender += new EventHandler(this.DataBand2__EndRender);
            this.EndRender += new EventHandler(this.Stock_ValorizadoWordsToEnd__EndRender);
            this.AggregateFunctions = new object[] {
                this.Text9_Sum,
                this.Text15_Sum,
                this.Text21_Sum,
                this.Text22_Sum1,
                this.Text22_Sum2,
                this.Text22_Sum3,
                this.Text23_Last,
                this.Text90_Last,
                this.Text25_Sum,
                this.Text27_Sum,
                this.Text28_Sum1,
                this.Text28_Sum2,
                this.Text28_Sum3,
                this.Text32_Sum1,
                this.Text32_Sum2,
                this.Text51_Sum,
                this.Text54_Sum,
                this.Text55_Sum,
                this.Text56_Sum1,
                this.Text56_Sum2,
                this.Text56_Sum3,
                this.Text60_Sum,
                this.Text61_Sum,
                this.Text62_Sum1,
                this.Text62_Sum2,
                this.Text62_Sum3,
                this.Text86_Sum,
                this.Text87_Sum,
                this.Text88_Sum,
                this.Text89_Sum1,
                this.Text89_Sum2,
                this.Text89_Sum3,
                this.Text102_Sum,
                this.Text103_Sum,
                this.Text104_Sum,
                this.Text105_Sum1,
                this.Text105_Sum2,
                this.Text105_Sum3,
                this.Text93_Sum,
                this.Text94_Sum,
                this.Text95_Sum1,
                this.Text95_Sum2,
                this.Text95_Sum3};
            this.Detalle.Components.Clear();
            this.Detalle.Components.AddRange(new StiComponent[] {
                this.PageHeaderBand1,
                this.PageFooterBand1,
                this.GroupHeaderBand1,
                this.Datasp_invAuxiliar_Existencia,
                this.GroupFooterBand1,
                this.FooterBand1});
            this.PageHeaderBand1.Components.Clear();
            this.PageHeaderBand1.Components.AddRange(new StiComponent[] {
                this.Text6,
                this.Text3,
                this.Text4,
                this.Text5,
                this.Text7,
                this.Text19,
                this.Text73,
                this.Text29,
                this.Text2,
                this.Text30,
                this.Text1,
                this.Text78,
                this.Text10,
                this.Text12,
                this.Text18,
                this.Text14,
                this.Text20,
                this.Text17,
                this.Text8,
                this.Text16});
            this.PageFooterBand1.Components.Clear();
            this.PageFooterBand1.Components.AddRange(new StiComponent[] {
                this.Text84});
            this.GroupFooterBand1.Components.Clear();
            this.GroupFooterBand1.Components.AddRange(new StiComponent[] {
                this.Text11,
                this.Text13,
                this.Text9,
                this.Text15,
                this.Text21,
                this.Text22,
                this.Text23,
                this.Text90});
            this.FooterBand1.Components.Clear();
            this.FooterBand1.Components.AddRange(new StiComponent[] {
                this.Text26,
                this.Text25,
                this.Text27,
                this.Text28,
                this.Text32});
            this.Resumen_Familia.Components.Clear();
            this.Resumen_Familia.Components.AddRange(new StiComponent[] {
                this.PageHeaderBand2,
                this.PageFooterBand2,
                this.GroupHeaderBand3,
                this.GroupHeaderBand6,
                this.DataBand1,
                this.GroupFooterBand6,
                this.GroupFooterBand5,
                this.FooterBand2});
            this.PageHeaderBand2.Components.Clear();
            this.PageHeaderBand2.Components.AddRange(new StiComponent[] {
                this.Text33,
                this.Text36,
                this.Text37,
                this.Text38,
                this.Text39,
                this.Text40,
                this.Text34,
                this.Text41,
                this.Text35,
                this.Text42,
                this.Text31,
                this.Text58,
                this.Text43,
                this.Text44,
                this.Text47,
                this.Text49,
                this.Text50,
                this.Text46,
                this.Text48});
            this.PageFooterBand2.Components.Clear();
            this.PageFooterBand2.Components.AddRange(new StiComponent[] {
                this.Text85});
            this.GroupFooterBand5.Components.Clear();
            this.GroupFooterBand5.Components.AddRange(new StiComponent[] {
                this.Text65,
                this.Text64,
                this.Text51,
                this.Text54,
                this.Text55,
                this.Text56,
                this.Text63});
            this.FooterBand2.Components.Clear();
            this.FooterBand2.Components.AddRange(new StiComponent[] {
                this.Text59,
                this.Text60,
                this.Text61,
                this.Text62,
                this.Text45});
            this.Resumen_Sub_Familia.Components.Clear();
            this.Resumen_Sub_Familia.Components.AddRange(new StiComponent[] {
                this.PageHeaderBand3,
                this.PageFooterBand3,
                this.GroupHeaderBand2,
                this.GroupHeaderBand4,
                this.GroupHeaderBand5,
                this.DataBand2,
                this.GroupFooterBand4,
                this.GroupFooterBand2,
                this.GroupFooterBand3,
                this.FooterBand3});
            this.PageHeaderBand3.Components.Clear();
            this.PageHeaderBand3.Components.AddRange(new StiComponent[] {
                this.Text53,
                this.Text68,
                this.Text69,
                this.Text70,
                this.Text71,
                this.Text72,
                this.Text66,
                this.Text74,
                this.Text67,
                this.Text75,
                this.Text52,
                this.Text57,
                this.Text76,
                this.Text77,
                this.Text80,
                this.Text82,
                this.Text83,
                this.Text79,
                this.Text81});
            this.PageFooterBand3.Components.Clear();
            this.PageFooterBand3.Components.AddRange(new StiComponent[] {
                this.Text106});
            this.GroupHeaderBand2.Components.Clear();
            this.GroupHeaderBand2.Components.AddRange(new StiComponent[] {
                this.Text99});
            this.GroupFooterBand2.Components.Clear();
            this.GroupFooterBand2.Components.AddRange(new StiComponent[] {
                this.Text98,
                this.Text97,
                this.Text86,
                this.Text87,
                this.Text88,
                this.Text89,
                this.Text24});
            this.GroupFooterBand3.Components.Clear();
            this.GroupFooterBand3.Components.AddRange(new StiComponent[] {
                this.Text100,
                this.Text102,
                this.Text103,
                this.Text104,
                this.Text105,
                this.Text91});
            this.FooterBand3.Components.Clear();
            this.FooterBand3.Components.AddRange(new StiComponent[] {
                this.Text92,
                this.Text93,
                this.Text94,
                this.Text95,
                this.Text96});
            this.Pages.Clear();
            this.Pages.AddRange(new StiPage[] { this.Detalle, this.Resumen_Familia, this.Resumen_Sub_Familia });
            // Data sources: the SQL is set by the Connecting handlers; the bodega goes into the text.
            this.sp_invStockValorizado.Parameters.AddRange(new StiDataParameter[] {
                new StiDataParameter("@fecini", (int)SqlDbType.DateTime, 0),
                new StiDataParameter("@fecfin", (int)SqlDbType.DateTime, 0),
                new StiDataParameter("@codbusi", (int)SqlDbType.VarChar, 30),
                new StiDataParameter("@codbusf", (int)SqlDbType.VarChar, 30),
                new StiDataParameter("@famini", (int)SqlDbType.VarChar, 10),
                new StiDataParameter("@famfin", (int)SqlDbType.VarChar, 10),
                new StiDataParameter("@subini", (int)SqlDbType.VarChar, 10),
                new StiDataParameter("@subfin", (int)SqlDbType.VarChar, 10),
                new StiDataParameter("@StockCero", (int)SqlDbType.Int, 0),
                new StiDataParameter("@stock", (int)SqlDbType.Int, 0)});
            this.sp_invStockValorizado.Type = StiSqlSourceType.StoredProcedure;
            this.DataSources.Add(this.sp_Registro_Sel);
            this.DataSources.Add(this.sp_invStockValorizado);
            this.DataSources.Add(this.invFamilia);
            this.DataSources.Add(this.invSubFamilia);
            this.Dictionary.Databases.Add(new StiSqlDatabase("ConexiónPeldarexAlremex", "ConexiónPeldarexAlremex", "Initial Catalog=PELDAREX_11111111;Integrated Security=False;Password=" + Environment.GetEnvironmentVariable("INVENTARIODB_PASSWORD") + ";User ID" +
                "=" + Environment.GetEnvironmentVariable("INVENTARIODB_USER") + ";Data Source=sqlserver.example\\SQLEXPRESS;Persist Security Info=False", false));
            this.sp_Registro_Sel.Connecting += new EventHandler(this.Getsp_Registro_Sel_SqlCommand);
            this.sp_invStockValorizado.Connecting += new EventHandler(this.Getsp_invStockValorizado_SqlCommand);
            this.invFamilia.Connecting += new EventHandler(this.GetinvFamilia_SqlCommand);
            this.invSubFamilia.Connecting += new EventHandler(this.GetinvSubFamilia_SqlCommand);

        }
    }
}
