// Stand-in for the Stimulsoft report engine, viewer and designer: a viewer that shows the
// rendered texts of a report one page at a time, and a designer that holds the report and edits
// its template as text. Plain WinForms controls; no drawing engine.
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using WinControl = System.Windows.Forms.Control;
using Stimulsoft.Report.Components;

namespace Stimulsoft.Report.Viewer
{
    public enum StiPageViewMode { SinglePage, Continuous, MultiplePages }

    /// <summary>
    /// Shows each printed text of the rendered report at its place on the page. Double-clicking a
    /// text raises DoubleClickComponent with that printed StiText as sender; its tag value is
    /// also its tooltip when none is given.
    /// </summary>
    public class StiViewerControl : UserControl
    {
        readonly ToolStrip bar = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden };
        readonly ToolStripButton prev = new ToolStripButton("◀"), next = new ToolStripButton("▶"), print = new ToolStripButton("Imprimir"), close = new ToolStripButton("Cerrar");
        readonly ToolStripLabel pageLabel = new ToolStripLabel();
        readonly Panel canvas = new Panel { Dock = DockStyle.Fill, AutoScroll = true, BackColor = Color.Gray };
        readonly ToolTip tips = new ToolTip();
        StiReport report;
        int pageIndex;

        public event EventHandler Close;
        public event EventHandler DoubleClickComponent;

        public bool IgnoreApplyStyle { get; set; }
        public bool IsEditorActivated { get; set; }
        /// <summary>
        /// ShowEditor, ShowOpen and ShowZoom are stored but never read by this stub's toolbar,
        /// whose buttons are fixed; in the Stimulsoft viewer these flags show or hide the matching
        /// toolbar buttons.
        /// </summary>
        public bool ShowEditor { get; set; }
        public bool ShowOpen { get; set; }
        public bool ShowZoom { get; set; } = true;
        /// <summary>
        /// Stored only: this stub always shows a single page at a time, whereas the Stimulsoft
        /// viewer lays the pages out according to this mode.
        /// </summary>
        public StiPageViewMode PageViewMode { get; set; }
        double zoom = 1;
        public double Zoom { get => zoom; set { zoom = value <= 0 ? 1 : value; ShowPage(); } }

        public StiViewerControl()
        {
            bar.Items.AddRange(new ToolStripItem[] { prev, pageLabel, next, new ToolStripSeparator(), print, close });
            prev.Click += (s, e) => { pageIndex--; ShowPage(); };
            next.Click += (s, e) => { pageIndex++; ShowPage(); };
            print.Click += (s, e) => { try { report?.Print(true, null); } catch (Exception ex) { MessageBox.Show(ex.Message); } };
            close.Click += (s, e) => Close?.Invoke(this, EventArgs.Empty);
            Controls.Add(canvas);
            Controls.Add(bar);
        }

        /// <summary>The rendered report to show; a report not yet rendered is rendered when set.</summary>
        public StiReport Report
        {
            get => report;
            set
            {
                report = value;
                if (report != null && !report.IsRendered) report.Render(false);
                pageIndex = 0;
                ShowPage();
            }
        }

        /// <summary>
        /// An empty body in this stub, so the fixed Spanish captions never change; the Stimulsoft
        /// viewer reloads its captions from the current localization here.
        /// </summary>
        public void Localize() { }

        public int PageCount => report?.RenderedPages.Count ?? 0;
        public int CurrentPage { get => pageIndex; set { pageIndex = value; ShowPage(); } }

        const double PixelsPerCm = 96 / 2.54;

