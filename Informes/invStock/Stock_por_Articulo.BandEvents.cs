/*
 * Keeps running totals for a Stimulsoft stock report by driving its aggregate services from band
 * events. Each time the group header starts, its two sum aggregates are reset and their texts
 * cleared. Each render of that header adds the current row's salini and saltot. Each data-band
 * render adds one to a count. End-render handlers then attach delegates that supply the finished
 * totals to their text boxes.
 */
using System;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Components;

namespace Reports
{
    public partial class Stock_por_Articulo : Stimulsoft.Report.StiReport
    {
        /// <summary>
        /// Resetting here keeps a group's sums from carrying into the next group.
        /// </summary>
        public void GroupHeaderBand2__BeginRender(object sender, System.EventArgs e)
        {
            ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text26_Sum)).Init();
            ((Stimulsoft.Report.Components.StiSimpleText)(this.Text26)).TextValue = "";
            ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text27_Sum)).Init();
            ((Stimulsoft.Report.Components.StiSimpleText)(this.Text27)).TextValue = "";
        }

        /// <summary>
        /// Passing a delegate instead of a value lets the text show the count only once rendering
        /// of the band has finished.
        /// </summary>
        public void Datasp_invStock_Valorizado__EndRender(object sender, System.EventArgs e)
        {
            ((Stimulsoft.Report.Components.StiSimpleText)(this.Text63)).SetText(new StiGetValue(this.Text63_GetValue_End));
        }

        public void DataBand1__EndRender(object sender, System.EventArgs e)
        {
            ((Stimulsoft.Report.Components.StiSimpleText)(this.Text61)).SetText(new StiGetValue(this.Text61_GetValue_End));
        }

        public void GroupHeaderBand2__EndRender(object sender, System.EventArgs e)
        {
            ((Stimulsoft.Report.Components.StiSimpleText)(this.Text26)).SetText(new StiGetValue(this.Text26_GetValue_End));
            ((Stimulsoft.Report.Components.StiSimpleText)(this.Text27)).SetText(new StiGetValue(this.Text27_GetValue_End));
        }

        /// <summary>
        /// Passing null adds no value, so each render raises the count by one.
        /// </summary>
        public void Datasp_invStock_Valorizado__Rendering(object sender, System.EventArgs e)
        {
            ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text63_Count)).CalcItem(null);
        }

        public void DataBand1__Rendering(object sender, System.EventArgs e)
        {
            ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text61_Count)).CalcItem(null);
        }

        /// <summary>
        /// If the header renders twice in one group, the row is added twice.
        /// </summary>
        public void GroupHeaderBand2__Rendering(object sender, System.EventArgs e)
        {
            ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text26_Sum)).CalcItem(this.sp_invStock_Valorizado.salini);
            ((Stimulsoft.Report.Dictionary.StiAggregateFunctionService)(this.Text27_Sum)).CalcItem(this.sp_invStock_Valorizado.saltot);
        }

        public void Stock_por_ArticuloWordsToEnd__EndRender(object sender, System.EventArgs e)
        {
            ((Stimulsoft.Report.Components.StiSimpleText)(this.Text5)).SetText(new StiGetValue(this.Text5_GetValue_End));
            ((Stimulsoft.Report.Components.StiSimpleText)(this.Text38)).SetText(new StiGetValue(this.Text38_GetValue_End));
        }
    }
}
