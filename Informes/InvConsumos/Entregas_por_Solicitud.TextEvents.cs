/*
 * Event handlers for a Stimulsoft consumption report. They fill text components from the current
 * sp_invConsumos_Inf row and from the sp_Registro_Sel header data, and restyle the two quantity
 * columns according to each row's coddoc. They also build totals at four levels: the DataBand2
 * band, the item group, the codcen group, and the Datasp_invTrazaOC_PE band. Each total works in
 * three steps. A band's BeginRender resets its aggregate objects. The GetValue handler stores a
 * "#%#" placeholder and sets StoreToPrinted. The matching _GetValue_End method later formats the
 * value read from the aggregate. Both BeforePrint handlers add each row's quantity into the shared
 * pasocantidad field.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using Stimulsoft.Controls;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Components;

namespace StiReports
{
    public partial class Entregas_por_Solicitud : Stimulsoft.Report.StiReport
    {
        /// <summary>
        /// Unit cost of the current row, formatted with the component's own TextFormat. Text113
        /// below does the same for the row's total cost.
        /// </summary>
        public void Text112__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text112.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.costo));
        }
        public void Text113__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text113.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.costototal));
        }
        public void Text114__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Shows the codcen and the source branch name (Text115) as plain text, without a
            // TextFormat.
            e.Value = ToString(sender, sp_invConsumos_Inf.codcen, true);
        }
        public void Text115__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender, sp_invConsumos_Inf.nomsuc_origen, true);
        }
        /// <summary>
        /// Runs once per printed DataBand2 row and adds its cantidad to pasocantidad. The other
        /// data band does the same, so both bands feed one running value that neither handler
        /// resets.
        /// </summary>
        public void DataBand2_BeforePrint(object sender, System.EventArgs e)
        {
            pasocantidad = pasocantidad + sp_invConsumos_Inf.cantidad; 
        }
        public void Text62__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TOTAL";
        }
        public void Text65__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The placeholder tells the engine to finish this text later. StoreToPrinted keeps it
            // on the printed component so Text65_GetValue_End can replace it with the running sum
            // of cantidad over DataBand2.
            e.Value = "#%#{SumRunning(DataBand2,sp_invConsumos_Inf.cantidad)}";
            e.StoreToPrinted = true;
        }
        /// <summary>
        /// Reads the finished total from Text65_Sum. DataBand2__BeginRender resets that aggregate.
        /// The value is converted to decimal before formatting, so a null or non-numeric aggregate
        /// result depends on ChangeType with its last argument true.
        /// </summary>
        public string Text65_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return Text65.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text65_Sum.GetValue(), typeof(decimal), true)));
        }
        public void Text71__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Same deferred pattern as Text65, but it sums costototal. Text71_GetValue_End reads
            // the result from Text71_Sum.
            e.Value = "#%#{SumRunning(DataBand2,sp_invConsumos_Inf.costototal)}";
            e.StoreToPrinted = true;
        }
        public string Text71_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return Text71.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text71_Sum.GetValue(), typeof(decimal), true)));
        }
        /// <summary>
        /// Style condition that applies only when Documento is anything other than 1. The component
        /// then gets a transparent fill and no borders, and is disabled so it does not render.
        /// </summary>
        private void Consumos_y_Devoluciones_Conditions(object sender, System.EventArgs e)
        {
            if ((Documento != 1))
            {
                ((IStiBrush)(sender)).Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(Color.Transparent);
                ((IStiBorder)(sender)).Border = (Stimulsoft.Base.Drawing.StiBorder)((IStiBorder)(sender)).Border.Clone();
                ((IStiBorder)(sender)).Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None;
                ((StiComponent)(sender)).Enabled = false;
            }
        }
        /// <summary>
        /// Subtitle taken from the subtitulo variable.
        /// </summary>
        public void Text14__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender, subtitulo, true);
        }
        public void Text25__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Builds one line from the two warehouse-code variables, e.g. codes 10 and 20 give
            // "BODEGA INICIAL: 10    HASTA: 20".
            e.Value = Text25.TextFormat.Format(CheckExcelValue(sender, "BODEGA INICIAL: " + codigobodegainicial + "    HASTA: " + codigobodegafinal));
        }
        public void Text55__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "INFORME DE CONSUMOS";
        }
        public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Two-line company block. The first line is nombre_fantasia; the second is rutemp and
            // digemp joined by " - ".
            e.Value = ToString(sender, sp_Registro_Sel.nombre_fantasia, true) + "\r\n" + ToString(sender, sp_Registro_Sel.rutemp, true) + " - " + ToString(sender, sp_Registro_Sel.digemp, true);
        }
        public void Text154__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The total page count is known only after the whole report is rendered, so the text
            // is deferred. Text154_GetValue_End builds the real string from PageNumber and
            // TotalPageCount.
            e.Value = "#%#Página {PageNumber} de {TotalPageCount}";
            e.StoreToPrinted = true;
        }
        /// <summary>
        /// Produces for example "Página 3 de 12" for the third page of twelve.
        /// </summary>
        public string Text154_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return Text154.TextFormat.Format(CheckExcelValue(sender, "Página " + PageNumber + " de " + TotalPageCount));
        }
        public void Text5__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Emission time printed next to the "Emitido el" label from Text155.
            e.Value = Text5.TextFormat.Format(CheckExcelValue(sender, Time));
        }
        public void Text155__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text155.TextFormat.Format(CheckExcelValue(sender, "Emitido el"));
        }
        /// <summary>
        /// Group condition for GroupHeaderBand3. A new group starts whenever codcen changes between
        /// consecutive rows, so the rows are expected to arrive ordered by codcen.
        /// </summary>
        public void GroupHeaderBand3__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = sp_invConsumos_Inf.codcen;
        }
        public void Text16__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Heading for the codcen group, for example "05 - Ventas" from codcen and descripcion.
            e.Value = ToString(sender, sp_invConsumos_Inf.codcen, true) + " - " + ToString(sender, sp_invConsumos_Inf.descripcion, true);
        }
        public void Text17__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Unidad de Negocio:";
        }
        /// <summary>
        /// Group condition for GroupHeaderBand1. A new group starts whenever item changes between
        /// consecutive rows.
        /// </summary>
        public void GroupHeaderBand1__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = sp_invConsumos_Inf.item;
        }
        public void Text4__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender, sp_invConsumos_Inf.nombre_item, true);
        }
        public void Text15__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender, sp_invConsumos_Inf.item, true);
        }
        public void Text18__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Item:";
        }
        public void Text38__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Fixed column captions for the document, article and value blocks. Some captions end
            // in "\r\n", which adds an empty second line inside the cell.
            e.Value = "Fecha Emisión";
        }
        public void Text39__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "N° \r\n";
        }
        public void Text40__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Codigo";
        }
        public void Text41__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Consumo";
        }
        public void Text42__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Saldo\r\n";
        }
        public void Text43__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Descripcón";
        }
        public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "DOCUMENTO\r\n";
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
            e.Value = "U/M";
        }
        public void Text23__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Devolucion";
        }
        public void Text26__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Costo";
        }
        public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Costo Total\r\n";
        }
        public void Datasp_invTrazaOC_PE_numOC__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // The tag joins the constant 1, coddoc and numinv with " @ ", e.g. "1 @ 2 @ 4571".
            // Passing false as the last ToString argument differs from the true used for the
            // displayed values.
            e.Value = "1 @ " + ToString(sender, sp_invConsumos_Inf.coddoc, false) + " @ " + ToString(sender, sp_invConsumos_Inf.numinv, false);
        }
        public void Datasp_invTrazaOC_PE_numOC__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender, sp_invConsumos_Inf.numinv, true);
        }
        /// <summary>
        /// Tooltip shown over the document-number cell whose tag is built above.
        /// </summary>
        public void Datasp_invTrazaOC_PE_numOC__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            e.Value = "Doble Click Abrir Documento";
        }
        public void Datasp_invTrazaOC_PE_fecdoc__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Document date, formatted with the component's TextFormat.
            e.Value = Datasp_invTrazaOC_PE_fecdoc.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.fecdoc));
        }
        public void Datasp_invTrazaOC_PE_codbus__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender, sp_invConsumos_Inf.codbus, true);
        }
        public void Datasp_invTrazaOC_PE_nomart__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender, sp_invConsumos_Inf.nomart, true);
        }
        /// <summary>
        /// For every row whose coddoc converts to a decimal other than 2, this resets the cell to a
        /// plain style. The style is black Arial 8 text on a transparent fill with no border, and
        /// the cell stays enabled.
        /// </summary>
        private void Datasp_invTrazaOC_PE_cantidad_Conditions(object sender, System.EventArgs e)
        {
            if (((decimal)ChangeType(sp_invConsumos_Inf.coddoc, typeof(decimal), true) != 2))
            {
                ((IStiTextBrush)(sender)).TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black);
                ((IStiBrush)(sender)).Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(Color.Transparent);
                // ApplyFont with StiConditionPermissions.All lets the condition replace every font
                // attribute, not only some of them.
                StiConditionHelper.ApplyFont(sender, new Font("Arial", 8F), StiConditionPermissions.All);
                ((IStiBorder)(sender)).Border = (Stimulsoft.Base.Drawing.StiBorder)((IStiBorder)(sender)).Border.Clone();
                ((IStiBorder)(sender)).Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None;
                ((StiComponent)(sender)).Enabled = true;
            }
        }
        /// <summary>
        /// Paired with the style condition above and uses the same coddoc test. For any coddoc
        /// other than 2 the text becomes 0, so this column shows a real quantity only on coddoc 2
        /// rows. Example: a row with coddoc 4 and cantidad 7 prints 0 here.
        /// </summary>
        private void Datasp_invTrazaOC_PE_cantidad_ConditionsTextValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            string textValue = (string)e.Value;
            string tagValue = ((StiComponent)sender).TagValue;
            string toolTipValue = ((StiComponent)sender).ToolTipValue;
            string hyperlinkValue = ((StiComponent)sender).HyperlinkValue;
            if (((decimal)ChangeType(sp_invConsumos_Inf.coddoc, typeof(decimal), true) != 2))
            {
                ((StiSimpleText)((StiText)sender)).TextValue = ToString(sender, 0, true);
            }
        }
        public void Datasp_invTrazaOC_PE_cantidad__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Raw cantidad before any condition rewrites it.
            e.Value = Datasp_invTrazaOC_PE_cantidad.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.cantidad));
        }
        public void Text21__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = ToString(sender, sp_invConsumos_Inf.nomuni, true);
        }
        /// <summary>
        /// Mirror of the quantity-column condition, but keyed on coddoc 4. Rows with any other
        /// coddoc get the plain black Arial 8 style with no fill or border.
        /// </summary>
        private void Text3_Conditions(object sender, System.EventArgs e)
        {
            if (((decimal)ChangeType(sp_invConsumos_Inf.coddoc, typeof(decimal), true) != 4))
            {
                ((IStiTextBrush)(sender)).TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black);
                ((IStiBrush)(sender)).Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(Color.Transparent);
                StiConditionHelper.ApplyFont(sender, new Font("Arial", 8F), StiConditionPermissions.All);
                ((IStiBorder)(sender)).Border = (Stimulsoft.Base.Drawing.StiBorder)((IStiBorder)(sender)).Border.Clone();
                ((IStiBorder)(sender)).Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None;
                ((StiComponent)(sender)).Enabled = true;
            }
        }
        /// <summary>
        /// For any coddoc other than 4, the text becomes 0, so Text3 carries quantities only for
        /// coddoc 4 rows. Together with the other column, each row shows its cantidad in at most
        /// one of the two.
        /// </summary>
        private void Text3_ConditionsTextValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            string textValue = (string)e.Value;
            string tagValue = ((StiComponent)sender).TagValue;
            string toolTipValue = ((StiComponent)sender).ToolTipValue;
            string hyperlinkValue = ((StiComponent)sender).HyperlinkValue;
            if (((decimal)ChangeType(sp_invConsumos_Inf.coddoc, typeof(decimal), true) != 4))
            {
                ((StiSimpleText)((StiText)sender)).TextValue = ToString(sender, 0, true);
            }
        }
        public void Text3__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text3.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.cantidad));
        }
        public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Signed quantity. coddoc 2 keeps the sign and any other coddoc is negated. Example:
            // cantidad 5 prints 5 for coddoc 2 and -5 for coddoc 4.
            e.Value = Text2.TextFormat.Format(CheckExcelValue(sender, IIF(sp_invConsumos_Inf.coddoc == 2, sp_invConsumos_Inf.cantidad, sp_invConsumos_Inf.cantidad * (-1))));
        }
        public void Text27__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text27.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.costo));
        }
        public void Text28__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text28.TextFormat.Format(CheckExcelValue(sender, sp_invConsumos_Inf.costototal));
        }
        /// <summary>
        /// Adds each Datasp_invTrazaOC_PE row to the same pasocantidad field used by
        /// DataBand2_BeforePrint.
        /// </summary>
        public void Datasp_invTrazaOC_PE_BeforePrint(object sender, System.EventArgs e)
        {
            pasocantidad = pasocantidad + sp_invConsumos_Inf.cantidad; 
        }
        public void Text30__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Item-group total of cantidad over coddoc 2 rows only. Text31 below is the coddoc 4
            // counterpart.
            e.Value = "#%#{SumIf(GroupHeaderBand1,sp_invConsumos_Inf.cantidad,sp_invConsumos_Inf.coddoc == 2)}";
            e.StoreToPrinted = true;
        }
        public string Text30_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // The aggregate was reset in GroupHeaderBand1__BeginRender, so the value covers only
            // the current item group.
            return Text30.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text30_Sum.GetValue(), typeof(decimal), true)));
        }
        public void Text31__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{SumIf(GroupHeaderBand1,sp_invConsumos_Inf.cantidad,sp_invConsumos_Inf.coddoc == 4)}";
            e.StoreToPrinted = true;
        }
        public string Text31_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return Text31.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text31_Sum.GetValue(), typeof(decimal), true)));
        }
        public void Text32__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Item-group balance: the coddoc 2 sum minus the coddoc 4 sum. It uses two separate
            // aggregates, Text32_Sum1 and Text32_Sum2.
            e.Value = "#%#{SumIf(GroupHeaderBand1,sp_invConsumos_Inf.cantidad,sp_invConsumos_Inf.coddoc == 2) - SumIf(GroupHeaderBand1,sp_invConsumos_Inf.cantidad,sp_invConsumos_Inf.coddoc == 4)}\r\n";
            e.StoreToPrinted = true;
        }
        public string Text32_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Subtraction happens first, then "\r\n" is appended, so the value passed on is text.
            // Example: sums 10 and 3 give "7\r\n".
            return Text32.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text32_Sum1.GetValue(), typeof(decimal), true) - (decimal)ChangeType(Text32_Sum2.GetValue(), typeof(decimal), true) + "\r\n"));
        }
        public void Text33__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TOTAL ITEM";
        }
        public void Text50__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Item-group sum of costototal across all rows, whatever their coddoc.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_invConsumos_Inf.costototal)}";
            e.StoreToPrinted = true;
        }
        public string Text50_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return Text50.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text50_Sum.GetValue(), typeof(decimal), true)));
        }
        public void Text44__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Label for the codcen-group totals that follow.
            e.Value = Text44.TextFormat.Format(CheckExcelValue(sender, "TOTAL UNIDAD DE NEGOCIO"));
        }
        public void Text36__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // codcen-group sum of cantidad for coddoc 4 rows. Text35 gives the coddoc 2 sum over
            // the same group.
            e.Value = "#%#{SumIf(GroupHeaderBand3,sp_invConsumos_Inf.cantidad,sp_invConsumos_Inf.coddoc == 4)}";
            e.StoreToPrinted = true;
        }
        public string Text36_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return Text36.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text36_Sum.GetValue(), typeof(decimal), true)));
        }
        public void Text37__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // This Sum names no band. Each row contributes cantidad for coddoc 2 and -cantidad
            // otherwise, e.g. rows of 10 (coddoc 2) and 3 (coddoc 4) total 7.
            // GroupHeaderBand3__BeginRender resets Text37_Sum.
            e.Value = "#%#{Sum(IIF(sp_invConsumos_Inf.coddoc ==2,sp_invConsumos_Inf.cantidad ,sp_invConsumos_Inf.cantidad * -1))}";
            e.StoreToPrinted = true;
        }
        public string Text37_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return Text37.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text37_Sum.GetValue(), typeof(decimal), true)));
        }
        public void Text35__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{SumIf(GroupHeaderBand3,sp_invConsumos_Inf.cantidad,sp_invConsumos_Inf.coddoc == 2)}";
            e.StoreToPrinted = true;
        }
        public string Text35_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return Text35.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text35_Sum.GetValue(), typeof(decimal), true)));
        }
        public void Text51__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // codcen-group sum of costototal.
            e.Value = "#%#{Sum(GroupHeaderBand3,sp_invConsumos_Inf.costototal)}";
            e.StoreToPrinted = true;
        }
        public string Text51_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return Text51.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text51_Sum.GetValue(), typeof(decimal), true)));
        }
        public void Text48__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TOTAL INFORME\r\n";
        }
        public void Text45__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Report-level total of coddoc 2 quantities, kept as a running sum over
            // Datasp_invTrazaOC_PE. Text46 does the same for coddoc 4.
            e.Value = "#%#{SumIfRunning(Datasp_invTrazaOC_PE,sp_invConsumos_Inf.cantidad,sp_invConsumos_Inf.coddoc == 2)}";
            e.StoreToPrinted = true;
        }
        public string Text45_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return Text45.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text45_Sum.GetValue(), typeof(decimal), true)));
        }
        public void Text46__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#%#{SumIfRunning(Datasp_invTrazaOC_PE,sp_invConsumos_Inf.cantidad,sp_invConsumos_Inf.coddoc == 4)}";
            e.StoreToPrinted = true;
        }
        public string Text46_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return Text46.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text46_Sum.GetValue(), typeof(decimal), true)));
        }
        public void Text47__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Report-level balance built like Text32: coddoc 2 sum minus coddoc 4 sum over
            // Datasp_invTrazaOC_PE, using two aggregates.
            e.Value = "#%#{SumIf(Datasp_invTrazaOC_PE,sp_invConsumos_Inf.cantidad,sp_invConsumos_Inf.coddoc == 2) - SumIf(Datasp_invTrazaOC_PE,sp_invConsumos_Inf.cantidad,sp_invConsumos_Inf.coddoc == 4)}\r\n";
            e.StoreToPrinted = true;
        }
        public string Text47_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Same computation as Text32_GetValue_End, using Text47_Sum1 and Text47_Sum2. It also
            // yields text with a trailing line break.
            return Text47.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text47_Sum1.GetValue(), typeof(decimal), true) - (decimal)ChangeType(Text47_Sum2.GetValue(), typeof(decimal), true) + "\r\n"));
        }
        public void Text52__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Report-level sum of costototal over Datasp_invTrazaOC_PE.
            e.Value = "#%#{Sum(Datasp_invTrazaOC_PE,sp_invConsumos_Inf.costototal)}";
            e.StoreToPrinted = true;
        }
        public string Text52_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return Text52.TextFormat.Format(CheckExcelValue(sender, (decimal)ChangeType(Text52_Sum.GetValue(), typeof(decimal), true)));
        }
        /// <summary>
        /// Each BeginRender handler below runs when its band starts rendering. It calls Init on
        /// every aggregate the band owns and clears the matching text. Without this, totals from an
        /// earlier group or pass would carry into the new one.
        /// </summary>
        public void DataBand3__BeginRender(object sender, System.EventArgs e)
        {
            Text151_Sum.Init();
            Text151.TextValue = "";
            Text152_Sum.Init();
            Text152.TextValue = "";
        }
        /// <summary>
        /// Resets the two running totals that DataBand2 feeds, Text65 and Text71.
        /// </summary>
        public void DataBand2__BeginRender(object sender, System.EventArgs e)
        {
            Text65_Sum.Init();
            Text65.TextValue = "";
            Text71_Sum.Init();
            Text71.TextValue = "";
        }
        /// <summary>
        /// Runs at the start of every item group, so the item totals restart at zero for each new
        /// item value.
        /// </summary>
        public void GroupHeaderBand1__BeginRender(object sender, System.EventArgs e)
        {
            Text30_Sum.Init();
            Text30.TextValue = "";
            Text31_Sum.Init();
            Text31.TextValue = "";
            // Text32 has two aggregates, and both must be initialised. Otherwise one side of the
            // difference would keep values from the previous group.
            Text32_Sum1.Init();
            Text32.TextValue = "";
            Text32_Sum2.Init();
            Text32.TextValue = "";
            Text50_Sum.Init();
            Text50.TextValue = "";
        }
        /// <summary>
        /// Runs at the start of every codcen group and restarts Text35, Text36, Text37 and Text51.
        /// </summary>
        public void GroupHeaderBand3__BeginRender(object sender, System.EventArgs e)
        {
            Text36_Sum.Init();
            Text36.TextValue = "";
            Text37_Sum.Init();
            Text37.TextValue = "";
            Text35_Sum.Init();
            Text35.TextValue = "";
            Text51_Sum.Init();
            Text51.TextValue = "";
        }
        /// <summary>
        /// Resets the report-level totals owned by Datasp_invTrazaOC_PE before its rows render.
        /// </summary>
        public void Datasp_invTrazaOC_PE__BeginRender(object sender, System.EventArgs e)
        {
            Text45_Sum.Init();
            Text45.TextValue = "";
            Text46_Sum.Init();
            Text46.TextValue = "";
            // As with Text32, both halves of the Text47 difference are initialised together.
            Text47_Sum1.Init();
            Text47.TextValue = "";
            Text47_Sum2.Init();
            Text47.TextValue = "";
            Text52_Sum.Init();
            Text52.TextValue = "";
        }
    }
}
