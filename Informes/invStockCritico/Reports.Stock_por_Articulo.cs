/*
 * Builds a Stimulsoft report of critical stock levels with two alternative pages. One page lists
 * articles grouped by warehouse; the other groups rows by article code. Both read their rows from
 * sp_invStock_Critico and take the company trade name for the header from sp_Registro_Sel. The
 * caller sets tipostock before rendering, and each page's Conditions handler disables its page
 * unless tipostock matches, so 1 shows the per-warehouse page and 2 the consolidated one. On the
 * consolidated page, group-band events reset, accumulate and finally write per-group sums into the
 * total cells, and page-number cells are filled only after the whole report has rendered.
 */
namespace Reports
{
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Base.Localization;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Dictionary;
    using Stimulsoft.Report.Components;
    using Stimulsoft.Report.Print;
    using System;
    using System.Data;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Drawing.Printing;
    
    
    public partial class Stock_por_Articulo : Stimulsoft.Report.StiReport
    {
        
        public string RutEmpresa;
        
        public int SoloSaldo;
        
        public decimal Stock;
        
        public decimal Entradas;
        
        public decimal Salidas;
        
        // 1 Por Bodega, 2 Consolidado
        public int tipostock;

        public Stimulsoft.Report.Components.StiPage Stock_por_Bodega;
        
        public Stimulsoft.Report.Components.StiPageHeaderBand PageHeaderBand1;
        
        public Stimulsoft.Report.Components.StiText Text6;
        
        public Stimulsoft.Report.Components.StiText Text2;
        
        public Stimulsoft.Report.Components.StiText Text1;
        
        public Stimulsoft.Report.Components.StiPageFooterBand PageFooterBand1;
        
        public Stimulsoft.Report.Components.StiText Text5;
        
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand1;
        
        public Stimulsoft.Report.Components.StiText Text15;
        
        public Stimulsoft.Report.Components.StiText Text16;
        
        public Stimulsoft.Report.Components.StiHeaderBand HeaderBand1;
        
        public Stimulsoft.Report.Components.StiText Text10;
        
        public Stimulsoft.Report.Components.StiText Text12;
        
        public Stimulsoft.Report.Components.StiText Text13;
        
        public Stimulsoft.Report.Components.StiText Text8;
        
        public Stimulsoft.Report.Components.StiInteraction Text8_Interaction;
        
        public Stimulsoft.Report.Components.StiText Text18;
        
        public Stimulsoft.Report.Components.StiText Text3;
        
        public Stimulsoft.Report.Components.StiText Text4;

        public Stimulsoft.Report.Components.StiText Text28;

        public Stimulsoft.Report.Components.StiDataBand Datasp_invStock_Valorizado;
        
        public Stimulsoft.Report.Components.StiText Datasp_invStock_Valorizado_codbus;
        
        public Stimulsoft.Report.Components.StiInteraction Datasp_invStock_Valorizado_codbus_Interaction;
        
        public Stimulsoft.Report.Components.StiText Datasp_invStock_Valorizado_nomart;
        
        public Stimulsoft.Report.Components.StiText Datasp_invStock_Valorizado_abruni;
        
        public Stimulsoft.Report.Components.StiText Datasp_invStock_Valorizado_saltot;
        
        public Stimulsoft.Report.Components.StiText Text7;
        
        public Stimulsoft.Report.Components.StiText Text9;
        
        public Stimulsoft.Report.Components.StiText Text11;
        
        public Stimulsoft.Report.Components.StiText Text14;

        public Stimulsoft.Report.Components.StiWatermark Stock_por_Bodega_Watermark;

        public Stimulsoft.Report.Components.StiPage Stock_Consolidado;
        
        public Stimulsoft.Report.Components.StiPageHeaderBand PageHeaderBand2;
        
        public Stimulsoft.Report.Components.StiText Text17;
        
        public Stimulsoft.Report.Components.StiText Text19;
        
