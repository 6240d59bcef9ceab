/*
 * Builds a Stimulsoft ledger report of stock movements for each article. The header shows company
 * data read from sp_Registro_Sel, and the body lists rows from sp_invAuxiliar_Existencia grouped
 * by article code, with a footer per article and a summary for the whole report. Each text
 * component gets its content from a __GetValue handler. Totals first return a "#%#{...}"
 * placeholder with StoreToPrinted set, and their matching _GetValue_End method later writes the
 * final figure from a sum service. The group header zeroes Stock at the start of each article, and
 * two condition handlers hide cells on rows whose document date is 1900-01-01.
 */
namespace Reports
{
    #region Class Auxiliar_de_Existencia
    public partial class Auxiliar_de_Existencia : Stimulsoft.Report.StiReport
    {
        public string RutEmpresa;
        
        public bool SoloSaldo;
        
        /// <summary>
        /// Running stock value; GroupHeaderBand1_BeforePrint sets it back to 0 each time a new
        /// article group starts, so any value built up inside a group does not carry over into the
        /// next one.
        /// </summary>
        public decimal Stock = 0m;
        
        public decimal Entradas = 0;
        
        public decimal Salidas = 0;
        
        public decimal Debe = 0;
        
        public decimal Haber = 0;
        
        public System.DateTime fecini;
        
        public System.DateTime fecfin;
        
        /// <summary>
        /// Text shown under the company block by Text56; the caller sets it before rendering,
        /// because the field is read as it stands when the page header prints.
        /// </summary>
        public string subtitulo;

        public int bodega;

        public decimal EntradaAlt = 0;
        
        public decimal SalidaAlt = 0;
        
        #region StiReport Designer generated code - do not modify
		#region Components
        public Stimulsoft.Report.Components.StiPage Auxiliar;
        
        public Stimulsoft.Report.Components.StiPageHeaderBand PageHeaderBand1;
        
        public Stimulsoft.Report.Components.StiText Text1;
        
        public Stimulsoft.Report.Components.StiText Text6;
        
        public Stimulsoft.Report.Components.StiText Text73;
        
        public Stimulsoft.Report.Components.StiText Text2;
        
        public Stimulsoft.Report.Components.StiText Text3;
        
        public Stimulsoft.Report.Components.StiText Text4;
        
        public Stimulsoft.Report.Components.StiText Text5;
        
        public Stimulsoft.Report.Components.StiText Text7;
        
        public Stimulsoft.Report.Components.StiText Text19;
        
        public Stimulsoft.Report.Components.StiText Text29;
        
        public Stimulsoft.Report.Components.StiText Text30;
        
        public Stimulsoft.Report.Components.StiText Text56;
        
        public Stimulsoft.Report.Components.StiPageFooterBand PageFooterBand1;
        
        public Stimulsoft.Report.Components.StiText Text43;
        
        public Stimulsoft.Report.Components.StiText Text65;
        
        public Stimulsoft.Report.Components.StiText Text67;
        
        public Stimulsoft.Report.Components.StiText Text69;
        
        public Stimulsoft.Report.Components.StiText Text62;
        
        public Stimulsoft.Report.Components.StiText Text66;
        
        public Stimulsoft.Report.Components.StiText Text68;
        
        public Stimulsoft.Report.Components.StiText Text71;
        
        public Stimulsoft.Report.Components.StiText Text74;
        
        public Stimulsoft.Report.Components.StiText Text70;
        
        public Stimulsoft.Report.Components.StiText Text72;
        
        public Stimulsoft.Report.Components.StiText Text60;
        
        public Stimulsoft.Report.Components.StiText Text61;
        
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand1;
        
        public Stimulsoft.Report.Components.StiHeaderBand HeaderBand1;
        
        public Stimulsoft.Report.Components.StiText Text10;
        
        public Stimulsoft.Report.Components.StiText Text12;
        
        public Stimulsoft.Report.Components.StiText Text13;
        
        public Stimulsoft.Report.Components.StiText Text14;
        
        public Stimulsoft.Report.Components.StiText Text8;
        
        public Stimulsoft.Report.Components.StiText Text17;
        
        public Stimulsoft.Report.Components.StiText Text18;
        
        public Stimulsoft.Report.Components.StiText Text20;
        
        public Stimulsoft.Report.Components.StiText Text16;
        
        public Stimulsoft.Report.Components.StiText Text25;
        
        public Stimulsoft.Report.Components.StiText Text26;
        
        public Stimulsoft.Report.Components.StiText Text27;
        
