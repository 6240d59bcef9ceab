/*
 * Builds a Stimulsoft report of item rows from sp_invMatrizProveedores, grouped by supplier
 * number, with a title block, column headings, per-supplier subtotals, overall totals and a page
 * footer. Each *__GetValue handler produces one text box's content from report variables, fixed
 * labels or the current row of sp_invMatrizProveedores. Totals follow a three-step cycle: a
 * BeginRender handler resets a StiSumDecimalFunctionService and blanks its text box, a Rendering
 * handler adds the current row, and an EndRender handler registers a *_GetValue_End delegate
 * through SetText that formats the finished sum. Until then the total boxes hold a "#%#{...}"
 * expression with StoreToPrinted set, so their printed text is supplied later. Page1_Conditions
 * hides the page unless tipo is 1.
 */
#pragma warning disable 1591

namespace StiReports {
    
    
    /// <summary>
    /// Report
    /// </summary>
    public partial class Report : Stimulsoft.Report.StiReport {
        
        public string RutEmpresa;
        
        public string Cliente;
        
        public long Npfin;
        
        public long Npini;
        
        /// <summary>
        /// Among the handlers here, FecIni is read only by Text110 and FecFin only by Text117,
        /// which print them in the title; neither value is applied to the rows in this class.
        /// </summary>
        public System.DateTime FecIni;
        
        public System.DateTime FecFin;
        
        public int Vendedores;
        
        public int codsuc;
        
        public int unineg;
        
        public int analisis;
        
        /// <summary>
        /// Read by Page1_Conditions: any value other than 1 disables Page1 and strips its brush and
        /// border, and 1 leaves the page as designed.
        /// </summary>
        public int tipo;
        
        public global::Stimulsoft.Report.Components.StiPage Page1;
        
        public global::Stimulsoft.Report.Components.StiPageFooterBand PageFooterBand3;
        
        public global::Stimulsoft.Report.Components.StiText Text107;
        
        public global::Stimulsoft.Report.Components.StiText Text108;
        
        public global::Stimulsoft.Report.Components.StiReportTitleBand ReportTitleBand3;
        
        public global::Stimulsoft.Report.Components.StiText Text109;
        
        public global::Stimulsoft.Report.Components.StiText Text110;
        
        public global::Stimulsoft.Report.Components.StiText Text111;
        
        public global::Stimulsoft.Report.Components.StiText Text113;
        
        public global::Stimulsoft.Report.Components.StiText Text114;
        
        public global::Stimulsoft.Report.Components.StiText Text117;
        
        public global::Stimulsoft.Report.Components.StiText Text119;
        
        public global::Stimulsoft.Report.Components.StiText Text120;
        
        public global::Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand1;
        
        public global::Stimulsoft.Report.Components.StiText Text1;
        
        public global::Stimulsoft.Report.Components.StiText Text2;
        
        public global::Stimulsoft.Report.Components.StiHeaderBand HeaderBand3;
        
        public global::Stimulsoft.Report.Components.StiText Text147;
        
        public global::Stimulsoft.Report.Components.StiText Text149;
        
        public global::Stimulsoft.Report.Components.StiText Text150;
        
        public global::Stimulsoft.Report.Components.StiText Text153;
        
        public global::Stimulsoft.Report.Components.StiText Text154;
        
        public global::Stimulsoft.Report.Components.StiText Text156;
        
        public global::Stimulsoft.Report.Components.StiText Text158;
        
        public global::Stimulsoft.Report.Components.StiText Text160;
        
        public global::Stimulsoft.Report.Components.StiText Text163;
        
        public global::Stimulsoft.Report.Components.StiText Text165;
        
        public global::Stimulsoft.Report.Components.StiDataBand Datasp_invMatrizProveedores;
        
        public global::Stimulsoft.Report.Components.StiText Datasp_invMatrizProveedores_rutcte;
        
        public global::Stimulsoft.Report.Components.StiText Datasp_invMatrizProveedores_nomart;
        
        public global::Stimulsoft.Report.Components.StiText Datasp_invMatrizProveedores_numinv;
        
        public global::Stimulsoft.Report.Components.StiInteraction Datasp_invMatrizProveedores_numinv_Interaction;
        
        public global::Stimulsoft.Report.Components.StiText Datasp_invMatrizProveedores_fecdoc;
        
