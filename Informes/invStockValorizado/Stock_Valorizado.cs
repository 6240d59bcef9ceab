/*
 * Defines a Stimulsoft report that values inventory by article. It has three pages: a detail page,
 * a summary by family and a summary by sub-family. The header texts read company data from
 * sp_Registro_Sel, and the article rows read from sp_invStockValorizado. The integer field resumen
 * is read by the Conditions handlers, and any component whose handler doesn't match is hidden, so
 * only one layout is printed. Total cells first return a "#%#{...}" expression with StoreToPrinted
 * set. Their paired *_GetValue_End method later builds the final formatted number from the
 * aggregate service fields declared below.
 */
namespace Reports
{
    public partial class Stock_Valorizado : Stimulsoft.Report.StiReport
    {
        public string RutEmpresa;
        public bool SoloSaldo;
        public decimal Debe;
        public decimal Haber;
        public System.DateTime fecini;
        public System.DateTime fecfin;

        public decimal SumaTotal;
        /// <summary>
        /// Chooses the page layout. Detalle_Conditions keeps its component only when this is 1, and
        /// Resumen_Familia_Conditions only when it is 2. Any other value makes both handlers
        /// disable their components, so it must be set before rendering.
        /// </summary>
        public int resumen;
        public decimal SumaSaldoFamilia;
        public decimal SumaSaldoSubFamilia;
        /// <summary>
        /// Printed as-is in the detail page header through Text78__GetValue.
        /// </summary>
        public string subtitulo;
        public int bodega;
        public int stock;
        /// <summary>
        /// The fields from here on are the components of the detail page, whose layout is chosen
        /// with resumen == 1. The page header texts show company data and column titles, and the
        /// page footer shows the page count.
        /// </summary>
        public Stimulsoft.Report.Components.StiPage Detalle;
        public Stimulsoft.Report.Components.StiPageHeaderBand PageHeaderBand1;
        public Stimulsoft.Report.Components.StiText Text1;
        public Stimulsoft.Report.Components.StiText Text6;
        public Stimulsoft.Report.Components.StiText Text3;
        public Stimulsoft.Report.Components.StiText Text4;
        public Stimulsoft.Report.Components.StiText Text5;
        public Stimulsoft.Report.Components.StiText Text7;
        public Stimulsoft.Report.Components.StiText Text19;
        public Stimulsoft.Report.Components.StiText Text12;
        public Stimulsoft.Report.Components.StiText Text8;
        public Stimulsoft.Report.Components.StiText Text17;
        public Stimulsoft.Report.Components.StiText Text18;
        public Stimulsoft.Report.Components.StiText Text16;
        public Stimulsoft.Report.Components.StiText Text14;
        public Stimulsoft.Report.Components.StiText Text20;
        public Stimulsoft.Report.Components.StiText Text78;
        public Stimulsoft.Report.Components.StiText Text73;
        public Stimulsoft.Report.Components.StiText Text2;
        public Stimulsoft.Report.Components.StiText Text29;
        public Stimulsoft.Report.Components.StiText Text30;
        public Stimulsoft.Report.Components.StiText Text10;
        public Stimulsoft.Report.Components.StiPageFooterBand PageFooterBand1;
        public Stimulsoft.Report.Components.StiText Text84;
        /// <summary>
        /// Groups the detail rows by article code, as set by GroupHeaderBand1__GetValue. The
        /// per-article totals in GroupFooterBand1 are computed over this group.
        /// </summary>
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand1;
        /// <summary>
        /// Data band for the detail rows. The grand totals in FooterBand1 (Text25, Text27, Text28
        /// and Text32) aggregate over this band instead of over a group.
        /// </summary>
        public Stimulsoft.Report.Components.StiDataBand Datasp_invAuxiliar_Existencia;
        public Stimulsoft.Report.Components.StiGroupFooterBand GroupFooterBand1;
        public Stimulsoft.Report.Components.StiText Text9;
        /// <summary>
        /// Holds the value that Text9_GetValue_End reads once the group is complete. Each *_Sum or
        /// *_Last field below works the same way for the text it is named after.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text9_Sum;
        public Stimulsoft.Report.Components.StiText Text11;
        public Stimulsoft.Report.Components.StiInteraction Text11_Interaction;
        public Stimulsoft.Report.Components.StiText Text13;
        public Stimulsoft.Report.Components.StiText Text15;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text15_Sum;
        public Stimulsoft.Report.Components.StiText Text21;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text21_Sum;
        public Stimulsoft.Report.Components.StiText Text22;
        /// <summary>
        /// The three services feed Text22's formula in order: Sum1 is initial stock, Sum2 is
        /// entries and Sum3 is exits. Text22_GetValue_End combines them as Sum1 + Sum2 - Sum3.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text22_Sum1;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text22_Sum2;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text22_Sum3;
        public Stimulsoft.Report.Components.StiText Text23;
        /// <summary>
        /// Keeps the last cost value seen in the article group, not a sum.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiLastFunctionService Text23_Last;
        public Stimulsoft.Report.Components.StiText Text90;
        public Stimulsoft.Report.Dictionary.StiLastFunctionService Text90_Last;
        public Stimulsoft.Report.Components.StiFooterBand FooterBand1;
        public Stimulsoft.Report.Components.StiText Text26;
        public Stimulsoft.Report.Components.StiInteraction Text26_Interaction;
        public Stimulsoft.Report.Components.StiText Text25;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text25_Sum;
        public Stimulsoft.Report.Components.StiText Text27;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text27_Sum;
        public Stimulsoft.Report.Components.StiText Text28;
        /// <summary>
        /// Same three-part layout as Text22_Sum1..3, but summed over the whole data band for the
        /// grand total.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text28_Sum1;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text28_Sum2;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text28_Sum3;
        public Stimulsoft.Report.Components.StiText Text32;
        /// <summary>
        /// Sum1 totals the debe column and Sum2 totals the haber column. Text32_GetValue_End
        /// subtracts the second from the first.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text32_Sum1;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text32_Sum2;
        public Stimulsoft.Report.Components.StiWatermark Detalle_Watermark;
        /// <summary>
        /// The fields from here on make up the family summary page, enabled when resumen == 2. It
        /// has its own nested group headers and footers and its own copies of the entry, exit and
        /// balance sums.
        /// </summary>
        public Stimulsoft.Report.Components.StiPage Resumen_Familia;
        public Stimulsoft.Report.Components.StiPageHeaderBand PageHeaderBand2;
        public Stimulsoft.Report.Components.StiText Text31;
        public Stimulsoft.Report.Components.StiText Text33;
        public Stimulsoft.Report.Components.StiText Text36;
        public Stimulsoft.Report.Components.StiText Text37;
        public Stimulsoft.Report.Components.StiText Text38;
        public Stimulsoft.Report.Components.StiText Text39;
        public Stimulsoft.Report.Components.StiText Text40;
        public Stimulsoft.Report.Components.StiText Text43;
        public Stimulsoft.Report.Components.StiText Text44;
        public Stimulsoft.Report.Components.StiText Text46;
        public Stimulsoft.Report.Components.StiText Text47;
        public Stimulsoft.Report.Components.StiText Text48;
        public Stimulsoft.Report.Components.StiText Text49;
        public Stimulsoft.Report.Components.StiText Text50;
        public Stimulsoft.Report.Components.StiText Text58;
        public Stimulsoft.Report.Components.StiText Text34;
        public Stimulsoft.Report.Components.StiText Text35;
        public Stimulsoft.Report.Components.StiText Text41;
        public Stimulsoft.Report.Components.StiText Text42;
        public Stimulsoft.Report.Components.StiPageFooterBand PageFooterBand2;
        public Stimulsoft.Report.Components.StiText Text85;
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand3;
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand6;
        public Stimulsoft.Report.Components.StiDataBand DataBand1;
        public Stimulsoft.Report.Components.StiGroupFooterBand GroupFooterBand6;
        public Stimulsoft.Report.Components.StiGroupFooterBand GroupFooterBand5;
        public Stimulsoft.Report.Components.StiText Text64;
        public Stimulsoft.Report.Components.StiText Text65;
        public Stimulsoft.Report.Components.StiText Text51;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text51_Sum;
        public Stimulsoft.Report.Components.StiText Text54;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text54_Sum;
        public Stimulsoft.Report.Components.StiText Text55;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text55_Sum;
        public Stimulsoft.Report.Components.StiText Text56;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text56_Sum1;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text56_Sum2;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text56_Sum3;
        public Stimulsoft.Report.Components.StiText Text63;
        public Stimulsoft.Report.Components.StiFooterBand FooterBand2;
        public Stimulsoft.Report.Components.StiText Text59;
        public Stimulsoft.Report.Components.StiInteraction Text59_Interaction;
        public Stimulsoft.Report.Components.StiText Text60;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text60_Sum;
        public Stimulsoft.Report.Components.StiText Text61;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text61_Sum;
        public Stimulsoft.Report.Components.StiText Text62;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text62_Sum1;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text62_Sum2;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text62_Sum3;
        public Stimulsoft.Report.Components.StiText Text45;
        public Stimulsoft.Report.Components.StiWatermark Resumen_Familia_Watermark;
        /// <summary>
        /// The fields from here on make up the sub-family summary page, with one more group level
        /// and matching sum services in its group and page footers.
        /// </summary>
        public Stimulsoft.Report.Components.StiPage Resumen_Sub_Familia;
        public Stimulsoft.Report.Components.StiPageHeaderBand PageHeaderBand3;
        public Stimulsoft.Report.Components.StiText Text52;
        public Stimulsoft.Report.Components.StiText Text53;
        public Stimulsoft.Report.Components.StiText Text68;
        public Stimulsoft.Report.Components.StiText Text69;
        public Stimulsoft.Report.Components.StiText Text70;
        public Stimulsoft.Report.Components.StiText Text71;
        public Stimulsoft.Report.Components.StiText Text72;
        public Stimulsoft.Report.Components.StiText Text76;
        public Stimulsoft.Report.Components.StiText Text77;
        public Stimulsoft.Report.Components.StiText Text79;
        public Stimulsoft.Report.Components.StiText Text80;
        public Stimulsoft.Report.Components.StiText Text81;
        public Stimulsoft.Report.Components.StiText Text82;
        public Stimulsoft.Report.Components.StiText Text83;
        public Stimulsoft.Report.Components.StiText Text57;
        public Stimulsoft.Report.Components.StiText Text66;
        public Stimulsoft.Report.Components.StiText Text67;
        public Stimulsoft.Report.Components.StiText Text74;
        public Stimulsoft.Report.Components.StiText Text75;
        public Stimulsoft.Report.Components.StiPageFooterBand PageFooterBand3;
        public Stimulsoft.Report.Components.StiText Text106;
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand2;
        public Stimulsoft.Report.Components.StiText Text99;
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand4;
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand5;
        public Stimulsoft.Report.Components.StiDataBand DataBand2;
        public Stimulsoft.Report.Components.StiGroupFooterBand GroupFooterBand4;
        public Stimulsoft.Report.Components.StiGroupFooterBand GroupFooterBand2;
        public Stimulsoft.Report.Components.StiText Text97;
        public Stimulsoft.Report.Components.StiText Text98;
        public Stimulsoft.Report.Components.StiText Text86;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text86_Sum;
        public Stimulsoft.Report.Components.StiText Text87;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text87_Sum;
        public Stimulsoft.Report.Components.StiText Text88;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text88_Sum;
        public Stimulsoft.Report.Components.StiText Text89;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text89_Sum1;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text89_Sum2;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text89_Sum3;
        public Stimulsoft.Report.Components.StiText Text24;
        public Stimulsoft.Report.Components.StiGroupFooterBand GroupFooterBand3;
        public Stimulsoft.Report.Components.StiText Text100;
        public Stimulsoft.Report.Components.StiText Text102;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text102_Sum;
        public Stimulsoft.Report.Components.StiText Text103;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text103_Sum;
        public Stimulsoft.Report.Components.StiText Text104;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text104_Sum;
        public Stimulsoft.Report.Components.StiText Text105;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text105_Sum1;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text105_Sum2;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text105_Sum3;
        public Stimulsoft.Report.Components.StiText Text91;
        public Stimulsoft.Report.Components.StiFooterBand FooterBand3;
        public Stimulsoft.Report.Components.StiText Text92;
        public Stimulsoft.Report.Components.StiInteraction Text92_Interaction;
        public Stimulsoft.Report.Components.StiText Text93;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text93_Sum;
        public Stimulsoft.Report.Components.StiText Text94;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text94_Sum;
        public Stimulsoft.Report.Components.StiText Text95;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text95_Sum1;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text95_Sum2;
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text95_Sum3;
        public Stimulsoft.Report.Components.StiText Text96;
        public Stimulsoft.Report.Components.StiWatermark Resumen_Sub_Familia_Watermark;
        public Stimulsoft.Report.Print.StiPrinterSettings Stock_Valorizado_PrinterSettings;
        /// <summary>
        /// Data sources: company registry data for the headers, the valued stock rows, and the
        /// family and sub-family catalogues.
        /// </summary>
        public Stock_Valorizado.sp_Registro_SelDataSource sp_Registro_Sel;
        public Stock_Valorizado.sp_invStockValorizadoDataSource sp_invStockValorizado;
        public Stock_Valorizado.invFamiliaDataSource invFamilia;
        public Stock_Valorizado.invSubFamiliaDataSource invSubFamilia;
        
