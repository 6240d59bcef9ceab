/*
 * Builds in code the lower part of a Stimulsoft report that lists rows returned by a stored
 * procedure filtered by date and code ranges, with totals per group and for the whole run. Cells
 * are created and styled first. Each component then gets its page and parent band, render handlers
 * and the aggregate list are attached, and each band's child list and the page's band order are
 * rebuilt. Last, the two SQL sources, their columns, the ledger procedure's eight parameters and a
 * shared database entry are registered. Cell values come at render time from handlers of this
 * partial class, and each source's Connecting handler builds its command.
 */
using System;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using Stimulsoft.Base;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Controls;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Dialogs;
using Stimulsoft.Report.Export;
using Stimulsoft.Report.Events;
using Stimulsoft.Report.Print;

namespace Reports
{
    /// <summary>
    /// Summary description for Auxiliar_de_Existencia.
    /// </summary>
    public partial class Auxiliar_de_Existencia : Stimulsoft.Report.StiReport
    {
        /// <summary>
        /// Second half of the generated layout setup. It finishes the detail-row cells, builds the
        /// group footer and report summary bands, attaches every component to its page and parent
        /// band, wires render events and aggregates, and registers the data dictionary. It uses
        /// fields and handlers declared elsewhere in the partial class, so any component it touches
        /// must already exist as a field.
        /// </summary>
        public void InitializeComponent2()
        {
                            
                // Text24's setup continues into this method. From here on every StiTextOptions
                // call passes the same arguments: three false flags, angle 0, no hotkey prefix and
                // no trimming. Text rendering options therefore never differ between cells and
                // need no care per column. Text24 writes 0F where the others write 0f, which is
                // the same float value.
                Text24.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Detail-row cells from here on share one pattern. Each is placed by
                            // ClientRectangle on a 0.4-high row at y = 0, and its value comes from
                            // a GetValue handler rather than a static text. Keep the X offsets in
                            // step with the matching header and footer cells, or the columns stop
                            // lining up.
                            this.Text32 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text32)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(14.2, 0, 1.4, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text32)).Guid = "1a97d14b7c6b46a19ec2076927f05bc4";
                            // The enum values here are cast from raw integers, as the designer
                            // serialises them. Change them through the enum names, not by editing
                            // the numbers, or the meaning of each setting is lost.
                            this.Text32.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text32)).Name = "Text32";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text32)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text32__GetValue);
                            // Type takes three values in this method. Most cells use 2. The footer
                            // and summary totals that read a single aggregate (Text31, Text33,
                            // Text40, Text41, Text45 to Text48) use 0. Text35, Text42, Text55,
                            // Text64, Text76 and Text77 use 3. When a new cell is cloned from a
                            // neighbour, copy its Type together with its handler wiring so the new
                            // cell is set up like the one it copies.
                            this.Text32.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            // Every cell in this method that sets VertAlignment passes the same
                            // value, 1. Rows in the detail, footer and summary bands therefore
                            // share one vertical placement of text inside their 0.4-high or
                            // 0.6-high boxes, and mixing heights between bands does not shift text
                            // relative to its neighbours.
                            this.Text32.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            // Border sides 0 gives the cell no visible frame, even though a black
                            // 1-wide solid pen is configured. The pen only shows if the sides
                            // value is raised, as the summary caption cells do with 15. The false
                            // flag after the pen style turns the drop shadow off, so the shadow
                            // size 4 and the black shadow brush that follow are not drawn.
                            this.Text32.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            // A transparent fill lets the page or band background show through the
                            // cell. In this method only the summary captions Text50 to Text54 get
                            // a solid fill, so detail rows carry no banding or shading of their
                            // own.
                            this.Text32.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        // Detail cells print in 7-point regular Arial. Footer and summary totals
                        // keep 7 points but switch to bold, the summary captions use 8-point bold,
                        // and the labels Text34 and Text44 use 9-point bold. A larger font in a
                        // detail cell would need more than the 0.4 row height to stay unclipped.
                        this.Text32.Font = new System.Drawing.Font("Arial", 7F);
                            // No indicator object is attached, so the cell draws only its
                            // formatted text, with no icon or bar beside it. This holds for every
                            // cell built in this method.
                            this.Text32.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text32)).Interaction = null;
                            // Zero inner margins let text reach the cell edge. Adjacent cells that
                            // touch, such as Text32 ending at 15.6 (14.2 + 1.4) and Text64
                            // starting at 15.6, print flush against each other with no padding
                            // between their values.
                            this.Text32.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        // Black text on a transparent fill is the common case. Two variations
                        // appear in this method: Text42 uses white, and the summary captions use
                        // the same colour as their frame.
                        this.Text32.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        // Each text cell's number formatting is fixed here. The same column in the
                        // detail band, group footer and summary should use the same format, or one
                        // column will print with mixed precision.
                        this.Text32.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
                        this.Text32.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text35 starts at 17.2, where Text64 ends (15.6 + 1.6). The detail
                            // cells tile the row from 12.6 to 26.8 with no gaps: Text63 12.6 to
                            // 14.2, Text32 to 15.6, Text64 to 17.2, Text35 to 18.4, Text36 to
                            // 19.8, Text77 to 21.2, Text21 to 22.6, Text37 to 24.0, Text38 to 25.2
                            // and Text39 to 26.8. Widening one cell means shifting every cell to
                            // its right, and the matching footer cell as well.
                            this.Text35 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text35)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(17.2, 0, 1.2, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text35)).BeforePrint += new System.EventHandler(this.Text35_Conditions);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text35)).Guid = "11ebf7259b704dc8bfc0160482401043";
                            // Text35 is the only cell in this method with a BeforePrint handler,
                            // Text35_Conditions, wired just above. Any change to its appearance
                            // from one row to the next comes from that handler, which runs each
                            // time the cell is about to print. The other detail cells keep the
                            // fixed look set here.
                            this.Text35.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text35)).Name = "Text35";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text35)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text35__GetValue);
                            this.Text35.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(3));
                            this.Text35.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text35.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text35.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        // The font is the same as on the other detail cells. Any emphasis Text35
                        // gets on a given row has to come from its BeforePrint handler, not from
                        // this setting.
                        this.Text35.Font = new System.Drawing.Font("Arial", 7F);
                            this.Text35.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text35)).Interaction = null;
                            this.Text35.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text35.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        // Compared with Text32, this format differs only in the second boolean
                        // argument. Cells that share a column with it in the footer (Text57,
                        // Text78) carry the same flag.
                        this.Text35.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, true, " ");
                        this.Text35.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text36 takes the 18.4 to 19.8 slot. In the group footer Text57 uses
                            // exactly the same X and width, and the total for this column prints
                            // under it.
                            this.Text36 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text36)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(18.4, 0, 1.4, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text36)).Guid = "c264449891dd466e89dcf16c4c71ed2d";
                            this.Text36.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text36)).Name = "Text36";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text36)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text36__GetValue);
                            this.Text36.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text36.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text36.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text36.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text36.Font = new System.Drawing.Font("Arial", 7F);
                            this.Text36.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text36)).Interaction = null;
                            this.Text36.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text36.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        // A worked example, reading the arguments as decimal separator ',', two
                        // decimal digits, group separator '.' and groups of 3 digits: a value of
                        // 1234.5 prints as 1.234,50. Text32, Text33, Text36, Text45, Text46,
                        // Text63, Text64, Text76 and Text77 pass this exact set of eight
                        // arguments.
                        this.Text36.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
                        this.Text36.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text21 fills 21.2 to 22.6, between Text77 and Text37. The group
                            // footer has no cell in this slot. The footer row leaves 21.2 to 22.6
                            // empty, just as it leaves 17.2 to 18.4 under Text35.
                            this.Text21 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text21)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(21.2, 0, 1.4, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text21)).Guid = "27d04c6e91f84f0d8fad32d9b6bf2a46";
                            // Value cells in the detail row and the group footer use alignment
                            // value 2. The summary totals and captions use 1. Text34, Text42 and
                            // Text44 do not set HorAlignment at all and keep the component's
                            // default.
                            this.Text21.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text21)).Name = "Text21";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text21)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text21__GetValue);
                            this.Text21.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text21.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text21.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text21.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text21.Font = new System.Drawing.Font("Arial", 7F);
                            this.Text21.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text21)).Interaction = null;
                            this.Text21.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text21.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        // This format passes true for both booleans, like Text35's. In the detail
                        // row only Text35 and Text21 do so. In the footer Text31, Text57, Text75
                        // and Text78 do.
                        this.Text21.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, true, " ");
                        this.Text21.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text37 occupies 22.6 to 24.0, and the footer total Text40 sits at
                            // the same X and width. Text37 starts the run of three cells that
                            // format with zero decimal digits.
                            this.Text37 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text37)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(22.6, 0, 1.4, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text37)).Guid = "a6466b546d314938bb8ea9582f5f4542";
                            this.Text37.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text37)).Name = "Text37";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text37)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text37__GetValue);
                            this.Text37.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text37.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text37.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text37.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text37.Font = new System.Drawing.Font("Arial", 7F);
                            this.Text37.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text37)).Interaction = null;
                            this.Text37.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text37.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        // Text37, Text38 and Text39 use a format with a different second argument
                        // from the quantity cells beside them. These three sit under the same
                        // columns as the footer cells Text40 and Text41 and the summary cells
                        // Text47, Text48 and Text49.
                        this.Text37.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 3, true, false, " ");
                        this.Text37.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text38 occupies 24.0 to 25.2 and is the narrowest width in this run,
                            // 1.2 like Text35. The footer total Text41 matches it exactly.
                            this.Text38 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text38)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(24, 0, 1.2, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text38)).Guid = "558c9b77b0874f419e4cf4bf38d0c239";
                            this.Text38.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text38)).Name = "Text38";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text38)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text38__GetValue);
                            this.Text38.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text38.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text38.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text38.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text38.Font = new System.Drawing.Font("Arial", 7F);
                            this.Text38.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text38)).Interaction = null;
                            this.Text38.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text38.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        // Next to Text32's format, the third argument is 0 instead of 2, so no
                        // decimal part prints. Only the integer part shows, with '.' between
                        // groups of three digits. Text37, Text38, Text39, Text40, Text41, Text47,
                        // Text48 and Text49 use this same set of arguments.
                        this.Text38.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 3, true, false, " ");
                        this.Text38.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text39 is the last cell in the row, 25.2 to 26.8. Its right edge
                            // stays inside the 26.9 width given to the group footer and summary
                            // bands. The footer has no cell under it, so this column prints no
                            // group total.
                            this.Text39 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text39)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(25.2, 0, 1.6, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text39)).Guid = "4f26acc6cd2942c5be30e77c442ccf89";
                            this.Text39.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text39)).Name = "Text39";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text39)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text39__GetValue);
                            this.Text39.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text39.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text39.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text39.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text39.Font = new System.Drawing.Font("Arial", 7F);
                            this.Text39.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text39)).Interaction = null;
                            this.Text39.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text39.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text39.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 3, true, false, " ");
                        this.Text39.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text55 sits at 10 to 11.4, left of the tiled block. This method
                            // creates no detail cell between 11.4 and Text63 at 12.6. The group
                            // footer fills exactly that 11.4 to 12.6 slot with the total Text31.
                            this.Text55 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text55)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(10, 0, 1.4, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text55)).Guid = "d1e8618be3824c939b5cdce724884172";
                            this.Text55.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text55)).Name = "Text55";
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text55)).GetTag += new Stimulsoft.Report.Events.StiValueEventHandler(this.Text55__GetTag);
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text55)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text55__GetValue);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text55)).GetToolTip += new Stimulsoft.Report.Events.StiValueEventHandler(this.Text55__GetToolTip);
                            // Text55 is wired to three handlers where the other cells have one:
                            // GetValue for its text, GetTag for its tag and GetToolTip for its
                            // hover text. It is the only cell in this method with a tag or tooltip
                            // handler. Removing any of these handler methods from the class stops
                            // the code from compiling.
                            this.Text55.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(3));
                            this.Text55.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text55.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text55.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text55.Font = new System.Drawing.Font("Arial", 7F);
                            this.Text55.Indicator = null;
                            // Text55 gets its own StiInteraction object, where every other cell
                            // has Interaction = null. Drill-down is switched on for it. The object
                            // is only attached to the component later, in the Page/Parent section,
                            // so it must be created before that section runs.
                            this.Text55_Interaction = new Stimulsoft.Report.Components.StiInteraction();
                        // Only the two drill-down properties are set on the new interaction
                        // object. Every other interaction option keeps the default of a freshly
                        // constructed StiInteraction.
                        this.Text55_Interaction.DrillDownEnabled = true;
                        // With no drill-down page GUID, the drill-down is not tied to a specific
                        // page of this report.
                        this.Text55_Interaction.DrillDownPageGuid = null;
                        this.Text55.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text55.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        // This is the only format in the method with a group size of 0 in the
                        // fifth argument, and it also shows no decimals. With no grouping, a value
                        // of 12345 prints as 12345 rather than 12.345.
                        this.Text55.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 0, true, false, " ");
                        this.Text55.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text63 opens the tiled block at 12.6 and is 1.6 wide. The footer
                            // cell Text75 uses the same 12.6 and 1.6.
                            this.Text63 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text63)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(12.6, 0, 1.6, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text63)).Guid = "670432b8cb9844778125b0939d7eee41";
                            this.Text63.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text63)).Name = "Text63";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text63)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text63__GetValue);
                            this.Text63.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text63.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text63.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text63.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text63.Font = new System.Drawing.Font("Arial", 7F);
                            this.Text63.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text63)).Interaction = null;
                            this.Text63.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text63.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text63.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
                        this.Text63.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text64 fills 15.6 to 17.2. The footer cell Text76 matches it in
                            // position, width, Type 3 and all eight format arguments, so the
                            // column and its total print alike.
                            this.Text64 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text64)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(15.6, 0, 1.6, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text64)).Guid = "8a3ff8b02c4c41a7beaa62362f5455d8";
                            this.Text64.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text64)).Name = "Text64";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text64)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text64__GetValue);
                            this.Text64.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(3));
                            this.Text64.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text64.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text64.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text64.Font = new System.Drawing.Font("Arial", 7F);
                            this.Text64.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text64)).Interaction = null;
                            this.Text64.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text64.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text64.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
                        this.Text64.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text77 fills 19.8 to 21.2 and has Type 3, like Text64. The footer
                            // cell Text78 sits at the same X and width.
                            this.Text77 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text77)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(19.8, 0, 1.4, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text77)).Guid = "2898f7da8a8f4bafb24e81c03b6defb3";
                            this.Text77.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text77)).Name = "Text77";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text77)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text77__GetValue);
                            this.Text77.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(3));
                            this.Text77.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text77.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text77.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text77.Font = new System.Drawing.Font("Arial", 7F);
                            this.Text77.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text77)).Interaction = null;
                            this.Text77.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text77.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text77.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
                        this.Text77.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                        // The data band's own properties are set here, not where it is created.
                        // Its BeforePrint handler runs once per data row, ahead of the cells'
                        // GetValue handlers.
                        this.Datasp_invAuxiliar_Existencia.DataRelationName = null;
                        // Guid is null here, as on Text78, GroupFooterBand1 and
                        // ReportSummaryBand1, while the other cells carry one. None of the wiring
                        // in this method looks components up by Guid. It uses the fields directly.
                        this.Datasp_invAuxiliar_Existencia.Guid = null;
                            // The band itself has no interaction. Interaction in the detail row
                            // comes only from the cell-level objects attached to Text9, Text24 and
                            // Text55.
                            this.Datasp_invAuxiliar_Existencia.Interaction = null;
                        // A null MasterComponent means this band is not a detail of another band.
                        // It iterates its data source directly, and GroupHeaderBand1 groups its
                        // rows.
                        this.Datasp_invAuxiliar_Existencia.MasterComponent = null;
                        // This BeforePrint handler comes on top of the BeginRender, Rendering and
                        // EndRender handlers wired for the same band near the end of the method.
                        // All four must exist as methods of the class, or the method-group
                        // conversions here do not compile.
                        this.Datasp_invAuxiliar_Existencia.BeforePrint += new System.EventHandler(this.Datasp_invAuxiliar_Existencia_BeforePrint);
                            // The group footer closes each group opened by GroupHeaderBand1 and
                            // prints the per-group totals. Its Y position (9) only orders it in
                            // the designer. The runtime order comes from the Auxiliar.Components
                            // list below.
                            this.GroupFooterBand1 = new Stimulsoft.Report.Components.StiGroupFooterBand();
                        ((Stimulsoft.Report.Components.StiComponent)(this.GroupFooterBand1)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0, 9, 26.9, 0.8);
                        ((Stimulsoft.Report.StiBase)(this.GroupFooterBand1)).Name = "GroupFooterBand1";
                            // Border sides 0 and a transparent fill leave the footer band
                            // invisible as a box. Only its text cells show.
                            this.GroupFooterBand1.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.GroupFooterBand1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                            // Text34 spans 1.8 to 11.4, right after Text42 at 0 to 1.8, and ends
                            // where the total Text31 starts. The label and the totals share one
                            // 0.4-high line at y = 0 inside the 0.8-high footer, so the lower 0.4
                            // stays blank before the next group.
                            this.Text34 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text34)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(1.8, 0, 9.6, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text34)).Guid = "9b6f10874a8440c6b3f6d12c3f9e098a";
                        ((Stimulsoft.Report.StiBase)(this.Text34)).Name = "Text34";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text34)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text34__GetValue);
                            // Text34 is the label cell of the group footer. It is wider (9.6) and
                            // in a larger bold font so it spans the columns left of the totals.
                            this.Text34.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text34.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text34.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text34.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        // Text34 sets no HorAlignment, so its label keeps the component's default
                        // alignment within the 9.6-wide box.
                        this.Text34.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
                            this.Text34.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text34)).Interaction = null;
                            this.Text34.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text34.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text34.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 3, true, false, " ");
                        this.Text34.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text31 fills 11.4 to 12.6, the slot the detail row leaves empty
                            // between Text55 and Text63. Its value comes from Text31_Sum, listed
                            // first in AggregateFunctions.
                            this.Text31 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text31)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(11.4, 0, 1.2, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text31)).Guid = "e41b872157354250b615b108de7d97c7";
                            this.Text31.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text31)).Name = "Text31";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text31)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text31__GetValue);
                            // The footer total cells (Text31, Text33, Text40, Text41) are fed
                            // through aggregate objects listed in AggregateFunctions. Their
                            // GetValue handlers return the running value of those aggregates, so a
                            // cell and its aggregate must be renamed together.
                            this.Text31.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(0));
                            this.Text31.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text31.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text31.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        // Footer totals keep the 7-point size of the detail cells but in bold. A
                        // total therefore fits the same 0.4 height as the rows above it.
                        this.Text31.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            this.Text31.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text31)).Interaction = null;
                            this.Text31.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text31.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        // This is the zero-decimal format with both booleans true. Of the footer
                        // totals, Text31 and Text75 combine these two settings.
                        this.Text31.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 3, true, true, " ");
                        this.Text31.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text33 sits at 14.2 with width 1.4, exactly under the detail cell
                            // Text32. It reads Text33_Sum.
                            this.Text33 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text33)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(14.2, 0, 1.4, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text33)).Guid = "ceea518611fa48d8b5d91cc134706661";
                            this.Text33.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text33)).Name = "Text33";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text33)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text33__GetValue);
                            this.Text33.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(0));
                            this.Text33.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text33.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text33.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text33.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            this.Text33.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text33)).Interaction = null;
                            this.Text33.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text33.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        // All eight format arguments equal Text32's, so the column and its group
                        // total print with the same precision and separators.
                        this.Text33.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
                        this.Text33.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text40 sits at 22.6, under Text37, and reads Text40_Sum.
                            this.Text40 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text40)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(22.6, 0, 1.4, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text40)).Guid = "9bec712acaa14814a0152219f319f65b";
                            this.Text40.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text40)).Name = "Text40";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text40)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text40__GetValue);
                            this.Text40.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(0));
                            this.Text40.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text40.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text40.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text40.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            this.Text40.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text40)).Interaction = null;
                            this.Text40.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text40.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        // Same arguments as Text37's format, so this total prints as a whole
                        // number like the column above it.
                        this.Text40.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 3, true, false, " ");
                        this.Text40.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text41 sits at 24.0 with width 1.2, under Text38, and reads
                            // Text41_Sum.
                            this.Text41 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text41)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(24, 0, 1.2, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text41)).Guid = "2e40e419e74d41ffa929690737d96350";
                            this.Text41.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text41)).Name = "Text41";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text41)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text41__GetValue);
                            this.Text41.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(0));
                            this.Text41.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text41.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text41.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text41.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            this.Text41.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text41)).Interaction = null;
                            this.Text41.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text41.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        // Same arguments as Text38's format. Text40 and Text41 print as whole
                        // numbers like their detail columns.
                        this.Text41.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 3, true, false, " ");
                        this.Text41.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text42 takes the leftmost footer slot, 0 to 1.8, and is created with
                            // Type 3 like Text35 and Text64.
                            this.Text42 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text42)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0, 0, 1.8, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text42)).Guid = "1f38e369d3c64fed8e35fa724d973504";
                        ((Stimulsoft.Report.StiBase)(this.Text42)).Name = "Text42";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text42)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text42__GetValue);
                            this.Text42.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(3));
                            this.Text42.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text42.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text42.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text42.Font = new System.Drawing.Font("Arial", 7F);
                            this.Text42.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text42)).Interaction = null;
                            this.Text42.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        // Text42 is drawn with a white text brush on a transparent background. Its
                        // date value is present in the footer but does not show on a white page.
                        this.Text42.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.White);
                        // Unlike its numeric neighbours, this cell uses a date format, fixed as
                        // day/month/year regardless of the machine's culture.
                        this.Text42.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiDateFormatService("dd/MM/yyyy", " ");
                        this.Text42.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text57 sits at 18.4, the same X and width as the detail cell Text36.
                            // It has two aggregate objects, Text57_Sum1 and Text57_Sum2, and its
                            // GetValue handler works from both.
                            this.Text57 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text57)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(18.4, 0, 1.4, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text57)).Guid = "d40f0e71a30f4754a1d92725805a0aad";
                            this.Text57.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text57)).Name = "Text57";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text57)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text57__GetValue);
                            // The cells fed by two aggregates (Text57, Text78, Text49) use Type 2,
                            // and those fed by one Sum use Type 0. Keep this pairing if a cell
                            // gains or loses an aggregate.
                            this.Text57.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text57.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text57.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text57.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text57.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            this.Text57.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text57)).Interaction = null;
                            this.Text57.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text57.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text57.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, true, " ");
                        this.Text57.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text75 fills 12.6 to 14.2, the footer slot under Text63. In this
                            // method no entry in AggregateFunctions is named after Text75 or
                            // Text76.
                            this.Text75 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text75)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(12.6, 0, 1.6, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text75)).Guid = "10b43e5066104f9889273526712b504d";
                            this.Text75.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text75)).Name = "Text75";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text75)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text75__GetValue);
                            // Text75 and Text76 sit at the same X offsets as the detail cells
                            // Text63 and Text64. They are the footer values for those two columns.
                            this.Text75.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text75.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text75.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text75.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text75.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            this.Text75.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text75)).Interaction = null;
                            this.Text75.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text75.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text75.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 3, true, true, " ");
                        this.Text75.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text76 fills 15.6 to 17.2 under Text64 and, like Text75, is not
                            // named in the aggregate list. Its value comes from its GetValue
                            // handler alone.
                            this.Text76 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text76)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(15.6, 0, 1.6, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text76)).Guid = "e8cceef80bf344f7830d140fe4dc33a8";
                            this.Text76.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text76)).Name = "Text76";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text76)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text76__GetValue);
                            this.Text76.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(3));
                            this.Text76.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text76.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text76.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text76.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            this.Text76.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text76)).Interaction = null;
                            this.Text76.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text76.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text76.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
                        this.Text76.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text78 is built in a different order from its siblings, and its Guid
                            // is set to null further down. Nothing below depends on that order,
                            // because every property is set before the component is attached to a
                            // band.
                            this.Text78 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text78)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(19.8, 0, 1.4, 0.4);
                            this.Text78.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(2));
                        ((Stimulsoft.Report.StiBase)(this.Text78)).Name = "Text78";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text78)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text78__GetValue);
                            // Text78 mirrors Text57: two aggregate objects (Text78_Sum1 and
                            // Text78_Sum2) and Type 2. It sits at 19.8, under the detail cell
                            // Text77.
                            this.Text78.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text78.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text78.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text78.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text78.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text78)).Guid = null;
                            this.Text78.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text78)).Interaction = null;
                            this.Text78.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text78.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text78.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, true, " ");
                        this.Text78.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            ((Stimulsoft.Report.Components.StiComponent)(this.GroupFooterBand1)).Guid = null;
                        ((Stimulsoft.Report.Components.StiComponent)(this.GroupFooterBand1)).Interaction = null;
                            // The report summary band prints once, after the last group. Its
                            // totals (Text45 to Text49) run over the whole data set, not per
                            // group.
                            this.ReportSummaryBand1 = new Stimulsoft.Report.Components.StiReportSummaryBand();
                        ((Stimulsoft.Report.Components.StiComponent)(this.ReportSummaryBand1)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0, 10.6, 26.9, 1.8);
                        ((Stimulsoft.Report.StiBase)(this.ReportSummaryBand1)).Name = "ReportSummaryBand1";
                            // The summary band starts at y 10.6, below the footer's 9 to 9.8 span
                            // in the designer, and is 1.8 high. Inside it the captions sit at y
                            // 0.4 to 1.0 and the totals at 1.0 to 1.4, which leaves 0.4 spare
                            // below.
                            this.ReportSummaryBand1.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.ReportSummaryBand1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                            // Text44 is the label for the grand totals, in the same 9-point bold
                            // font as the group label Text34.
                            this.Text44 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text44)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(2, 0.4, 9.4, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text44)).Guid = "1d25f5760d5c4c8ca8faa21407df476d";
                        ((Stimulsoft.Report.StiBase)(this.Text44)).Name = "Text44";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text44)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text44__GetValue);
                            // Text44 runs from x 2 to 11.4 (2 + 9.4). Its right edge matches
                            // Text34's (1.8 + 9.6), so the group label and the grand-total label
                            // end at the same X.
                            this.Text44.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text44.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text44.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text44.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        // Like Text34, this label sets no HorAlignment and keeps the default. It
                        // uses the 9-point bold font to set it apart from the 7-point totals to
                        // its right.
                        this.Text44.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
                            this.Text44.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text44)).Interaction = null;
                            this.Text44.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text44.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text44.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 3, true, false, " ");
                        this.Text44.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // The summary total cells are wider (2 to 2.8) than the detail columns
                            // and are not aligned to their X offsets. They form their own block
                            // beneath the caption cells Text50 to Text54.
                            this.Text45 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text45)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(14, 1, 2, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text45)).Guid = "3862ee4135ae4ddd90928abe5c9bb792";
                            // Summary cells use alignment value 1 where detail and footer value
                            // cells use 2. Text45 covers 14 to 16 at y 1, directly under the
                            // caption Text51, which has the same X and width.
                            this.Text45.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(1));
                        ((Stimulsoft.Report.StiBase)(this.Text45)).Name = "Text45";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text45)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text45__GetValue);
                            this.Text45.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(0));
                            this.Text45.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text45.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text45.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text45.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            this.Text45.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text45)).Interaction = null;
                            this.Text45.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text45.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        // Text45 and Text46 use the two-decimal format, and Text47, Text48 and
                        // Text49 the zero-decimal one. A grand total therefore prints with the
                        // same precision as the detail columns of the same kind.
                        this.Text45.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
                        this.Text45.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text46 covers 16 to 18 under the caption Text50 and reads
                            // Text46_Sum.
                            this.Text46 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text46)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(16, 1, 2, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text46)).Guid = "01a949fa45554951be54a286d2bcbe24";
                            this.Text46.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(1));
                        ((Stimulsoft.Report.StiBase)(this.Text46)).Name = "Text46";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text46)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text46__GetValue);
                            this.Text46.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(0));
                            this.Text46.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text46.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text46.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text46.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            this.Text46.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text46)).Interaction = null;
                            this.Text46.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text46.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text46.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 2, ".", 3, true, false, " ");
                        this.Text46.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text47 covers 18.6 to 21.4 under Text52. Between Text46's right edge
                            // at 18 and 18.6 the summary row leaves a 0.6 gap.
                            this.Text47 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text47)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(18.6, 1, 2.8, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text47)).Guid = "f53374a423b347348556adf28907faa8";
                            this.Text47.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(1));
                        ((Stimulsoft.Report.StiBase)(this.Text47)).Name = "Text47";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text47)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text47__GetValue);
                            this.Text47.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(0));
                            this.Text47.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text47.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text47.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text47.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            this.Text47.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text47)).Interaction = null;
                            this.Text47.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text47.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text47.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 3, true, false, " ");
                        this.Text47.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text48 covers 21.4 to 24.2 under Text53, flush against Text47, and
                            // reads Text48_Sum.
                            this.Text48 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text48)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(21.4, 1, 2.8, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text48)).Guid = "1e594fe8e0524e3dae761b6fcc8fdd39";
                            this.Text48.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(1));
                        ((Stimulsoft.Report.StiBase)(this.Text48)).Name = "Text48";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text48)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text48__GetValue);
                            this.Text48.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(0));
                            this.Text48.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text48.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text48.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text48.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            this.Text48.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text48)).Interaction = null;
                            this.Text48.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text48.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text48.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 3, true, false, " ");
                        this.Text48.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text49 has two aggregates (Text49_Sum1 and Text49_Sum2). Its value
                            // is derived from both, so both must stay in AggregateFunctions.
                            this.Text49 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text49)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(24.2, 1, 2.6, 0.4);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text49)).Guid = "eb9448e22d2f4ffd97fb770316441af6";
                            // Text49 covers 24.2 to 26.8 under Text54. Its right edge at 26.8
                            // matches the last detail cell, Text39.
                            this.Text49.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(1));
                        ((Stimulsoft.Report.StiBase)(this.Text49)).Name = "Text49";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text49)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text49__GetValue);
                            // Text49 has two aggregates, so it uses Type 2 like Text57 and Text78,
                            // not the 0 of the single-Sum totals beside it.
                            this.Text49.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text49.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text49.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(0), System.Drawing.Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text49.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
                        this.Text49.Font = new System.Drawing.Font("Arial", 7F, System.Drawing.FontStyle.Bold);
                            this.Text49.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text49)).Interaction = null;
                            this.Text49.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text49.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
                        this.Text49.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ",", 0, ".", 3, true, false, " ");
                        this.Text49.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text50 to Text54 are the caption boxes above the summary totals, one
                            // row higher at y = 0.4. Each caption's X and width match the total
                            // below it.
                            this.Text50 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text50)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(16, 0.4, 2, 0.6);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text50)).Guid = "6766b58bf36d4d35a6dbba9a13c62a7c";
                            // Text50 covers 16 to 18, above the total Text46. Captions are 0.6
                            // high, 0.2 taller than the totals, and end at y 1.0 exactly where the
                            // totals begin.
                            this.Text50.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(1));
                        ((Stimulsoft.Report.StiBase)(this.Text50)).Name = "Text50";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text50)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text50__GetValue);
                            // Each caption gets its text from a GetValue handler, not from a fixed
                            // string in this method, so changing a caption means changing its
                            // handler.
                            this.Text50.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text50.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            // A border sides value of 15 draws all four sides. This is the only
                            // place in this part that gives cells a visible frame and a coloured
                            // fill.
                            this.Text50.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(15), System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            // The caption fill is the only solid background set in this method. It
                            // applies to Text50 to Text54 alike.
                            this.Text50.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(234)))), ((int)(((byte)(221))))));
                        // Captions use 8-point bold, between the 7-point totals and the 9-point
                        // labels.
                        this.Text50.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Bold);
                            this.Text50.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text50)).Interaction = null;
                            this.Text50.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        // The text brush uses the same ARGB value as the border colour, so caption
                        // text and frame share one colour while the fill uses a different one.
                        this.Text50.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
                        this.Text50.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text51 is created after Text50 but sits to its left, at 14 to 16,
                            // above the total Text45. Creation order here does not decide
                            // position. ClientRectangle does.
                            this.Text51 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text51)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(14, 0.4, 2, 0.6);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text51)).Guid = "24d56a0227b8481b8fb57aebc42d5e73";
                            this.Text51.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(1));
                        ((Stimulsoft.Report.StiBase)(this.Text51)).Name = "Text51";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text51)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text51__GetValue);
                            this.Text51.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text51.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text51.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(15), System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text51.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(234)))), ((int)(((byte)(221))))));
                        this.Text51.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Bold);
                            this.Text51.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text51)).Interaction = null;
                            this.Text51.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text51.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
                        this.Text51.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text52 covers 18.6 to 21.4, above Text47. Like Text47, it is 2.8
                            // wide.
                            this.Text52 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text52)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(18.6, 0.4, 2.8, 0.6);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text52)).Guid = "aa164600b61a4348854ff72ec36cae90";
                            this.Text52.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(1));
                        ((Stimulsoft.Report.StiBase)(this.Text52)).Name = "Text52";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text52)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text52__GetValue);
                            this.Text52.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text52.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text52.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(15), System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text52.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(234)))), ((int)(((byte)(221))))));
                        this.Text52.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Bold);
                            this.Text52.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text52)).Interaction = null;
                            this.Text52.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text52.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
                        this.Text52.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text53 covers 21.4 to 24.2, above Text48.
                            this.Text53 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text53)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(21.4, 0.4, 2.8, 0.6);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text53)).Guid = "bba503f7b679459b8c2b5f60778be34e";
                            this.Text53.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(1));
                        ((Stimulsoft.Report.StiBase)(this.Text53)).Name = "Text53";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text53)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text53__GetValue);
                            this.Text53.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text53.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text53.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(15), System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text53.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(234)))), ((int)(((byte)(221))))));
                        this.Text53.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Bold);
                            this.Text53.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text53)).Interaction = null;
                            this.Text53.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text53.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
                        this.Text53.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                            // Text54 covers 24.2 to 26.8, above Text49. Its 2.6 width differs from
                            // the 2.8 of the two captions before it, matching the total below.
                            this.Text54 = new Stimulsoft.Report.Components.StiText();
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text54)).ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(24.2, 0.4, 2.6, 0.6);
                        ((Stimulsoft.Report.Components.StiComponent)(this.Text54)).Guid = "9780b6a3261240cbb85d449828cbea7f";
                            this.Text54.HorAlignment = ((Stimulsoft.Base.Drawing.StiTextHorAlignment)(1));
                        ((Stimulsoft.Report.StiBase)(this.Text54)).Name = "Text54";
                        ((Stimulsoft.Report.Components.StiSimpleText)(this.Text54)).GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text54__GetValue);
                            this.Text54.Type = ((Stimulsoft.Report.Components.StiSystemTextType)(2));
                            this.Text54.VertAlignment = ((Stimulsoft.Base.Drawing.StiVertAlignment)(1));
                            this.Text54.Border = new Stimulsoft.Base.Drawing.StiBorder((Stimulsoft.Base.Drawing.StiBorderSides)(15), System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
                            this.Text54.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(234)))), ((int)(((byte)(221))))));
                        this.Text54.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Bold);
                            this.Text54.Indicator = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Text54)).Interaction = null;
                            this.Text54.Margins = new Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0);
                        this.Text54.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
                        this.Text54.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0f, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
                        ((Stimulsoft.Report.Components.StiComponent)(this.ReportSummaryBand1)).Guid = null;
                        ((Stimulsoft.Report.Components.StiComponent)(this.ReportSummaryBand1)).Interaction = null;
                        // Page-level settings for the single report page, Auxiliar.
                        this.Auxiliar.ExcelSheetValue = null;
                            ((Stimulsoft.Report.Components.StiComponent)(this.Auxiliar)).Interaction = null;
                            // Margins of 0.5 on each side apply to the single page. The content
                            // bands are up to 26.9 wide, so the page width minus 1.0 of margins
                            // has to be at least that.
                            this.Auxiliar.Margins = new Stimulsoft.Report.Components.StiMargins(0.5, 0.5, 0.5, 0.5);
                            // The watermark object is created here but only assigned to the page
                            // at the end of this block.
                            this.Auxiliar_Watermark = new Stimulsoft.Report.Components.StiWatermark();
                        // A 100-point font is set for watermark text. No text is assigned in this
                        // method, so nothing prints from it unless text is set elsewhere.
                        this.Auxiliar_Watermark.Font = new System.Drawing.Font("Arial", 100F);
                        // With no image, the watermark has no picture to print either.
                        this.Auxiliar_Watermark.Image = null;
                        // The watermark brush has an alpha of 50 out of 255, so any watermark text
                        // would print faint behind the content. No text is assigned here.
                        this.Auxiliar_Watermark.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(50)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))), ((int)(((byte)(0))))));
                            // A new printer-settings object is created for each run of this
                            // method, replacing whatever the base report held.
                            this.Auxiliar_de_Existencia_PrinterSettings = new Stimulsoft.Report.Print.StiPrinterSettings();
                        // The printer settings object is installed on the base report, so printing
                        // uses these settings rather than a default.
                        base.PrinterSettings = this.Auxiliar_de_Existencia_PrinterSettings;
                        ((Stimulsoft.Report.Components.StiComponent)(this.Auxiliar)).Report = this;
                        // Attaching the watermark completes the page object. In the block that
                        // follows, Page always points at Auxiliar, while Parent names the band the
                        // component sits in, or Auxiliar itself for the bands and the twelve loose
                        // text cells. Text9, Text24 and Text55 also get their interaction objects
                        // attached there, alongside their Page and Parent.
                        this.Auxiliar.Watermark = this.Auxiliar_Watermark;
            ((Stimulsoft.Report.Components.StiComponent)(this.PageHeaderBand1)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.PageHeaderBand1)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text1)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text1)).Parent = this.PageHeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text6)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text6)).Parent = this.PageHeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text73)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text73)).Parent = this.PageHeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text2)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text2)).Parent = this.PageHeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text3)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text3)).Parent = this.PageHeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text4)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text4)).Parent = this.PageHeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text5)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text5)).Parent = this.PageHeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text7)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text7)).Parent = this.PageHeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text19)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text19)).Parent = this.PageHeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text29)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text29)).Parent = this.PageHeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text30)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text30)).Parent = this.PageHeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text56)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text56)).Parent = this.PageHeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.PageFooterBand1)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.PageFooterBand1)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text43)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text43)).Parent = this.PageFooterBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text65)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text65)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text67)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text67)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text69)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text69)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text62)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text62)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text66)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text66)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text68)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text68)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text71)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text71)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text74)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text74)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text70)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text70)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text72)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text72)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text60)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text60)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text61)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text61)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.GroupHeaderBand1)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.GroupHeaderBand1)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.HeaderBand1)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.HeaderBand1)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text10)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text10)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text12)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text12)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text13)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text13)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text14)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text14)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text8)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text8)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text17)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text17)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text18)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text18)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text20)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text20)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text16)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text16)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text25)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text25)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text26)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text26)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text27)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text27)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text28)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text28)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text23)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text23)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text58)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text58)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text59)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text59)).Parent = this.HeaderBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invAuxiliar_Existencia)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Datasp_invAuxiliar_Existencia)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text11)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text11)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text9)).Interaction = this.Text9_Interaction;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text9)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text9)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text15)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text15)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text22)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text22)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text24)).Interaction = this.Text24_Interaction;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text24)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text24)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text32)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text32)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text35)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text35)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text36)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text36)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text21)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text21)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text37)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text37)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text38)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text38)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text39)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text39)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text55)).Interaction = this.Text55_Interaction;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text55)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text55)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text63)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text63)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text64)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text64)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text77)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text77)).Parent = this.Datasp_invAuxiliar_Existencia;
            ((Stimulsoft.Report.Components.StiComponent)(this.GroupFooterBand1)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.GroupFooterBand1)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text34)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text34)).Parent = this.GroupFooterBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text31)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text31)).Parent = this.GroupFooterBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text33)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text33)).Parent = this.GroupFooterBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text40)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text40)).Parent = this.GroupFooterBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text41)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text41)).Parent = this.GroupFooterBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text42)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text42)).Parent = this.GroupFooterBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text57)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text57)).Parent = this.GroupFooterBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text75)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text75)).Parent = this.GroupFooterBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text76)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text76)).Parent = this.GroupFooterBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text78)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text78)).Parent = this.GroupFooterBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.ReportSummaryBand1)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.ReportSummaryBand1)).Parent = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text44)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text44)).Parent = this.ReportSummaryBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text45)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text45)).Parent = this.ReportSummaryBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text46)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text46)).Parent = this.ReportSummaryBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text47)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text47)).Parent = this.ReportSummaryBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text48)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text48)).Parent = this.ReportSummaryBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text49)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text49)).Parent = this.ReportSummaryBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text50)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text50)).Parent = this.ReportSummaryBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text51)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text51)).Parent = this.ReportSummaryBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text52)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text52)).Parent = this.ReportSummaryBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text53)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text53)).Parent = this.ReportSummaryBand1;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text54)).Page = this.Auxiliar;
            ((Stimulsoft.Report.Components.StiComponent)(this.Text54)).Parent = this.ReportSummaryBand1;

            // Render events for the group header and data band. Begin, Rendering and End handlers
            // run in that order for each pass. Running totals or state kept in these handlers
            // depend on that order.
            this.GroupHeaderBand1.BeginRender += new System.EventHandler(this.GroupHeaderBand1__BeginRender);
            // Because the group header and the data band use separate handler methods, any running
            // value they exchange has to be held outside those methods, for example in fields of
            // this partial class.
            this.Datasp_invAuxiliar_Existencia.BeginRender += new System.EventHandler(this.Datasp_invAuxiliar_Existencia__BeginRender);
            // The group header's EndRender handler is wired here. Every EndRender handler in this
            // method, like the other handlers, is a method of this class.
            this.GroupHeaderBand1.EndRender += new System.EventHandler(this.GroupHeaderBand1__EndRender);
            this.Datasp_invAuxiliar_Existencia.EndRender += new System.EventHandler(this.Datasp_invAuxiliar_Existencia__EndRender);
            this.GroupHeaderBand1.Rendering += new System.EventHandler(this.GroupHeaderBand1__Rendering);
            // Rendering is wired last for both bands. The order of subscription here does not
            // change when the engine raises each event. It only decides which handlers are
            // attached.
            this.Datasp_invAuxiliar_Existencia.Rendering += new System.EventHandler(this.Datasp_invAuxiliar_Existencia__Rendering);
            // The report-level EndRender fires once after the whole report has rendered, after all
            // band events above.
            this.EndRender += new System.EventHandler(this.Auxiliar_de_ExistenciaWordsToEnd__EndRender);
            
            // Every aggregate object the report evaluates must be listed here. An aggregate that
            // is missing is never updated and its cell keeps its initial value. Text57, Text78 and
            // Text49 each need two entries.
            this.AggregateFunctions= new object[]
            {
                    Text31_Sum,
                    Text33_Sum,
                    Text40_Sum,
                    Text41_Sum,
                    Text57_Sum1,
                    Text57_Sum2,
                    Text78_Sum1,
                    Text78_Sum2,
                    Text45_Sum,
                    Text46_Sum,
                    Text47_Sum,
                    Text48_Sum,
                    Text49_Sum1,
                    Text49_Sum2};
                // Each band's child list is cleared before AddRange, so running this setup twice
                // does not add duplicate components. Children are drawn in list order, so later
                // items paint over earlier ones where they overlap.
                this.PageHeaderBand1.Components.Clear();
                        // The page header receives twelve cells, the same twelve whose Parent was
                        // set to PageHeaderBand1 above. Keep the Parent assignments and this list
                        // in step when adding or removing a cell.
                        this.PageHeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
                this.Text1,
                this.Text6,
                this.Text73,
                this.Text2,
                this.Text3,
                this.Text4,
                this.Text5,
                this.Text7,
                this.Text19,
                this.Text29,
                this.Text30,
                this.Text56});
                        // The page footer holds a single cell, Text43, the only component parented
                        // to PageFooterBand1.
                        this.PageFooterBand1.Components.Clear();
                        this.PageFooterBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
                this.Text43});
                        // The column header band receives sixteen cells, matching the sixteen
                        // parented to HeaderBand1 above. Text8 is listed out of numeric order, as
                        // the Parent assignments have it.
                        this.HeaderBand1.Components.Clear();
                        this.HeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
                this.Text10,
                this.Text12,
                this.Text13,
                this.Text14,
                this.Text8,
                this.Text17,
                this.Text18,
                this.Text20,
                this.Text16,
                this.Text25,
                this.Text26,
                this.Text27,
                this.Text28,
                this.Text23,
                this.Text58,
                this.Text59});
                        // Only the components listed here repeat per data row. A cell parented to
                        // this band above but left out of this list would not render.
                        this.Datasp_invAuxiliar_Existencia.Components.Clear();
                        // Sixteen cells repeat per row. Five of them (Text11, Text9, Text15,
                        // Text22, Text24) are created outside this method, and eleven are finished
                        // here.
                        this.Datasp_invAuxiliar_Existencia.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
                this.Text11,
                this.Text9,
                this.Text15,
                this.Text22,
                this.Text24,
                this.Text32,
                this.Text35,
                this.Text36,
                this.Text21,
                this.Text37,
                this.Text38,
                this.Text39,
                this.Text55,
                this.Text63,
                this.Text64,
                this.Text77});
                        // The footer list holds ten cells: the two labels Text34 and Text42 and
                        // eight totals. The aggregate-fed ones among them read the sums listed in
                        // AggregateFunctions.
                        this.GroupFooterBand1.Components.Clear();
                        this.GroupFooterBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
                this.Text34,
                this.Text31,
                this.Text33,
                this.Text40,
                this.Text41,
                this.Text42,
                this.Text57,
                this.Text75,
                this.Text76,
                this.Text78});
                        // The summary list holds eleven cells: the label Text44, the five totals
                        // Text45 to Text49 and their five captions Text50 to Text54.
                        this.ReportSummaryBand1.Components.Clear();
                        this.ReportSummaryBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
                this.Text44,
                this.Text45,
                this.Text46,
                this.Text47,
                this.Text48,
                this.Text49,
                this.Text50,
                this.Text51,
                this.Text52,
                this.Text53,
                this.Text54});
                        // This list gives the vertical order of the bands at render time: page
                        // header and footer, loose text cells, then group header, column header,
                        // data, group footer, summary. Moving GroupFooterBand1 before the data
                        // band, for example, breaks the grouping layout.
                        this.Auxiliar.Components.Clear();
                        // The twelve loose text cells listed here have Auxiliar as their Parent
                        // rather than a band. They are placed directly on the page and are not
                        // repeated per row or per group.
                        this.Auxiliar.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
                this.PageHeaderBand1,
                this.PageFooterBand1,
                this.Text65,
                this.Text67,
                this.Text69,
                this.Text62,
                this.Text66,
                this.Text68,
                this.Text71,
                this.Text74,
                this.Text70,
                this.Text72,
                this.Text60,
                this.Text61,
                this.GroupHeaderBand1,
                this.HeaderBand1,
                this.Datasp_invAuxiliar_Existencia,
                this.GroupFooterBand1,
                this.ReportSummaryBand1});
                        // The report has exactly one page, so clearing Pages first leaves only
                        // Auxiliar.
                        base.Pages.Clear();
                        // Auxiliar must be in Pages before the report renders. The Report
                        // back-reference set on the page earlier and this list tie page and report
                        // together in both directions.
                        base.Pages.AddRange(new Stimulsoft.Report.Components.StiPage[] {
                this.Auxiliar});
                        // Columns of the sp_Registro_Sel source. The names must match the result
                        // set of the procedure exactly, or the column reads empty. The declared
                        // types set the .NET type the handlers receive.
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
                new Stimulsoft.Report.Dictionary.StiDataColumn("codigo_postal", "codigo_postal", "codigo_postal", typeof(string)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("codigo_actividad", "codigo_actividad", "codigo_actividad", typeof(int)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("nombre_rep", "nombre_rep", "nombre_rep", typeof(string)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("rut_rep", "rut_rep", "rut_rep", typeof(int)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("dv_rep", "dv_rep", "dv_rep", typeof(string)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("giro", "giro", "giro", typeof(string)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("oficina_sii", "oficina_sii", "oficina_sii", typeof(string)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("fecha_resol", "fecha_resol", "fecha_resol", typeof(System.DateTime)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("numero_resol", "numero_resol", "numero_resol", typeof(int)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("observaciones", "observaciones", "observaciones", typeof(string)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("Comuna", "Comuna", "Comuna", typeof(string)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("nombre_fantasia", "nombre_fantasia", "nombre_fantasia", typeof(string))});
                        // sp_Registro_Sel gets its 23 columns but no parameters and no Type in
                        // this method. Its command is built by Getsp_Registro_Sel_SqlCommand,
                        // wired to its Connecting event at the end, and the ledger source gets the
                        // same treatment from Getsp_invAuxiliar_Existencia_SqlCommand.
                        base.DataSources.Add(this.sp_Registro_Sel);
                        // Columns of the ledger source. Quantities are decimal while debe, haber
                        // and saldo are long, so amount totals are whole numbers and quantity
                        // totals can carry decimals.
                        this.sp_invAuxiliar_Existencia.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
                new Stimulsoft.Report.Dictionary.StiDataColumn("codbus", "codbus", "codbus", typeof(string)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("grudoc", "grudoc", "grudoc", typeof(int)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("coddoc", "coddoc", "coddoc", typeof(int)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("fecdoc", "fecdoc", "fecdoc", typeof(System.DateTime)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("numinv", "numinv", "numinv", typeof(long)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("nomart", "nomart", "nomart", typeof(string)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("abruni", "abruni", "abruni", typeof(string)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("entrada", "entrada", "entrada", typeof(decimal)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("salida", "salida", "salida", typeof(decimal)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("preuni", "preuni", "preuni", typeof(decimal)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("costo", "costo", "costo", typeof(decimal)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("debe", "debe", "debe", typeof(long)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("haber", "haber", "haber", typeof(long)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("alias_doc", "alias_doc", "alias_doc", typeof(string)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("operac", "operac", "operac", typeof(string)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("stock", "stock", "stock", typeof(decimal)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("saldo", "saldo", "saldo", typeof(long)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("fecing", "fecing", "fecing", typeof(System.DateTime)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("orden", "orden", "orden", typeof(long)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("sistema", "sistema", "sistema", typeof(int)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("horadoc", "horadoc", "horadoc", typeof(System.DateTime)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("fecha", "fecha", "fecha", typeof(System.DateTime)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("linea", "linea", "linea", typeof(long)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("orden2", "orden2", "orden2", typeof(long)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("entradaalt", "entradaaalt", "entradaaalt", typeof(decimal)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("num_linea", "num_linea", "num_linea", typeof(long)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("salidaalt", "salidaalt", "salidaalt", typeof(decimal)),
                new Stimulsoft.Report.Dictionary.StiDataColumn("stockalt", "stockalt", "stockalt", typeof(decimal))});
                        // Parameter order and names must match the stored procedure signature. The
                        // declared lengths (30 for item codes, 10 for family and subfamily codes)
                        // bound what is sent for each range limit.
                        this.sp_invAuxiliar_Existencia.Parameters.AddRange(new Stimulsoft.Report.Dictionary.StiDataParameter[] {
                new Stimulsoft.Report.Dictionary.StiDataParameter("@fechai", (int)System.Data.SqlDbType.DateTime, 0),
                new Stimulsoft.Report.Dictionary.StiDataParameter("@fechaf", (int)System.Data.SqlDbType.DateTime, 0),
                new Stimulsoft.Report.Dictionary.StiDataParameter("@codbusi", (int)System.Data.SqlDbType.VarChar, ((int)(30))),
                new Stimulsoft.Report.Dictionary.StiDataParameter("@codbusf", (int)System.Data.SqlDbType.VarChar, ((int)(30))),
                new Stimulsoft.Report.Dictionary.StiDataParameter("@famini", (int)System.Data.SqlDbType.VarChar, ((int)(10))),
                new Stimulsoft.Report.Dictionary.StiDataParameter("@famfin", (int)System.Data.SqlDbType.VarChar, ((int)(10))),
                new Stimulsoft.Report.Dictionary.StiDataParameter("@subini", (int)System.Data.SqlDbType.VarChar, ((int)(10))),
                new Stimulsoft.Report.Dictionary.StiDataParameter("@subfin", (int)System.Data.SqlDbType.VarChar, ((int)(10)))});
                        // The source is added to the dictionary before its Type is set. The
                        // Connecting handler wired below builds the actual command when the report
                        // connects.
                        base.DataSources.Add(this.sp_invAuxiliar_Existencia);
                        // Marking the source as a stored procedure makes its query text run as a
                        // procedure name with the parameters above, not as an ad hoc SQL
                        // statement.
                        this.sp_invAuxiliar_Existencia.Type = Stimulsoft.Report.Dictionary.StiSqlSourceType.StoredProcedure;
                        // Both data sources resolve their connection through this database entry
                        // by its name. Renaming the entry without renaming the sources' references
                        // leaves them without a connection. The long Connect Timeout allows for
                        // slow runs of the procedure over wide date ranges.
                        base.Dictionary.Databases.Add(new Stimulsoft.Report.Dictionary.StiSqlDatabase("ConexiónPeldarexAlremex", "ConexiónPeldarexAlremex", "Failover Partner=203.0.113.10,1433;Integrated Security=False;Data Source=db.inventario.example,49172;Initial Catalog=INVENTARIO_DB;Password=<password>;Persist Security Info=True;" +
                        "User ID=<user>;Connect Timeout=300", false));

                ((Stimulsoft.Report.Dictionary.StiDataSource)(this.sp_Registro_Sel)).Connecting += new System.EventHandler(this.Getsp_Registro_Sel_SqlCommand);
                ((Stimulsoft.Report.Dictionary.StiDataSource)(this.sp_invAuxiliar_Existencia)).Connecting += new System.EventHandler(this.Getsp_invAuxiliar_Existencia_SqlCommand);
        }
        
        
    }
}
