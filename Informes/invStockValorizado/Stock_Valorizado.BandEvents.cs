/*
 * Keeps the running totals of a Stimulsoft stock-valuation report. For each band, a BeginRender
 * handler resets that band's aggregates and blanks the text components they feed. A Rendering
 * handler then adds the current sp_invStockValorizado row into those aggregates. An EndRender
 * handler gives each component a delegate that builds its final text from the finished aggregates.
 * Rows whose alias_doc is exactly "INICIAL" add only their stock; every other row adds its entrada
 * and salida, so a balance is opening stock plus inflows minus outflows. The three handlers must
 * run in that order for each group or data pass, or totals carry over from one group into the
 * next.
 */
using System;
using System.Windows.Forms;
using Stimulsoft.Base;
using Stimulsoft.Controls;
using Stimulsoft.Controls.Win;
using Stimulsoft.Controls.Win.DotNetBar;
using Stimulsoft.Base.Localization;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.System.Windows.Forms;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Events;
 
namespace Reports
{
    public partial class Stock_Valorizado : Stimulsoft.Report.StiReport
    {
        #region Formulas
        /// <summary>
        /// Value handler for Text95, the balance of DataBand2. It does not supply a number. It
        /// stores the SumIf expression text behind a "#%#" prefix, and Text95_GetValue_End later
        /// supplies the final figure after DataBand2 ends.
        /// </summary>
        public void Text95__GetValue(object sender, StiGetValueEventArgs e)
        {
            // The three SumIf terms use the same filters as Text95_Sum1, Text95_Sum2 and
            // Text95_Sum3 in DataBand2__Rendering. If one side is changed, change the other as
            // well, or the expression and the printed figure will disagree.
            e.Value = @"#%#{
SumIf(DataBand2,sp_invStockValorizado.stock,sp_invStockValorizado.alias_doc == ""INICIAL"")
+
SumIf(DataBand2,sp_invStockValorizado.entrada,sp_invStockValorizado.alias_doc != ""INICIAL"")
-
SumIf(DataBand2,sp_invStockValorizado.salida,sp_invStockValorizado.alias_doc != ""INICIAL"")
}";
            // Keeps this value with the printed copy of the component, so the text set during
            // DataBand2__EndRender can still reach the copy that is already placed on the page.
            e.StoreToPrinted = true;
        }
        #endregion Formulas
        