        public Stock_Valorizado()
        {
            this.InitializeComponent();
        }
        
        private void Detalle_Conditions(object sender, System.EventArgs e)
        {
            // The sender is the component this condition is attached to. It is cast to
            // StiComponent so it can be disabled, and to IStiBrush and IStiBorder so its look can
            // be cleared.
            var target = ((Stimulsoft.Report.Components.StiComponent)(sender));
            // Keeps the component unchanged only for the detail layout (resumen == 1). Otherwise
            // it is blanked and disabled below.
            if ((this.resumen != 1))
            {
                ((Stimulsoft.Report.Components.IStiBrush)(target)).Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                ((Stimulsoft.Report.Components.IStiBorder)(target)).Border = ((Stimulsoft.Base.Drawing.StiBorder)(((Stimulsoft.Report.Components.IStiBorder)(target)).Border.Clone()));
                ((Stimulsoft.Report.Components.IStiBorder)(target)).Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None;
                // Disabling is what actually removes the component from output. The transparent
                // brush, plus clearing the sides on a cloned border, makes sure nothing shows even
                // where the component is still drawn. Because of the clone, the side change
                // touches only this component's own border object.
                target.Enabled = false;
            }
        }
        
        public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock Valorizado\r\n";
        }
        
        public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Company display name from the registry data source, as the first line of the
            // letterhead.
            e.Value = this.ToString(sender, this.sp_Registro_Sel.nombre_fantasia, true);
        }
        
        public void Text3__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_Registro_Sel.giremp, true);
        }
        
        public void Text4__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_Registro_Sel.diremp, true);
        }
        
        public void Text5__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Builds one address line, for example Comuna "Centro", ciudad "Talca", fonemp1
            // "711111", faxemp1 "722222" gives "Centro - Talca   FONO : 711111   FAX : 722222".
            // Empty fields still leave their separators and labels in place.
            e.Value = (this.ToString(sender, this.sp_Registro_Sel.Comuna, true) + (" - " 
                        + (this.ToString(sender, this.sp_Registro_Sel.ciudad, true) + ("   FONO : " 
                        + (this.ToString(sender, this.sp_Registro_Sel.fonemp1, true) + ("   FAX : " + this.ToString(sender, this.sp_Registro_Sel.faxemp1, true)))))));
        }
        
        public void Text7__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ("E-MAIL : " + this.ToString(sender, this.sp_Registro_Sel.emaemp, true));
        }
        
        public void Text19__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Joins the number and check digit with a hyphen, for example rutemp 12345678 and
            // digemp 9 give "R.U.T. : 12345678-9".
            e.Value = ("R.U.T. : " 
                        + (this.ToString(sender, this.sp_Registro_Sel.rutemp, true) + ("-" + this.ToString(sender, this.sp_Registro_Sel.digemp, true))));
        }
        
        public void Text12__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Descripción Artículo";
        }
        
        public void Text8__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Costo\r\n";
        }
        
        public void Text17__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock\r\n";
        }
        
        public void Text18__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Saldo Inicial\r\n";
        }
        
        public void Text16__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Total\r\n";
        }
        
        public void Text14__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Entrada\r\n";
        }
        
        public void Text20__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Salida\r\n";
        }
        
        public void Text78__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows the caller-supplied subtitulo field, so whatever filter description the caller
            // builds appears under the title.
            e.Value = this.ToString(sender, this.subtitulo, true);
        }
        
        public void Text73__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Static labels and the current date and time pass through the component's TextFormat
            // after CheckExcelValue. This way the date and time cells follow each text's
            // configured format.
            e.Value = this.Text73.TextFormat.Format(this.CheckExcelValue(sender, "Fecha : "));
        }
        
        public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text2.TextFormat.Format(this.CheckExcelValue(sender, "Hora  :"));
        }
        
        public void Text29__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Today and Time are taken when the text is evaluated, so they reflect render time
            // rather than the date range of the data.
            e.Value = this.Text29.TextFormat.Format(this.CheckExcelValue(sender, this.Today));
        }
        
        public void Text30__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text30.TextFormat.Format(this.CheckExcelValue(sender, this.Time));
        }
        
        public void Text10__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Cód.Artículo\r\n";
        }
        
        public void Text84__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The "#%#" prefix together with StoreToPrinted keeps this expression on the printed
            // component. The final text comes from Text84_GetValue_End, after the total page count
            // M is known.
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }
        
        public string Text84_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Runs after rendering, when PageNofM can resolve both the current page and the total.
            return this.ToString(sender, this.PageNofM, true);
        }
        
        public void GroupHeaderBand1__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // The grouping condition. Consecutive rows with the same codbus fall into one article
            // group, so per-article totals reset whenever the article code changes.
            e.Value = this.sp_invStockValorizado.codbus;
        }
        
        public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Initial balance for the article: stock summed only over rows whose alias_doc is
            // "INICIAL". The value is resolved later by Text9_GetValue_End from Text9_Sum.
            e.Value = "#%#{SumIf(GroupHeaderBand1,sp_invStockValorizado.stock,sp_invStockValorizado.alias_doc == \"I" +
                "NICIAL\")}";
            e.StoreToPrinted = true;
        }
        
        public string Text9_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Converts the aggregated value to decimal before formatting, so the component's
            // number format applies. The same pattern is repeated for every *_GetValue_End below.
            return this.Text9.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text9_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text11__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // The tag carries the raw article code, with false in place of the true used for the
            // displayed value. Text11_Interaction is declared alongside this text.
            e.Value = this.ToString(sender, this.sp_invStockValorizado.codbus, false);
        }
        
        public void Text11__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.codbus, true);
        }
        
        public void Text11__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // The tooltip repeats the same code as the tag, prefixed with the double-click hint.
            e.Value = ("Doble Click Abrir Documento " 
                        + this.ToString(sender, this.sp_invStockValorizado.codbus, false));
        }
        
        public void Text13__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Article name used as tag, display text and tooltip, so a long name cut off in the
            // cell can still be read in full from the tooltip.
            e.Value = this.ToString(sender, this.sp_invStockValorizado.nomart, false);
        }
        
        public void Text13__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.nomart, true);
        }
        
        public void Text13__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invStockValorizado.nomart, false);
        }
        
        public void Text15__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Entries for the article, excluding the "INICIAL" rows, so the opening balance is not
            // also counted as a movement.
            e.Value = "#%#{SumIf(GroupHeaderBand1,sp_invStockValorizado.entrada,sp_invStockValorizado.alia" +
                "s_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }
        
        public string Text15_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return this.Text15.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text15_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text21__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Exits for the article, with the same "INICIAL" exclusion as the entries column.
            e.Value = "#%#{SumIf(GroupHeaderBand1,sp_invStockValorizado.salida,sp_invStockValorizado.alia" +
                "s_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }
        
        public string Text21_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return this.Text21.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text21_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text22__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Closing stock per article = initial stock + entries - exits, each filtered by
            // alias_doc as in Text9, Text15 and Text21. For example, INICIAL stock 10, entries 5
            // and exits 3 give 12.
            e.Value = "#%#{\r\nSumIf(GroupHeaderBand1,sp_invStockValorizado.stock,sp_invStockValorizado" +
                ".alias_doc == \"INICIAL\")\r\n+\r\nSumIf(GroupHeaderBand1,sp_invStockValorizado.entrada" +
                ",sp_invStockValorizado.alias_doc != \"INICIAL\")\r\n-\r\nSumIf(GroupHeaderBand1,sp_invSt" +
                "ockValorizado.salida,sp_invStockValorizado.alias_doc != \"INICIAL\")\r\n}";
            e.StoreToPrinted = true;
        }
        
        public string Text22_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Evaluates the same formula in code from the three services: Sum1 + Sum2 - Sum3. The
            // order of the services must match the order of the terms in the expression above.
            return this.Text22.TextFormat.Format(this.CheckExcelValue(sender, ((((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text22_Sum1.GetValue(), typeof(decimal), true))) 
                        + ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text22_Sum2.GetValue(), typeof(decimal), true)))) 
                        - ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text22_Sum3.GetValue(), typeof(decimal), true))))));
        }
        
        public void Text23__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Takes the cost from the last row of the article group rather than summing it. The
            // value shown is therefore the cost on the article's final movement row.
            e.Value = "#%#{(decimal) Last(GroupHeaderBand1,sp_invStockValorizado.costo)}";
            e.StoreToPrinted = true;
        }
        
        public string Text23_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // The Last service value is converted with typeof(object) and then cast to decimal.
            // This cast expects the stored cost to already be a decimal.
            return this.Text23.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text23_Last.GetValue(), typeof(object), true)))));
        }
        
        public void Text90__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Also uses Last, so the balance shown is the saldo of the group's final row, not a
            // total of the row balances.
            e.Value = "#%#{(decimal) Last(GroupHeaderBand1,sp_invStockValorizado.saldo)}";
            e.StoreToPrinted = true;
        }
        
        public string Text90_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return this.Text90.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text90_Last.GetValue(), typeof(object), true)))));
        }
        
        public void Text26__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text26.TextFormat.Format(this.CheckExcelValue(sender, "TOTAL"));
        }
        
        public void Text25__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Grand total of entries over the whole data band, again excluding "INICIAL" rows.
            // This uses the running variant of SumIf, unlike the per-group totals.
            e.Value = "#%#{SumIfRunning(Datasp_invAuxiliar_Existencia,sp_invStockValorizado.entrada,sp_invS" +
                "tockValorizado.alias_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }
        
        public string Text25_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return this.Text25.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text25_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text27__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Grand total of exits, built the same way as Text25 but over the salida column.
            e.Value = "#%#{SumIfRunning(Datasp_invAuxiliar_Existencia,sp_invStockValorizado.salida,sp_inv" +
                "StockValorizado.alias_doc != \"INICIAL\")}";
            e.StoreToPrinted = true;
        }
        
        public string Text27_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return this.Text27.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text27_Sum.GetValue(), typeof(decimal), true)))));
        }
        
        public void Text28__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Grand closing stock: the same initial + entries - exits formula as Text22, applied
            // to every row of the data band instead of one article group.
            e.Value = "#%#{\r\nSumIf(Datasp_invAuxiliar_Existencia,sp_invStockValorizado.stock,sp_invStock" +
                "Valorizado.alias_doc == \"INICIAL\")\r\n+\r\nSumIf(Datasp_invAuxiliar_Existencia,sp_invSt" +
                "ockValorizado.entrada,sp_invStockValorizado.alias_doc != \"INICIAL\")\r\n-\r\nSumIf(Datas" +
                "p_invAuxiliar_Existencia,sp_invStockValorizado.salida,sp_invStockValorizado.alias" +
                "_doc != \"INICIAL\")\r\n}";
            e.StoreToPrinted = true;
        }
        
        public string Text28_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Combines the three band-wide services in the same order as the expression: Sum1 +
            // Sum2 - Sum3.
            return this.Text28.TextFormat.Format(this.CheckExcelValue(sender, ((((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text28_Sum1.GetValue(), typeof(decimal), true))) 
                        + ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text28_Sum2.GetValue(), typeof(decimal), true)))) 
                        - ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text28_Sum3.GetValue(), typeof(decimal), true))))));
        }
        
        public void Text32__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Grand valued balance: total debe minus total haber over the data band. For example,
            // debe 1000 and haber 400 give 600.
            e.Value = "#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invStockValorizado.debe) - Sum(Datasp_in" +
                "vAuxiliar_Existencia,sp_invStockValorizado.haber)}";
            e.StoreToPrinted = true;
        }
        
        public string Text32_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Subtracts Text32_Sum2 (haber) from Text32_Sum1 (debe), matching the expression's
            // order.
            return this.Text32.TextFormat.Format(this.CheckExcelValue(sender, (((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text32_Sum1.GetValue(), typeof(decimal), true))) 
                        - ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this.Text32_Sum2.GetValue(), typeof(decimal), true))))));
        }
        
        private void Resumen_Familia_Conditions(object sender, System.EventArgs e)
        {
            var target = ((Stimulsoft.Report.Components.StiComponent)(sender));
            // Keeps the component only for the family summary (resumen == 2). Otherwise it gets
            // the same blank-and-disable treatment as in Detalle_Conditions.
            if ((this.resumen != 2))
            {
                ((Stimulsoft.Report.Components.IStiBrush)(target)).Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                ((Stimulsoft.Report.Components.IStiBorder)(target)).Border = ((Stimulsoft.Base.Drawing.StiBorder)(((Stimulsoft.Report.Components.IStiBorder)(target)).Border.Clone()));
                ((Stimulsoft.Report.Components.IStiBorder)(target)).Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None;
                target.Enabled = false;
            }
        }
        
        public void Resumen_Familia__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Uses the single-argument ToString, without the sender, to turn the current article
            // code into the page's tag.
            e.Value = this.ToString(this.sp_invStockValorizado.codbus);
        }
        
        public void Resumen_Familia__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Same double-click hint as Text11's tooltip, attached here at page level.
            e.Value = ("Doble Click Abrir Documento " 
                        + this.ToString(this.sp_invStockValorizado.codbus));
        }
        
        public void Text31__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock Valorizado por Familia\r\n";
        }
    }
}
