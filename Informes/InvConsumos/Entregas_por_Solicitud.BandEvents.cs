/*
 * Accumulates report totals while rows render and then binds those totals to text fields. Each
 * Rendering handler runs as a row of sp_invConsumos_Inf renders and feeds its cantidad or
 * costototal into aggregate services, some only for coddoc 2 or coddoc 4. Each matching EndRender
 * handler runs once its band has finished and gives the related text components a getter delegate
 * to read their value from, instead of a fixed value. The two halves share the aggregate fields,
 * so a band's Rendering calls come before its EndRender binding.
 */
namespace StiReports
{
    using System;
    using System.Data.SqlClient;
    using System.Drawing.Printing;
    using Stimulsoft.Controls;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Chart;
    using Stimulsoft.Report.Components;
    using Stimulsoft.Report.CrossTab;
    using Stimulsoft.Report.Dialogs;
    using Stimulsoft.Report.Dictionary;
    using Stimulsoft.Report.Export;
    using Stimulsoft.Report.Mail;
    using Stimulsoft.Report.Web;
    using Stimulsoft.Report.Gauge;
    using Stimulsoft.Report.Gui;
    using Stimulsoft.Report.Maps;
    using Stimulsoft.Report.BarCodes;

    public partial class Entregas_por_Solicitud : Stimulsoft.Report.StiReport
    {
        #region Methods
        #region Event Handlers