        public Stimulsoft.Report.Components.StiText Text20;
        
        public Stimulsoft.Report.Components.StiPageFooterBand PageFooterBand2;
        
        public Stimulsoft.Report.Components.StiText Text21;
        
        public Stimulsoft.Report.Components.StiHeaderBand HeaderBand2;
        
        public Stimulsoft.Report.Components.StiText Text24;
        
        public Stimulsoft.Report.Components.StiText Text25;
        
        public Stimulsoft.Report.Components.StiText Text26;
        
        public Stimulsoft.Report.Components.StiText Text30;
        
        public Stimulsoft.Report.Components.StiText Text22;
        
        public Stimulsoft.Report.Components.StiInteraction Text22_Interaction;
        
        public Stimulsoft.Report.Components.StiText Text23;
        
        public Stimulsoft.Report.Components.StiText Text27;
        
        public Stimulsoft.Report.Components.StiText Text29;
        
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand2;
        
        public Stimulsoft.Report.Components.StiText Text33;
        
        public Stimulsoft.Report.Components.StiInteraction Text33_Interaction;
        
        public Stimulsoft.Report.Components.StiText Text34;
        
        public Stimulsoft.Report.Components.StiText Text35;
        
        public Stimulsoft.Report.Components.StiText Text36;
        /// <summary>
        /// Accumulator for the saltot total of the current GroupHeaderBand2 group: Init in
        /// GroupHeaderBand2__BeginRender, CalcItem per row in GroupHeaderBand2__Rendering, read by
        /// Text36_GetValue_End.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text36_Sum;
        
        public Stimulsoft.Report.Components.StiText Text37;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text37_Sum;
        
        public Stimulsoft.Report.Components.StiText Text38;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text38_Sum;
        
        public Stimulsoft.Report.Components.StiText Text39;
        /// <summary>
        /// Text39 shows a difference of two sums, so it needs two accumulators: Sum1 collects
        /// saltot and Sum2 collects stockminimo.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text39_Sum1;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text39_Sum2;
        
        public Stimulsoft.Report.Components.StiText Text40;
        /// <summary>
        /// Sum1 collects stockmaximo and Sum2 collects saltot; Text40 shows Sum1 minus Sum2.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text40_Sum1;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text40_Sum2;
        
        public Stimulsoft.Report.Components.StiDataBand DataBand1;
        
        public Stimulsoft.Report.Components.StiWatermark Stock_Consolidado_Watermark;
        public Stimulsoft.Report.Print.StiPrinterSettings Stock_por_Articulo_PrinterSettings;
        /// <summary>
        /// Supplies the company trade name (nombre_fantasia) printed in both page headers.
        /// </summary>
        public Stock_por_Articulo.sp_Registro_SelDataSource sp_Registro_Sel;
        /// <summary>
        /// Every detail, grouping and total value is read from the current row of this source as
        /// the bands iterate.
        /// </summary>
        public Stock_por_Articulo.sp_invStock_CriticoDataSource sp_invStock_Critico;

        public Stock_por_Articulo()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// When tipostock is not 1, the sender gets a transparent brush, no border sides and
        /// Enabled set to false. The border is cloned before Side is changed, so the edit applies
        /// to a separate StiBorder object rather than the one the sender held.
        /// </summary>
        private void Stock_por_Bodega_Conditions(object sender, System.EventArgs e)
        {
            if ((this.tipostock != 1))
            {
                ((Stimulsoft.Report.Components.IStiBrush)(sender)).Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                ((Stimulsoft.Report.Components.IStiBorder)(sender)).Border = ((Stimulsoft.Base.Drawing.StiBorder)(((Stimulsoft.Report.Components.IStiBorder)(sender)).Border.Clone()));
                ((Stimulsoft.Report.Components.IStiBorder)(sender)).Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None;
                ((Stimulsoft.Report.Components.StiComponent)(sender)).Enabled = false;
            }
        }

