// Stand-in for the Stimulsoft report engine, viewer and designer: pages, bands, texts, formats
// and component events as the report classes build them. Layout values are stored, not drawn.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report.Components.TextFormats;
using Stimulsoft.Report.Events;

namespace Stimulsoft.Report.Events
{
    public class StiGetValueEventArgs : EventArgs
    {
        public object Value { get; set; }
        /// <summary>Keeps the printed copy so a later SetText can replace its text.</summary>
        public bool StoreToPrinted { get; set; }
    }
    public delegate void StiGetValueEventHandler(object sender, StiGetValueEventArgs e);

    public class StiValueEventArgs : EventArgs
    {
        public object Value { get; set; }
        public StiValueEventArgs() { }
        public StiValueEventArgs(object value) { Value = value; }
    }
    public delegate void StiValueEventHandler(object sender, StiValueEventArgs e);
}

namespace Stimulsoft.Report
{
    public class StiBase
    {
        public string Name { get; set; }
    }
}

namespace Stimulsoft.Report.Components
{
    public interface IStiBrush { StiBrush Brush { get; set; } }
    public interface IStiBorder { StiBorder Border { get; set; } }
    public interface IStiTextBrush { StiBrush TextBrush { get; set; } }

    public enum StiSystemTextType { None, Expression, DataColumn, SystemVariables, Totals }
    public enum StiConditionPermissions { None = 0, Font = 1, TextColor = 2, BackColor = 4, Borders = 8, All = 15 }

    /// <summary>Returns the final text of a printed component (used by SetText).</summary>
    public delegate string StiGetValue(StiComponent sender);

    public struct StiMargins
    {
        public double Left, Right, Top, Bottom;
        public StiMargins(double left, double right, double top, double bottom) { Left = left; Right = right; Top = top; Bottom = bottom; }
    }

    public class StiInteraction
    {
        public bool DrillDownEnabled { get; set; }
        public string DrillDownPageGuid { get; set; }
        public string SortingColumn { get; set; }
    }

    public class StiWatermark
    {
        public Font Font { get; set; }
        public Image Image { get; set; }
        public StiBrush TextBrush { get; set; }
        public string Text { get; set; }
    }

    public static class StiConditionHelper
    {
        public static void ApplyFont(object sender, Font font, StiConditionPermissions permissions)
        {
            if (sender is StiText t && (permissions & StiConditionPermissions.Font) != 0) t.Font = font;
        }
    }

    public class StiComponentsCollection : List<StiComponent>
    {
        internal StiContainer Owner;
        public StiComponentsCollection() { }
        internal StiComponentsCollection(StiContainer owner) { Owner = owner; }
        public new void Add(StiComponent c) { if (Owner != null && c.Parent == null) c.Parent = Owner; base.Add(c); }
        public new void AddRange(IEnumerable<StiComponent> items) { foreach (var c in items) Add(c); }
        public StiComponent this[string name] => Find(c => c.Name == name);
    }

    public class StiPagesCollection : List<StiPage>
    {
        public StiPage this[string name] => Find(p => p.Name == name);
    }

    /// <summary>
    /// Base of every printable object. Conditions run as BeforePrint handlers; GetTag and GetToolTip
    /// give the tag and tooltip kept with the printed copy.
    /// </summary>
    public class StiComponent : StiBase
    {
        public string Guid { get; set; }
        public RectangleD ClientRectangle { get; set; }
        public bool Enabled { get; set; } = true;
        public bool CanGrow { get; set; }
        public bool CanShrink { get; set; }
        public StiPage Page { get; set; }
        public StiContainer Parent { get; set; }
        StiReport report;
        public virtual StiReport Report { get => report ?? Page?.Report ?? Parent?.Report; set => report = value; }
        public StiInteraction Interaction { get; set; }
        public string ComponentStyle { get; set; }
        public string TagValue { get; set; }
        public string ToolTipValue { get; set; }
        public string HyperlinkValue { get; set; }
        /// <summary>Number of the rendered page a printed copy belongs to (1-based).</summary>
        public int PageNumber { get; internal set; }

        public event EventHandler BeforePrint;
        public event EventHandler AfterPrint;
        public event StiValueEventHandler GetTag;
        public event StiValueEventHandler GetToolTip;

