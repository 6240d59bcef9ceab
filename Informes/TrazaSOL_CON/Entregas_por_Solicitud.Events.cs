/*
 * Supplies the event handlers of a Stimulsoft report that lists requests (SOL) per business unit,
 * with their quantities, consumptions and balances, reading almost every value from the current
 * row of sp_invTrazaSOL_CON. Heading texts return fixed captions, the current date and the company
 * name from sp_Registro_Sel. Row texts format fields through each component's own TextFormat after
 * CheckExcelValue. Rows are grouped by codcen, and two sets of three sum services build per-unit
 * totals and report totals. Each total follows one cycle: BeginRender resets the sum, Rendering
 * adds the current row, and EndRender swaps the text for a getter that formats the finished sum,
 * so each printed placeholder is resolved only after its rows have been added.
 */
namespace StiReports
{
    using Stimulsoft.Report;
    using Stimulsoft.Report.Components;
    using System.Drawing.Printing;
    using Stimulsoft.Report.Dictionary;
    using Stimulsoft.Report.Chart;
    using Stimulsoft.Report.Print;
    using Stimulsoft.Report.Export;
    using Stimulsoft.Report.Styles;
    using System;
    
    
    /// <summary>
    /// Summary description for Entregas_por_Solicitud.
    /// </summary>
    public partial class Entregas_por_Solicitud : Stimulsoft.Report.StiReport
    {
        
        public string RutEmpresa;
        
        public string Usuario;
        
        public int UniNegocios;
        
        public bool SoloSaldo;
        
        public System.DateTime FecIni;
        
        public System.DateTime FecFin;
        
        public string Articulo;
        
        /// <summary>
        /// Read only by Text10__GetValue, which prints it as a line under the report title.
        /// </summary>
        public string subtitulo;

        public StiPage Page1;

        public StiPageHeaderBand PageHeaderBand1;

        public StiText Text19;

        public StiText Text25;

        public StiText Text34;

        public StiText Text38;

        public StiText Text39;

        public StiText Text40;

        public StiText Text41;

        public StiText Text42;

        public StiText Text43;

        public StiText Text46;

        public StiText Text2;

        public StiText Text4;

        public StiText Text10;

        public StiText Text13;

        public StiPageFooterBand PageFooterBand2;

        public StiText Text5;

        public StiGroupHeaderBand GroupHeaderBand1;

        public StiText Text17;

        public StiText Text8;

        public StiDataBand Datasp_invTrazaOC_PE;

        public StiText Datasp_invTrazaOC_PE_numOC;

        public StiInteraction Datasp_invTrazaOC_PE_numOC_Interaction;

        public StiText Datasp_invTrazaOC_PE_fecdoc;

        public StiText Datasp_invTrazaOC_PE_codbus;

        public StiText Datasp_invTrazaOC_PE_nomart;

        public StiText Datasp_invTrazaOC_PE_fecent;

        public StiText Datasp_invTrazaOC_PE_numPE;

        public StiText Datasp_invTrazaOC_PE_cantidadPE;

        public StiText Datasp_invTrazaOC_PE_fecdocPE;

        public StiText Text6;

        public StiText Text14;

        public StiInteraction Text14_Interaction;

        public StiText Text15;

        public StiText Text16;

        public StiText Text18;

        public StiText Text20;

        public StiText Text21;

        public StiText Text22;

        public StiText Text23;

        public StiText Text26;

        public StiDataBand DataBand1;

        public StiGroupFooterBand GroupFooterBand1;

        public StiText Text63;

        public StiText Text1;

        /// <summary>
        /// Accumulates cantidad for the business-unit footer. It is reset in
        /// GroupHeaderBand1__BeginRender, fed in GroupHeaderBand1__Rendering and read by
        /// Text1_GetValue_End. Text3_Sum and Text7_Sum follow the same cycle for cantidadCON and
        /// Saldo.
        /// </summary>
        public StiSumDecimalFunctionService Text1_Sum;

