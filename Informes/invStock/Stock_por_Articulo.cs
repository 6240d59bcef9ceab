/*
 * Builds a Stimulsoft stock report with two layouts fed by the sp_invStock_Valorizado data source:
 * one groups rows by codbod, the other groups them by codbus and sums their balances. Both are
 * headed with company details read from sp_Registro_Sel. The caller sets tipostock before
 * rendering, and the two Conditions handlers blank and disable their sender unless tipostock is 1
 * or 2 respectively. Each text component gets its content from a GetValue handler that returns a
 * fixed caption or reads the current data-source row, while GetTag and GetToolTip handlers attach
 * codes and hints to cells. Page numbers, counts and sums are written as deferred markers and
 * resolved later by the matching _GetValue_End methods, with BeginRender handlers resetting the
 * count aggregates before their data bands run.
 */
namespace Reports
{
    using System;
    using System.Drawing;
    using System.Drawing.Printing;
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Components;
    using Stimulsoft.Report.Dictionary;
    using Stimulsoft.Report.Events;
    using Stimulsoft.Report.Print;

    public partial class Stock_por_Articulo : StiReport
    {
        public string RutEmpresa;
        public bool SoloSaldo;
        public decimal Stock;
        public decimal Entradas;
        public decimal Salidas;
        /// <summary>
        /// Read only by the two Conditions handlers. Stock_por_Bodega_Conditions keeps its sender
        /// only for 1, and Stock_Consolidado_Conditions keeps its sender only for 2. Any other
        /// value, for example 0, makes both handlers disable their senders.
        /// </summary>
        public int tipostock;
        /// <summary>
        /// Printed under the title on both layouts through Text2 and Text56. The caller must assign
        /// it before rendering, because the handlers read it at that time.
        /// </summary>
        public string subtitulo;
        public int bodega;
        public StiPage Stock_por_Bodega;
        public StiPageHeaderBand PageHeaderBand1;
        public StiText Text1;
        public StiText Text41;
        public StiText Text42;
        public StiText Text43;
        public StiText Text44;
        public StiText Text45;
        public StiText Text46;
        public StiText Text2;
        public StiText Text73;
        public StiText Text6;
        public StiText Text9;
        public StiText Text11;
        public StiPageFooterBand PageFooterBand1;
        public StiText Text5;
        public StiText Text62;
        public StiInteraction Text62_Interaction;
        public StiText Text63;
        /// <summary>
        /// Count aggregate behind Text63's deferred marker. It is reset in
        /// Datasp_invStock_Valorizado__BeginRender and read in Text63_GetValue_End.
        /// </summary>
        public StiCountFunctionService Text63_Count;
        public StiInteraction Text63_Interaction;
        public StiGroupHeaderBand GroupHeaderBand1;
        public StiText Text15;
        public StiText Text16;
        public StiHeaderBand HeaderBand1;
        public StiText Text10;
        public StiText Text12;
        public StiText Text13;
        public StiText Text8;
        public StiInteraction Text8_Interaction;
        public StiText Text18;
        public StiText Text3;
        public StiText Text4;
        public StiText Text28;
        public StiText Text14;
        public StiText Text59;
        /// <summary>
        /// Data band of the per-warehouse layout; its rows are what the Count marker in Text63
        /// counts.
        /// </summary>
        public StiDataBand Datasp_invStock_Valorizado;
        public StiText Datasp_invStock_Valorizado_codbus;
        public StiInteraction Datasp_invStock_Valorizado_codbus_Interaction;
        public StiText Datasp_invStock_Valorizado_nomart;
        public StiText Datasp_invStock_Valorizado_abruni;
        public StiText Datasp_invStock_Valorizado_salini;
        public StiText Datasp_invStock_Valorizado_saltot;
        public StiText Text29;
        public StiText Text30;
        public StiText Text31;
        public StiText Text39;
        public StiInteraction Text39_Interaction;
        public StiText Text60;
        public StiInteraction Text60_Interaction;
        public StiWatermark Stock_por_Bodega_Watermark;
        public StiPage Stock_Consolidado;
        public StiPageHeaderBand PageHeaderBand2;
        public StiText Text7;
        public StiText Text47;
        public StiText Text48;
        public StiText Text49;
        public StiText Text50;
        public StiText Text51;
        public StiText Text52;
        public StiText Text56;
        public StiText Text53;
        public StiText Text54;
        public StiText Text55;
        public StiText Text57;
        public StiPageFooterBand PageFooterBand2;
        public StiText Text38;
        public StiText Text58;
        public StiInteraction Text58_Interaction;
        public StiText Text61;
        /// <summary>
        /// Count aggregate behind Text61's deferred marker. It is reset in DataBand1__BeginRender
        /// and read in Text61_GetValue_End.
        /// </summary>
        public StiCountFunctionService Text61_Count;
        public StiText Text40;
        public StiHeaderBand HeaderBand2;
        public StiText Text17;
        public StiText Text19;
        public StiText Text20;
        public StiText Text21;
        public StiInteraction Text21_Interaction;
        public StiText Text22;
        public StiText Text32;
        public StiText Text33;
        public StiText Text34;
        public StiText Text65;
        public StiGroupHeaderBand GroupHeaderBand2;
        public StiText Text23;
        public StiInteraction Text23_Interaction;
        public StiText Text24;
        public StiText Text25;
        public StiText Text26;
        /// <summary>
        /// Sum aggregate for salini within each GroupHeaderBand2 group; its value is converted and
        /// formatted in Text26_GetValue_End.
        /// </summary>
        public StiSumDecimalFunctionService Text26_Sum;
        public StiText Text27;
        /// <summary>
        /// Sum aggregate for saltot within each GroupHeaderBand2 group; its value is converted and
        /// formatted in Text27_GetValue_End.
        /// </summary>
        public StiSumDecimalFunctionService Text27_Sum;
        public StiText Text35;
        public StiText Text36;
        public StiText Text37;
        public StiText Text64;
        public StiInteraction Text64_Interaction;
        /// <summary>
        /// Data band of the consolidated layout; Text61 counts its rows.
        /// </summary>
        public StiDataBand DataBand1;
        public StiWatermark Stock_Consolidado_Watermark;
        public StiPrinterSettings Stock_por_Articulo_PrinterSettings;
        /// <summary>
        /// Company data source read by the header handlers of both layouts: nombre_fantasia,
        /// giremp, diremp, Comuna, ciudad, fonemp1, faxemp1, emaemp, rutemp and digemp.
        /// </summary>
        public sp_Registro_SelDataSource sp_Registro_Sel;
        /// <summary>
        /// Stock rows read by every data-bound handler through the current row. The fields used are
        /// codbus, nomart, abruni, salini, saltot, ubiinv1 to ubiinv3, codalt, codbod and nombod.
        /// </summary>
        public sp_invStock_ValorizadoDataSource sp_invStock_Valorizado;
        
