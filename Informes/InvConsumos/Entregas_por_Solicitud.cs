/*
 * Renders an inventory dispatch-guide report with Stimulsoft: public fields hold report
 * parameters, the component fields hold the pages, bands and text boxes, and the data source
 * fields expose the current row the bands iterate over. The report engine calls each handler as it
 * prints the matching component. Most handlers either return a constant caption or format a column
 * of the current sp_invConsumos_Inf row through the component's TextFormat. Page-count and total
 * cells return a "#%#{...}" expression marked StoreToPrinted, and their _GetValue_End partner
 * supplies the final text after rendering. The two Conditions handlers read Documento to switch
 * components on or off, so Documento must be set before rendering.
 */
using Stimulsoft.Base;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;

namespace StiReports
{
    public partial class Entregas_por_Solicitud : Stimulsoft.Report.StiReport
    {
        public string RutEmpresa;

        public string Usuario;

        public int UniNegocios;

        public DateTime FecIni;

        public DateTime FecFin;

        public LongRange numerodoc;

        public long numi;

        public long numf;

        /// <summary>
        /// Running sum of sp_invConsumos_Inf.cantidad, increased once for each row DataBand3
        /// prints. In the code here it is only added to, not reset per group, so it totals every
        /// row printed by that band.
        /// </summary>
        public decimal pasocantidad;

        /// <summary>
        /// Selects which layout stays enabled: Informe_Consumo_Conditions disables its component
        /// unless this is 4, and Informe_Consumo_2_Conditions disables its component unless this is
        /// 3.
        /// </summary>
        public int Documento;

        /// <summary>
        /// Header text shown by Text119 on the first page and by Text91 on the second page.
        /// </summary>
        public string subtitulo;

        public int tipo;

        public int tipoIni;

        public int tipoFin;

        public int sucorigen;

        public int sucdestino;

        /// <summary>
        /// Second header line, printed after the "T.TRASLADO :" caption by Text118 and by Text125.
        /// </summary>
        public string subtitulo2;

        public int codigobodegainicial;

        public int codigobodegafinal;

        /// <summary>
        /// First layout page, whose data rows come from sp_invConsumos_Inf through DataBand3 and
        /// are grouped by codcen in GroupHeaderBand5.
        /// </summary>
        public StiPage Informe_Consumo;

        public StiPageHeaderBand PageHeaderBand4;

        public StiText Text107;

        public StiText Text108;

        public StiPanel Panel3;

        public StiText Text117;

        public StiText Text118;

        public StiText Text119;

        public StiText Text109;

        public StiPageFooterBand PageFooterBand4;

        public StiText Text120;

        public StiText Text121;

        public StiText Text20;

        public StiText Text24;

        public StiText Text102;

        public StiHeaderBand HeaderBand4;

        public StiText Text122;

        public StiText Text126;

        public StiText Text127;

        public StiText Text128;

        public StiText Text129;

        public StiText Text130;

        public StiText Text131;

        public StiText Text132;

        public StiText Text133;

        public StiText Text134;

        public StiText Text135;

        public StiText Text136;

        public StiText Text137;

        public StiText Text138;

        public StiGroupHeaderBand GroupHeaderBand5;

        public StiDataBand DataBand3;

        public StiText Text139;

        public StiText Text140;

        public StiText Text141;

        /// <summary>
        /// Interaction settings for the article-code cell Text141, which shares its tag and tooltip
        /// handlers with Text139.
        /// </summary>
        public StiInteraction Text141_Interaction;

        public StiText Text142;

        public StiText Text143;

        public StiText Text144;

        public StiText Text145;

        public StiText Text146;

        public StiText Text147;

        public StiText Text148;

        public StiText Text149;

        public StiGroupFooterBand GroupFooterBand5;

        public StiFooterBand FooterBand4;

        public StiText Text150;

        public StiText Text151;

        /// <summary>
        /// Aggregate that Text151_GetValue_End reads to fill the quantity total once rendering is
        /// done.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text151_Sum;

        public StiText Text152;

        /// <summary>
        /// Aggregate that Text152_GetValue_End reads to fill the total-cost sum once rendering is
        /// done.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text152_Sum;

        public StiWatermark Informe_Consumo_Watermark;

        /// <summary>
        /// Second layout page, which repeats the first page's captions and row columns through
        /// DataBand2 and GroupHeaderBand2.
        /// </summary>
        public StiPage Informe_Consumo_2;

        public StiPageHeaderBand PageHeaderBand3;

        public StiText Text29;

        public StiText Text34;

