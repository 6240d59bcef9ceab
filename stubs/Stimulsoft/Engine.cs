// Stand-in for the Stimulsoft report engine, viewer and designer: the band walker behind
// StiReport.Render() and the XML text a template is saved as. It lays bands one under another
// by their heights, breaks pages on the page height, and keeps the text of each printed text.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Dictionary;

namespace Stimulsoft.Report
{
    /// <summary>
    /// Renders a report by connecting every dictionary source, plus a plain source for each
    /// registered table that has none, and then walking each enabled page's components in order. A
    /// data band without a master prints its headers, then each row with group headers and footers
    /// opened and closed on key changes and its detail blocks after it, then its footers. Page
    /// headers and the headers of the blocks in progress open every new page, and page footers are
    /// placed at the bottom. Texts whose value is known only later, such as totals given through
    /// SetText and page counts, are filled in on the printed copies once the walk ends. StiTemplate
    /// writes and reads the XML layout that Save and Load use.
    /// </summary>
    internal class StiRenderer
    {
        class Block
        {
            public StiDataBand Data;
            public List<StiHeaderBand> Headers = new List<StiHeaderBand>();
            public List<StiGroupHeaderBand> Groups = new List<StiGroupHeaderBand>();
            public List<StiGroupFooterBand> GroupFooters = new List<StiGroupFooterBand>();
            public List<StiFooterBand> Footers = new List<StiFooterBand>();
        }

        readonly StiReport report;
        readonly List<StiDataSource> extraSources = new List<StiDataSource>();
        readonly Dictionary<StiSimpleText, List<StiText>> pending = new Dictionary<StiSimpleText, List<StiText>>();
        readonly Dictionary<StiSimpleText, StiGetValue> finals = new Dictionary<StiSimpleText, StiGetValue>();
        readonly List<KeyValuePair<StiText, string>> lateExpressions = new List<KeyValuePair<StiText, string>>();
        StiPage design, current;
        List<Block> blocks;
        List<StiHeaderBand> repeatHeaders = new List<StiHeaderBand>();
        double y, bottom;

        public StiRenderer(StiReport report) { this.report = report; }

        /// <summary>The renderer at work on this thread, for components not joined to a report.</summary>
        [ThreadStatic] internal static StiRenderer Current;

        public void Run()
        {
            var outer = Current;
            Current = this;
            try { RunPages(); } finally { Current = outer; }
        }

        void RunPages()
        {
            report.RenderedPages.Clear();
            foreach (var t in report.Dictionary.DataStore)
                if (report.Dictionary.DataSources[t.TableName] == null)
                    extraSources.Add(new StiDataSource { Name = t.TableName, Alias = t.TableName });
            foreach (var s in report.Dictionary.DataSources.Concat(extraSources)) s.Connect(report);
            foreach (var a in (report.AggregateFunctions ?? new object[0]).OfType<StiAggregateFunctionService>()) a.Init();
            foreach (var page in report.Pages.ToList()) RenderPage(page);
            if (report.RenderedPages.Count == 0 && report.Pages.Count > 0)
                report.RenderedPages.Add(new StiPage(report) { Name = report.Pages[0].Name, PageWidth = report.Pages[0].PageWidth, PageHeight = report.Pages[0].PageHeight, Margins = report.Pages[0].Margins });
            report.TotalPageCount = Math.Max(1, report.RenderedPages.Count);
            report.OnEndRender();
            foreach (var kv in lateExpressions)
            {
                report.PageNumber = kv.Key.PageNumber;
                kv.Key.TextValue = Eval(kv.Value, out _);
            }
            foreach (var list in pending.Values)
                foreach (var copy in list) if (copy.TextValue != null && copy.TextValue.StartsWith("#%#")) copy.TextValue = "";
            report.PageNumber = 1;
        }

        /// <summary>Applies the final text to the copies printed with StoreToPrinted since the last call.</summary>
        public void SetText(StiSimpleText text, StiGetValue getValue)
        {
            // A total set before its band prints (a summary after its data band) fills the copy printed later.
            if (!pending.TryGetValue(text, out var list) || list.Count == 0) { finals[text] = getValue; return; }
            int saved = report.PageNumber;
            foreach (var copy in list) { report.PageNumber = copy.PageNumber; copy.TextValue = getValue(copy); }
            report.PageNumber = saved;
            list.Clear();
        }

