/*
 * Builds a Stimulsoft report that lists inventory receipt lines from sp_invEntradas_Inf, grouped
 * by warehouse code (codbod) and, within that, by supplier RUT (rutcte). Each row shows the
 * document number, date, item code, description, type, quantity, unit price and total price.
 * Header handlers fill fixed labels, the company name from sp_Registro_Sel and the subtitulo
 * field. Totals are kept per supplier, per warehouse and for the whole listing through paired
 * StiSumDecimalFunctionService fields. Each total runs the same cycle: BeginRender resets the sum
 * and clears the text, Rendering adds the current row, and EndRender attaches a delegate that
 * formats the finished sum. Meanwhile the matching GetValue handler only stores a placeholder
 * expression, and the page counter uses the same deferred pattern, resolved when the whole report
 * ends.
 */
namespace StiReports
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Drawing.Drawing2D;
    using System.Drawing.Imaging;
    using System.Drawing.Printing;
    using System.Resources;
    using System.Windows.Forms;
    using Stimulsoft.Base;
    using Stimulsoft.Base.Localization;
    using Stimulsoft.Controls;
    using Stimulsoft.Controls.Win.DataVisualization.Charting;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Func;
    using Stimulsoft.Report.Chart;
    using Stimulsoft.Report.Dictionary;
    using Stimulsoft.Report.Engine;
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Report.Components;
    
    public partial class Entregas_por_Solicitud : Stimulsoft.Report.StiReport
    {
        
        public string RutEmpresa;
        
        public string Usuario;
        
        public int UniNegocios;
        
        public System.DateTime FecIni;
        
        public System.DateTime FecFin;
        
        public Stimulsoft.Report.LongRange numerodoc;
        
        public long numi;
        
        public long numf;
        
        public int tipo;
        
        /// <summary>
        /// Free text printed in the page header by Text10__GetValue; it is read as it stands each
        /// time the header renders, so it has to be assigned before rendering starts.
        /// </summary>
        public string subtitulo;
        
        public int uninegi;
        
        public int uninegf;
        
        public Stimulsoft.Report.Components.StiPage Page1;
        
        public Stimulsoft.Report.Components.StiPageHeaderBand PageHeaderBand2;
        
        public Stimulsoft.Report.Components.StiText Text55;
        
        public Stimulsoft.Report.Components.StiText Text56;
        
        public Stimulsoft.Report.Components.StiText Text10;
        
        public Stimulsoft.Report.Components.StiText Text53;
        
        public Stimulsoft.Report.Components.StiPageFooterBand PageFooterBand2;
        
        public Stimulsoft.Report.Components.StiText Text6;
        
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand1;
        
        public Stimulsoft.Report.Components.StiText Text11;
        
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand2;
        
        public Stimulsoft.Report.Components.StiText Text12;
        
        public Stimulsoft.Report.Components.StiHeaderBand HeaderBand1;
        
        public Stimulsoft.Report.Components.StiText Text38;
        
        public Stimulsoft.Report.Components.StiText Text39;
        
        public Stimulsoft.Report.Components.StiText Text40;
        
        public Stimulsoft.Report.Components.StiText Text41;
        
        public Stimulsoft.Report.Components.StiText Text42;
        
        public Stimulsoft.Report.Components.StiText Text43;
        
        public Stimulsoft.Report.Components.StiText Text3;
        
        public Stimulsoft.Report.Components.StiText Text7;
        
        public Stimulsoft.Report.Components.StiDataBand Datasp_invTrazaOC_PE;
        
        public Stimulsoft.Report.Components.StiText Datasp_invTrazaOC_PE_numOC;
        
        public Stimulsoft.Report.Components.StiInteraction Datasp_invTrazaOC_PE_numOC_Interaction;
        
        public Stimulsoft.Report.Components.StiText Datasp_invTrazaOC_PE_fecdoc;
        
        public Stimulsoft.Report.Components.StiText Datasp_invTrazaOC_PE_codbus;
        
        public Stimulsoft.Report.Components.StiText Datasp_invTrazaOC_PE_nomart;
        
        public Stimulsoft.Report.Components.StiText Datasp_invTrazaOC_PE_cantidad;
        
        public Stimulsoft.Report.Components.StiText Text1;
        
        public Stimulsoft.Report.Components.StiText Text2;
        
        public Stimulsoft.Report.Components.StiText Text9;
        
        public Stimulsoft.Report.Components.StiGroupFooterBand GroupFooterBand2;
        
        public Stimulsoft.Report.Components.StiText Text14;
        
        public Stimulsoft.Report.Components.StiText Text18;
        
        /// <summary>
        /// Running sum behind the supplier quantity total in Text18; the GroupHeaderBand2 handlers
        /// reset it, feed it each row and read it when the supplier group closes, and Text19_Sum
        /// and Text20_Sum follow the same cycle for unit and total price.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text18_Sum;
        
        public Stimulsoft.Report.Components.StiText Text19;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text19_Sum;
        
        public Stimulsoft.Report.Components.StiText Text20;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text20_Sum;
        
        public Stimulsoft.Report.Components.StiGroupFooterBand GroupFooterBand1;
        
        public Stimulsoft.Report.Components.StiText Text13;
        
        public Stimulsoft.Report.Components.StiText Text15;
        
        /// <summary>
        /// Running sum behind the warehouse quantity total in Text15; it is driven by the
        /// GroupHeaderBand1 handlers, so it spans every supplier within one warehouse, and
        /// Text16_Sum and Text17_Sum work the same way.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text15_Sum;
        
        public Stimulsoft.Report.Components.StiText Text16;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text16_Sum;
        
        public Stimulsoft.Report.Components.StiText Text17;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text17_Sum;
        
        public Stimulsoft.Report.Components.StiFooterBand FooterBand1;
        
        public Stimulsoft.Report.Components.StiText Text8;
        
        public Stimulsoft.Report.Components.StiText Text4;
        
        /// <summary>
        /// Running sum behind the grand quantity total in Text4; it is driven by the data band
        /// handlers, so it covers every listed row, and Text5_Sum does the same for total price.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text4_Sum;
        
        public Stimulsoft.Report.Components.StiText Text5;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text5_Sum;
        
        public Stimulsoft.Report.Components.StiWatermark Page1_Watermark;
        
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
        
        /// <summary>
        /// Supplies only the company name that Text55 prints at the top of each page.
        /// </summary>
        public sp_Registro_SelDataSource sp_Registro_Sel;
        
        public conUnidadNegocioDataSource conUnidadNegocio;
        
        public DatosUnidaddeNegocioDataSource DatosUnidaddeNegocio;
        
        public ListaUsuariosDataSource ListaUsuarios;
        
        /// <summary>
        /// Row source for every data cell, both group conditions and all sums; each handler reads
        /// the columns of whatever row is current when it runs.
        /// </summary>
        public sp_invEntradas_InfDataSource sp_invEntradas_Inf;
        
        /// <summary>
        /// Every handler below dereferences the component, sum and data-source fields, so
        /// InitializeComponent must have set them before rendering starts.
        /// </summary>
        public Entregas_por_Solicitud()
        {
            this.InitializeComponent();
        }

        public void Text55__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Appends a line break after the company name, so the text always ends with an empty
            // second line.
            e.Value = this.ToString(sender, this.sp_Registro_Sel.empresa, true) + "\r\n";
        }
        
        public void Text56__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Today goes through CheckExcelValue and then Text56's own TextFormat, so the date
            // layout is set on the component rather than here.
            e.Value = this.Text56.TextFormat.Format(this.CheckExcelValue(sender, this.Today));
        }
        
        public void Text10__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.subtitulo, true);
        }
        
        public void Text53__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Recepciones de Compra e Internas";
        }
        
        public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Returns the PageNofM expression rather than a value; the page total M is unknown
            // while pages are still being produced.
            e.Value = "#%#{PageNofM}";
            // StoreToPrinted keeps this placeholder on the printed component, so
            // Text6_GetValue_End can replace it once rendering is complete.
            e.StoreToPrinted = true;
        }
        
        public string Text6_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Runs only after Entregas_por_SolicitudWordsToEnd__EndRender attaches it, when
            // PageNofM can give the final count, for example "Page 2 of 5" rather than a partial
            // total.
            return this.ToString(sender, this.PageNofM, true);
        }
        
        public void GroupHeaderBand1__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Outer group condition: a new warehouse group, with its own header and totals, starts
            // when codbod differs from the previous row.
            e.Value = this.sp_invEntradas_Inf.codbod;
        }
        
        public void Text11__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "BODEGA: " + this.ToString(sender, this.sp_invEntradas_Inf.nombod, true);
        }
        
        public void GroupHeaderBand2__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Inner group condition: within a warehouse, supplier totals restart each time rutcte
            // changes from one row to the next.
            e.Value = this.sp_invEntradas_Inf.rutcte;
        }
        
        public void Text12__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Builds the supplier line from RUT, check digit and name; for example, rutcte
            // 12345678, digcte 9 and nomcte N give "PROVEEDOR: 12345678-9   N".
            e.Value = ("PROVEEDOR: " + this.ToString(sender, this.sp_invEntradas_Inf.rutcte, true) + "-" + this.ToString(sender, this.sp_invEntradas_Inf.digcte, true) + "   " + this.ToString(sender, this.sp_invEntradas_Inf.nomcte, true));
        }
        
        public void Text38__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Fecha Emisión";
        }
        
        public void Text39__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "N° \r\n";
        }
        
        public void Text40__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Codigo";
        }
        
        public void Text41__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Cantidad";
        }
        
        public void Text42__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "P.Total\r\n";
        }
        
        public void Text43__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Descripcón";
        }
        
        public void Text3__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "P.Unitario\r\n";
        }
        
        public void Text7__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Tipo\r\n";
        }
        
        public void Datasp_invTrazaOC_PE_numOC__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Tag for the document number cell, joining a leading 1, coddoc and numinv with " @ ";
            // for example, coddoc FC and numinv 1052 give "1 @ FC @ 1052". The third argument to
            // ToString here is false, while the visible cell passes true.
            e.Value = ("1 @ " + this.ToString(sender, this.sp_invEntradas_Inf.coddoc, false) + " @ " + this.ToString(sender, this.sp_invEntradas_Inf.numinv, false));
        }
        
        public void Datasp_invTrazaOC_PE_numOC__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Visible document number; the tag built above carries the document code alongside it.
            e.Value = this.ToString(sender, this.sp_invEntradas_Inf.numinv, true);
        }
        
        public void Datasp_invTrazaOC_PE_numOC__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Hover text on the document number cell, telling the user to double-click to open the
            // document.
            e.Value = "DOBLE CLICK ABRIR DOCUMENTO";
        }
        
        public void Datasp_invTrazaOC_PE_fecdoc__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The row's fecdoc goes through CheckExcelValue and then this cell's TextFormat, so
            // the date pattern comes from the component settings.
            e.Value = this.Datasp_invTrazaOC_PE_fecdoc.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invEntradas_Inf.fecdoc));
        }
        
        public void Datasp_invTrazaOC_PE_codbus__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invEntradas_Inf.codbus, true);
        }
        
        public void Datasp_invTrazaOC_PE_nomart__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invEntradas_Inf.nomart, true);
        }
        
        public void Datasp_invTrazaOC_PE_cantidad__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Quantity is formatted by the cell's TextFormat, as are the unit and total prices in
            // Text1 and Text2.
            e.Value = this.Datasp_invTrazaOC_PE_cantidad.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invEntradas_Inf.cantidad));
        }
        
        public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text1.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invEntradas_Inf.preuni));
        }
        
        public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text2.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invEntradas_Inf.pretot));
        }
        
        public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // This is the row's tipo column from sp_invEntradas_Inf, not the report's own int tipo
            // field.
            e.Value = this.ToString(sender, this.sp_invEntradas_Inf.tipo, true);
        }
        
        public void Text14__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TOTAL PROVEEDOR";
        }
        
        public void Text18__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Placeholder for the supplier quantity total; the printed value comes from
            // Text18_GetValue_End, which GroupHeaderBand2__EndRender attaches once the group's
            // rows are summed.
            e.Value = "#%#{Sum(GroupHeaderBand2,sp_invEntradas_Inf.cantidad)}";
            e.StoreToPrinted = true;
        }
        
        public string Text18_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // GetValue returns an object, so it is converted to decimal before formatting; for
            // example, cantidad values 3 and 4.5 in one supplier group give 7.5, which is then
            // formatted by Text18's TextFormat.
            return this.Text18.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(StiReport.ChangeType(this.Text18_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text19__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Unit prices are added, not averaged: two rows priced 100 and 250 show 350 in the
            // supplier footer.
            e.Value = "#%#{Sum(GroupHeaderBand2,sp_invEntradas_Inf.preuni)}";
            e.StoreToPrinted = true;
        }
        
        public string Text19_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Same conversion and formatting as Text18_GetValue_End, applied to the supplier
            // unit-price sum.
            return this.Text19.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(StiReport.ChangeType(this.Text19_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text20__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Placeholder for the supplier total-price sum, resolved later by Text20_GetValue_End.
            e.Value = "#%#{Sum(GroupHeaderBand2,sp_invEntradas_Inf.pretot)}";
            e.StoreToPrinted = true;
        }
        
        public string Text20_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Formats the supplier total-price sum with Text20's TextFormat after converting it to
            // decimal.
            return this.Text20.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(StiReport.ChangeType(this.Text20_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text13__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TOTAL BODEGA";
        }
        
        public void Text15__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Scoped to GroupHeaderBand1, so this quantity total spans every supplier within the
            // current warehouse.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invEntradas_Inf.cantidad)}";
            e.StoreToPrinted = true;
        }
        
        public string Text15_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Resolves the warehouse quantity total from Text15_Sum when
            // GroupHeaderBand1__EndRender attaches it.
            return this.Text15.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(StiReport.ChangeType(this.Text15_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text16__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The warehouse unit-price figure is also a plain sum across every row in the
            // warehouse.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invEntradas_Inf.preuni)}";
            e.StoreToPrinted = true;
        }
        
        public string Text16_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Converts the warehouse unit-price sum to decimal and formats it with Text16's
            // TextFormat.
            return this.Text16.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(StiReport.ChangeType(this.Text16_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text17__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Placeholder for the warehouse total-price sum, resolved later by
            // Text17_GetValue_End.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invEntradas_Inf.pretot)}";
            e.StoreToPrinted = true;
        }
        
        public string Text17_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Formats the warehouse total-price sum with Text17's TextFormat after converting it
            // to decimal.
            return this.Text17.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(StiReport.ChangeType(this.Text17_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text8__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TOTAL";
        }
        
        public void Text4__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Scoped to the data band, so this total covers every row of the listing across all
            // warehouses; the grand total has no unit-price column.
            e.Value = "#%#{Sum(Datasp_invTrazaOC_PE,sp_invEntradas_Inf.cantidad)}";
            e.StoreToPrinted = true;
        }
        
        public string Text4_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Converts the grand quantity sum to decimal and formats it with Text4's TextFormat.
            return this.Text4.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(StiReport.ChangeType(this.Text4_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text5__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Placeholder for the grand total price, replaced through Text5_GetValue_End when the
            // data band finishes.
            e.Value = "#%#{Sum(Datasp_invTrazaOC_PE,sp_invEntradas_Inf.pretot)}";
            e.StoreToPrinted = true;
        }
        
        public string Text5_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Ignores Text5's TextFormat and uses "N0": group separators and no decimals, rounded,
            // so 1234567.4 prints as "1,234,567" under a culture with comma separators.
            return string.Format("{0:N0}", ((decimal)(StiReport.ChangeType(this.Text5_Sum.GetValue(), typeof(decimal), true))));
        }
        
        public void GroupHeaderBand2__BeginRender(object sender, System.EventArgs e)
        {
            // Init clears the previous supplier's running sum; without it each supplier total
            // would include all earlier suppliers. Clearing TextValue drops any text left over
            // from the previous group.
            this.Text18_Sum.Init();
            this.Text18.TextValue = "";
            this.Text19_Sum.Init();
            this.Text19.TextValue = "";
            this.Text20_Sum.Init();
            this.Text20.TextValue = "";
        }
        
        public void GroupHeaderBand1__BeginRender(object sender, System.EventArgs e)
        {
            // Resets the warehouse sums and their texts at the start of each warehouse group, for
            // the same reason as the supplier reset.
            this.Text15_Sum.Init();
            this.Text15.TextValue = "";
            this.Text16_Sum.Init();
            this.Text16.TextValue = "";
            this.Text17_Sum.Init();
            this.Text17.TextValue = "";
        }
        
        public void Datasp_invTrazaOC_PE__BeginRender(object sender, System.EventArgs e)
        {
            // Resets the grand totals once when the data band starts, so a second render of the
            // report starts again from zero.
            this.Text4_Sum.Init();
            this.Text4.TextValue = "";
            this.Text5_Sum.Init();
            this.Text5.TextValue = "";
        }
        
        public void GroupHeaderBand2__EndRender(object sender, System.EventArgs e)
        {
            // Swaps the placeholder text for delegates that read the finished supplier sums; each
            // assignment is independent, so their order has no effect.
            this.Text18.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text18_GetValue_End));
            this.Text20.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text20_GetValue_End));
            this.Text19.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text19_GetValue_End));
        }
        
        public void GroupHeaderBand1__EndRender(object sender, System.EventArgs e)
        {
            // Same hand-off for the warehouse totals once all of a warehouse's rows have been
            // added.
            this.Text15.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text15_GetValue_End));
            this.Text17.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text17_GetValue_End));
            this.Text16.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text16_GetValue_End));
        }
        
        public void Datasp_invTrazaOC_PE__EndRender(object sender, System.EventArgs e)
        {
            // Attaches the grand-total formatters after the last data row has been added.
            this.Text4.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text4_GetValue_End));
            this.Text5.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text5_GetValue_End));
        }
        
        public void GroupHeaderBand2__Rendering(object sender, System.EventArgs e)
        {
            // Adds the current row's quantity, unit price and total price into the supplier sums,
            // which hold every row seen since the last supplier reset.
            this.Text18_Sum.CalcItem(this.sp_invEntradas_Inf.cantidad);
            this.Text19_Sum.CalcItem(this.sp_invEntradas_Inf.preuni);
            this.Text20_Sum.CalcItem(this.sp_invEntradas_Inf.pretot);
        }
        
        public void GroupHeaderBand1__Rendering(object sender, System.EventArgs e)
        {
            // Feeds the same row values into the warehouse sums, which are reset less often and so
            // keep accumulating across suppliers.
            this.Text15_Sum.CalcItem(this.sp_invEntradas_Inf.cantidad);
            this.Text16_Sum.CalcItem(this.sp_invEntradas_Inf.preuni);
            this.Text17_Sum.CalcItem(this.sp_invEntradas_Inf.pretot);
        }
        
        public void Datasp_invTrazaOC_PE__Rendering(object sender, System.EventArgs e)
        {
            // Only quantity and total price feed the grand totals, matching the two footer cells.
            this.Text4_Sum.CalcItem(this.sp_invEntradas_Inf.cantidad);
            this.Text5_Sum.CalcItem(this.sp_invEntradas_Inf.pretot);
        }
        
        public void Entregas_por_SolicitudWordsToEnd__EndRender(object sender, System.EventArgs e)
        {
            // Runs when the whole report has been rendered, so the delegate attached here sees the
            // final page count for the "page N of M" text.
            this.Text6.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text6_GetValue_End));
        }
    }
}
