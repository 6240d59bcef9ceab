// Stand-in for the DevComponents DotNetBar control library (forms, message box, styles, enums).
// Written from what Inventario calls; style, colour and layout settings are stored and ignored.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    public enum eAlertAnimation { None, BottomToTop, TopToBottom, LeftToRight, RightToLeft }
    [Flags] public enum eBorderSide { None = 0, Left = 1, Right = 2, Top = 4, Bottom = 8, All = 15 }
    public enum eBorderType { None, SingleLine, DoubleLine }
    public enum eButtonColor { Default, BlueWithBackground, Orange, OrangeWithBackground }
    public enum eButtonImageListSelection { NotSet, Small, Medium, Large }
    public enum eButtonStyle { Default, TextOnlyAlways, ImageAndText }
    public enum eButtonTextAlignment { Center, Left, Right }
    public enum eCheckBoxStyle { CheckBox, RadioButton }
    public enum eCircularProgressType { Line, Dot, Donut, Spoke, Pie }
    public enum eColorSchemePart { None, PanelBackground, PanelBackground2, PanelBorder, PanelText }
    public enum eCornerType { Inherit, Square, Rounded, Diagonal }
    public enum eDockSide { None, Left, Right, Top, Bottom, Document }
    public enum eDotNetBarStyle { OfficeXP, Office2003, VS2005, Office2007, Office2010, Metro, StyleManagerControlled }
    public enum eHorizontalItemsAlignment { Left, Center, Right }
    public enum eHotTrackingStyle { Default, None, Image }
    public enum eItemAlignment { Near, Center, Far }
    public enum eOrientation { Horizontal, Vertical }
    /// <summary>Shortcut keys; each value is the WinForms key it stands for.</summary>
    public enum eShortcut { None = 0, F2 = Keys.F2, F4 = Keys.F4 }
    public enum eStyle { Office2007Blue, Office2007Silver, Office2007Black, Office2010Blue, Metro }
    public enum eStyleBorderType { None, Single, Solid, Dash, Dot, Double }
    public enum eStyleTextAlignment { Near, Center, Far }
    public enum eTabCloseButtonPosition { Left, Right }
    public enum eTabLayoutType { FitContainer, FixedWithNavigationBox, MultiLine }
    public enum eTabStripStyle { Flat, VS2005Dock, VS2005FileTab, Office2010BackstageBlue }

    /// <summary>Visual style of an element; every setting is only stored.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class ElementStyle : Component
    {
        public string Name { get; set; }
        public string Class { get; set; }
        public string Description { get; set; }
        public eCornerType CornerType { get; set; }
        public int CornerDiameter { get; set; }
        public Color BackColor { get; set; }
        public Color BackColor2 { get; set; }
        public int BackColorGradientAngle { get; set; }
        public eColorSchemePart BackColorSchemePart { get; set; }
        public eColorSchemePart BackColor2SchemePart { get; set; }
        public eColorSchemePart BorderColorSchemePart { get; set; }
        public eColorSchemePart TextColorSchemePart { get; set; }
        public Color BorderColor { get; set; }
        public eStyleBorderType BorderTop { get; set; }
        public eStyleBorderType BorderBottom { get; set; }
        public eStyleBorderType BorderLeft { get; set; }
        public eStyleBorderType BorderRight { get; set; }
        public int BorderTopWidth { get; set; }
        public int BorderBottomWidth { get; set; }
        public int BorderLeftWidth { get; set; }
        public int BorderRightWidth { get; set; }
        public int PaddingTop { get; set; }
        public int PaddingBottom { get; set; }
        public int PaddingLeft { get; set; }
        public int PaddingRight { get; set; }
        public Font Font { get; set; }
        public Color TextColor { get; set; }
        public eStyleTextAlignment TextAlignment { get; set; }
        public eStyleTextAlignment TextLineAlignment { get; set; }
    }

    public class BackgroundColorBlend
    {
        public BackgroundColorBlend() { }
        public BackgroundColorBlend(Color color, float position) { Color = color; Position = position; }
        public Color Color { get; set; }
        public float Position { get; set; }
    }

    public class BackgroundColorBlendCollection : List<BackgroundColorBlend> { }

    /// <summary>Stored list of styles (AdvTree.Styles).</summary>
    public class ElementStyleCollection : List<ElementStyle> { }

    public class StyleManager : Component
    {
        public StyleManager() { }
        public StyleManager(IContainer container) { container?.Add(this); }
        public eStyle ManagerStyle { get; set; }
        public Metro.ColorTables.MetroColorGeneratorParameters MetroColorParameters { get; set; }
    }

    /// <summary>A command: Execute raises Executed.</summary>
    [DefaultEvent("Executed")]
    public class Command : Component
    {
        public Command() { }
        public Command(IContainer container) { container?.Add(this); }
        public string Name { get; set; }
        public string Text { get; set; }
        public bool Checked { get; set; }
        public bool Enabled { get; set; } = true;
        public event EventHandler Executed;
        public void Execute() { if (Enabled) Executed?.Invoke(this, EventArgs.Empty); }
    }

    /// <summary>Shows a standard MessageBox and returns its DialogResult.</summary>
    public static class MessageBoxEx
    {
        /// <summary>
        /// Only stored, because the standard MessageBox always takes its button captions from the
        /// system; DotNetBar reads this setting to choose between its own button text and the
        /// system's localized text.
        /// </summary>
        public static bool UseSystemLocalizedString { get; set; }
        public static DialogResult Show(string text) { return MessageBox.Show(text); }
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            return MessageBox.Show(text, caption, buttons, icon);
        }
    }

    public class Office2007Form : Form
    {
        public bool EnableGlass { get; set; }
        /// <summary>The caption shown in the title bar; it also sets Text.</summary>
        public string TitleText { get => Text; set => Text = value; }
    }

    public class OfficeForm : Office2007Form { }

    public class Office2007RibbonForm : Form
    {
        public bool EnableGlass { get; set; }
        public bool FlattenMDIBorder { get; set; }
    }

    public class RibbonForm : Office2007RibbonForm { }

    /// <summary>A small borderless window shown near a corner, closing itself after AutoCloseTimeOut seconds.</summary>
    public class Balloon : Form
    {
        private Timer closeTimer;
        private bool activateOnShow = true;

        public Balloon()
        {
            FormBorderStyle = FormBorderStyle.None;
            ShowInTaskbar = false;
            TopMost = true;
            StartPosition = FormStartPosition.Manual;
            Size = new Size(250, 100);
            BackColor = SystemColors.Info;
            ForeColor = SystemColors.InfoText;
        }

        public bool AutoClose { get; set; }
        /// <summary>Seconds before an auto-closing balloon closes.</summary>
        public int AutoCloseTimeOut { get; set; }
        /// <summary>
        /// Only stored, so the balloon appears at once; a DotNetBar Balloon with an AlertAnimation
        /// other than None slides into place over AlertAnimationDuration.
        /// </summary>
        public eAlertAnimation AlertAnimation { get; set; }
        public int AlertAnimationDuration { get; set; }

        /// <summary>Shows the balloon; with balloonFocus False it does not take the focus.</summary>
        public void Show(bool balloonFocus)
        {
            activateOnShow = balloonFocus;
            Show();
        }

        protected override bool ShowWithoutActivation => !activateOnShow;

        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            if (AutoClose && AutoCloseTimeOut > 0)
            {
                closeTimer = new Timer { Interval = AutoCloseTimeOut * 1000 };
                // Mono ignores Close while a modal dialog has disabled the other windows; Dispose still removes it.
                closeTimer.Tick += (s, a) => { closeTimer.Stop(); Close(); if (!IsDisposed) Dispose(); };
                closeTimer.Start();
            }
        }

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            Close();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) closeTimer?.Dispose();
            base.Dispose(disposing);
        }
    }
}