        void ShowPage()
        {
            canvas.SuspendLayout();
            foreach (WinControl c in canvas.Controls.Cast<WinControl>().ToList()) c.Dispose();
            canvas.Controls.Clear();
            int count = PageCount;
            pageIndex = Math.Max(0, Math.Min(pageIndex, count - 1));
            prev.Enabled = pageIndex > 0;
            next.Enabled = pageIndex < count - 1;
            pageLabel.Text = count == 0 ? "" : string.Format("Página {0} de {1}", pageIndex + 1, count);
            if (count > 0)
            {
                var page = report.RenderedPages[pageIndex];
                int Px(double cm) => (int)Math.Round(cm * PixelsPerCm * zoom);
                var sheet = new Panel { BackColor = Color.White, Location = new Point(10, 10), Size = new Size(Px(page.PageWidth), Px(page.PageHeight)) };
                int left = Px(page.Margins.Left), top = Px(page.Margins.Top);
                foreach (var t in page.Components.OfType<StiText>())
                {
                    var r = t.ClientRectangle;
                    var label = new Label
                    {
                        Text = (t.TextValue ?? "").Replace("&", "&&"), AutoSize = false, UseMnemonic = false,
                        Location = new Point(left + Px(r.X), top + Px(r.Y)), Size = new Size(Math.Max(1, Px(r.Width)), Math.Max(1, Px(r.Height))),
                        TextAlign = Align(t), BackColor = Color.Transparent, Tag = t,
                    };
                    if (t.Font != null) try { label.Font = new Font(t.Font.FontFamily, (float)Math.Max(4, t.Font.Size * zoom), t.Font.Style); } catch (Exception) { }
                    if (!string.IsNullOrEmpty(t.ToolTipValue)) tips.SetToolTip(label, t.ToolTipValue);
                    if (!string.IsNullOrEmpty(t.TagValue)) label.Cursor = Cursors.Hand;
                    label.DoubleClick += (s, e) => DoubleClickComponent?.Invoke(((WinControl)s).Tag, EventArgs.Empty);
                    sheet.Controls.Add(label);
                }
                canvas.Controls.Add(sheet);
            }
            canvas.ResumeLayout();
        }

        static ContentAlignment Align(StiText t)
        {
            int h = t.HorAlignment == Base.Drawing.StiTextHorAlignment.Center ? 1 : t.HorAlignment == Base.Drawing.StiTextHorAlignment.Right ? 2 : 0;
            int v = t.VertAlignment == Base.Drawing.StiVertAlignment.Center ? 1 : t.VertAlignment == Base.Drawing.StiVertAlignment.Bottom ? 2 : 0;
            return (ContentAlignment)(1 << (h + 4 * v));
        }

        /// <summary>All printed texts of the shown report, page after page, one per line (for reading and tests).</summary>
        public string GetText() =>
            report == null ? "" : string.Join(Environment.NewLine, report.RenderedPages.SelectMany(p => p.Components.OfType<StiText>()).Select(t => t.TextValue));
    }
}

namespace Stimulsoft.Report.Design
{
    public class StiSavingObjectEventArgs : EventArgs { public bool Processed { get; set; } }
    public class StiLoadingObjectEventArgs : EventArgs { public bool Processed { get; set; } }
    public delegate void StiSavingObjectEventHandler(object sender, StiSavingObjectEventArgs e);
    public delegate void StiLoadingObjectEventHandler(object sender, StiLoadingObjectEventArgs e);

    /// <summary>
    /// Holds the report being designed and shows its template as editable XML, with the fields of
    /// the registered data beside it. Open and Save raise StiOptions.Engine.GlobalEvents first
    /// (a handler that sets Processed takes over); closing the form raises ClosingDesigner.
    /// </summary>
    public class StiDesignerControl : UserControl
    {
        readonly ToolStrip bar = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden };
        readonly TextBox editor = new TextBox { Multiline = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill, Font = new Font(FontFamily.GenericMonospace, 9) };
        readonly ListBox fields = new ListBox { Dock = DockStyle.Left, Width = 220 };
        StiReport report;
        bool edited, loading;
        Form hookedForm;

        public bool ShowToolbarDockStyle { get; set; }
        public bool ShowToolbarTools { get; set; }