        public Stimulsoft.Report.Components.StiText Text28;
        
        public Stimulsoft.Report.Components.StiText Text23;

        public Stimulsoft.Report.Components.StiText Text58;

        public Stimulsoft.Report.Components.StiText Text59;

        /// <summary>
        /// Data band that repeats once per movement row of sp_invAuxiliar_Existencia; the debe,
        /// haber and net sums in the group footer and the report summary use this band as their
        /// scope.
        /// </summary>
        public Stimulsoft.Report.Components.StiDataBand Datasp_invAuxiliar_Existencia;
        
        public Stimulsoft.Report.Components.StiText Text11;
        
        public Stimulsoft.Report.Components.StiText Text9;
        
        /// <summary>
        /// Interaction attached to the article description cell (Text9).
        /// </summary>
        public Stimulsoft.Report.Components.StiInteraction Text9_Interaction;
        
        public Stimulsoft.Report.Components.StiText Text15;
        
        public Stimulsoft.Report.Components.StiText Text22;
        
        public Stimulsoft.Report.Components.StiText Text24;
        
        /// <summary>
        /// Interaction attached to the document alias cell, whose tag Text24__GetTag builds from
        /// grudoc, coddoc and numinv.
        /// </summary>
        public Stimulsoft.Report.Components.StiInteraction Text24_Interaction;
        
        public Stimulsoft.Report.Components.StiText Text32;
        
        public Stimulsoft.Report.Components.StiText Text35;
        
        public Stimulsoft.Report.Components.StiText Text36;
        
        public Stimulsoft.Report.Components.StiText Text21;
        
        public Stimulsoft.Report.Components.StiText Text37;
        
        public Stimulsoft.Report.Components.StiText Text38;
        
        public Stimulsoft.Report.Components.StiText Text39;
        
        public Stimulsoft.Report.Components.StiText Text55;
        
        /// <summary>
        /// Interaction attached to the document number cell, whose tag Text55__GetTag builds with
        /// the line number as a fourth part.
        /// </summary>
        public Stimulsoft.Report.Components.StiInteraction Text55_Interaction;
        
        public Stimulsoft.Report.Components.StiText Text63;

        public Stimulsoft.Report.Components.StiText Text64;

        public Stimulsoft.Report.Components.StiText Text77;
        
        public Stimulsoft.Report.Components.StiGroupFooterBand GroupFooterBand1;
        
        public Stimulsoft.Report.Components.StiText Text34;
        
        public Stimulsoft.Report.Components.StiText Text31;
        
        /// <summary>
        /// Sum service read by Text31_GetValue_End to produce the per-article total of entrada.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text31_Sum;
        
        public Stimulsoft.Report.Components.StiText Text33;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text33_Sum;
        
        public Stimulsoft.Report.Components.StiText Text40;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text40_Sum;
        
        public Stimulsoft.Report.Components.StiText Text41;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text41_Sum;
        
        public Stimulsoft.Report.Components.StiText Text42;
        
        public Stimulsoft.Report.Components.StiText Text57;
        
        /// <summary>
        /// Text57_Sum1 and Text57_Sum2 hold the two sums that Text57_GetValue_End subtracts,
        /// entrada minus salida.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text57_Sum1;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text57_Sum2;

        public Stimulsoft.Report.Components.StiText Text75;

        public Stimulsoft.Report.Components.StiText Text76;

        public Stimulsoft.Report.Components.StiText Text78;

        /// <summary>
        /// Text78_Sum1 and Text78_Sum2 hold the two sums that Text78_GetValue_End subtracts,
        /// entradaaalt minus salidaalt.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text78_Sum1;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text78_Sum2;

        /// <summary>
        /// Band printed once after all data, holding the report-wide totals from Text44 through
        /// Text54.
        /// </summary>
        public Stimulsoft.Report.Components.StiReportSummaryBand ReportSummaryBand1;
        
        public Stimulsoft.Report.Components.StiText Text44;
        
        public Stimulsoft.Report.Components.StiText Text45;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text45_Sum;
        
        public Stimulsoft.Report.Components.StiText Text46;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text46_Sum;
        
        public Stimulsoft.Report.Components.StiText Text47;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text47_Sum;
        
        public Stimulsoft.Report.Components.StiText Text48;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text48_Sum;
        
        public Stimulsoft.Report.Components.StiText Text49;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text49_Sum1;
        
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text49_Sum2;
        
        public Stimulsoft.Report.Components.StiText Text50;
        