        StiDataSource Source(string name) =>
            string.IsNullOrEmpty(name) ? null : report.Dictionary.DataSources[name] ?? extraSources.FirstOrDefault(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase));

        // ---- pages ----
        double ContentHeight => design.PageHeight - design.Margins.Top - design.Margins.Bottom;

        void RenderPage(StiPage page)
        {
            bool enabled = page.Enabled;
            page.InvokeBeforePrint();
            if (page.Enabled)
            {
                design = page;
                blocks = BuildBlocks(page);
                NewPage();
                foreach (var c in page.Components)
                {
                    if (c is StiReportTitleBand || c is StiReportSummaryBand) PrintBand((StiBand)c, true);
                    else if (c is StiDataBand d && d.MasterComponent == null) RenderBlock(blocks.First(b => b.Data == d), null);
                    else if (c is StiBand && !(c is StiPageHeaderBand) && !(c is StiPageFooterBand) && !(c is StiDataBand) && !blocks.Any(b => Owns(b, c)))
                        PrintBand((StiBand)c, true);
                }
                EndPage();
            }
            page.InvokeAfterPrint();
            page.Enabled = enabled;
        }

        static bool Owns(Block b, StiComponent c) => b.Headers.Contains(c) || b.Groups.Contains(c) || b.GroupFooters.Contains(c) || b.Footers.Contains(c);

        static List<Block> BuildBlocks(StiPage page)
        {
            var result = new List<Block>();
            var before = new List<StiBand>();
            Block last = null;
            foreach (var c in page.Components)
            {
                if (c is StiHeaderBand || c is StiGroupHeaderBand) before.Add((StiBand)c);
                else if (c is StiDataBand d)
                {
                    var block = new Block { Data = d };
                    block.Headers.AddRange(before.OfType<StiHeaderBand>());
                    block.Groups.AddRange(before.OfType<StiGroupHeaderBand>());
                    before.Clear();
                    result.Add(block);
                    // An empty band with no source does not take the footers that follow it.
                    if (!string.IsNullOrEmpty(d.DataSourceName) || d.Components.Count > 0 || last == null) last = block;
                }
                else if (last != null && before.Count == 0 && c is StiGroupFooterBand gf) last.GroupFooters.Add(gf);
                else if (last != null && before.Count == 0 && c is StiFooterBand f) last.Footers.Add(f);
            }
            return result;
        }

        void NewPage()
        {
            current = new StiPage(report) { Name = design.Name, PageWidth = design.PageWidth, PageHeight = design.PageHeight, Margins = design.Margins, PaperSize = design.PaperSize };
            report.RenderedPages.Add(current);
            report.PageNumber = report.TotalPageCount = report.RenderedPages.Count;
            y = 0;
            double footers = design.Components.OfType<StiPageFooterBand>().Where(b => b.Enabled).Sum(b => b.Height);
            bottom = ContentHeight - footers;
            foreach (var ph in design.Components.OfType<StiPageHeaderBand>()) PrintBand(ph, false);
            foreach (var h in repeatHeaders) PrintBand(h, false);
            foreach (var c in design.Components.Where(c => !(c is StiBand))) RenderComponent(c, 0, 0);
        }

        void EndPage()
        {
            double saved = y;
            y = bottom;
            foreach (var pf in design.Components.OfType<StiPageFooterBand>()) PrintBand(pf, false);
            y = saved;
        }