        public StiDesignerControl()
        {
            var open = new ToolStripButton("Abrir");
            var save = new ToolStripButton("Guardar");
            var preview = new ToolStripButton("Vista previa");
            bar.Items.AddRange(new ToolStripItem[] { open, save, preview });
            open.Click += (s, e) => OpenReport();
            save.Click += (s, e) => SaveReport();
            preview.Click += (s, e) => Preview();
            editor.TextChanged += (s, e) => { if (!loading) edited = true; };
            editor.Leave += (s, e) => Apply();
            fields.DoubleClick += (s, e) => { if (fields.SelectedItem != null) editor.SelectedText = fields.SelectedItem.ToString(); };
            Controls.Add(editor);
            Controls.Add(fields);
            Controls.Add(bar);
        }

        public StiReport Report
        {
            get => report;
            set
            {
                if (report != null) report.TemplateLoaded -= OnTemplateLoaded;
                report = value;
                if (report != null) report.TemplateLoaded += OnTemplateLoaded;
                ShowReport();
            }
        }

        void OnTemplateLoaded(object sender, EventArgs e) { report.ReportChanged = DateTime.Now; ShowReport(); }

        void ShowReport()
        {
            loading = true;
            edited = false;
            if (report == null) { editor.Text = ""; fields.Items.Clear(); loading = false; return; }
            editor.Text = Encoding.UTF8.GetString(report.SaveToByteArray());
            fields.Items.Clear();
            foreach (var t in report.Dictionary.DataStore)
                foreach (DataColumn c in t.Columns) fields.Items.Add("{" + t.TableName + "." + c.ColumnName + "}");
            foreach (var v in report.Dictionary.Variables) fields.Items.Add("{" + v.Name + "}");
            loading = false;
        }

        /// <summary>Puts the edited text back into the report and marks it changed.</summary>
        void Apply()
        {
            if (!edited || report == null) return;
            try
            {
                var changedBefore = report.ReportChanged;
                report.TemplateLoaded -= OnTemplateLoaded;
                report.Load(Encoding.UTF8.GetBytes(editor.Text));
                report.ReportChanged = DateTime.Now;
                edited = false;
            }
            catch (Exception ex) { MessageBox.Show("Plantilla no válida: " + ex.Message); }
            finally { report.TemplateLoaded += OnTemplateLoaded; }
        }

        void OpenReport()
        {
            var e = new StiLoadingObjectEventArgs();
            StiOptions.Engine.GlobalEvents.OnLoading(this, e);
            if (e.Processed || report == null) return;
            using (var dlg = new OpenFileDialog { Filter = "Report (*.mrt)|*.mrt" })
                if (dlg.ShowDialog() == DialogResult.OK) report.Load(dlg.FileName);
        }

        void SaveReport()
        {
            Apply();
            var e = new StiSavingObjectEventArgs();
            StiOptions.Engine.GlobalEvents.OnSaving(this, e);
            if (e.Processed || report == null) return;
            using (var dlg = new SaveFileDialog { Filter = "Report (*.mrt)|*.mrt" })
                if (dlg.ShowDialog() == DialogResult.OK) report.Save(dlg.FileName);
        }

        void Preview()
        {
            Apply();
            if (report == null) return;
            try
            {
                report.Render(false);
                var form = new Form { Text = report.ReportName, Size = new Size(900, 700) };
                var viewer = new Viewer.StiViewerControl { Dock = DockStyle.Fill };
                viewer.Close += (s, e) => form.Close();
                form.Controls.Add(viewer);
                viewer.Report = report;
                form.Show(this);
            }
            catch (Exception ex) { MessageBox.Show(ex.Message); }
        }

        protected override void OnParentChanged(EventArgs e)
        {
            base.OnParentChanged(e);
            var form = FindForm();
            if (form == hookedForm) return;
            if (hookedForm != null) hookedForm.FormClosing -= OnFormClosing;
            hookedForm = form;
            if (hookedForm != null) hookedForm.FormClosing += OnFormClosing;
        }

        void OnFormClosing(object sender, FormClosingEventArgs e)
        {
            Apply();
            var args = new CancelEventArgs();
            StiOptions.Engine.GlobalEvents.OnClosing(this, args);
            e.Cancel = args.Cancel;
        }
    }
}