        #region Formulas
        /// <summary>
        /// Builds Text95's final text once DataBand2 has finished accumulating. The result is the
        /// opening stock plus entries minus exits, passed through CheckExcelValue and then Text95's
        /// own TextFormat.
        /// </summary>
        public string Text95_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Each aggregate is converted to decimal before the arithmetic. For example, an
            // "INICIAL" row with stock 10 plus movement rows with entrada 5 and salida 3 give 10 +
            // 5 - 3 = 12. If no "INICIAL" row was rendered, Sum1 contributes its initial value, so
            // only movements count.
            return Text95.TextFormat.Format(CheckExcelValue(sender,((decimal)StiReport.ChangeType(Text95_Sum1.GetValue(), typeof(decimal), true)) + ((decimal)StiReport.ChangeType(Text95_Sum2.GetValue(), typeof(decimal), true)) - ((decimal)StiReport.ChangeType(Text95_Sum3.GetValue(), typeof(decimal), true))));
        }
        #endregion Formulas
        
        #region Formulas
        /// <summary>
        /// Text96 is formatted immediately from SumaTotal rather than deferred. It shows whatever
        /// SumaTotal holds at the moment the component is rendered, not a total finished later.
        /// </summary>
        public void Text96__GetValue(object sender, StiGetValueEventArgs e)
        {
            // Uses the same CheckExcelValue-then-TextFormat path as the deferred totals, so all
            // figures are formatted the same way.
            e.Value = Text96.TextFormat.Format(CheckExcelValue(sender,this.SumaTotal));
        }
        #endregion Formulas
        
        #region Events
        /// <summary>
        /// Runs at the start of each GroupHeaderBand1 group. It calls Init on every aggregate that
        /// GroupHeaderBand1__Rendering feeds; without this, the previous group's sums and last
        /// values would continue into the new group.
        /// </summary>
        public void GroupHeaderBand1__BeginRender(object sender, System.EventArgs e)
        {
            // The TextValue of each fed component is blanked beside its aggregate, so a stale
            // value is not printed before GroupHeaderBand1__EndRender supplies the final text.
            Text9_Sum.Init();
            (Text9 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text15_Sum.Init();
            (Text15 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text21_Sum.Init();
            (Text21 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            // Text22 is fed by three aggregates (stock, entrada, salida), which is why it is
            // blanked once per aggregate here.
            Text22_Sum1.Init();
            (Text22 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text22_Sum2.Init();
            (Text22 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text22_Sum3.Init();
            (Text22 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            // Text23_Last and Text90_Last hold the latest row's costo and saldo rather than a sum.
            // Init clears them so a group with no rows cannot show a value from the previous
            // group.
            Text23_Last.Init();
            (Text23 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text90_Last.Init();
            (Text90 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
        }
        #endregion
        
        #region Events
        /// <summary>
        /// Resets the Datasp_invAuxiliar_Existencia aggregates before that band's rows are
        /// processed. It follows the same reset-then-blank pattern, and also covers Text32's two
        /// unconditional sums.
        /// </summary>
        public void Datasp_invAuxiliar_Existencia__BeginRender(object sender, System.EventArgs e)
        {
            Text25_Sum.Init();
            (Text25 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text27_Sum.Init();
            (Text27 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text28_Sum1.Init();
            (Text28 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text28_Sum2.Init();
            (Text28 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text28_Sum3.Init();
            (Text28 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            // Text32_Sum1 and Text32_Sum2 collect debe and haber. Unlike the stock columns, they
            // are not split by alias_doc.
            Text32_Sum1.Init();
            (Text32 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text32_Sum2.Init();
            (Text32 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
        }
        #endregion
        
        #region Events
        /// <summary>
        /// Resets the GroupHeaderBand3 aggregates at the start of each group. Text51, Text54 and
        /// Text55 hold opening stock, entries and exits; Text56 combines all three.
        /// </summary>
        public void GroupHeaderBand3__BeginRender(object sender, System.EventArgs e)
        {
            Text51_Sum.Init();
            (Text51 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text54_Sum.Init();
            (Text54 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text55_Sum.Init();
            (Text55 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text56_Sum1.Init();
            (Text56 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text56_Sum2.Init();
            (Text56 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text56_Sum3.Init();
            (Text56 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
        }
        #endregion
        
        #region Events
        /// <summary>
        /// Resets DataBand1's aggregates before each data pass. This band has no separate
        /// opening-stock sum, only entries, exits and Text62's combined balance.
        /// </summary>
        public void DataBand1__BeginRender(object sender, System.EventArgs e)
        {
            Text60_Sum.Init();
            (Text60 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text61_Sum.Init();
            (Text61 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text62_Sum1.Init();
            (Text62 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text62_Sum2.Init();
            (Text62 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text62_Sum3.Init();
            (Text62 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
        }
        #endregion
        
        #region Events
        /// <summary>
        /// Resets GroupHeaderBand4's aggregates at the start of each group, using the same layout
        /// as GroupHeaderBand3: three single sums plus Text89's three-part balance.
        /// </summary>
        public void GroupHeaderBand4__BeginRender(object sender, System.EventArgs e)
        {
            Text86_Sum.Init();
            (Text86 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text87_Sum.Init();
            (Text87 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text88_Sum.Init();
            (Text88 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text89_Sum1.Init();
            (Text89 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text89_Sum2.Init();
            (Text89 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text89_Sum3.Init();
            (Text89 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
        }
        #endregion
        
        #region Events
        /// <summary>
        /// Resets GroupHeaderBand2's aggregates at the start of each group. Text102 to Text104 are
        /// single sums, and Text105 is the three-part balance.
        /// </summary>
        public void GroupHeaderBand2__BeginRender(object sender, System.EventArgs e)
        {
            Text102_Sum.Init();
            (Text102 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text103_Sum.Init();
            (Text103 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text104_Sum.Init();
            (Text104 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text105_Sum1.Init();
            (Text105 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text105_Sum2.Init();
            (Text105 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text105_Sum3.Init();
            (Text105 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
        }
        #endregion
        
        #region Events
        /// <summary>
        /// Resets DataBand2's aggregates before each data pass, including the three that
        /// Text95_GetValue_End combines.
        /// </summary>
        public void DataBand2__BeginRender(object sender, System.EventArgs e)
        {
            Text93_Sum.Init();
            (Text93 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text94_Sum.Init();
            (Text94 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            // Text95_Sum1 to Text95_Sum3 must start from their initial value on every pass, or
            // Text95 would add the previous pass's stock and movements to the new balance.
            Text95_Sum1.Init();
            (Text95 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text95_Sum2.Init();
            (Text95 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
            Text95_Sum3.Init();
            (Text95 as Stimulsoft.Report.Components.StiSimpleText).TextValue = "";
        }
        #endregion

        #region Events
        /// <summary>
        /// Runs when a GroupHeaderBand1 group finishes. At that point the aggregates hold the
        /// group's complete totals, so each component receives the delegate that turns them into
        /// its final text.
        /// </summary>
        public void GroupHeaderBand1__EndRender(object sender, System.EventArgs e)
        {
            (Text9 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text9_GetValue_End));
            (Text90 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text90_GetValue_End));
            (Text23 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text23_GetValue_End));
            (Text22 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text22_GetValue_End));
            (Text21 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text21_GetValue_End));
            (Text15 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text15_GetValue_End));
        }
        #endregion

        #region Events
        /// <summary>
        /// Gives final-text delegates to the components of Datasp_invAuxiliar_Existencia once all
        /// its rows have been added into their aggregates.
        /// </summary>
        public void Datasp_invAuxiliar_Existencia__EndRender(object sender, System.EventArgs e)
        {
            (Text25 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text25_GetValue_End));
            (Text32 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text32_GetValue_End));
            (Text28 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text28_GetValue_End));
            (Text27 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text27_GetValue_End));
        }
        #endregion

        #region Events
        /// <summary>
        /// Gives final-text delegates to GroupHeaderBand3's components after the group's rows have
        /// been accumulated.
        /// </summary>
        public void GroupHeaderBand3__EndRender(object sender, System.EventArgs e)
        {
            (Text51 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text51_GetValue_End));
            (Text56 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text56_GetValue_End));
            (Text55 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text55_GetValue_End));
            (Text54 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text54_GetValue_End));
        }
        #endregion

        #region Events
        /// <summary>
        /// Gives final-text delegates to DataBand1's three components after the pass's rows have
        /// been accumulated.
        /// </summary>
        public void DataBand1__EndRender(object sender, System.EventArgs e)
        {
            (Text60 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text60_GetValue_End));
            (Text62 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text62_GetValue_End));
            (Text61 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text61_GetValue_End));
        }
        #endregion

        #region Events
        /// <summary>
        /// Gives final-text delegates to GroupHeaderBand4's components after the group's rows have
        /// been accumulated.
        /// </summary>
        public void GroupHeaderBand4__EndRender(object sender, System.EventArgs e)
        {
            (Text86 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text86_GetValue_End));
            (Text89 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text89_GetValue_End));
            (Text88 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text88_GetValue_End));
            (Text87 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text87_GetValue_End));
        }
        #endregion

        #region Events
        /// <summary>
        /// Gives final-text delegates to GroupHeaderBand2's components after the group's rows have
        /// been accumulated.
        /// </summary>
        public void GroupHeaderBand2__EndRender(object sender, System.EventArgs e)
        {
            (Text102 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text102_GetValue_End));
            (Text105 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text105_GetValue_End));
            (Text104 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text104_GetValue_End));
            (Text103 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text103_GetValue_End));
        }
        #endregion

        #region Events
        /// <summary>
        /// Gives final-text delegates to DataBand2's components. Text95 receives
        /// Text95_GetValue_End, which reads the three sums filled by DataBand2__Rendering.
        /// </summary>
        public void DataBand2__EndRender(object sender, System.EventArgs e)
        {
            (Text93 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text93_GetValue_End));
            (Text95 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text95_GetValue_End));
            (Text94 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text94_GetValue_End));
        }
        #endregion

        #region Events
        /// <summary>
        /// Runs for each row in a GroupHeaderBand1 group and adds the current row into the
        /// aggregates reset by GroupHeaderBand1__BeginRender. Each test is independent, so a row
        /// can feed several aggregates in one call.
        /// </summary>
        public void GroupHeaderBand1__Rendering(object sender, System.EventArgs e)
        {
            // The comparison is exact, so "inicial" or "INICIAL " with a trailing space counts as
            // a movement row, not an opening row.
            if (sp_invStockValorizado.alias_doc == "INICIAL")
            {
                Text9_Sum.CalcItem(sp_invStockValorizado.stock);
            }
            // Any row that is not "INICIAL" is a movement row. It adds entrada here and salida
            // below, even when one of the two is zero.
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text15_Sum.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text21_Sum.CalcItem(sp_invStockValorizado.salida);
            }
            // The Text22 sums repeat the split used by Text9, Text15 and Text21, so Text22's
            // balance always agrees with those three columns for the same group.
            if (sp_invStockValorizado.alias_doc == "INICIAL")
            {
                Text22_Sum1.CalcItem(sp_invStockValorizado.stock);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text22_Sum2.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text22_Sum3.CalcItem(sp_invStockValorizado.salida);
            }
            // Last aggregates are updated on every row regardless of alias_doc. After the group
            // ends they hold the costo and saldo of the final row processed.
            Text23_Last.CalcItem(sp_invStockValorizado.costo);
            // With rows whose saldo is 8, 12 and 9, Text90_Last ends the group holding 9, not
            // their sum.
            Text90_Last.CalcItem(sp_invStockValorizado.saldo);
        }
        #endregion

        #region Events
        /// <summary>
        /// Adds each Datasp_invAuxiliar_Existencia row into its aggregates. Stock columns follow
        /// the "INICIAL" split; debe and haber are added for every row.
        /// </summary>
        public void Datasp_invAuxiliar_Existencia__Rendering(object sender, System.EventArgs e)
        {
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text25_Sum.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text27_Sum.CalcItem(sp_invStockValorizado.salida);
            }
            if (sp_invStockValorizado.alias_doc == "INICIAL")
            {
                Text28_Sum1.CalcItem(sp_invStockValorizado.stock);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text28_Sum2.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text28_Sum3.CalcItem(sp_invStockValorizado.salida);
            }
            // A row with debe 100 and haber 0 adds 100 to Text32_Sum1 and 0 to Text32_Sum2,
            // whatever its alias_doc.
            Text32_Sum1.CalcItem(sp_invStockValorizado.debe);
            Text32_Sum2.CalcItem(sp_invStockValorizado.haber);
        }
        #endregion

        #region Events
        /// <summary>
        /// Adds each GroupHeaderBand3 row into its aggregates. Text51 and Text56_Sum1 take only
        /// opening stock; the remaining sums take only movements.
        /// </summary>
        public void GroupHeaderBand3__Rendering(object sender, System.EventArgs e)
        {
            if (sp_invStockValorizado.alias_doc == "INICIAL")
            {
                Text51_Sum.CalcItem(sp_invStockValorizado.stock);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text54_Sum.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text55_Sum.CalcItem(sp_invStockValorizado.salida);
            }
            if (sp_invStockValorizado.alias_doc == "INICIAL")
            {
                Text56_Sum1.CalcItem(sp_invStockValorizado.stock);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text56_Sum2.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text56_Sum3.CalcItem(sp_invStockValorizado.salida);
            }
        }
        #endregion

        #region Events
        /// <summary>
        /// Adds each DataBand1 row into its aggregates. An "INICIAL" row here changes only
        /// Text62_Sum1, leaving the entry and exit columns untouched.
        /// </summary>
        public void DataBand1__Rendering(object sender, System.EventArgs e)
        {
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text60_Sum.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text61_Sum.CalcItem(sp_invStockValorizado.salida);
            }
            if (sp_invStockValorizado.alias_doc == "INICIAL")
            {
                Text62_Sum1.CalcItem(sp_invStockValorizado.stock);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text62_Sum2.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text62_Sum3.CalcItem(sp_invStockValorizado.salida);
            }
        }
        #endregion

        #region Events
        /// <summary>
        /// Adds each GroupHeaderBand4 row into its aggregates, using the same split as the other
        /// group headers.
        /// </summary>
        public void GroupHeaderBand4__Rendering(object sender, System.EventArgs e)
        {
            if (sp_invStockValorizado.alias_doc == "INICIAL")
            {
                Text86_Sum.CalcItem(sp_invStockValorizado.stock);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text87_Sum.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text88_Sum.CalcItem(sp_invStockValorizado.salida);
            }
            if (sp_invStockValorizado.alias_doc == "INICIAL")
            {
                Text89_Sum1.CalcItem(sp_invStockValorizado.stock);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text89_Sum2.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text89_Sum3.CalcItem(sp_invStockValorizado.salida);
            }
        }
        #endregion

        #region Events
        /// <summary>
        /// Adds each GroupHeaderBand2 row into its aggregates, using the same split as the other
        /// group headers.
        /// </summary>
        public void GroupHeaderBand2__Rendering(object sender, System.EventArgs e)
        {
            if (sp_invStockValorizado.alias_doc == "INICIAL")
            {
                Text102_Sum.CalcItem(sp_invStockValorizado.stock);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text103_Sum.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text104_Sum.CalcItem(sp_invStockValorizado.salida);
            }
            if (sp_invStockValorizado.alias_doc == "INICIAL")
            {
                Text105_Sum1.CalcItem(sp_invStockValorizado.stock);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text105_Sum2.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text105_Sum3.CalcItem(sp_invStockValorizado.salida);
            }
        }
        #endregion

        #region Events
        /// <summary>
        /// Adds each DataBand2 row into the aggregates that Text93, Text94 and Text95 display. It
        /// must keep the same conditions as the SumIf expression in Text95__GetValue.
        /// </summary>
        public void DataBand2__Rendering(object sender, System.EventArgs e)
        {
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text93_Sum.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text94_Sum.CalcItem(sp_invStockValorizado.salida);
            }
            // Only the opening row's stock enters Text95_Sum1. A movement row's stock is ignored
            // here, because its effect is already counted through entrada and salida.
            if (sp_invStockValorizado.alias_doc == "INICIAL")
            {
                Text95_Sum1.CalcItem(sp_invStockValorizado.stock);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text95_Sum2.CalcItem(sp_invStockValorizado.entrada);
            }
            if (sp_invStockValorizado.alias_doc != "INICIAL")
            {
                Text95_Sum3.CalcItem(sp_invStockValorizado.salida);
            }
        }
        #endregion

        #region Events
        /// <summary>
        /// Runs when the whole report finishes rendering and gives final-text delegates to Text84,
        /// Text85 and Text106. Their text is therefore built from values available only at the very
        /// end.
        /// </summary>
        public void Stock_ValorizadoWordsToEnd__EndRender(object sender, System.EventArgs e)
        {
            (Text84 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text84_GetValue_End));
            (Text85 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text85_GetValue_End));
            (Text106 as Stimulsoft.Report.Components.StiSimpleText).SetText(new Stimulsoft.Report.Components.StiGetValue(Text106_GetValue_End));
        }
        #endregion
    }
}
