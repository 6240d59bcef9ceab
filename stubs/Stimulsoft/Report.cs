// Stand-in for the Stimulsoft report engine, viewer and designer. A plain engine that lets the
// project's report classes run: StiReport with its dictionary, pages, bands and components,
// Render() that reads each data source, walks the bands over the rows raising the components'
// events, and keeps the resulting text, tag and tooltip of every printed text page by page.
// Templates are kept as a small XML text. No drawing engine, no export formats.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Xml.Linq;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Engine;
using Stimulsoft.Report.Print;

namespace Stimulsoft.Report.Engine
{
    public enum StiEngineVersion { EngineV1, EngineV2 }
}

namespace Stimulsoft.Report.Print
{
    public class StiPrinterSettings
    {
        public int Copies { get; set; } = 1;
    }
}

namespace Stimulsoft.Report
{
    public enum StiReportUnitType { Centimeters, HundredthsOfInch, Inches, Millimeters }
    public enum StiReportLanguageType { CSharp, VB }
    public enum StiPreviewMode { Standard, StandardAndDotMatrix, DotMatrix }

    /// <summary>A range of numbers a report can take as a parameter.</summary>
    public class LongRange
    {
        public long FromValue { get; set; }
        public long ToValue { get; set; }
        public LongRange() { }
        public LongRange(long fromValue, long toValue) { FromValue = fromValue; ToValue = toValue; }
    }

    public class StiBaseStyle
    {
        public string Name { get; set; }
        public string Description { get; set; }
    }

    public class StiStyle : StiBaseStyle
    {
        public bool AllowUseBorderFormatting { get; set; } = true;
        public bool AllowUseBorderSides { get; set; } = true;
        public bool AllowUseFont { get; set; } = true;
        public bool AllowUseHorAlignment { get; set; } = true;
        public bool AllowUseTextBrush { get; set; } = true;
        public bool AllowUseTextOptions { get; set; } = true;
        public bool AllowUseVertAlignment { get; set; } = true;
        public StiBorder Border { get; set; }
        public StiBrush Brush { get; set; }
        public StiBrush TextBrush { get; set; }
        public Font Font { get; set; }
        public Image Image { get; set; }
        public StiTextHorAlignment HorAlignment { get; set; }
        public StiVertAlignment VertAlignment { get; set; }
    }

    public class StiCrossTabStyle : StiBaseStyle
    {
        public Color Color { get; set; }
    }

    public class StiStylesCollection : List<StiBaseStyle> { }

    /// <summary>Process-wide options; GlobalEvents lets a host take over the designer's open, save and close.</summary>
    public sealed class StiOptions
    {
        public sealed class Engine
        {
            public sealed class GlobalEvents
            {
                public static event Design.StiSavingObjectEventHandler SavingReportInDesigner;
                public static event Design.StiLoadingObjectEventHandler LoadingReportInDesigner;
                public static event CancelEventHandler ClosingDesigner;
                internal static void OnSaving(object s, Design.StiSavingObjectEventArgs e) => SavingReportInDesigner?.Invoke(s, e);
                internal static void OnLoading(object s, Design.StiLoadingObjectEventArgs e) => LoadingReportInDesigner?.Invoke(s, e);
                internal static void OnClosing(object s, CancelEventArgs e) => ClosingDesigner?.Invoke(s, e);
            }
        }
    }

    /// <summary>
    /// A report. The compiled report classes derive from it and build their pages, bands and
    /// dictionary in their constructor; a template loaded with Load builds the same objects
    /// without handlers.
    /// </summary>
    public class StiReport : Component
    {
        public StiReport()
        {
            Pages.Add(new StiPage(this));
        }

        public StiDictionary Dictionary { get; private set; } = new StiDictionary();
        public StiDataSourcesCollection DataSources => Dictionary.DataSources;
        public StiDataStore DataStore => Dictionary.DataStore;
        public StiPagesCollection Pages { get; } = new StiPagesCollection();
        public StiStylesCollection Styles { get; } = new StiStylesCollection();
        /// <summary>The printed pages after Render; each holds the printed texts in print order.</summary>
        public StiPagesCollection RenderedPages { get; } = new StiPagesCollection();
        public object[] AggregateFunctions { get; set; }
        public StiPrinterSettings PrinterSettings { get; set; } = new StiPrinterSettings();
        /// <summary>Report built from a template by compiling it; these classes are already compiled, so it stays null.</summary>
        public StiReport CompiledReport { get; set; }

