/*
 * Finishes building a Stimulsoft report in code: it completes the remaining styles, attaches every
 * band, panel and text box to its page and direct container, and subscribes render events. It then
 * registers aggregate totals and refills the page, style and data dictionary collections. Layout
 * is set in two passes. First each component gets its Page and Parent. Then each container's
 * Components list is cleared and refilled from the innermost containers outward, and that order
 * fixes the band structure. Component fields used here must already exist; only StyleHeader2
 * through StyleCrossTab are constructed in this method.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Printing;
using System.ComponentModel;

using Stimulsoft.Base.Drawing;
using Stimulsoft.Base.Localization;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Dictionary;

namespace StiReports
{
    public partial class Entregas_por_Solicitud : Stimulsoft.Report.StiReport
    {
        /// <summary>
        /// Returns nothing and works only by assigning properties, subscribing handlers and filling
        /// collections. Component and style collections are cleared before they are refilled.
        /// Dictionary columns, data sources, the database entry and all event subscriptions are
        /// only appended, so a second call on the same instance would register those appended items
        /// a second time.
        /// </summary>
        public void InitializeComponent4()
        {
            //
            // StyleHeader1
            //
            this.StyleHeader1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            // StyleHeader1 is configured here but not constructed, unlike the styles that follow,
            // so the field must already hold an object or this line throws NullReferenceException.
            // The border lists no sides, width 1 and a solid pen. Its fifth argument, the
            // drop-shadow flag, is false, so the shadow size 4 and black shadow brush have no
            // visible effect; every style below repeats this pattern.
            this.StyleHeader1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            // A transparent brush gives styled components no background fill, so whatever lies
            // behind them stays visible.
            this.StyleHeader1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            // At 19 points regular, this is the largest font among the styles set up here; every
            // other style uses 12 or 9 points.
            this.StyleHeader1.Font = new System.Drawing.Font("Arial", 19F);
            // A null Image leaves the style without a background picture.
            this.StyleHeader1.Image = null;
            // Color.FromArgb takes alpha first, so the leading 255 makes the text fully opaque.
            // The same four components recur in the header borders and in the text of the header
            // styles and StyleFooter2, so changing that color means editing every occurrence.
            this.StyleHeader1.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            //
            // StyleHeader2
            //
            this.StyleHeader2 = new Stimulsoft.Report.StiStyle();
            // With AllowUseBorderSides false, applying this style leaves a component's own choice
            // of border sides in place, so the None sides in the border below do not strip borders
            // from components.
            this.StyleHeader2.AllowUseBorderSides = false;
            this.StyleHeader2.Description = "";
            // Centering both horizontally and vertically puts the text of any component using this
            // style in the middle of its box.
            this.StyleHeader2.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            // Components pick a style by this Name string, not by the field name, so a lookup must
            // use Header2 rather than StyleHeader2.
            this.StyleHeader2.Name = "Header2";
            this.StyleHeader2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.StyleHeader2.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.StyleHeader2.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            // Twelve-point bold Arial, the same font as StyleFooter2. The two styles differ in
            // horizontal alignment: this one centers, StyleFooter2 aligns right.
            this.StyleHeader2.Font = new System.Drawing.Font("Arial", 12F, System.Drawing.FontStyle.Bold);
            this.StyleHeader2.Image = null;
            this.StyleHeader2.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            //
            // StyleHeader3
            //
            this.StyleHeader3 = new Stimulsoft.Report.StiStyle();
            // Of the styles configured here, only StyleHeader3 sets AllowUseHorAlignment and
            // AllowUseVertAlignment explicitly. Both are true, so its centered alignments are
            // carried onto styled components.
            this.StyleHeader3.AllowUseBorderSides = false;
            this.StyleHeader3.AllowUseHorAlignment = true;
            this.StyleHeader3.AllowUseVertAlignment = true;
            this.StyleHeader3.Description = "";
            this.StyleHeader3.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.StyleHeader3.Name = "Header3";
            this.StyleHeader3.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            // The border lists all four sides. Because AllowUseBorderSides is false above, those
            // sides are not pushed onto components that use the style; only the border settings
            // that remain allowed can reach them.
            this.StyleHeader3.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            // An opaque fill is what sets StyleHeader3 apart from StyleHeader4, whose brush is
            // transparent. StyleCrossTab reuses these same four color components for its Color.
            this.StyleHeader3.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.StyleHeader3.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.StyleHeader3.Image = null;
            this.StyleHeader3.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            //
            // StyleHeader4
            //
            this.StyleHeader4 = new Stimulsoft.Report.StiStyle();
            // StyleHeader4 repeats StyleHeader3's border, font, text color and centering. It
            // differs in its transparent brush and in leaving the two alignment-use flags at their
            // defaults.
            this.StyleHeader4.AllowUseBorderSides = false;
            this.StyleHeader4.Description = "";
            this.StyleHeader4.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.StyleHeader4.Name = "Header4";
            this.StyleHeader4.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.StyleHeader4.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.StyleHeader4.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.StyleHeader4.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.StyleHeader4.Image = null;
            this.StyleHeader4.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            //
            // StyleData1
            //
            this.StyleData1 = new Stimulsoft.Report.StiStyle();
            this.StyleData1.AllowUseBorderSides = false;
            this.StyleData1.Description = "";
            this.StyleData1.Name = "Data1";
            // Only vertical alignment is set, so horizontal placement under Data1 stays at the
            // StiStyle default instead of being centered as in the header styles.
            this.StyleData1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.StyleData1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.StyleData1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.StyleData1.Font = new System.Drawing.Font("Arial", 9F);
            this.StyleData1.Image = null;
            // Body text uses a second opaque color, 102, 77, 38 after the alpha, which is shared
            // with StyleData3 and StyleFooter1. The header styles use the 193, 152, 89 set
            // instead.
            this.StyleData1.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(102)), ((System.Byte)(77)), ((System.Byte)(38))));
            //
            // StyleData2
            //
            this.StyleData2 = new Stimulsoft.Report.StiStyle();
            // StyleData2 switches off border formatting, border sides, font, text brush and text
            // options together. Applying it therefore leaves those parts of a component untouched,
            // and the Border, Font and TextBrush values set below are stored on the style without
            // being pushed onto components.
            this.StyleData2.AllowUseBorderFormatting = false;
            this.StyleData2.AllowUseBorderSides = false;
            this.StyleData2.AllowUseFont = false;
            this.StyleData2.AllowUseTextBrush = false;
            this.StyleData2.AllowUseTextOptions = false;
            this.StyleData2.Description = "";
            this.StyleData2.Name = "Data2";
            // This is the only border in these styles built with Color.Black instead of the header
            // color. Border formatting is disabled for this style above, so the value does not
            // reach components.
            this.StyleData2.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            // StyleData2 and StyleData3 share this opaque background, 240, 237, 232 after the 255
            // alpha. The brush is one of the few parts StyleData2 still lets through to
            // components.
            this.StyleData2.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(240)), ((System.Byte)(237)), ((System.Byte)(232))));
            this.StyleData2.Font = new System.Drawing.Font("Arial", 9F);
            this.StyleData2.Image = null;
            this.StyleData2.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            //
            // StyleData3
            //
            this.StyleData3 = new Stimulsoft.Report.StiStyle();
            // StyleData3 combines StyleData1's vertical centering and text color with StyleData2's
            // background. Unlike StyleData2, it does not switch off font or text-brush use, so its
            // 9-point Arial and text color do reach styled components.
            this.StyleData3.AllowUseBorderSides = false;
            this.StyleData3.Description = "";
            this.StyleData3.Name = "Data3";
            this.StyleData3.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.StyleData3.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.StyleData3.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(240)), ((System.Byte)(237)), ((System.Byte)(232))));
            this.StyleData3.Font = new System.Drawing.Font("Arial", 9F);
            this.StyleData3.Image = null;
            this.StyleData3.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(102)), ((System.Byte)(77)), ((System.Byte)(38))));
            //
            // StyleFooter1
            //
            this.StyleFooter1 = new Stimulsoft.Report.StiStyle();
            this.StyleFooter1.AllowUseBorderSides = false;
            this.StyleFooter1.Description = "";
            this.StyleFooter1.Name = "Footer1";
            this.StyleFooter1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            // Top is the only side listed. With AllowUseBorderSides false just above, the style
            // still does not force that top line onto components; a footer component shows a top
            // line only if its own border sides include it.
            this.StyleFooter1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Top, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.StyleFooter1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.StyleFooter1.Font = new System.Drawing.Font("Arial", 9F);
            this.StyleFooter1.Image = null;
            this.StyleFooter1.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(102)), ((System.Byte)(77)), ((System.Byte)(38))));
            //
            // StyleFooter2
            //
            this.StyleFooter2 = new Stimulsoft.Report.StiStyle();
            this.StyleFooter2.AllowUseBorderSides = false;
            this.StyleFooter2.Description = "";
            // Right alignment is unique to StyleFooter2 among these styles. StyleFooter1 sets only
            // vertical centering and leaves horizontal placement at the default.
            this.StyleFooter2.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.StyleFooter2.Name = "Footer2";
            this.StyleFooter2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.StyleFooter2.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.StyleFooter2.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            // Bold 12-point text with the header text color, so this footer style looks like
            // StyleHeader2 except for its right alignment.
            this.StyleFooter2.Font = new System.Drawing.Font("Arial", 12F, System.Drawing.FontStyle.Bold);
            this.StyleFooter2.Image = null;
            this.StyleFooter2.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            //
            // StyleCrossTab
            //
            this.StyleCrossTab = new Stimulsoft.Report.StiCrossTabStyle();
            // The cross-tab style is given only a single Color here, with no separate brush, font
            // or border. The value equals StyleHeader3's background.
            this.StyleCrossTab.Color = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221)));
            this.StyleCrossTab.Description = "";
            this.StyleCrossTab.Name = "CrossTab";
            //
            // Entregas_por_Solicitud
            //
            this.PrinterSettings = this.Entregas_por_Solicitud_PrinterSettings;
            //
            // Informe_Consumo
            //
            this.Informe_Consumo.Report = this;
            // The line above binds the first page back to this report instance, and this line
            // gives it a watermark object, which must already exist. The page's Components list is
            // filled further down, only after every child has its Page and Parent.
            this.Informe_Consumo.Watermark = this.Informe_Consumo_Watermark;
            //
            // PageHeaderBand4
            //
            this.PageHeaderBand4.Page = this.Informe_Consumo;
            // A band that sits directly on the page gets the page as both Page and Parent. Nested
            // children keep Page pointing at the page, while Parent names their direct container.
            this.PageHeaderBand4.Parent = this.Informe_Consumo;
            //
            // Text107
            //
            this.Text107.Page = this.Informe_Consumo;
            // Text107 sits directly in the page header band. It is listed first in that band's
            // Components below, ahead of Text108, Panel3 and Text109.
            this.Text107.Parent = this.PageHeaderBand4;
            //
            // Text108
            //
            this.Text108.Page = this.Informe_Consumo;
            this.Text108.Parent = this.PageHeaderBand4;
            //
            // Panel3
            //
            this.Panel3.Page = this.Informe_Consumo;
            // Panel3 is a container inside the page header band. Its Parent here and its
            // membership in PageHeaderBand4.Components below describe the same nesting, so moving
            // it means editing both places.
            this.Panel3.Parent = this.PageHeaderBand4;
            //
            // Text117
            //
            this.Text117.Page = this.Informe_Consumo;
            // Text117 through Text119 sit two levels down, with Panel3 as Parent but the page as
            // Page. They are added to Panel3.Components before Panel3 itself joins the band.
            this.Text117.Parent = this.Panel3;
            //
            // Text118
            //
            this.Text118.Page = this.Informe_Consumo;
            this.Text118.Parent = this.Panel3;
            //
            // Text119
            //
            this.Text119.Page = this.Informe_Consumo;
            this.Text119.Parent = this.Panel3;
            //
            // Text109
            //
            this.Text109.Page = this.Informe_Consumo;
            // Text109 comes after Panel3 in the band's list below, which places it after the panel
            // in the band's component order.
            this.Text109.Parent = this.PageHeaderBand4;
            //
            // PageFooterBand4
            //
            this.PageFooterBand4.Page = this.Informe_Consumo;
            // The page footer band sits directly on the page; its four text boxes follow with this
            // band as Parent.
            this.PageFooterBand4.Parent = this.Informe_Consumo;
            //
            // Text120
            //
            this.Text120.Page = this.Informe_Consumo;
            // Text120, Text121, Text20 and Text24 form the page footer in that listed order, even
            // though the numbers are not in sequence.
            this.Text120.Parent = this.PageFooterBand4;
            //
            // Text121
            //
            this.Text121.Page = this.Informe_Consumo;
            this.Text121.Parent = this.PageFooterBand4;
            //
            // Text20
            //
            this.Text20.Page = this.Informe_Consumo;
            this.Text20.Parent = this.PageFooterBand4;
            //
            // Text24
            //
            this.Text24.Page = this.Informe_Consumo;
            this.Text24.Parent = this.PageFooterBand4;
            //
            // Text102
            //
            this.Text102.Page = this.Informe_Consumo;
            // Text102 is placed on the page itself, not inside any band. It is the only component
            // of that kind on the three pages set up in this method.
            this.Text102.Parent = this.Informe_Consumo;
            //
            // HeaderBand4
            //
            this.HeaderBand4.Page = this.Informe_Consumo;
            // HeaderBand4 is the band holding the largest set of text boxes on this page, fourteen
            // in all, listed below from Text122 through Text138.
            this.HeaderBand4.Parent = this.Informe_Consumo;
            //
            // Text122
            //
            this.Text122.Page = this.Informe_Consumo;
            // Text122 comes first, followed by Text126 onward. The numbering skips Text123 to
            // Text125, and Text124 and Text125 belong to the second page's Panel2.
            this.Text122.Parent = this.HeaderBand4;
            //
            // Text126
            //
            this.Text126.Page = this.Informe_Consumo;
            this.Text126.Parent = this.HeaderBand4;
            //
            // Text127
            //
            this.Text127.Page = this.Informe_Consumo;
            this.Text127.Parent = this.HeaderBand4;
            //
            // Text128
            //
            this.Text128.Page = this.Informe_Consumo;
            this.Text128.Parent = this.HeaderBand4;
            //
            // Text129
            //
            this.Text129.Page = this.Informe_Consumo;
            this.Text129.Parent = this.HeaderBand4;
            //
            // Text130
            //
            this.Text130.Page = this.Informe_Consumo;
            this.Text130.Parent = this.HeaderBand4;
            //
            // Text131
            //
            this.Text131.Page = this.Informe_Consumo;
            this.Text131.Parent = this.HeaderBand4;
            //
            // Text132
            //
            this.Text132.Page = this.Informe_Consumo;
            this.Text132.Parent = this.HeaderBand4;
            //
            // Text133
            //
            this.Text133.Page = this.Informe_Consumo;
            this.Text133.Parent = this.HeaderBand4;
            //
            // Text134
            //
            this.Text134.Page = this.Informe_Consumo;
            this.Text134.Parent = this.HeaderBand4;
            //
            // Text135
            //
            this.Text135.Page = this.Informe_Consumo;
            this.Text135.Parent = this.HeaderBand4;
            //
            // Text136
            //
            this.Text136.Page = this.Informe_Consumo;
            this.Text136.Parent = this.HeaderBand4;
            //
            // Text137
            //
            this.Text137.Page = this.Informe_Consumo;
            this.Text137.Parent = this.HeaderBand4;
            //
            // Text138
            //
            this.Text138.Page = this.Informe_Consumo;
            this.Text138.Parent = this.HeaderBand4;
            //
            // GroupHeaderBand5
            //
            this.GroupHeaderBand5.Page = this.Informe_Consumo;
            // GroupHeaderBand5 and its partner GroupFooterBand5 receive no child components in
            // this method. Only their Page and Parent are set, and their position around DataBand3
            // comes from the page list below.
            this.GroupHeaderBand5.Parent = this.Informe_Consumo;
            //
            // DataBand3
            //
            this.DataBand3.Page = this.Informe_Consumo;
            // DataBand3 is the band whose BeginRender, Rendering and EndRender events are wired
            // near the end. Its eleven text boxes follow.
            this.DataBand3.Parent = this.Informe_Consumo;
            //
            // Text139
            //
            this.Text139.Page = this.Informe_Consumo;
            this.Text139.Parent = this.DataBand3;
            //
            // Text140
            //
            this.Text140.Page = this.Informe_Consumo;
            this.Text140.Parent = this.DataBand3;
            //
            // Text141
            //
            this.Text141.Interaction = this.Text141_Interaction;
            // The Interaction object assigned on the line above must already exist. Text141 is one
            // of four text boxes given one, together with Text105, Datasp_invTrazaOC_PE_numOC and
            // Datasp_invTrazaOC_PE_codbus.
            this.Text141.Page = this.Informe_Consumo;
            this.Text141.Parent = this.DataBand3;
            //
            // Text142
            //
            this.Text142.Page = this.Informe_Consumo;
            this.Text142.Parent = this.DataBand3;
            //
            // Text143
            //
            this.Text143.Page = this.Informe_Consumo;
            this.Text143.Parent = this.DataBand3;
            //
            // Text144
            //
            this.Text144.Page = this.Informe_Consumo;
            this.Text144.Parent = this.DataBand3;
            //
            // Text145
            //
            this.Text145.Page = this.Informe_Consumo;
            this.Text145.Parent = this.DataBand3;
            //
            // Text146
            //
            this.Text146.Page = this.Informe_Consumo;
            this.Text146.Parent = this.DataBand3;
            //
            // Text147
            //
            this.Text147.Page = this.Informe_Consumo;
            this.Text147.Parent = this.DataBand3;
            //
            // Text148
            //
            this.Text148.Page = this.Informe_Consumo;
            this.Text148.Parent = this.DataBand3;
            //
            // Text149
            //
            this.Text149.Page = this.Informe_Consumo;
            // Text149 is the last of DataBand3's eleven children, from Text139 through Text149 in
            // unbroken sequence.
            this.Text149.Parent = this.DataBand3;
            //
            // GroupFooterBand5
            //
            this.GroupFooterBand5.Page = this.Informe_Consumo;
            // Like GroupHeaderBand5, this group footer gets only Page and Parent, and no children.
            this.GroupFooterBand5.Parent = this.Informe_Consumo;
            //
            // FooterBand4
            //
            this.FooterBand4.Page = this.Informe_Consumo;
            // FooterBand4 holds the totals for the first page. Two of its three texts have entries
            // in AggregateFunctions.
            this.FooterBand4.Parent = this.Informe_Consumo;
            //
            // Text150
            //
            this.Text150.Page = this.Informe_Consumo;
            // Text150 is the only child of FooterBand4 without an aggregate entry; Text151 and
            // Text152 each own one sum.
            this.Text150.Parent = this.FooterBand4;
            //
            // Text151
            //
            this.Text151.Page = this.Informe_Consumo;
            this.Text151.Parent = this.FooterBand4;
            //
            // Text152
            //
            this.Text152.Page = this.Informe_Consumo;
            this.Text152.Parent = this.FooterBand4;
            //
            // Informe_Consumo_2
            //
            this.Informe_Consumo_2.Report = this;
            // Informe_Consumo_2 repeats the first page's shape: a page header with a three-text
            // panel, a four-text page footer, a header band, an empty group header and footer
            // pair, a data band with one interactive text, and a three-text footer band. It has no
            // loose text like Text102, one fewer header text and one fewer data text.
            this.Informe_Consumo_2.Watermark = this.Informe_Consumo_2_Watermark;
            //
            // PageHeaderBand3
            //
            this.PageHeaderBand3.Page = this.Informe_Consumo_2;
            // As on the first page, the page header band sits directly on its page. Panel2 and the
            // loose texts below hang from it.
            this.PageHeaderBand3.Parent = this.Informe_Consumo_2;
            //
            // Text29
            //
            this.Text29.Page = this.Informe_Consumo_2;
            this.Text29.Parent = this.PageHeaderBand3;
            //
            // Text34
            //
            this.Text34.Page = this.Informe_Consumo_2;
            this.Text34.Parent = this.PageHeaderBand3;
            //
            // Panel2
            //
            this.Panel2.Page = this.Informe_Consumo_2;
            // Panel2 plays the role Panel3 plays on the first page. It is filled with Text124,
            // Text125 and Text91 before it is added to PageHeaderBand3.
            this.Panel2.Parent = this.PageHeaderBand3;
            //
            // Text124
            //
            this.Text124.Page = this.Informe_Consumo_2;
            // Text124, Text125 and Text91 take Panel2 as Parent but keep Informe_Consumo_2 as
            // Page, mirroring Text117 to Text119.
            this.Text124.Parent = this.Panel2;
            //
            // Text125
            //
            this.Text125.Page = this.Informe_Consumo_2;
            this.Text125.Parent = this.Panel2;
            //
            // Text91
            //
            this.Text91.Page = this.Informe_Consumo_2;
            this.Text91.Parent = this.Panel2;
            //
            // Text49
            //
            this.Text49.Page = this.Informe_Consumo_2;
            // Text49 follows Panel2 in the band's component order, as Text109 follows Panel3 on
            // the first page.
            this.Text49.Parent = this.PageHeaderBand3;
            //
            // PageFooterBand3
            //
            this.PageFooterBand3.Page = this.Informe_Consumo_2;
            // The four page-footer texts on this page are Text54, Text64, Text8 and Text22, added
            // in that order.
            this.PageFooterBand3.Parent = this.Informe_Consumo_2;
            //
            // Text54
            //
            this.Text54.Page = this.Informe_Consumo_2;
            this.Text54.Parent = this.PageFooterBand3;
            //
            // Text64
            //
            this.Text64.Page = this.Informe_Consumo_2;
            this.Text64.Parent = this.PageFooterBand3;
            //
            // Text8
            //
            this.Text8.Page = this.Informe_Consumo_2;
            this.Text8.Parent = this.PageFooterBand3;
            //
            // Text22
            //
            this.Text22.Page = this.Informe_Consumo_2;
            this.Text22.Parent = this.PageFooterBand3;
            //
            // HeaderBand3
            //
            this.HeaderBand3.Page = this.Informe_Consumo_2;
            // HeaderBand3 carries thirteen text boxes, one fewer than HeaderBand4 on the first
            // page.
            this.HeaderBand3.Parent = this.Informe_Consumo_2;
            //
            // Text66
            //
            this.Text66.Page = this.Informe_Consumo_2;
            this.Text66.Parent = this.HeaderBand3;
            //
            // Text77
            //
            this.Text77.Page = this.Informe_Consumo_2;
            this.Text77.Parent = this.HeaderBand3;
            //
            // Text86
            //
            this.Text86.Page = this.Informe_Consumo_2;
            this.Text86.Parent = this.HeaderBand3;
            //
            // Text87
            //
            this.Text87.Page = this.Informe_Consumo_2;
            this.Text87.Parent = this.HeaderBand3;
            //
            // Text90
            //
            this.Text90.Page = this.Informe_Consumo_2;
            this.Text90.Parent = this.HeaderBand3;
            //
            // Text93
            //
            this.Text93.Page = this.Informe_Consumo_2;
            this.Text93.Parent = this.HeaderBand3;
            //
            // Text94
            //
            this.Text94.Page = this.Informe_Consumo_2;
            this.Text94.Parent = this.HeaderBand3;
            //
            // Text95
            //
            this.Text95.Page = this.Informe_Consumo_2;
            this.Text95.Parent = this.HeaderBand3;
            //
            // Text96
            //
            this.Text96.Page = this.Informe_Consumo_2;
            this.Text96.Parent = this.HeaderBand3;
            //
            // Text97
            //
            this.Text97.Page = this.Informe_Consumo_2;
            this.Text97.Parent = this.HeaderBand3;
            //
            // Text98
            //
            this.Text98.Page = this.Informe_Consumo_2;
            this.Text98.Parent = this.HeaderBand3;
            //
            // Text99
            //
            this.Text99.Page = this.Informe_Consumo_2;
            this.Text99.Parent = this.HeaderBand3;
            //
            // Text100
            //
            this.Text100.Page = this.Informe_Consumo_2;
            this.Text100.Parent = this.HeaderBand3;
            //
            // GroupHeaderBand2
            //
            this.GroupHeaderBand2.Page = this.Informe_Consumo_2;
            // GroupHeaderBand2 and GroupFooterBand2 get no child components here. Their relation
            // to DataBand2 follows only from their positions in the page's list.
            this.GroupHeaderBand2.Parent = this.Informe_Consumo_2;
            //
            // DataBand2
            //
            this.DataBand2.Page = this.Informe_Consumo_2;
            // DataBand2 is subscribed to all three render events near the end, like DataBand3. Its
            // ten text boxes run from Text103 to Text115, skipping Text107 to Text109.
            this.DataBand2.Parent = this.Informe_Consumo_2;
            //
            // Text103
            //
            this.Text103.Page = this.Informe_Consumo_2;
            this.Text103.Parent = this.DataBand2;
            //
            // Text104
            //
            this.Text104.Page = this.Informe_Consumo_2;
            this.Text104.Parent = this.DataBand2;
            //
            // Text105
            //
            this.Text105.Interaction = this.Text105_Interaction;
            // Text105 takes the interaction prepared in its own field before this method, the
            // counterpart of Text141 on the first page.
            this.Text105.Page = this.Informe_Consumo_2;
            this.Text105.Parent = this.DataBand2;
            //
            // Text106
            //
            this.Text106.Page = this.Informe_Consumo_2;
            this.Text106.Parent = this.DataBand2;
            //
            // Text110
            //
            this.Text110.Page = this.Informe_Consumo_2;
            this.Text110.Parent = this.DataBand2;
            //
            // Text111
            //
            this.Text111.Page = this.Informe_Consumo_2;
            this.Text111.Parent = this.DataBand2;
            //
            // Text112
            //
            this.Text112.Page = this.Informe_Consumo_2;
            this.Text112.Parent = this.DataBand2;
            //
            // Text113
            //
            this.Text113.Page = this.Informe_Consumo_2;
            this.Text113.Parent = this.DataBand2;
            //
            // Text114
            //
            this.Text114.Page = this.Informe_Consumo_2;
            this.Text114.Parent = this.DataBand2;
            //
            // Text115
            //
            this.Text115.Page = this.Informe_Consumo_2;
            this.Text115.Parent = this.DataBand2;
            //
            // GroupFooterBand2
            //
            this.GroupFooterBand2.Page = this.Informe_Consumo_2;
            // This empty group footer closes the group opened by GroupHeaderBand2 around
            // DataBand2.
            this.GroupFooterBand2.Parent = this.Informe_Consumo_2;
            //
            // FooterBand2
            //
            this.FooterBand2.Page = this.Informe_Consumo_2;
            // FooterBand2 mirrors FooterBand4. Text62 has no aggregate entry, while Text65 and
            // Text71 each have one sum.
            this.FooterBand2.Parent = this.Informe_Consumo_2;
            //
            // Text62
            //
            this.Text62.Page = this.Informe_Consumo_2;
            this.Text62.Parent = this.FooterBand2;
            //
            // Text65
            //
            this.Text65.Page = this.Informe_Consumo_2;
            this.Text65.Parent = this.FooterBand2;
            //
            // Text71
            //
            this.Text71.Page = this.Informe_Consumo_2;
            this.Text71.Parent = this.FooterBand2;
            //
            // Consumos_y_Devoluciones
            //
            this.Consumos_y_Devoluciones.Report = this;
            // Consumos_y_Devoluciones has its own layout. It has four texts in the page header and
            // three in the page footer, two nested group levels with their own headers and
            // footers, a thirteen-text header band, and the data band Datasp_invTrazaOC_PE.
            this.Consumos_y_Devoluciones.Watermark = this.Consumos_y_Devoluciones_Watermark;
            //
            // PageHeaderBand1
            //
            this.PageHeaderBand1.Page = this.Consumos_y_Devoluciones;
            // The third page's header band holds Text14, Text25, Text55 and Text6, with no panel,
            // unlike the first two pages.
            this.PageHeaderBand1.Parent = this.Consumos_y_Devoluciones;
            //
            // Text14
            //
            this.Text14.Page = this.Consumos_y_Devoluciones;
            this.Text14.Parent = this.PageHeaderBand1;
            //
            // Text25
            //
            this.Text25.Page = this.Consumos_y_Devoluciones;
            this.Text25.Parent = this.PageHeaderBand1;
            //
            // Text55
            //
            this.Text55.Page = this.Consumos_y_Devoluciones;
            this.Text55.Parent = this.PageHeaderBand1;
            //
            // Text6
            //
            this.Text6.Page = this.Consumos_y_Devoluciones;
            this.Text6.Parent = this.PageHeaderBand1;
            //
            // PageFooterBand2
            //
            this.PageFooterBand2.Page = this.Consumos_y_Devoluciones;
            // The page footer here has three texts (Text154, Text5, Text155), one fewer than on
            // the other pages.
            this.PageFooterBand2.Parent = this.Consumos_y_Devoluciones;
            //
            // Text154
            //
            this.Text154.Page = this.Consumos_y_Devoluciones;
            this.Text154.Parent = this.PageFooterBand2;
            //
            // Text5
            //
            this.Text5.Page = this.Consumos_y_Devoluciones;
            this.Text5.Parent = this.PageFooterBand2;
            //
            // Text155
            //
            this.Text155.Page = this.Consumos_y_Devoluciones;
            this.Text155.Parent = this.PageFooterBand2;
            //
            // GroupHeaderBand3
            //
            this.GroupHeaderBand3.Page = this.Consumos_y_Devoluciones;
            // GroupHeaderBand3 comes before GroupHeaderBand1 in the page's Components below, so it
            // forms the outer group and GroupHeaderBand1 the inner one.
            this.GroupHeaderBand3.Parent = this.Consumos_y_Devoluciones;
            //
            // Text16
            //
            this.Text16.Page = this.Consumos_y_Devoluciones;
            // Text16 and Text17 are the two children of the outer group header.
            this.Text16.Parent = this.GroupHeaderBand3;
            //
            // Text17
            //
            this.Text17.Page = this.Consumos_y_Devoluciones;
            this.Text17.Parent = this.GroupHeaderBand3;
            //
            // GroupHeaderBand1
            //
            this.GroupHeaderBand1.Page = this.Consumos_y_Devoluciones;
            // GroupHeaderBand1 holds three texts: Text4, Text15 and Text18.
            this.GroupHeaderBand1.Parent = this.Consumos_y_Devoluciones;
            //
            // Text4
            //
            this.Text4.Page = this.Consumos_y_Devoluciones;
            this.Text4.Parent = this.GroupHeaderBand1;
            //
            // Text15
            //
            this.Text15.Page = this.Consumos_y_Devoluciones;
            this.Text15.Parent = this.GroupHeaderBand1;
            //
            // Text18
            //
            this.Text18.Page = this.Consumos_y_Devoluciones;
            this.Text18.Parent = this.GroupHeaderBand1;
            //
            // HeaderBand1
            //
            this.HeaderBand1.Page = this.Consumos_y_Devoluciones;
            // HeaderBand1 holds thirteen text boxes. It comes after both group headers and just
            // before the data band in the page order.
            this.HeaderBand1.Parent = this.Consumos_y_Devoluciones;
            //
            // Text38
            //
            this.Text38.Page = this.Consumos_y_Devoluciones;
            this.Text38.Parent = this.HeaderBand1;
            //
            // Text39
            //
            this.Text39.Page = this.Consumos_y_Devoluciones;
            this.Text39.Parent = this.HeaderBand1;
            //
            // Text40
            //
            this.Text40.Page = this.Consumos_y_Devoluciones;
            this.Text40.Parent = this.HeaderBand1;
            //
            // Text41
            //
            this.Text41.Page = this.Consumos_y_Devoluciones;
            this.Text41.Parent = this.HeaderBand1;
            //
            // Text42
            //
            this.Text42.Page = this.Consumos_y_Devoluciones;
            this.Text42.Parent = this.HeaderBand1;
            //
            // Text43
            //
            this.Text43.Page = this.Consumos_y_Devoluciones;
            this.Text43.Parent = this.HeaderBand1;
            //
            // Text9
            //
            this.Text9.Page = this.Consumos_y_Devoluciones;
            this.Text9.Parent = this.HeaderBand1;
            //
            // Text10
            //
            this.Text10.Page = this.Consumos_y_Devoluciones;
            this.Text10.Parent = this.HeaderBand1;
            //
            // Text11
            //
            this.Text11.Page = this.Consumos_y_Devoluciones;
            this.Text11.Parent = this.HeaderBand1;
            //
            // Text12
            //
            this.Text12.Page = this.Consumos_y_Devoluciones;
            this.Text12.Parent = this.HeaderBand1;
            //
            // Text23
            //
            this.Text23.Page = this.Consumos_y_Devoluciones;
            this.Text23.Parent = this.HeaderBand1;
            //
            // Text26
            //
            this.Text26.Page = this.Consumos_y_Devoluciones;
            this.Text26.Parent = this.HeaderBand1;
            //
            // Text1
            //
            this.Text1.Page = this.Consumos_y_Devoluciones;
            this.Text1.Parent = this.HeaderBand1;
            //
            // Datasp_invTrazaOC_PE
            //
            this.Datasp_invTrazaOC_PE.Page = this.Consumos_y_Devoluciones;
            // The data band here gets only its page and parent. Its three render events are
            // subscribed near the end, alongside those of the other four bands.
            this.Datasp_invTrazaOC_PE.Parent = this.Consumos_y_Devoluciones;
            //
            // Datasp_invTrazaOC_PE_numOC
            //
            this.Datasp_invTrazaOC_PE_numOC.Interaction = this.Datasp_invTrazaOC_PE_numOC_Interaction;
            // The interaction object assigned above must already be created. numOC and codbus are
            // the two texts in this band that carry interactions.
            this.Datasp_invTrazaOC_PE_numOC.Page = this.Consumos_y_Devoluciones;
            // The five texts whose names repeat the band name plus a suffix come first in the
            // band's list, ahead of the numbered texts.
            this.Datasp_invTrazaOC_PE_numOC.Parent = this.Datasp_invTrazaOC_PE;
            //
            // Datasp_invTrazaOC_PE_fecdoc
            //
            this.Datasp_invTrazaOC_PE_fecdoc.Page = this.Consumos_y_Devoluciones;
            this.Datasp_invTrazaOC_PE_fecdoc.Parent = this.Datasp_invTrazaOC_PE;
            //
            // Datasp_invTrazaOC_PE_codbus
            //
            this.Datasp_invTrazaOC_PE_codbus.Interaction = this.Datasp_invTrazaOC_PE_codbus_Interaction;
            // As with numOC, the interaction is assigned before Page and Parent, and the object
            // comes from its own field.
            this.Datasp_invTrazaOC_PE_codbus.Page = this.Consumos_y_Devoluciones;
            this.Datasp_invTrazaOC_PE_codbus.Parent = this.Datasp_invTrazaOC_PE;
            //
            // Datasp_invTrazaOC_PE_nomart
            //
            this.Datasp_invTrazaOC_PE_nomart.Page = this.Consumos_y_Devoluciones;
            this.Datasp_invTrazaOC_PE_nomart.Parent = this.Datasp_invTrazaOC_PE;
            //
            // Datasp_invTrazaOC_PE_cantidad
            //
            this.Datasp_invTrazaOC_PE_cantidad.Page = this.Consumos_y_Devoluciones;
            this.Datasp_invTrazaOC_PE_cantidad.Parent = this.Datasp_invTrazaOC_PE;
            //
            // Text21
            //
            this.Text21.Page = this.Consumos_y_Devoluciones;
            // Text21, Text3, Text2, Text27 and Text28 sit in the same data band after the five
            // suffixed texts, in that non-numeric order.
            this.Text21.Parent = this.Datasp_invTrazaOC_PE;
            //
            // Text3
            //
            this.Text3.Page = this.Consumos_y_Devoluciones;
            this.Text3.Parent = this.Datasp_invTrazaOC_PE;
            //
            // Text2
            //
            this.Text2.Page = this.Consumos_y_Devoluciones;
            this.Text2.Parent = this.Datasp_invTrazaOC_PE;
            //
            // Text27
            //
            this.Text27.Page = this.Consumos_y_Devoluciones;
            this.Text27.Parent = this.Datasp_invTrazaOC_PE;
            //
            // Text28
            //
            this.Text28.Page = this.Consumos_y_Devoluciones;
            this.Text28.Parent = this.Datasp_invTrazaOC_PE;
            //
            // GroupFooterBand1
            //
            this.GroupFooterBand1.Page = this.Consumos_y_Devoluciones;
            // GroupFooterBand1 closes the inner group. Four of its five texts have aggregate
            // entries, with two for Text32 and none for Text33.
            this.GroupFooterBand1.Parent = this.Consumos_y_Devoluciones;
            //
            // Text30
            //
            this.Text30.Page = this.Consumos_y_Devoluciones;
            // Text30 and Text31 each have one sum in AggregateFunctions.
            this.Text30.Parent = this.GroupFooterBand1;
            //
            // Text31
            //
            this.Text31.Page = this.Consumos_y_Devoluciones;
            this.Text31.Parent = this.GroupFooterBand1;
            //
            // Text32
            //
            this.Text32.Page = this.Consumos_y_Devoluciones;
            this.Text32.Parent = this.GroupFooterBand1;
            //
            // Text33
            //
            this.Text33.Page = this.Consumos_y_Devoluciones;
            this.Text33.Parent = this.GroupFooterBand1;
            //
            // Text50
            //
            this.Text50.Page = this.Consumos_y_Devoluciones;
            this.Text50.Parent = this.GroupFooterBand1;
            //
            // GroupFooterBand3
            //
            this.GroupFooterBand3.Page = this.Consumos_y_Devoluciones;
            // GroupFooterBand3 closes the outer group. Text44 has no aggregate entry, while
            // Text36, Text37, Text35 and Text51 each have one.
            this.GroupFooterBand3.Parent = this.Consumos_y_Devoluciones;
            //
            // Text44
            //
            this.Text44.Page = this.Consumos_y_Devoluciones;
            // Text44 leads this footer's list and is its only child without an aggregate entry.
            this.Text44.Parent = this.GroupFooterBand3;
            //
            // Text36
            //
            this.Text36.Page = this.Consumos_y_Devoluciones;
            this.Text36.Parent = this.GroupFooterBand3;
            //
            // Text37
            //
            this.Text37.Page = this.Consumos_y_Devoluciones;
            this.Text37.Parent = this.GroupFooterBand3;
            //
            // Text35
            //
            this.Text35.Page = this.Consumos_y_Devoluciones;
            this.Text35.Parent = this.GroupFooterBand3;
            //
            // Text51
            //
            this.Text51.Page = this.Consumos_y_Devoluciones;
            this.Text51.Parent = this.GroupFooterBand3;
            //
            // FooterBand1
            //
            this.FooterBand1.Page = this.Consumos_y_Devoluciones;
            // FooterBand1 ends the third page's data. Text48 has no aggregate entry, Text47 has
            // two, and Text45, Text46 and Text52 have one each.
            this.FooterBand1.Parent = this.Consumos_y_Devoluciones;
            //
            // Text48
            //
            this.Text48.Page = this.Consumos_y_Devoluciones;
            this.Text48.Parent = this.FooterBand1;
            //
            // Text45
            //
            this.Text45.Page = this.Consumos_y_Devoluciones;
            this.Text45.Parent = this.FooterBand1;
            //
            // Text46
            //
            this.Text46.Page = this.Consumos_y_Devoluciones;
            this.Text46.Parent = this.FooterBand1;
            //
            // Text47
            //
            this.Text47.Page = this.Consumos_y_Devoluciones;
            this.Text47.Parent = this.FooterBand1;
            //
            // Text52
            //
            this.Text52.Page = this.Consumos_y_Devoluciones;
            // Text52 is the last child to get its page and parent. From here on, events,
            // aggregates and collections are set up.
            this.Text52.Parent = this.FooterBand1;
            // The same five bands get BeginRender here, then EndRender and Rendering below:
            // DataBand3, DataBand2, GroupHeaderBand1, GroupHeaderBand3 and Datasp_invTrazaOC_PE.
            // Stimulsoft raises BeginRender before a band starts producing output, Rendering as
            // each instance is rendered, and EndRender when it finishes. Each subscription adds a
            // handler, so running this method twice would call each handler twice per event.
            this.DataBand3.BeginRender += new System.EventHandler(this.DataBand3__BeginRender);
            this.DataBand2.BeginRender += new System.EventHandler(this.DataBand2__BeginRender);
            this.GroupHeaderBand1.BeginRender += new System.EventHandler(this.GroupHeaderBand1__BeginRender);
            this.GroupHeaderBand3.BeginRender += new System.EventHandler(this.GroupHeaderBand3__BeginRender);
            this.Datasp_invTrazaOC_PE.BeginRender += new System.EventHandler(this.Datasp_invTrazaOC_PE__BeginRender);
            // The EndRender subscriptions cover the same five bands in the same order as
            // BeginRender above. The handler names pair them one to one.
            this.DataBand3.EndRender += new System.EventHandler(this.DataBand3__EndRender);
            this.DataBand2.EndRender += new System.EventHandler(this.DataBand2__EndRender);
            this.GroupHeaderBand1.EndRender += new System.EventHandler(this.GroupHeaderBand1__EndRender);
            this.GroupHeaderBand3.EndRender += new System.EventHandler(this.GroupHeaderBand3__EndRender);
            this.Datasp_invTrazaOC_PE.EndRender += new System.EventHandler(this.Datasp_invTrazaOC_PE__EndRender);
            // Rendering handlers complete the set of three events for each of the five bands.
            this.DataBand3.Rendering += new System.EventHandler(this.DataBand3__Rendering);
            this.DataBand2.Rendering += new System.EventHandler(this.DataBand2__Rendering);
            this.GroupHeaderBand1.Rendering += new System.EventHandler(this.GroupHeaderBand1__Rendering);
            this.GroupHeaderBand3.Rendering += new System.EventHandler(this.GroupHeaderBand3__Rendering);
            this.Datasp_invTrazaOC_PE.Rendering += new System.EventHandler(this.Datasp_invTrazaOC_PE__Rendering);
            // The report-level EndRender is subscribed apart from the band events and is raised
            // once the whole report has finished rendering.
            this.EndRender += new System.EventHandler(this.Entregas_por_SolicitudWordsToEnd__EndRender);
            // Registers the 18 aggregate objects the engine keeps updated while rows pass, grouped
            // by footer: FooterBand4, FooterBand2, GroupFooterBand1, GroupFooterBand3, then
            // FooterBand1. Text32 and Text47 each own two entries, Sum1 and Sum2, so each draws on
            // two separate totals. Footer texts with no entry (Text150, Text62, Text33, Text44,
            // Text48) have no aggregate here.
            this.AggregateFunctions = new object[] {
        this.Text151_Sum,
        this.Text152_Sum,
        this.Text65_Sum,
        this.Text71_Sum,
        this.Text30_Sum,
        this.Text31_Sum,
        this.Text32_Sum1,
        this.Text32_Sum2,
        this.Text50_Sum,
        this.Text36_Sum,
        this.Text37_Sum,
        this.Text35_Sum,
        this.Text51_Sum,
        this.Text45_Sum,
        this.Text46_Sum,
        this.Text47_Sum1,
        this.Text47_Sum2,
        this.Text52_Sum};
            // Each container list is cleared before AddRange, so it ends up holding exactly the
            // listed components in the listed order. Inner containers are filled first, so Panel3
            // is complete before it is added to its band.
            this.Panel3.Components.Clear();
            this.Panel3.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text117,
            this.Text118,
            this.Text119});
            // The order Text107, Text108, Panel3, Text109 becomes the band's component order. It
            // matches the Parent assignments made earlier.
            this.PageHeaderBand4.Components.Clear();
            this.PageHeaderBand4.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text107,
            this.Text108,
            this.Panel3,
            this.Text109});
            // The four page-footer texts of the first page, in the same order as their Parent
            // assignments.
            this.PageFooterBand4.Components.Clear();
            this.PageFooterBand4.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text120,
            this.Text121,
            this.Text20,
            this.Text24});
            // Fourteen header texts, matching the Parent assignments above one for one.
            this.HeaderBand4.Components.Clear();
            this.HeaderBand4.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text122,
            this.Text126,
            this.Text127,
            this.Text128,
            this.Text129,
            this.Text130,
            this.Text131,
            this.Text132,
            this.Text133,
            this.Text134,
            this.Text135,
            this.Text136,
            this.Text137,
            this.Text138});
            // DataBand3's eleven texts repeat for each data row. Text141 among them carries an
            // interaction.
            this.DataBand3.Components.Clear();
            this.DataBand3.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text139,
            this.Text140,
            this.Text141,
            this.Text142,
            this.Text143,
            this.Text144,
            this.Text145,
            this.Text146,
            this.Text147,
            this.Text148,
            this.Text149});
            // FooterBand4's list puts Text150 first, then the two summed texts Text151 and
            // Text152.
            this.FooterBand4.Components.Clear();
            this.FooterBand4.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text150,
            this.Text151,
            this.Text152});
            // The band sequence matters: the group header, data band and group footer stay in this
            // order so the group wraps DataBand3. The page header and footer print on each page.
            // Text102 sits between them as a loose component.
            this.Informe_Consumo.Components.Clear();
            this.Informe_Consumo.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.PageHeaderBand4,
            this.PageFooterBand4,
            this.Text102,
            this.HeaderBand4,
            this.GroupHeaderBand5,
            this.DataBand3,
            this.GroupFooterBand5,
            this.FooterBand4});
            // Panel2 is filled before PageHeaderBand3, following the same inside-out order as on
            // the first page.
            this.Panel2.Components.Clear();
            this.Panel2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text124,
            this.Text125,
            this.Text91});
            // Text29, Text34, Panel2, Text49 mirrors the first page's order Text107, Text108,
            // Panel3, Text109.
            this.PageHeaderBand3.Components.Clear();
            this.PageHeaderBand3.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text29,
            this.Text34,
            this.Panel2,
            this.Text49});
            // Text54, Text64, Text8 and Text22 fill the second page's footer band in listed order.
            this.PageFooterBand3.Components.Clear();
            this.PageFooterBand3.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text54,
            this.Text64,
            this.Text8,
            this.Text22});
            // Thirteen header texts. Their list order, not their numbers, is the order the band
            // keeps.
            this.HeaderBand3.Components.Clear();
            this.HeaderBand3.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text66,
            this.Text77,
            this.Text86,
            this.Text87,
            this.Text90,
            this.Text93,
            this.Text94,
            this.Text95,
            this.Text96,
            this.Text97,
            this.Text98,
            this.Text99,
            this.Text100});
            // DataBand2's ten texts repeat per row. Text105 carries the interaction.
            this.DataBand2.Components.Clear();
            this.DataBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text103,
            this.Text104,
            this.Text105,
            this.Text106,
            this.Text110,
            this.Text111,
            this.Text112,
            this.Text113,
            this.Text114,
            this.Text115});
            // As in FooterBand4, the unsummed text (Text62) comes first, followed by the two
            // summed texts.
            this.FooterBand2.Components.Clear();
            this.FooterBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text62,
            this.Text65,
            this.Text71});
            // Same band sequence as the first page minus Text102. GroupHeaderBand2, DataBand2 and
            // GroupFooterBand2 must stay adjacent in this order for the group to wrap the data
            // band.
            this.Informe_Consumo_2.Components.Clear();
            this.Informe_Consumo_2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.PageHeaderBand3,
            this.PageFooterBand3,
            this.HeaderBand3,
            this.GroupHeaderBand2,
            this.DataBand2,
            this.GroupFooterBand2,
            this.FooterBand2});
            // The third page's collections are filled in the same inside-out order, starting with
            // its page header texts.
            this.PageHeaderBand1.Components.Clear();
            this.PageHeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text14,
            this.Text25,
            this.Text55,
            this.Text6});
            // Three page-footer texts on the third page: Text154, Text5, Text155.
            this.PageFooterBand2.Components.Clear();
            this.PageFooterBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text154,
            this.Text5,
            this.Text155});
            // The outer group header gets its two texts before it joins the page.
            this.GroupHeaderBand3.Components.Clear();
            this.GroupHeaderBand3.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text16,
            this.Text17});
            // The inner group header gets its three texts.
            this.GroupHeaderBand1.Components.Clear();
            this.GroupHeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text4,
            this.Text15,
            this.Text18});
            // Thirteen texts for HeaderBand1, ending with Text1, in the order the band keeps.
            this.HeaderBand1.Components.Clear();
            this.HeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text38,
            this.Text39,
            this.Text40,
            this.Text41,
            this.Text42,
            this.Text43,
            this.Text9,
            this.Text10,
            this.Text11,
            this.Text12,
            this.Text23,
            this.Text26,
            this.Text1});
            // The five suffixed texts come first, then Text21, Text3, Text2, Text27 and Text28.
            this.Datasp_invTrazaOC_PE.Components.Clear();
            this.Datasp_invTrazaOC_PE.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Datasp_invTrazaOC_PE_numOC,
            this.Datasp_invTrazaOC_PE_fecdoc,
            this.Datasp_invTrazaOC_PE_codbus,
            this.Datasp_invTrazaOC_PE_nomart,
            this.Datasp_invTrazaOC_PE_cantidad,
            this.Text21,
            this.Text3,
            this.Text2,
            this.Text27,
            this.Text28});
            // Five footer texts for the inner group. Text32 is the one backed by two aggregate
            // entries.
            this.GroupFooterBand1.Components.Clear();
            this.GroupFooterBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text30,
            this.Text31,
            this.Text32,
            this.Text33,
            this.Text50});
            // Five footer texts for the outer group, led by Text44, the only one without an
            // aggregate.
            this.GroupFooterBand3.Components.Clear();
            this.GroupFooterBand3.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text44,
            this.Text36,
            this.Text37,
            this.Text35,
            this.Text51});
            // Five texts in the final footer. Text47 is the one backed by two aggregate entries.
            this.FooterBand1.Components.Clear();
            this.FooterBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text48,
            this.Text45,
            this.Text46,
            this.Text47,
            this.Text52});
            // This order sets the nesting: GroupHeaderBand3, GroupHeaderBand1, HeaderBand1, the
            // data band, then GroupFooterBand1 before GroupFooterBand3. The inner group's footer
            // therefore closes before the outer one. Swapping either pair would change which group
            // is outer.
            this.Consumos_y_Devoluciones.Components.Clear();
            this.Consumos_y_Devoluciones.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.PageHeaderBand1,
            this.PageFooterBand2,
            this.GroupHeaderBand3,
            this.GroupHeaderBand1,
            this.HeaderBand1,
            this.Datasp_invTrazaOC_PE,
            this.GroupFooterBand1,
            this.GroupFooterBand3,
            this.FooterBand1});
            //
            // Pages
            //
            this.Pages.Clear();
            // The report renders its pages in collection order: Informe_Consumo first, then
            // Informe_Consumo_2, then Consumos_y_Devoluciones.
            this.Pages.AddRange(new Stimulsoft.Report.Components.StiPage[] {
            this.Informe_Consumo,
            this.Informe_Consumo_2,
            this.Consumos_y_Devoluciones});
            //
            // Styles
            //
            this.Styles.Clear();
            // All twelve style objects are registered in this order. StyleTitle1, StyleTitle2 and
            // StyleHeader1 are not constructed in this method, so like the components they must
            // already exist.
            this.Styles.AddRange(new Stimulsoft.Report.StiBaseStyle[] {
            this.StyleTitle1,
            this.StyleTitle2,
            this.StyleHeader1,
            this.StyleHeader2,
            this.StyleHeader3,
            this.StyleHeader4,
            this.StyleData1,
            this.StyleData2,
            this.StyleData3,
            this.StyleFooter1,
            this.StyleFooter2,
            this.StyleCrossTab});
            //
            // sp_Registro_Sel
            //
            this.sp_Registro_Sel.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("idcomuna", "idcomuna", "idcomuna", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("empresa", "empresa", "empresa", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("rutemp", "rutemp", "rutemp", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("digemp", "digemp", "digemp", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("diremp", "diremp", "diremp", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("regemp", "regemp", "regemp", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("ciudad", "ciudad", "ciudad", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fonemp1", "fonemp1", "fonemp1", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("faxemp1", "faxemp1", "faxemp1", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("emaemp", "emaemp", "emaemp", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("giremp", "giremp", "giremp", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("Comuna", "Comuna", "Comuna", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("imagen1", "imagen1", "imagen1", System.Type.GetType("System.Byte[]")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codigo_postal", "codigo_postal", "codigo_postal", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codigo_actividad", "codigo_actividad", "codigo_actividad", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nombre_rep", "nombre_rep", "nombre_rep", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("rut_rep", "rut_rep", "rut_rep", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("dv_rep", "dv_rep", "dv_rep", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("giro", "giro", "giro", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("oficina_sii", "oficina_sii", "oficina_sii", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecha_resol", "fecha_resol", "fecha_resol", System.Type.GetType("System.DateTime")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("numero_resol", "numero_resol", "numero_resol", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("observaciones", "observaciones", "observaciones", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nombre_fantasia", "nombre_fantasia", "nombre_fantasia", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("rut_firmante", "rut_firmante", "rut_firmante", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecha_resol_bol", "fecha_resol_bol", "fecha_resol_bol", System.Type.GetType("System.DateTime")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("numero_resol_bol", "numero_resol_bol", "numero_resol_bol", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nombre_Acepta", "nombre_Acepta", "nombre_Acepta", System.Type.GetType("System.String"))});
            // Columns are appended without clearing first. Each uses one string for name, alias
            // and name in source. Type.GetType resolves each type from its full name and returns
            // null for a name it cannot find. This source has 28 columns, and imagen1 is the only
            // byte-array column among them.
            this.DataSources.Add(this.sp_Registro_Sel);
            //
            // conUnidadNegocio
            //
            this.conUnidadNegocio.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("IdUniNeg", "IdUniNeg", "IdUniNeg", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", System.Type.GetType("System.String"))});
            // conUnidadNegocio and DatosUnidaddeNegocio both expose an id and descripcion. The id
            // is Int32 and named IdUniNeg in the first, Int64 and named idUniNeg in the second.
            // Code that compares them must convert the values and use each exact name.
            this.DataSources.Add(this.conUnidadNegocio);
            //
            // DatosUnidaddeNegocio
            //
            this.DatosUnidaddeNegocio.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("idUniNeg", "idUniNeg", "idUniNeg", System.Type.GetType("System.Int64")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", System.Type.GetType("System.String"))});
            // Registered right after conUnidadNegocio; both sources keep their own Connecting
            // handler, subscribed at the end.
            this.DataSources.Add(this.DatosUnidaddeNegocio);
            //
            // ListaUsuarios
            //
            this.ListaUsuarios.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("login", "login", "login", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nombre", "nombre", "nombre", System.Type.GetType("System.String"))});
            // ListaUsuarios has two string columns, login and nombre, and takes no parameters.
            this.DataSources.Add(this.ListaUsuarios);
            //
            // sp_invConsumos_Inf
            //
            this.sp_invConsumos_Inf.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("coddoc", "coddoc", "coddoc", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("numinv", "numinv", "numinv", System.Type.GetType("System.Int64")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecdoc", "fecdoc", "fecdoc", System.Type.GetType("System.DateTime")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codbus", "codbus", "codbus", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomart", "nomart", "nomart", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("preuni", "preuni", "preuni", System.Type.GetType("System.Decimal")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("pretot", "pretot", "pretot", System.Type.GetType("System.Decimal")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codcen", "codcen", "codcen", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomuni", "nomuni", "nomuni", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codsub", "codsub", "codsub", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomsub", "nomsub", "nomsub", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codfam", "codfam", "codfam", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomfam", "nomfam", "nomfam", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("cantidad", "cantidad", "cantidad", System.Type.GetType("System.Decimal")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("costo", "costo", "costo", System.Type.GetType("System.Decimal")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("costototal", "costototal", "costototal", System.Type.GetType("System.Decimal")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("item", "item", "item", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nombre_item", "nombre_item", "nombre_item", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("motivo", "motivo", "motivo", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codsuc_destino", "codsuc_destino", "codsuc_destino", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomsuc_destino", "nomsuc_destino", "nomsuc_destino", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codsuc_origen", "codsuc_origen", "codsuc_origen", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomsuc_origen", "nomsuc_origen", "nomsuc_origen", System.Type.GetType("System.String")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("abruni", "abruni", "abruni", System.Type.GetType("System.String"))});
            // sp_invConsumos_Inf exposes 25 typed columns and takes 19 parameters. Sixteen come in
            // eight pairs whose names end in i/f, Ini/Fin or inicial/final, and each pair shares
            // the same numeric constructor arguments. @Documento, @sucorigen and @sucdestino stand
            // alone.
            this.sp_invConsumos_Inf.Parameters.AddRange(new Stimulsoft.Report.Dictionary.StiDataParameter[] {
            new Stimulsoft.Report.Dictionary.StiDataParameter("@numdoci", 0, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@numdocf", 0, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@coduninegi", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@coduninegf", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@emisioni", 31, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@emisionf", 31, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codbusi", 22, 200),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codbusf", 22, 200),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codfami", 22, 200),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codfamf", 22, 200),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codsubi", 22, 200),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codsubf", 22, 200),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@Documento", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@sucorigen", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@sucdestino", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@tipoIni", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@tipoFin", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codigobodegainicial", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codigobodegafinal", 8, 0)});
            // The source is added to DataSources first, and its Type is set on the next line.
            this.DataSources.Add(this.sp_invConsumos_Inf);
            // StoredProcedure makes the source's command run as a procedure call with the
            // parameters above. This is the only source given a Type in this method.
            this.sp_invConsumos_Inf.Type = Stimulsoft.Report.Dictionary.StiSqlSourceType.StoredProcedure;
            //
            // TipoTraslado
            //
            this.TipoTraslado.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("cod", "cod", "cod", System.Type.GetType("System.Int32")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", System.Type.GetType("System.String"))});
            // TipoTraslado pairs an Int32 cod with a descripcion string and takes no parameters.
            this.DataSources.Add(this.TipoTraslado);
            //
            // invBodega
            //
            this.invBodega.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("codbod", "codbod", "codbod", System.Type.GetType("System.Int64")),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nombod", "nombod", "nombod", System.Type.GetType("System.String"))});
            // invBodega declares @codigobodegainicial and @codigobodegafinal with the same numeric
            // arguments as sp_invConsumos_Inf. These are separate parameter objects created with
            // new, so each source's parameters are set on their own.
            this.invBodega.Parameters.AddRange(new Stimulsoft.Report.Dictionary.StiDataParameter[] {
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codigobodegainicial", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codigobodegafinal", 8, 0)});
            // invBodega is the seventh and last data source added. After it comes one SQL database
            // entry, whose connection string reads the user and password from environment
            // variables when this method runs. An unset variable adds nothing to that string,
            // since C# concatenation treats null as empty. Each source's Connecting event is then
            // wired to its own handler.
            this.DataSources.Add(this.invBodega);
            //
            // Database
            //
            this.Dictionary.Databases.Add(new Stimulsoft.Report.Dictionary.StiSqlDatabase("CONECCIONAPRIXUS", "CONECCIONAPRIXUS", @"Initial Catalog=InventarioDb;Integrated Security=False;Password=" + Environment.GetEnvironmentVariable("INVENTARIODB_PASSWORD") + ";User ID=" + Environment.GetEnvironmentVariable("INVENTARIODB_USER") + @";Data Source=sqlserver.example,49172;Persist Security Info=False", false));
            //
            // sp_Registro_Sel
            //
            this.sp_Registro_Sel.Connecting += new System.EventHandler(this.Getsp_Registro_Sel_SqlCommand);
            //
            // conUnidadNegocio
            //
            this.conUnidadNegocio.Connecting += new System.EventHandler(this.GetconUnidadNegocio_SqlCommand);
            //
            // DatosUnidaddeNegocio
            //
            this.DatosUnidaddeNegocio.Connecting += new System.EventHandler(this.GetDatosUnidaddeNegocio_SqlCommand);
            //
            // ListaUsuarios
            //
            this.ListaUsuarios.Connecting += new System.EventHandler(this.GetListaUsuarios_SqlCommand);
            //
            // sp_invConsumos_Inf
            //
            this.sp_invConsumos_Inf.Connecting += new System.EventHandler(this.Getsp_invConsumos_Inf_SqlCommand);
            //
            // TipoTraslado
            //
            this.TipoTraslado.Connecting += new System.EventHandler(this.GetTipoTraslado_SqlCommand);
            //
            // invBodega
            //
            this.invBodega.Connecting += new System.EventHandler(this.GetinvBodega_SqlCommand);
        }
    }
}
