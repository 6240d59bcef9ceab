/*
 * Builds a Stimulsoft price-list report for one A4 page layout: a title band with the report name,
 * company and date, a caption band, a header line for each family, and one row for each row of
 * ListaPrecios. InitializeComponent creates the data sources, relations, variable, page, bands and
 * text cells. It then links each cell to its band and page, fills the component collections, and
 * registers the relations, columns, database and Connecting handlers. At render time each
 * Connecting handler sets its source's SQL command and parameter values just before the query. The
 * GetValue handlers then read the current row of ListaPrecios or sp_Registro_Sel to produce each
 * cell's text. The public fields codlist and RutEmpresa are read only when those commands are
 * built, so callers must set them before rendering. Warning 1591, for missing XML comments on
 * public members, is turned off here and turned back on by the restore at the end.
 */
#pragma warning disable 1591

namespace Reports
{
    using System;
    using System.Drawing;
    using System.Drawing.Printing;
    using System.Data;
    using Stimulsoft.Controls;
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Dialogs;
    using Stimulsoft.Report.Components;
    
    /// <summary>
    /// Inherits the Dictionary, DataSources, Pages, Styles and PrinterSettings members that
    /// InitializeComponent fills. The nested classes near the end give typed access to each
    /// source's columns.
    /// </summary>
    public class Report : Stimulsoft.Report.StiReport
    {
        /// <summary>
        /// Family to subfamily relation on codfam. It is registered in the dictionary after
        /// ParentNombre, and its name is the key used by GetParentData.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiDataRelation Parentrelacionfamsub;
        /// <summary>
        /// Subfamily to article relation on the codfam and codsub pair. The name "Relación" is the
        /// lookup key, and "Nombre" is its alias.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiDataRelation ParentNombre;
        /// <summary>
        /// The same value is set twice in InitializeComponent, once as a dictionary variable and
        /// once on this field. Only the field feeds the sp_Registro_Sel command, so a change must
        /// touch both to stay consistent in the designer.
        /// </summary>
        public int RutEmpresa;
        /// <summary>The price list printed (sp_VenInforme_ListaPrecio @codlist); the program sets it.</summary>
        public int codlist = 1;
        /// <summary>
        /// A4 page, 21 by 29.7 cm, with 1 cm margins on every side, which leaves 19 cm of usable
        /// width. All bands are 19 cm wide. Header cells and data cells share the same column
        /// edges: family 0 to 1.4, subfamily 1.4 to 3.4, code 3.4 to 6, description 6 to 13.6,
        /// barcode 13.6 to 17.2, and price 17.2 to 19. Moving one column means moving its partner
        /// in the other band.
        /// </summary>
        public Stimulsoft.Report.Components.StiPage Page1;
        /// <summary>
        /// CanShrink lets the title band lose empty height. Its texts hold the report name,
        /// subtitle, company and date.
        /// </summary>
        public Stimulsoft.Report.Components.StiReportTitleBand ReportTitleBand1;
        /// <summary>
        /// Report-name cell in the title band, 18 pt, with a bottom border, 14.31 cm wide at the
        /// band's left edge.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text5;
        /// <summary>
        /// Subtitle cell under the title, starting 0.98 cm down and 8.6 cm wide.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text32;
        /// <summary>
        /// Company-name cell, right-aligned at 12.8 cm with a width of 6.11 cm. Text35__GetValue
        /// fills it from sp_Registro_Sel.empresa.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text35;
        /// <summary>
        /// Date cell under the company name, right-aligned, 5.4 cm wide from 13.4 cm, which leaves
        /// it ending at 18.8 cm.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text34;
        /// <summary>
        /// Printed after the title band and before the groups. It holds the column captions whose
        /// widths line up with the data band cells.
        /// </summary>
        public Stimulsoft.Report.Components.StiHeaderBand HeaderBand1;
        /// <summary>
        /// Description caption, bold 9 pt with a border on all sides and a filled background, like
        /// every caption in HeaderBand1.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text11;
        /// <summary>
        /// Code caption over the codbus cells. It shares the filled, bordered look of the other
        /// five captions.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text10;
        /// <summary>
        /// Barcode caption. It uses the same edges, 13.6 and 3.6 cm wide, as the codbar data cell
        /// below it.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text4;
        /// <summary>
        /// Price caption. It is the only caption given an interaction, Text1_Interaction, which is
        /// assigned in the property-connections section.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text1;
        /// <summary>
        /// Clicking the price header re-sorts by the named column. The name uses the band's name,
        /// not the data source name, so renaming the band must update this string too.
        /// </summary>
        public Stimulsoft.Report.Components.StiInteraction Text1_Interaction;
        /// <summary>
        /// Family caption over the family-code cell Text7, both 1.4 cm wide from the left edge.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text3;
        /// <summary>
        /// Subfamily caption over Text8, both 2 cm wide starting at 1.4 cm.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text6;
        /// <summary>
        /// Holds only the family line, Text9. CanGrow is false, so a long family name is clipped at
        /// 1 cm of height.
        /// </summary>
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand1;
        /// <summary>
        /// Sits 0.29 cm down in the 1 cm group band and is 0.6 cm tall, so it ends 0.11 cm above
        /// the band's bottom.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text9;
        /// <summary>
        /// Despite its name, this band reads ListaPrecios, set through DataSourceName. It sorts
        /// ascending by codbus inside each family group. It has no master component or relation, so
        /// it iterates the whole result set.
        /// </summary>
        public Stimulsoft.Report.Components.StiDataBand Datasp_invListado_Articulos;
        /// <summary>
        /// The codbus cell starts at 3.6, 0.2 cm right of its caption at 3.4, and ends at the same
        /// edge, 6.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Datasp_invListado_Articulos_codbus;
        /// <summary>
        /// Description cell, 0.4 cm tall like every data cell. The data band is 1.4 cm tall and can
        /// shrink, so empty height below the cells can be dropped.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Datasp_invListado_Articulos_nomart;
        /// <summary>
        /// Barcode text cell, centered, 8 pt, aligned with the Barras caption.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Datasp_invListado_Articulos_codbar;
        /// <summary>
        /// Price cell, right-aligned so the numbers line up at the 19 cm edge. Its TextFormat is a
        /// number format, set in InitializeComponent, that Text2__GetValue applies.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text2;
        /// <summary>
        /// Shares its sorting column with the header interaction, so both cells sort the same way.
        /// </summary>
        public Stimulsoft.Report.Components.StiInteraction Text2_Interaction;
        /// <summary>
        /// Family-code cell at the left edge of each data row.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text7;
        /// <summary>
        /// Subfamily-code cell between the family code and the codbus cell.
        /// </summary>
        public Stimulsoft.Report.Components.StiText Text8;
        /// <summary>
        /// Page watermark with a 100 pt font, no image, and a black brush whose alpha is 50. No
        /// watermark text is assigned in this class.
        /// </summary>
        public Stimulsoft.Report.Components.StiWatermark Page1_Watermark;
        /// <summary>
        /// Printer settings object created with default values and then assigned to the report's
        /// PrinterSettings.
        /// </summary>
        public Stimulsoft.Report.Print.StiPrinterSettings Report_PrinterSettings;
        /// <summary>
        /// Style named "Estilo1": Arial 8 pt, black text, transparent fill, no border. It is
        /// registered in the report's Styles collection.
        /// </summary>
        public Stimulsoft.Report.StiStyle StyleEstilo1;
        /// <summary>
        /// SQL source over the family table. It is the parent side of relacionfamsub.
        /// </summary>
        public Reports.Report.invFamiliaDataSource invFamilia;
        /// <summary>
        /// SQL source over the subfamily table. It is the child of relacionfamsub and the parent of
        /// Relación.
        /// </summary>
        public Reports.Report.invSubFamiliaDataSource invSubFamilia;
        /// <summary>
        /// SQL source over the article table. It is the child side of Relación, reached through its
        /// Nombre property.
        /// </summary>
        public Reports.Report.invArticulosDataSource invArticulos;
        /// <summary>
        /// Provides the company name for the header, and is filled by a procedure called with
        /// RutEmpresa.
        /// </summary>
        public Reports.Report.sp_Registro_SelDataSource sp_Registro_Sel;
        /// <summary>
        /// Stored-procedure source with four declared parameters. Its command and all four values
        /// are set in Getsp_invListado_Articulos_SqlCommand.
        /// </summary>
        public Reports.Report.sp_invListado_ArticulosDataSource sp_invListado_Articulos;
        /// <summary>
        /// Source for every printed row and for the family grouping.
        /// </summary>
        public Reports.Report.ListaPreciosDataSource ListaPrecios;

        /// <summary>
        /// All components, bands, data sources and event wiring are built in InitializeComponent.
        /// NeedsCompiling is false, so rendering runs this class's handlers instead of recompiling
        /// a script.
        /// </summary>
        public Report()
        {
            // Must run before rendering, because the event handlers dereference fields such as
            // Text2, Text34 and ListaPrecios that are set only there.
            this.InitializeComponent();
        }

        #region Events
        /// <summary>
        /// Fixed title. The cell type is Expression, so the text comes only from this handler.
        /// </summary>
        public void Text5__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The title is a literal, so changing the report's name means editing this string.
            e.Value = "Lista de Precios";
        }

