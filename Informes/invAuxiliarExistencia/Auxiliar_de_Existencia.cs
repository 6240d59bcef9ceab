/*
 * Builds the "Libro Auxiliar de Existencia" report as a Stimulsoft report class, wiring an event
 * handler to each printed component. Header texts read company details from sp_Registro_Sel, while
 * detail rows read sp_invAuxiliar_Existencia and are grouped by codbus through GroupHeaderBand1.
 * Row components format quantities, prices and amounts, and a handful also publish a tag built
 * from the document keys plus a "Doble Click Abrir Documento" tooltip. Group footer and report
 * summary totals are emitted first as "#%#{...}" placeholders with StoreToPrinted set, and the
 * matching _GetValue_End methods later turn the Sum services' results into the final text.
 */
using System;
using System.Drawing;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Components;
using System.Data;
using System.Data.SqlClient;

namespace Reports
{
    public partial class Auxiliar_de_Existencia : Stimulsoft.Report.StiReport
    {
        public string RutEmpresa;
        public bool SoloSaldo;
        /// <summary>
        /// Running value that GroupHeaderBand1_BeforePrint sets back to zero at the start of every
        /// codbus group; the per-row stock column prints the data source's stock field, not this
        /// one.
        /// </summary>
        public decimal Stock;
        public decimal Entradas;
        public decimal Salidas;
        public decimal Debe;
        public decimal Haber;

        public DateTime fecini;
        public DateTime fecfin;
        /// <summary>
        /// Free text shown beneath the title by Text56_GetValue; assign it before rendering so the
        /// header carries the intended subtitle.
        /// </summary>
        public string subtitulo;
        public int bodega;
        public StiPage Auxiliar;
        public StiPageHeaderBand PageHeaderBand1;
        public StiText Text1;
        public StiText Text6;
        public StiText Text73;
        public StiText Text2;
        public StiText Text3;
        public StiText Text4;
        public StiText Text5;
        public StiText Text7;
        public StiText Text19;
        public StiText Text29;
        public StiText Text30;
        public StiText Text56;
        public StiPageFooterBand PageFooterBand1;
        public StiText Text43;
        public StiGroupHeaderBand GroupHeaderBand1;
        public StiHeaderBand HeaderBand1;
        public StiText Text10;
        public StiText Text12;
        public StiText Text13;
        public StiText Text14;
        public StiText Text8;
        public StiText Text17;
        public StiText Text18;
        public StiText Text16;
        public StiText Text25;
        public StiText Text26;
        public StiText Text27;
        public StiText Text28;
        public StiText Text20;
        public StiText Text23;
        /// <summary>
        /// Detail band; the Sum placeholders for Text40, Text41 and Text45 to Text49 name it as the
        /// band over whose rows debe, haber, entrada and salida are added.
        /// </summary>
        public StiDataBand Datasp_invAuxiliar_Existencia;
        public StiText Text11;
        /// <summary>
        /// Each StiInteraction field belongs to a component that also gets a tag and a tooltip
        /// handler below (Text11, Text9, Text24, Text55, Text58).
        /// </summary>
        public StiInteraction Text11_Interaction;
        public StiText Text9;
        public StiInteraction Text9_Interaction;
        public StiText Text15;
        public StiText Text22;
        public StiText Text24;
        public StiInteraction Text24_Interaction;
        public StiText Text32;
        public StiText Text35;
        public StiText Text36;
        public StiText Text21;
        public StiText Text37;
        public StiText Text38;
        public StiText Text39;
        public StiText Text55;
        public StiInteraction Text55_Interaction;
        public StiText Text58;
        public StiInteraction Text58_Interaction;
        public StiGroupFooterBand GroupFooterBand1;
        public StiText Text31;
        /// <summary>
        /// Aggregate services whose GetValue result is read by the matching _GetValue_End method;
        /// Text57 and Text49 each carry two of them, one for each operand of the subtraction they
        /// print.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text31_Sum;
        public StiText Text33;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text33_Sum;
        public StiText Text40;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text40_Sum;
        public StiText Text41;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text41_Sum;
        public StiText Text42;
        public StiText Text57;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text57_Sum1;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text57_Sum2;
        public StiText Text34;
        public StiReportSummaryBand ReportSummaryBand1;
        public StiText Text44;
        public StiText Text45;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text45_Sum;
        public StiText Text46;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text46_Sum;
        public StiText Text47;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text47_Sum;
        public StiText Text48;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text48_Sum;
        public StiText Text49;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text49_Sum1;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text49_Sum2;
        public StiText Text50;
        public StiText Text51;
        public StiText Text52;
        public StiText Text53;
        public StiText Text54;
        public StiWatermark Auxiliar_Watermark;
        public Stimulsoft.Report.Print.StiPrinterSettings Auxiliar_de_Existencia_PrinterSettings;
        /// <summary>
        /// sp_Registro_Sel feeds the company header block, while sp_invAuxiliar_Existencia feeds
        /// the grouping key, the detail row values and every total.
        /// </summary>
        public sp_Registro_SelDataSource sp_Registro_Sel;
        public sp_invAuxiliar_ExistenciaDataSource sp_invAuxiliar_Existencia;