        public Stimulsoft.Report.Components.StiText Text51;
        
        public Stimulsoft.Report.Components.StiText Text52;
        
        public Stimulsoft.Report.Components.StiText Text53;
        
        public Stimulsoft.Report.Components.StiText Text54;
        
        public Stimulsoft.Report.Components.StiWatermark Auxiliar_Watermark;
        
        public Stimulsoft.Report.Print.StiPrinterSettings Auxiliar_de_Existencia_PrinterSettings;
        #endregion

        #region Dictionary
        /// <summary>
        /// Single-record source for the company header: name, line of business, address, comuna,
        /// city, phone, fax, e-mail and RUT.
        /// </summary>
        public sp_Registro_SelDataSource sp_Registro_Sel;
        
        /// <summary>
        /// Movement rows: one record per document line, with article code and name, date, document
        /// identifiers, quantities in and out, price, cost, debe, haber, saldo and the
        /// alternate-unit columns.
        /// </summary>
        public sp_invAuxiliar_ExistenciaDataSource sp_invAuxiliar_Existencia;
        #endregion

        #region Methods
        public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Fixed report title; the trailing CRLF adds an empty second line inside the text box.
            e.Value = "Libro Auxiliar de Existencia\r\n";
        }
        
        public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // ToString with true turns the current company record's fantasy name into display
            // text.
            e.Value = this.ToString(sender, this.sp_Registro_Sel.nombre_fantasia, true);
        }
        
        public void Text73__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Fixed caption placed beside the date value from Text29; it passes through
            // CheckExcelValue and the component's TextFormat like the other formatted cells.
            e.Value = this.Text73.TextFormat.Format(this.CheckExcelValue(sender, "Fecha : "));
        }
        
        public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text2.TextFormat.Format(this.CheckExcelValue(sender, "Hora  :"));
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
            // Joins the contact line from four sp_Registro_Sel fields, in the form "comuna -
            // ciudad   FONO : phone   FAX : fax"; the separators stay even when a field converts
            // to empty text.
            e.Value = ToString(sender, sp_Registro_Sel.Comuna, true) + " - " + ToString(sender, sp_Registro_Sel.ciudad, true) + "   FONO : " + ToString(sender, sp_Registro_Sel.fonemp1, true) + "   FAX : " + ToString(sender, sp_Registro_Sel.faxemp1, true);
        }
        
        public void Text7__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "E-MAIL : " + this.ToString(sender, this.sp_Registro_Sel.emaemp, true);
        }
        
        public void Text19__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Writes the RUT as number and check digit joined by a hyphen, in the form "R.U.T. :
            // number-digit".
            e.Value = "R.U.T. : " + this.ToString(sender, this.sp_Registro_Sel.rutemp, true) + "-" + this.ToString(sender, this.sp_Registro_Sel.digemp, true);
        }
        
        public void Text29__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Today's date, formatted by Text29's own TextFormat; Text30 below does the same with
            // the current time.
            e.Value = this.Text29.TextFormat.Format(this.CheckExcelValue(sender, this.Today));
        }
        
        public void Text30__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text30.TextFormat.Format(this.CheckExcelValue(sender, this.Time));
        }
        
        public void Text56__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.subtitulo, true);
        }
        
        public void Text43__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Returns a placeholder instead of the final text; with StoreToPrinted set,
            // Text43_GetValue_End produces the actual "page N of M" string from PageNofM.
            e.Value = @"#%#{PageNofM}";
            e.StoreToPrinted = true;
        }
        
        public string Text43_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Completes the deferred Text43 value, reading PageNofM at the time the engine calls
            // this method.
            return this.ToString(sender, this.PageNofM, true);
        }
        
        public void Text65__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Footer captions Text65, Text67, Text69, Text71, Text74 and Text61 return fixed
            // strings equal to column names, each sitting next to a cell that shows that column's
            // value for the current row.
            e.Value = "entradaaalt";
        }
        
        public void Text67__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "entradaaalt";
        }
        
        public void Text69__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "entrada";
        }
        
        public void Text62__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows the current row's entradaaalt as plain text; Text66 and Text72 show the same
            // column and Text68 and Text60 show entrada, none of them going through TextFormat.
            e.Value = this.ToString(sender, this.sp_invAuxiliar_Existencia.entradaaalt, true);
        }
        
        public void Text66__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invAuxiliar_Existencia.entradaaalt, true);
        }
        
        public void Text68__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invAuxiliar_Existencia.entrada, true);
        }
        
        public void Text71__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "salidaalt";
        }
        
        public void Text74__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "entradaaalt";
        }
        
        public void Text70__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Current row's salidaalt, paired in the footer with the "salidaalt" caption from
            // Text71.
            e.Value = this.ToString(sender, this.sp_invAuxiliar_Existencia.salidaalt, true);
        }
        
        public void Text72__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invAuxiliar_Existencia.entradaaalt, true);
        }
        
        public void Text60__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invAuxiliar_Existencia.entrada, true);
        }
        
        public void Text61__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "entrada";
        }
        
        public void GroupHeaderBand1__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Group condition: the band starts a new group each time codbus differs from the
            // previous row, so rows for one article have to arrive next to each other for that
            // article's totals to cover all of them.
            e.Value = this.sp_invAuxiliar_Existencia.codbus;
        }
        
        public void GroupHeaderBand1_BeforePrint(object sender, System.EventArgs e)
        {
            // Runs before each group header prints and resets Stock, so every article starts from
            // zero.
            this.Stock = 0;

        }
        
        public void Text10__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Column captions for the header band; several end in CRLF, which adds a second, empty
            // line inside the caption box.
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
            e.Value = "DOC.";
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
        
        public void Text20__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Número";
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
        
        public void Text23__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Entrada Alt\r\n";
        }
        
        public void Text58__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Salida Alt";
        }
        
        public void Text59__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Stock Alt";
        }
        
        public void Text11__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Article code, shown on each detail row through the component's TextFormat.
            e.Value = this.Text11.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.codbus));
        }
        
        public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_invAuxiliar_Existencia.nomart, true);
        }
        
        private void Text15_Conditions(object sender, System.EventArgs e)
        {
            // Converts fecdoc to DateTime and compares it with exactly 1900-01-01 00:00:00.000;
            // only that value starts the styling below, and any other date leaves the cell as
            // designed.
            if ((System.DateTime)Stimulsoft.Report.StiReport.ChangeType(sp_invAuxiliar_Existencia.fecdoc, typeof(System.DateTime), true) == new System.DateTime(1900, 1, 1, 0, 0, 0, 0))
            {
                ((Stimulsoft.Report.Components.IStiTextBrush)(sender)).TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Red);
                ((Stimulsoft.Report.Components.IStiBrush)(sender)).Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                // Applies Arial 8 with all condition permissions, so the font family, size and
                // style are all replaced, not just some of them.
                Stimulsoft.Report.Components.StiConditionHelper.ApplyFont(sender, new System.Drawing.Font("Arial", 8F), Stimulsoft.Report.Components.StiConditionPermissions.All);
                ((Stimulsoft.Report.Components.IStiBorder)(sender)).Border = (Stimulsoft.Base.Drawing.StiBorder)((Stimulsoft.Report.Components.IStiBorder)(sender)).Border.Clone();
                ((Stimulsoft.Report.Components.IStiBorder)(sender)).Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None;
                ((Stimulsoft.Report.Components.StiComponent)(sender)).Enabled = false;
            }
        }
        
        public void Text15__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Movement date, formatted through Text15's TextFormat; Text15_Conditions may still
            // disable the cell on the same row.
            e.Value = this.Text15.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.fecdoc));
        }
        
        public void Text22__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text22.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.entrada));
        }
        
        public void Text24__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Tag for double-click handling: grudoc, coddoc and numinv joined by " @ ", each
            // converted with ToString(false); for example group "A", code "FV" and number 120 give
            // "A @ FV @ 120".
            e.Value = this.ToString(sender, this.sp_invAuxiliar_Existencia.grudoc, false) + " @ " + this.ToString(sender, this.sp_invAuxiliar_Existencia.coddoc, false) + " @ " + this.ToString(sender, this.sp_invAuxiliar_Existencia.numinv, false);
        }
        
        public void Text24__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows the document alias, swapping the literal "SIN ALIAS" for "INICIAL"; an alias
            // of "GUIA" prints "GUIA", while "SIN ALIAS" prints "INICIAL". The comparison is
            // exact, so other spellings or cases are printed unchanged.
            e.Value = this.Text24.TextFormat.Format(this.CheckExcelValue(sender, this.IIF(this.sp_invAuxiliar_Existencia.alias_doc == "SIN ALIAS", "INICIAL", this.sp_invAuxiliar_Existencia.alias_doc)));
        }
        
        public void Text24__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Tooltip for the alias cell; Text55 uses the same text for the document number cell.
            e.Value = "Doble Click Abrir Documento";
        }
        
        public void Text32__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text32.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.salida));
        }
        
        private void Text35_Conditions(object sender, System.EventArgs e)
        {
            // Same 1900-01-01 test as Text15_Conditions, applied to the unit price cell, which is
            // disabled on the matching rows.
            if ((System.DateTime)Stimulsoft.Report.StiReport.ChangeType(sp_invAuxiliar_Existencia.fecdoc, typeof(System.DateTime), true) == new System.DateTime(1900, 1, 1, 0, 0, 0, 0))
            {
                ((Stimulsoft.Report.Components.IStiTextBrush)(sender)).TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Red);
                ((Stimulsoft.Report.Components.IStiBrush)(sender)).Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                Stimulsoft.Report.Components.StiConditionHelper.ApplyFont(sender, new System.Drawing.Font("Arial", 8F), Stimulsoft.Report.Components.StiConditionPermissions.All);
                ((Stimulsoft.Report.Components.IStiBorder)(sender)).Border = (Stimulsoft.Base.Drawing.StiBorder)((Stimulsoft.Report.Components.IStiBorder)(sender)).Border.Clone();
                ((Stimulsoft.Report.Components.IStiBorder)(sender)).Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None;
                ((Stimulsoft.Report.Components.StiComponent)(sender)).Enabled = false;
            }
        }
        
        public void Text35__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text35.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.preuni));
        }
        
        public void Text36__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows the stock column as delivered with each row; this handler does not read or
            // update the Stock field.
            e.Value = this.Text36.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.stock));
        }
        
        public void Text21__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text21.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.costo));
        }
        
        public void Text37__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text37.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.debe));
        }
        
        public void Text38__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text38.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.haber));
        }
        
        public void Text39__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Balance column taken straight from the row's saldo; the report does not compute it
            // from debe and haber.
            e.Value = this.Text39.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.saldo));
        }
        
        public void Text55__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Extends the Text24 tag layout with linea as a fourth " @ "-separated part and ends
            // it with four spaces, for example "A @ FV @ 120 @ 3    ".
            e.Value = this.ToString(sender, this.sp_invAuxiliar_Existencia.grudoc, false) + " @ " + this.ToString(sender, this.sp_invAuxiliar_Existencia.coddoc, false) + " @ " + this.ToString(sender, this.sp_invAuxiliar_Existencia.numinv, false) + " @ " + this.ToString(sender, this.sp_invAuxiliar_Existencia.linea, false) + "    ";
        }
        
        public void Text55__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Document number, formatted through Text55's TextFormat; its tag carries the full
            // document key for the double-click action.
            e.Value = this.Text55.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.numinv));
        }
        
        public void Text55__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento";
        }
        
        public void Text63__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text63.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.entradaaalt));
        }
        
        public void Text64__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text64.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.salidaalt));
        }

        public void Text77__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Row's stock in the alternate unit, shown beside the Entrada Alt and Salida Alt
            // columns filled by Text63 and Text64.
            e.Value = this.Text77.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.stockalt));
        }

        /// <summary>
        /// Runs before each data row prints; its body is empty, so it changes no fields and Stock
        /// keeps the value set at the start of the group.
        /// </summary>
        public void Datasp_invAuxiliar_Existencia_BeforePrint(object sender, System.EventArgs e)
        {

        }
        
        public void Text34__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Group footer label built from the article name of the current row, for example
            // "Total TORNILLO 3/8".
            e.Value = this.Text34.TextFormat.Format(this.CheckExcelValue(sender, "Total " + this.sp_invAuxiliar_Existencia.nomart));
        }
        
        public void Text31__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Placeholder for the per-article entrada total, scoped to GroupHeaderBand1 so it
            // restarts for each codbus group; Text31_GetValue_End fills in the final value.
            e.Value = @"#%#{Sum(GroupHeaderBand1,sp_invAuxiliar_Existencia.entrada)}";
            e.StoreToPrinted = true;
        }
        
        public string Text31_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Reads the accumulated group sum, converts it to decimal and formats it, for example
            // rows of 10 and 2.5 give 12.5 before formatting.
            return this.Text31.TextFormat.Format(this.CheckExcelValue(sender, (decimal)Stimulsoft.Report.StiReport.ChangeType(this.Text31_Sum.GetValue(), typeof(decimal), true)));
        }
        
        public void Text33__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Same deferred pattern as Text31, summing salida over the current article group.
            e.Value = @"#%#{Sum(GroupHeaderBand1,sp_invAuxiliar_Existencia.salida)}";
            e.StoreToPrinted = true;
        }
        
        public string Text33_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return this.Text33.TextFormat.Format(this.CheckExcelValue(sender, (decimal)Stimulsoft.Report.StiReport.ChangeType(this.Text33_Sum.GetValue(), typeof(decimal), true)));
        }
        
        public void Text40__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Deferred sum of debe scoped to the data band itself, not to GroupHeaderBand1;
            // Text40_GetValue_End returns the final figure.
            e.Value = @"#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.debe)}";
            e.StoreToPrinted = true;
        }
        
        public string Text40_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // For example, debe values of 100, 0 and 50 on the rows summed give 150, then
            // TextFormat formats it.
            return this.Text40.TextFormat.Format(this.CheckExcelValue(sender, (decimal)Stimulsoft.Report.StiReport.ChangeType(this.Text40_Sum.GetValue(), typeof(decimal), true)));
        }
        
        public void Text41__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Deferred sum of haber, using the same data-band scope as Text40.
            e.Value = @"#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.haber)}";
            e.StoreToPrinted = true;
        }
        
        public string Text41_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return this.Text41.TextFormat.Format(this.CheckExcelValue(sender, (decimal)Stimulsoft.Report.StiReport.ChangeType(this.Text41_Sum.GetValue(), typeof(decimal), true)));
        }
        
        public void Text42__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Article code repeated in the group footer next to the "Total" label from Text34.
            e.Value = this.Text42.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.codbus));
        }
        
        public void Text57__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Deferred net quantity: sum of entrada minus sum of salida, rendered with two
            // decimals; Text57_GetValue_End does the real work.
            e.Value = @"#%#{Format(""{0:N2}"", (Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.entrada)
