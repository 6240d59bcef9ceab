// Stand-in for Microsoft.Office.Interop.Excel and the Excel program it drives: workbooks,
// worksheets and cells kept in memory. Setting Application.Visible to True opens a window that
// shows every sheet as a grid (values, left/center/right alignment, bold, AutoFit widths).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Microsoft.Office.Interop.Excel
{
    /// <summary>Holds Application.Application, which C# cannot declare on the class of that name.</summary>
    public abstract class _Application
    {
        public Application Application { get { return (Application)this; } }
    }

    public class Application : _Application
    {
        private bool visible;
        private Form window;
        internal readonly List<Workbook> Books = new List<Workbook>();

        public Application() { Workbooks = new Workbooks(this); }

        public Workbooks Workbooks { get; }

        public bool Visible
        {
            get { return visible; }
            set
            {
                visible = value;
                if (window != null) { window.Close(); window = null; }
                // The window is built from the workbooks as they are at this moment. Later writes
                // do not appear until Visible is set again, unlike Excel, which shows changes as
                // they are made.
                if (value) { window = HostWindow.Build(this); window.Show(); }
            }
        }

        public bool DisplayAlerts { get; set; }

        /// <summary>Closes the window, if shown, and drops the workbooks.</summary>
        public void Quit()
        {
            Visible = false;
            Books.Clear();
        }
    }

    public class Workbooks
    {
        private readonly Application app;
        internal Workbooks(Application app) { this.app = app; }

        /// <summary>A new workbook "LibroN" with one sheet "Hoja1".</summary>
        public Workbook Add(object Template = null)
        {
            var b = new Workbook("Libro" + (app.Books.Count + 1));
            app.Books.Add(b);
            return b;
        }
    }

    public class Workbook
    {
        internal Workbook(string name)
        {
            Name = name;
            Worksheets = new Sheets();
            Worksheets.Add();
        }

        public string Name { get; }
        public Sheets Worksheets { get; }
    }

    public class Sheets
    {
        internal readonly List<Worksheet> Items = new List<Worksheet>();
        private int active, made;

        /// <summary>A new sheet "HojaN" placed before the active sheet, which it becomes.</summary>
        public Worksheet Add(object Before = null, object After = null, object Count = null, object Type = null)
        {
            // Before, After, Count and Type are ignored. Because active stays 0, exactly one sheet
            // is inserted at the front each time, whereas Excel places Count sheets before or
            // after the sheet it is given.
            var s = new Worksheet("Hoja" + (++made));
            Items.Insert(active, s);
            return s;
        }
    }

    public class Worksheet
    {
        internal const int MaxRow = 1048576, MaxCol = 16384;
        internal readonly Dictionary<long, Cell> CellMap = new Dictionary<long, Cell>();
        internal readonly List<KeyValuePair<Range, Cell>> AreaFormats = new List<KeyValuePair<Range, Cell>>();
        internal readonly Dictionary<int, int> Widths = new Dictionary<int, int>();
        internal int Stamp;

        internal Worksheet(string name) { Name = name; }

        public string Name { get; set; }
        public Range Cells { get { return new Range(this, 1, 1, MaxRow, MaxCol, 'S'); } }
        public Range Rows { get { return new Range(this, 1, 1, MaxRow, MaxCol, 'R'); } }
        public Range Columns { get { return new Range(this, 1, 1, MaxRow, MaxCol, 'C'); } }

        internal Cell At(int r, int c, bool create)
        {
            long k = (long)r * (MaxCol + 1) + c;
            Cell x;
            if (!CellMap.TryGetValue(k, out x) && create) CellMap[k] = x = new Cell { Row = r, Col = c };
            return x;
        }

        /// <summary>The format last applied to the cell, by itself or through a row/column range.</summary>
        internal void Effective(int r, int c, out object align, out object bold)
        {
            Cell own = At(r, c, false);
            align = own?.Align; bold = own?.Bold;
            int sa = own?.AlignStamp ?? 0, sb = own?.BoldStamp ?? 0;
            foreach (var f in AreaFormats)
            {
                if (!f.Key.Contains(r, c)) continue;
                if (f.Value.AlignStamp > sa) { sa = f.Value.AlignStamp; align = f.Value.Align; }
                if (f.Value.BoldStamp > sb) { sb = f.Value.BoldStamp; bold = f.Value.Bold; }
            }
        }
    }

    internal class Cell
    {
        public int Row, Col, AlignStamp, BoldStamp;
        public object Value, Align, Bold;
    }

    public class Range
    {
        private readonly Worksheet sheet;
        private readonly int r1, c1, r2, c2;
        private readonly char kind; // 'S' cells, 'R' rows, 'C' columns

        internal Range(Worksheet sheet, int r1, int c1, int r2, int c2, char kind)
        {
            this.sheet = sheet; this.r1 = r1; this.c1 = c1; this.r2 = r2; this.c2 = c2; this.kind = kind;
        }

        private bool Single { get { return r1 == r2 && c1 == c2; } }
        internal bool Contains(int r, int c) { return r >= r1 && r <= r2 && c >= c1 && c <= c2; }

        /// <summary>Cell (row, column) counted from the range's first cell; set stores the cell's value.</summary>
        public object this[object RowIndex, object ColumnIndex]
        {
            get { return new Range(sheet, r1 + Convert.ToInt32(RowIndex) - 1, c1 + Convert.ToInt32(ColumnIndex) - 1, r1 + Convert.ToInt32(RowIndex) - 1, c1 + Convert.ToInt32(ColumnIndex) - 1, 'S'); }
            set { ((Range)this[RowIndex, ColumnIndex]).Value = value; }
        }

        /// <summary>Row n of a Rows range, column n of a Columns range, else cell n row by row.</summary>
        public object this[object RowIndex]
        {
            get
            {
                int n = Convert.ToInt32(RowIndex) - 1;
                if (kind == 'R') return new Range(sheet, r1 + n, c1, r1 + n, c2, 'R');
                if (kind == 'C') return new Range(sheet, r1, c1 + n, r2, c1 + n, 'C');
                int w = c2 - c1 + 1;
                return this[n / w + 1, n % w + 1];
            }
        }

        public object Value
        {
            // Only the range's first cell is read, whereas Excel returns a two-dimensional array
            // of values for a range of more than one cell.
            get { return sheet.At(r1, c1, false)?.Value; }
            set
            {
                // Excel accepts a value for a whole column or sheet; here a range of more than
                // 100000 cells throws instead.
                if ((long)(r2 - r1 + 1) * (c2 - c1 + 1) > 100000) throw new NotSupportedException("Range too large.");
                for (int r = r1; r <= r2; r++)
                    for (int c = c1; c <= c2; c++) sheet.At(r, c, true).Value = value;
            }
        }

        public object HorizontalAlignment
        {
            get { object a, b; sheet.Effective(r1, c1, out a, out b); return a; }
            set { Format(x => { x.Align = value; x.AlignStamp = ++sheet.Stamp; }); }
        }

        public Font Font { get { return new Font(this); } }

        internal object Bold
        {
            get { object a, b; sheet.Effective(r1, c1, out a, out b); return b; }
            set { Format(x => { x.Bold = value; x.BoldStamp = ++sheet.Stamp; }); }
        }

        private void Format(Action<Cell> apply)
        {
            if (Single) { apply(sheet.At(r1, c1, true)); return; }
            var f = new Cell();
            apply(f);
            sheet.AreaFormats.Add(new KeyValuePair<Range, Cell>(this, f));
        }

        /// <summary>Widens each column of the range to its longest text.</summary>
        public object AutoFit()
        {
            // The range kind is not checked, so a Rows range widens columns too, where Excel's
            // Rows.AutoFit sets row heights. Width is counted in characters of the value's text
            // rather than measured in its font.
            foreach (var x in sheet.CellMap.Values)
                if (Contains(x.Row, x.Col))
                {
                    int len = Convert.ToString(x.Value)?.Length ?? 0, w;
                    sheet.Widths.TryGetValue(x.Col, out w);
                    sheet.Widths[x.Col] = Math.Max(w, len);
                }
            return true;
        }
    }

    public class Font
    {
        private readonly Range range;
        internal Font(Range range) { this.range = range; }

        public object Bold { get { return range.Bold; } set { range.Bold = value; } }
    }

    /// <summary>The Excel window: one tab per sheet of every workbook, each a read-only grid.</summary>
    internal static class HostWindow
    {
        internal static Form Build(Application app)
        {
            var form = new Form { Name = "ExcelHost", Text = "Excel", Width = 900, Height = 600 };
            var tabs = new TabControl { Dock = DockStyle.Fill };
            foreach (var book in app.Books)
                foreach (var sheet in book.Worksheets.Items)
                    tabs.TabPages.Add(Page(book, sheet));
            form.Controls.Add(tabs);
            return form;
        }

        private static TabPage Page(Workbook book, Worksheet sheet)
        {
            int rows = 0, cols = 0;
            foreach (var x in sheet.CellMap.Values) { rows = Math.Max(rows, x.Row); cols = Math.Max(cols, x.Col); }
            var grid = new DataGridView
            {
                Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, Name = sheet.Name,
                RowHeadersWidth = 60, AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            };
            for (int c = 1; c <= cols; c++)
            {
                int w;
                var col = new DataGridViewTextBoxColumn { HeaderText = Letters(c), SortMode = DataGridViewColumnSortMode.NotSortable };
                if (sheet.Widths.TryGetValue(c, out w)) col.Width = Math.Max(40, 8 * w + 12);
                grid.Columns.Add(col);
            }
            for (int r = 1; r <= rows; r++)
            {
                int i = grid.Rows.Add();
                grid.Rows[i].HeaderCell.Value = r.ToString();
                for (int c = 1; c <= cols; c++)
                {
                    object align, bold;
                    var cell = grid.Rows[i].Cells[c - 1];
                    cell.Value = sheet.At(r, c, false)?.Value;
                    sheet.Effective(r, c, out align, out bold);
                    int a = align == null ? 0 : Convert.ToInt32(align);
                    if (a == 2 || a == 3 || a == 4)
                        cell.Style.Alignment = a == 2 ? DataGridViewContentAlignment.MiddleLeft
                            : a == 3 ? DataGridViewContentAlignment.MiddleCenter : DataGridViewContentAlignment.MiddleRight;
                    if (bold != null && Convert.ToBoolean(bold))
                        cell.Style.Font = new System.Drawing.Font(grid.Font, FontStyle.Bold);
                }
            }
            var page = new TabPage(book.Name + " - " + sheet.Name);
            page.Controls.Add(grid);
            return page;
        }

        private static string Letters(int c)
        {
            string s = "";
            for (; c > 0; c = (c - 1) / 26) s = (char)('A' + (c - 1) % 26) + s;
            return s;
        }
    }
}