        public StiPanel Panel2;

        public StiText Text124;

        public StiText Text125;

        public StiText Text91;

        public StiText Text49;

        public StiPageFooterBand PageFooterBand3;

        public StiText Text54;

        public StiText Text64;

        public StiText Text8;

        public StiText Text22;

        public StiHeaderBand HeaderBand3;

        public StiText Text66;

        public StiText Text77;

        public StiText Text86;

        public StiText Text87;

        public StiText Text90;

        public StiText Text93;

        public StiText Text94;

        public StiText Text95;

        public StiText Text96;

        public StiText Text97;

        public StiText Text98;

        public StiText Text99;

        public StiText Text100;

        public StiGroupHeaderBand GroupHeaderBand2;

        public StiDataBand DataBand2;

        public StiText Text103;

        public StiText Text104;

        public StiText Text105;

        public StiInteraction Text105_Interaction;

        public StiText Text106;

        public StiText Text110;

        public StiText Text111;

        public StiText Text112;

        public StiText Text113;

        public StiText Text114;

        public StiText Text115;

        public StiGroupFooterBand GroupFooterBand2;

        public StiFooterBand FooterBand2;

        public StiText Text62;

        public StiText Text65;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text65_Sum;

        public StiText Text71;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text71_Sum;

        public StiWatermark Informe_Consumo_2_Watermark;

        public StiPage Consumos_y_Devoluciones;

        public StiPageHeaderBand PageHeaderBand1;

        public StiText Text14;

        public StiText Text25;

        public StiText Text55;

        public StiText Text6;

        public StiPageFooterBand PageFooterBand2;

        public StiText Text154;

        public StiText Text5;

        public StiText Text155;

        public StiGroupHeaderBand GroupHeaderBand3;

        public StiText Text16;

        public StiText Text17;

        public StiGroupHeaderBand GroupHeaderBand1;

        public StiText Text4;

        public StiText Text15;

        public StiText Text18;

        public StiHeaderBand HeaderBand1;

        public StiText Text38;

        public StiText Text39;

        public StiText Text40;

        public StiText Text41;

        public StiText Text42;

        public StiText Text43;

        public StiText Text9;

        public StiText Text10;

        public StiText Text11;

        public StiText Text12;

        public StiText Text23;

        public StiText Text26;

        public StiText Text1;

        public StiDataBand Datasp_invTrazaOC_PE;

        public StiText Datasp_invTrazaOC_PE_numOC;

        public StiInteraction Datasp_invTrazaOC_PE_numOC_Interaction;

        public StiText Datasp_invTrazaOC_PE_fecdoc;

        public StiText Datasp_invTrazaOC_PE_codbus;

        public StiInteraction Datasp_invTrazaOC_PE_codbus_Interaction;

        public StiText Datasp_invTrazaOC_PE_nomart;

        public StiText Datasp_invTrazaOC_PE_cantidad;

        public StiText Text21;

        public StiText Text3;

        public StiText Text2;

        public StiText Text27;

        public StiText Text28;

        public StiGroupFooterBand GroupFooterBand1;

        public StiText Text30;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text30_Sum;

        public StiText Text31;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text31_Sum;

        public StiText Text32;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text32_Sum1;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text32_Sum2;

        public StiText Text33;

        public StiText Text50;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text50_Sum;

        public StiGroupFooterBand GroupFooterBand3;

        public StiText Text44;

        public StiText Text36;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text36_Sum;

        public StiText Text37;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text37_Sum;

        public StiText Text35;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text35_Sum;

        public StiText Text51;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text51_Sum;

        public StiFooterBand FooterBand1;

        public StiText Text48;

        public StiText Text45;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text45_Sum;

        public StiText Text46;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text46_Sum;

        public StiText Text47;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text47_Sum1;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text47_Sum2;

        public StiText Text52;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text52_Sum;

        public StiWatermark Consumos_y_Devoluciones_Watermark;

        public Stimulsoft.Report.Print.StiPrinterSettings Entregas_por_Solicitud_PrinterSettings;

        public Stimulsoft.Report.StiStyle StyleTitle1;

        public Stimulsoft.Report.StiStyle StyleTitle2;

        public Stimulsoft.Report.StiStyle StyleHeader1;

        public Stimulsoft.Report.StiStyle StyleHeader2;

        public Stimulsoft.Report.StiStyle StyleHeader3;

        public Stimulsoft.Report.StiStyle StyleHeader4;

        public Stimulsoft.Report.StiStyle StyleData1;

        public Stimulsoft.Report.StiStyle StyleData2;