        public StiText Text3;

        public StiSumDecimalFunctionService Text3_Sum;

        public StiText Text7;

        public StiSumDecimalFunctionService Text7_Sum;

        public StiFooterBand FooterBand2;
        
        public StiText Text107;

        public StiText Text9;

        /// <summary>
        /// Report-wide counterpart of Text1_Sum. It is reset in Datasp_invTrazaOC_PE__BeginRender,
        /// fed in Datasp_invTrazaOC_PE__Rendering and read by Text9_GetValue_End. Text11_Sum and
        /// Text12_Sum do the same for cantidadCON and Saldo.
        /// </summary>
        public StiSumDecimalFunctionService Text9_Sum;

        public StiText Text11;

        public StiSumDecimalFunctionService Text11_Sum;

        public StiText Text12;

        public StiSumDecimalFunctionService Text12_Sum;

        public StiWatermark Page1_Watermark;

        public StiPrinterSettings Entregas_por_Solicitud_PrinterSettings;

        public StiStyle StyleTitle1;

        public StiStyle StyleTitle2;

        public StiStyle StyleHeader1;

        public StiStyle StyleHeader2;

        public StiStyle StyleHeader3;

        public StiStyle StyleHeader4;

        public StiStyle StyleData1;

        public StiStyle StyleData2;

        public StiStyle StyleData3;

        public StiStyle StyleFooter1;

        public StiStyle StyleFooter2;

        public StiCrossTabStyle StyleCrossTab;

        /// <summary>
        /// Heading data source; of its fields, only empresa is read here, by Text25.
        /// </summary>
        public sp_Registro_SelDataSource sp_Registro_Sel;

        /// <summary>
        /// Row data source for the report body; its current row supplies every detail cell, the
        /// group key codcen and each value added to the sums.
        /// </summary>
        public sp_invTrazaSOL_CONDataSource sp_invTrazaSOL_CON;

        public conUnidadNegocioDataSource conUnidadNegocio;

        public DatosUnidaddeNegocioDataSource DatosUnidaddeNegocio;

        public ListaUsuariosDataSource ListaUsuarios;

        public ListaArticulosDataSource ListaArticulos;
        
        public Entregas_por_Solicitud()
        {
            this.InitializeComponent();
        }

        public void Text19__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Entregas por Solicitud";
        }

