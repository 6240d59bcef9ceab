/*
 * Computes running totals for an inventory ledger report: quantity in and out (entrada, salida),
 * debit and credit (debe, haber), and a balance of debit minus credit. Each total follows a
 * three-step cycle per band. A BeginRender handler zeroes its accumulators and clears the text
 * box, then a Rendering handler adds fields from the current sp_invAuxiliar_Existencia row to
 * those accumulators. Finally, an EndRender handler binds the text box to a *_GetValue_End method
 * that converts and formats the accumulated sum. Group-level totals and data-band totals keep
 * separate accumulators, so the same field can be summed at both levels without mixing.
 */
namespace Reports {
    using System;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Dialogs;
    using Stimulsoft.Report.Components;
    
    
    public partial class Auxiliar_de_Existencia : Stimulsoft.Report.StiReport {
        
        /// <summary>
        /// Reads Text45_Sum, converts it to decimal with ChangeType, passes it through
        /// CheckExcelValue and formats it with the box's own TextFormat; the sum only holds the
        /// full total after the data band's Rendering calls have run, which is why EndRender
        /// attaches this method instead of calling it earlier.
        /// </summary>
        public string Text45_GetValue_End(Stimulsoft.Report.Components.StiComponent sender) {
            return Text45.TextFormat.Format(((decimal)(this.CheckExcelValue(sender, Stimulsoft.Report.StiReport.ChangeType(Text45_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        /// <summary>
        /// Supplies the total expression for the salida column; it names the same field that
        /// Text46_Sum accumulates in the data band's Rendering handler, and StoreToPrinted is set
        /// so the value is kept on the printed component.
        /// </summary>
        public void Text46__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.salida)}";
            e.StoreToPrinted = true;
        }
        
        public string Text46_GetValue_End(Stimulsoft.Report.Components.StiComponent sender) {
            return Text46.TextFormat.Format(((decimal)(this.CheckExcelValue(sender, Stimulsoft.Report.StiReport.ChangeType(Text46_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        /// <summary>
        /// Same pattern as Text46 for the debe column; keep the field in this expression and the
        /// field fed to Text47_Sum in step when changing either.
        /// </summary>
        public void Text47__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.debe)}";
            e.StoreToPrinted = true;
        }
        
        public string Text47_GetValue_End(Stimulsoft.Report.Components.StiComponent sender) {
            return Text47.TextFormat.Format(((decimal)(this.CheckExcelValue(sender, Stimulsoft.Report.StiReport.ChangeType(Text47_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text48__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.haber)}";
            e.StoreToPrinted = true;
        }
        
        public string Text48_GetValue_End(Stimulsoft.Report.Components.StiComponent sender) {
            return Text48.TextFormat.Format(((decimal)(this.CheckExcelValue(sender, Stimulsoft.Report.StiReport.ChangeType(Text48_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text49__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // The balance expression subtracts total haber from total debe; the string is split
            // only across source lines and concatenates into one expression.
            e.Value = "#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.debe)-Sum(Datasp_invAuxiliar_" +
                "Existencia,sp_invAuxiliar_Existencia.haber)}";
            e.StoreToPrinted = true;
        }
        
        public string Text49_GetValue_End(Stimulsoft.Report.Components.StiComponent sender) {
            // The balance uses two accumulators, Text49_Sum1 (debe) and Text49_Sum2 (haber), each
            // converted to decimal before subtracting; for example debe 500 and haber 200 give
            // 300, and a credit-heavy band goes negative, such as 100 - 250 = -150.
            return Text49.TextFormat.Format(((decimal)(this.CheckExcelValue(sender, ((decimal)((decimal)(Stimulsoft.Report.StiReport.ChangeType(Text49_Sum1.GetValue(), typeof(decimal), true)) - (decimal)(Stimulsoft.Report.StiReport.ChangeType(Text49_Sum2.GetValue(), typeof(decimal), true))))))));
        }
        
        /// <summary>
        /// Column captions for the header; each caption's text ends with a CRLF line break.
        /// </summary>
        public void Text50__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Salida\r\n";
        }
        
        public void Text51__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Entrada\r\n";
        }
        
        public void Text52__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Debe\r\n";
        }
        
        public void Text53__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Haber\r\n";
        }
        
        public void Text54__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Saldo\r\n";
        }
        
        /// <summary>
        /// Starts each group by zeroing the group-level accumulators and blanking their boxes, so
        /// totals from the previous group do not carry over; Text57 and Text78 each own two
        /// accumulators, so both of them are reset.
        /// </summary>
        public void GroupHeaderBand1__BeginRender(object sender, System.EventArgs e) {
            // Reset Sum
            Text31_Sum.Init();
            // Reset TextBox
            Text31.TextValue = "";
            // Reset Sum
            Text33_Sum.Init();
            // Reset TextBox
            Text33.TextValue = "";
            // Reset Sum
            Text40_Sum.Init();
            // Reset TextBox
            Text40.TextValue = "";
            // Reset Sum
            Text41_Sum.Init();
            // Reset TextBox
            Text41.TextValue = "";
            // Reset Sum
            Text57_Sum1.Init();
            // Reset TextBox
            Text57.TextValue = "";
            // Reset Sum
            Text57_Sum2.Init();
            // Reset TextBox
            Text57.TextValue = "";
            // Reset Sum
            Text78_Sum1.Init();
            // Reset TextBox
            Text78.TextValue = "";
            // Reset Sum
            Text78_Sum2.Init();
            // Reset TextBox
            Text78.TextValue = "";
        }
        
        /// <summary>
        /// Resets the data-band totals before the band renders; without this, a further rendering
        /// of the band would add onto the previous sums.
        /// </summary>
        public void Datasp_invAuxiliar_Existencia__BeginRender(object sender, System.EventArgs e) {
            // Reset Sum
            Text45_Sum.Init();
            // Reset TextBox
            Text45.TextValue = "";
            // Reset Sum
            Text46_Sum.Init();
            // Reset TextBox
            Text46.TextValue = "";
            // Reset Sum
            Text47_Sum.Init();
            // Reset TextBox
            Text47.TextValue = "";
            // Reset Sum
            Text48_Sum.Init();
            // Reset TextBox
            Text48.TextValue = "";
            // Reset Sum
            Text49_Sum1.Init();
            // Reset TextBox
            Text49.TextValue = "";
            // Reset Sum
            Text49_Sum2.Init();
            // Reset TextBox
            Text49.TextValue = "";
        }
        
        /// <summary>
        /// Binds each group total box to its end-value method once the group is done, so the text
        /// reflects every row the Rendering handlers added since the matching BeginRender.
        /// </summary>
        public void GroupHeaderBand1__EndRender(object sender, System.EventArgs e) {
            // Update value of Text31
            Text31.SetText(new Stimulsoft.Report.Components.StiGetValue(Text31_GetValue_End));
            // Update value of Text78
            Text78.SetText(new Stimulsoft.Report.Components.StiGetValue(Text78_GetValue_End));
            // Update value of Text57
            Text57.SetText(new Stimulsoft.Report.Components.StiGetValue(Text57_GetValue_End));
            // Update value of Text41
            Text41.SetText(new Stimulsoft.Report.Components.StiGetValue(Text41_GetValue_End));
            // Update value of Text40
            Text40.SetText(new Stimulsoft.Report.Components.StiGetValue(Text40_GetValue_End));
            // Update value of Text33
            Text33.SetText(new Stimulsoft.Report.Components.StiGetValue(Text33_GetValue_End));
        }
        
        /// <summary>
        /// Same binding for the data-band totals, whose end-value methods read Text45_Sum through
        /// Text49_Sum2.
        /// </summary>
        public void Datasp_invAuxiliar_Existencia__EndRender(object sender, System.EventArgs e) {
            // Update value of Text45
            Text45.SetText(new Stimulsoft.Report.Components.StiGetValue(Text45_GetValue_End));
            // Update value of Text49
            Text49.SetText(new Stimulsoft.Report.Components.StiGetValue(Text49_GetValue_End));
            // Update value of Text48
            Text48.SetText(new Stimulsoft.Report.Components.StiGetValue(Text48_GetValue_End));
            // Update value of Text47
            Text47.SetText(new Stimulsoft.Report.Components.StiGetValue(Text47_GetValue_End));
            // Update value of Text46
            Text46.SetText(new Stimulsoft.Report.Components.StiGetValue(Text46_GetValue_End));
        }
        
        /// <summary>
        /// Runs when the group header renders and adds the current row's entrada and salida to the
        /// first two group totals only.
        /// </summary>
        public void GroupHeaderBand1__Rendering(object sender, System.EventArgs e) {
            Text31_Sum.CalcItem(sp_invAuxiliar_Existencia.entrada);
            Text33_Sum.CalcItem(sp_invAuxiliar_Existencia.salida);
        }
        
        /// <summary>
        /// Runs for each data row and feeds the remaining accumulators; one field can go to several
        /// of them, such as entrada to both Text57_Sum1 and Text45_Sum, and debe to Text40_Sum,
        /// Text47_Sum and Text49_Sum1.
        /// </summary>
        public void Datasp_invAuxiliar_Existencia__Rendering(object sender, System.EventArgs e) {
            Text40_Sum.CalcItem(sp_invAuxiliar_Existencia.debe);
            Text41_Sum.CalcItem(sp_invAuxiliar_Existencia.haber);
            Text57_Sum1.CalcItem(sp_invAuxiliar_Existencia.entrada);
            Text57_Sum2.CalcItem(sp_invAuxiliar_Existencia.salida);
            // Text78 sums the alternate quantity fields entradaaalt and salidaalt rather than
            // entrada and salida.
            Text78_Sum1.CalcItem(sp_invAuxiliar_Existencia.entradaaalt);
            Text78_Sum2.CalcItem(sp_invAuxiliar_Existencia.salidaalt);
            Text45_Sum.CalcItem(sp_invAuxiliar_Existencia.entrada);
            Text46_Sum.CalcItem(sp_invAuxiliar_Existencia.salida);
            Text47_Sum.CalcItem(sp_invAuxiliar_Existencia.debe);
            Text48_Sum.CalcItem(sp_invAuxiliar_Existencia.haber);
            Text49_Sum1.CalcItem(sp_invAuxiliar_Existencia.debe);
            Text49_Sum2.CalcItem(sp_invAuxiliar_Existencia.haber);
        }
        
        /// <summary>
        /// When the Auxiliar_de_ExistenciaWordsToEnd component finishes rendering, Text43 is bound
        /// to its end-value method, following the same deferred-total pattern as the other boxes.
        /// </summary>
        public void Auxiliar_de_ExistenciaWordsToEnd__EndRender(object sender, System.EventArgs e) {
            // Update value of Text43
            Text43.SetText(new Stimulsoft.Report.Components.StiGetValue(Text43_GetValue_End));
        }
    }
}
