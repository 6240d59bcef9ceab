/*
 * Event handlers for a grouped Stimulsoft report that keep running totals of the entrada, salida,
 * debe and haber columns. Each BeginRender handler resets its totals and blanks their text boxes.
 * Each Rendering handler adds the current data row's values. Each EndRender handler binds the text
 * boxes to end-of-render getters, so they show the finished totals rather than partial ones.
 */
using System;
using System.Windows.Forms;
using Stimulsoft.Controls;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Components;

namespace Reports
{
    public partial class Auxiliar_de_Existencia : Stimulsoft.Report.StiReport
    {
        public void Text53__GetValue(System.Object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Fixed caption text; the trailing line break is part of the value.
            e.Value = "Haber\r\n";
        }

        public void Text54__GetValue(System.Object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Saldo\r\n";
        }

        /// <summary>
        /// Runs at the start of each group, so every group's totals start from zero instead of
        /// carrying on from the previous group.
        /// </summary>
        public void GroupHeaderBand1__BeginRender(System.Object sender, System.EventArgs e)
        {
            this.Text31_Sum.Init();
            this.Text31.TextValue = "";
            this.Text33_Sum.Init();
            this.Text33.TextValue = "";
            this.Text40_Sum.Init();
            this.Text40.TextValue = "";
            this.Text41_Sum.Init();
            this.Text41.TextValue = "";
            // Text57 has two accumulators, one for entrada and one for salida, so both are reset
            // here.
            this.Text57_Sum1.Init();
            this.Text57.TextValue = "";
            this.Text57_Sum2.Init();
            this.Text57.TextValue = "";
        }

        /// <summary>
        /// These reset when the data band starts rendering, not per group, so Text45 to Text49 span
        /// the band as a whole.
        /// </summary>
        public void Datasp_invAuxiliar_Existencia__BeginRender(System.Object sender, System.EventArgs e)
        {
            this.Text45_Sum.Init();
            this.Text45.TextValue = "";
            this.Text46_Sum.Init();
            this.Text46.TextValue = "";
            this.Text47_Sum.Init();
            this.Text47.TextValue = "";
            this.Text48_Sum.Init();
            this.Text48.TextValue = "";
            // Text49 likewise has two accumulators, fed with debe and haber.
            this.Text49_Sum1.Init();
            this.Text49.TextValue = "";
            this.Text49_Sum2.Init();
            this.Text49.TextValue = "";
        }

        public void GroupHeaderBand1__EndRender(System.Object sender, System.EventArgs e)
        {
            // Binding a StiGetValue getter defers each value until the group is done, when its
            // sums are complete.
            this.Text31.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text31_GetValue_End));
            this.Text57.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text57_GetValue_End));
            this.Text41.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text41_GetValue_End));
            this.Text40.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text40_GetValue_End));
            this.Text33.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text33_GetValue_End));
        }

        public void Datasp_invAuxiliar_Existencia__EndRender(System.Object sender, System.EventArgs e)
        {
            this.Text45.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text45_GetValue_End));
            this.Text49.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text49_GetValue_End));
            this.Text48.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text48_GetValue_End));
            this.Text47.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text47_GetValue_End));
            this.Text46.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text46_GetValue_End));
        }

        public void GroupHeaderBand1__Rendering(System.Object sender, System.EventArgs e)
        {
            // The header band adds entrada and salida here, while the data band handler below adds
            // the per-row debe and haber for the same group totals.
            this.Text31_Sum.CalcItem(sp_invAuxiliar_Existencia.entrada);
            this.Text33_Sum.CalcItem(sp_invAuxiliar_Existencia.salida);
        }

        public void Datasp_invAuxiliar_Existencia__Rendering(System.Object sender, System.EventArgs e)
        {
            this.Text40_Sum.CalcItem(sp_invAuxiliar_Existencia.debe);
            this.Text41_Sum.CalcItem(sp_invAuxiliar_Existencia.haber);
            // Text57 gets entrada and salida in separate sums, e.g. rows with entrada 10 and 5 and
            // salida 3 leave Sum1 at 15 and Sum2 at 3.
            this.Text57_Sum1.CalcItem(sp_invAuxiliar_Existencia.entrada);
            this.Text57_Sum2.CalcItem(sp_invAuxiliar_Existencia.salida);
            this.Text45_Sum.CalcItem(sp_invAuxiliar_Existencia.entrada);
            this.Text46_Sum.CalcItem(sp_invAuxiliar_Existencia.salida);
            this.Text47_Sum.CalcItem(sp_invAuxiliar_Existencia.debe);
            this.Text48_Sum.CalcItem(sp_invAuxiliar_Existencia.haber);
            this.Text49_Sum1.CalcItem(sp_invAuxiliar_Existencia.debe);
            this.Text49_Sum2.CalcItem(sp_invAuxiliar_Existencia.haber);
        }

        public void Auxiliar_de_ExistenciaWordsToEnd__EndRender(System.Object sender, System.EventArgs e)
        {
            // Text43 is bound the same deferred way when this band finishes rendering.
            this.Text43.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text43_GetValue_End));
        }
    }
}
