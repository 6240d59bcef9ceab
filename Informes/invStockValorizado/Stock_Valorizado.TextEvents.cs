/*
 * Supplies the text, grouping values and totals for a Stimulsoft stock-valuation report with two
 * layouts. The first groups rows of sp_invStockValorizado by codfam and then codbus over
 * DataBand1. The second groups them by codfam, codsub and codbus over DataBand2. Both repeat a
 * company header read from sp_Registro_Sel. Quantity columns are evaluated by the engine from
 * "#%#{...}" expressions, each finished by a paired _GetValue_End method. Saldo totals are
 * accumulated by hand in SumaSaldoFamilia, SumaSaldoSubFamilia and SumaTotal: group-header
 * BeforePrint events zero them and footer AfterPrint events add to them, so a text that reads them
 * shows only what has been added by the time it is evaluated.
 */
using System;
using System.Drawing;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Components;

namespace Reports
{
    public partial class Stock_Valorizado : StiReport
    {
        /// <summary>
        /// Company header for the family layout: this and the following handlers up to Text40 read
        /// fields of the current sp_Registro_Sel row.
        /// </summary>
        public void Text33__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_Registro_Sel.nombre_fantasia, true);
        }

        public void Text36__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_Registro_Sel.giremp, true);
        }

        public void Text37__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_Registro_Sel.diremp, true);
        }

        public void Text38__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Builds one contact line from four fields with fixed separators. For example, Comuna
            // "A", ciudad "B", fonemp1 "1" and faxemp1 "2" give "A - B   FONO : 1   FAX : 2". The
            // labels are literal, so they appear whatever the field values are.
            e.Value = this.ToString(sender, sp_Registro_Sel.Comuna, true) + " - " + this.ToString(sender, sp_Registro_Sel.ciudad, true) + "   FONO : " + this.ToString(sender, sp_Registro_Sel.fonemp1, true) + "   FAX : " + this.ToString(sender, sp_Registro_Sel.faxemp1, true);
        }

        public void Text39__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "E-MAIL : " + this.ToString(sender, sp_Registro_Sel.emaemp, true);
        }

        public void Text40__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Joins rutemp and digemp with a hyphen after the fixed label. For example, 12345678
            // and 9 give "R.U.T. : 12345678-9".
            e.Value = "R.U.T. : " + this.ToString(sender, sp_Registro_Sel.rutemp, true) + "-" + this.ToString(sender, sp_Registro_Sel.digemp, true);
        }

        /// <summary>
        /// Column captions for the family layout are fixed strings and read no data.
        /// </summary>
        public void Text43__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Cód.Familia";
        }

        public void Text44__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Descripción Familia";
        }

        public void Text46__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The trailing "\r\n" in this and the other numeric captions adds a line break after
            // the word.
            e.Value = "Stock\r\n";
        }

        public void Text47__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Saldo Inicial\r\n";
        }

        public void Text48__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Total\r\n";
        }

        public void Text49__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Entrada\r\n";
        }

        public void Text50__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Salida\r\n";
        }

        public void Text58__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows the report-level value subtitulo, converted with the same ToString helper as
            // the header fields.
            e.Value = this.ToString(sender, subtitulo, true);
        }

        public void Text34__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // These labels pass through CheckExcelValue and then the component's own TextFormat,
            // so a format set on Text34 in the designer also applies here.
            e.Value = this.Text34.TextFormat.Format(this.CheckExcelValue(sender, "Fecha : "));
        }

        public void Text35__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text35.TextFormat.Format(this.CheckExcelValue(sender, "Hora  :"));
        }

        public void Text41__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Uses the report's Today value, so the printed date is taken at render time and
            // formatted by Text41.TextFormat.
            e.Value = this.Text41.TextFormat.Format(this.CheckExcelValue(sender, this.Today));
        }

        public void Text42__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Uses the report's Time value, formatted by Text42.TextFormat.
            e.Value = this.Text42.TextFormat.Format(this.CheckExcelValue(sender, this.Time));
        }


        public void Text85__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Page numbering: StoreToPrinted keeps this expression with the printed component, and
            // Text85_GetValue_End returns the final text built from PageNofM.
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        public string Text85_GetValue_End(StiComponent sender)
        {
            // Converts PageNofM with the report's ToString helper; this is the text that ends up
            // on the page.
            return this.ToString(sender, this.PageNofM, true);
        }

        public void GroupHeaderBand3__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Group condition of the outer family group in the first layout: the group is keyed on
            // the row's codfam value.
            e.Value = this.sp_invStockValorizado.codfam;
        }

        public void GroupHeaderBand3_BeforePrint(object sender, System.EventArgs e)
        {
            // Zeroing before each family header prints makes SumaSaldoFamilia cover only the
            // footers inside the current family. Without it, the value would carry over from
            // earlier families.
            this.SumaSaldoFamilia = 0;
        }

        public void GroupHeaderBand6__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Inner group within a family, keyed on codbus. The saldo accumulation for this layout
            // happens in GroupFooterBand6_AfterPrint.
            e.Value = this.sp_invStockValorizado.codbus;
        }

        public void GroupFooterBand6_AfterPrint(object sender, System.EventArgs e)
        {
            // Adds the saldo of the row that is current when the footer finishes printing, once
            // per footer print, to both the family and the grand total. For example, two footers
            // that see saldo 100 and 250 in one family leave SumaSaldoFamilia at 350 and raise
            // SumaTotal by 350. Convert.ToDecimal stores each sum as decimal.
            this.SumaSaldoFamilia = Convert.ToDecimal(SumaSaldoFamilia + sp_invStockValorizado.saldo);
            this.SumaTotal = Convert.ToDecimal(this.SumaTotal + this.sp_invStockValorizado.saldo);

        }

        /// <summary>
        /// Tag, value and tooltip of Text64 all come from nomfam. The tag and tooltip pass false as
        /// the last ToString argument, while the visible value passes true.
        /// </summary>
        public void Text64__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.nomfam, false);
        }

        public void Text64__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.nomfam, true);
        }

        public void Text64__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.nomfam, false);
        }

        /// <summary>
        /// Same pattern as Text64, using codfam for the tag, the value and the tooltip.
        /// </summary>
        public void Text65__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.codfam, false);
        }

        public void Text65__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.codfam, true);
        }

        public void Text65__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.codfam, false);
        }

        public void Text51__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Initial-stock column: sums stock only over rows whose alias_doc is exactly
            // "INICIAL", within the current GroupHeaderBand3 family.
            e.Value = "#%#{SumIf(GroupHeaderBand3,sp_invStockValorizado.stock,sp_invStockValorizado.alias_doc == \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text51_GetValue_End(StiComponent sender)
        {
            // Converts the engine-computed sum held in Text51_Sum to decimal, then applies
            // CheckExcelValue and Text51's TextFormat to produce the printed text.
            return this.Text51.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text51_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text54__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Entries sum entrada only over rows whose alias_doc is not "INICIAL", so
            // opening-balance rows never count as movements.
            e.Value = "#%#{SumIf(GroupHeaderBand3,sp_invStockValorizado.entrada,sp_invStockValorizado.alias_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text54_GetValue_End(StiComponent sender)
        {
            return this.Text54.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text54_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text55__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Exits sum salida with the same exclusion of "INICIAL" rows, scoped to the current
            // family.
            e.Value = "#%#{SumIf(GroupHeaderBand3,sp_invStockValorizado.salida,sp_invStockValorizado.alias_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text55_GetValue_End(StiComponent sender)
        {
            return this.Text55.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text55_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text56__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Family balance = initial stock + entries − exits, using the same three filters as
            // Text51, Text54 and Text55. For example, an INICIAL row with stock 10, other rows
            // with entrada 5 and 3, and one with salida 4 give 10 + 8 − 4 = 14.
            e.Value = "#%#{\r\nSumIf(GroupHeaderBand3,sp_invStockValorizado.stock,sp_invStockValorizado.alias_doc == \"INICIAL\")\r\n+\r\nSumIf(GroupHeaderBand3,sp_invStockValorizado.entrada,sp_invStockValorizado.alias_doc != \"INICIAL\")\r\n-\r\nSumIf(GroupHeaderBand3,sp_invStockValorizado.salida,sp_invStockValorizado.alias_doc != \"INICIAL\")\r\n}";
            e.StoreToPrinted = true;
        }

        public string Text56_GetValue_End(StiComponent sender)
        {
            // Text56_Sum1, Text56_Sum2 and Text56_Sum3 hold the three SumIf terms in the order
            // they appear in the expression. Sum3 is the only one subtracted, so reordering the
            // terms would change the sign of entries or exits.
            return this.Text56.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, ((decimal)StiReport.ChangeType(this.Text56_Sum1.GetValue(), typeof(decimal), true) + (decimal)StiReport.ChangeType(this.Text56_Sum2.GetValue(), typeof(decimal), true) - (decimal)StiReport.ChangeType(this.Text56_Sum3.GetValue(), typeof(decimal), true))));
        }

        public void Text63__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows the hand-accumulated family saldo as it stands when this text is evaluated,
            // formatted by Text63.TextFormat.
            e.Value = this.Text63.TextFormat.Format(this.CheckExcelValue(sender, SumaSaldoFamilia));
        }

        public void Text59__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The literal label "TOTAL" goes through the same CheckExcelValue and TextFormat path
            // as the numeric cells.
            e.Value = this.Text59.TextFormat.Format(this.CheckExcelValue(sender, "TOTAL"));
        }

        public void Text60__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Unlike the group sums, SumIfRunning accumulates entrada over DataBand1 as rows
            // print, across all families. For example, non-INICIAL entries of 5, 3 and 7 give 15
            // after the third row.
            e.Value = "#%#{SumIfRunning(DataBand1,sp_invStockValorizado.entrada,sp_invStockValorizado.alias_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text60_GetValue_End(StiComponent sender)
        {
            // Formats the running entry total held in Text60_Sum.
            return this.Text60.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text60_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text61__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Running total of salida over DataBand1, excluding "INICIAL" rows, finished by
            // Text61_GetValue_End.
            e.Value = "#%#{SumIfRunning(DataBand1,sp_invStockValorizado.salida,sp_invStockValorizado.alias_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text61_GetValue_End(StiComponent sender)
        {
            return this.Text61.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text61_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text62__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Overall balance for the first layout: the same three-term formula as Text56, but
            // scoped to all of DataBand1 rather than to one family.
            e.Value = "#%#{\r\nSumIf(DataBand1,sp_invStockValorizado.stock,sp_invStockValorizado.alias_doc == \"INICIAL\")\r\n+\r\nSumIf(DataBand1,sp_invStockValorizado.entrada,sp_invStockValorizado.alias_doc != \"INICIAL\")\r\n-\r\nSumIf(DataBand1,sp_invStockValorizado.salida,sp_invStockValorizado.alias_doc != \"INICIAL\")\r\n}";
            e.StoreToPrinted = true;
        }

        public string Text62_GetValue_End(StiComponent sender)
        {
            // The Text62_Sum1, Text62_Sum2 and Text62_Sum3 terms follow the expression order:
            // stock, plus entries, minus exits.
            return this.Text62.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, ((decimal)StiReport.ChangeType(this.Text62_Sum1.GetValue(), typeof(decimal), true) + (decimal)StiReport.ChangeType(this.Text62_Sum2.GetValue(), typeof(decimal), true) - (decimal)StiReport.ChangeType(this.Text62_Sum3.GetValue(), typeof(decimal), true))));
        }

        public void Text45__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows SumaTotal. The footers of both layouts add to it, and nothing in this class
            // resets it.
            e.Value = this.Text45.TextFormat.Format(this.CheckExcelValue(sender, SumaTotal));
        }

        /// <summary>
        /// Hides every component wired to this condition unless resumen equals 3. For example,
        /// resumen 1 hides it, while 3 leaves it untouched. Hiding clears the brush and removes all
        /// border sides. The border is cloned before its Side is changed, so the change is made on
        /// a copy rather than on the Border object the component held. Enabled = false removes the
        /// component from output.
        /// </summary>
        private void Resumen_Sub_Familia_Conditions(object sender, System.EventArgs e)
        {
            if (resumen != 3)
            {
                ((IStiBrush)sender).Brush = new StiSolidBrush(Color.Transparent);
                ((IStiBorder)sender).Border = (StiBorder)((IStiBorder)sender).Border.Clone();
                ((IStiBorder)sender).Border.Side = StiBorderSides.None;
                ((StiComponent)sender).Enabled = false;
            }
        }

        public void Text52__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Title of the sub-family layout.
            e.Value = "Stock Valorizado por Sub-Familia\r\n";
        }

        public void Text53__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Company header repeated for the sub-family layout, using the same sp_Registro_Sel
            // fields and formats as Text33 through Text40.
            e.Value = this.ToString(sender, sp_Registro_Sel.nombre_fantasia, true);
        }

        public void Text68__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_Registro_Sel.giremp, true);
        }

        public void Text69__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, sp_Registro_Sel.diremp, true);
        }

        public void Text70__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Same contact line as Text38, with the same fixed labels.
            e.Value = this.ToString(sender, sp_Registro_Sel.Comuna, true) + " - " + this.ToString(sender, sp_Registro_Sel.ciudad, true) + "   FONO : " + this.ToString(sender, sp_Registro_Sel.fonemp1, true) + "   FAX : " + this.ToString(sender, sp_Registro_Sel.faxemp1, true);
        }

        public void Text71__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "E-MAIL : " + this.ToString(sender, sp_Registro_Sel.emaemp, true);
        }

        public void Text72__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "R.U.T. : " + this.ToString(sender, sp_Registro_Sel.rutemp, true) + "-" + this.ToString(sender, sp_Registro_Sel.digemp, true);
        }

        public void Text76__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Column captions for the sub-family layout; the numeric ones again end with a line
            // break.
            e.Value = "Cód.Sub-Familia";
        }

        public void Text77__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Descripción Sub-Familia";
        }

        public void Text79__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock\r\n";
        }

        public void Text80__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Saldo Inicial\r\n";
        }

        public void Text81__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Total\r\n";
        }

        public void Text82__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Entrada\r\n";
        }

        public void Text83__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Salida\r\n";
        }

        public void Text57__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Subtitle for the second layout, reading the same subtitulo value as Text58.
            e.Value = this.ToString(sender, subtitulo, true);
        }

        public void Text66__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Date and time labels and values mirror Text34 through Text42, each formatted by its
            // own component's TextFormat.
            e.Value = this.Text66.TextFormat.Format(this.CheckExcelValue(sender, "Fecha : "));
        }

        public void Text67__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text67.TextFormat.Format(this.CheckExcelValue(sender, "Hora  :"));
        }

        public void Text74__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text74.TextFormat.Format(this.CheckExcelValue(sender, this.Today));
        }

        public void Text75__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text75.TextFormat.Format(this.CheckExcelValue(sender, this.Time));
        }


        public void Text106__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Page numbering for the second layout, finished by Text106_GetValue_End just as
            // Text85 is.
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        public string Text106_GetValue_End(StiComponent sender)
        {
            return this.ToString(sender, this.PageNofM, true);
        }

        public void GroupHeaderBand2__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Outer group of the second layout, keyed on codfam.
            e.Value = this.sp_invStockValorizado.codfam;
        }

        public void Text99__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Heading built from code and name. For example, codfam "01" and nomfam "X" print
            // "FAMILIA: 01 X".
            e.Value = "FAMILIA: " + this.ToString(sender, this.sp_invStockValorizado.codfam, true) + " " + this.ToString(sender, this.sp_invStockValorizado.nomfam, true);
        }

        public void GroupHeaderBand2_BeforePrint(object sender, System.EventArgs e)
        {
            // Resets the same SumaSaldoFamilia field used by the first layout, so each family in
            // this layout also starts from zero.
            this.SumaSaldoFamilia = 0;
        }

        public void GroupHeaderBand4__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Middle group keyed on codsub inside a family.
            e.Value = this.sp_invStockValorizado.codsub;
        }

        public void GroupHeaderBand4_BeforePrint(object sender, System.EventArgs e)
        {
            // Zeroed at each codsub header, so SumaSaldoSubFamilia covers only footers printed
            // within the current sub-family.
            this.SumaSaldoSubFamilia = 0;
        }

        public void GroupHeaderBand5__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Innermost group keyed on codbus.
            e.Value = this.sp_invStockValorizado.codbus;
        }

        public void GroupHeaderBand5_AfterPrint(object sender, System.EventArgs e)
        {
        }

        public void GroupFooterBand4_AfterPrint(object sender, System.EventArgs e)
        {
            // Each GroupFooterBand4 print adds the current row's saldo to the family, sub-family
            // and grand totals. For example, footers seeing 40 and 60 in one family raise
            // SumaSaldoFamilia by 100. SumaSaldoSubFamilia reaches 100 only if no GroupHeaderBand4
            // printed between the two footers.
            this.SumaSaldoFamilia = Convert.ToDecimal(SumaSaldoFamilia + sp_invStockValorizado.saldo);
            this.SumaSaldoSubFamilia = Convert.ToDecimal(this.SumaSaldoSubFamilia + this.sp_invStockValorizado.saldo);
            this.SumaTotal = Convert.ToDecimal(this.SumaTotal + this.sp_invStockValorizado.saldo);

        }

        /// <summary>
        /// Tag, value and tooltip of Text97 come from nomsub, with the same true/false split as
        /// Text64.
        /// </summary>
        public void Text97__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.nomsub, false);
        }

        public void Text97__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.nomsub, true);
        }

        public void Text97__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.nomsub, false);
        }

        /// <summary>
        /// Same pattern, using codsub.
        /// </summary>
        public void Text98__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.codsub, false);
        }

        public void Text98__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.codsub, true);
        }

        public void Text98__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.codsub, false);
        }

        public void Text86__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Initial stock for the current sub-family: stock from "INICIAL" rows within
            // GroupHeaderBand4.
            e.Value = "#%#{SumIf(GroupHeaderBand4,sp_invStockValorizado.stock,sp_invStockValorizado.alias_doc == \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text86_GetValue_End(StiComponent sender)
        {
            // Formats the sum held in Text86_Sum the same way as Text51_GetValue_End.
            return this.Text86.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text86_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text87__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Sub-family entries, excluding "INICIAL" rows.
            e.Value = "#%#{SumIf(GroupHeaderBand4,sp_invStockValorizado.entrada,sp_invStockValorizado.alias_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text87_GetValue_End(StiComponent sender)
        {
            return this.Text87.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text87_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text88__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Sub-family exits, excluding "INICIAL" rows.
            e.Value = "#%#{SumIf(GroupHeaderBand4,sp_invStockValorizado.salida,sp_invStockValorizado.alias_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text88_GetValue_End(StiComponent sender)
        {
            return this.Text88.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text88_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text89__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Sub-family balance = initial stock + entries − exits over GroupHeaderBand4.
            e.Value = "#%#{\r\nSumIf(GroupHeaderBand4,sp_invStockValorizado.stock,sp_invStockValorizado.alias_doc == \"INICIAL\")\r\n+\r\nSumIf(GroupHeaderBand4,sp_invStockValorizado.entrada,sp_invStockValorizado.alias_doc != \"INICIAL\")\r\n-\r\nSumIf(GroupHeaderBand4,sp_invStockValorizado.salida,sp_invStockValorizado.alias_doc != \"INICIAL\")\r\n}";
            e.StoreToPrinted = true;
        }

        public string Text89_GetValue_End(StiComponent sender)
        {
            // Text89_Sum1 plus Text89_Sum2 minus Text89_Sum3 matches the expression's term order.
            return this.Text89.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, ((decimal)StiReport.ChangeType(this.Text89_Sum1.GetValue(), typeof(decimal), true) + (decimal)StiReport.ChangeType(this.Text89_Sum2.GetValue(), typeof(decimal), true) - (decimal)StiReport.ChangeType(this.Text89_Sum3.GetValue(), typeof(decimal), true))));
        }

        public void Text24__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows the hand-accumulated sub-family saldo as it stands when this text is
            // evaluated.
            e.Value = this.Text24.TextFormat.Format(this.CheckExcelValue(sender, SumaSaldoSubFamilia));
        }

        public void Text100__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TOTAL FAMILIA";
        }

        public void Text102__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Family totals in the second layout: the same filters, scoped to GroupHeaderBand2, so
            // they include every sub-family of the current family.
            e.Value = "#%#{SumIf(GroupHeaderBand2,sp_invStockValorizado.stock,sp_invStockValorizado.alias_doc == \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text102_GetValue_End(StiComponent sender)
        {
            return this.Text102.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text102_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text103__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{SumIf(GroupHeaderBand2,sp_invStockValorizado.entrada,sp_invStockValorizado.alias_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text103_GetValue_End(StiComponent sender)
        {
            return this.Text103.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text103_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text104__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{SumIf(GroupHeaderBand2,sp_invStockValorizado.salida,sp_invStockValorizado.alias_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text104_GetValue_End(StiComponent sender)
        {
            return this.Text104.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text104_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text105__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Family balance for the second layout, using the same formula over GroupHeaderBand2.
            e.Value = "#%#{\r\nSumIf(GroupHeaderBand2,sp_invStockValorizado.stock,sp_invStockValorizado.alias_doc == \"INICIAL\")\r\n+\r\nSumIf(GroupHeaderBand2,sp_invStockValorizado.entrada,sp_invStockValorizado.alias_doc != \"INICIAL\")\r\n-\r\nSumIf(GroupHeaderBand2,sp_invStockValorizado.salida,sp_invStockValorizado.alias_doc != \"INICIAL\")\r\n}";
            e.StoreToPrinted = true;
        }

        public string Text105_GetValue_End(StiComponent sender)
        {
            // Text105_Sum1, Text105_Sum2 and Text105_Sum3 are combined in expression order.
            return this.Text105.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, ((decimal)StiReport.ChangeType(this.Text105_Sum1.GetValue(), typeof(decimal), true) + (decimal)StiReport.ChangeType(this.Text105_Sum2.GetValue(), typeof(decimal), true) - (decimal)StiReport.ChangeType(this.Text105_Sum3.GetValue(), typeof(decimal), true))));
        }

        public void Text91__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Family saldo for the second layout, read from the shared SumaSaldoFamilia field.
            e.Value = this.Text91.TextFormat.Format(this.CheckExcelValue(sender, SumaSaldoFamilia));
        }

        public void Text92__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text92.TextFormat.Format(this.CheckExcelValue(sender, "TOTAL"));
        }

        public void Text93__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Running entry total over DataBand2, accumulated across all groups as rows print.
            e.Value = "#%#{SumIfRunning(DataBand2,sp_invStockValorizado.entrada,sp_invStockValorizado.alias_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text93_GetValue_End(StiComponent sender)
        {
            // Formats the running total held in Text93_Sum.
            return this.Text93.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text93_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text94__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Running exit total over DataBand2, excluding "INICIAL" rows.
            e.Value = "#%#{SumIfRunning(DataBand2,sp_invStockValorizado.salida,sp_invStockValorizado.alias_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }

        public string Text94_GetValue_End(StiComponent sender)
        {
            // Formats the running total held in Text94_Sum, as the other running-total cells do.
            return this.Text94.TextFormat.Format(this.CheckExcelValue((StiComponent)sender, (decimal)StiReport.ChangeType(this.Text94_Sum.GetValue(), typeof(decimal), true)));
        }
    }
}
