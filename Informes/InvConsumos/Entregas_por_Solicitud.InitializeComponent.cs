/*
 * Builds the Entregas_por_Solicitud report in code by creating its data sources and defaults, then
 * three landscape pages of bands, panels and texts, each made through the helpers NewPage, NewBand
 * and NewText. The helpers only create, name and size components and give them a shared look:
 * Arial 8, transparent fill and black text.
 */
using System;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Components.TextFormats;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Engine;
using Stimulsoft.Report.Events;

namespace StiReports
{
    public partial class Entregas_por_Solicitud : Stimulsoft.Report.StiReport
    {
        #region StiReport Designer generated code - do not modify
        /// <summary>
        /// First parts of the designer setup: report properties, the three pages with their
        /// bands, texts, panels and totals, StyleTitle1 to StyleHeader1 and the data sources,
        /// with every GetValue, GetTag, GetToolTip, Conditions and BeforePrint handler wired.
        /// InitializeComponent4 then links them to their parents, hooks the band events and
        /// registers the dictionary.
        /// </summary>
        private void InitializeComponent()
        {
            this.sp_Registro_Sel = new sp_Registro_SelDataSource();
            this.conUnidadNegocio = new conUnidadNegocioDataSource();
            this.DatosUnidaddeNegocio = new DatosUnidaddeNegocioDataSource();
            this.ListaUsuarios = new ListaUsuariosDataSource();
            this.sp_invConsumos_Inf = new sp_invConsumos_InfDataSource();
            this.TipoTraslado = new TipoTrasladoDataSource();
            this.invBodega = new invBodegaDataSource();
            this.NeedsCompiling = false;
            this.EngineVersion = StiEngineVersion.EngineV2;
            this.ReportAlias = "Entregas por Solicitud";
            this.ReportName = "Entregas por Solicitud";
            this.FecIni = new DateTime(DateTime.Today.Year, 1, 1);
            this.FecFin = DateTime.Today;
            this.ReportUnit = StiReportUnitType.Centimeters;
            this.ScriptLanguage = StiReportLanguageType.CSharp;
            // Guide types and warehouses run over the whole range unless the caller narrows them;
            // Documento 1 shows the consumption page, the one the Consumos listing sets no value for.
            this.tipoIni = 0;
            this.tipoFin = 999999999;
            this.codigobodegafinal = 99999999;
            this.Documento = 1;
            StiNumberFormatService number = new StiNumberFormatService(1, ",", 2, ".", 3, true, true, " ");
            StiDateFormatService date = new StiDateFormatService("dd/MM/yyyy", " ");
            StiDateFormatService time = new StiDateFormatService("HH:mm", " ");
            // Page Informe_Consumo.
            this.Informe_Consumo = NewPage("Informe_Consumo");
            this.Informe_Consumo.BeforePrint += new System.EventHandler(this.Informe_Consumo_Conditions);
            this.Informe_Consumo_Watermark = new StiWatermark();
            this.Text102 = NewText("Text102", 0, 0, 25.94, 0.5, this.Text102__GetValue, null);
            this.PageHeaderBand4 = NewBand<StiPageHeaderBand>("PageHeaderBand4", 2.1);
            this.Text107 = NewText("Text107", 0, 0, 12, 0.8, this.Text107__GetValue, null);
            this.Text108 = NewText("Text108", 22, 0, 3.94, 0.4, this.Text108__GetValue, date);
            this.Panel3 = NewBand<StiPanel>("Panel3", 0.5);
            this.Panel3.ClientRectangle = new RectangleD(0, 0.8, 25.94, 0.5);
            this.Text117 = NewText("Text117", 0, 0, 3, 0.5, this.Text117__GetValue, null);
            this.Text118 = NewText("Text118", 3, 0, 6, 0.5, this.Text118__GetValue, null);
            this.Text119 = NewText("Text119", 9, 0, 10, 0.5, this.Text119__GetValue, null);
            this.Text109 = NewText("Text109", 0, 1.3, 25.94, 0.8, this.Text109__GetValue, null);
            this.PageFooterBand4 = NewBand<StiPageFooterBand>("PageFooterBand4", 0.5);
            this.Text120 = NewText("Text120", 20, 0, 5.94, 0.5, this.Text120__GetValue, null);
            this.Text121 = NewText("Text121", 0, 0, 4, 0.5, null, null);
            this.Text20 = NewText("Text20", 8, 0, 3, 0.5, this.Text20__GetValue, null);
            this.Text24 = NewText("Text24", 11, 0, 2, 0.5, this.Text24__GetValue, time);
            this.HeaderBand4 = NewBand<StiHeaderBand>("HeaderBand4", 1);
            this.Text126 = NewText("Text126", 0, 0, 3.6, 0.5, this.Text126__GetValue, null);
            this.Text127 = NewText("Text127", 3.6, 0, 11.4, 0.5, this.Text127__GetValue, null);
            this.Text128 = NewText("Text128", 15, 0, 4.4, 0.5, this.Text128__GetValue, null);
            this.Text122 = NewText("Text122", 0, 0.5, 1.6, 0.5, this.Text122__GetValue, null);
            this.Text138 = NewText("Text138", 1.6, 0.5, 2, 0.5, this.Text138__GetValue, null);
            this.Text137 = NewText("Text137", 3.6, 0.5, 2.4, 0.5, this.Text137__GetValue, null);
            this.Text136 = NewText("Text136", 6, 0.5, 6, 0.5, this.Text136__GetValue, null);
            this.Text133 = NewText("Text133", 12, 0.5, 1.8, 0.5, this.Text133__GetValue, null);
            this.Text135 = NewText("Text135", 13.8, 0.5, 1.2, 0.5, this.Text135__GetValue, null);
            this.Text132 = NewText("Text132", 15, 0.5, 2, 0.5, this.Text132__GetValue, null);
            this.Text134 = NewText("Text134", 17, 0.5, 2.4, 0.5, this.Text134__GetValue, null);
            this.Text129 = NewText("Text129", 19.4, 0.5, 1.4, 0.5, this.Text129__GetValue, null);
            this.Text131 = NewText("Text131", 20.8, 0.5, 2.5, 0.5, this.Text131__GetValue, null);
            this.Text130 = NewText("Text130", 23.3, 0.5, 2.64, 0.5, this.Text130__GetValue, null);
            this.GroupHeaderBand5 = NewBand<StiGroupHeaderBand>("GroupHeaderBand5", 0);
            this.GroupHeaderBand5.GetValue += new StiValueEventHandler(this.GroupHeaderBand5__GetValue);
            this.DataBand3 = NewBand<StiDataBand>("DataBand3", 0.4);
            this.DataBand3.DataSourceName = "sp_invConsumos_Inf";
            this.DataBand3.BeforePrint += new System.EventHandler(this.DataBand3_BeforePrint);
            this.Text139 = NewText("Text139", 0, 0, 1.6, 0.4, this.Text139__GetValue, null);
            this.Text139.GetTag += new StiValueEventHandler(this.Text139__GetTag);
            this.Text139.GetToolTip += new StiValueEventHandler(this.Text139__GetToolTip);
            this.Text140 = NewText("Text140", 1.6, 0, 2, 0.4, this.Text140__GetValue, date);
            this.Text141 = NewText("Text141", 3.6, 0, 2.4, 0.4, this.Text141__GetValue, null);
            this.Text141.GetTag += new StiValueEventHandler(this.Text141__GetTag);
            this.Text141.GetToolTip += new StiValueEventHandler(this.Text141__GetToolTip);
            this.Text142 = NewText("Text142", 6, 0, 6, 0.4, this.Text142__GetValue, null);
            this.Text143 = NewText("Text143", 12, 0, 1.8, 0.4, this.Text143__GetValue, number);
            this.Text144 = NewText("Text144", 13.8, 0, 1.2, 0.4, this.Text144__GetValue, null);
            this.Text145 = NewText("Text145", 15, 0, 2, 0.4, this.Text145__GetValue, number);
            this.Text146 = NewText("Text146", 17, 0, 2.4, 0.4, this.Text146__GetValue, number);
            this.Text147 = NewText("Text147", 19.4, 0, 1.4, 0.4, this.Text147__GetValue, null);
            this.Text148 = NewText("Text148", 20.8, 0, 2.5, 0.4, this.Text148__GetValue, null);
            this.Text149 = NewText("Text149", 23.3, 0, 2.64, 0.4, this.Text149__GetValue, null);
            this.GroupFooterBand5 = NewBand<StiGroupFooterBand>("GroupFooterBand5", 0);
            this.FooterBand4 = NewBand<StiFooterBand>("FooterBand4", 0.5);
            this.Text150 = NewText("Text150", 6, 0, 6, 0.5, this.Text150__GetValue, null);
            this.Text151 = NewText("Text151", 12, 0, 1.8, 0.5, this.Text151__GetValue, number);
            this.Text152 = NewText("Text152", 17, 0, 2.4, 0.5, this.Text152__GetValue, number);
            this.Text151_Sum = new StiSumDecimalFunctionService();
            this.Text152_Sum = new StiSumDecimalFunctionService();
            this.Text141_Interaction = new StiInteraction();
            // Page Informe_Consumo_2.
            this.Informe_Consumo_2 = NewPage("Informe_Consumo_2");
            this.Informe_Consumo_2.BeforePrint += new System.EventHandler(this.Informe_Consumo_2_Conditions);
            this.Informe_Consumo_2_Watermark = new StiWatermark();
            this.PageHeaderBand3 = NewBand<StiPageHeaderBand>("PageHeaderBand3", 2.1);
            this.Text29 = NewText("Text29", 0, 0, 12, 0.8, this.Text29__GetValue, null);
            this.Text34 = NewText("Text34", 22, 0, 3.94, 0.4, this.Text34__GetValue, date);
            this.Panel2 = NewBand<StiPanel>("Panel2", 0.5);
            this.Panel2.ClientRectangle = new RectangleD(0, 0.8, 25.94, 0.5);
            this.Text124 = NewText("Text124", 0, 0, 3, 0.5, this.Text124__GetValue, null);
            this.Text125 = NewText("Text125", 3, 0, 6, 0.5, this.Text125__GetValue, null);
            this.Text91 = NewText("Text91", 9, 0, 10, 0.5, this.Text91__GetValue, null);
            this.Text49 = NewText("Text49", 0, 1.3, 25.94, 0.8, this.Text49__GetValue, null);
            this.PageFooterBand3 = NewBand<StiPageFooterBand>("PageFooterBand3", 0.5);
            this.Text54 = NewText("Text54", 20, 0, 5.94, 0.5, this.Text54__GetValue, null);
            this.Text64 = NewText("Text64", 0, 0, 4, 0.5, null, null);
            this.Text8 = NewText("Text8", 8, 0, 3, 0.5, this.Text8__GetValue, null);
            this.Text22 = NewText("Text22", 11, 0, 2, 0.5, this.Text22__GetValue, time);
            this.HeaderBand3 = NewBand<StiHeaderBand>("HeaderBand3", 1);
            this.Text77 = NewText("Text77", 0, 0, 3.6, 0.5, this.Text77__GetValue, null);
            this.Text86 = NewText("Text86", 3.6, 0, 11.4, 0.5, this.Text86__GetValue, null);
            this.Text87 = NewText("Text87", 15, 0, 4.4, 0.5, this.Text87__GetValue, null);
            this.Text66 = NewText("Text66", 0, 0.5, 1.6, 0.5, this.Text66__GetValue, null);
            this.Text100 = NewText("Text100", 1.6, 0.5, 2, 0.5, this.Text100__GetValue, null);
            this.Text99 = NewText("Text99", 3.6, 0.5, 2.4, 0.5, this.Text99__GetValue, null);
            this.Text98 = NewText("Text98", 6, 0.5, 6, 0.5, this.Text98__GetValue, null);
            this.Text95 = NewText("Text95", 12, 0.5, 1.8, 0.5, this.Text95__GetValue, null);
            this.Text97 = NewText("Text97", 13.8, 0.5, 1.2, 0.5, this.Text97__GetValue, null);
            this.Text94 = NewText("Text94", 15, 0.5, 2, 0.5, this.Text94__GetValue, null);
            this.Text96 = NewText("Text96", 17, 0.5, 2.4, 0.5, this.Text96__GetValue, null);
            this.Text90 = NewText("Text90", 19.4, 0.5, 1.4, 0.5, this.Text90__GetValue, null);
            this.Text93 = NewText("Text93", 20.8, 0.5, 2.5, 0.5, this.Text93__GetValue, null);
            this.GroupHeaderBand2 = NewBand<StiGroupHeaderBand>("GroupHeaderBand2", 0);
            this.GroupHeaderBand2.GetValue += new StiValueEventHandler(this.GroupHeaderBand2__GetValue);
            this.DataBand2 = NewBand<StiDataBand>("DataBand2", 0.4);
            this.DataBand2.DataSourceName = "sp_invConsumos_Inf";
            this.DataBand2.BeforePrint += new System.EventHandler(this.DataBand2_BeforePrint);
            this.Text103 = NewText("Text103", 0, 0, 1.6, 0.4, this.Text103__GetValue, null);
            this.Text103.GetTag += new StiValueEventHandler(this.Text103__GetTag);
            this.Text103.GetToolTip += new StiValueEventHandler(this.Text103__GetToolTip);
            this.Text104 = NewText("Text104", 1.6, 0, 2, 0.4, this.Text104__GetValue, date);
            this.Text105 = NewText("Text105", 3.6, 0, 2.4, 0.4, this.Text105__GetValue, null);
            this.Text105.GetTag += new StiValueEventHandler(this.Text105__GetTag);
            this.Text105.GetToolTip += new StiValueEventHandler(this.Text105__GetToolTip);
            this.Text106 = NewText("Text106", 6, 0, 6, 0.4, this.Text106__GetValue, null);
            this.Text110 = NewText("Text110", 12, 0, 1.8, 0.4, this.Text110__GetValue, number);
            this.Text111 = NewText("Text111", 13.8, 0, 1.2, 0.4, this.Text111__GetValue, null);
            this.Text112 = NewText("Text112", 15, 0, 2, 0.4, this.Text112__GetValue, number);
            this.Text113 = NewText("Text113", 17, 0, 2.4, 0.4, this.Text113__GetValue, number);
            this.Text114 = NewText("Text114", 19.4, 0, 1.4, 0.4, this.Text114__GetValue, null);
            this.Text115 = NewText("Text115", 20.8, 0, 2.5, 0.4, this.Text115__GetValue, null);
            this.GroupFooterBand2 = NewBand<StiGroupFooterBand>("GroupFooterBand2", 0);
            this.FooterBand2 = NewBand<StiFooterBand>("FooterBand2", 0.5);
            this.Text62 = NewText("Text62", 6, 0, 6, 0.5, this.Text62__GetValue, null);
            this.Text65 = NewText("Text65", 12, 0, 1.8, 0.5, this.Text65__GetValue, number);
            this.Text71 = NewText("Text71", 17, 0, 2.4, 0.5, this.Text71__GetValue, number);
            this.Text65_Sum = new StiSumDecimalFunctionService();
            this.Text71_Sum = new StiSumDecimalFunctionService();
            this.Text105_Interaction = new StiInteraction();
            // Page Consumos_y_Devoluciones.
            this.Consumos_y_Devoluciones = NewPage("Consumos_y_Devoluciones");
            this.Consumos_y_Devoluciones.BeforePrint += new System.EventHandler(this.Consumos_y_Devoluciones_Conditions);
            this.Consumos_y_Devoluciones_Watermark = new StiWatermark();
            this.PageHeaderBand1 = NewBand<StiPageHeaderBand>("PageHeaderBand1", 2.8);
            this.Text6 = NewText("Text6", 0, 0, 12, 0.8, this.Text6__GetValue, null);
            this.Text55 = NewText("Text55", 0, 0.8, 25.94, 0.8, this.Text55__GetValue, null);
            this.Text14 = NewText("Text14", 0, 1.6, 25.94, 0.6, this.Text14__GetValue, null);
            this.Text25 = NewText("Text25", 0, 2.2, 25.94, 0.6, this.Text25__GetValue, null);
            this.PageFooterBand2 = NewBand<StiPageFooterBand>("PageFooterBand2", 0.5);
            this.Text155 = NewText("Text155", 0, 0, 2, 0.5, this.Text155__GetValue, null);
            this.Text5 = NewText("Text5", 2, 0, 2, 0.5, this.Text5__GetValue, time);
            this.Text154 = NewText("Text154", 20, 0, 5.94, 0.5, this.Text154__GetValue, null);
            this.GroupHeaderBand3 = NewBand<StiGroupHeaderBand>("GroupHeaderBand3", 0.5);
            this.GroupHeaderBand3.GetValue += new StiValueEventHandler(this.GroupHeaderBand3__GetValue);
            this.Text17 = NewText("Text17", 0, 0, 4, 0.5, this.Text17__GetValue, null);
            this.Text16 = NewText("Text16", 4, 0, 12, 0.5, this.Text16__GetValue, null);
            this.GroupHeaderBand1 = NewBand<StiGroupHeaderBand>("GroupHeaderBand1", 0.5);
            this.GroupHeaderBand1.GetValue += new StiValueEventHandler(this.GroupHeaderBand1__GetValue);
            this.Text18 = NewText("Text18", 0, 0, 2, 0.5, this.Text18__GetValue, null);
            this.Text15 = NewText("Text15", 2, 0, 2, 0.5, this.Text15__GetValue, null);
            this.Text4 = NewText("Text4", 4, 0, 12, 0.5, this.Text4__GetValue, null);
            this.HeaderBand1 = NewBand<StiHeaderBand>("HeaderBand1", 1);
            this.Text9 = NewText("Text9", 0, 0, 3.6, 0.5, this.Text9__GetValue, null);
            this.Text10 = NewText("Text10", 3.6, 0, 8.4, 0.5, this.Text10__GetValue, null);
            this.Text11 = NewText("Text11", 12, 0, 13.94, 0.5, this.Text11__GetValue, null);
            this.Text39 = NewText("Text39", 0, 0.5, 1.6, 0.5, this.Text39__GetValue, null);
            this.Text38 = NewText("Text38", 1.6, 0.5, 2, 0.5, this.Text38__GetValue, null);
            this.Text40 = NewText("Text40", 3.6, 0.5, 2.4, 0.5, this.Text40__GetValue, null);
            this.Text43 = NewText("Text43", 6, 0.5, 6, 0.5, this.Text43__GetValue, null);
            this.Text12 = NewText("Text12", 12, 0.5, 1.6, 0.5, this.Text12__GetValue, null);
            this.Text41 = NewText("Text41", 13.6, 0.5, 2, 0.5, this.Text41__GetValue, null);
            this.Text23 = NewText("Text23", 15.6, 0.5, 2, 0.5, this.Text23__GetValue, null);
            this.Text42 = NewText("Text42", 17.6, 0.5, 2, 0.5, this.Text42__GetValue, null);
            this.Text26 = NewText("Text26", 19.6, 0.5, 2.6, 0.5, this.Text26__GetValue, null);
            this.Text1 = NewText("Text1", 22.2, 0.5, 3.74, 0.5, this.Text1__GetValue, null);
            this.Datasp_invTrazaOC_PE = NewBand<StiDataBand>("Datasp_invTrazaOC_PE", 0.4);
            this.Datasp_invTrazaOC_PE.DataSourceName = "sp_invConsumos_Inf";
            this.Datasp_invTrazaOC_PE.BeforePrint += new System.EventHandler(this.Datasp_invTrazaOC_PE_BeforePrint);
            this.Datasp_invTrazaOC_PE_numOC = NewText("Datasp_invTrazaOC_PE_numOC", 0, 0, 1.6, 0.4, this.Datasp_invTrazaOC_PE_numOC__GetValue, null);
            this.Datasp_invTrazaOC_PE_numOC.GetTag += new StiValueEventHandler(this.Datasp_invTrazaOC_PE_numOC__GetTag);
            this.Datasp_invTrazaOC_PE_numOC.GetToolTip += new StiValueEventHandler(this.Datasp_invTrazaOC_PE_numOC__GetToolTip);
            this.Datasp_invTrazaOC_PE_fecdoc = NewText("Datasp_invTrazaOC_PE_fecdoc", 1.6, 0, 2, 0.4, this.Datasp_invTrazaOC_PE_fecdoc__GetValue, date);
            this.Datasp_invTrazaOC_PE_codbus = NewText("Datasp_invTrazaOC_PE_codbus", 3.6, 0, 2.4, 0.4, this.Datasp_invTrazaOC_PE_codbus__GetValue, null);
            this.Datasp_invTrazaOC_PE_nomart = NewText("Datasp_invTrazaOC_PE_nomart", 6, 0, 6, 0.4, this.Datasp_invTrazaOC_PE_nomart__GetValue, null);
            this.Text21 = NewText("Text21", 12, 0, 1.6, 0.4, this.Text21__GetValue, null);
            this.Datasp_invTrazaOC_PE_cantidad = NewText("Datasp_invTrazaOC_PE_cantidad", 13.6, 0, 2, 0.4, this.Datasp_invTrazaOC_PE_cantidad__GetValue, number);
            this.Datasp_invTrazaOC_PE_cantidad.BeforePrint += new System.EventHandler(this.Datasp_invTrazaOC_PE_cantidad_Conditions);
            this.Datasp_invTrazaOC_PE_cantidad.TextValueConditions += new StiValueEventHandler(this.Datasp_invTrazaOC_PE_cantidad_ConditionsTextValue);
            this.Text3 = NewText("Text3", 15.6, 0, 2, 0.4, this.Text3__GetValue, number);
            this.Text3.BeforePrint += new System.EventHandler(this.Text3_Conditions);
            this.Text3.TextValueConditions += new StiValueEventHandler(this.Text3_ConditionsTextValue);
            this.Text2 = NewText("Text2", 17.6, 0, 2, 0.4, this.Text2__GetValue, number);
            this.Text27 = NewText("Text27", 19.6, 0, 2.6, 0.4, this.Text27__GetValue, number);
            this.Text28 = NewText("Text28", 22.2, 0, 3.74, 0.4, this.Text28__GetValue, number);
            this.Datasp_invTrazaOC_PE_numOC_Interaction = new StiInteraction();
            this.Datasp_invTrazaOC_PE_codbus_Interaction = new StiInteraction();
            this.GroupFooterBand1 = NewBand<StiGroupFooterBand>("GroupFooterBand1", 0.5);
            this.Text33 = NewText("Text33", 6, 0, 6, 0.5, this.Text33__GetValue, null);
            this.Text30 = NewText("Text30", 13.6, 0, 2, 0.5, this.Text30__GetValue, number);
            this.Text31 = NewText("Text31", 15.6, 0, 2, 0.5, this.Text31__GetValue, number);
            this.Text32 = NewText("Text32", 17.6, 0, 2, 0.5, this.Text32__GetValue, number);
            this.Text50 = NewText("Text50", 22.2, 0, 3.74, 0.5, this.Text50__GetValue, number);
            this.Text30_Sum = new StiSumDecimalFunctionService();
            this.Text31_Sum = new StiSumDecimalFunctionService();
            this.Text32_Sum1 = new StiSumDecimalFunctionService();
            this.Text32_Sum2 = new StiSumDecimalFunctionService();
            this.Text50_Sum = new StiSumDecimalFunctionService();
            this.GroupFooterBand3 = NewBand<StiGroupFooterBand>("GroupFooterBand3", 0.5);
            this.Text44 = NewText("Text44", 6, 0, 6, 0.5, this.Text44__GetValue, null);
            this.Text35 = NewText("Text35", 13.6, 0, 2, 0.5, this.Text35__GetValue, number);
            this.Text36 = NewText("Text36", 15.6, 0, 2, 0.5, this.Text36__GetValue, number);
            this.Text37 = NewText("Text37", 17.6, 0, 2, 0.5, this.Text37__GetValue, number);
            this.Text51 = NewText("Text51", 22.2, 0, 3.74, 0.5, this.Text51__GetValue, number);
            this.Text35_Sum = new StiSumDecimalFunctionService();
            this.Text36_Sum = new StiSumDecimalFunctionService();
            this.Text37_Sum = new StiSumDecimalFunctionService();
            this.Text51_Sum = new StiSumDecimalFunctionService();
            this.FooterBand1 = NewBand<StiFooterBand>("FooterBand1", 0.5);
            this.Text48 = NewText("Text48", 6, 0, 6, 0.5, this.Text48__GetValue, null);
            this.Text45 = NewText("Text45", 13.6, 0, 2, 0.5, this.Text45__GetValue, number);
            this.Text46 = NewText("Text46", 15.6, 0, 2, 0.5, this.Text46__GetValue, number);
            this.Text47 = NewText("Text47", 17.6, 0, 2, 0.5, this.Text47__GetValue, number);
            this.Text52 = NewText("Text52", 22.2, 0, 3.74, 0.5, this.Text52__GetValue, number);
            this.Text45_Sum = new StiSumDecimalFunctionService();
            this.Text46_Sum = new StiSumDecimalFunctionService();
            this.Text47_Sum1 = new StiSumDecimalFunctionService();
            this.Text47_Sum2 = new StiSumDecimalFunctionService();
            this.Text52_Sum = new StiSumDecimalFunctionService();
            this.Entregas_por_Solicitud_PrinterSettings = new Stimulsoft.Report.Print.StiPrinterSettings();
            // Styles up to StyleHeader1; InitializeComponent4 sets StyleHeader1's look and adds the rest.
            this.StyleTitle1 = new StiStyle();
            this.StyleTitle1.Name = "Title1";
            this.StyleTitle2 = new StiStyle();
            this.StyleTitle2.Name = "Title2";
            this.StyleHeader1 = new StiStyle();
            this.StyleHeader1.AllowUseBorderSides = false;
            this.StyleHeader1.Name = "Header1";
            this.InitializeComponent4();
        }