namespace DevComponents.DotNetBar.Metro.ColorTables
{
    public class MetroColorGeneratorParameters
    {
        public MetroColorGeneratorParameters(Color canvasColor, Color baseColor) { CanvasColor = canvasColor; BaseColor = baseColor; }
        public Color CanvasColor { get; set; }
        public Color BaseColor { get; set; }
    }
}

namespace DevComponents.DotNetBar.Validator
{
    public enum eHighlightColor { None, Red, Blue, Green, Orange, Custom }

    /// <summary>Colours a control's background while it has the focus (SetHighlightOnFocus) or
    /// while SetHighlightColor marks it; other settings are stored.</summary>
    public class Highlighter : Component
    {
        private readonly Dictionary<Control, Color> original = new Dictionary<Control, Color>();
        private readonly HashSet<Control> marked = new HashSet<Control>();

        public Highlighter() { }
        public Highlighter(IContainer container) { container?.Add(this); }
        /// <summary>
        /// Only stored; the highlight here changes the control itself and needs no container,
        /// whereas DotNetBar draws its highlight frames on this container control.
        /// </summary>
        public Control ContainerControl { get; set; }
        public eHighlightColor FocusHighlightColor { get; set; } = eHighlightColor.Blue;
        public string LicenseKey { get; set; }

        internal static Color ToColor(eHighlightColor c)
        {
            switch (c)
            {
                case eHighlightColor.Red: return Color.FromArgb(255, 200, 200);
                case eHighlightColor.Green: return Color.FromArgb(200, 240, 200);
                case eHighlightColor.Orange: return Color.FromArgb(255, 190, 110);
                case eHighlightColor.Blue: return Color.FromArgb(200, 220, 255);
                // Custom also lands here, so a control given Custom takes Color.Empty as its back
                // colour and shows its default one; DotNetBar draws Custom with the colours in its
                // CustomHighlightColors.
                default: return Color.Empty;
            }
        }

        private void Paint(Control c, eHighlightColor color)
        {
            if (!original.ContainsKey(c)) original[c] = c.BackColor;
            // This stub recolours the control's background and keeps the first colour it saw to
            // restore on None; the DotNetBar Highlighter instead draws a coloured frame around the
            // control and leaves its colours alone.
            c.BackColor = color == eHighlightColor.None ? original[c] : ToColor(color);
        }

        public void SetHighlightColor(Control control, eHighlightColor color)
        {
            if (control == null) return;
            if (color == eHighlightColor.None) marked.Remove(control); else marked.Add(control);
            Paint(control, color);
        }

        public void SetHighlightOnFocus(Control control, bool highlight)
        {
            if (control == null) return;
            control.Enter -= OnEnter;
            control.Leave -= OnLeave;
            if (!highlight) return;
            control.Enter += OnEnter;
            control.Leave += OnLeave;
        }

        private void OnEnter(object sender, EventArgs e)
        {
            var c = (Control)sender;
            if (!marked.Contains(c)) Paint(c, FocusHighlightColor);
        }

        private void OnLeave(object sender, EventArgs e)
        {
            var c = (Control)sender;
            if (!marked.Contains(c)) Paint(c, eHighlightColor.None);
        }
    }
}