        internal void InvokeBeforePrint() => BeforePrint?.Invoke(this, EventArgs.Empty);
        internal void InvokeAfterPrint() => AfterPrint?.Invoke(this, EventArgs.Empty);
        internal string InvokeGetTag() { if (GetTag == null) return TagValue; var e = new StiValueEventArgs(); GetTag(this, e); return e.Value?.ToString(); }
        internal string InvokeGetToolTip() { if (GetToolTip == null) return ToolTipValue; var e = new StiValueEventArgs(); GetToolTip(this, e); return e.Value?.ToString(); }
        public override string ToString() => Name;
    }

    public class StiContainer : StiComponent, IStiBrush, IStiBorder
    {
        public StiContainer() { Components = new StiComponentsCollection(this); }
        public StiComponentsCollection Components { get; }
        public StiBrush Brush { get; set; }
        public StiBorder Border { get; set; }
    }

    public class StiPanel : StiContainer { }

    public class StiPage : StiContainer
    {
        StiReport pageReport;
        public override StiReport Report { get => pageReport; set => pageReport = value; }
        public double PageWidth { get; set; } = 21;
        public double PageHeight { get; set; } = 29.7;
        public PaperKind PaperSize { get; set; }
        public StiMargins Margins { get; set; } = new StiMargins(1, 1, 1, 1);
        public StiWatermark Watermark { get; set; }
        public string ExcelSheetValue { get; set; }
        public StiPage() { Name = "Page1"; }
        public StiPage(StiReport report) : this() { Report = report; }
    }

    /// <summary>Bands: BeginRender, Rendering (once per row) and EndRender frame their pass over the data.</summary>
    public class StiBand : StiContainer
    {
        public event EventHandler BeginRender;
        public event EventHandler Rendering;
        public event EventHandler EndRender;
        internal void InvokeBeginRender() => BeginRender?.Invoke(this, EventArgs.Empty);
        internal void InvokeRendering() => Rendering?.Invoke(this, EventArgs.Empty);
        internal void InvokeEndRender() => EndRender?.Invoke(this, EventArgs.Empty);
        /// <summary>
        /// Read-only in this stub, unlike a Stimulsoft component, whose Height can also be set;
        /// here the height comes only from ClientRectangle.
        /// </summary>
        public double Height => ClientRectangle.Height;
    }

    public class StiPageHeaderBand : StiBand { }
    public class StiPageFooterBand : StiBand { }
    public class StiReportTitleBand : StiBand { }
    public class StiReportSummaryBand : StiBand { }
    public class StiHeaderBand : StiBand { public bool PrintIfEmpty { get; set; } }
    public class StiFooterBand : StiBand { public bool PrintIfEmpty { get; set; } }
    public class StiGroupFooterBand : StiBand { }

    /// <summary>Starts a new group whenever the value given by GetValue changes from the row before.</summary>
    public class StiGroupHeaderBand : StiBand
    {
        public event StiValueEventHandler GetValue;
        internal bool HasCondition => GetValue != null;
        internal object InvokeGetValue() { var e = new StiValueEventArgs(); GetValue?.Invoke(this, e); return e.Value; }
    }

    /// <summary>Prints once per row of the source named by DataSourceName, in Sort order ("ASC"/"DESC", column, ...).</summary>
    public class StiDataBand : StiBand
    {
        public string DataSourceName { get; set; }
        public string DataRelationName { get; set; }
        public StiComponent MasterComponent { get; set; }
        public string[] Sort { get; set; } = new string[0];
        public string BusinessObjectGuid { get; set; }
    }

    /// <summary>
    /// A text. Its printed text comes from GetValue, or else from Text, an expression where
    /// {Source.Column}, {Variable}, {PageNumber}, {TotalPageCount}, {PageNofM}, {Today}, {Time} and
    /// {ReportName} are replaced.
    /// </summary>
    public class StiSimpleText : StiComponent
    {
        public string Text { get; set; }
        public string TextValue { get; set; }
        public event StiGetValueEventHandler GetValue;
        internal bool HasGetValue => GetValue != null;
        internal StiGetValueEventArgs InvokeGetValue() { var e = new StiGetValueEventArgs(); GetValue?.Invoke(this, e); return e; }