        /// <summary>
        /// Letter in landscape, in centimetres since ReportUnit is Centimeters; every band and text
        /// spans 25.94, 2 cm less than this width.
        /// </summary>
        private static StiPage NewPage(string name)
        {
            StiPage page = new StiPage();
            page.Name = name;
            page.PageWidth = 27.94;
            page.PageHeight = 21.59;
            page.PaperSize = System.Drawing.Printing.PaperKind.Letter;
            page.Border = new StiBorder();
            page.Brush = new StiSolidBrush(System.Drawing.Color.Transparent);
            return page;
        }

        /// <summary>
        /// Each band starts at the origin; panels use this too, and their callers then move them,
        /// as Panel3 is moved to 0.8 down.
        /// </summary>
        private static T NewBand<T>(string name, double height) where T : StiContainer, new()
        {
            T band = new T();
            band.Name = name;
            band.ClientRectangle = new RectangleD(0, 0, 25.94, height);
            return band;
        }

        /// <summary>
        /// A null getValue, as for Text121 and Text64, adds no handler, and a null format leaves
        /// the text's own format unchanged.
        /// </summary>
        private static StiText NewText(string name, double x, double y, double width, double height, StiGetValueEventHandler getValue, StiFormatService format)
        {
            StiText text = new StiText();
            text.Name = name;
            text.ClientRectangle = new RectangleD(x, y, width, height);
            text.Type = StiSystemTextType.Expression;
            text.GetValue += getValue;
            if (format != null) text.TextFormat = format;
            text.Border = new StiBorder();
            text.Brush = new StiSolidBrush(System.Drawing.Color.Transparent);
            text.TextBrush = new StiSolidBrush(System.Drawing.Color.Black);
            text.Font = new System.Drawing.Font("Arial", 8F);
            return text;
        }
        #endregion
    }
}