        public Stimulsoft.Report.StiStyle StyleData3;

        public Stimulsoft.Report.StiStyle StyleFooter1;

        public Stimulsoft.Report.StiStyle StyleFooter2;

        public Stimulsoft.Report.StiCrossTabStyle StyleCrossTab;

        #region DataSources

        /// <summary>
        /// Source of the company name that both page headers print, through Text107 and Text29.
        /// </summary>
        public sp_Registro_SelDataSource sp_Registro_Sel;

        public conUnidadNegocioDataSource conUnidadNegocio;

        public DatosUnidaddeNegocioDataSource DatosUnidaddeNegocio;

        public ListaUsuariosDataSource ListaUsuarios;

        /// <summary>
        /// Row source for both detail bands; every per-row handler below reads its current record
        /// (numinv, coddoc, fecdoc, codbus, nomart, cantidad, costo, costototal, codcen, abruni and
        /// the branch names).
        /// </summary>
        public sp_invConsumos_InfDataSource sp_invConsumos_Inf;

        public TipoTrasladoDataSource TipoTraslado;

        public invBodegaDataSource invBodega;

        #endregion DataSources

        /// <summary>
        /// Handlers read fields such as Documento, subtitulo and subtitulo2 while the report
        /// renders, so callers assign them after construction and before rendering.
        /// </summary>
        public Entregas_por_Solicitud()
        {
            this.InitializeComponent();
        }
        #region StiReport Designer generated code - do not modify

        /// <summary>
        /// Shown or hidden depending on Documento; the component the condition is attached to
        /// arrives as sender.
        /// </summary>
        private void Informe_Consumo_Conditions(object sender, EventArgs e)
        {
            // For any Documento other than 4 the component is hidden: its fill becomes transparent
            // and its border sides are cleared. The border is cloned first, so clearing Side
            // changes a copy and not the Border object the component held before. The component is
            // then disabled. Example: Documento = 3 hides this one and keeps the second layout;
            // Documento = 5 hides both.
            if ((this.Documento != 4))
            {
                ((IStiBrush)(sender)).Brush = new StiSolidBrush(System.Drawing.Color.Transparent);
                ((IStiBorder)(sender)).Border = (StiBorder)((IStiBorder)(sender)).Border.Clone();
                ((IStiBorder)(sender)).Border.Side = StiBorderSides.None;
                ((StiComponent)(sender)).Enabled = false;
            }
        }