        public global::Stimulsoft.Report.Components.StiText Datasp_invMatrizProveedores_cantidad;
        
        public global::Stimulsoft.Report.Components.StiText Datasp_invMatrizProveedores_preuni;
        
        public global::Stimulsoft.Report.Components.StiText Text3;
        
        public global::Stimulsoft.Report.Components.StiGroupFooterBand GroupFooterBand1;
        
        public global::Stimulsoft.Report.Components.StiText Text4;
        
        /// <summary>
        /// Two sets of decimal accumulators: Text4_Sum, Text5_Sum and Text6_Sum are reset in
        /// GroupHeaderBand1__BeginRender and fed in GroupHeaderBand1__Rendering. Text8_Sum,
        /// Text9_Sum and Text11_Sum are reset and fed by the Datasp_invMatrizProveedores handlers
        /// and back Text8, Text9 and Text11.
        /// </summary>
        public global::Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text4_Sum;
        
        public global::Stimulsoft.Report.Components.StiText Text6;
        
        public global::Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text6_Sum;
        
        public global::Stimulsoft.Report.Components.StiText Text7;
        
        public global::Stimulsoft.Report.Components.StiText Text5;
        
        public global::Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text5_Sum;
        
        public global::Stimulsoft.Report.Components.StiFooterBand FooterBand1;
        
        public global::Stimulsoft.Report.Components.StiText Text8;

        public global::Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text8_Sum;

        public global::Stimulsoft.Report.Components.StiText Text9;

        public global::Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text9_Sum;

        public global::Stimulsoft.Report.Components.StiText Text10;

        public global::Stimulsoft.Report.Components.StiText Text11;

        public global::Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text11_Sum;

        public global::Stimulsoft.Report.Components.StiWatermark Page1_Watermark;

        public global::Stimulsoft.Report.Print.StiPrinterSettings Report_PrinterSettings;

        public global::Stimulsoft.Report.StiStyle StyleTitle1;

        public global::Stimulsoft.Report.StiStyle StyleTitle2;

        public global::Stimulsoft.Report.StiStyle StyleHeader1;

        public global::Stimulsoft.Report.StiStyle StyleHeader2;

        public global::Stimulsoft.Report.StiStyle StyleHeader3;

        public global::Stimulsoft.Report.StiStyle StyleHeader4;

        public global::Stimulsoft.Report.StiStyle StyleData1;

        public global::Stimulsoft.Report.StiStyle StyleData2;

        public global::Stimulsoft.Report.StiStyle StyleData3;

        public global::Stimulsoft.Report.StiStyle StyleFooter1;

        public global::Stimulsoft.Report.StiStyle StyleFooter2;

        public global::Stimulsoft.Report.StiCrossTabStyle StyleCrossTab;

        /// <summary>
        /// Supplies the company name printed by Text113; none of the other handlers here read it.
        /// </summary>
        public Report.sp_Registro_SelDataSource sp_Registro_Sel;

        public Report.DatosSucursalDataSource DatosSucursal;

        public Report.conCtacteDataSource conCtacte;

        public Report.priSucursalesDataSource priSucursales;

        public Report.venVendedoresDataSource venVendedores;

        public Report.ConAnalisisDataSource ConAnalisis;

        public Report.ConUnidadNegocioDataSource ConUnidadNegocio;

        public Report.datosfiltroDataSource datosfiltro;

        /// <summary>
        /// Current-row source for every row, group and total handler. Each handler reads the
        /// columns at the moment it is called, so a sum only reflects the rows that are current
        /// when its Rendering handler runs.
        /// </summary>
        public Report.sp_invMatrizProveedoresDataSource sp_invMatrizProveedores;

        public Report() {
            this.InitializeComponent();
        }

        /// <summary>
        /// Sender is treated as a component that has both a brush and a border. When tipo is not 1
        /// it becomes transparent and borderless and is disabled, so nothing on it prints.
        /// </summary>
        private void Page1_Conditions(object sender, System.EventArgs e) {
            if ((this.tipo != 1)) {
                ((global::Stimulsoft.Report.Components.IStiBrush)(sender)).Brush = new global::Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                ((global::Stimulsoft.Report.Components.IStiBorder)(sender)).Border = ((global::Stimulsoft.Base.Drawing.StiBorder)(((global::Stimulsoft.Report.Components.IStiBorder)(sender)).Border.Clone()));
                ((global::Stimulsoft.Report.Components.IStiBorder)(sender)).Border.Side = global::Stimulsoft.Base.Drawing.StiBorderSides.None;
                ((global::Stimulsoft.Report.Components.StiComponent)(sender)).Enabled = false;
            }
        }

