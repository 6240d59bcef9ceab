/*
 * Supplies the event code for a Stimulsoft report that lists rows from the sp_invConsumoListar
 * data source grouped by Codigo, with company details from sp_Registro_Sel and parameter ranges in
 * the page header. Most GetValue handlers either return fixed captions or format a field of the
 * current row. Four decimal accumulators produce group and grand totals: a BeginRender handler
 * resets each one, a Rendering handler feeds it, and an _End delegate attached in the matching
 * EndRender handler reads it back. Totals and the page counter are first emitted as placeholders
 * marked StoreToPrinted, so their final text is only produced once the enclosing band or the whole
 * report has finished rendering.
 */
using System;
using System.Data;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Windows.Forms;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Data;
using Stimulsoft.Base;
using Stimulsoft.System.ComponentModel;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Engine;
using Stimulsoft.Report.Events;
using Stimulsoft.Report.Design;
using Stimulsoft.Report.Export;
using Stimulsoft.Report.Import;
using Stimulsoft.Report.Print;

namespace Reports
{
    /// <summary>
    /// Summary description for Report.
    /// </summary>
    public partial class Report : Stimulsoft.Report.StiReport
    {
        #region Events
        public void Text55__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "INFORME DE CONSUMOS";
        }

        public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Builds two header lines from the company record: nombre_fantasia, a CRLF break, then
            // rutemp and digemp joined by " - ". For example, values "Norte", 12345678 and "9"
            // print as "Norte" above "12345678 - 9".
            e.Value = ToString(sender , sp_Registro_Sel.nombre_fantasia,true)+
			"\r\n"+ToString(sender , sp_Registro_Sel.rutemp,true)+
			" - "+ToString(sender , sp_Registro_Sel.digemp,true);
        }

        public void Text25__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Joins both codbod parameters with their bodega names into one range line, then runs
            // it through CheckExcelValue and the component's TextFormat. With codbodi 1, bodegaini
            // "A", codbodf 9 and bodegafin "Z", the text is "BODEGA INICIAL: 1-A   HASTA: 9-Z". A
            // null bodega string concatenates as empty in C#, which would leave "1-".
            e.Value = Text25.TextFormat.Format(CheckExcelValue(sender , "BODEGA INICIAL: "+codbodi+"-"+bodegaini+"   HASTA: "+codbodf+"-"+bodegafin));
        }

        public void Text109__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows the caller-supplied subtitulo field as it stands. No data source field is
            // involved, so the value must be in place before rendering starts.
            e.Value = ToString(sender , subtitulo,true);
        }

        public void Text120__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // PageNofM is not final until every page exists, so only a placeholder is produced
            // here. StoreToPrinted keeps it on the printed component, and
            // ReportWordsToEnd__EndRender later attaches Text120_GetValue_End to produce the real
            // text.
            e.Value = @"#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        /// <summary>
        /// Runs through the delegate attached when report rendering ends, so PageNofM is read only
        /// after the total page count is known.
        /// </summary>
        public string Text120_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return ToString(sender, PageNofM, true);
        }

        public void Text24__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Prefixes the engine's Time value with "Emisión: ". The three trailing spaces are
            // part of the printed text.
            e.Value = "Emisión: "+ToString(sender , Time,true)+"   ";
        }
        public void GroupHeaderBand1__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Supplies the group condition: a new GroupHeaderBand1 group starts whenever Codigo
            // differs from the previous row's value. Rows for one article must therefore arrive
            // consecutively, or that article is split into several groups, each with its own
            // totals.
            e.Value = sp_invConsumoListar.Codigo;
        }

        public void Text34__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Group heading built from the same Codigo that drives the group condition, so the
            // heading and the grouping always agree.
            e.Value = "ARTICULO: "+ToString(sender , sp_invConsumoListar.Codigo,true);
        }

        public void Text38__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The handlers from here through Text35 return fixed column headings and read no data.
            // Embedded CRLFs such as the one in "N° \r\n" are part of the heading text.
            e.Value = "Fecha";
        }

        public void Text39__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "N° \r\n";
        }

        public void Text40__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Fam";
        }

        public void Text41__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Costo";
        }

        public void Text43__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = @"Descripción";
        }

        public void Text10__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "ARTICULO\r\n";
        }

        public void Text11__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "VALORES\r\n";
        }

        public void Text12__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = @"U/M";
        }

        public void Text26__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = @"Cant.";
        }

        public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Costo Total\r\n";
        }

        public void Text15__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Tipo";
        }

        public void Text17__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "DOCUMENTO\r\n";
        }

        public void Text18__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "ORIGEN";
        }

        public void Text19__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Bodega";
        }

        public void Text20__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = @"U. Negocio";
        }

        public void Text27__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = @"Ref.";
        }

        public void Text28__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = @"N°";
        }

        public void Text14__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = @"Item";
        }

        public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = @"Sub";
        }

        public void Text35__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Art";
        }
        public void Datasp_invTrazaOC_PE_codbus__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Builds the document key carried by the Numero cell as grudoc, coddoc and Numero
            // separated by " @ ". For example, "A", "B" and 17 give "A @ B @ 17". Whatever reads
            // this tag must use the same order and separator.
            e.Value = ToString(sender , sp_invConsumoListar.grudoc,false)+" @ "+ToString(sender , sp_invConsumoListar.coddoc,false)+" @ "+ToString(sender , sp_invConsumoListar.Numero,false);
        }

        public void Datasp_invTrazaOC_PE_codbus__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Only Numero is displayed; grudoc and coddoc travel in the tag alone.
            e.Value = ToString(sender , sp_invConsumoListar.Numero,true);
        }

        public void Datasp_invTrazaOC_PE_codbus__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // The tooltip text is fixed and does not depend on the row.
            e.Value = "Doble Click Abrir Documento";
        }

        public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Fecha passes through CheckExcelValue and Text2.TextFormat, so the date pattern is
            // defined on the component rather than in this code.
            e.Value = Text2.TextFormat.Format(CheckExcelValue(sender , sp_invConsumoListar.Fecha));
        }

        public void Text3__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender , sp_invConsumoListar.Cod__Familia,true);
        }

        public void Text4__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender , sp_invConsumoListar.Descripcion,true);
        }

        public void Text5__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender , sp_invConsumoListar.UM,true);
        }

        public void Text7__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Costo is formatted through the component's TextFormat; the number pattern is changed
            // there, not here.
            e.Value = Text7.TextFormat.Format(CheckExcelValue(sender , sp_invConsumoListar.Costo));
        }

        public void Text8__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Cantidad printed per row. The same field feeds both the group and report quantity
            // accumulators in the Rendering handlers.
            e.Value = Text8.TextFormat.Format(CheckExcelValue(sender , sp_invConsumoListar.Cantidad));
        }

        public void Text13__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Total_costo is shown as it comes from the data source; this code does not derive it
            // from Costo and Cantidad. It is also the value the cost accumulators add up.
            e.Value = Text13.TextFormat.Format(CheckExcelValue(sender , sp_invConsumoListar.Total_costo));
        }
        public void Text16__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Gives the Tipo cell the same grudoc @ coddoc @ Numero tag as the Numero cell, so
            // both cells carry one document key. A format change must be made in both handlers to
            // keep them in step.
            e.Value = ToString(sender , sp_invConsumoListar.grudoc,false)+" @ "+ToString(sender , sp_invConsumoListar.coddoc,false)+" @ "+ToString(sender , sp_invConsumoListar.Numero,false);
        }

        public void Text16__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Displays Tipo while the tag above carries the document key.
            e.Value = ToString(sender , sp_invConsumoListar.Tipo,true);
        }

        public void Text16__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento";
        }

        public void Text21__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Des__Bodega goes through CheckExcelValue and Text21.TextFormat like the other
            // formatted text cells.
            e.Value = Text21.TextFormat.Format(CheckExcelValue(sender , sp_invConsumoListar.Des__Bodega));
        }

        public void Text22__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text22.TextFormat.Format(CheckExcelValue(sender , sp_invConsumoListar.Des__U__Negocio));
        }

        public void Text74__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender , sp_invConsumoListar.Num__Ref_,true);
        }

        public void Text29__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Formats Referencia with the custom pattern "###", which prints only significant
            // digits. 123 gives "123", and 0 gives an empty string, so a zero reference leaves the
            // cell blank.
            e.Value = string.Format("{0:###}",sp_invConsumoListar.Referencia);
        }

        public void Text30__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Des__Item is formatted through Text30.TextFormat.
            e.Value = Text30.TextFormat.Format(CheckExcelValue(sender , sp_invConsumoListar.Des__Item));
        }

        public void Text36__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender , sp_invConsumoListar.Cod__SubFamilia,true);
        }

        public void Text37__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender , sp_invConsumoListar.Cod__Articulo,true);
        }

        public void Text31__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TOTAL ARTICULO";
        }

        public void Text32__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Emits a per-group quantity sum as a placeholder expression; this string is not
            // evaluated here. Because StoreToPrinted is set, the printed text is replaced later by
            // Text32_GetValue_End, which reads Text32_Sum.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invConsumoListar.Cantidad)}";
            e.StoreToPrinted = true;
        }

        public string Text32_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Reads the group quantity total from Text32_Sum, converts it to decimal with
            // ChangeType, then applies CheckExcelValue and TextFormat. For a group with rows of
            // Cantidad 3 and 5, the accumulator holds 8, which prints in Text32's number format.
            return Text32.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text32_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text33__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Same placeholder scheme as Text32, but for the group's Total_costo; the final value
            // comes from Text33_Sum.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invConsumoListar.Total_costo)}";
            e.StoreToPrinted = true;
        }

        public string Text33_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Formats the group cost total held in Text33_Sum after the group band has ended.
            return Text33.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text33_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text48__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TOTAL INFORME\r\n";
        }

        public void Text45__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The Sum has no group argument, so it covers the whole data band. Text45_Sum is reset
            // only in DataBand1__BeginRender, which lets it span every article group.
            e.Value = @"#%#{Sum(sp_invConsumoListar.Cantidad)}";
            e.StoreToPrinted = true;
        }

        public string Text45_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Reads the report-wide quantity total from Text45_Sum once DataBand1 has finished
            // rendering.
            return Text45.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text45_Sum.GetValue(), typeof(decimal), true)));
        }

        public void Text23__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Placeholder for the report-wide cost total, later resolved from Text23_Sum.
            e.Value = @"#%#{Sum(sp_invConsumoListar.Total_costo)}";
            e.StoreToPrinted = true;
        }

        public string Text23_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Formats the report-wide cost total after all rows have been added to Text23_Sum.
            return Text23.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text23_Sum.GetValue(), typeof(decimal), true)));
        }
        #endregion Events

        #region Events handlers
        public void GroupHeaderBand1__BeginRender(object sender, System.EventArgs e)
        {
            // Resets both group accumulators and blanks their texts at the start of each group.
            // Without this, one article's quantities and costs would carry into the next article's
            // totals. Init must run before the first CalcItem of the group.
            Text32_Sum.Init();
            ((Stimulsoft.Report.Components.StiSimpleText)Text32).TextValue = "";
            Text33_Sum.Init();
            ((Stimulsoft.Report.Components.StiSimpleText)Text33).TextValue = "";
        }

        public void DataBand1__BeginRender(object sender, System.EventArgs e)
        {
            // Resets the grand-total accumulators once, when the data band begins. This resets
            // them only at the start of the band, not once per group, so their totals cover every
            // row of the report.
            Text45_Sum.Init();
            ((Stimulsoft.Report.Components.StiSimpleText)Text45).TextValue = "";
            Text23_Sum.Init();
            ((Stimulsoft.Report.Components.StiSimpleText)Text23).TextValue = "";
        }

        /// <summary>
        /// Attaches the _End delegates only after the group has rendered, so the footer text is
        /// computed from the complete sums rather than from a partial total.
        /// </summary>
        public void GroupHeaderBand1__EndRender(object sender, System.EventArgs e)
        {
            ((Stimulsoft.Report.Components.StiSimpleText)Text32).SetText(
                new Stimulsoft.Report.Components.StiGetValue(Text32_GetValue_End));
            ((Stimulsoft.Report.Components.StiSimpleText)Text33).SetText(
                new Stimulsoft.Report.Components.StiGetValue(Text33_GetValue_End));
        }

        /// <summary>
        /// Attaches the grand-total delegates once the data band ends, when Text45_Sum and
        /// Text23_Sum have seen every row.
        /// </summary>
        public void DataBand1__EndRender(object sender, System.EventArgs e)
        {
            ((Stimulsoft.Report.Components.StiSimpleText)Text45).SetText(
                new Stimulsoft.Report.Components.StiGetValue(Text45_GetValue_End));
            ((Stimulsoft.Report.Components.StiSimpleText)Text23).SetText(
                new Stimulsoft.Report.Components.StiGetValue(Text23_GetValue_End));
        }

        public void GroupHeaderBand1__Rendering(object sender, System.EventArgs e)
        {
            // Each call adds the current row's Cantidad and Total_costo to the group totals. Calls
            // that come before Init in GroupHeaderBand1__BeginRender are lost when that reset
            // runs.
            Text32_Sum.CalcItem(sp_invConsumoListar.Cantidad);
            Text33_Sum.CalcItem(sp_invConsumoListar.Total_costo);
        }

        public void DataBand1__Rendering(object sender, System.EventArgs e)
        {
            // Adds the current row to the report-wide accumulators, which are reset only once per
            // data band.
            Text45_Sum.CalcItem(sp_invConsumoListar.Cantidad);
            Text23_Sum.CalcItem(sp_invConsumoListar.Total_costo);
        }
        /// <summary>
        /// Attaches the page-counter delegate once the report has finished rendering, when PageNofM
        /// can report the final page count.
        /// </summary>
        public void ReportWordsToEnd__EndRender(object sender, System.EventArgs e)
        {
            ((Stimulsoft.Report.Components.StiSimpleText)Text120).SetText(
                new Stimulsoft.Report.Components.StiGetValue(Text120_GetValue_End));
        }
        #endregion Events handlers

        public int rutEmpresa;
        public int tipo;
        public int coduninegi;
        public int coduninegf;
        public System.DateTime fecini;
        public System.DateTime fecfin;
        public long numdoci;
        public long numdocf;
        public string codbusi;
        public string codbusf;
        public string codsubi;
        public string codsubf;
        public string codfami;
        public string codfamf;
        /// <summary>
        /// codbodi and codbodf appear in the Text25 header line, each paired with its name from
        /// bodegaini or bodegafin.
        /// </summary>
        public int codbodi;
        public int codbodf;
        /// <summary>
        /// Caller-supplied subtitle printed by Text109.
        /// </summary>
        public string subtitulo;
        public double totalArticulo;
        public string bodegaini;
        public string bodegafin;
        public int itemini;
        public int itemfin;
        public Stimulsoft.Report.Components.StiPage Page1;
        public Stimulsoft.Report.Components.StiPageHeaderBand PageHeaderBand1;
        public Stimulsoft.Report.Components.StiText Text55;
        public Stimulsoft.Report.Components.StiText Text6;
        public Stimulsoft.Report.Components.StiText Text25;
        public Stimulsoft.Report.Components.StiText Text109;
        public Stimulsoft.Report.Components.StiPageFooterBand PageFooterBand1;
        public Stimulsoft.Report.Components.StiText Text120;
        public Stimulsoft.Report.Components.StiText Text24;
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand1;
        public Stimulsoft.Report.Components.StiText Text34;
        public Stimulsoft.Report.Components.StiHeaderBand HeaderBand1;
        public Stimulsoft.Report.Components.StiText Text38;
        public Stimulsoft.Report.Components.StiText Text39;
        public Stimulsoft.Report.Components.StiText Text40;
        public Stimulsoft.Report.Components.StiText Text41;
        public Stimulsoft.Report.Components.StiText Text43;
        public Stimulsoft.Report.Components.StiText Text10;
        public Stimulsoft.Report.Components.StiText Text11;
        public Stimulsoft.Report.Components.StiText Text12;
        public Stimulsoft.Report.Components.StiText Text26;
        public Stimulsoft.Report.Components.StiText Text1;
        public Stimulsoft.Report.Components.StiText Text15;
        public Stimulsoft.Report.Components.StiText Text17;
        public Stimulsoft.Report.Components.StiText Text18;
        public Stimulsoft.Report.Components.StiText Text19;
        public Stimulsoft.Report.Components.StiText Text20;
        public Stimulsoft.Report.Components.StiText Text27;
        public Stimulsoft.Report.Components.StiText Text28;
        public Stimulsoft.Report.Components.StiText Text14;
        public Stimulsoft.Report.Components.StiText Text9;
        public Stimulsoft.Report.Components.StiText Text35;
        public Stimulsoft.Report.Components.StiDataBand DataBand1;
        public Stimulsoft.Report.Components.StiText Datasp_invTrazaOC_PE_codbus;
        public Stimulsoft.Report.Components.StiInteraction Datasp_invTrazaOC_PE_codbus_Interaction;
        public Stimulsoft.Report.Components.StiText Text2;
        public Stimulsoft.Report.Components.StiInteraction Text2_Interaction;
        public Stimulsoft.Report.Components.StiText Text3;
        public Stimulsoft.Report.Components.StiInteraction Text3_Interaction;
        public Stimulsoft.Report.Components.StiText Text4;
        public Stimulsoft.Report.Components.StiInteraction Text4_Interaction;
        public Stimulsoft.Report.Components.StiText Text5;
        public Stimulsoft.Report.Components.StiInteraction Text5_Interaction;
        public Stimulsoft.Report.Components.StiText Text7;
        public Stimulsoft.Report.Components.StiInteraction Text7_Interaction;
        public Stimulsoft.Report.Components.StiText Text8;
        public Stimulsoft.Report.Components.StiInteraction Text8_Interaction;
        public Stimulsoft.Report.Components.StiText Text13;
        public Stimulsoft.Report.Components.StiInteraction Text13_Interaction;
        public Stimulsoft.Report.Components.StiText Text16;
        public Stimulsoft.Report.Components.StiInteraction Text16_Interaction;
        public Stimulsoft.Report.Components.StiText Text21;
        public Stimulsoft.Report.Components.StiInteraction Text21_Interaction;
        public Stimulsoft.Report.Components.StiText Text22;
        public Stimulsoft.Report.Components.StiInteraction Text22_Interaction;
        public Stimulsoft.Report.Components.StiText Text74;
        public Stimulsoft.Report.Components.StiInteraction Text74_Interaction;
        public Stimulsoft.Report.Components.StiText Text29;
        public Stimulsoft.Report.Components.StiInteraction Text29_Interaction;
        public Stimulsoft.Report.Components.StiText Text30;
        public Stimulsoft.Report.Components.StiInteraction Text30_Interaction;
        public Stimulsoft.Report.Components.StiText Text36;
        public Stimulsoft.Report.Components.StiInteraction Text36_Interaction;
        public Stimulsoft.Report.Components.StiText Text37;
        public Stimulsoft.Report.Components.StiInteraction Text37_Interaction;
        public Stimulsoft.Report.Components.StiGroupFooterBand GroupFooterBand1;
        public Stimulsoft.Report.Components.StiText Text31;
        public Stimulsoft.Report.Components.StiText Text32;
        /// <summary>
        /// Decimal accumulator behind the Text32 group quantity total. It is reset in
        /// GroupHeaderBand1__BeginRender and fed in GroupHeaderBand1__Rendering.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text32_Sum;
        public Stimulsoft.Report.Components.StiText Text33;
        /// <summary>
        /// Decimal accumulator behind the Text33 group cost total, with the same reset and feed
        /// points as Text32_Sum.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text33_Sum;
        public Stimulsoft.Report.Components.StiFooterBand FooterBand1;
        public Stimulsoft.Report.Components.StiText Text48;
        public Stimulsoft.Report.Components.StiText Text45;
        /// <summary>
        /// Decimal accumulator behind the Text45 report quantity total. It is reset in
        /// DataBand1__BeginRender and fed in DataBand1__Rendering.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text45_Sum;
        public Stimulsoft.Report.Components.StiText Text23;
        /// <summary>
        /// Decimal accumulator behind the Text23 report cost total, with the same reset and feed
        /// points as Text45_Sum.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text23_Sum;
        public Stimulsoft.Report.Components.StiWatermark Page1_Watermark;
        public Stimulsoft.Report.Print.StiPrinterSettings Report_PrinterSettings;
        /// <summary>
        /// Row source read by the group condition, the detail cells, the tags and all four
        /// accumulators; each handler sees whichever row is current when it runs.
        /// </summary>
        public Report.sp_invConsumoListarDataSource sp_invConsumoListar;
        /// <summary>
        /// Company record read only by Text6 in the page header.
        /// </summary>
        public Report.sp_Registro_SelDataSource sp_Registro_Sel;
        public Report()
        {
            this.InitializeComponent();
        }
    };
}