        // ---- data ----
        void RenderBlock(Block b, StiDataBand master)
        {
            var d = b.Data;
            var src = Source(d.DataSourceName);
            List<DataRow> savedRows = src?.Rows;
            int savedPos = src?.Position ?? 0;
            var rows = src == null ? new List<DataRow>() : src.Rows.ToList();
            if (src != null && master != null && !string.IsNullOrEmpty(d.DataRelationName))
            {
                var rel = report.Dictionary.Relations[d.DataRelationName];
                var parent = rel?.ParentSource?.Current;
                if (rel != null) rows = parent == null ? new List<DataRow>() : rows.Where(r => rel.Matches(parent, r)).ToList();
            }
            rows = Sorted(rows, d.Sort);
            if (src != null) { src.Rows = rows; src.Position = 0; }

            d.InvokeBeginRender();
            var savedRepeat = repeatHeaders;
            if (rows.Count == 0)
            {
                foreach (var h in b.Headers.Where(h => h.PrintIfEmpty)) PrintBand(h, true);
                foreach (var f in b.Footers.Where(f => f.PrintIfEmpty)) PrintBand(f, true);
            }
            else
            {
                foreach (var h in b.Headers) PrintBand(h, true);
                repeatHeaders = repeatHeaders.Concat(b.Headers).ToList();
                int n = b.Groups.Count;
                var keys = new object[n];
                for (int i = 0; i < rows.Count; i++)
                {
                    src.Position = i;
                    var newKeys = b.Groups.Select(g => g.HasCondition ? g.InvokeGetValue() : null).ToArray();
                    int level = 0;
                    if (i > 0) { level = n; for (int k = 0; k < n; k++) if (!Equals(newKeys[k], keys[k])) { level = k; break; } }
                    if (i > 0 && level < n) { src.Position = i - 1; CloseGroups(b, level); src.Position = i; }
                    for (int k = level; k < n; k++) { b.Groups[k].InvokeBeginRender(); PrintBand(b.Groups[k], true); }
                    keys = newKeys;
                    foreach (var g in b.Groups) g.InvokeRendering();
                    d.InvokeRendering();
                    PrintBand(d, true);
                    foreach (var detail in blocks.Where(x => x.Data.MasterComponent == d)) RenderBlock(detail, d);
                }
                src.Position = rows.Count - 1;
                CloseGroups(b, 0);
                repeatHeaders = savedRepeat;
                foreach (var f in b.Footers) PrintBand(f, true);
            }
            d.InvokeEndRender();
            if (src != null) { src.Rows = savedRows; src.Position = savedPos; }
        }

        void CloseGroups(Block b, int downTo)
        {
            int n = b.Groups.Count;
            for (int k = n - 1; k >= downTo; k--)
            {
                int footer = n - 1 - k;
                if (footer < b.GroupFooters.Count) PrintBand(b.GroupFooters[footer], true);
                b.Groups[k].InvokeEndRender();
            }
        }

        static List<DataRow> Sorted(List<DataRow> rows, string[] sort)
        {
            if (sort == null || sort.Length < 2) return rows;
            IOrderedEnumerable<DataRow> q = null;
            var cmp = Comparer<object>.Create(CompareValues);
            for (int i = 0; i + 1 < sort.Length; i += 2)
            {
                string col = sort[i + 1];
                bool desc = string.Equals(sort[i], "DESC", StringComparison.OrdinalIgnoreCase);
                Func<DataRow, object> key = r => StiDataSource.Get(r, col);
                q = q == null ? (desc ? rows.OrderByDescending(key, cmp) : rows.OrderBy(key, cmp))
                              : (desc ? q.ThenByDescending(key, cmp) : q.ThenBy(key, cmp));
            }
            return q.ToList();
        }

        static int CompareValues(object a, object b)
        {
            if (a == null) return b == null ? 0 : -1;
            if (b == null) return 1;
            if (a is string sa && b is string sb) return string.Compare(sa.TrimEnd(), sb.TrimEnd(), StringComparison.CurrentCultureIgnoreCase);
            try { return Comparer<object>.Default.Compare(a, b); } catch (ArgumentException) { return string.CompareOrdinal(a.ToString(), b.ToString()); }
        }

        // ---- printing ----
        void PrintBand(StiBand band, bool allowBreak)
        {
            var state = Snap(band);
            band.InvokeBeforePrint();
            if (band.Enabled)
            {
                // Band and text heights stay as designed. Nothing grows or shrinks with its
                // content the way CanGrow and CanShrink allow in Stimulsoft, so a long value does
                // not push later bands down or move a page break.
                if (allowBreak && y > 0 && y + band.Height > bottom) { EndPage(); NewPage(); }
                foreach (var c in band.Components) RenderComponent(c, 0, y);
                y += band.Height;
            }
            band.InvokeAfterPrint();
            Restore(band, state);
        }

