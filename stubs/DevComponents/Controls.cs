// Stand-in for the DevComponents DotNetBar control library (labels, buttons, text and number boxes,
// check boxes, grids, group panels, progress controls), each built on the nearest WinForms control.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    public class LabelX : Label
    {
        public LabelX() { BackColor = Color.Transparent; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        /// <summary>
        /// Only stored; markup text is always drawn with word breaks, whereas a DotNetBar LabelX
        /// wraps its text only when WordWrap is True.
        /// </summary>
        public bool WordWrap { get; set; }

        /// <summary>Text markup such as &lt;b&gt;..&lt;/b&gt; is drawn as plain text.</summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            string text = Text ?? "";
            if (text.IndexOf('<') < 0) { base.OnPaint(e); return; }
            string plain = TextMarkup.Plain(text);
            var flags = TextFormatFlags.WordBreak;
            if (TextAlign == ContentAlignment.MiddleCenter || TextAlign == ContentAlignment.TopCenter || TextAlign == ContentAlignment.BottomCenter)
                flags |= TextFormatFlags.HorizontalCenter;
            TextRenderer.DrawText(e.Graphics, plain, Font, ClientRectangle, Enabled ? ForeColor : SystemColors.GrayText, flags);
        }
    }

    /// <summary>Text markup such as &lt;b&gt;..&lt;/b&gt; is kept out of the shown text.</summary>
    public class ButtonX : Button
    {
        public override string Text { get => base.Text; set => base.Text = TextMarkup.Plain(value); }
        public eButtonColor ColorTable { get; set; }
        public eDotNetBarStyle Style { get; set; }
        public eButtonTextAlignment TextAlignment { get; set; }
    }

    internal static class TextMarkup
    {
        private static readonly Regex Markup = new Regex("<br\\s*/?>|<[^>]*>", RegexOptions.IgnoreCase);
        public static string Plain(string text) =>
            text == null || text.IndexOf('<') < 0 ? text : Markup.Replace(text, m => m.Value.StartsWith("<br", StringComparison.OrdinalIgnoreCase) ? "\n" : "").Trim();
    }

    /// <summary>Settings of a button shown inside a text or number box.</summary>
    public class InputButtonSettings
    {
        private bool visible;
        private Image image;
        internal event EventHandler Changed;
        public bool Visible { get => visible; set { visible = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public Image Image { get => image; set { image = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public eShortcut Shortcut { get; set; }
        public string Text { get; set; }
    }
}

namespace DevComponents.DotNetBar.Controls
{
    /// <summary>A TextBox; ButtonCustom shows as a small button at its right that raises
    /// ButtonCustomClick, also raised by the button's Shortcut key.</summary>
    public class TextBoxX : TextBox
    {
        private readonly Button customButton;

        public TextBoxX()
        {
            customButton = new Button { Dock = DockStyle.Right, Width = 22, Visible = false, TabStop = false, Cursor = Cursors.Default, Text = "...", FlatStyle = FlatStyle.Flat, Padding = System.Windows.Forms.Padding.Empty };
            customButton.Click += (s, e) => OnButtonCustomClick(EventArgs.Empty);
            Controls.Add(customButton);
            ButtonCustom.Changed += (s, e) =>
            {
                customButton.Visible = ButtonCustom.Visible;
                customButton.Image = ButtonCustom.Image;
                customButton.Text = ButtonCustom.Image == null ? "..." : "";
            };
        }

        public ElementStyle Border { get; } = new ElementStyle();
        public InputButtonSettings ButtonCustom { get; } = new InputButtonSettings();
        /// <summary>
        /// Only stored, so an empty box shows nothing; a DotNetBar TextBoxX draws this text in grey
        /// while the box is empty.
        /// </summary>
        public string WatermarkText { get; set; }
        public event EventHandler ButtonCustomClick;

        protected virtual void OnButtonCustomClick(EventArgs e) { ButtonCustomClick?.Invoke(this, e); }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (!e.Handled && ButtonCustom.Visible && ButtonCustom.Shortcut != eShortcut.None && e.KeyData == (Keys)ButtonCustom.Shortcut)
            {
                e.Handled = true;
                OnButtonCustomClick(EventArgs.Empty);
            }
        }
    }

    /// <summary>A CheckBox; with CheckBoxStyle RadioButton it is drawn and behaves as a radio button
    /// among the radio-style CheckBoxX of the same parent.</summary>
    public class CheckBoxX : CheckBox
    {
        private eCheckBoxStyle checkBoxStyle;

        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public eDotNetBarStyle Style { get; set; }

        public eCheckBoxStyle CheckBoxStyle
        {
            get => checkBoxStyle;
            set { checkBoxStyle = value; AutoCheck = value != eCheckBoxStyle.RadioButton; Invalidate(); }
        }

        /// <summary>"Y" (or True/1) when checked, "N" when not.</summary>
        public object CheckValue
        {
            // The two values are fixed at "Y" and "N" here; a DotNetBar CheckBoxX takes them from
            // CheckValueChecked and CheckValueUnchecked, whose defaults these are.
            get => Checked ? "Y" : "N";
            set
            {
                string s = Convert.ToString(value, CultureInfo.InvariantCulture);
                Checked = s == "Y" || s == "1" || string.Equals(s, "True", StringComparison.OrdinalIgnoreCase);
            }
        }

        protected override void OnClick(EventArgs e)
        {
            if (checkBoxStyle == eCheckBoxStyle.RadioButton && !Checked) Checked = true;
            base.OnClick(e);
        }

        protected override void OnCheckedChanged(EventArgs e)
        {
            if (checkBoxStyle == eCheckBoxStyle.RadioButton && Checked && Parent != null)
                foreach (Control c in Parent.Controls)
                    if (c != this && c is CheckBoxX x && x.CheckBoxStyle == eCheckBoxStyle.RadioButton) x.Checked = false;
            base.OnCheckedChanged(e);
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            if (checkBoxStyle != eCheckBoxStyle.RadioButton) { base.OnPaint(e); return; }
            Color back = SystemColors.Control;
            for (Control c = this; c != null; c = c.Parent) if (c.BackColor.A == 255) { back = c.BackColor; break; }
            e.Graphics.Clear(back);
            int d = Math.Min(13, Height - 2);
            var glyph = new Rectangle(1, (Height - d) / 2, d, d);
            e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            e.Graphics.FillEllipse(Brushes.White, glyph);
            e.Graphics.DrawEllipse(SystemPens.ControlDarkDark, glyph);
            if (Checked) { var dot = glyph; dot.Inflate(-3, -3); e.Graphics.FillEllipse(SystemBrushes.ControlText, dot); }
            var textRect = new Rectangle(d + 5, 0, Width - d - 5, Height);
            TextRenderer.DrawText(e.Graphics, Text, Font, textRect, Enabled ? ForeColor : SystemColors.GrayText, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            if (Focused && ShowFocusCues) ControlPaint.DrawFocusRectangle(e.Graphics, textRect);
        }
    }

    public class DataGridViewX : DataGridView { }

    /// <summary>A grid column of numbers (edited as text).</summary>
    public class DataGridViewDoubleInputColumn : DataGridViewTextBoxColumn
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        /// <summary>
        /// DisplayFormat and Increment are only stored: the cells show and take plain text, whereas
        /// DotNetBar formats the values with DisplayFormat and edits them in a DoubleInput.
        /// </summary>
        public string DisplayFormat { get; set; }
        public double Increment { get; set; } = 1;
    }

    /// <summary>A Panel showing its Text as a caption strip at the top; the controls added to it are
    /// placed below the caption (in an inner panel).</summary>
    public class GroupPanel : Panel
    {
        private readonly Panel body;
        private bool creating = true;

        public GroupPanel()
        {
            body = new Panel { BackColor = Color.Transparent };
            Controls.Add(body);
            creating = false;
            BorderStyle = BorderStyle.FixedSingle;
            LayoutBody();
        }

        public Color CanvasColor { get; set; }
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
        public DialogResult DialogResult { get; set; }
        public bool IsShadowEnabled { get; set; }
        public ElementStyle Style { get; } = new ElementStyle();
        public ElementStyle StyleMouseDown { get; } = new ElementStyle();
        public ElementStyle StyleMouseOver { get; } = new ElementStyle();

        private int CaptionHeight => string.IsNullOrEmpty(Text) ? 0 : Font.Height + 4;

        protected override ControlCollection CreateControlsInstance() { return new BodyControls(this); }

        private class BodyControls : ControlCollection
        {
            private readonly GroupPanel owner;
            public BodyControls(GroupPanel owner) : base(owner) { this.owner = owner; }
            public override void Add(Control value)
            {
                if (owner.creating || value == owner.body) base.Add(value); else owner.body.Controls.Add(value);
            }
        }

        [Browsable(true), EditorBrowsable(EditorBrowsableState.Always)]
        public override string Text
        {
            get => base.Text;
            set { base.Text = value; LayoutBody(); Invalidate(); }
        }

        /// <summary>The inner panel takes the client area below the caption at once (not at the next
        /// layout), so that the controls placed in it anchor to its final size.</summary>
        private void LayoutBody()
        {
            if (body == null) return;
            int h = CaptionHeight;
            body.Bounds = new Rectangle(0, h, ClientSize.Width, Math.Max(0, ClientSize.Height - h));
        }

        protected override void OnClientSizeChanged(EventArgs e) { base.OnClientSizeChanged(e); LayoutBody(); }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); LayoutBody(); Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int h = CaptionHeight;
            if (h == 0) return;
            var r = new Rectangle(0, 0, Width, h);
            e.Graphics.FillRectangle(SystemBrushes.ControlLight, r);
            TextRenderer.DrawText(e.Graphics, Text, Font, new Rectangle(4, 0, Width - 8, h), ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
        }
    }

    /// <summary>A round progress indicator: a ring filled to Value/Maximum, or spinning while IsRunning.</summary>
    [DefaultEvent("ValueChanged")]
    public class CircularProgress : Control
    {
        private int value, maximum = 100, spin;
        private bool isRunning;
        private readonly Timer timer = new Timer { Interval = 80 };

        public CircularProgress()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
            timer.Tick += (s, e) => { spin = (spin + 30) % 360; Invalidate(); };
        }

        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public bool FocusCuesEnabled { get; set; }
        public eCircularProgressType ProgressBarType { get; set; }
        public Color ProgressColor { get; set; } = Color.DarkOrange;
        public bool ProgressTextVisible { get; set; }
        public eDotNetBarStyle Style { get; set; }
        public event EventHandler ValueChanged;

        public int Maximum { get => maximum; set { maximum = Math.Max(1, value); Invalidate(); } }

        public int Value
        {
            get => value;
            set
            {
                int v = Math.Max(0, Math.Min(value, maximum));
                if (v == this.value) return;
                this.value = v;
                Invalidate();
                ValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public bool IsRunning
        {
            get => isRunning;
            set { isRunning = value; timer.Enabled = value; Invalidate(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int d = Math.Min(Width, Height) - 6;
            if (d <= 4) return;
            var r = new Rectangle((Width - d) / 2, (Height - d) / 2, d, d);
            e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            using (var track = new Pen(Color.FromArgb(60, ProgressColor), Math.Max(2, d / 8)))
            using (var pen = new Pen(ProgressColor, Math.Max(2, d / 8)))
            {
                e.Graphics.DrawEllipse(track, r);
                // ProgressBarType is ignored: every type is drawn as this ring and arc, whereas
                // DotNetBar draws Dot, Donut, Spoke and Pie progress in their own shapes.
                if (isRunning) e.Graphics.DrawArc(pen, r, spin - 90, 90);
                else if (value > 0) e.Graphics.DrawArc(pen, r, -90, 360f * value / maximum);
            }
            if (ProgressTextVisible && !isRunning)
                TextRenderer.DrawText(e.Graphics, (100 * value / maximum) + "%", Font, r, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) timer.Dispose();
            base.Dispose(disposing);
        }
    }

    public class ProgressBarX : ProgressBar
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        /// <summary>
        /// Only stored, so the bar never shows its value as text; a DotNetBar ProgressBarX with
        /// TextVisible True draws its text over the bar.
        /// </summary>
        public bool TextVisible { get; set; }
    }
}

namespace DevComponents.Editors
{
    using DevComponents.DotNetBar;

    /// <summary>A TextBox holding a number: Value and Text (in the current culture) always agree.</summary>
    public abstract class NumericInputBase : TextBox, ISupportInitialize
    {
        private bool syncing;

        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public InputButtonSettings ButtonFreeText { get; } = new InputButtonSettings();
        public bool ShowUpDown { get; set; }
        public string DisplayFormat { get; set; }
        public bool IsInputReadOnly { get => ReadOnly; set => ReadOnly = value; }
        public event EventHandler ValueChanged;

        protected abstract bool AllowsDecimals { get; }
        internal abstract bool SetFromText(string text);
        internal abstract string FormatValue();
        internal abstract void Step(int direction);

        protected void SetTextFromValue()
        {
            syncing = true;
            try { base.Text = FormatValue(); } finally { syncing = false; }
        }

        protected void RaiseValueChanged() { ValueChanged?.Invoke(this, EventArgs.Empty); }

        protected override void OnTextChanged(EventArgs e)
        {
            if (!syncing && SetFromText(base.Text)) RaiseValueChanged();
            base.OnTextChanged(e);
        }

        protected override void OnLeave(EventArgs e)
        {
            if (base.Text.Trim().Length > 0) SetTextFromValue();
            base.OnLeave(e);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            // No spin buttons are drawn, so with ShowUpDown only the Up and Down keys step the
            // value by Increment; DotNetBar also shows up and down buttons beside the box.
            if (!e.Handled && ShowUpDown && !ReadOnly && (e.KeyCode == Keys.Up || e.KeyCode == Keys.Down))
            {
                Step(e.KeyCode == Keys.Up ? 1 : -1);
                e.Handled = true;
            }
        }

        /// <summary>Only digits, a minus sign and (for decimals) the decimal separator get through;
        /// '.' and ',' both type the current culture's separator.</summary>
        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (e.Handled || char.IsControl(e.KeyChar) || char.IsDigit(e.KeyChar) || e.KeyChar == '-') return;
            string sep = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
            if (AllowsDecimals && (e.KeyChar == '.' || e.KeyChar == ',') && sep.Length == 1)
            {
                if (base.Text.Contains(sep) && !SelectedText.Contains(sep)) e.Handled = true; else e.KeyChar = sep[0];
                return;
            }
            e.Handled = true;
        }

        public void BeginInit() { }
        public void EndInit() { }

        internal static bool TryParse(string text, out decimal d)
        {
            return decimal.TryParse(text, NumberStyles.Number, CultureInfo.CurrentCulture, out d);
        }
    }

    public class DoubleInput : NumericInputBase
    {
        private double value;
        public double Increment { get; set; } = 1;
        protected override bool AllowsDecimals => true;

        public double Value
        {
            get => value;
            set
            {
                bool changed = value != this.value;
                this.value = value;
                SetTextFromValue();
                if (changed) RaiseValueChanged();
            }
        }

        internal override bool SetFromText(string text)
        {
            double v = 0;
            if (TryParse(text, out decimal d)) v = (double)d;
            bool changed = v != value;
            value = v;
            return changed;
        }

        internal override string FormatValue()
        {
            return string.IsNullOrEmpty(DisplayFormat) ? value.ToString(CultureInfo.CurrentCulture) : value.ToString(DisplayFormat, CultureInfo.CurrentCulture);
        }

        internal override void Step(int direction) { Value = value + direction * Increment; }
    }

    public class IntegerInput : NumericInputBase
    {
        private int value;
        public int Increment { get; set; } = 1;
        protected override bool AllowsDecimals => false;

        public int Value
        {
            get => value;
            set
            {
                bool changed = value != this.value;
                this.value = value;
                SetTextFromValue();
                if (changed) RaiseValueChanged();
            }
        }

        internal override bool SetFromText(string text)
        {
            int v = 0;
            if (TryParse(text, out decimal d)) v = (int)Math.Truncate(Math.Max(int.MinValue, Math.Min(int.MaxValue, d)));
            bool changed = v != value;
            value = v;
            return changed;
        }

        internal override string FormatValue()
        {
            return string.IsNullOrEmpty(DisplayFormat) ? value.ToString(CultureInfo.CurrentCulture) : value.ToString(DisplayFormat, CultureInfo.CurrentCulture);
        }

        internal override void Step(int direction) { Value = value + direction * Increment; }
    }
}