        public string ReportName { get; set; } = "Report";
        public string ReportAlias { get; set; } = "Report";
        public string ReportFile { get; set; }
        public string ReportGuid { get; set; }
        public string ReportVersion { get; set; }
        public DateTime ReportChanged { get; set; } = DateTime.Now;
        public DateTime ReportCreated { get; set; } = DateTime.Now;
        public StiReportUnitType ReportUnit { get; set; }
        public StiReportLanguageType ScriptLanguage { get; set; }
        public StiEngineVersion EngineVersion { get; set; } = StiEngineVersion.EngineV2;
        public bool NeedsCompiling { get; set; }
        public string[] ReferencedAssemblies { get; set; }
        public StiPreviewMode PreviewMode { get; set; }

        public event EventHandler EndRender;

        // ---- values for the report code ----
        public DateTime Today => DateTime.Today;
        public DateTime Time => DateTime.Now;
        public int PageNumber { get; internal set; } = 1;
        public int TotalPageCount { get; internal set; } = 1;
        /// <summary>
        /// The text is fixed in Spanish here, while Stimulsoft builds "Page N of M" from the
        /// report's localization.
        /// </summary>
        public string PageNofM => string.Format("Página {0} de {1}", PageNumber, TotalPageCount);

        public static object ChangeType(object value, Type type, bool convertNulls)
        {
            if (value == null || value is DBNull)
            {
                if (!convertNulls) return null;
                if (type == typeof(string)) return "";
                return type.IsValueType ? Activator.CreateInstance(type) : null;
            }
            if (type.IsInstanceOfType(value)) return value;
            var t = Nullable.GetUnderlyingType(type) ?? type;
            try
            {
                if (t.IsEnum) return Enum.ToObject(t, Convert.ToInt64(value));
                if (t == typeof(bool) && value is string s) return s.Trim() == "1" || bool.Parse(s);
                return Convert.ChangeType(value, t, CultureInfo.CurrentCulture);
            }
            catch (Exception) when (convertNulls)
            {
                return t == typeof(string) ? value.ToString() : (t.IsValueType ? Activator.CreateInstance(t) : null);
            }
        }

        public string ToString(object value) => value == null || value is DBNull ? "" : Convert.ToString(value, CultureInfo.CurrentCulture);
        public string ToString(object sender, object value, bool allowExcelCheck) => ToString(value);
        public object CheckExcelValue(object sender, object value) => value;
        public object IIF(bool condition, object trueValue, object falseValue) => condition ? trueValue : falseValue;
        public string Format(string format, object arg) => string.Format(CultureInfo.CurrentCulture, format, arg);

        // ---- report("X"): the public field or property X of the report class, else variable X ----
        readonly Dictionary<string, object> extraValues = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        MemberInfo FindMember(string name)
        {
            const BindingFlags f = BindingFlags.Public | BindingFlags.Instance;
            var t = GetType();
            if (t == typeof(StiReport)) return null;
            return (MemberInfo)t.GetField(name, f) ?? t.GetProperty(name, f)
                ?? (MemberInfo)t.GetFields(f).FirstOrDefault(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase) && x.DeclaringType != typeof(StiReport));
        }

        public object this[string name]
        {
            get
            {
                var m = FindMember(name);
                // A compiled report's string variable starts as "" (its generated code assigns it), never null.
                if (m is FieldInfo fi) return fi.GetValue(this) ?? (fi.FieldType == typeof(string) ? "" : null);
                if (m is PropertyInfo pi && pi.CanRead && pi.DeclaringType != typeof(StiReport)) return pi.GetValue(this);
                var v = Dictionary.Variables[name];
                if (v != null) return ChangeType(v.Value, v.Type, true);
                return extraValues.TryGetValue(name, out var o) ? o : null;
            }
            set
            {
                var m = FindMember(name);
                if (m is FieldInfo fi) fi.SetValue(this, ConvertTo(value, fi.FieldType));
                else if (m is PropertyInfo pi && pi.CanWrite && pi.DeclaringType != typeof(StiReport)) pi.SetValue(this, ConvertTo(value, pi.PropertyType));
                var v = Dictionary.Variables[name];
                if (v != null) v.Value = value == null ? null : Convert.ToString(value, CultureInfo.CurrentCulture);
                else if (m == null) extraValues[name] = value;
            }
        }

        static object ConvertTo(object value, Type type)
        {
            if (value != null && !type.IsInstanceOfType(value) && !(value is IConvertible)) return type.IsValueType ? Activator.CreateInstance(type) : null;
            return ChangeType(value, type, true);
        }