        void RenderComponent(StiComponent c, double ox, double oy)
        {
            if (c is StiBand) return;
            var state = Snap(c);
            c.InvokeBeforePrint();
            if (c.Enabled)
            {
                var r = c.ClientRectangle;
                if (c is StiContainer panel) foreach (var x in panel.Components) RenderComponent(x, ox + r.X, oy + r.Y);
                else if (c is StiSimpleText t) PrintText(t, ox, oy);
            }
            c.InvokeAfterPrint();
            Restore(c, state);
        }

        void PrintText(StiSimpleText t, double ox, double oy)
        {
            string text, late = null;
            bool store = false;
            if (t.HasGetValue)
            {
                var e = t.InvokeGetValue();
                text = e.Value == null ? "" : Convert.ToString(e.Value, CultureInfo.CurrentCulture);
                store = e.StoreToPrinted;
            }
            else
            {
                text = Eval(t.Text, out bool isLate);
                if (isLate) late = t.Text;
            }
            var st = t as StiText;
            if (st != null) { st.TextValue = text; st.InvokeTextValueConditions(text); text = st.TextValue; }
            var r = t.ClientRectangle;
            var copy = new StiText
            {
                Name = t.Name, Guid = t.Guid, TextValue = text, Text = text,
                TagValue = t.InvokeGetTag(), ToolTipValue = t.InvokeGetToolTip(), HyperlinkValue = t.HyperlinkValue,
                Report = report, Page = current, Parent = current, PageNumber = report.RenderedPages.Count,
                ClientRectangle = new RectangleD(ox + r.X, oy + r.Y, r.Width, r.Height), Interaction = t.Interaction,
                Font = st?.Font, Brush = st?.Brush, TextBrush = st?.TextBrush, Border = st?.Border,
                HorAlignment = st?.HorAlignment ?? default, VertAlignment = st?.VertAlignment ?? default,
            };
            current.Components.Add(copy);
            if (store && finals.TryGetValue(t, out var final)) { finals.Remove(t); copy.TextValue = copy.Text = final(copy); }
            else if (store)
            {
                if (!pending.TryGetValue(t, out var list)) pending[t] = list = new List<StiText>();
                list.Add(copy);
            }
            if (late != null) lateExpressions.Add(new KeyValuePair<StiText, string>(copy, late));
        }

        struct State { public bool Enabled; public object A, B, C, D; public string Text; }

        static State Snap(StiComponent c)
        {
            var s = new State { Enabled = c.Enabled };
            if (c is StiText t) { s.A = t.Brush; s.B = t.Border; s.C = t.TextBrush; s.D = t.Font; s.Text = t.TextValue; }
            else if (c is StiContainer k) { s.A = k.Brush; s.B = k.Border; }
            return s;
        }

        static void Restore(StiComponent c, State s)
        {
            c.Enabled = s.Enabled;
            if (c is StiText t) { t.Brush = (StiBrush)s.A; t.Border = (StiBorder)s.B; t.TextBrush = (StiBrush)s.C; t.Font = (Font)s.D; t.TextValue = s.Text; }
            else if (c is StiContainer k) { k.Brush = (StiBrush)s.A; k.Border = (StiBorder)s.B; }
        }

        // ---- template expressions ----
        static readonly Regex Token = new Regex(@"\{([^{}]+)\}");