        /// <summary>
        /// Fixed subtitle, 9 pt. CanGrow lets it wrap downward if lengthened.
        /// </summary>
        public void Text32__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Literal subtitle shown under the title.
            e.Value = "Informe Lista de Precios";
        }

        /// <summary>
        /// Company cell handler. It is wired to Text35.GetValue in InitializeComponent.
        /// </summary>
        public void Text35__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Reads the company name from the current row of sp_Registro_Sel. The title band is
            // not bound to that source, so the row used is whichever one the source is positioned
            // on.
            e.Value = ToString(sender, sp_Registro_Sel.empresa, true);
        }

        /// <summary>
        /// Date cell handler. Its format comes from Text34.TextFormat, so changing the format in
        /// InitializeComponent changes this output without editing the handler.
        /// </summary>
        public void Text34__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The "D" long-date pattern is applied to Today when the title band renders, so two
            // printouts made on different days differ only here. A null value prints as a single
            // space.
            e.Value = Text34.TextFormat.Format(CheckExcelValue(sender, this.Today));
        }

        /// <summary>
        /// Caption for the description column, which spans 6 to 13.6 cm to match the nomart cell.
        /// </summary>
        public void Text11__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Literal caption. Handlers like this replace any text stored on the cell, because
            // each caption's Type is Expression.
            e.Value = "Descripción";
        }

        /// <summary>
        /// Literal caption over the codbus column, the column the data band sorts by.
        /// </summary>
        public void Text10__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Printed exactly as written here.
            e.Value = "Codigo";
        }

        /// <summary>
        /// Literal caption over the barcode column.
        /// </summary>
        public void Text4__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Changing the caption here does not affect the codbar cell below it.
            e.Value = "Barras";
        }

        /// <summary>
        /// Caption for the price column. Clicking it sorts by valor1 through Text1_Interaction.
        /// </summary>
        public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The click sorting comes from the interaction, not from this value.
            e.Value = "Precio";
        }

        /// <summary>
        /// Literal caption over Text7, the family code printed on each row.
        /// </summary>
        public void Text3__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Printed in the 1.4 cm cell at the left edge.
            e.Value = "Familia";
        }

        /// <summary>
        /// Literal caption over Text8, the subfamily code.
        /// </summary>
        public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The hyphenated text must fit the 2 cm caption cell, which cannot grow because
            // HeaderBand1.CanGrow is false.
            e.Value = "Sub-Familia";
        }

        /// <summary>
        /// Wired through GroupHeaderBand1.GetValue, so e.Value is the grouping key. The visible
        /// family line comes from Text9.
        /// </summary>
        public void GroupHeaderBand1__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // This is the group condition. A new family header starts each time codfam differs
            // from the previous row. Rows of one family that are not contiguous produce repeated
            // headers for the same family.
            e.Value = ListaPrecios.codfam;
        }

        /// <summary>
        /// Family line in the group header, underlined 11 pt, 16.4 cm wide. Longer text is clipped
        /// because the band cannot grow.
        /// </summary>
        public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Code and name are joined with exactly two spaces. For family code "A1" named "X",
            // this prints "A1  X". Nulls go through ToString, so the join never concatenates a raw
            // null.
            e.Value = ToString(sender, ListaPrecios.codfam, true) + "  " + ToString(sender, ListaPrecios.nomfam, true);
        }

        /// <summary>
        /// Runs once per data-band row. ListaPrecios is on the row the band is printing, because
        /// the band's DataSourceName is ListaPrecios.
        /// </summary>
        public void Datasp_invListado_Articulos_codbus__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The cell type is DataColumn, but its value comes from this handler, so editing the
            // data column in the designer alone does not change what prints.
            e.Value = ToString(sender, ListaPrecios.codbus, true);
        }

        /// <summary>
        /// Reads nomart from the same current ListaPrecios row as the other data-cell handlers.
        /// </summary>
        public void Datasp_invListado_Articulos_nomart__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Description cell. CanGrow lets long names wrap, so row height varies with the text.
            e.Value = ToString(sender, ListaPrecios.nomart, true);
        }

        /// <summary>
        /// Codbar is passed through ToString like the other text columns before it is assigned.
        /// </summary>
        public void Datasp_invListado_Articulos_codbar__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Barcode is printed as centered text, not rendered as a barcode symbol.
            e.Value = ToString(sender, ListaPrecios.codbar, true);
        }

        /// <summary>
        /// Formats the decimal valor1 through the cell's own number format, so changing TextFormat
        /// in the designer changes this output.
        /// </summary>
        public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The format shows no decimals, groups thousands with "," in groups of 3, and ignores
            // local settings, so output does not depend on the machine culture. For example, 12500
            // prints as "12,500". A null value prints as a single space.
            e.Value = Text2.TextFormat.Format(CheckExcelValue(sender, ListaPrecios.valor1));
        }

        /// <summary>
        /// Family code for the current row. It is the same value GroupHeaderBand1__GetValue uses as
        /// its group key.
        /// </summary>
        public void Text7__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Repeats the family code on every row, even though the group header already shows it.
            e.Value = ToString(sender, ListaPrecios.codfam, true);
        }

        /// <summary>
        /// Subfamily code from ListaPrecios, not from the invSubFamilia source.
        /// </summary>
        public void Text8__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Prints the subfamily code only. The name is not shown anywhere on the page.
            e.Value = ToString(sender, ListaPrecios.codsub, true);
        }
        #endregion Events

        #region StiReport Designer generated code - do not modify
        /// <summary>
        /// Data sources are created before the relations because each relation keeps references to
        /// its parent and child sources. Every component gets both Parent and Page and is also
        /// added to its parent's Components, and a component missing from that collection is not
        /// rendered.
        /// </summary>
        private void InitializeComponent()
        {
            #region Objects creation

            #region DataSources
            #region ListaPrecios DataSource
            this.ListaPrecios = new Reports.Report.ListaPreciosDataSource();
            #endregion ListaPrecios DataSource
            #region sp_invListado_Articulos DataSource
            this.sp_invListado_Articulos = new Reports.Report.sp_invListado_ArticulosDataSource();
            #endregion sp_invListado_Articulos DataSource
            #region sp_Registro_Sel DataSource
            this.sp_Registro_Sel = new Reports.Report.sp_Registro_SelDataSource();
            #endregion sp_Registro_Sel DataSource
            #region invArticulos DataSource
            this.invArticulos = new Reports.Report.invArticulosDataSource();
            #endregion invArticulos DataSource
            #region invSubFamilia DataSource
            this.invSubFamilia = new Reports.Report.invSubFamiliaDataSource();
            #endregion invSubFamilia DataSource
            #region invFamilia DataSource
            this.invFamilia = new Reports.Report.invFamiliaDataSource();
            #endregion invFamilia DataSource
            #endregion Datasources

            #region DataRelations
            this.Parentrelacionfamsub = new Stimulsoft.Report.Dictionary.StiDataRelation("relacionfamsub", "relacionfamsub", "relacionfamsub", this.invFamilia, this.invSubFamilia, new String[] {"codfam"}, new String[] {"codfam"});
            this.ParentNombre = new Stimulsoft.Report.Dictionary.StiDataRelation("Relación", "Nombre", "Nombre", this.invSubFamilia, this.invArticulos, new String[] {"codfam", "codsub"}, new String[] {"codfam", "codsub"});
            #endregion

            #region Variables
            this.Dictionary.Variables.Add(new Stimulsoft.Report.Dictionary.StiVariable("", "RutEmpresa", "RutEmpresa", "", typeof(System.Int32), "76377910", false, Stimulsoft.Report.Dictionary.StiVariableInitBy.Value, false));
            #endregion Variables

            #region Report
            this.NeedsCompiling = false;
            this.RutEmpresa = 76377910;
            this.EngineVersion = Stimulsoft.Report.Engine.StiEngineVersion.EngineV2;
            this.ReferencedAssemblies = new System.String[] {
                    "System.Dll",
                    "System.Drawing.Dll",
                    "System.Windows.Forms.Dll",
                    "System.Data.Dll",
                    "System.Xml.Dll",
                    "Stimulsoft.Controls.Dll",
                    "Stimulsoft.Base.Dll",
                    "Stimulsoft.Report.Dll"};
            this.ReportAlias = "Report";
            this.ReportChanged = new System.DateTime(2017, 8, 22, 17, 29, 40, 388);
            this.ReportCreated = new System.DateTime(2012, 11, 23, 15, 20, 37, 0);
            this.ReportFile = "C:\\Users\\usuario\\Documents\\Visual Studio 2010\\Projects_Team\\Sistema de Inventario\\Inventario\\bin\\Debug\\Informes\\InvListadePrecios.mrt";
            this.ReportGuid = "6b166efd027d426dbd1dee2332416340";
            this.ReportName = "Report";
            this.ReportUnit = Stimulsoft.Report.StiReportUnitType.Centimeters;
            this.ReportVersion = "2012.3.1500";
            this.ScriptLanguage = Stimulsoft.Report.StiReportLanguageType.CSharp;
            #endregion Report

            #region Pages
            this.Page1 = new Stimulsoft.Report.Components.StiPage();
            this.Page1.Guid = "8d50bed5bd2040918de9a1ab4fc9d8a8";
            this.Page1.Name = "Page1";
            this.Page1.PageHeight = 29.7;
            this.Page1.PageWidth = 21D;
            this.Page1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 2D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Page1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            #endregion Pages

            #region Bands
            this.ReportTitleBand1 = new Stimulsoft.Report.Components.StiReportTitleBand();
            this.ReportTitleBand1.CanShrink = true;
            this.ReportTitleBand1.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0D, 0.4D, 19D, 1.71D);
            this.ReportTitleBand1.Guid = "9075f320a5cd4fa18514798ba40cf683";
            this.ReportTitleBand1.Name = "ReportTitleBand1";
            this.ReportTitleBand1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.ReportTitleBand1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            #endregion Bands

            #region Components
            this.Text5 = new Stimulsoft.Report.Components.StiText();
            this.Text5.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0D, 0D, 14.31D, 0.92D);
            this.Text5.Guid = "8ac46d5c30b6454d822ec17202f8915b";
            this.Text5.Name = "Text5";
            this.Text5.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text5__GetValue);
            this.Text5.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
            this.Text5.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Text5.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Bottom, System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text5.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Text5.Font = new System.Drawing.Font("Arial", 18F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Text5.Indicator = null;
            this.Text5.Interaction = null;
            this.Text5.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text5.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
            this.Text5.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Text32 = new Stimulsoft.Report.Components.StiText();
            this.Text32.CanGrow = true;
            this.Text32.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0D, 0.98D, 8.6D, 0.51D);
            this.Text32.Guid = "da7d49656c76438ea3b26c01dd94a4e6";
            this.Text32.Name = "Text32";
            this.Text32.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text32__GetValue);
            this.Text32.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
            this.Text32.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(102)))), ((int)(((byte)(77)))), ((int)(((byte)(38))))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text32.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Text32.Font = new System.Drawing.Font("Arial", 9F);
            this.Text32.Indicator = null;
            this.Text32.Interaction = null;
            this.Text32.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text32.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(102)))), ((int)(((byte)(77)))), ((int)(((byte)(38))))));
            this.Text32.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Text35 = new Stimulsoft.Report.Components.StiText();
            this.Text35.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(12.8D, 0D, 6.11D, 0.92D);
            this.Text35.Guid = "7b018b46899e4d0ea0492cbe1f8214c2";
            this.Text35.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.Text35.Name = "Text35";
            this.Text35.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text35__GetValue);
            this.Text35.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
            this.Text35.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Text35.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Bottom, System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text35.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Text35.Font = new System.Drawing.Font("Arial", 14F);
            this.Text35.Indicator = null;
            this.Text35.Interaction = null;
            this.Text35.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text35.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
            this.Text35.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Text34 = new Stimulsoft.Report.Components.StiText();
            this.Text34.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(13.4D, 1D, 5.4D, 0.6D);
            this.Text34.Guid = "73d42ff998ba4f9fa25a9357e1448644";
            this.Text34.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.Text34.Name = "Text34";
            this.Text34.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text34__GetValue);
            this.Text34.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
            this.Text34.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text34.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Text34.Font = new System.Drawing.Font("Arial", 9F);
            this.Text34.Indicator = null;
            this.Text34.Interaction = null;
            this.Text34.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text34.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(102)))), ((int)(((byte)(77)))), ((int)(((byte)(38))))));
            this.Text34.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiDateFormatService("D", " ");
            this.Text34.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.ReportTitleBand1.Interaction = null;
            this.HeaderBand1 = new Stimulsoft.Report.Components.StiHeaderBand();
            this.HeaderBand1.CanGrow = false;
            this.HeaderBand1.CanShrink = true;
            this.HeaderBand1.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0D, 2.91D, 19D, 2D);
            this.HeaderBand1.Name = "HeaderBand1";
            this.HeaderBand1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderBand1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Text11 = new Stimulsoft.Report.Components.StiText();
            this.Text11.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(6D, 0D, 7.6D, 0.6D);
            this.Text11.Guid = "a47e481313be40c0b2c7cfec6ddfdb9d";
            this.Text11.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.Text11.Name = "Text11";
            this.Text11.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text11__GetValue);
            this.Text11.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
            this.Text11.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Text11.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text11.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(234)))), ((int)(((byte)(221))))));
            this.Text11.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.Text11.Indicator = null;
            this.Text11.Interaction = null;
            this.Text11.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text11.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
            this.Text11.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Text10 = new Stimulsoft.Report.Components.StiText();
            this.Text10.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(3.4D, 0D, 2.6D, 0.6D);
            this.Text10.Guid = "912d2d1d1edd4655b85a8c7390ddd9b0";
            this.Text10.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.Text10.Name = "Text10";
            this.Text10.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text10__GetValue);
            this.Text10.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
            this.Text10.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Text10.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text10.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(234)))), ((int)(((byte)(221))))));
            this.Text10.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.Text10.Indicator = null;
            this.Text10.Interaction = null;
            this.Text10.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text10.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
            this.Text10.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Text4 = new Stimulsoft.Report.Components.StiText();
            this.Text4.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(13.6D, 0D, 3.6D, 0.6D);
            this.Text4.Guid = "2aac2b78b44f4301803bee33d87c1fc9";
            this.Text4.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.Text4.Name = "Text4";
            this.Text4.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text4__GetValue);
            this.Text4.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
            this.Text4.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Text4.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text4.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(234)))), ((int)(((byte)(221))))));
            this.Text4.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.Text4.Indicator = null;
            this.Text4.Interaction = null;
            this.Text4.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text4.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
            this.Text4.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Text1 = new Stimulsoft.Report.Components.StiText();
            this.Text1.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(17.2D, 0D, 1.8D, 0.6D);
            this.Text1.Guid = "923e2433d67e48ba8c7648cd7952608f";
            this.Text1.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.Text1.Name = "Text1";
            this.Text1.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text1__GetValue);
            this.Text1.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
            this.Text1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Text1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(234)))), ((int)(((byte)(221))))));
            this.Text1.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.Text1.Indicator = null;
            this.Text1_Interaction = new Stimulsoft.Report.Components.StiInteraction();
            this.Text1_Interaction.SortingColumn = "Datasp_invListado_Articulos.valor1";
            this.Text1_Interaction.DrillDownPageGuid = null;
            this.Text1.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text1.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
            this.Text1.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Text3 = new Stimulsoft.Report.Components.StiText();
            this.Text3.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0D, 0D, 1.4D, 0.6D);
            this.Text3.Guid = "07ea3d71ebda4e63a3ce3e8246d4c052";
            this.Text3.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.Text3.Name = "Text3";
            this.Text3.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text3__GetValue);
            this.Text3.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
            this.Text3.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Text3.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text3.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(234)))), ((int)(((byte)(221))))));
            this.Text3.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.Text3.Indicator = null;
            this.Text3.Interaction = null;
            this.Text3.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text3.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
            this.Text3.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Text6 = new Stimulsoft.Report.Components.StiText();
            this.Text6.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(1.4D, 0D, 2D, 0.6D);
            this.Text6.Guid = "8f80253f30294356b7f3e54c6cdda5ce";
            this.Text6.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.Text6.Name = "Text6";
            this.Text6.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text6__GetValue);
            this.Text6.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
            this.Text6.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Text6.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text6.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(234)))), ((int)(((byte)(221))))));
            this.Text6.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.Text6.Indicator = null;
            this.Text6.Interaction = null;
            this.Text6.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text6.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(193)))), ((int)(((byte)(152)))), ((int)(((byte)(89))))));
            this.Text6.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.HeaderBand1.Guid = null;
            this.HeaderBand1.Interaction = null;
            this.GroupHeaderBand1 = new Stimulsoft.Report.Components.StiGroupHeaderBand();
            this.GroupHeaderBand1.CanGrow = false;
            this.GroupHeaderBand1.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0D, 5.71D, 19D, 1D);
            this.GroupHeaderBand1.GetValue += new Stimulsoft.Report.Events.StiValueEventHandler(this.GroupHeaderBand1__GetValue);
            this.GroupHeaderBand1.Name = "GroupHeaderBand1";
            this.GroupHeaderBand1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.GroupHeaderBand1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Text9 = new Stimulsoft.Report.Components.StiText();
            this.Text9.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0D, 0.29D, 16.4D, 0.6D);
            this.Text9.Name = "Text9";
            this.Text9.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text9__GetValue);
            this.Text9.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression;
            this.Text9.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text9.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Text9.Font = new System.Drawing.Font("Arial", 11F, System.Drawing.FontStyle.Underline);
            this.Text9.Guid = null;
            this.Text9.Indicator = null;
            this.Text9.Interaction = null;
            this.Text9.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text9.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.Text9.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.GroupHeaderBand1.Guid = null;
            this.GroupHeaderBand1.Interaction = null;
            this.Datasp_invListado_Articulos = new Stimulsoft.Report.Components.StiDataBand();
            this.Datasp_invListado_Articulos.CanGrow = false;
            this.Datasp_invListado_Articulos.CanShrink = true;
            this.Datasp_invListado_Articulos.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0D, 7.51D, 19D, 1.4D);
            this.Datasp_invListado_Articulos.DataSourceName = "ListaPrecios";
            this.Datasp_invListado_Articulos.Name = "Datasp_invListado_Articulos";
            this.Datasp_invListado_Articulos.Sort = new string[] {
                    "ASC",
                    "codbus"};
            this.Datasp_invListado_Articulos.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Datasp_invListado_Articulos.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Datasp_invListado_Articulos.BusinessObjectGuid = null;
            this.Datasp_invListado_Articulos_codbus = new Stimulsoft.Report.Components.StiText();
            this.Datasp_invListado_Articulos_codbus.CanGrow = true;
            this.Datasp_invListado_Articulos_codbus.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(3.6D, 0D, 2.4D, 0.4D);
            this.Datasp_invListado_Articulos_codbus.Name = "Datasp_invListado_Articulos_codbus";
            this.Datasp_invListado_Articulos_codbus.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Datasp_invListado_Articulos_codbus__GetValue);
            this.Datasp_invListado_Articulos_codbus.Type = Stimulsoft.Report.Components.StiSystemTextType.DataColumn;
            this.Datasp_invListado_Articulos_codbus.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Datasp_invListado_Articulos_codbus.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Datasp_invListado_Articulos_codbus.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Datasp_invListado_Articulos_codbus.Font = new System.Drawing.Font("Arial", 8F);
            this.Datasp_invListado_Articulos_codbus.Guid = null;
            this.Datasp_invListado_Articulos_codbus.Indicator = null;
            this.Datasp_invListado_Articulos_codbus.Interaction = null;
            this.Datasp_invListado_Articulos_codbus.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Datasp_invListado_Articulos_codbus.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.Datasp_invListado_Articulos_codbus.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Datasp_invListado_Articulos_nomart = new Stimulsoft.Report.Components.StiText();
            this.Datasp_invListado_Articulos_nomart.CanGrow = true;
            this.Datasp_invListado_Articulos_nomart.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(6D, 0D, 7.6D, 0.4D);
            this.Datasp_invListado_Articulos_nomart.Name = "Datasp_invListado_Articulos_nomart";
            this.Datasp_invListado_Articulos_nomart.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Datasp_invListado_Articulos_nomart__GetValue);
            this.Datasp_invListado_Articulos_nomart.Type = Stimulsoft.Report.Components.StiSystemTextType.DataColumn;
            this.Datasp_invListado_Articulos_nomart.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Datasp_invListado_Articulos_nomart.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Datasp_invListado_Articulos_nomart.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Datasp_invListado_Articulos_nomart.Font = new System.Drawing.Font("Arial", 8F);
            this.Datasp_invListado_Articulos_nomart.Guid = null;
            this.Datasp_invListado_Articulos_nomart.Indicator = null;
            this.Datasp_invListado_Articulos_nomart.Interaction = null;
            this.Datasp_invListado_Articulos_nomart.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Datasp_invListado_Articulos_nomart.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.Datasp_invListado_Articulos_nomart.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Datasp_invListado_Articulos_codbar = new Stimulsoft.Report.Components.StiText();
            this.Datasp_invListado_Articulos_codbar.CanGrow = true;
            this.Datasp_invListado_Articulos_codbar.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(13.6D, 0D, 3.6D, 0.4D);
            this.Datasp_invListado_Articulos_codbar.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.Datasp_invListado_Articulos_codbar.Name = "Datasp_invListado_Articulos_codbar";
            this.Datasp_invListado_Articulos_codbar.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Datasp_invListado_Articulos_codbar__GetValue);
            this.Datasp_invListado_Articulos_codbar.Type = Stimulsoft.Report.Components.StiSystemTextType.DataColumn;
            this.Datasp_invListado_Articulos_codbar.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Datasp_invListado_Articulos_codbar.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Datasp_invListado_Articulos_codbar.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Datasp_invListado_Articulos_codbar.Font = new System.Drawing.Font("Arial", 8F);
            this.Datasp_invListado_Articulos_codbar.Guid = null;
            this.Datasp_invListado_Articulos_codbar.Indicator = null;
            this.Datasp_invListado_Articulos_codbar.Interaction = null;
            this.Datasp_invListado_Articulos_codbar.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Datasp_invListado_Articulos_codbar.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.Datasp_invListado_Articulos_codbar.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Text2 = new Stimulsoft.Report.Components.StiText();
            this.Text2.CanGrow = true;
            this.Text2.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(17.2D, 0D, 1.8D, 0.4D);
            this.Text2.Guid = "70230d3e204d40e9beefecb35062f904";
            this.Text2.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.Text2.Name = "Text2";
            this.Text2.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text2__GetValue);
            this.Text2.Type = Stimulsoft.Report.Components.StiSystemTextType.DataColumn;
            this.Text2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Text2.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text2.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Text2.Font = new System.Drawing.Font("Arial", 8F);
            this.Text2.Indicator = null;
            this.Text2_Interaction = new Stimulsoft.Report.Components.StiInteraction();
            this.Text2_Interaction.SortingColumn = "Datasp_invListado_Articulos.valor1";
            this.Text2_Interaction.DrillDownPageGuid = null;
            this.Text2.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text2.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.Text2.TextFormat = new Stimulsoft.Report.Components.TextFormats.StiNumberFormatService(1, ".", 0, ",", 3, true, false, " ");
            this.Text2.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Text7 = new Stimulsoft.Report.Components.StiText();
            this.Text7.CanGrow = true;
            this.Text7.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0D, 0D, 1.4D, 0.4D);
            this.Text7.Guid = "8de8d0b9b3d6437aad71c7ef808b889e";
            this.Text7.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.Text7.Name = "Text7";
            this.Text7.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text7__GetValue);
            this.Text7.Type = Stimulsoft.Report.Components.StiSystemTextType.DataColumn;
            this.Text7.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Text7.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text7.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Text7.Font = new System.Drawing.Font("Arial", 8F);
            this.Text7.Indicator = null;
            this.Text7.Interaction = null;
            this.Text7.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text7.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.Text7.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);

            this.Text8 = new Stimulsoft.Report.Components.StiText();
            this.Text8.CanGrow = true;
            this.Text8.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(1.4D, 0D, 2D, 0.4D);
            this.Text8.Guid = "ac8242cf09764d4fb0e4db746b624024";
            this.Text8.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.Text8.Name = "Text8";
            this.Text8.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text8__GetValue);
            this.Text8.Type = Stimulsoft.Report.Components.StiSystemTextType.DataColumn;
            this.Text8.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.Text8.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text8.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.Text8.Font = new System.Drawing.Font("Arial", 8F);
            this.Text8.Indicator = null;
            this.Text8.Interaction = null;
            this.Text8.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text8.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.Text8.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            this.Datasp_invListado_Articulos.DataRelationName = null;
            this.Datasp_invListado_Articulos.Guid = null;
            this.Datasp_invListado_Articulos.Interaction = null;
            this.Datasp_invListado_Articulos.MasterComponent = null;
            #endregion Components

            #region PageProperties
            this.Page1.ExcelSheetValue = null;
            this.Page1.Interaction = null;
            this.Page1.Margins = new Stimulsoft.Report.Components.StiMargins(1D, 1D, 1D, 1D);
            this.Page1_Watermark = new Stimulsoft.Report.Components.StiWatermark();
            this.Page1_Watermark.Font = new System.Drawing.Font("Arial", 100F);
            this.Page1_Watermark.Image = null;
            this.Page1_Watermark.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((int)(((byte)(50)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))), ((int)(((byte)(0))))));
            #endregion PageProperties

            #region ReportProperties
            this.Report_PrinterSettings = new Stimulsoft.Report.Print.StiPrinterSettings();
            #endregion ReportProperties

            #region Styles
            this.StyleEstilo1 = new Stimulsoft.Report.StiStyle();
            this.StyleEstilo1.Description = "";
            this.StyleEstilo1.Name = "Estilo1";
            this.StyleEstilo1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.StyleEstilo1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.StyleEstilo1.Font = new System.Drawing.Font("Arial", 8F);
            this.StyleEstilo1.Image = null;
            this.StyleEstilo1.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            #endregion Styles

            #endregion Objects creation

            #region StiReport property connections
            this.PrinterSettings = this.Report_PrinterSettings;
            this.Page1.Report = this;
            this.Page1.Watermark = this.Page1_Watermark;
            this.ReportTitleBand1.Page = this.Page1;
            this.ReportTitleBand1.Parent = this.Page1;
            this.Text5.Page = this.Page1;
            this.Text5.Parent = this.ReportTitleBand1;
            this.Text32.Page = this.Page1;
            this.Text32.Parent = this.ReportTitleBand1;
            this.Text35.Page = this.Page1;
            this.Text35.Parent = this.ReportTitleBand1;
            this.Text34.Page = this.Page1;
            this.Text34.Parent = this.ReportTitleBand1;
            this.HeaderBand1.Page = this.Page1;
            this.HeaderBand1.Parent = this.Page1;
            this.Text11.Page = this.Page1;
            this.Text11.Parent = this.HeaderBand1;
            this.Text10.Page = this.Page1;
            this.Text10.Parent = this.HeaderBand1;
            this.Text4.Page = this.Page1;
            this.Text4.Parent = this.HeaderBand1;
            this.Text1.Interaction = this.Text1_Interaction;
            this.Text1.Page = this.Page1;
            this.Text1.Parent = this.HeaderBand1;
            this.Text3.Page = this.Page1;
            this.Text3.Parent = this.HeaderBand1;
            this.Text6.Page = this.Page1;
            this.Text6.Parent = this.HeaderBand1;
            this.GroupHeaderBand1.Page = this.Page1;
            this.GroupHeaderBand1.Parent = this.Page1;
            this.Text9.Page = this.Page1;
            this.Text9.Parent = this.GroupHeaderBand1;
            this.Datasp_invListado_Articulos.Page = this.Page1;
            this.Datasp_invListado_Articulos.Parent = this.Page1;
            this.Datasp_invListado_Articulos_codbus.Page = this.Page1;
            this.Datasp_invListado_Articulos_codbus.Parent = this.Datasp_invListado_Articulos;
            this.Datasp_invListado_Articulos_nomart.Page = this.Page1;
            this.Datasp_invListado_Articulos_nomart.Parent = this.Datasp_invListado_Articulos;
            this.Datasp_invListado_Articulos_codbar.Page = this.Page1;
            this.Datasp_invListado_Articulos_codbar.Parent = this.Datasp_invListado_Articulos;
            this.Text2.Interaction = this.Text2_Interaction;
            this.Text2.Page = this.Page1;
            this.Text2.Parent = this.Datasp_invListado_Articulos;
            this.Text7.Page = this.Page1;
            this.Text7.Parent = this.Datasp_invListado_Articulos;
            this.Text8.Page = this.Page1;
            this.Text8.Parent = this.Datasp_invListado_Articulos;
            #endregion StiReport property connections

            #region Add collections
            this.ReportTitleBand1.Components.Clear();
            this.ReportTitleBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
                        this.Text5,
                        this.Text32,
                        this.Text35,
                        this.Text34});
            this.HeaderBand1.Components.Clear();
            this.HeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
                        this.Text11,
                        this.Text10,
                        this.Text4,
                        this.Text1,
                        this.Text3,
                        this.Text6});
            this.GroupHeaderBand1.Components.Clear();
            this.GroupHeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
                        this.Text9});
            this.Datasp_invListado_Articulos.Components.Clear();
            this.Datasp_invListado_Articulos.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
                        this.Datasp_invListado_Articulos_codbus,
                        this.Datasp_invListado_Articulos_nomart,
                        this.Datasp_invListado_Articulos_codbar,
                        this.Text2,
                        this.Text7,
                        this.Text8});
            this.Page1.Components.Clear();
            this.Page1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
                        this.ReportTitleBand1,
                        this.HeaderBand1,
                        this.GroupHeaderBand1,
                        this.Datasp_invListado_Articulos});
            this.Pages.Clear();
            this.Pages.AddRange(new Stimulsoft.Report.Components.StiPage[] {
            this.Page1});
            this.Styles.Clear();
            this.Styles.AddRange(new Stimulsoft.Report.StiBaseStyle[] {
                        this.StyleEstilo1});
            #endregion

            #region Add data relations
            this.Dictionary.Relations.Add(this.ParentNombre);
            this.Dictionary.Relations.Add(this.Parentrelacionfamsub);
            #endregion Add Relations

            #region Add datasources
            this.invFamilia.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codfam", "codfam", "codfam", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("nomfam", "nomfam", "nomfam", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("coment", "coment", "coment", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("facturable", "facturable", "facturable", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("controlstock", "controlstock", "controlstock", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("loging", "loging", "loging", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("fecing", "fecing", "fecing", typeof(System.DateTime)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("logmod", "logmod", "logmod", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("fecmod", "fecmod", "fecmod", typeof(System.DateTime)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("exento", "exento", "exento", typeof(long))});
            this.DataSources.Add(this.invFamilia);
            this.invSubFamilia.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codfam", "codfam", "codfam", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codsub", "codsub", "codsub", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("nomsub", "nomsub", "nomsub", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("coment", "coment", "coment", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("loging", "loging", "loging", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("fecing", "fecing", "fecing", typeof(System.DateTime)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("logmod", "logmod", "logmod", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("fecmod", "fecmod", "fecmod", typeof(System.DateTime)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("ID", "ID", "ID", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("ctacontable", "ctacontable", "ctacontable", typeof(long))});
            this.DataSources.Add(this.invSubFamilia);
            this.invArticulos.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codfam", "codfam", "codfam", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codsub", "codsub", "codsub", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codart", "codart", "codart", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codbar", "codbar", "codbar", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("nomart", "nomart", "nomart", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("nomart2", "nomart2", "nomart2", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("coment", "coment", "coment", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("monori", "monori", "monori", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("coduni", "coduni", "coduni", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("precio", "precio", "precio", typeof(decimal)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("medalt", "medalt", "medalt", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("faccon", "faccon", "faccon", typeof(decimal)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codalt", "codalt", "codalt", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codbus", "codbus", "codbus", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stomin", "stomin", "stomin", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stomax", "stomax", "stomax", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stogen", "stogen", "stogen", typeof(decimal)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("costo", "costo", "costo", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("salini", "salini", "salini", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo", "saldo", "saldo", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("proced", "proced", "proced", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("ubiinv1", "ubiinv1", "ubiinv1", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("ubiinv2", "ubiinv2", "ubiinv2", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("ubiinv3", "ubiinv3", "ubiinv3", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stock_01", "stock_01", "stock_01", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stock_02", "stock_02", "stock_02", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stock_03", "stock_03", "stock_03", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stock_04", "stock_04", "stock_04", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stock_05", "stock_05", "stock_05", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stock_06", "stock_06", "stock_06", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stock_07", "stock_07", "stock_07", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stock_08", "stock_08", "stock_08", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stock_09", "stock_09", "stock_09", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stock_10", "stock_10", "stock_10", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stock_11", "stock_11", "stock_11", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stock_12", "stock_12", "stock_12", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo_01", "saldo_01", "saldo_01", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo_02", "saldo_02", "saldo_02", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo_03", "saldo_03", "saldo_03", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo_04", "saldo_04", "saldo_04", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo_05", "saldo_05", "saldo_05", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo_06", "saldo_06", "saldo_06", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo_07", "saldo_07", "saldo_07", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo_08", "saldo_08", "saldo_08", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo_09", "saldo_09", "saldo_09", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo_10", "saldo_10", "saldo_10", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo_11", "saldo_11", "saldo_11", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("saldo_12", "saldo_12", "saldo_12", typeof(long)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("loging", "loging", "loging", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("fecing", "fecing", "fecing", typeof(System.DateTime)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("logmod", "logmod", "logmod", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("fecmod", "fecmod", "fecmod", typeof(System.DateTime)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("imp_adi", "imp_adi", "imp_adi", typeof(decimal))});
            this.DataSources.Add(this.invArticulos);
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
            this.DataSources.Add(this.sp_Registro_Sel);
            this.sp_invListado_Articulos.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
                        new Stimulsoft.Report.Dictionary.StiDataColumn("nomart", "nomart", "nomart", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codbus", "codbus", "codbus", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("coduni", "coduni", "coduni", typeof(int)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("abruni", "abruni", "abruni", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("precio", "precio", "precio", typeof(decimal)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stomin", "stomin", "stomin", typeof(int)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stomax", "stomax", "stomax", typeof(int)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("stogen", "stogen", "stogen", typeof(decimal)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("Costo_art", "Costo_art", "Costo_art", typeof(int)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("nomfam", "nomfam", "nomfam", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("nomsub", "nomsub", "nomsub", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("nomuni", "nomuni", "nomuni", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codfam", "codfam", "codfam", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codsub", "codsub", "codsub", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codart", "codart", "codart", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codbar", "codbar", "codbar", typeof(string))});
            this.sp_invListado_Articulos.Parameters.AddRange(new Stimulsoft.Report.Dictionary.StiDataParameter[] {
                        new Stimulsoft.Report.Dictionary.StiDataParameter("@codfami", 22, 10),
                        new Stimulsoft.Report.Dictionary.StiDataParameter("@codfamf", 22, 10),
                        new Stimulsoft.Report.Dictionary.StiDataParameter("@codsubi", 22, 10),
                        new Stimulsoft.Report.Dictionary.StiDataParameter("@codsubf", 22, 10)});
            this.DataSources.Add(this.sp_invListado_Articulos);
            this.sp_invListado_Articulos.Type = Stimulsoft.Report.Dictionary.StiSqlSourceType.StoredProcedure;
            this.ListaPrecios.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codbus", "codbus", "codbus", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("nomart", "nomart", "nomart", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codfam", "codfam", "codfam", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codsub", "codsub", "codsub", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codart", "codart", "codart", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("codbar", "codbar", "codbar", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("rf1", "rf1", "rf1", typeof(int)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("valor1", "valor1", "valor1", typeof(decimal)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("rf2", "rf2", "rf2", typeof(int)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("valor2", "valor2", "valor2", typeof(decimal)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("rf3", "rf3", "rf3", typeof(int)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("valor3", "valor3", "valor3", typeof(decimal)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("rf4", "rf4", "rf4", typeof(int)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("valor4", "valor4", "valor4", typeof(decimal)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("rf5", "rf5", "rf5", typeof(int)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("valor5", "valor5", "valor5", typeof(decimal)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("rf6", "rf6", "rf6", typeof(int)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("valor6", "valor6", "valor6", typeof(decimal)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("rf7", "rf7", "rf7", typeof(int)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("valor7", "valor7", "valor7", typeof(decimal)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("nomfam", "nomfam", "nomfam", typeof(string)),
                        new Stimulsoft.Report.Dictionary.StiDataColumn("nomsub", "nomsub", "nomsub", typeof(string))});
            this.ListaPrecios.Parameters.AddRange(new Stimulsoft.Report.Dictionary.StiDataParameter[] {
                        new Stimulsoft.Report.Dictionary.StiDataParameter("@codlist", 8, 0)});
            this.DataSources.Add(this.ListaPrecios);
            this.ListaPrecios.Type = Stimulsoft.Report.Dictionary.StiSqlSourceType.StoredProcedure;
            #endregion Add datasources

            #region Add databases
            this.Dictionary.Databases.Add(new Stimulsoft.Report.Dictionary.StiSqlDatabase("CONECCIONAPRIXUS", "CONECCIONAPRIXUS", "Initial Catalog=Prixus_76377910;Integrated Security=False;Password=" + Environment.GetEnvironmentVariable("INVENTARIODB_PASSWORD") + ";User ID=" + Environment.GetEnvironmentVariable("INVENTARIODB_USER") + ";Data Sour" +
                        "ce=dbserver.example\\SQLEXPRESS;Persist Security Info=False", false));
            #endregion Add databases

            #region Connect data sources
            this.invFamilia.Connecting += new System.EventHandler(this.GetinvFamilia_SqlCommand);
            this.invSubFamilia.Connecting += new System.EventHandler(this.GetinvSubFamilia_SqlCommand);
            this.invArticulos.Connecting += new System.EventHandler(this.GetinvArticulos_SqlCommand);
            this.sp_Registro_Sel.Connecting += new System.EventHandler(this.Getsp_Registro_Sel_SqlCommand);
            this.sp_invListado_Articulos.Connecting += new System.EventHandler(this.Getsp_invListado_Articulos_SqlCommand);
            this.ListaPrecios.Connecting += new System.EventHandler(this.GetListaPrecios_SqlCommand);
            #endregion Connect data sources
        }

        /// <summary>
        /// Connecting fires right before the query. Setting SqlCommand here means the text in the
        /// source constructor, which is empty, is never the one executed.
        /// </summary>
        public void GetinvFamilia_SqlCommand(object sender, System.EventArgs e)
        {
            // Invoked through invFamilia.Connecting, which is hooked at the end of
            // InitializeComponent. The typed properties expose only the columns declared for this
            // source.
            this.invFamilia.SqlCommand = "select * from invFamilia";
        }

        /// <summary>
        /// The whole table is read. The relation to invFamilia then matches rows in memory on
        /// codfam.
        /// </summary>
        public void GetinvSubFamilia_SqlCommand(object sender, System.EventArgs e)
        {
            // Reads every subfamily row; the in-memory relation, not the SQL, decides which ones
            // belong to a family.
            this.invSubFamilia.SqlCommand = "select * from invSubFamilia";
        }

        /// <summary>
        /// The whole table is read. The relation to invSubFamilia matches on codfam and codsub
        /// together.
        /// </summary>
        public void GetinvArticulos_SqlCommand(object sender, System.EventArgs e)
        {
            // Reads every article row, including the twelve stock and twelve balance columns
            // declared for this source.
            this.invArticulos.SqlCommand = "select * from invArticulos";
        }

        /// <summary>
        /// Builds the command at connect time, so a RutEmpresa value changed before rendering is
        /// the one sent.
        /// </summary>
        public void Getsp_Registro_Sel_SqlCommand(object sender, System.EventArgs e)
        {
            // The integer RutEmpresa is concatenated straight into the command text. Because the
            // field is an int, only its digits and an optional minus sign can reach the SQL.
            // Turning it into a string would let any text reach the query.
            this.sp_Registro_Sel.SqlCommand = "execute sp_Registro_Sel " + ToString(RutEmpresa);
        }

        /// <summary>
        /// Runs when sp_invListado_Articulos connects. The command text and the four parameter
        /// values are all fixed literals in this handler.
        /// </summary>
        public void Getsp_invListado_Articulos_SqlCommand(object sender, System.EventArgs e)
        {
            // The command names each parameter. Each must exist in Parameters, or the indexer
            // lookups below fail.
            this.sp_invListado_Articulos.SqlCommand = "execute sp_invListado_Articulos @codfami,@codfamf,@codsubi,@codsubf";
            // These four values are assigned on every connect, just before the query runs, so
            // values set earlier are replaced.
            this.sp_invListado_Articulos.Parameters["@codfami"].ParameterValue = "*";
            // A string literal, assigned after @codfami and before the two subfamily parameters.
            this.sp_invListado_Articulos.Parameters["@codfamf"].ParameterValue = "Z";
            // Same literal as @codfami.
            this.sp_invListado_Articulos.Parameters["@codsubi"].ParameterValue = "*";
            this.sp_invListado_Articulos.Parameters["@codsubf"].ParameterValue = 1;
        }

        public void GetListaPrecios_SqlCommand(object sender, System.EventArgs e)
        {
            // The data band prints ListaPrecios, so this command decides which rows and prices
            // appear. The @codlist parameter is bound to the field codlist on the next line, and
            // the second argument is the literal 2 written into the command text.
            this.ListaPrecios.SqlCommand = "EXECUTE sp_VenInforme_ListaPrecio @codlist,2";
            // Uses the name "@codlist", which must match the parameter declared on ListaPrecios in
            // InitializeComponent, or the indexer lookup finds nothing to assign.
            this.ListaPrecios.Parameters["@codlist"].ParameterValue = codlist;
        }
        #endregion StiReport Designer generated code - do not modify
    
        #region DataSources
        
        /// <summary>
        /// Typed view of an invSubFamilia row reached as the parent of an invArticulos row. The
        /// relation joins on both codfam and codsub, so an article whose pair has no match has no
        /// parent row.
        /// </summary>
        public class ParentNombreRelation : Stimulsoft.Report.Dictionary.StiDataRow
        {
            /// <summary>
            /// Wraps the row that GetParentData returns. Every getter below reads columns through
            /// the base row's indexer.
            /// </summary>
            public ParentNombreRelation(Stimulsoft.Report.Dictionary.StiDataRow dataRow): base(dataRow)
            {
            }
            
            /// <summary>
            /// One of the two key columns that the Relación relation matches on.
            /// </summary>
            public virtual System.String codfam
            {
                get
                {
                    // Each getter converts the raw column value to the declared type through
                    // ChangeType. A column whose database type differs is converted here instead
                    // of being cast directly.
                    return (string)(StiReport.ChangeType(this["codfam"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// The second key column of Relación. A parent row matches only when both codfam and
            /// codsub are equal.
            /// </summary>
            public virtual System.String codsub
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codsub"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Subfamily name from the parent row. The page does not print it, since Text8 shows
            /// only the code.
            /// </summary>
            public virtual System.String nomsub
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomsub"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Same column name as on the family and article sources. Each wrapper reads it from
            /// its own row.
            /// </summary>
            public virtual System.String coment
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["coment"], typeof(string), true));
                }
            }
            
            public virtual System.String loging
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["loging"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Converted to DateTime through ChangeType, in the same way as fecmod below.
            /// </summary>
            public virtual System.DateTime fecing
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType(this["fecing"], typeof(System.DateTime), true));
                }
            }
            
            public virtual System.String logmod
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["logmod"], typeof(string), true));
                }
            }
            
            public virtual System.DateTime fecmod
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType(this["fecmod"], typeof(System.DateTime), true));
                }
            }
            
            /// <summary>
            /// Declared long, matching the Int64 type of ID in invSubFamilia's column list.
            /// </summary>
            public virtual System.Int64 ID
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["ID"], typeof(long), true));
                }
            }
            
            /// <summary>
            /// Declared long, matching the ctacontable column declared for invSubFamilia.
            /// </summary>
            public virtual System.Int64 ctacontable
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["ctacontable"], typeof(long), true));
                }
            }
            
            /// <summary>
            /// Each access builds a new wrapper. The result reflects the parent row found for the
            /// current child row at that moment.
            /// </summary>
            public virtual Reports.Report.ParentrelacionfamsubRelation relacionfamsub
            {
                // Follows the second relation upward from this subfamily row to its family row.
                get
                {
                    // The string must equal the relation name given in InitializeComponent,
                    // "relacionfamsub". Renaming the relation without updating this lookup breaks
                    // the parent lookup.
                    return new Reports.Report.ParentrelacionfamsubRelation(this.GetParentData("relacionfamsub"));
                }
            }
        }
        
        
        /// <summary>
        /// Typed view of an invFamilia row reached as the parent of an invSubFamilia row, joined on
        /// codfam alone.
        /// </summary>
        public class ParentrelacionfamsubRelation : Stimulsoft.Report.Dictionary.StiDataRow
        {
            /// <summary>
            /// Wraps the family row that GetParentData("relacionfamsub") found.
            /// </summary>
            public ParentrelacionfamsubRelation(Stimulsoft.Report.Dictionary.StiDataRow dataRow): base(dataRow)
            {
            }
            
            /// <summary>
            /// The single key column of relacionfamsub.
            /// </summary>
            public virtual System.String codfam
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codfam"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Family name from the family table. The family line printed on the page reads
            /// ListaPrecios.nomfam instead.
            /// </summary>
            public virtual System.String nomfam
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomfam"], typeof(string), true));
                }
            }
            
            public virtual System.String coment
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["coment"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Declared long, like the facturable column in invFamilia's column list.
            /// </summary>
            public virtual System.Int64 facturable
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["facturable"], typeof(long), true));
                }
            }
            
            /// <summary>
            /// Declared long, like controlstock in the family source.
            /// </summary>
            public virtual System.Int64 controlstock
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["controlstock"], typeof(long), true));
                }
            }
            
            public virtual System.String loging
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["loging"], typeof(string), true));
                }
            }
            
            public virtual System.DateTime fecing
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType(this["fecing"], typeof(System.DateTime), true));
                }
            }
            
            public virtual System.String logmod
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["logmod"], typeof(string), true));
                }
            }
            
            public virtual System.DateTime fecmod
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType(this["fecmod"], typeof(System.DateTime), true));
                }
            }
            
            /// <summary>
            /// Declared long, matching the type of exento on invFamiliaDataSource.
            /// </summary>
            public virtual System.Int64 exento
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["exento"], typeof(long), true));
                }
            }
        }
        
        
        /// <summary>
        /// SQL source over the family table through the CONECCIONAPRIXUS database. Its command is
        /// set in GetinvFamilia_SqlCommand.
        /// </summary>
        public class invFamiliaDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// "CONECCIONAPRIXUS" must match the database name added to the dictionary, or the
            /// source has nothing to connect through. The last argument, 30, is the command timeout
            /// in seconds.
            /// </summary>
            public invFamiliaDataSource() : 
                    base("CONECCIONAPRIXUS", "invFamilia", "invFamilia", "", true, false, 30)
            {
            }
            
            /// <summary>
            /// Parent key of relacionfamsub, matched against invSubFamilia.codfam.
            /// </summary>
            public virtual System.String codfam
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codfam"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Family name column, read through ChangeType to string like every string column here.
            /// </summary>
            public virtual System.String nomfam
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomfam"], typeof(string), true));
                }
            }
            
            public virtual System.String coment
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["coment"], typeof(string), true));
                }
            }
            
            public virtual System.Int64 facturable
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["facturable"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 controlstock
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["controlstock"], typeof(long), true));
                }
            }
            
            public virtual System.String loging
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["loging"], typeof(string), true));
                }
            }
            
            public virtual System.DateTime fecing
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType(this["fecing"], typeof(System.DateTime), true));
                }
            }
            
            public virtual System.String logmod
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["logmod"], typeof(string), true));
                }
            }
            
            public virtual System.DateTime fecmod
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType(this["fecmod"], typeof(System.DateTime), true));
                }
            }
            
            public virtual System.Int64 exento
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["exento"], typeof(long), true));
                }
            }
        }
        
        /// <summary>
        /// Child of invFamilia and parent of invArticulos, so it sits in the middle of both
        /// relations.
        /// </summary>
        public class invSubFamiliaDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// Same connection name and timeout as the other SQL sources. The empty command is
            /// replaced on connect.
            /// </summary>
            public invSubFamiliaDataSource() : 
                    base("CONECCIONAPRIXUS", "invSubFamilia", "invSubFamilia", "", true, false, 30)
            {
            }
            
            /// <summary>
            /// Appears in both relations: as the child key of relacionfamsub and as part of the
            /// parent key of Relación.
            /// </summary>
            public virtual System.String codfam
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codfam"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Together with codfam, forms the parent key that articles are matched against.
            /// </summary>
            public virtual System.String codsub
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codsub"], typeof(string), true));
                }
            }
            
            public virtual System.String nomsub
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomsub"], typeof(string), true));
                }
            }
            
            public virtual System.String coment
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["coment"], typeof(string), true));
                }
            }
            
            public virtual System.String loging
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["loging"], typeof(string), true));
                }
            }
            
            public virtual System.DateTime fecing
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType(this["fecing"], typeof(System.DateTime), true));
                }
            }
            
            public virtual System.String logmod
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["logmod"], typeof(string), true));
                }
            }
            
            public virtual System.DateTime fecmod
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType(this["fecmod"], typeof(System.DateTime), true));
                }
            }
            
            /// <summary>
            /// Declared long, matching the Int64 ID column declared for this source.
            /// </summary>
            public virtual System.Int64 ID
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["ID"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 ctacontable
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["ctacontable"], typeof(long), true));
                }
            }
            
            /// <summary>
            /// Same lookup as on ParentNombreRelation, so the key must also stay "relacionfamsub"
            /// here.
            /// </summary>
            public virtual Reports.Report.ParentrelacionfamsubRelation relacionfamsub
            {
                // Gets this subfamily's family row through relacionfamsub.
                get
                {
                    // Here the current invSubFamilia row itself is the child. ParentNombreRelation
                    // reaches a subfamily row through the article relation first.
                    return new Reports.Report.ParentrelacionfamsubRelation(this.GetParentData("relacionfamsub"));
                }
            }
        }
        
        /// <summary>
        /// Mirrors the full article table, including twelve stock and twelve balance columns. Its
        /// relation property, Nombre, reaches the subfamily row.
        /// </summary>
        public class invArticulosDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// Article-table source. Its command, select * from invArticulos, is assigned in
            /// GetinvArticulos_SqlCommand.
            /// </summary>
            public invArticulosDataSource() : 
                    base("CONECCIONAPRIXUS", "invArticulos", "invArticulos", "", true, false, 30)
            {
            }
            
            /// <summary>
            /// First part of the child key of Relación.
            /// </summary>
            public virtual System.String codfam
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codfam"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Second part of the child key of Relación, matched together with codfam.
            /// </summary>
            public virtual System.String codsub
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codsub"], typeof(string), true));
                }
            }
            
            public virtual System.String codart
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codart"], typeof(string), true));
                }
            }
            
            public virtual System.String codbar
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codbar"], typeof(string), true));
                }
            }
            
            public virtual System.String nomart
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomart"], typeof(string), true));
                }
            }
            
            public virtual System.String nomart2
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomart2"], typeof(string), true));
                }
            }
            
            public virtual System.String coment
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["coment"], typeof(string), true));
                }
            }
            
            public virtual System.Int64 monori
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["monori"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 coduni
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["coduni"], typeof(long), true));
                }
            }
            
            /// <summary>
            /// Decimal price from the article table. The printed price is ListaPrecios.valor1, not
            /// this column.
            /// </summary>
            public virtual System.Decimal precio
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["precio"], typeof(decimal), true));
                }
            }
            
            public virtual System.Int64 medalt
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["medalt"], typeof(long), true));
                }
            }
            
            public virtual System.Decimal faccon
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["faccon"], typeof(decimal), true));
                }
            }
            
            public virtual System.String codalt
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codalt"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Article codbus column. The printed codbus cell reads the ListaPrecios column of the
            /// same name.
            /// </summary>
            public virtual System.String codbus
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codbus"], typeof(string), true));
                }
            }
            
            public virtual System.Int64 stomin
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stomin"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 stomax
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stomax"], typeof(long), true));
                }
            }
            
            public virtual System.Decimal stogen
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["stogen"], typeof(decimal), true));
                }
            }
            
            /// <summary>
            /// Declared long here, while sp_invListado_Articulos exposes its cost column,
            /// Costo_art, as int.
            /// </summary>
            public virtual System.Int64 costo
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["costo"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 salini
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["salini"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 saldo
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 proced
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["proced"], typeof(long), true));
                }
            }
            
            public virtual System.String ubiinv1
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["ubiinv1"], typeof(string), true));
                }
            }
            
            public virtual System.String ubiinv2
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["ubiinv2"], typeof(string), true));
                }
            }
            
            public virtual System.String ubiinv3
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["ubiinv3"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// stock_01 through stock_12 follow one pattern. Each getter's indexer string must
            /// match a column name declared in InitializeComponent.
            /// </summary>
            public virtual System.Int64 stock_01
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stock_01"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 stock_02
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stock_02"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 stock_03
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stock_03"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 stock_04
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stock_04"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 stock_05
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stock_05"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 stock_06
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stock_06"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 stock_07
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stock_07"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 stock_08
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stock_08"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 stock_09
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stock_09"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 stock_10
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stock_10"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 stock_11
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stock_11"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 stock_12
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["stock_12"], typeof(long), true));
                }
            }
            
            /// <summary>
            /// saldo_01 through saldo_12 mirror the stock columns: each is declared long and read
            /// by its own name.
            /// </summary>
            public virtual System.Int64 saldo_01
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo_01"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 saldo_02
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo_02"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 saldo_03
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo_03"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 saldo_04
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo_04"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 saldo_05
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo_05"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 saldo_06
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo_06"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 saldo_07
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo_07"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 saldo_08
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo_08"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 saldo_09
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo_09"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 saldo_10
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo_10"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 saldo_11
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo_11"], typeof(long), true));
                }
            }
            
            public virtual System.Int64 saldo_12
            {
                get
                {
                    return (long)(StiReport.ChangeType(this["saldo_12"], typeof(long), true));
                }
            }
            
            public virtual System.String loging
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["loging"], typeof(string), true));
                }
            }
            
            public virtual System.DateTime fecing
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType(this["fecing"], typeof(System.DateTime), true));
                }
            }
            
            public virtual System.String logmod
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["logmod"], typeof(string), true));
                }
            }
            
            public virtual System.DateTime fecmod
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType(this["fecmod"], typeof(System.DateTime), true));
                }
            }
            
            /// <summary>
            /// Decimal column; its ChangeType target is decimal to match the declared type.
            /// </summary>
            public virtual System.Decimal imp_adi
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["imp_adi"], typeof(decimal), true));
                }
            }
            
            /// <summary>
            /// Each access builds a new wrapper around the parent row. Cache the result when
            /// several fields are read for the same row.
            /// </summary>
            public virtual Reports.Report.ParentNombreRelation Nombre
            {
                // Gets the subfamily row for the current article through the Relación relation.
                get
                {
                    // The lookup uses the relation's name "Relación", while the property and alias
                    // are "Nombre". Renaming the relation's name, not its alias, is what breaks
                    // this line.
                    return new Reports.Report.ParentNombreRelation(this.GetParentData("Relación"));
                }
            }
        }
        
        /// <summary>
        /// Company record source. Its command is built from RutEmpresa instead of a declared
        /// parameter, so it has an empty Parameters collection.
        /// </summary>
        public class sp_Registro_SelDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// Company-record source. Its empty command is replaced in
            /// Getsp_Registro_Sel_SqlCommand by a command built from RutEmpresa.
            /// </summary>
            public sp_Registro_SelDataSource() : 
                    base("CONECCIONAPRIXUS", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30)
            {
            }
            
            /// <summary>
            /// Declared int here, while the matching dictionary column is also int. A database
            /// value that is wider than 32 bits cannot be represented.
            /// </summary>
            public virtual System.Int32 idcomuna
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["idcomuna"], typeof(int), true));
                }
            }
            
            /// <summary>
            /// Read by Text35__GetValue to print the company name in the title band.
            /// </summary>
            public virtual System.String empresa
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["empresa"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Declared int, the same type as the RutEmpresa field whose value is sent to the
            /// procedure.
            /// </summary>
            public virtual System.Int32 rutemp
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["rutemp"], typeof(int), true));
                }
            }
            
            public virtual System.String digemp
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["digemp"], typeof(string), true));
                }
            }
            
            public virtual System.String diremp
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["diremp"], typeof(string), true));
                }
            }
            
            public virtual System.Int32 regemp
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["regemp"], typeof(int), true));
                }
            }
            
            public virtual System.String ciudad
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["ciudad"], typeof(string), true));
                }
            }
            
            public virtual System.String fonemp1
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["fonemp1"], typeof(string), true));
                }
            }
            
            public virtual System.String faxemp1
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["faxemp1"], typeof(string), true));
                }
            }
            
            public virtual System.String emaemp
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["emaemp"], typeof(string), true));
                }
            }
            
            public virtual System.String giremp
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["giremp"], typeof(string), true));
                }
            }
            
            public virtual System.String Comuna
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["Comuna"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Raw image bytes. This report does not print them.
            /// </summary>
            public virtual System.Byte[] imagen1
            {
                get
                {
                    return (byte[])(StiReport.ChangeType(this["imagen1"], typeof(byte[]), true));
                }
            }
        }
        
        /// <summary>
        /// Declares four parameters of type 22 with size 10. Values are passed positionally in the
        /// order they appear in the command text, so reordering the command requires reordering
        /// these assignments.
        /// </summary>
        public class sp_invListado_ArticulosDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// Procedure source whose command and parameters are filled in
            /// Getsp_invListado_Articulos_SqlCommand.
            /// </summary>
            public sp_invListado_ArticulosDataSource() : 
                    base("CONECCIONAPRIXUS", "sp_invListado_Articulos", "sp_invListado_Articulos", "", true, false, 30)
            {
            }
            
            public virtual System.String nomart
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomart"], typeof(string), true));
                }
            }
            
            public virtual System.String codbus
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codbus"], typeof(string), true));
                }
            }
            
            public virtual System.Int32 coduni
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["coduni"], typeof(int), true));
                }
            }
            
            public virtual System.String abruni
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["abruni"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Decimal, the same type as the precio column of invArticulos.
            /// </summary>
            public virtual System.Decimal precio
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["precio"], typeof(decimal), true));
                }
            }
            
            public virtual System.Int32 stomin
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["stomin"], typeof(int), true));
                }
            }
            
            public virtual System.Int32 stomax
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["stomax"], typeof(int), true));
                }
            }
            
            public virtual System.Decimal stogen
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["stogen"], typeof(decimal), true));
                }
            }
            
            /// <summary>
            /// Declared int here, while the article table's costo is declared long.
            /// </summary>
            public virtual System.Int32 Costo_art
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["Costo_art"], typeof(int), true));
                }
            }
            
            public virtual System.String nomfam
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomfam"], typeof(string), true));
                }
            }
            
            public virtual System.String nomsub
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomsub"], typeof(string), true));
                }
            }
            
            public virtual System.String nomuni
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomuni"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Family code as returned by the listing procedure.
            /// </summary>
            public virtual System.String codfam
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codfam"], typeof(string), true));
                }
            }
            
            public virtual System.String codsub
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codsub"], typeof(string), true));
                }
            }
            
            public virtual System.String codart
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codart"], typeof(string), true));
                }
            }
            
            public virtual System.String codbar
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codbar"], typeof(string), true));
                }
            }
        }
        
        /// <summary>
        /// Only codbus, nomart, codfam, codsub, codbar, nomfam and valor1 are printed. The other rf
        /// and valor pairs are declared so that the procedure's columns map by name, and removing
        /// them does not change output.
        /// </summary>
        public class ListaPreciosDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// The name "ListaPrecios" passed here is the name the data band refers to through
            /// DataSourceName, so the two must stay equal.
            /// </summary>
            public ListaPreciosDataSource() : 
                    base("CONECCIONAPRIXUS", "ListaPrecios", "ListaPrecios", "", true, false, 30)
            {
            }
            
            /// <summary>
            /// Sort key of the data band, ascending inside each family group.
            /// </summary>
            public virtual System.String codbus
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codbus"], typeof(string), true));
                }
            }
            
            public virtual System.String nomart
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomart"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Group key of GroupHeaderBand1, also printed by Text7 and by Text9.
            /// </summary>
            public virtual System.String codfam
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codfam"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Printed by Text8 as the subfamily code on each row.
            /// </summary>
            public virtual System.String codsub
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codsub"], typeof(string), true));
                }
            }
            
            public virtual System.String codart
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codart"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Printed as centered text by the codbar cell.
            /// </summary>
            public virtual System.String codbar
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["codbar"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// rf1 is declared int, and the rf2 to rf7 columns have the same type.
            /// </summary>
            public virtual System.Int32 rf1
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["rf1"], typeof(int), true));
                }
            }
            
            /// <summary>
            /// The only price column shown. The price sorting interactions sort by it.
            /// </summary>
            public virtual System.Decimal valor1
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["valor1"], typeof(decimal), true));
                }
            }
            
            /// <summary>
            /// The rf columns are not printed; only valor1 is.
            /// </summary>
            public virtual System.Int32 rf2
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["rf2"], typeof(int), true));
                }
            }
            
            /// <summary>
            /// valor2 through valor7 are declared decimal, like valor1.
            /// </summary>
            public virtual System.Decimal valor2
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["valor2"], typeof(decimal), true));
                }
            }
            
            public virtual System.Int32 rf3
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["rf3"], typeof(int), true));
                }
            }
            
            public virtual System.Decimal valor3
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["valor3"], typeof(decimal), true));
                }
            }
            
            public virtual System.Int32 rf4
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["rf4"], typeof(int), true));
                }
            }
            
            public virtual System.Decimal valor4
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["valor4"], typeof(decimal), true));
                }
            }
            
            public virtual System.Int32 rf5
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["rf5"], typeof(int), true));
                }
            }
            
            public virtual System.Decimal valor5
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["valor5"], typeof(decimal), true));
                }
            }
            
            public virtual System.Int32 rf6
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["rf6"], typeof(int), true));
                }
            }
            
            public virtual System.Decimal valor6
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["valor6"], typeof(decimal), true));
                }
            }
            
            public virtual System.Int32 rf7
            {
                get
                {
                    return (int)(StiReport.ChangeType(this["rf7"], typeof(int), true));
                }
            }
            
            public virtual System.Decimal valor7
            {
                get
                {
                    return (decimal)(StiReport.ChangeType(this["valor7"], typeof(decimal), true));
                }
            }
            
            /// <summary>
            /// Printed by Text9 after the family code, separated from it by two spaces.
            /// </summary>
            public virtual System.String nomfam
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomfam"], typeof(string), true));
                }
            }
            
            /// <summary>
            /// Subfamily name as returned by the procedure. Text8 prints codsub instead.
            /// </summary>
            public virtual System.String nomsub
            {
                get
                {
                    return (string)(StiReport.ChangeType(this["nomsub"], typeof(string), true));
                }
            }
        }
        #endregion DataSources
    }
}
#pragma warning restore 1591