        public void Text25__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Company name followed by a line break, so the heading text always ends on a new
            // line.
            e.Value = ((string)(this.ToString(sender, sp_Registro_Sel.empresa, true))) + "\r\n";
        }

        public void Text34__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Prints today's date in the format set on Text34 itself, so a change of date format
            // is made on that component, not here.
            e.Value = this.Text34.TextFormat.Format(this.CheckExcelValue(sender, Today));
        }

        public void Text38__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Fecha Emisión";
        }

        public void Text39__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "N° SOL.\r\n";
        }

        public void Text40__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Codigo";
        }

        public void Text41__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Cant. Solicitud";
        }

        public void Text42__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Cant.Entregada\r\n";
        }

        public void Text43__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Descripcón";
        }

        public void Text46__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Saldo\r\n";
        }

        public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "N° Con.\r\n";
        }

        public void Text2__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "N° de consumo";
        }

        public void Text4__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Usuario\r\n";
        }

        public void Text10__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.subtitulo, true);
        }

        public void Text13__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Fecha Entrega";
        }

        public void Text5__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The "#%#" prefix marks an expression that cannot be evaluated yet, because the total
            // page count is known only after the last page. StoreToPrinted keeps the placeholder
            // on the printed component so it can be replaced later by Text5_GetValue_End.
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        public string Text5_GetValue_End(StiComponent sender)
        {
            // Used only after Entregas_por_SolicitudWordsToEnd__EndRender assigns it, by which
            // point PageNofM reflects the final page total.
            return this.ToString(sender, this.PageNofM, true);
        }

        public void GroupHeaderBand1__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Group key: rows sharing a codcen value fall under one business-unit header, and the
            // footer sums cover exactly those rows.
            e.Value = sp_invTrazaSOL_CON.codcen;
        }

        public void Text17__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Unidad de Negocio :";
        }

        public void Text8__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Joins the unit code and its description, e.g. codcen 10 and descripcion "Norte" give
            // "10 - Norte".
            e.Value = this.ToString(sender, sp_invTrazaSOL_CON.codcen, true) + " - " + this.ToString(sender, sp_invTrazaSOL_CON.descripcion, true);
        }

        public void Datasp_invTrazaOC_PE_numOC__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Packs a fixed "1", the document code and the request number into the tag, separated
            // by " @ ". For example, coddoc 7 and numSOL 125 give "1 @ 7 @ 125". The tooltip asks
            // for a double click, and this tag carries the values that identify the document.
            e.Value = "1 @ " + this.ToString(sender, sp_invTrazaSOL_CON.coddoc, false) + " @ " + this.ToString(sender, sp_invTrazaSOL_CON.numSOL, false);
        }

        public void Datasp_invTrazaOC_PE_numOC__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows the same numSOL that the tag carries, so the visible number matches the
            // referenced document.
            e.Value = this.ToString(sender, sp_invTrazaSOL_CON.numSOL, true);
        }

        public void Datasp_invTrazaOC_PE_numOC__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento";
        }

        public void Datasp_invTrazaOC_PE_fecdoc__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The request date is formatted by this component's TextFormat, not by code here.
            e.Value = this.Datasp_invTrazaOC_PE_fecdoc.TextFormat.Format(this.CheckExcelValue(sender, sp_invTrazaSOL_CON.fecdoc));
        }

        public void Datasp_invTrazaOC_PE_codbus__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invTrazaSOL_CON.codbus, true);
        }

        public void Datasp_invTrazaOC_PE_nomart__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invTrazaSOL_CON.nomart, true);
        }
        
        public void Datasp_invTrazaOC_PE_fecent__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Despite the component name, this cell shows numCON, the consumption number under the
            // "N° Con." caption.
            e.Value = this.ToString(sender, sp_invTrazaSOL_CON.numCON, true);
        }

        public void Datasp_invTrazaOC_PE_numPE__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows cantidad, the same field that Text1 and Text9 total, so the column and its
            // totals always agree.
            e.Value = this.Datasp_invTrazaOC_PE_numPE.TextFormat.Format(this.CheckExcelValue(sender, sp_invTrazaSOL_CON.cantidad));
        }

        public void Datasp_invTrazaOC_PE_cantidadPE__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows Saldo, the field totaled by Text7 and Text12.
            e.Value = this.Datasp_invTrazaOC_PE_cantidadPE.TextFormat.Format(this.CheckExcelValue(sender, sp_invTrazaSOL_CON.Saldo));
        }

        public void Datasp_invTrazaOC_PE_fecdocPE__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows cantidadCON, the field totaled by Text3 and Text11.
            e.Value = this.Datasp_invTrazaOC_PE_fecdocPE.TextFormat.Format(this.CheckExcelValue(sender, sp_invTrazaSOL_CON.cantidadCON));
        }

        public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows loging, the user value for the "Usuario" column, passed through this
            // component's TextFormat.
            e.Value = this.Text6.TextFormat.Format(this.CheckExcelValue(sender, sp_invTrazaSOL_CON.loging));
        }

        public void Text14__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Same tag layout as Datasp_invTrazaOC_PE_numOC__GetTag, so both detail sets carry
            // identical document references.
            e.Value = "1 @ " + this.ToString(sender, sp_invTrazaSOL_CON.coddoc, false) + " @ " + this.ToString(sender, sp_invTrazaSOL_CON.numSOL, false);
        }

        public void Text14__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invTrazaSOL_CON.numSOL, true);
        }

        public void Text14__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento";
        }

        /// <summary>
        /// Text14 through Text23 repeat the fields of the Datasp_invTrazaOC_PE cells one for one,
        /// each with its own TextFormat; Text26 alone adds fecent.
        /// </summary>
        public void Text15__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text15.TextFormat.Format(this.CheckExcelValue(sender, sp_invTrazaSOL_CON.fecdoc));
        }

        public void Text16__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invTrazaSOL_CON.codbus, true);
        }

        public void Text18__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invTrazaSOL_CON.nomart, true);
        }

        public void Text20__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_invTrazaSOL_CON.numCON, true);
        }

        public void Text21__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text21.TextFormat.Format(this.CheckExcelValue(sender, sp_invTrazaSOL_CON.cantidad));
        }

        public void Text22__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text22.TextFormat.Format(this.CheckExcelValue(sender, sp_invTrazaSOL_CON.Saldo));
        }

        public void Text23__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text23.TextFormat.Format(this.CheckExcelValue(sender, sp_invTrazaSOL_CON.cantidadCON));
        }

        public void Text26__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The delivery date fecent appears only in this cell.
            e.Value = this.Text26.TextFormat.Format(this.CheckExcelValue(sender, sp_invTrazaSOL_CON.fecent));
        }

        public void Text63__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The constant caption still goes through CheckExcelValue and TextFormat, the same way
            // the data cells do.
            e.Value = this.Text63.TextFormat.Format(this.CheckExcelValue(sender, "TOTAL UNIDAD DE NEGOCIO"));
        }

        public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Placeholder for the business-unit sum of cantidad. The real value comes later from
            // Text1_GetValue_End, once GroupHeaderBand1__EndRender installs it.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invTrazaSOL_CON.cantidad)}";
            e.StoreToPrinted = true;
        }

        public string Text1_GetValue_End(StiComponent sender)
        {
            // Converts the accumulated sum to decimal with ChangeType before formatting. For
            // example, rows with cantidad 4, 6 and 10 in one unit give 20, printed in Text1's
            // format.
            return this.Text1.TextFormat.Format(this.CheckExcelValue(sender, ((System.Decimal)(StiReport.ChangeType(Text1_Sum.GetValue(), typeof(System.Decimal), true)))));
        }

        public void Text3__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Same deferred pattern for cantidadCON; Text3_GetValue_End supplies the value.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invTrazaSOL_CON.cantidadCON)}";
            e.StoreToPrinted = true;
        }

        public string Text3_GetValue_End(StiComponent sender)
        {
            return this.Text3.TextFormat.Format(this.CheckExcelValue(sender, ((System.Decimal)(StiReport.ChangeType(Text3_Sum.GetValue(), typeof(System.Decimal), true)))));
        }

        public void Text7__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Same deferred pattern for Saldo; Text7_GetValue_End supplies the value.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invTrazaSOL_CON.Saldo)}";
            e.StoreToPrinted = true;
        }

        public string Text7_GetValue_End(StiComponent sender)
        {
            return this.Text7.TextFormat.Format(this.CheckExcelValue(sender, ((System.Decimal)(StiReport.ChangeType(Text7_Sum.GetValue(), typeof(System.Decimal), true)))));
        }

        public void Text107__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TOTAL INFORME\r\n";
        }

        public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Scoped to Datasp_invTrazaOC_PE instead of GroupHeaderBand1, this is the whole-report
            // total printed beside "TOTAL INFORME".
            e.Value = "#%#{Sum(Datasp_invTrazaOC_PE,sp_invTrazaSOL_CON.cantidad)}";
            e.StoreToPrinted = true;
        }

        public string Text9_GetValue_End(StiComponent sender)
        {
            // Formats the report-wide cantidad sum the same way Text1_GetValue_End formats the
            // unit sum.
            return this.Text9.TextFormat.Format(this.CheckExcelValue(sender, ((System.Decimal)(StiReport.ChangeType(Text9_Sum.GetValue(), typeof(System.Decimal), true)))));
        }

        public void Text11__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{Sum(Datasp_invTrazaOC_PE,sp_invTrazaSOL_CON.cantidadCON)}";
            e.StoreToPrinted = true;
        }

        public string Text11_GetValue_End(StiComponent sender)
        {
            return this.Text11.TextFormat.Format(this.CheckExcelValue(sender, ((System.Decimal)(StiReport.ChangeType(Text11_Sum.GetValue(), typeof(System.Decimal), true)))));
        }

        public void Text12__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{Sum(Datasp_invTrazaOC_PE,sp_invTrazaSOL_CON.Saldo)}";
            e.StoreToPrinted = true;
        }

        public string Text12_GetValue_End(StiComponent sender)
        {
            return this.Text12.TextFormat.Format(this.CheckExcelValue(sender, ((System.Decimal)(StiReport.ChangeType(Text12_Sum.GetValue(), typeof(System.Decimal), true)))));
        }

        public void GroupHeaderBand1__BeginRender(object sender, System.EventArgs e)
        {
            // Resets the sums at the start of each group, so a unit's total holds only its own
            // rows. Clearing TextValue drops the previous group's printed text. Without Init,
            // units summing 20 and 15 would show 20 and then 35.
            this.Text1_Sum.Init();
            this.Text1.TextValue = "";
            this.Text3_Sum.Init();
            this.Text3.TextValue = "";
            this.Text7_Sum.Init();
            this.Text7.TextValue = "";
        }

        public void Datasp_invTrazaOC_PE__BeginRender(object sender, System.EventArgs e)
        {
            // Resets the report-wide sums when the data band starts, so the totals count only this
            // run's rows.
            this.Text9_Sum.Init();
            this.Text9.TextValue = "";
            this.Text11_Sum.Init();
            this.Text11.TextValue = "";
            this.Text12_Sum.Init();
            this.Text12.TextValue = "";
        }

        public void GroupHeaderBand1__EndRender(object sender, System.EventArgs e)
        {
            // Installs the end getters only after the group is complete, so Text1, Text7 and Text3
            // format finished sums rather than partial ones.
            this.Text1.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text1_GetValue_End));
            this.Text7.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text7_GetValue_End));
            this.Text3.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text3_GetValue_End));
        }

        public void Datasp_invTrazaOC_PE__EndRender(object sender, System.EventArgs e)
        {
            // Same swap for the report totals once the data band has finished.
            this.Text9.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text9_GetValue_End));
            this.Text12.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text12_GetValue_End));
            this.Text11.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text11_GetValue_End));
        }

        public void GroupHeaderBand1__Rendering(object sender, System.EventArgs e)
        {
            // Adds the current row's three values, once per call. For example, rows (cantidad 4,
            // cantidadCON 3, Saldo 1) and (6, 6, 0) leave the unit sums at 10, 9 and 1.
            this.Text1_Sum.CalcItem(sp_invTrazaSOL_CON.cantidad);
            this.Text3_Sum.CalcItem(sp_invTrazaSOL_CON.cantidadCON);
            this.Text7_Sum.CalcItem(sp_invTrazaSOL_CON.Saldo);
        }

        public void Datasp_invTrazaOC_PE__Rendering(object sender, System.EventArgs e)
        {
            // Adds the same three fields to the report-wide sums, which are not reset between
            // business units.
            this.Text9_Sum.CalcItem(sp_invTrazaSOL_CON.cantidad);
            this.Text11_Sum.CalcItem(sp_invTrazaSOL_CON.cantidadCON);
            this.Text12_Sum.CalcItem(sp_invTrazaSOL_CON.Saldo);
        }

        public void Entregas_por_SolicitudWordsToEnd__EndRender(object sender, System.EventArgs e)
        {
            // Runs at the end of the report, when the page total is final, and hands Text5 the
            // getter that replaces its "#%#{PageNofM}" placeholder.
            this.Text5.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text5_GetValue_End));
        }
    }
}
#pragma warning restore 1591