        /// <summary>
        /// Company name from sp_Registro_Sel followed by a CRLF, which adds a trailing line break
        /// inside the text box.
        /// </summary>
        public void Text107__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_Registro_Sel.empresa, true) + "\r\n";
        }

        public void Text108__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Prints today's date formatted by Text108's own TextFormat, so the date pattern is
            // set on the component and not in code.
            e.Value = Text108.TextFormat.Format(CheckExcelValue(sender, this.Today));
        }

        public void Text117__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "T.TRASLADO :";
        }

        public void Text118__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.subtitulo2, true);
        }

        public void Text119__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.subtitulo, true);
        }

        public void Text109__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Informe de Guías de Despacho";
        }

        public void Text120__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The page total is unknown until every page is built, so the expression is stored
            // with the printed component, and Text120_GetValue_End supplies the real text later.
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        /// <summary>
        /// Called after rendering, when PageNofM can give both the current page and the final page
        /// count.
        /// </summary>
        public string Text120_GetValue_End(StiComponent sender)
        {
            return this.ToString(sender, this.PageNofM, true);
        }

        public void Text20__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Hora Emisión :";
        }

        public void Text24__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Prints the emission time using Text24's TextFormat, in the same way Text108 formats
            // the date.
            e.Value = Text24.TextFormat.Format(CheckExcelValue(sender, this.Time));
        }

        public void Text102__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Fills the footer cell with the result of Switch called with no arguments, converted
            // to text.
            e.Value = this.ToString(sender, Stimulsoft.Report.Dictionary.StiFunctionsProgrammingShortcut.Switch(), true);
        }

        public void Text122__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Column captions in this header band are constant strings. Some end in CRLF, which
            // adds a blank second line inside their box.
            e.Value = "N° \r\n";
        }

        public void Text126__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "DOCUMENTO\r\n";
        }

        public void Text127__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "ARTICULO\r\n";
        }

        public void Text128__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "VALORES\r\n";
        }

        public void Text129__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "U.Neg.\r\n";
        }

        public void Text130__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Text130 labels the destination-branch column, which Text149 fills, and Text131
            // labels the origin-branch column, which Text148 fills.
            e.Value = "S.Destino";
        }

        public void Text131__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "S.Origen";
        }

        public void Text132__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Costo";
        }

        public void Text133__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Cantidad";
        }

        public void Text134__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Costo Total\r\n";
        }

        public void Text135__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "U/M";
        }

        public void Text136__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Descripcón";
        }

        public void Text137__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Codigo";
        }

        public void Text138__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Fecha Emisión";
        }

        public void GroupHeaderBand5__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Group condition for GroupHeaderBand5: the cost-centre code of the current row, so
            // detail rows are grouped by codcen.
            e.Value = sp_invConsumos_Inf.codcen;
        }

        public void Text139__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Builds the tag as a constant 1, the document code and the document number joined by
            // " @ ". Example: coddoc 33 and numinv 1200 give "1 @ 33 @ 1200". Passing false to
            // ToString keeps these parts as plain text instead of Excel-adjusted values.
            e.Value = "1 @ " + this.ToString(sender, sp_invConsumos_Inf.coddoc, false) + " @ " + this.ToString(sender, sp_invConsumos_Inf.numinv, false);
        }

        public void Text139__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows the document number of the current row in the first column.
            e.Value = this.ToString(sender, sp_invConsumos_Inf.numinv, true);
        }

        public void Text139__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Tooltip asking the user to double-click to open the document whose identity is held
            // in the tag.
            e.Value = "Doble Click Abrir Documento";
        }

        public void Text140__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Document date of the row, formatted by Text140's TextFormat.
            e.Value = Text140.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.fecdoc));
        }

        public void Text141__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Same tag as Text139, so the article-code cell opens the same document as the number
            // cell.
            e.Value = "1 @ " + this.ToString(sender, sp_invConsumos_Inf.coddoc, false) + " @ " + this.ToString(sender, sp_invConsumos_Inf.numinv, false);
        }

        public void Text141__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invConsumos_Inf.codbus, true);
        }

        public void Text141__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento";
        }

        public void Text142__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invConsumos_Inf.nomart, true);
        }

        public void Text143__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Quantity of the row, formatted through Text143's TextFormat; the same value feeds
            // pasocantidad and the Text151 total.
            e.Value = Text143.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.cantidad));
        }

        public void Text144__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invConsumos_Inf.abruni, true);
        }

        public void Text145__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Unit cost of the row, formatted by Text145's TextFormat.
            e.Value = Text145.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.costo));
        }

        public void Text146__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Row total cost, formatted by Text146; Text152 sums this same column.
            e.Value = Text146.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.costototal));
        }

        public void Text147__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invConsumos_Inf.codcen, true);
        }

        public void Text148__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invConsumos_Inf.nomsuc_origen, true);
        }

        public void Text149__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invConsumos_Inf.nomsuc_destino, true);
        }

        /// <summary>
        /// Runs before each DataBand3 row prints and adds that row's cantidad to pasocantidad.
        /// Example: rows with 2.5 and 4 leave pasocantidad at 6.5.
        /// </summary>
        public void DataBand3_BeforePrint(object sender, System.EventArgs e)
        {
            this.pasocantidad += sp_invConsumos_Inf.cantidad;
        }

        public void Text150__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TOTAL";
        }

        public void Text151__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // SumRunning over DataBand3 adds cantidad for all printed rows. The result is deferred
            // with StoreToPrinted, and Text151_GetValue_End fills in the real value.
            e.Value = "#%#{SumRunning(DataBand3,sp_invConsumos_Inf.cantidad)}";
            e.StoreToPrinted = true;
        }

        public string Text151_GetValue_End(StiComponent sender)
        {
            // Reads the accumulated value from Text151_Sum, converts it to decimal with
            // ChangeType, then formats it. Example: quantities 3 and 7 give 10, displayed in
            // Text151's number format.
            return Text151.TextFormat.Format(CheckExcelValue(sender, ((decimal)(StiReport.ChangeType(Text151_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text152__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Same deferred running total as Text151, applied to costototal instead of cantidad.
            e.Value = "#%#{SumRunning(DataBand3,sp_invConsumos_Inf.costototal)}";
            e.StoreToPrinted = true;
        }

        public string Text152_GetValue_End(StiComponent sender)
        {
            // Converts Text152_Sum's result to decimal and formats it. Example: row costs 1500 and
            // 2500 give 4000.
            return Text152.TextFormat.Format(CheckExcelValue(sender, ((decimal)(StiReport.ChangeType(Text152_Sum.GetValue(), typeof(decimal), true)))));
        }

        /// <summary>
        /// Mirror of Informe_Consumo_Conditions for the second layout, tied to Documento = 3.
        /// </summary>
        private void Informe_Consumo_2_Conditions(object sender, EventArgs e)
        {
            // For any Documento other than 3 the component is made transparent, its border is
            // copied and cleared, and it is disabled; so with Documento = 4 only the first layout
            // remains.
            if ((this.Documento != 3))
            {
                ((IStiBrush)(sender)).Brush = new StiSolidBrush(System.Drawing.Color.Transparent);
                ((IStiBorder)(sender)).Border = (StiBorder)((IStiBorder)(sender)).Border.Clone();
                ((IStiBorder)(sender)).Border.Side = StiBorderSides.None;
                ((StiComponent)(sender)).Enabled = false;
            }
        }

        /// <summary>
        /// Company name with a trailing CRLF, as in Text107 on the first page.
        /// </summary>
        public void Text29__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_Registro_Sel.empresa, true) + "\r\n";
        }

        public void Text34__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Today's date formatted by Text34's own TextFormat.
            e.Value = Text34.TextFormat.Format(CheckExcelValue(sender, this.Today));
        }

        public void Text124__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "T.TRASLADO :";
        }

        public void Text125__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.subtitulo2, true);
        }

        public void Text91__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.subtitulo, true);
        }

        public void Text49__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Informe de Guías de Despacho";
        }

        /// <summary>
        /// Deferred page-numbering expression, resolved in Text54_GetValue_End once the page count
        /// is final.
        /// </summary>
        public void Text54__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        public string Text54_GetValue_End(StiComponent sender)
        {
            // Returns the final "page N of M" text after all pages exist.
            return this.ToString(sender, this.PageNofM, true);
        }

        public void Text8__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Hora Emisión :";
        }

        public void Text22__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Emission time formatted by Text22's TextFormat.
            e.Value = Text22.TextFormat.Format(CheckExcelValue(sender, this.Time));
        }

        /// <summary>
        /// Constant captions for the second layout's header band, matching the first layout's
        /// labels.
        /// </summary>
        public void Text66__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "N° \r\n";
        }

        public void Text77__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "DOCUMENTO\r\n";
        }

        public void Text86__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "ARTICULO\r\n";
        }

        public void Text87__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "VALORES\r\n";
        }

        public void Text90__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "U.Neg.\r\n";
        }

        public void Text93__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // In this header the only branch caption is "S.Origen".
            e.Value = "S.Origen";
        }

        public void Text94__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Costo";
        }

        public void Text95__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Cantidad";
        }

        public void Text96__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Costo Total\r\n";
        }

        public void Text97__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "U/M";
        }

        public void Text98__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Descripcón";
        }

        public void Text99__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Codigo";
        }

        public void Text100__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Fecha Emisión";
        }

        public void GroupHeaderBand2__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Groups DataBand2 rows by codcen, like GroupHeaderBand5 does on the first page.
            e.Value = sp_invConsumos_Inf.codcen;
        }

        public void Text103__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Tag built in the same "1 @ coddoc @ numinv" form as Text139, so both layouts pass
            // the same document identity.
            e.Value = "1 @ " + this.ToString(sender, sp_invConsumos_Inf.coddoc, false) + " @ " + this.ToString(sender, sp_invConsumos_Inf.numinv, false);
        }

        public void Text103__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invConsumos_Inf.numinv, true);
        }

        public void Text103__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento";
        }

        /// <summary>
        /// Document date of the row, formatted by Text104's TextFormat.
        /// </summary>
        public void Text104__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text104.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.fecdoc));
        }

        public void Text105__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "1 @ " + this.ToString(sender, sp_invConsumos_Inf.coddoc, false) + " @ " + this.ToString(sender, sp_invConsumos_Inf.numinv, false);
        }

        /// <summary>
        /// Article search code of the row; its tag and tooltip match those of Text103, so either
        /// cell refers to the same document.
        /// </summary>
        public void Text105__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invConsumos_Inf.codbus, true);
        }

        public void Text105__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento";
        }

        public void Text106__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invConsumos_Inf.nomart, true);
        }

        /// <summary>
        /// Quantity of the row, formatted by Text110's TextFormat.
        /// </summary>
        public void Text110__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text110.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.cantidad));
        }

        public void Text111__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Unit-of-measure abbreviation of the row, printed under the "U/M" caption.
            e.Value = this.ToString(sender, sp_invConsumos_Inf.abruni, true);
        }
        #endregion StiReport Designer generated code
    }
}
