/*
 * Configures a Stimulsoft report in code. It sets the formatting of the footer total fields, the
 * page margins, the watermark and twelve named styles, then attaches every band and text box to
 * Page1 and to its parent container. Each component gets a Page and Parent pointer first, and
 * afterwards each container's Components list is cleared and refilled, so the parent links and the
 * child lists describe the same tree. It then hooks render events and registers six Sum
 * aggregates. Last, it gives the dictionary six data sources with their column schemas, a stored
 * procedure parameter list, one SQL Server connection and a Connecting handler per source.
 */
#region Using

using System;
using Stimulsoft.Base;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Components;

#endregion

namespace StiReports
{
	/// <summary>
	/// Summary description for Report.
	/// </summary>
	public partial class Entregas_por_Solicitud : Stimulsoft.Report.StiReport
	{

		/// <summary>
		/// Runs as one straight sequence with no branches or loops. It reads Text11, FooterBand2,
		/// Page1, the bands and the six data source fields without creating them, so they must
		/// already be instantiated when this method runs. Otherwise the first member access on a
		/// null field throws NullReferenceException and nothing after it is configured.
		/// </summary>
		public void InitializeComponent2()
		{

			#region Text11.GetValue
			((Stimulsoft.Report.Components.StiSimpleText)Text11).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text11__GetValue);
			#endregion
			// Expression type means the printed value comes from the GetValue handler subscribed
			// just above, not from a fixed text. If that subscription is removed, this total has
			// no source for its text.
			Text11.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
			// Vertical centering within the box. Text12 gets the same setting, so both figures sit
			// on the same baseline band.
			Text11.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			// The border sides are None, so no line is drawn even though a color, width 1 and
			// solid pen style are stored. The two false flags turn off the drop shadow and the
			// topmost option, so shadow size 4 and the black shadow brush have no visible effect.
			Text11.Border = new Stimulsoft.Base.Drawing.StiBorder(StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			// A transparent background lets the band or page beneath show through the box.
			Text11.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
			Text11.Font = new System.Drawing.Font("Arial", 9F);
			// No indicator is attached, so nothing extra is painted over or beside the value.
			Text11.Indicator = null;
			((Stimulsoft.Report.Components.StiComponent)Text11).Interaction = null;
			// Zero inner margins let the right-aligned figures reach the edge of the box.
			Text11.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
			// Opaque text color (alpha 255). It is the same ARGB value used as the TextBrush of
			// StyleTitle2, StyleData1, StyleData3 and StyleFooter1, so this total prints in the
			// same color as ordinary data rows.
			Text11.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(102)), ((System.Byte)(77)), ((System.Byte)(38))));
			// The number format arguments are identical to the ones Text12 receives below, so both
			// totals in FooterBand2 print in one format. Editing one without the other makes
			// neighbouring totals look different.
			Text11.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, true, " ");
			// The three text option flags are false and the angle is 0, so the text is drawn
			// horizontally with no hotkey prefix processing and no string trimming.
			Text11.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
			// 
			// Text12
			// 
			this.Text12 = new Stimulsoft.Report.Components.StiText();
			((Stimulsoft.Report.Components.StiComponent)(this.Text12)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(22.2, 0, 2.6, 0.4);
			((Stimulsoft.Report.Components.StiComponent)(this.Text12)).ComponentStyle = "Footer1";
			((Stimulsoft.Report.Components.StiComponent)(this.Text12)).Guid = "209c19c0f50f48e5a01dd8adbcebe4f0";
			// Right alignment keeps the figures flush with the right edge of a box that starts at
			// x 22.2 and is 2.6 wide, ending at 24.8. ComponentStyle "Footer1" refers to a style
			// by its Name. StyleFooter1 below carries that name, so renaming either breaks the
			// link silently.
			this.Text12.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
			((Stimulsoft.Report.StiBase)(this.Text12)).Name = "Text12";
			#region Text12.GetValue
			((Stimulsoft.Report.Components.StiSimpleText)(this.Text12)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text12__GetValue);
			#endregion
			// As with Text11, the text is produced by the GetValue handler hooked just above.
			this.Text12.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
			this.Text12.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			// Same border as Text11, written with a 1D literal. The sides are None, so nothing is
			// drawn.
			this.Text12.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			this.Text12.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
			this.Text12.Font = new System.Drawing.Font("Arial", 9F);
			this.Text12.Indicator = null;
			((Stimulsoft.Report.Components.StiComponent)(this.Text12)).Interaction = null;
			// Zero margins on all four sides, matching Text11.
			this.Text12.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
			this.Text12.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(102)), ((System.Byte)(77)), ((System.Byte)(38))));
			// Keep in step with Text11's format. The two boxes sit side by side in FooterBand2 and
			// are expected to show numbers identically.
			this.Text12.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, true, " ");
			// Same options as Text11: no rotation, no hotkey prefix, no trimming.
			this.Text12.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
			((Stimulsoft.Report.Components.StiComponent)(this.FooterBand2)).Interaction = null;
			// 
			// Page1
			// 
			this.Page1.ExcelSheetValue = null;
			((Stimulsoft.Report.Components.StiComponent)(this.Page1)).Interaction = null;
			// Page margins of 1 on each of the four sides, in the report's page units. The
			// ClientRectangle values of the components are measured in the same units.
			this.Page1.Margins = new Stimulsoft.Report.Components.StiMargins(1, 1, 1, 1);
			// 
			// Page1_Watermark
			// 
			this.Page1_Watermark = new Stimulsoft.Report.Components.StiWatermark();
			// A 100-point font, so any watermark text covers a large part of the page. No
			// watermark text is assigned in this method, and Image is null.
			this.Page1_Watermark.Font = new System.Drawing.Font("Arial", 100F);
			this.Page1_Watermark.Image = null;
			// Alpha 50 out of 255 makes the black watermark brush about 20 percent opaque (50 /
			// 255 ≈ 0.196). As a result, watermark text would sit faintly behind the page content.
			this.Page1_Watermark.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(50)), ((System.Byte)(0)), ((System.Byte)(0)), ((System.Byte)(0))));
			// 
			// Entregas_por_Solicitud_PrinterSettings
			// 
			this.Entregas_por_Solicitud_PrinterSettings = new Stimulsoft.Report.Print.StiPrinterSettings();
			// 
			// StyleTitle1
			// 
			this.StyleTitle1 = new Stimulsoft.Report.StiStyle();
			// With AllowUseBorderSides false, applying this style leaves each component's own
			// border sides unchanged. The style's other properties are still applied. Every style
			// here except StyleCrossTab sets this flag to false.
			this.StyleTitle1.AllowUseBorderSides = false;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleTitle1)).Description = "";
			// Title1 and Header1 share font size, border and colors; only Title1 forces right
			// alignment.
			this.StyleTitle1.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleTitle1)).Name = "Title1";
			this.StyleTitle1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			this.StyleTitle1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			this.StyleTitle1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
			// 19-point regular Arial. This is the largest type size among the styles.
			this.StyleTitle1.Font = new System.Drawing.Font("Arial", 19F);
			this.StyleTitle1.Image = null;
			// The text color is the same ARGB value as the border color above. Header1, Header2,
			// Header3, Header4 and Footer2 use it as well.
			this.StyleTitle1.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
			// 
			// StyleTitle2
			// 
			this.StyleTitle2 = new Stimulsoft.Report.StiStyle();
			this.StyleTitle2.AllowUseBorderSides = false;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleTitle2)).Description = "";
			((Stimulsoft.Report.StiBaseStyle)(this.StyleTitle2)).Name = "Title2";
			this.StyleTitle2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			this.StyleTitle2.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(102)), ((System.Byte)(77)), ((System.Byte)(38))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			this.StyleTitle2.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
			// Title2 has the smaller 9-point size and the same text color as Data1, Data3 and
			// Footer1, so it reads like body text rather than a heading.
			this.StyleTitle2.Font = new System.Drawing.Font("Arial", 9F);
			this.StyleTitle2.Image = null;
			this.StyleTitle2.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(102)), ((System.Byte)(77)), ((System.Byte)(38))));
			// 
			// StyleHeader1
			// 
			this.StyleHeader1 = new Stimulsoft.Report.StiStyle();
			this.StyleHeader1.AllowUseBorderSides = false;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleHeader1)).Description = "";
			((Stimulsoft.Report.StiBaseStyle)(this.StyleHeader1)).Name = "Header1";
			this.StyleHeader1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			this.StyleHeader1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			this.StyleHeader1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
			// Header1 is Title1 without the horizontal alignment, so applying it keeps a
			// component's own alignment.
			this.StyleHeader1.Font = new System.Drawing.Font("Arial", 19F);
			this.StyleHeader1.Image = null;
			this.StyleHeader1.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
			// 
			// StyleHeader2
			// 
			this.StyleHeader2 = new Stimulsoft.Report.StiStyle();
			this.StyleHeader2.AllowUseBorderSides = false;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleHeader2)).Description = "";
			this.StyleHeader2.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleHeader2)).Name = "Header2";
			this.StyleHeader2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			this.StyleHeader2.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			this.StyleHeader2.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
			// 12-point bold. Footer2 below uses the same font and text color, but aligns right
			// instead of center.
			this.StyleHeader2.Font = new System.Drawing.Font("Arial", 12F, System.Drawing.FontStyle.Bold);
			this.StyleHeader2.Image = null;
			this.StyleHeader2.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
			// 
			// StyleHeader3
			// 
			this.StyleHeader3 = new Stimulsoft.Report.StiStyle();
			this.StyleHeader3.AllowUseBorderSides = false;
			// Header3 is the only style here that sets AllowUseHorAlignment and
			// AllowUseVertAlignment explicitly. Both are true, so its center alignments are
			// applied while its border sides are not.
			this.StyleHeader3.AllowUseHorAlignment = true;
			this.StyleHeader3.AllowUseVertAlignment = true;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleHeader3)).Description = "";
			this.StyleHeader3.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleHeader3)).Name = "Header3";
			this.StyleHeader3.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			// All four sides are listed, but AllowUseBorderSides is false above. Components styled
			// Header3 therefore keep their own sides and receive only the remaining border
			// settings.
			this.StyleHeader3.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left | Stimulsoft.Base.Drawing.StiBorderSides.Right | Stimulsoft.Base.Drawing.StiBorderSides.Top | Stimulsoft.Base.Drawing.StiBorderSides.Bottom, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			// Header3 is the only header style with a filled background. StyleCrossTab uses
			// exactly this ARGB value as its color, so cross-tab cells and Header3 cells match.
			this.StyleHeader3.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
			this.StyleHeader3.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
			this.StyleHeader3.Image = null;
			this.StyleHeader3.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
			// 
			// StyleHeader4
			// 
			this.StyleHeader4 = new Stimulsoft.Report.StiStyle();
			this.StyleHeader4.AllowUseBorderSides = false;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleHeader4)).Description = "";
			this.StyleHeader4.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleHeader4)).Name = "Header4";
			this.StyleHeader4.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			// Header4 matches Header3 in font, border and text color. It differs only in its
			// transparent background and in leaving the alignment flags at their defaults.
			this.StyleHeader4.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left | Stimulsoft.Base.Drawing.StiBorderSides.Right | Stimulsoft.Base.Drawing.StiBorderSides.Top | Stimulsoft.Base.Drawing.StiBorderSides.Bottom, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			this.StyleHeader4.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
			this.StyleHeader4.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
			this.StyleHeader4.Image = null;
			this.StyleHeader4.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
			// 
			// StyleData1
			// 
			this.StyleData1 = new Stimulsoft.Report.StiStyle();
			this.StyleData1.AllowUseBorderSides = false;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleData1)).Description = "";
			((Stimulsoft.Report.StiBaseStyle)(this.StyleData1)).Name = "Data1";
			// Data1 has vertical centering, a transparent background and 9-point regular text. It
			// is the plain row style.
			this.StyleData1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			this.StyleData1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			this.StyleData1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
			this.StyleData1.Font = new System.Drawing.Font("Arial", 9F);
			this.StyleData1.Image = null;
			this.StyleData1.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(102)), ((System.Byte)(77)), ((System.Byte)(38))));
			// 
			// StyleData2
			// 
			this.StyleData2 = new Stimulsoft.Report.StiStyle();
			// Data2 turns off border formatting, border sides, font, text brush and text options.
			// Applying it therefore mainly contributes the background brush, and the Font and
			// TextBrush assigned below are stored in the style but not pushed onto components.
			this.StyleData2.AllowUseBorderFormatting = false;
			this.StyleData2.AllowUseBorderSides = false;
			this.StyleData2.AllowUseFont = false;
			this.StyleData2.AllowUseTextBrush = false;
			this.StyleData2.AllowUseTextOptions = false;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleData2)).Description = "";
			((Stimulsoft.Report.StiBaseStyle)(this.StyleData2)).Name = "Data2";
			// A black border with no sides. Since border formatting is disabled for Data2, it has
			// no effect on styled components.
			this.StyleData2.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			// Data2 and Data3 share this background ARGB value, so alternating or highlighted rows
			// using either look the same.
			this.StyleData2.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(240)), ((System.Byte)(237)), ((System.Byte)(232))));
			this.StyleData2.Font = new System.Drawing.Font("Arial", 9F);
			this.StyleData2.Image = null;
			this.StyleData2.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
			// 
			// StyleData3
			// 
			this.StyleData3 = new Stimulsoft.Report.StiStyle();
			this.StyleData3.AllowUseBorderSides = false;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleData3)).Description = "";
			((Stimulsoft.Report.StiBaseStyle)(this.StyleData3)).Name = "Data3";
			// Data3 combines Data1's text color and vertical centering with Data2's filled
			// background.
			this.StyleData3.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			this.StyleData3.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			this.StyleData3.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(240)), ((System.Byte)(237)), ((System.Byte)(232))));
			this.StyleData3.Font = new System.Drawing.Font("Arial", 9F);
			this.StyleData3.Image = null;
			this.StyleData3.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(102)), ((System.Byte)(77)), ((System.Byte)(38))));
			// 
			// StyleFooter1
			// 
			this.StyleFooter1 = new Stimulsoft.Report.StiStyle();
			this.StyleFooter1.AllowUseBorderSides = false;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleFooter1)).Description = "";
			((Stimulsoft.Report.StiBaseStyle)(this.StyleFooter1)).Name = "Footer1";
			this.StyleFooter1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			// Footer1 declares only a top border line. AllowUseBorderSides is false above, so a
			// component using Footer1, such as Text12, does not take that top side from the style.
			this.StyleFooter1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Top, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			this.StyleFooter1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
			this.StyleFooter1.Font = new System.Drawing.Font("Arial", 9F);
			this.StyleFooter1.Image = null;
			this.StyleFooter1.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(102)), ((System.Byte)(77)), ((System.Byte)(38))));
			// 
			// StyleFooter2
			// 
			this.StyleFooter2 = new Stimulsoft.Report.StiStyle();
			this.StyleFooter2.AllowUseBorderSides = false;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleFooter2)).Description = "";
			// Right alignment pairs with the 12-point bold font below. This suits a total line, as
			// opposed to Header2's centered heading with the same font.
			this.StyleFooter2.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
			((Stimulsoft.Report.StiBaseStyle)(this.StyleFooter2)).Name = "Footer2";
			this.StyleFooter2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
			this.StyleFooter2.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
			this.StyleFooter2.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
			this.StyleFooter2.Font = new System.Drawing.Font("Arial", 12F, System.Drawing.FontStyle.Bold);
			this.StyleFooter2.Image = null;
			this.StyleFooter2.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
			// 
			// StyleCrossTab
			// 
			this.StyleCrossTab = new Stimulsoft.Report.StiCrossTabStyle();
			// A cross-tab style needs only a base color. It matches Header3's background exactly.
			this.StyleCrossTab.Color = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221)));
			((Stimulsoft.Report.StiBaseStyle)(this.StyleCrossTab)).Description = "";
			((Stimulsoft.Report.StiBaseStyle)(this.StyleCrossTab)).Name = "CrossTab";
			// 
			// Report
			// 
			this.PrinterSettings = this.Entregas_por_Solicitud_PrinterSettings;
			((Stimulsoft.Report.Components.StiComponent)(this.Page1)).Report = this;
			// The watermark object is attached to the page. Each following Page/Parent pair ties a
			// component to Page1 and to its container: header texts to PageHeaderBand1, Text5 to
			// PageFooterBand2, Text17 and Text8 to GroupHeaderBand1, and row fields and text boxes
			// to Datasp_invTrazaOC_PE. The totals Text63, Text1, Text3 and Text7 go to
			// GroupFooterBand1, and Text107, Text9, Text11 and Text12 go to FooterBand2. The same
			// grouping is repeated in the Components lists further down, and both must be changed
			// together.
			this.Page1.Watermark = this.Page1_Watermark;
			((Stimulsoft.Report.Components.StiComponent)(this.PageHeaderBand1)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.PageHeaderBand1)).Parent = ((Stimulsoft.Report.Components.StiContainer)(this.Page1));
			((Stimulsoft.Report.Components.StiComponent)(this.Text19)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text19)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text25)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text25)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text34)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text34)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text38)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text38)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text39)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text39)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text40)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text40)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text41)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text41)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text42)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text42)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text43)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text43)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text46)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text46)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text2)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text2)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text4)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text4)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text10)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text10)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text13)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text13)).Parent = this.PageHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.PageFooterBand2)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.PageFooterBand2)).Parent = ((Stimulsoft.Report.Components.StiContainer)(this.Page1));
			((Stimulsoft.Report.Components.StiComponent)(this.Text5)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text5)).Parent = this.PageFooterBand2;
			((Stimulsoft.Report.Components.StiComponent)(this.GroupHeaderBand1)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.GroupHeaderBand1)).Parent = ((Stimulsoft.Report.Components.StiContainer)(this.Page1));
			((Stimulsoft.Report.Components.StiComponent)(this.Text17)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text17)).Parent = this.GroupHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text8)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text8)).Parent = this.GroupHeaderBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE)).Parent = ((Stimulsoft.Report.Components.StiContainer)(this.Page1));
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_numOC)).Interaction = this.Datasp_invTrazaOC_PE_numOC_Interaction;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_numOC)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_numOC)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_fecdoc)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_fecdoc)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_codbus)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_codbus)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_nomart)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_nomart)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_fecent)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_fecent)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_numPE)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_numPE)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_cantidadPE)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_cantidadPE)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_fecdocPE)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invTrazaOC_PE_fecdocPE)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Text6)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text6)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Text14)).Interaction = this.Text14_Interaction;
			((Stimulsoft.Report.Components.StiComponent)(this.Text14)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text14)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Text15)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text15)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Text16)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text16)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Text18)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text18)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Text20)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text20)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Text21)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text21)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Text22)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text22)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Text23)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text23)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.Text26)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text26)).Parent = this.Datasp_invTrazaOC_PE;
			((Stimulsoft.Report.Components.StiComponent)(this.DataBand1)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.DataBand1)).Parent = ((Stimulsoft.Report.Components.StiContainer)(this.Page1));
			((Stimulsoft.Report.Components.StiComponent)(this.GroupFooterBand1)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.GroupFooterBand1)).Parent = ((Stimulsoft.Report.Components.StiContainer)(this.Page1));
			((Stimulsoft.Report.Components.StiComponent)(this.Text63)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text63)).Parent = this.GroupFooterBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text1)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text1)).Parent = this.GroupFooterBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text3)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text3)).Parent = this.GroupFooterBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text7)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text7)).Parent = this.GroupFooterBand1;
			((Stimulsoft.Report.Components.StiComponent)(this.FooterBand2)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.FooterBand2)).Parent = ((Stimulsoft.Report.Components.StiContainer)(this.Page1));
			((Stimulsoft.Report.Components.StiComponent)(this.Text107)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text107)).Parent = this.FooterBand2;
			((Stimulsoft.Report.Components.StiComponent)(this.Text9)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text9)).Parent = this.FooterBand2;
			((Stimulsoft.Report.Components.StiComponent)(this.Text11)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text11)).Parent = this.FooterBand2;
			((Stimulsoft.Report.Components.StiComponent)(this.Text12)).Page = this.Page1;
			((Stimulsoft.Report.Components.StiComponent)(this.Text12)).Parent = this.FooterBand2;
			// BeginRender, EndRender and Rendering of the group header and of the main data band
			// each get a handler. The subscriptions are additive, so calling this method twice
			// would run every handler twice per event.
			this.GroupHeaderBand1.BeginRender += new System.EventHandler(this.GroupHeaderBand1__BeginRender);
			this.Datasp_invTrazaOC_PE.BeginRender += new System.EventHandler(this.Datasp_invTrazaOC_PE__BeginRender);
			this.GroupHeaderBand1.EndRender += new System.EventHandler(this.GroupHeaderBand1__EndRender);
			this.Datasp_invTrazaOC_PE.EndRender += new System.EventHandler(this.Datasp_invTrazaOC_PE__EndRender);
			this.GroupHeaderBand1.Rendering += new System.EventHandler(this.GroupHeaderBand1__Rendering);
			this.Datasp_invTrazaOC_PE.Rendering += new System.EventHandler(this.Datasp_invTrazaOC_PE__Rendering);
			// Report-level EndRender handler, raised once when rendering of the whole report ends.
			this.EndRender += new System.EventHandler(this.Entregas_por_SolicitudWordsToEnd__EndRender);
			// One Sum aggregate object per total box: Text1, Text3 and Text7 in the group footer,
			// and Text9, Text11 and Text12 in FooterBand2. Registering them on the report lets the
			// engine reset and accumulate them as bands render. A new total box needs its
			// aggregate added here too.
			this.AggregateFunctions = new object[] {
        this.Text1_Sum,
        this.Text3_Sum,
        this.Text7_Sum,
        this.Text9_Sum,
        this.Text11_Sum,
        this.Text12_Sum};
			// Each container list is cleared before AddRange, so running this method again
			// replaces the children instead of duplicating them. The fourteen header texts are
			// added in the order listed.
			this.PageHeaderBand1.Components.Clear();
			this.PageHeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text19,
            this.Text25,
            this.Text34,
            this.Text38,
            this.Text39,
            this.Text40,
            this.Text41,
            this.Text42,
            this.Text43,
            this.Text46,
            this.Text2,
            this.Text4,
            this.Text10,
            this.Text13});
			// The page footer holds only Text5.
			this.PageFooterBand2.Components.Clear();
			this.PageFooterBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text5});
			// The group header carries Text17 and Text8. It is rendered once per group, with the
			// event handlers hooked above.
			this.GroupHeaderBand1.Components.Clear();
			this.GroupHeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text17,
            this.Text8});
			// One row of the main data band: eight Datasp_invTrazaOC_PE_ fields plus ten text
			// boxes from Text6 to Text26. Datasp_invTrazaOC_PE_numOC and Text14 carry the
			// Interaction objects assigned in the Page/Parent block above.
			this.Datasp_invTrazaOC_PE.Components.Clear();
			this.Datasp_invTrazaOC_PE.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Datasp_invTrazaOC_PE_numOC,
            this.Datasp_invTrazaOC_PE_fecdoc,
            this.Datasp_invTrazaOC_PE_codbus,
            this.Datasp_invTrazaOC_PE_nomart,
            this.Datasp_invTrazaOC_PE_fecent,
            this.Datasp_invTrazaOC_PE_numPE,
            this.Datasp_invTrazaOC_PE_cantidadPE,
            this.Datasp_invTrazaOC_PE_fecdocPE,
            this.Text6,
            this.Text14,
            this.Text15,
            this.Text16,
            this.Text18,
            this.Text20,
            this.Text21,
            this.Text22,
            this.Text23,
            this.Text26});
			// The group footer holds Text63 and the three group totals whose running values come
			// from Text1_Sum, Text3_Sum and Text7_Sum.
			this.GroupFooterBand1.Components.Clear();
			this.GroupFooterBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text63,
            this.Text1,
            this.Text3,
            this.Text7});
			// The closing footer band holds Text107 and the totals Text9, Text11 and Text12,
			// backed by the matching Sum aggregates.
			this.FooterBand2.Components.Clear();
			this.FooterBand2.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text107,
            this.Text9,
            this.Text11,
            this.Text12});
			// The band order on the page is header, footer, group header, main data band,
			// DataBand1, group footer, then footer. The group header sits immediately before the
			// data band and the group footer after DataBand1, so keep this sequence when inserting
			// bands.
			this.Page1.Components.Clear();
			this.Page1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.PageHeaderBand1,
            this.PageFooterBand2,
            this.GroupHeaderBand1,
            this.Datasp_invTrazaOC_PE,
            this.DataBand1,
            this.GroupFooterBand1,
            this.FooterBand2});
			// The report has exactly one page, Page1.
			this.Pages.Clear();
			this.Pages.AddRange(new Stimulsoft.Report.Components.StiPage[] {
            this.Page1});
			// All twelve styles are registered by object. Components find them through the Name
			// values set above, so a ComponentStyle that names no registered style gets no styling
			// from it.
			this.Styles.Clear();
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
			// Each StiDataColumn repeats one string as source name, name and alias, so expressions
			// must use the exact spelling and case shown. imagen1 is typed byte[] to hold raw
			// image data, and rutemp, regemp and idcomuna are typed int.
			this.sp_Registro_Sel.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("idcomuna", "idcomuna", "idcomuna", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("empresa", "empresa", "empresa", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("rutemp", "rutemp", "rutemp", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("digemp", "digemp", "digemp", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("diremp", "diremp", "diremp", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("regemp", "regemp", "regemp", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("ciudad", "ciudad", "ciudad", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fonemp1", "fonemp1", "fonemp1", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("faxemp1", "faxemp1", "faxemp1", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("emaemp", "emaemp", "emaemp", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("giremp", "giremp", "giremp", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("Comuna", "Comuna", "Comuna", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("imagen1", "imagen1", "imagen1", typeof(byte[]))});
			// A source is registered in DataSources only after its columns are defined, so the
			// dictionary sees the full schema.
			this.DataSources.Add(this.sp_Registro_Sel);
			// 23 columns are declared. Seven are decimal: cantidad, salcan, preuni, cantidadCON,
			// preuniCON, salcanCON and Saldo. numCON is typed string while numSOL is int, so
			// comparisons or sorts on numCON are textual. Column names here must match the names
			// in the result set the source returns.
			this.sp_invTrazaSOL_CON.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("numSOL", "numSOL", "numSOL", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("coddoc", "coddoc", "coddoc", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecdoc", "fecdoc", "fecdoc", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("numlin", "numlin", "numlin", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codbus", "codbus", "codbus", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomart", "nomart", "nomart", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("cantidad", "cantidad", "cantidad", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("salcan", "salcan", "salcan", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("preuni", "preuni", "preuni", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecent", "fecent", "fecent", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("numCON", "numCON", "numCON", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecdocCON", "fecdocCON", "fecdocCON", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("numlinCON", "numlinCON", "numlinCON", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codbusCON", "codbusCON", "codbusCON", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomartCON", "nomartCON", "nomartCON", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("coddocCon", "coddocCon", "coddocCon", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("cantidadCON", "cantidadCON", "cantidadCON", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("preuniCON", "preuniCON", "preuniCON", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("salcanCON", "salcanCON", "salcanCON", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codcen", "codcen", "codcen", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("loging", "loging", "loging", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("Saldo", "Saldo", "Saldo", typeof(decimal))});
			// Fourteen parameters. The ones sharing a stem and ending in i and f, such as @numdoci
			// and @numdocf, have identical type code and size. The three code pairs and @codsub
			// use size 200, @solosaldo uses 5 and @usuario uses 15, while the numeric and date
			// pairs use size 0. The values themselves are supplied at run time, not here.
			this.sp_invTrazaSOL_CON.Parameters.AddRange(new Stimulsoft.Report.Dictionary.StiDataParameter[] {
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
            new Stimulsoft.Report.Dictionary.StiDataParameter("@solosaldo", 22, 5),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@usuario", 22, 15)});
			// Added only after both columns and parameters are in place.
			this.DataSources.Add(this.sp_invTrazaSOL_CON);
			// StoredProcedure type runs the command text as a procedure call, passing the
			// parameters above, instead of executing it as a plain SQL statement.
			this.sp_invTrazaSOL_CON.Type = Stimulsoft.Report.Dictionary.StiSqlSourceType.StoredProcedure;
			// conUnidadNegocio declares IdUniNeg as int. DatosUnidaddeNegocio below declares
			// idUniNeg, with a lower-case first letter, as long, so the two sources' keys differ
			// in both name case and type.
			this.conUnidadNegocio.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("IdUniNeg", "IdUniNeg", "IdUniNeg", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string))});
			this.DataSources.Add(this.conUnidadNegocio);
			this.DatosUnidaddeNegocio.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("idUniNeg", "idUniNeg", "idUniNeg", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string))});
			this.DataSources.Add(this.DatosUnidaddeNegocio);
			// ListaUsuarios exposes a login and a nombre column, both strings.
			this.ListaUsuarios.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("login", "login", "login", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nombre", "nombre", "nombre", typeof(string))});
			this.DataSources.Add(this.ListaUsuarios);
			// ListaArticulos declares the same two string columns, login and nombre, as
			// ListaUsuarios.
			this.ListaArticulos.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("login", "login", "login", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nombre", "nombre", "nombre", typeof(string))});
			this.DataSources.Add(this.ListaArticulos);
			// A single SQL Server connection registered under one name used as both name and
			// alias. Connect Timeout=300 allows up to 300 seconds to open the connection.
			// Integrated Security=False makes it log in with the user ID and password from the
			// string itself, and Persist Security Info=False keeps the password out of the
			// connection's ConnectionString once opened. After this, every data source gets a
			// Connecting handler that runs each time that source opens its connection, before any
			// rows are read.
			this.Dictionary.Databases.Add(new Stimulsoft.Report.Dictionary.StiSqlDatabase("CONECCIONAPRIXUS", "CONECCIONAPRIXUS", "Connect Timeout=300;Initial Catalog=ERP_DATA;Integrated Security=False;Password" +
                    "=<password>;User ID=<user>;Data Source=sqlserver.example\\SQLINSTANCE;Persist Security Info=F" +
                    "alse;", false));
			((Stimulsoft.Report.Dictionary.StiDataSource)(this.sp_Registro_Sel)).Connecting += new System.EventHandler(this.Getsp_Registro_Sel_SqlCommand);
			((Stimulsoft.Report.Dictionary.StiDataSource)(this.sp_invTrazaSOL_CON)).Connecting += new System.EventHandler(this.Getsp_invTrazaSOL_CON_SqlCommand);
			((Stimulsoft.Report.Dictionary.StiDataSource)(this.conUnidadNegocio)).Connecting += new System.EventHandler(this.GetconUnidadNegocio_SqlCommand);
			((Stimulsoft.Report.Dictionary.StiDataSource)(this.DatosUnidaddeNegocio)).Connecting += new System.EventHandler(this.GetDatosUnidaddeNegocio_SqlCommand);
			((Stimulsoft.Report.Dictionary.StiDataSource)(this.ListaUsuarios)).Connecting += new System.EventHandler(this.GetListaUsuarios_SqlCommand);
			((Stimulsoft.Report.Dictionary.StiDataSource)(this.ListaArticulos)).Connecting += new System.EventHandler(this.GetListaArticulos_SqlCommand);
		}
	}
}