        // ---- loading ----
        /// <summary>Loads the assembly and returns a new instance of the report class it holds.</summary>
        public static StiReport GetReportFromAssembly(string assemblyFile, bool lockAssembly)
        {
            // lockAssembly is ignored and the file is always loaded with Assembly.LoadFrom, which
            // keeps it locked; Stimulsoft loads it from an in-memory copy when lockAssembly is
            // false.
            var asm = Assembly.LoadFrom(assemblyFile);
            return GetReportFromAssembly(asm);
        }

        public static StiReport GetReportFromAssembly(Assembly assembly)
        {
            var type = assembly.GetTypes().FirstOrDefault(t => typeof(StiReport).IsAssignableFrom(t) && !t.IsAbstract && t.IsPublic)
                       ?? throw new InvalidOperationException("No report class in " + assembly.FullName);
            return (StiReport)Activator.CreateInstance(type);
        }

        /// <summary>Registers the tables of a data set under their names for the data sources and data bands.</summary>
        public void RegData(DataSet dataSet)
        {
            foreach (DataTable t in dataSet.Tables) RegData(t);
        }

        public void RegData(DataTable table)
        {
            var old = DataStore[table.TableName];
            if (old != null) DataStore.Remove(old);
            DataStore.Add(table);
        }

        public void RegData(string name, DataTable table)
        {
            table.TableName = name;
            RegData(table);
        }

        // ---- templates ----
        internal event EventHandler TemplateLoaded;

        public void Load(byte[] bytes) => Load(new MemoryStream(bytes));
        public void Load(string path) { using (var s = File.OpenRead(path)) Load(s); }
        public void Load(Stream stream)
        {
            StiTemplate.Read(this, XDocument.Load(stream).Root);
            TemplateLoaded?.Invoke(this, EventArgs.Empty);
        }

        public void Save(Stream stream)
        {
            var bytes = Encoding.UTF8.GetBytes(StiTemplate.Write(this).ToString());
            stream.Write(bytes, 0, bytes.Length);
        }
        public void Save(string path) { using (var s = File.Create(path)) Save(s); }
        public byte[] SaveToByteArray() { var ms = new MemoryStream(); Save(ms); return ms.ToArray(); }

        // ---- rendering ----
        internal StiRenderer Engine { get; private set; } = new StiRenderer(null);
        public bool IsRendered { get; private set; }

        public StiReport Render() => Render(true);
        public StiReport Render(bool showProgress)
        {
            // showProgress is ignored in this stub, whereas Stimulsoft shows a progress window
            // while rendering when it is true.
            Engine = new StiRenderer(this);
            Engine.Run();
            IsRendered = true;
            return this;
        }

        internal void OnEndRender() => EndRender?.Invoke(this, EventArgs.Empty);

        /// <summary>Every component of the report's pages, nested ones included.</summary>
        public StiComponentsCollection GetComponents()
        {
            var all = new StiComponentsCollection();
            void Walk(StiContainer c) { foreach (var x in c.Components) { all.Add(x); if (x is StiContainer cc) Walk(cc); } }
            foreach (var p in Pages) Walk(p);
            return all;
        }

        /// <summary>Prints the rendered pages' texts at their places.</summary>
        public void Print(bool showPrintDialog, PrinterSettings printerSettings)
        {
            if (!IsRendered) Render(false);
            // showPrintDialog is ignored and printing starts straight away on the given or default
            // printer, while Stimulsoft shows the print dialog first when it is true.
            using (var doc = new PrintDocument())
            {
                if (printerSettings != null) doc.PrinterSettings = printerSettings;
                int index = 0;
                doc.PrintPage += (s, e) =>
                {
                    var page = RenderedPages[index];
                    const float toHundredths = 100f / 2.54f;
                    foreach (var t in page.Components.OfType<StiText>())
                    {
                        var r = t.ClientRectangle;
                        using (var font = t.Font == null ? new Font("Arial", 8) : (Font)t.Font.Clone())
                            e.Graphics.DrawString(t.TextValue ?? "", font, Brushes.Black,
                                new RectangleF((float)r.X * toHundredths, (float)r.Y * toHundredths, (float)r.Width * toHundredths, (float)Math.Max(r.Height, 0.4) * toHundredths));
                    }
                    e.HasMorePages = ++index < RenderedPages.Count;
                };
                if (RenderedPages.Count > 0) doc.Print();
            }
        }
        public void Print() => Print(true, null);
    }
}