        public Auxiliar_de_Existencia()
        {
            // Every handler below dereferences component and data source fields such as Text73 or
            // sp_invAuxiliar_Existencia, so they have to be assigned here before the engine
            // renders anything.
            this.InitializeComponent();
        }

        public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Fixed report title; the trailing line break is part of the printed text.
            e.Value = "Libro Auxiliar de Existencia\r\n";
        }

        public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Company display name taken from the current sp_Registro_Sel row.
            e.Value = ((string)(this.ToString(sender, this.sp_Registro_Sel.nombre_fantasia, true)));
        }

        public void Text73__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The constant label still goes through the component's TextFormat and
            // CheckExcelValue, as every other value-formatted text in this report does.
            e.Value = Text73.TextFormat.Format(CheckExcelValue(sender, "Fecha : "));
        }

        public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text2.TextFormat.Format(CheckExcelValue(sender, "Hora  :"));
        }

        public void Text3__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ((string)(this.ToString(sender, this.sp_Registro_Sel.giremp, true)));
        }

        public void Text4__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ((string)(this.ToString(sender, this.sp_Registro_Sel.diremp, true)));
        }

        public void Text5__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Joins four company fields into one line, e.g. Comuna "Centro", ciudad "Norte",
            // fonemp1 "5550000", faxemp1 "5550001" gives "Centro - Norte   FONO : 5550000   FAX :
            // 5550001".
            e.Value = ((string)(((this.ToString(sender, this.sp_Registro_Sel.Comuna, true) + " - ")
                        + this.ToString(sender, this.sp_Registro_Sel.ciudad, true)
                        + "   FONO : " + this.ToString(sender, this.sp_Registro_Sel.fonemp1, true)
                        + "   FAX : " + this.ToString(sender, this.sp_Registro_Sel.faxemp1, true))));
        }

        public void Text7__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "E-MAIL : " + this.ToString(sender, this.sp_Registro_Sel.emaemp, true);
        }

        public void Text19__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Prints the company number and its check digit joined by a hyphen, e.g. rutemp
            // 12345678 and digemp 9 give "R.U.T. : 12345678-9".
            e.Value = "R.U.T. : " + this.ToString(sender, this.sp_Registro_Sel.rutemp, true) + "-" + this.ToString(sender, this.sp_Registro_Sel.digemp, true);
        }

        public void Text29__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Uses the report's Today value at render time, so the printed date is when the report
            // runs, not any date taken from the data.
            e.Value = Text29.TextFormat.Format(CheckExcelValue(sender, this.Today));
        }

        public void Text30__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Same as Text29 but with the report's Time value, formatted by Text30's own
            // TextFormat.
            e.Value = Text30.TextFormat.Format(CheckExcelValue(sender, this.Time));
        }

        public void Text56__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.subtitulo, true);
        }

        public void Text43__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The page number and page count are not known while this page is built, so a
            // placeholder is stored on the printed component and Text43_GetValue_End supplies the
            // text afterwards.
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        public string Text43_GetValue_End(StiComponent sender)
        {
            // Resolves the stored placeholder with the report's PageNofM value once pagination is
            // complete.
            return ((string)(this.ToString(sender, this.PageNofM, true)));
        }

        public void GroupHeaderBand1__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Group condition: consecutive detail rows sharing the same codbus fall into one
            // group, so the data should arrive ordered by codbus or one article may be split
            // across several groups.
            e.Value = this.sp_invAuxiliar_Existencia.codbus;
        }

        public void GroupHeaderBand1_BeforePrint(object sender, System.EventArgs e)
        {
            // Runs before each group header prints, giving every article group a fresh zero in
            // Stock.
            Stock = 0;
        }

        public void Text10__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Column captions for the group header; several keep a trailing line break as part of
            // the caption text.
            e.Value = "Cód.Artículo\r\n";
        }

        public void Text12__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Descripción Artículo";
        }

        public void Text13__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Fecha";
        }

        public void Text14__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Doc.";
        }

        public void Text8__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Precio\r\n";
        }

        public void Text17__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Salida\r\n";
        }

        public void Text18__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Entrada\r\n";
        }

        public void Text16__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock\r\n";
        }

        public void Text25__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Costo\r\n";
        }

        public void Text26__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Debe\r\n";
        }

        public void Text27__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Haber\r\n";
        }

        public void Text28__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Saldo\r\n";
        }

        public void Text20__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Nro.";
        }

        public void Text23__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Bod.";
        }

        public void Text11__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // The tag holds the raw codbus, converted without the flag that the displayed values
            // pass as true.
            e.Value = this.ToString(sender, this.sp_invAuxiliar_Existencia.codbus, false);
        }

        public void Text11__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Article code shown on each detail row through Text11's TextFormat.
            e.Value = Text11.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.codbus));
        }

        public void Text11__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
              // Tooltip names the article code, e.g. codbus "A100" gives "Doble Click Abrir
              // Documento A100".
              e.Value = ((string)((("Doble Click Abrir Documento " + this.ToString(sender, this.sp_invAuxiliar_Existencia.codbus, false)))));
        }

        public void Text9__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Text9 tags, shows and tooltips the same nomart value; only the displayed value
            // passes true as the last ToString argument.
            e.Value = this.ToString(sender, this.sp_invAuxiliar_Existencia.nomart, false);
        }

        public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ((string)(this.ToString(sender, this.sp_invAuxiliar_Existencia.nomart, true)));
        }

        public void Text9__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = ((string)(this.ToString(sender, this.sp_invAuxiliar_Existencia.nomart, false)));
        }

        /// <summary>
        /// When fecdoc converts to 1 January 1900 at midnight, the date cell is restyled to red
        /// text on a transparent background in Arial 8 with no border, and then disabled.
        /// </summary>
        private void Text15_Conditions(object sender, System.EventArgs e)
        {
            if ((((System.DateTime)(ChangeType(this.sp_invAuxiliar_Existencia.fecdoc, typeof(System.DateTime), true))) == new System.DateTime(1900, 1, 1, 0, 0, 0, 0)))
            {
                ((IStiTextBrush)(sender)).TextBrush = new StiSolidBrush(System.Drawing.Color.Red);
                ((IStiBrush)(sender)).Brush = new StiSolidBrush(System.Drawing.Color.Transparent);
                // The border is cloned before its Side is changed so the edit lands on a copy
                // owned by this component rather than on the existing Border instance.
                StiConditionHelper.ApplyFont(sender, new System.Drawing.Font("Arial", 8f), StiConditionPermissions.All);
                ((IStiBorder)(sender)).Border = ((StiBorder)(((IStiBorder)(sender)).Border.Clone()));
                ((IStiBorder)(sender)).Border.Side = StiBorderSides.None;
                ((StiComponent)(sender)).Enabled = false;
            }
        }

        public void Text15__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Document date of the row, passed through CheckExcelValue and Text15's format;
            // Text15_Conditions decides separately whether the cell stays enabled.
            e.Value = Text15.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.fecdoc));
        }

        public void Text22__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Incoming quantity of the row; the group footer and report summary total this same
            // entrada field.
            e.Value = Text22.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.entrada));
        }
        public void Text24__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Tag packs three document keys separated by " @ ", e.g. grudoc 1, coddoc 33, numinv
            // 1500 give "1 @ 33 @ 1500"; unlike Text55 and Text58 it carries no line number.
            e.Value = ((this.ToString(sender, this.sp_invAuxiliar_Existencia.grudoc, false) +
                       (" @ "
                        + (this.ToString(sender, this.sp_invAuxiliar_Existencia.coddoc, false) +
                          (" @ " + this.ToString(sender, this.sp_invAuxiliar_Existencia.numinv, false))))));
        }
        public void Text24__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // A row whose alias_doc equals exactly "SIN ALIAS" prints "INICIAL"; any other alias
            // is printed as it is.
            e.Value = Text24.TextFormat.Format(CheckExcelValue(sender, this.IIF(this.sp_invAuxiliar_Existencia.alias_doc == "SIN ALIAS", "INICIAL", this.sp_invAuxiliar_Existencia.alias_doc)));
        }

        public void Text24__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento";
        }
        public void Text32__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Outgoing quantity of the row, summed again by Text33, Text46 and the second operand
            // of Text57.
            e.Value = Text32.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.salida));
        }

        /// <summary>
        /// Same 1 January 1900 rule as Text15_Conditions, applied to the unit price cell so it is
        /// hidden on those rows too.
        /// </summary>
        private void Text35_Conditions(object sender, System.EventArgs e)
        {
            if ((((System.DateTime)(ChangeType(this.sp_invAuxiliar_Existencia.fecdoc, typeof(System.DateTime), true))) == new System.DateTime(1900, 1, 1, 0, 0, 0, 0)))
            {
                ((IStiTextBrush)(sender)).TextBrush = new StiSolidBrush(System.Drawing.Color.Red);
                ((IStiBrush)(sender)).Brush = new StiSolidBrush(System.Drawing.Color.Transparent);
                StiConditionHelper.ApplyFont(sender, new System.Drawing.Font("Arial", 8f), StiConditionPermissions.All);
                ((IStiBorder)(sender)).Border = ((StiBorder)(((IStiBorder)(sender)).Border.Clone()));
                ((IStiBorder)(sender)).Border.Side = StiBorderSides.None;
                ((StiComponent)(sender)).Enabled = false;
            }
        }

        public void Text35__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Unit price of the row, formatted by Text35's TextFormat.
            e.Value = Text35.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.preuni));
        }

        public void Text36__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Stock column shows the stock value delivered with each row; nothing in this class
            // computes a running balance for it.
            e.Value = Text36.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.stock));
        }

        public void Text21__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Cost value of the row, formatted with Text21's own TextFormat.
            e.Value = Text21.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.costo));
        }

        public void Text37__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Debit amount of the row; Text40, Text47 and the first operand of Text49 add up this
            // field.
            e.Value = Text37.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.debe));
        }

        public void Text38__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Credit amount of the row; Text41, Text48 and the second operand of Text49 add up
            // this field.
            e.Value = Text38.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.haber));
        }
	
	    public void Text39__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Balance as delivered by the data source for the row.
            e.Value = Text39.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.saldo));
        }

        public void Text55__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Four keys joined by " @ " plus four trailing spaces, e.g. grudoc 1, coddoc 33,
            // numinv 1500, linea 2 give "1 @ 33 @ 1500 @ 2    ".
            e.Value = ((this.ToString(sender, this.sp_invAuxiliar_Existencia.grudoc, false)
                         + (" @ "
                            + (this.ToString(sender, this.sp_invAuxiliar_Existencia.coddoc, false)
                               + (" @ "
                                  + (this.ToString(sender, this.sp_invAuxiliar_Existencia.numinv, false)
                                     + (" @ "
                                        + (this.ToString(sender, this.sp_invAuxiliar_Existencia.linea, false)
                                           + "    "))))))));
        }

        public void Text55__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Document number of the row; the tag above is what identifies the document line, not
            // this displayed value.
            e.Value = Text55.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.numinv));
        }

        public void Text55__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento";
        }

        public void Text58__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Builds exactly the same four-key tag as Text55__GetTag, so a double click on the
            // warehouse cell carries the same keys as one on the number cell.
            e.Value = ((this.ToString(sender, this.sp_invAuxiliar_Existencia.grudoc, false)
                         + (" @ "
                            + (this.ToString(sender, this.sp_invAuxiliar_Existencia.coddoc, false)
                               + (" @ "
                                  + (this.ToString(sender, this.sp_invAuxiliar_Existencia.numinv, false)
                                     + (" @ "
                                        + (this.ToString(sender, this.sp_invAuxiliar_Existencia.linea, false)
                                           + "    "))))))));
        }

        public void Text58__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Warehouse of the row taken from the data source; the class's own bodega field plays
            // no part in it.
            e.Value = Text58.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.bodega));
        }

        public void Text58__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento";
        }

        public void Datasp_invAuxiliar_Existencia_AfterPrint(object sender, System.EventArgs e)
        {
        }

        public void Datasp_invAuxiliar_Existencia_BeforePrint(object sender, System.EventArgs e)
        {
        }

        public void Text31__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Total of entrada for the current codbus group; since the group is not finished yet,
            // only the placeholder is stored here and Text31_GetValue_End supplies the figure.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invAuxiliar_Existencia.entrada)}";
            e.StoreToPrinted = true;
        }

        public string Text31_GetValue_End(StiComponent sender)
        {
            // Converts the sum service's result to decimal before formatting, so an integer or
            // boxed total prints with Text31's decimal format.
            return Text31.TextFormat.Format(CheckExcelValue(sender, (decimal)(ChangeType(this.Text31_Sum.GetValue(), typeof(decimal), true))));
        }

        public void Text33__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Group total of salida, stored as a placeholder in the same way as Text31 and
            // resolved by Text33_GetValue_End.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invAuxiliar_Existencia.salida)}";
            e.StoreToPrinted = true;
        }

        public string Text33_GetValue_End(StiComponent sender)
        {
            return Text33.TextFormat.Format(CheckExcelValue(sender, (decimal)(ChangeType(this.Text33_Sum.GetValue(), typeof(decimal), true))));
        }

        public void Text40__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Unlike Text31 and Text33, this total names the detail band
            // Datasp_invAuxiliar_Existencia instead of GroupHeaderBand1 as its scope.
            e.Value = "#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.debe)}";
            e.StoreToPrinted = true;
        }

        public string Text40_GetValue_End(StiComponent sender)
        {
            // Decimal conversion and formatting of the debe total, mirroring Text31_GetValue_End.
            return Text40.TextFormat.Format(CheckExcelValue(sender, (decimal)(ChangeType(this.Text40_Sum.GetValue(), typeof(decimal), true))));
        }

        public void Text41__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Sum of haber with the detail band as scope, the same pattern as Text40.
            e.Value = "#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.haber)}";
            e.StoreToPrinted = true;
        }

        public string Text41_GetValue_End(StiComponent sender)
        {
            return Text41.TextFormat.Format(CheckExcelValue(sender, (decimal)(ChangeType(this.Text41_Sum.GetValue(), typeof(decimal), true))));
        }

        public void Text42__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Repeats the group's article code in the group footer.
            e.Value = Text42.TextFormat.Format(CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.codbus));
        }

        public void Text57__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Footer net quantity: sum of entrada minus sum of salida over the detail band,
            // already wrapped in Format "{0:N2}" within the stored expression.
            e.Value = "#%#{Format(\"{0:N2}\", (Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.entrada)\r\n-\r\nSum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.salida)))}";
            e.StoreToPrinted = true;
        }

        public string Text57_GetValue_End(StiComponent sender)
        {
            // Sum1 holds the entrada total and Sum2 the salida total; e.g. 150 and 40 give 110,
            // formatted with two decimals as "110.00" under a culture that uses a dot, and then
            // passed through Text57's TextFormat.
            return Text57.TextFormat.Format(CheckExcelValue(sender, this.Format(
                    "{0:N2}", ((decimal)(ChangeType(this.Text57_Sum1.GetValue(), typeof(decimal), true))) - ((decimal)(ChangeType(this.Text57_Sum2.GetValue(), typeof(decimal), true))))));
        }

        public void Text34__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Footer caption joins "Total " with the nomart of the current row, e.g. nomart
            // "TORNILLO" gives "Total TORNILLO".
            e.Value = Text34.TextFormat.Format(CheckExcelValue(sender, "Total " + this.sp_invAuxiliar_Existencia.nomart));
        }

        public void Text44__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Caption for the report summary line of grand totals.
            e.Value = Text44.TextFormat.Format(CheckExcelValue(sender, "Total Informe"));
        }

        public void Text45__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Grand totals of entrada, salida, debe and haber in the summary each store a
            // placeholder and are filled in by their _GetValue_End method after all rows are
            // printed.
            e.Value = "#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.entrada)}";
            e.StoreToPrinted = true;
        }

        public string Text45_GetValue_End(StiComponent sender)
        {
            // Same decimal conversion and formatting as the group footer totals, applied to the
            // entrada grand total.
            return Text45.TextFormat.Format(CheckExcelValue(sender, (decimal)(ChangeType(this.Text45_Sum.GetValue(), typeof(decimal), true))));
        }

        public void Text46__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.salida)}";
            e.StoreToPrinted = true;
        }

        public string Text46_GetValue_End(StiComponent sender)
        {
            return Text46.TextFormat.Format(CheckExcelValue(sender, (decimal)(ChangeType(this.Text46_Sum.GetValue(), typeof(decimal), true))));
        }

        public void Text47__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.debe)}";
            e.StoreToPrinted = true;
        }

        public string Text47_GetValue_End(StiComponent sender)
        {
            return Text47.TextFormat.Format(CheckExcelValue(sender, (decimal)(ChangeType(this.Text47_Sum.GetValue(), typeof(decimal), true))));
        }

        public void Text48__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.haber)}";
            e.StoreToPrinted = true;
        }

        public string Text48_GetValue_End(StiComponent sender)
        {
            return Text48.TextFormat.Format(CheckExcelValue(sender, (decimal)(ChangeType(this.Text48_Sum.GetValue(), typeof(decimal), true))));
        }

        public void Text49__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Net amount for the summary: total debe minus total haber, stored as one placeholder
            // that needs both Text49_Sum1 and Text49_Sum2.
            e.Value = "#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.debe)-Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.haber)}";
            e.StoreToPrinted = true;
        }

        public string Text49_GetValue_End(StiComponent sender)
        {
            // Sum1 is the debe total and Sum2 the haber total; e.g. 1000 and 250 give 750, and a
            // larger haber prints a negative figure formatted by Text49's TextFormat.
            return Text49.TextFormat.Format(CheckExcelValue(sender, ((decimal)(ChangeType(this.Text49_Sum1.GetValue(), typeof(decimal), true))) - ((decimal)(ChangeType(this.Text49_Sum2.GetValue(), typeof(decimal), true)))));
        }

        public void Text50__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Fixed captions with a trailing line break, repeating the Salida, Entrada and Debe
            // column titles.
            e.Value = "Salida\r\n";
        }

        public void Text51__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Entrada\r\n";
        }

        public void Text52__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Debe\r\n";
        }
    }
}