        /// <summary>
        /// Text151 and Text152 get their getters only after the band has finished, by which point
        /// DataBand3__Rendering has fed every row into Text151_Sum and Text152_Sum.
        /// </summary>
        public void DataBand3__EndRender(object sender, System.EventArgs e)
        {
                ((Stimulsoft.Report.Components.StiSimpleText)(Text151)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text151_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text152)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text152_GetValue_End));
        }

        /// <summary>
        /// Same deferred binding for DataBand2: Text65 and Text71 are set after
        /// DataBand2__Rendering has added each row's cantidad and costototal.
        /// </summary>
        public void DataBand2__EndRender(object sender, System.EventArgs e)
        {
                ((Stimulsoft.Report.Components.StiSimpleText)(Text65)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text65_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text71)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text71_GetValue_End));
        }

        /// <summary>
        /// Four fields are bound here, but GroupHeaderBand1__Rendering fills five accumulators:
        /// Text32 is the one field with two of them, Text32_Sum1 for coddoc 2 and Text32_Sum2 for
        /// coddoc 4.
        /// </summary>
        public void GroupHeaderBand1__EndRender(object sender, System.EventArgs e)
        {
                ((Stimulsoft.Report.Components.StiSimpleText)(Text30)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text30_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text50)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text50_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text32)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text32_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text31)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text31_GetValue_End));
        }

        /// <summary>
        /// Binds the fields whose accumulators GroupHeaderBand3__Rendering fills, including Text37
        /// with its signed net quantity.
        /// </summary>
        public void GroupHeaderBand3__EndRender(object sender, System.EventArgs e)
        {
                ((Stimulsoft.Report.Components.StiSimpleText)(Text36)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text36_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text51)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text51_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text35)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text35_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text37)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text37_GetValue_End));
        }

        /// <summary>
        /// Binds Text45, Text52, Text47 and Text46; Text47, like Text32, has two accumulators split
        /// by coddoc.
        /// </summary>
        public void Datasp_invTrazaOC_PE__EndRender(object sender, System.EventArgs e)
        {
                ((Stimulsoft.Report.Components.StiSimpleText)(Text45)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text45_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text52)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text52_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text47)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text47_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text46)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text46_GetValue_End));
        }

        /// <summary>
        /// Runs once per rendered row and adds to both accumulators without any coddoc test, so
        /// every row counts in these totals.
        /// </summary>
        public void DataBand3__Rendering(object sender, System.EventArgs e)
        {
                ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text151_Sum)).CalcItem(sp_invConsumos_Inf.cantidad);
                ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text152_Sum)).CalcItem(sp_invConsumos_Inf.costototal);
        }

        /// <summary>
        /// As in DataBand3__Rendering, each row adds its cantidad and costototal with no filter.
        /// </summary>
        public void DataBand2__Rendering(object sender, System.EventArgs e)
        {
                ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text65_Sum)).CalcItem(sp_invConsumos_Inf.cantidad);
                ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text71_Sum)).CalcItem(sp_invConsumos_Inf.costototal);
        }

        /// <summary>
        /// Quantities are split by coddoc but cost is not: a row with coddoc 3 adds nothing to the
        /// Text30, Text31 or Text32 accumulators, yet its costototal still goes into Text50_Sum.
        /// </summary>
        public void GroupHeaderBand1__Rendering(object sender, System.EventArgs e)
        {
            // Text30_Sum and Text32_Sum1 both take coddoc 2 quantities. With one row of cantidad 5
            // (coddoc 2) and one of 2 (coddoc 4), each of them ends at 5 and Text31_Sum and
            // Text32_Sum2 each end at 2.
            if (sp_invConsumos_Inf.coddoc == 2)
                {
                    ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text30_Sum)).CalcItem(sp_invConsumos_Inf.cantidad);
                }
            if (sp_invConsumos_Inf.coddoc == 4)
                {
                    ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text31_Sum)).CalcItem(sp_invConsumos_Inf.cantidad);
                }
            if (sp_invConsumos_Inf.coddoc == 2)
                {
                    ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text32_Sum1)).CalcItem(sp_invConsumos_Inf.cantidad);
                }
            if (sp_invConsumos_Inf.coddoc == 4)
                {
                    ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text32_Sum2)).CalcItem(sp_invConsumos_Inf.cantidad);
                }
                ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text50_Sum)).CalcItem(sp_invConsumos_Inf.costototal);
        }

        /// <summary>
        /// Text37_Sum gets a signed net: coddoc 2 adds cantidad and any other coddoc, not only 4,
        /// subtracts it. Rows of 10 (coddoc 2), 3 (coddoc 4) and 1 (coddoc 7) net to 6, while
        /// Text36_Sum ends at 3, Text35_Sum at 10, and Text51_Sum adds the cost of all three rows.
        /// </summary>
        public void GroupHeaderBand3__Rendering(object sender, System.EventArgs e)
        {
            if (sp_invConsumos_Inf.coddoc == 4)
                {
                    ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text36_Sum)).CalcItem(sp_invConsumos_Inf.cantidad);
                }
                ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text37_Sum)).CalcItem(IIF(sp_invConsumos_Inf.coddoc == 2, sp_invConsumos_Inf.cantidad, (sp_invConsumos_Inf.cantidad * -1)));
            if (sp_invConsumos_Inf.coddoc == 2)
                {
                    ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text35_Sum)).CalcItem(sp_invConsumos_Inf.cantidad);
                }
                ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text51_Sum)).CalcItem(sp_invConsumos_Inf.costototal);
        }

        /// <summary>
        /// Same split as GroupHeaderBand1__Rendering: coddoc 2 quantities go to Text45_Sum and
        /// Text47_Sum1, coddoc 4 quantities to Text46_Sum and Text47_Sum2, and every row's cost
        /// goes to Text52_Sum.
        /// </summary>
        public void Datasp_invTrazaOC_PE__Rendering(object sender, System.EventArgs e)
        {
            if (sp_invConsumos_Inf.coddoc == 2)
                {
                    ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text45_Sum)).CalcItem(sp_invConsumos_Inf.cantidad);
                }
            if (sp_invConsumos_Inf.coddoc == 4)
                {
                    ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text46_Sum)).CalcItem(sp_invConsumos_Inf.cantidad);
                }
            if (sp_invConsumos_Inf.coddoc == 2)
                {
                    ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text47_Sum1)).CalcItem(sp_invConsumos_Inf.cantidad);
                }
            if (sp_invConsumos_Inf.coddoc == 4)
                {
                    ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text47_Sum2)).CalcItem(sp_invConsumos_Inf.cantidad);
                }
                ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text52_Sum)).CalcItem(sp_invConsumos_Inf.costototal);
        }

        /// <summary>
        /// Binds three fields when the Entregas_por_SolicitudWordsToEnd component finishes
        /// rendering. None of the Rendering handlers above add to an accumulator named for Text120,
        /// Text54 or Text154.
        /// </summary>
        public void Entregas_por_SolicitudWordsToEnd__EndRender(object sender, System.EventArgs e)
        {
                ((Stimulsoft.Report.Components.StiSimpleText)(Text120)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text120_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text54)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text54_GetValue_End));
                ((Stimulsoft.Report.Components.StiSimpleText)(Text154)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text154_GetValue_End));
        }
        #endregion
        #endregion
    }
}