        /// <summary>
        /// The constructor only calls InitializeComponent. The handlers below dereference the
        /// component, aggregate and data-source fields, so those fields must be assigned before any
        /// rendering starts.
        /// </summary>
        public Stock_por_Articulo()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// Acts as a condition on its sender. When tipostock is not 1, the sender gets a
        /// transparent brush and no border sides, and is disabled so it produces no output. With
        /// tipostock equal to 1 nothing is changed. The casts require a sender that implements
        /// IStiBrush and IStiBorder and derives from StiComponent.
        /// </summary>
        private void Stock_por_Bodega_Conditions(object sender, System.EventArgs e)
        {
            if ((this.tipostock != 1))
            {
                ((IStiBrush)(sender)).Brush = new StiSolidBrush(Color.Transparent);
                ((IStiBorder)(sender)).Border = ((StiBorder)(((IStiBorder)(sender)).Border.Clone()));
                ((IStiBorder)(sender)).Border.Side = StiBorderSides.None;
                ((StiComponent)(sender)).Enabled = false;
            }
        }
        
        public void Text1__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Control de Stock por Bodega\r\n";
        }
        
        public void Text41__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_Registro_Sel.nombre_fantasia, true);
        }
        
        public void Text42__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_Registro_Sel.giremp, true);
        }
        
        public void Text43__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_Registro_Sel.diremp, true);
        }
        
        /// <summary>
        /// Joins seven pieces into one contact line. With Comuna A, ciudad B, fonemp1 1 and faxemp1
        /// 2 the result is "A - B   FONO : 1   FAX : 2". The label pieces carry their own spaces,
        /// so the array order is also the printed order.
        /// </summary>
        public void Text44__GetValue(object sender, StiGetValueEventArgs e)
        {
            StiGetValueEventArgs b = e;
            string[] a = new string[7];
            a[0] = this.ToString(sender, this.sp_Registro_Sel.Comuna, true);
            a[1] = " - ";
            a[2] = this.ToString(sender, this.sp_Registro_Sel.ciudad, true);
            a[3] = "   FONO : ";
            a[4] = this.ToString(sender, this.sp_Registro_Sel.fonemp1, true);
            a[5] = "   FAX : ";
            a[6] = this.ToString(sender, this.sp_Registro_Sel.faxemp1, true);
            b.Value = string.Concat(a);
        }
        
        public void Text45__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "E-MAIL : " + this.ToString(sender, this.sp_Registro_Sel.emaemp, true);
        }
        
        /// <summary>
        /// Prints the identifier and its check part joined by a hyphen. For example, rutemp
        /// 12345678 and digemp 9 give "R.U.T. : 12345678-9".
        /// </summary>
        public void Text46__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "R.U.T. : " + this.ToString(sender, this.sp_Registro_Sel.rutemp, true) + "-" + this.ToString(sender, this.sp_Registro_Sel.digemp, true);
        }
        
        public void Text2__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.subtitulo, true);
        }
        
        /// <summary>
        /// Even this fixed label goes through CheckExcelValue and the component's TextFormat, the
        /// same path as the Today and Time values in Text9 and Text11.
        /// </summary>
        public void Text73__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.Text73.TextFormat.Format(this.CheckExcelValue(sender, "Fecha : "));
        }
        
        public void Text6__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.Text6.TextFormat.Format(this.CheckExcelValue(sender, "Hora  :"));
        }
        
        /// <summary>
        /// Today and Time come from the report base class. How they print depends on the TextFormat
        /// configured on Text9 and Text11.
        /// </summary>
        public void Text9__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.Text9.TextFormat.Format(this.CheckExcelValue(sender, this.Today));
        }
        
        public void Text11__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.Text11.TextFormat.Format(this.CheckExcelValue(sender, this.Time));
        }
        
        /// <summary>
        /// Returns a deferred marker rather than text. With StoreToPrinted set, the marker stays on
        /// the rendered page, and Text5_GetValue_End later replaces it, because the total page
        /// count is known only after rendering ends.
        /// </summary>
        public void Text5__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }
        
        /// <summary>
        /// Supplies the final text for the marker stored by Text5__GetValue by converting PageNofM,
        /// such as page 2 of 5, to a string once the total is known.
        /// </summary>
        public string Text5_GetValue_End(StiComponent sender)
        {
            return this.ToString(sender, this.PageNofM, true);
        }
        
        public void Text62__GetTag(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.Datasp_invStock_Valorizado_codbus, false);
        }
        
        public void Text62__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Cantidad de Registros:";
        }
        
        public void Text62__GetToolTip(object sender, StiValueEventArgs e)
        {
            e.Value = "DOBLE CLICK AUX. EXISTENCIA " + this.ToString(sender, this.sp_invStock_Valorizado.codbus, false);
        }
        
        public void Text63__GetTag(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codbus, false);
        }
        
        /// <summary>
        /// Defers the record count of the Datasp_invStock_Valorizado band in the same way as the
        /// page-number marker. The real number is filled in by Text63_GetValue_End.
        /// </summary>
        public void Text63__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "#%#{Count(Datasp_invStock_Valorizado)}";
            e.StoreToPrinted = true;
        }
        
        /// <summary>
        /// Converts the aggregate's result to long before formatting it. The count covers only rows
        /// seen since the last Init call in Datasp_invStock_Valorizado__BeginRender.
        /// </summary>
        public string Text63_GetValue_End(StiComponent sender)
        {
            return this.ToString(sender, (long)StiReport.ChangeType(this.Text63_Count.GetValue(), typeof(long), true), true);
        }
        
        public void Text63__GetToolTip(object sender, StiValueEventArgs e)
        {
            e.Value = "DOBLE CLICK AUX. EXISTENCIA " + this.ToString(sender, this.sp_invStock_Valorizado.codbus, false);
        }
        
        /// <summary>
        /// Grouping key for the per-warehouse layout. Rows sharing a codbod value are gathered
        /// under one group header, which Text15 and Text16 fill with that code and nombod.
        /// </summary>
        public void GroupHeaderBand1__GetValue(object sender, StiValueEventArgs e)
        {
            e.Value = this.sp_invStock_Valorizado.codbod;
        }
        
        public void Text15__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codbod, true);
        }
        
        public void Text16__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.nombod, true);
        }
        
        public void Text10__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Cód.Artículo\r\n";
        }
        
        public void Text12__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Descripción Artículo";
        }
        
        public void Text13__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "U/M";
        }
        
        /// <summary>
        /// Column captions for the per-warehouse layout. Several end in CRLF, which adds an empty
        /// second line inside the cell.
        /// </summary>
        public void Text8__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Stock\r\n";
        }
        
        public void Text18__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Stock Inicial\r\n";
        }
        
        public void Text3__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "UBICACIÓN 1";
        }
        
        public void Text4__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "UBICACIÓN 2\r\n";
        }
        
        public void Text28__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "UBICACIÓN 3";
        }
        
        public void Text14__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Cód. Alter.\r\n";
        }
        
        public void Text59__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Bod";
        }
        
        /// <summary>
        /// The tag and the tooltip both carry codbus for the cell's interaction. The tooltip
        /// prefixes it with a double-click hint, and the value prints the same code.
        /// </summary>
        public void Datasp_invStock_Valorizado_codbus__GetTag(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codbus, false);
        }
        
        public void Datasp_invStock_Valorizado_codbus__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codbus, true);
        }
        
        public void Datasp_invStock_Valorizado_codbus__GetToolTip(object sender, StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento " + this.ToString(sender, this.sp_invStock_Valorizado.codbus, false);
        }
        
        public void Datasp_invStock_Valorizado_nomart__GetTag(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.nomart, false);
        }
        
        public void Datasp_invStock_Valorizado_nomart__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.nomart, true);
        }
        
        public void Datasp_invStock_Valorizado_nomart__GetToolTip(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.nomart, false);
        }
        
        public void Datasp_invStock_Valorizado_abruni__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.abruni, true);
        }
        
        /// <summary>
        /// salini and saltot are formatted through CheckExcelValue and then the cell's TextFormat,
        /// so number layout is governed by each component's format settings.
        /// </summary>
        public void Datasp_invStock_Valorizado_salini__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.Datasp_invStock_Valorizado_salini.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invStock_Valorizado.salini));
        }
        
        public void Datasp_invStock_Valorizado_saltot__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.Datasp_invStock_Valorizado_saltot.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invStock_Valorizado.saltot));
        }
        
        public void Text29__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.ubiinv1, true);
        }
        
        public void Text30__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.ubiinv2, true);
        }
        
        public void Text31__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.ubiinv3, true);
        }
        
        /// <summary>
        /// Only the per-warehouse layout prints codalt; the consolidated layout has no column for
        /// it.
        /// </summary>
        public void Text39__GetTag(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codalt, false);
        }
        
        public void Text39__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codalt, true);
        }
        
        public void Text39__GetToolTip(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codalt, false);
        }
        
        /// <summary>
        /// The tag and tooltip use codbus even though the cell prints codbod, so an interaction on
        /// the warehouse cell still refers to the row's article code.
        /// </summary>
        public void Text60__GetTag(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codbus, false);
        }
        
        public void Text60__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codbod, true);
        }
        
        public void Text60__GetToolTip(object sender, StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento " + this.ToString(sender, this.sp_invStock_Valorizado.codbus, false);
        }
        
        /// <summary>
        /// Mirror of Stock_por_Bodega_Conditions keyed on tipostock 2. With tipostock 1, this
        /// handler blanks and disables its sender while the other handler leaves its own sender
        /// untouched.
        /// </summary>
        private void Stock_Consolidado_Conditions(object sender, System.EventArgs e)
        {
            if ((this.tipostock != 2))
            {
                ((IStiBrush)(sender)).Brush = new StiSolidBrush(Color.Transparent);
                ((IStiBorder)(sender)).Border = ((StiBorder)(((IStiBorder)(sender)).Border.Clone()));
                ((IStiBorder)(sender)).Border.Side = StiBorderSides.None;
                ((StiComponent)(sender)).Enabled = false;
            }
        }
        
        /// <summary>
        /// The consolidated header repeats the per-warehouse header handler for handler, reading
        /// the same sp_Registro_Sel fields. A change to one header therefore has to be repeated on
        /// the other.
        /// </summary>
        public void Text7__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Control de Stock Consolidado\r\n";
        }
        
        public void Text47__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_Registro_Sel.nombre_fantasia, true);
        }
        
        public void Text48__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_Registro_Sel.giremp, true);
        }
        
        public void Text49__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_Registro_Sel.diremp, true);
        }
        
        /// <summary>
        /// Builds the same seven-part contact line as Text44, in the same order and with the same
        /// label pieces.
        /// </summary>
        public void Text50__GetValue(object sender, StiGetValueEventArgs e)
        {
            StiGetValueEventArgs b = e;
            string[] a = new string[7];
            a[0] = this.ToString(sender, this.sp_Registro_Sel.Comuna, true);
            a[1] = " - ";
            a[2] = this.ToString(sender, this.sp_Registro_Sel.ciudad, true);
            a[3] = "   FONO : ";
            a[4] = this.ToString(sender, this.sp_Registro_Sel.fonemp1, true);
            a[5] = "   FAX : ";
            a[6] = this.ToString(sender, this.sp_Registro_Sel.faxemp1, true);
            b.Value = string.Concat(a);
        }
        
        public void Text51__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "E-MAIL : " + this.ToString(sender, this.sp_Registro_Sel.emaemp, true);
        }
        
        public void Text52__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "R.U.T. : " + this.ToString(sender, this.sp_Registro_Sel.rutemp, true) + "-" + this.ToString(sender, this.sp_Registro_Sel.digemp, true);
        }
        
        public void Text56__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.subtitulo, true);
        }
        
        /// <summary>
        /// Same label path as Text73, through CheckExcelValue and TextFormat, for the consolidated
        /// layout's header.
        /// </summary>
        public void Text53__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.Text53.TextFormat.Format(this.CheckExcelValue(sender, "Fecha : "));
        }
        
        public void Text54__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.Text54.TextFormat.Format(this.CheckExcelValue(sender, "Hora  :"));
        }
        
        public void Text55__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.Text55.TextFormat.Format(this.CheckExcelValue(sender, this.Today));
        }
        
        public void Text57__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.Text57.TextFormat.Format(this.CheckExcelValue(sender, this.Time));
        }
        
        /// <summary>
        /// Deferred page-number marker for the consolidated footer, resolved by Text38_GetValue_End
        /// once the page total is known.
        /// </summary>
        public void Text38__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }
        
        public string Text38_GetValue_End(StiComponent sender)
        {
            return this.ToString(sender, this.PageNofM, true);
        }
        
        public void Text58__GetTag(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.Datasp_invStock_Valorizado_codbus, false);
        }
        
        public void Text58__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Cantidad de Registros:";
        }
        
        public void Text58__GetToolTip(object sender, StiValueEventArgs e)
        {
            e.Value = "DOBLE CLICK AUX. EXISTENCIA " + this.ToString(sender, this.sp_invStock_Valorizado.codbus, false);
        }
        
        /// <summary>
        /// Defers the row count of DataBand1; the number is filled in by Text61_GetValue_End after
        /// rendering.
        /// </summary>
        public void Text61__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "#%#{Count(DataBand1)}";
            e.StoreToPrinted = true;
        }
        
        /// <summary>
        /// Reads Text61_Count and converts it to long. The aggregate restarts at every DataBand1
        /// render because DataBand1__BeginRender calls Init on it.
        /// </summary>
        public string Text61_GetValue_End(StiComponent sender)
        {
            return this.ToString(sender, (long)StiReport.ChangeType(this.Text61_Count.GetValue(), typeof(long), true), true);
        }
        
        public void Text40__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "CmbCodbodi";
        }
        
        /// <summary>
        /// Column captions for the consolidated layout. They match the per-warehouse captions
        /// except that there is no column for codalt.
        /// </summary>
        public void Text17__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Cód.Artículo\r\n";
        }
        
        public void Text19__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Descripción Artículo";
        }
        
        public void Text20__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "U/M";
        }
        
        public void Text21__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Stock\r\n";
        }
        
        public void Text22__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Stock Inicial\r\n";
        }
        
        public void Text32__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "UBICACIÓN 1";
        }
        
        public void Text33__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "UBICACIÓN 2\r\n";
        }
        
        public void Text34__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "UBICACIÓN 3";
        }
        
        public void Text65__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "Bod";
        }
        
        /// <summary>
        /// Grouping key for the consolidated layout. Rows sharing a codbus value, such as one item
        /// stocked in several warehouses, are gathered into one group whose sums fill Text26 and
        /// Text27.
        /// </summary>
        public void GroupHeaderBand2__GetValue(object sender, StiValueEventArgs e)
        {
            e.Value = this.sp_invStock_Valorizado.codbus;
        }
        
        public void Text23__GetTag(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codbus, false);
        }
        
        /// <summary>
        /// The group header carries codbus as tag, value and tooltip, so double-click interactions
        /// on the consolidated layout identify the item the same way as on the per-warehouse
        /// layout.
        /// </summary>
        public void Text23__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codbus, true);
        }
        
        public void Text23__GetToolTip(object sender, StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento " + this.ToString(sender, this.sp_invStock_Valorizado.codbus, false);
        }
        
        public void Text24__GetTag(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.nomart, false);
        }
        
        public void Text24__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.nomart, true);
        }
        
        public void Text24__GetToolTip(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.nomart, false);
        }
        
        public void Text25__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.abruni, true);
        }
        
        /// <summary>
        /// Defers the sum of salini over the current GroupHeaderBand2 group. If two rows with the
        /// same codbus hold 10 and 5, the header shows 15 once Text26_GetValue_End resolves the
        /// marker.
        /// </summary>
        public void Text26__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "#%#{Sum(GroupHeaderBand2,sp_invStock_Valorizado.salini)}";
            e.StoreToPrinted = true;
        }
        
        /// <summary>
        /// Converts the aggregate result to decimal before formatting it, so the sum passes through
        /// CheckExcelValue and TextFormat like the per-row balances on the other layout.
        /// </summary>
        public string Text26_GetValue_End(StiComponent sender)
        {
            return this.Text26.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(StiReport.ChangeType(this.Text26_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        /// <summary>
        /// Same deferred pattern for saltot. For example, rows holding 8 and 4 of one codbus give
        /// 12 after Text27_GetValue_End runs.
        /// </summary>
        public void Text27__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = "#%#{Sum(GroupHeaderBand2,sp_invStock_Valorizado.saltot)}";
            e.StoreToPrinted = true;
        }
        
        public string Text27_GetValue_End(StiComponent sender)
        {
            return this.Text27.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(StiReport.ChangeType(this.Text27_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text35__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.ubiinv1, true);
        }
        
        public void Text36__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.ubiinv2, true);
        }
        
        public void Text37__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.ubiinv3, true);
        }
        
        public void Text64__GetTag(object sender, StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codbus, false);
        }
        
        /// <summary>
        /// The group is keyed by codbus, but this cell prints codbod from a single row of the
        /// group, while its tag and tooltip still use codbus.
        /// </summary>
        public void Text64__GetValue(object sender, StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStock_Valorizado.codbod, true);
        }
        
        public void Text64__GetToolTip(object sender, StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento " + this.ToString(sender, this.sp_invStock_Valorizado.codbus, false);
        }
        
        /// <summary>
        /// Resets the count aggregate and clears Text63's text each time the data band starts
        /// rendering, so a repeated render counts from zero instead of adding to the earlier total.
        /// Text63_GetValue_End then reads the fresh count.
        /// </summary>
        public void Datasp_invStock_Valorizado__BeginRender(object sender, System.EventArgs e)
        {
            this.Text63_Count.Init();
            this.Text63.TextValue = "";
        }
        
        /// <summary>
        /// Same reset for the consolidated layout. Text61_Count restarts and Text61 is emptied
        /// before DataBand1 rows are counted, and Text61_GetValue_End reads the result.
        /// </summary>
        public void DataBand1__BeginRender(object sender, System.EventArgs e)
        {
            this.Text61_Count.Init();
            this.Text61.TextValue = "";
        }
    }
}