        /// <summary>
        /// Only the fixed system names below, Source.Column, and names found through the report
        /// indexer are understood. Stimulsoft compiles any C# expression in braces. Here a call or
        /// arithmetic inside braces is looked up whole as one name and prints whatever that lookup
        /// gives.
        /// </summary>
        string Eval(string expression, out bool late)
        {
            bool isLate = false;
            if (string.IsNullOrEmpty(expression)) { late = false; return expression ?? ""; }
            var result = Token.Replace(expression, m =>
            {
                var name = m.Groups[1].Value.Trim();
                switch (name)
                {
                    case "PageNumber": return report.PageNumber.ToString();
                    case "TotalPageCount": isLate = true; return report.TotalPageCount.ToString();
                    case "PageNofM": isLate = true; return report.PageNofM;
                    case "Today": return DateTime.Today.ToString("d", CultureInfo.CurrentCulture);
                    case "Time": return DateTime.Now.ToString("t", CultureInfo.CurrentCulture);
                    case "ReportName": return report.ReportName;
                }
                int dot = name.IndexOf('.');
                if (dot > 0)
                {
                    var src = Source(name.Substring(0, dot));
                    if (src != null) return report.ToString(src[name.Substring(dot + 1)]);
                }
                return report.ToString(report[name]);
            });
            late = isLate;
            return result;
        }
    }

    /// <summary>The XML text a template is kept as: report names, variables and each page's components.</summary>
    internal static class StiTemplate
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

        /// <summary>
        /// Only names, rectangles, the enabled flag, data band settings, text, horizontal
        /// alignment, font and variables are written. Brushes, borders, events, dictionary
        /// databases, sources and relations are left out, so a save and load here loses them. The
        /// layout is not the serializer format that Stimulsoft's designer writes.
        /// </summary>
        public static XElement Write(StiReport r)
        {
            var root = new XElement("StiReport",
                new XAttribute("ReportName", r.ReportName ?? ""), new XAttribute("ReportAlias", r.ReportAlias ?? ""),
                new XAttribute("ReportChanged", r.ReportChanged.ToString("o", Inv)));
            foreach (var v in r.Dictionary.Variables)
                root.Add(new XElement("Variable", new XAttribute("Category", v.Category ?? ""), new XAttribute("Name", v.Name ?? ""),
                    new XAttribute("Alias", v.Alias ?? ""), new XAttribute("Type", v.Type?.FullName ?? "System.String"),
                    new XAttribute("Value", v.Value ?? ""), new XAttribute("RequestFromUser", v.RequestFromUser)));
            foreach (var p in r.Pages)
            {
                var pe = new XElement("Page", new XAttribute("Name", p.Name ?? ""), new XAttribute("PageWidth", p.PageWidth.ToString(Inv)),
                    new XAttribute("PageHeight", p.PageHeight.ToString(Inv)),
                    new XAttribute("Margins", string.Join(";", new[] { p.Margins.Left, p.Margins.Right, p.Margins.Top, p.Margins.Bottom }.Select(x => x.ToString(Inv)))));
                WriteChildren(pe, p);
                root.Add(pe);
            }
            return root;
        }

        static void WriteChildren(XElement e, StiContainer c)
        {
            foreach (var x in c.Components)
            {
                var ce = new XElement(x.GetType().Name.StartsWith("Sti") ? x.GetType().Name.Substring(3) : x.GetType().Name,
                    new XAttribute("Name", x.Name ?? ""), new XAttribute("Rect", x.ClientRectangle.ToString()));
                if (!x.Enabled) ce.Add(new XAttribute("Enabled", false));
                if (x is StiDataBand d)
                {
                    if (!string.IsNullOrEmpty(d.DataSourceName)) ce.Add(new XAttribute("DataSourceName", d.DataSourceName));
                    if (!string.IsNullOrEmpty(d.DataRelationName)) ce.Add(new XAttribute("DataRelationName", d.DataRelationName));
                    if (d.MasterComponent != null) ce.Add(new XAttribute("MasterComponent", d.MasterComponent.Name));
                    if (d.Sort != null && d.Sort.Length > 0) ce.Add(new XAttribute("Sort", string.Join(",", d.Sort)));
                }
                if (x is StiHeaderBand h && h.PrintIfEmpty) ce.Add(new XAttribute("PrintIfEmpty", true));
                if (x is StiSimpleText t) ce.Add(new XAttribute("Text", t.Text ?? ""));
                if (x is StiText tx)
                {
                    if (tx.HorAlignment != default) ce.Add(new XAttribute("HorAlignment", tx.HorAlignment));
                    if (tx.Font != null) ce.Add(new XAttribute("Font", string.Format(Inv, "{0};{1};{2}", tx.Font.Name, tx.Font.Size, tx.Font.Style)));
                }
                if (x is StiContainer cc) WriteChildren(ce, cc);
                e.Add(ce);
            }
        }

        /// <summary>
        /// Only the layout that Write produces is read. A template saved by Stimulsoft itself has a
        /// different root element and is rejected here with FormatException.
        /// </summary>
        public static void Read(StiReport r, XElement root)
        {
            if (root == null || root.Name.LocalName != "StiReport") throw new FormatException("Not a report template");
            r.ReportName = (string)root.Attribute("ReportName") ?? r.ReportName;
            r.ReportAlias = (string)root.Attribute("ReportAlias") ?? r.ReportAlias;
            var changed = (string)root.Attribute("ReportChanged");
            if (changed != null) r.ReportChanged = DateTime.Parse(changed, Inv, DateTimeStyles.RoundtripKind);
            r.Dictionary.Variables.Clear();
            foreach (var v in root.Elements("Variable"))
                r.Dictionary.Variables.Add(new StiVariable((string)v.Attribute("Category"), (string)v.Attribute("Name"), (string)v.Attribute("Alias"), "",
                    Type.GetType((string)v.Attribute("Type") ?? "System.String") ?? typeof(string), (string)v.Attribute("Value"), false,
                    StiVariableInitBy.Value, (bool?)v.Attribute("RequestFromUser") ?? false));
            r.Pages.Clear();
            var all = new List<KeyValuePair<StiDataBand, string>>();
            var byName = new Dictionary<string, StiComponent>();
            foreach (var pe in root.Elements("Page"))
            {
                var p = new StiPage(r) { Name = (string)pe.Attribute("Name") ?? "Page1" };
                p.PageWidth = double.Parse((string)pe.Attribute("PageWidth") ?? "21", Inv);
                p.PageHeight = double.Parse((string)pe.Attribute("PageHeight") ?? "29.7", Inv);
                var m = RectangleD.Parse((string)pe.Attribute("Margins") ?? "1;1;1;1");
                p.Margins = new StiMargins(m.X, m.Y, m.Width, m.Height);
                ReadChildren(pe, p, p, all, byName);
                r.Pages.Add(p);
            }
            foreach (var kv in all) kv.Key.MasterComponent = byName.TryGetValue(kv.Value, out var mc) ? mc : null;
        }

        static void ReadChildren(XElement e, StiContainer parent, StiPage page, List<KeyValuePair<StiDataBand, string>> masters, Dictionary<string, StiComponent> byName)
        {
            foreach (var ce in e.Elements())
            {
                var type = typeof(StiComponent).Assembly.GetType("Stimulsoft.Report.Components.Sti" + ce.Name.LocalName);
                if (type == null || !typeof(StiComponent).IsAssignableFrom(type)) continue;
                var c = (StiComponent)Activator.CreateInstance(type);
                c.Name = (string)ce.Attribute("Name");
                c.ClientRectangle = RectangleD.Parse((string)ce.Attribute("Rect"));
                c.Enabled = (bool?)ce.Attribute("Enabled") ?? true;
                c.Page = page;
                c.Parent = parent;
                if (c is StiDataBand d)
                {
                    d.DataSourceName = (string)ce.Attribute("DataSourceName");
                    d.DataRelationName = (string)ce.Attribute("DataRelationName");
                    d.Sort = ((string)ce.Attribute("Sort") ?? "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
                    var master = (string)ce.Attribute("MasterComponent");
                    if (master != null) masters.Add(new KeyValuePair<StiDataBand, string>(d, master));
                }
                if (c is StiHeaderBand h) h.PrintIfEmpty = (bool?)ce.Attribute("PrintIfEmpty") ?? false;
                if (c is StiSimpleText t) t.Text = (string)ce.Attribute("Text");
                if (c is StiText tx)
                {
                    if (Enum.TryParse((string)ce.Attribute("HorAlignment"), out StiTextHorAlignment ha)) tx.HorAlignment = ha;
                    var f = ((string)ce.Attribute("Font"))?.Split(';');
                    if (f != null && f.Length == 3)
                        try { tx.Font = new Font(f[0], float.Parse(f[1], Inv), (FontStyle)Enum.Parse(typeof(FontStyle), f[2])); } catch (Exception) { }
                }
                if (c is StiContainer cc) ReadChildren(ce, cc, page, masters, byName);
                if (c.Name != null) byName[c.Name] = c;
                parent.Components.Add(c);
            }
        }
    }
}