-
Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.salida)))}";
            e.StoreToPrinted = true;
        }
        
        public string Text57_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Subtracts the two sums before formatting with N2, so entradas of 12 and salidas of
            // 4.5 give 7.5, shown as "7.50" using the current culture's decimal separator.
            return this.Text57.TextFormat.Format(this.CheckExcelValue(sender, this.Format("{0:N2}", ((decimal)Stimulsoft.Report.StiReport.ChangeType(this.Text57_Sum1.GetValue(), typeof(decimal), true) - (decimal)Stimulsoft.Report.StiReport.ChangeType(this.Text57_Sum2.GetValue(), typeof(decimal), true)))));
        }

        public void Text75__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Current row's entradaaalt in the group footer; Text76 shows salidaalt the same way,
            // both single-row values and not totals.
            e.Value = this.Text75.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.entradaaalt));
        }

        public void Text76__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.Text76.TextFormat.Format(this.CheckExcelValue(sender, this.sp_invAuxiliar_Existencia.salidaalt));
        }

        public void Text78__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Alternate-unit version of Text57: sum of entradaaalt minus sum of salidaalt,
            // deferred until Text78_GetValue_End runs.
            e.Value = "#%#{Format(\"{0:N2}\", (Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.entradaaalt)\r\n-\r\nSum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.salidaalt)))}";
            e.StoreToPrinted = true;
        }

        public string Text78_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // For example, alternate entries of 8 and exits of 3 give 5, which is formatted as
            // "5.00" and then passed through Text78's TextFormat.
            return Text78.TextFormat.Format(CheckExcelValue(sender, Format("{0:N2}", ((decimal)Stimulsoft.Report.StiReport.ChangeType(Text78_Sum1.GetValue(), typeof(decimal), true) - (decimal)Stimulsoft.Report.StiReport.ChangeType(Text78_Sum2.GetValue(), typeof(decimal), true)))));
        }

        public void Text44__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Caption for the report summary band.
            e.Value = this.Text44.TextFormat.Format(this.CheckExcelValue(sender, "Total Informe"));
        }
        
        public void Text45__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Report-wide entrada total, using the same deferred placeholder and StoreToPrinted
            // pattern; its sum service is Text45_Sum.
            e.Value = @"#%#{Sum(Datasp_invAuxiliar_Existencia,sp_invAuxiliar_Existencia.entrada)}";
            e.StoreToPrinted = true;
        }
        #endregion
        #endregion

        public Auxiliar_de_Existencia()
        {
            // InitializeComponent runs inside the constructor; the handlers above read fields such
            // as Text11, Text31_Sum and sp_invAuxiliar_Existencia, which need to hold objects by
            // the time the report renders.
            this.InitializeComponent();
        }
    }
    #endregion
}