        public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_Registro_Sel.nombre_fantasia, true);
        }

        public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Time is the report's built-in time variable, shown next to the company name.
            e.Value = this.ToString(sender, this.Time, true);
        }

        public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock Critico Por Bodega\r\n";
        }

        public void Text5__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The "#%#" prefix together with StoreToPrinted keeps this expression as a placeholder
            // on the rendered page. The real text is written later through Text5_GetValue_End,
            // which Stock_por_ArticuloWordsToEnd__EndRender attaches once the total page count M
            // is known.
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        public string Text5_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return this.ToString(sender, this.PageNofM, true);
        }

        /// <summary>
        /// Group condition for the per-warehouse page: a new group, headed by Text15/Text16 with
        /// the warehouse code and name, starts whenever codbod changes between consecutive rows.
        /// Rows of one warehouse that are not adjacent therefore produce separate groups.
        /// </summary>
        public void GroupHeaderBand1__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = this.sp_invStock_Critico.codbod;
        }

        public void Text15__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Critico.codbod, true);
        }

        public void Text16__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Critico.nombod, true);
        }

        public void Text10__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Column captions are fixed strings; the consolidated page repeats the same captions
            // in Text24 to Text30.
            e.Value = "Cód.Artículo\r\n";
        }

        public void Text12__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Descripción Artículo";
        }

        public void Text13__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "U/M";
        }

        public void Text8__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Dif.Stock Máximo\r\n";
        }

        public void Text18__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Dif.Stock Mínimo\r\n";
        }

        public void Text3__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock Actual";
        }

        public void Text4__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock Mínimo\r\n";
        }

        public void Text28__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock Máximo\r\n";
        }

        public void Datasp_invStock_Valorizado_codbus__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // The tag carries the row's article code, passed with false as the last ToString
            // argument, while the visible value uses true.
            e.Value = this.ToString(sender, this.sp_invStock_Critico.CODBUS, false);
        }

        public void Datasp_invStock_Valorizado_codbus__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Critico.CODBUS, true);
        }

        /// <summary>
        /// The tooltip is the fixed prompt followed by the article code; for example, code A100
        /// gives "DOBLE CLICK AUX. EXISTENCIA A100".
        /// </summary>
        public void Datasp_invStock_Valorizado_codbus__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = ("DOBLE CLICK AUX. EXISTENCIA " + this.ToString(sender, this.sp_invStock_Critico.CODBUS, false));
        }

        public void Datasp_invStock_Valorizado_nomart__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Critico.nomart, true);
        }

        public void Datasp_invStock_Valorizado_abruni__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Critico.abruni, true);
        }

        public void Datasp_invStock_Valorizado_saltot__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Critico.saltot, true);
        }

        public void Text7__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Unlike the cells built with ToString, Text7 and Text14 pass the number through
            // CheckExcelValue and the component's own TextFormat, so they follow the number format
            // configured on that component.
            e.Value = this.Text7.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invStock_Critico.stockmaximo));
        }

        public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Critico.stockminimo, true);
        }

        public void Text11__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Margin above the minimum: saltot 12 and stockminimo 10 give 2, and a negative result
            // means stock has fallen below its minimum.
            e.Value = this.ToString(sender, (this.sp_invStock_Critico.saltot - this.sp_invStock_Critico.stockminimo), true);
        }

        public void Text14__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Room left up to the maximum: stockmaximo 30 and saltot 12 give 18, and the result is
            // negative when stock exceeds the maximum.
            e.Value = this.Text14.TextFormat.Format(this.CheckExcelValue(sender, (this.sp_invStock_Critico.stockmaximo - this.sp_invStock_Critico.saltot)));
        }

        /// <summary>
        /// Same hiding as Stock_por_Bodega_Conditions, keyed on tipostock 2 instead. With any other
        /// value, such as 0 or 3, both pages are disabled and no content is shown.
        /// </summary>
        private void Stock_Consolidado_Conditions(object sender, System.EventArgs e)
        {
            if ((this.tipostock != 2))
            {
                ((Stimulsoft.Report.Components.IStiBrush)(sender)).Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                ((Stimulsoft.Report.Components.IStiBorder)(sender)).Border = ((Stimulsoft.Base.Drawing.StiBorder)(((Stimulsoft.Report.Components.IStiBorder)(sender)).Border.Clone()));
                ((Stimulsoft.Report.Components.IStiBorder)(sender)).Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None;
                ((Stimulsoft.Report.Components.StiComponent)(sender)).Enabled = false;
            }
        }

        public void Text17__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_Registro_Sel.nombre_fantasia, true);
        }

        public void Text19__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.Time, true);
        }

        public void Text20__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock Critico Consolidado";
        }

        public void Text21__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        public string Text21_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return this.ToString(sender, this.PageNofM, true);
        }

        public void Text24__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Cód.Artículo\r\n";
        }

        public void Text25__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Descripción Artículo";
        }

        public void Text26__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "U/M";
        }

        public void Text30__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock Actual";
        }

        public void Text22__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Dif.Stock Máximo\r\n";
        }

        public void Text23__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Dif.Stock Mínimo\r\n";
        }

        public void Text27__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock Mínimo\r\n";
        }

        public void Text29__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock Máximo\r\n";
        }

        /// <summary>
        /// Group condition for the consolidated page: consecutive rows with equal CODBUS form one
        /// group, and the BeginRender, Rendering and EndRender handlers below total those rows.
        /// Rows of the same article that are not adjacent would form separate groups with separate
        /// totals.
        /// </summary>
        public void GroupHeaderBand2__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = this.sp_invStock_Critico.CODBUS;
        }

        /// <summary>
        /// The three Text33 handlers repeat the tag, value and tooltip of the per-warehouse article
        /// code cell, here for the consolidated group heading.
        /// </summary>
        public void Text33__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Critico.CODBUS, false);
        }

        public void Text33__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Critico.CODBUS, true);
        }

        public void Text33__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = ("DOBLE CLICK AUX. EXISTENCIA " + this.ToString(sender, this.sp_invStock_Critico.CODBUS, false));
        }

        public void Text34__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Critico.nomart, true);
        }

        public void Text35__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Critico.abruni, true);
        }

        public void Text36__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // This expression text is only a placeholder. The displayed sum comes from Text36_Sum
            // through Text36_GetValue_End when the group finishes.
            e.Value = "#%#{Sum(GroupHeaderBand2,sp_invStock_Critico.saltot)}";
            e.StoreToPrinted = true;
        }

        public string Text36_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // ChangeType converts the accumulator's result to decimal before it is turned into
            // text; two rows with saltot 5 and 3 show 8.
            return this.ToString(sender, ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text36_Sum.GetValue(), typeof(decimal), true))), true);
        }

        public void Text37__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{Sum(GroupHeaderBand2,sp_invStock_Critico.stockmaximo)}";
            e.StoreToPrinted = true;
        }

        public string Text37_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return this.Text37.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text37_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text38__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // This total accumulates the minimo field, while the difference in Text39 uses
            // stockminimo.
            e.Value = "#%#{Sum(GroupHeaderBand2,sp_invStock_Critico.minimo)}";
            e.StoreToPrinted = true;
        }

        public string Text38_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return this.ToString(sender, ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text38_Sum.GetValue(), typeof(decimal), true))), true);
        }

        public void Text39__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Difference of group sums: rows with saltot 5 and 3 and stockminimo 4 and 6 give 8
            // minus 10, which is -2.
            e.Value = "#%#{\r\nSum(GroupHeaderBand2,sp_invStock_Critico.saltot)\r\n-\r\nSum(GroupHeaderBand2,sp_invStock_Critico.stockminimo)\r\n}";
            e.StoreToPrinted = true;
        }

        public string Text39_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Text39_Sum1 holds the saltot sum and Text39_Sum2 the stockminimo sum; both are
            // converted to decimal before subtracting.
            return this.ToString(sender, (((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text39_Sum1.GetValue(), typeof(decimal), true))) - ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text39_Sum2.GetValue(), typeof(decimal), true))))
                        , true);
        }

        public void Text40__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Difference of group sums: rows with stockmaximo 10 and 10 and saltot 5 and 3 give 20
            // minus 8, which is 12.
            e.Value = "#%#{\r\nSum(GroupHeaderBand2,sp_invStock_Critico.stockmaximo )\r\n-\r\nSum(GroupHeaderBand2,sp_invStock_Critico.saltot)\r\n}";
            e.StoreToPrinted = true;
        }

        public string Text40_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Like Text37, this total is formatted through the component's TextFormat after
            // CheckExcelValue instead of ToString.
            return this.Text40.TextFormat.Format(this.CheckExcelValue(sender, (((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text40_Sum1.GetValue(), typeof(decimal), true))) - ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text40_Sum2.GetValue(), typeof(decimal), true))))));
        }

        /// <summary>
        /// Runs as each consolidated group starts: it resets all seven accumulators and blanks the
        /// five total cells, so no group carries values from the previous one. It must run before
        /// the group's first Rendering call, or the new rows would add onto old totals.
        /// </summary>
        public void GroupHeaderBand2__BeginRender(object sender, System.EventArgs e)
        {
            this.Text36_Sum.Init();
            this.Text36.TextValue = "";
            this.Text37_Sum.Init();
            this.Text37.TextValue = "";
            this.Text38_Sum.Init();
            this.Text38.TextValue = "";
            this.Text39_Sum1.Init();
            this.Text39.TextValue = "";
            this.Text39_Sum2.Init();
            this.Text39.TextValue = "";
            this.Text40_Sum1.Init();
            this.Text40.TextValue = "";
            this.Text40_Sum2.Init();
            this.Text40.TextValue = "";
        }

        /// <summary>
        /// Runs when the group finishes: each total cell receives its _GetValue_End delegate, so
        /// its text is computed from the now complete accumulators. The order of the SetText calls
        /// does not matter, because each delegate reads only its own accumulators.
        /// </summary>
        public void GroupHeaderBand2__EndRender(object sender, System.EventArgs e)
        {
            this.Text36.SetText(this.Text36_GetValue_End);
            this.Text40.SetText(this.Text40_GetValue_End);
            this.Text39.SetText(this.Text39_GetValue_End);
            this.Text38.SetText(this.Text38_GetValue_End);
            this.Text37.SetText(this.Text37_GetValue_End);
        }

        /// <summary>
        /// Runs once per row of the current group and feeds that row's fields into the
        /// accumulators. Text39 and Text40 each take two values per row, one for each side of their
        /// difference.
        /// </summary>
        public void GroupHeaderBand2__Rendering(object sender, System.EventArgs e)
        {
            this.Text36_Sum.CalcItem(this.sp_invStock_Critico.saltot);
            this.Text37_Sum.CalcItem(this.sp_invStock_Critico.stockmaximo);
            this.Text38_Sum.CalcItem(this.sp_invStock_Critico.minimo);
            this.Text39_Sum1.CalcItem(this.sp_invStock_Critico.saltot);
            this.Text39_Sum2.CalcItem(this.sp_invStock_Critico.stockminimo);
            this.Text40_Sum1.CalcItem(this.sp_invStock_Critico.stockmaximo);
            this.Text40_Sum2.CalcItem(this.sp_invStock_Critico.saltot);
        }

        /// <summary>
        /// Runs at the end of the whole report, when the total page count is known, and resolves
        /// the page N of M placeholders of both pages' footers.
        /// </summary>
        public void Stock_por_ArticuloWordsToEnd__EndRender(object sender, System.EventArgs e)
        {
            this.Text5.SetText(this.Text5_GetValue_End);
            this.Text21.SetText(this.Text21_GetValue_End);
        }
    }
}