        /// <summary>Gives the final text to the printed copies kept through StoreToPrinted.</summary>
        public void SetText(StiGetValue getValue) => (StiRenderer.Current ?? Report?.Engine)?.SetText(this, getValue);
    }

    public class StiText : StiSimpleText, IStiBrush, IStiBorder, IStiTextBrush
    {
        public StiBrush Brush { get; set; }
        public StiBorder Border { get; set; }
        public StiBrush TextBrush { get; set; }
        public Font Font { get; set; }
        public StiTextHorAlignment HorAlignment { get; set; }
        public StiVertAlignment VertAlignment { get; set; }
        public StiMargins Margins { get; set; }
        public StiTextOptions TextOptions { get; set; }
        public StiSystemTextType Type { get; set; }
        public object Indicator { get; set; }
        StiFormatService format;
        public StiFormatService TextFormat { get => format ?? (format = new StiFormatService()); set => format = value; }

        /// <summary>
        /// Raised after the text is computed, with e.Value holding it; a handler may change the
        /// printed text by setting TextValue on the sender.
        /// </summary>
        public event StiValueEventHandler TextValueConditions;
        internal void InvokeTextValueConditions(string text) => TextValueConditions?.Invoke(this, new StiValueEventArgs(text));
    }
}

namespace Stimulsoft.Report.Components.TextFormats
{
    /// <summary>General format: the value's own text; null prints as empty.</summary>
    public class StiFormatService
    {
        public virtual string Format(object value) => value == null || value is DBNull ? "" : Convert.ToString(value, CultureInfo.CurrentCulture);
    }

    public class StiNumberFormatService : StiFormatService
    {
        public int NegativePattern, DecimalDigits, GroupSize;
        public string DecimalSeparator, GroupSeparator, NullDisplay;
        public bool UseGroupSeparator, UseLocalSetting;
        public StiNumberFormatService() : this(1, ".", 2, ",", 3, true, true, " ") { }
        public StiNumberFormatService(int negativePattern, string decimalSeparator, int decimalDigits, string groupSeparator, int groupSize, bool useGroupSeparator, bool useLocalSetting, string nullDisplay)
        {
            NegativePattern = negativePattern; DecimalSeparator = decimalSeparator; DecimalDigits = decimalDigits; GroupSeparator = groupSeparator;
            GroupSize = groupSize; UseGroupSeparator = useGroupSeparator; UseLocalSetting = useLocalSetting; NullDisplay = nullDisplay;
        }
        public override string Format(object value)
        {
            if (value == null || value is DBNull) return NullDisplay;
            decimal d;
            try { d = Convert.ToDecimal(value, CultureInfo.CurrentCulture); } catch { return base.Format(value); }
            var nf = (NumberFormatInfo)(UseLocalSetting ? CultureInfo.CurrentCulture.NumberFormat : CultureInfo.InvariantCulture.NumberFormat).Clone();
            if (!UseLocalSetting)
            {
                nf.NumberDecimalSeparator = string.IsNullOrEmpty(DecimalSeparator) ? "." : DecimalSeparator;
                nf.NumberGroupSeparator = GroupSeparator ?? "";
                nf.NumberGroupSizes = new[] { GroupSize > 0 ? GroupSize : 3 };
                if (NegativePattern >= 0 && NegativePattern <= 4) nf.NumberNegativePattern = NegativePattern;
            }
            if (!UseGroupSeparator) nf.NumberGroupSeparator = "";
            return d.ToString("N" + Math.Max(0, DecimalDigits), nf);
        }
    }

    public class StiDateFormatService : StiFormatService
    {
        public string StringFormat, NullDisplay;
        public StiDateFormatService() : this("d", " ") { }
        public StiDateFormatService(string stringFormat, string nullDisplay) { StringFormat = stringFormat; NullDisplay = nullDisplay; }
        public override string Format(object value)
        {
            if (value == null || value is DBNull) return NullDisplay;
            if (value is DateTime dt) return dt.ToString(StringFormat, CultureInfo.CurrentCulture);
            return base.Format(value);
        }
    }
}