        public void Text107__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Prints the report's current time through Text107's own TextFormat; CheckExcelValue
            // is applied before formatting, as for every formatted value here.
            e.Value = this.Text107.TextFormat.Format(this.CheckExcelValue(sender, this.Time));
        }

        public void Text108__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // The page-number expression is stored on the printed component as a placeholder. Its
            // final text comes from Text108_GetValue_End, which ReportWordsToEnd__EndRender
            // registers with SetText.
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

		public string Text108_GetValue_End(global::Stimulsoft.Report.Components.StiComponent sender) {
            // Formats PageNofM with Text108's TextFormat once the delegate is invoked, replacing
            // the stored placeholder.
            return this.Text108.TextFormat.Format(this.CheckExcelValue(sender, this.PageNofM));
		}

        public void Text109__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Informe Matriz por Proveedor";
        }

        public void Text110__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.Text110.TextFormat.Format(this.CheckExcelValue(sender, this.FecIni));
        }

        public void Text111__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Hasta:";
        }

        public void Text113__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Company name from sp_Registro_Sel followed by a CRLF, so any text after it in the
            // box starts on a new line.
            e.Value = this.ToString(sender, this.sp_Registro_Sel.empresa, true) + "\r\n";
        }

        public void Text114__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.Text114.TextFormat.Format(this.CheckExcelValue(sender, this.Today));
        }

        public void Text117__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.Text117.TextFormat.Format(this.CheckExcelValue(sender, this.FecFin));
        }

        public void Text119__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Desde";
        }

        public void Text120__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Por Proveedor";
        }

        /// <summary>
        /// Group key for GroupHeaderBand1. Rows with the same rutcte fall under one supplier header
        /// and share one set of subtotals, so the data should arrive ordered by rutcte for each
        /// supplier to appear once.
        /// </summary>
        public void GroupHeaderBand1__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e) {
            e.Value = this.sp_invMatrizProveedores.rutcte;
        }

        public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Proveedor";
        }

        public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Header line for the supplier: rutcte, a hyphen, digcte, a space, nomcte and a
            // trailing space. For example, rutcte 76123456, digcte 5 and nomcte "X" give
            // "76123456-5 X ".
            e.Value = this.ToString(sender, this.sp_invMatrizProveedores.rutcte, true) + "-" + this.ToString(sender, this.sp_invMatrizProveedores.digcte, true) + " " + this.ToString(sender, this.sp_invMatrizProveedores.nomcte, true) + " ";
        }

        public void Text147__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "CODIGO";
        }

        public void Text149__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "DESCRIPCION";
        }

        public void Text150__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "INFORMACIÓN ARTICULOS";
        }

        public void Text153__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "NUMERO\r\nDOCUMENTO";
        }

        public void Text154__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "FECHA\r\nEMISION";
        }

        public void Text156__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "CODIGO\r\nLOTE";
        }

        public void Text158__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "MONEDA\r\nCOMPRA";
        }

        public void Text160__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "TOTAL\r\nCANTIDAD";
        }

        public void Text163__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "PRECIO\r\nUNITARIO";
        }

        public void Text165__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "TOTAL \r\nFINAL";
        }

        public void Datasp_invMatrizProveedores_rutcte__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // This box prints the codbus column of the current row, even though its name refers to
            // rutcte.
            e.Value = this.ToString(sender, this.sp_invMatrizProveedores.codbus, true);
        }

        public void Datasp_invMatrizProveedores_nomart__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, this.sp_invMatrizProveedores.nomart, true);
        }

        /// <summary>
        /// Tag text for the document-number box: the fixed prefix "1 @ 1 @ " followed by numinv.
        /// Here ToString is called with false, while the displayed value below passes true.
        /// </summary>
        public void Datasp_invMatrizProveedores_numinv__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "1 @ 1 @ " + this.ToString(sender, this.sp_invMatrizProveedores.numinv, false);
        }

        public void Datasp_invMatrizProveedores_numinv__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, this.sp_invMatrizProveedores.numinv, true);
        }

        public void Datasp_invMatrizProveedores_numinv__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Tooltip telling the user that a double click on the document number opens that
            // document.
            e.Value = "DOBLE CLICK ABRIR DOCUMENTO";
        }

        public void Datasp_invMatrizProveedores_fecdoc__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Document date of the current row, formatted by this box's TextFormat.
            e.Value = this.Datasp_invMatrizProveedores_fecdoc.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invMatrizProveedores.fecdoc));
        }

        public void Datasp_invMatrizProveedores_cantidad__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // The box named after cantidad prints the row's unit price preuni, not the quantity.
            e.Value = this.Datasp_invMatrizProveedores_cantidad.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invMatrizProveedores.preuni));
        }

        public void Datasp_invMatrizProveedores_preuni__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Prints the line total preuni * cantidad; preuni 1500 and cantidad 4 give 6000. The
            // same product is what Text5 and Text11 accumulate.
            e.Value = this.Datasp_invMatrizProveedores_preuni.TextFormat.Format(this.CheckExcelValue(sender, (this.sp_invMatrizProveedores.preuni * this.sp_invMatrizProveedores.cantidad)));
        }

        public void Text3__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Text3 prints the row's quantity, cantidad.
            e.Value = this.Text3.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invMatrizProveedores.cantidad));
        }

        public void Text4__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Supplier subtotal of preuni. The expression is kept as the stored text, and the
            // printed value comes from Text4_GetValue_End after GroupHeaderBand1__EndRender
            // registers it.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invMatrizProveedores.preuni)}";
            e.StoreToPrinted = true;
        }

		public string Text4_GetValue_End(global::Stimulsoft.Report.Components.StiComponent sender) {
            // Reads the accumulated sum, converts it to decimal with ChangeType, then formats it
            // with Text4's TextFormat. Rows with preuni 1500 and 200 give 1700.
            return this.Text4.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(global::Stimulsoft.Report.StiReport.ChangeType(this.Text4_Sum.GetValue(), typeof(decimal), true)))));
		}

        public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Supplier subtotal of cantidad, deferred in the same way as Text4 and filled by
            // Text6_GetValue_End.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invMatrizProveedores.cantidad)}";
            e.StoreToPrinted = true;
        }

		public string Text6_GetValue_End(global::Stimulsoft.Report.Components.StiComponent sender) {
            // With rows of quantity 4 and 10, Text6_Sum holds 14 when this runs.
            return this.Text6.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(global::Stimulsoft.Report.StiReport.ChangeType(this.Text6_Sum.GetValue(), typeof(decimal), true)))));
		}

        public void Text7__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "TOTAL POR PROVEEDOR";
        }

        public void Text5__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Supplier subtotal of the line totals. Rows (1500, 4) and (200, 10) give 6000 + 2000
            // = 8000.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invMatrizProveedores.preuni * sp_invMatrizProveedores.cantidad)}";
            e.StoreToPrinted = true;
        }

		public string Text5_GetValue_End(global::Stimulsoft.Report.Components.StiComponent sender) {
			return this.Text5.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(global::Stimulsoft.Report.StiReport.ChangeType(this.Text5_Sum.GetValue(), typeof(decimal), true)))));
		}

        public void Text8__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Total of preuni over the data band, backed by Text8_Sum and filled in by
            // Text8_GetValue_End.
            e.Value = "#%#{Sum(Datasp_invMatrizProveedores,sp_invMatrizProveedores.preuni)}";
            e.StoreToPrinted = true;
        }

		public string Text8_GetValue_End(global::Stimulsoft.Report.Components.StiComponent sender) {
			return this.Text8.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(global::Stimulsoft.Report.StiReport.ChangeType(this.Text8_Sum.GetValue(), typeof(decimal), true)))));
		}

        public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Total of cantidad over the data band, backed by Text9_Sum.
            e.Value = "#%#{Sum(Datasp_invMatrizProveedores,sp_invMatrizProveedores.cantidad)}";
            e.StoreToPrinted = true;
        }

		public string Text9_GetValue_End(global::Stimulsoft.Report.Components.StiComponent sender) {
			return this.Text9.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(global::Stimulsoft.Report.StiReport.ChangeType(this.Text9_Sum.GetValue(), typeof(decimal), true)))));
		}

        public void Text10__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "TOTAL ";
        }

        public void Text11__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Total of preuni * cantidad over the data band, backed by Text11_Sum and filled in by
            // Text11_GetValue_End.
            e.Value = "#%#{Sum(Datasp_invMatrizProveedores,sp_invMatrizProveedores.preuni * sp_invMatrizProveedores.cantidad)}";
            e.StoreToPrinted = true;
        }

		public string Text11_GetValue_End(global::Stimulsoft.Report.Components.StiComponent sender) {
			return this.Text11.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(global::Stimulsoft.Report.StiReport.ChangeType(this.Text11_Sum.GetValue(), typeof(decimal), true)))));
		}

        public void GroupHeaderBand1__BeginRender(object sender, System.EventArgs e) {
            // Resets the supplier accumulators and blanks their boxes, so one supplier's subtotals
            // never carry into the next. This must run before the first
            // GroupHeaderBand1__Rendering call of the group.
            this.Text4_Sum.Init();
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text4)).TextValue = "";
            this.Text6_Sum.Init();
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text6)).TextValue = "";
            this.Text5_Sum.Init();
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text5)).TextValue = "";
        }

        public void Datasp_invMatrizProveedores__BeginRender(object sender, System.EventArgs e) {
            // Resets the band-level accumulators and blanks Text8, Text9 and Text11 before any row
            // is added through Datasp_invMatrizProveedores__Rendering.
            this.Text8_Sum.Init();
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text8)).TextValue = "";
            this.Text9_Sum.Init();
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text9)).TextValue = "";
            this.Text11_Sum.Init();
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text11)).TextValue = "";
        }

        /// <summary>
        /// Registers the *_GetValue_End delegates for Text4, Text5 and Text6. Each delegate reads
        /// its accumulator only when it is invoked, so the subtotal shows whatever sum was reached
        /// by then, not the value at the time SetText was called.
        /// </summary>
        public void GroupHeaderBand1__EndRender(object sender, System.EventArgs e) {
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text4)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text4_GetValue_End));
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text5)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text5_GetValue_End));
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text6)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text6_GetValue_End));
        }

        /// <summary>
        /// Same registration for the band-level totals Text8, Text11 and Text9, each reading its
        /// own accumulator.
        /// </summary>
        public void Datasp_invMatrizProveedores__EndRender(object sender, System.EventArgs e) {
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text8)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text8_GetValue_End));
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text11)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text11_GetValue_End));
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text9)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text9_GetValue_End));
        }

        /// <summary>
        /// Adds the current row to the supplier accumulators: preuni, cantidad and their product.
        /// Text5_Sum receives the product per row, so it sums line totals rather than multiplying
        /// the summed price by the summed quantity.
        /// </summary>
        public void GroupHeaderBand1__Rendering(object sender, System.EventArgs e) {
            this.Text4_Sum.CalcItem(this.sp_invMatrizProveedores.preuni);
            this.Text6_Sum.CalcItem(this.sp_invMatrizProveedores.cantidad);
            this.Text5_Sum.CalcItem((this.sp_invMatrizProveedores.preuni * this.sp_invMatrizProveedores.cantidad));
        }

        /// <summary>
        /// Per-row feed for the band-level totals, using the same three values and the same per-row
        /// product as the supplier set.
        /// </summary>
        public void Datasp_invMatrizProveedores__Rendering(object sender, System.EventArgs e) {
            this.Text8_Sum.CalcItem(this.sp_invMatrizProveedores.preuni);
            this.Text9_Sum.CalcItem(this.sp_invMatrizProveedores.cantidad);
            this.Text11_Sum.CalcItem((this.sp_invMatrizProveedores.preuni * this.sp_invMatrizProveedores.cantidad));
        }

        /// <summary>
        /// Registers Text108_GetValue_End so the page-number placeholder stored by
        /// Text108__GetValue is replaced with the formatted PageNofM value.
        /// </summary>
        public void ReportWordsToEnd__EndRender(object sender, System.EventArgs e)
        {
            ((global::Stimulsoft.Report.Components.StiSimpleText)(this.Text108)).SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text108_GetValue_End));
        }
    }
}

#pragma warning restore 1591
