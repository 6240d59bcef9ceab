// Stand-in for the DevComponents DotNetBar control library: bar items (ButtonItem, LabelItem,
// ItemContainer...), the bars and ribbon that show them, and the tab control.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>Items of a bar; a host shows them on a ToolStrip and rebuilds it when they change.</summary>
    public class SubItemsCollection : Collection<BaseItem>
    {
        internal event EventHandler Changed;
        public void AddRange(BaseItem[] items) { foreach (var i in items) Items.Add(i); Changed?.Invoke(this, EventArgs.Empty); }
        protected override void InsertItem(int index, BaseItem item) { base.InsertItem(index, item); Changed?.Invoke(this, EventArgs.Empty); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(this, EventArgs.Empty); }
        protected override void ClearItems() { base.ClearItems(); Changed?.Invoke(this, EventArgs.Empty); }
    }

    public class BaseItem : Component
    {
        private string text;
        private bool visible = true;
        /// <summary>The ToolStrip items currently showing this item.</summary>
        internal readonly List<ToolStripItem> Views = new List<ToolStripItem>();
        internal event EventHandler StructureChanged;

        public BaseItem() { SubItems.Changed += (s, e) => OnStructureChanged(); }

        public string Name { get; set; }
        public bool BeginGroup { get; set; }
        public SubItemsCollection SubItems { get; } = new SubItemsCollection();

        public virtual string Text
        {
            get => text;
            set { text = value; foreach (var v in Views) v.Text = DisplayText; }
        }

        public bool Visible
        {
            get => visible;
            set { visible = value; foreach (var v in Views) v.Visible = value; }
        }

        internal string DisplayText => TextMarkup.Plain(text) ?? "";

        internal void OnStructureChanged()
        {
            foreach (var i in SubItems) { i.StructureChanged -= Child; i.StructureChanged += Child; }
            StructureChanged?.Invoke(this, EventArgs.Empty);
        }

        private void Child(object sender, EventArgs e) { StructureChanged?.Invoke(this, EventArgs.Empty); }
    }

    [DefaultEvent("Click")]
    public class ButtonItem : BaseItem
    {
        public event EventHandler Click;
        private Image image;
        public Image Image { get => image; set { image = value; foreach (var v in Views) v.Image = value; } }
        public Size ImageFixedSize { get; set; }
        public bool AutoExpandOnClick { get; set; }
        /// <summary>
        /// ButtonStyle, ColorTable and SubItemsExpandWidth are only stored here and never read; the
        /// display style is chosen from whether Image and text are set, unlike DotNetBar, where
        /// ButtonStyle decides whether image, text or both are shown.
        /// </summary>
        public eButtonStyle ButtonStyle { get; set; }
        public eButtonColor ColorTable { get; set; }
        public int SubItemsExpandWidth { get; set; }
        /// <summary>
        /// Enabled is copied onto the ToolStrip items only when they are built, so changing it
        /// afterwards leaves the shown button as it was until the strip is next rebuilt, unlike
        /// DotNetBar, where the item is enabled or disabled at once.
        /// </summary>
        public bool Enabled { get; set; } = true;

        public void PerformClick() { Click?.Invoke(this, EventArgs.Empty); }
    }

    public class Office2007StartButton : ButtonItem
    {
        public bool CanCustomize { get; set; }
        public eHotTrackingStyle HotTrackingStyle { get; set; }
        public eButtonImageListSelection ImageListSizeSelection { get; set; }
        public int ImagePaddingHorizontal { get; set; }
        public int ImagePaddingVertical { get; set; }
        public bool ShowSubItems { get; set; }
    }

    public class LabelItem : BaseItem
    {
        public eItemAlignment ItemAlignment { get; set; }
        public StringAlignment TextAlignment { get; set; }
    }

    /// <summary>Groups items; its items are shown in place of it.</summary>
    public class ItemContainer : BaseItem
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public ElementStyle TitleStyle { get; } = new ElementStyle();
        public eHorizontalItemsAlignment HorizontalItemAlignment { get; set; }
        public int ItemSpacing { get; set; }
        public eOrientation LayoutOrientation { get; set; }
        public Size MinimumSize { get; set; }
    }

    public class QatCustomizeItem : BaseItem { }

    /// <summary>Turns items into ToolStrip items: a ButtonItem becomes a button (a drop-down button
    /// when it has sub-items, which become menu entries), a LabelItem a label, and an ItemContainer
    /// its own items.</summary>
    internal static class ItemViews
    {
        public static void Fill(ToolStripItemCollection target, IEnumerable<BaseItem> items, bool inMenu)
        {
            foreach (var item in items)
            {
                if (item is ItemContainer)
                {
                    if (item.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
                    Fill(target, item.SubItems, inMenu);
                    continue;
                }
                // This stub leaves out a QatCustomizeItem entirely, so no customize menu appears,
                // unlike DotNetBar, which shows a customize button for it on the quick-access
                // toolbar.
                if (item is QatCustomizeItem) continue;
                if (item.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
                ToolStripItem view;
                if (item is ButtonItem b)
                {
                    if (inMenu)
                    {
                        var mi = new ToolStripMenuItem(b.DisplayText, b.Image);
                        if (b.SubItems.Count > 0) Fill(mi.DropDownItems, b.SubItems, true);
                        else mi.Click += (s, e) => b.PerformClick();
                        view = mi;
                    }
                    else if (b.SubItems.Count > 0)
                    {
                        var dd = new ToolStripDropDownButton(b.DisplayText, b.Image);
                        Fill(dd.DropDownItems, b.SubItems, true);
                        view = dd;
                    }
                    else
                    {
                        var tb = new ToolStripButton(b.DisplayText, b.Image);
                        tb.Click += (s, e) => b.PerformClick();
                        view = tb;
                    }
                    view.DisplayStyle = b.Image != null && !string.IsNullOrEmpty(b.DisplayText) ? ToolStripItemDisplayStyle.ImageAndText
                        : b.Image != null ? ToolStripItemDisplayStyle.Image : ToolStripItemDisplayStyle.Text;
                    view.Enabled = b.Enabled;
                }
                else
                {
                    var lbl = new ToolStripLabel(item.DisplayText);
                    if (item is LabelItem li && li.ItemAlignment == eItemAlignment.Far) lbl.Alignment = ToolStripItemAlignment.Right;
                    view = lbl;
                }
                view.Name = item.Name;
                view.Visible = item.Visible;
                item.Views.Add(view);
                target.Add(view);
            }
        }

        public static void Detach(IEnumerable<BaseItem> items)
        {
            foreach (var i in items) { i.Views.Clear(); Detach(i.SubItems); }
        }
    }

    /// <summary>A control showing a list of items on a ToolStrip.</summary>
    public abstract class ItemHostControl : ContainerControl
    {
        protected readonly ToolStrip Strip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Dock = DockStyle.Top, CanOverflow = true, ShowItemToolTips = false };
        private readonly List<SubItemsCollection> lists = new List<SubItemsCollection>();

        protected ItemHostControl() { Controls.Add(Strip); }

        public string LicenseKey { get; set; }
        public eDotNetBarStyle Style { get; set; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();

        protected void Watch(SubItemsCollection list)
        {
            lists.Add(list);
            list.Changed += (s, e) => { foreach (var i in list) { i.StructureChanged -= Rebuild; i.StructureChanged += Rebuild; } Rebuild(s, e); };
        }

        private bool dirty;

        /// <summary>Rebuilds the strip once the current work is done (or when the handle is made), so
        /// the items' settings made after they were added are shown.</summary>
        private void Rebuild(object sender, EventArgs e)
        {
            if (dirty) return;
            dirty = true;
            if (IsHandleCreated) BeginInvoke((Action)DoRebuild);
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            DoRebuild();
        }

        private void DoRebuild()
        {
            if (!dirty) return;
            dirty = false;
            Strip.SuspendLayout();
            foreach (var l in lists) ItemViews.Detach(l);
            Strip.Items.Clear();
            foreach (var l in lists) ItemViews.Fill(Strip.Items, l, false);
            Strip.Visible = Strip.Items.Count > 0;
            Strip.ResumeLayout();
        }
    }

    public class Bar : ItemHostControl, ISupportInitialize
    {
        public Bar() { Watch(Items); Strip.Dock = DockStyle.Fill; Strip.Visible = false; }
        public SubItemsCollection Items { get; } = new SubItemsCollection();
        public bool AntiAlias { get; set; }
        public eDockSide DockSide { get; set; }
        public bool Stretch { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>A ribbon group: its items on top and its Text as a caption at the bottom.</summary>
    public class RibbonBar : ItemHostControl
    {
        public RibbonBar() { Watch(Items); Strip.Visible = false; }
        public SubItemsCollection Items { get; } = new SubItemsCollection();
        public bool AutoOverflowEnabled { get; set; }
        public ElementStyle BackgroundMouseOverStyle { get; } = new ElementStyle();
        public ElementStyle TitleStyle { get; } = new ElementStyle();
        public ElementStyle TitleStyleMouseOver { get; } = new ElementStyle();
        public bool ContainerControlProcessDialogKey { get; set; }
        public bool ThemeAware { get; set; }

        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int top = Strip.Visible ? Strip.Bottom : 0;
            var r = new Rectangle(0, top, Width, Height - top);
            TextRenderer.DrawText(e.Graphics, Text, Font, r, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.Bottom | TextFormatFlags.EndEllipsis);
        }
    }

    public class RibbonSystemText
    {
        public string MaximizeRibbonText { get; set; }
        public string MinimizeRibbonText { get; set; }
        public string QatAddItemText { get; set; }
        public string QatCustomizeMenuLabel { get; set; }
        public string QatCustomizeText { get; set; }
        public string QatDialogAddButton { get; set; }
        public string QatDialogCancelButton { get; set; }
        public string QatDialogCaption { get; set; }
        public string QatDialogCategoriesLabel { get; set; }
        public string QatDialogOkButton { get; set; }
        public string QatDialogPlacementCheckbox { get; set; }
        public string QatDialogRemoveButton { get; set; }
        public string QatPlaceAboveRibbonText { get; set; }
        public string QatPlaceBelowRibbonText { get; set; }
        public string QatRemoveItemText { get; set; }
    }

    /// <summary>A ribbon: its quick-access items and items shown as buttons (the start button as a
    /// drop-down of its items).</summary>
    public class RibbonControl : ItemHostControl
    {
        public RibbonControl() { Watch(QuickToolbarItems); Watch(Items); }
        public SubItemsCollection QuickToolbarItems { get; } = new SubItemsCollection();
        public SubItemsCollection Items { get; } = new SubItemsCollection();
        public bool CaptionVisible { get; set; }
        public Font KeyTipsFont { get; set; }
        public RibbonSystemText SystemText { get; } = new RibbonSystemText();
        public int TabGroupHeight { get; set; }
    }

    // ---- Tab control ----

    public class TabColorScheme
    {
        public Color TabBackground { get; set; }
        public Color TabBackground2 { get; set; }
        public BackgroundColorBlendCollection TabItemBackgroundColorBlend { get; } = new BackgroundColorBlendCollection();
        public BackgroundColorBlendCollection TabItemHotBackgroundColorBlend { get; } = new BackgroundColorBlendCollection();
        public BackgroundColorBlendCollection TabItemSelectedBackgroundColorBlend { get; } = new BackgroundColorBlendCollection();
    }

    public class ColorEx { public Color Color { get; set; } }

    public class TabPanelStyle
    {
        public ColorEx BackColor1 { get; } = new ColorEx();
        public ColorEx BackColor2 { get; } = new ColorEx();
        public ColorEx BorderColor { get; } = new ColorEx();
        public eBorderType Border { get; set; }
        public eBorderSide BorderSide { get; set; }
        public int GradientAngle { get; set; }
    }

    public class TabItem : BaseItem
    {
        private Control attached;
        internal TabControl Owner;

        public TabItem() { }
        public TabItem(IContainer container) { container?.Add(this); }

        public Control AttachedControl
        {
            get => attached;
            set { attached = value; Owner?.ShowSelected(); }
        }

        public override string Text { get => base.Text; set { base.Text = value; Owner?.Invalidate(); } }
    }

    public class TabItemCollection : Collection<TabItem>
    {
        private readonly TabControl owner;
        internal TabItemCollection(TabControl owner) { this.owner = owner; }
        protected override void InsertItem(int index, TabItem item) { base.InsertItem(index, item); item.Owner = owner; owner.ShowSelected(); }
        protected override void RemoveItem(int index) { this[index].Owner = null; base.RemoveItem(index); owner.ShowSelected(); }
    }

    public class TabControlPanel : Panel
    {
        public TabItem TabItem { get; set; }
        public TabPanelStyle Style { get; } = new TabPanelStyle();
        public bool UseCustomStyle { get; set; }
    }

    /// <summary>Tabs drawn as a strip at the top; clicking one (or setting SelectedTabIndex) shows
    /// the tab's AttachedControl and hides the others.</summary>
    public class TabControl : Panel, ISupportInitialize
    {
        private const int StripHeight = 24;
        private int selectedIndex;

        public TabControl()
        {
            Tabs = new TabItemCollection(this);
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        public TabItemCollection Tabs { get; }

        /// <summary>The panels fill the area below the tab strip.</summary>
        public override Rectangle DisplayRectangle
        {
            get { var r = ClientRectangle; return new Rectangle(r.X, r.Y + StripHeight, r.Width, Math.Max(0, r.Height - StripHeight)); }
        }

        public TabColorScheme ColorScheme { get; } = new TabColorScheme();
        /// <summary>
        /// CanReorderTabs is only stored; this stub has no drag handling, so tabs cannot be
        /// reordered by the user, unlike DotNetBar when it is true.
        /// </summary>
        public bool CanReorderTabs { get; set; }
        public eTabCloseButtonPosition CloseButtonPosition { get; set; }
        /// <summary>
        /// FixedTabSize is ignored here: each tab's width is always its measured text width plus
        /// 16, unlike DotNetBar, which uses the fixed size when it is set.
        /// </summary>
        public Size FixedTabSize { get; set; }
        public Font SelectedTabFont { get; set; }
        public eTabStripStyle Style { get; set; }
        public eTabLayoutType TabLayoutType { get; set; }
        public event EventHandler SelectedTabChanged;

        public int SelectedTabIndex
        {
            get => selectedIndex;
            set
            {
                if (value == selectedIndex) { ShowSelected(); return; }
                selectedIndex = value;
                ShowSelected();
                SelectedTabChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public TabItem SelectedTab
        {
            get => selectedIndex >= 0 && selectedIndex < Tabs.Count ? Tabs[selectedIndex] : null;
            set => SelectedTabIndex = Tabs.IndexOf(value);
        }

        internal void ShowSelected()
        {
            for (int i = 0; i < Tabs.Count; i++)
            {
                var c = Tabs[i].AttachedControl;
                if (c == null) continue;
                c.Visible = i == selectedIndex;
                if (i == selectedIndex) c.BringToFront();
            }
            Invalidate();
        }

        private Rectangle[] TabBounds(Graphics g)
        {
            var r = new Rectangle[Tabs.Count];
            int x = 2;
            for (int i = 0; i < Tabs.Count; i++)
            {
                var font = i == selectedIndex && SelectedTabFont != null ? SelectedTabFont : Font;
                int w = TextRenderer.MeasureText(g, Tabs[i].DisplayText, font).Width + 16;
                r[i] = Tabs[i].Visible ? new Rectangle(x, 2, w, StripHeight - 2) : Rectangle.Empty;
                if (Tabs[i].Visible) x += w + 1;
            }
            return r;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var bounds = TabBounds(e.Graphics);
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, StripHeight - 1, Width, StripHeight - 1);
            for (int i = 0; i < bounds.Length; i++)
            {
                if (bounds[i].IsEmpty) continue;
                bool sel = i == selectedIndex;
                e.Graphics.FillRectangle(sel ? SystemBrushes.Window : SystemBrushes.ControlLight, bounds[i]);
                e.Graphics.DrawRectangle(SystemPens.ControlDark, bounds[i]);
                var font = sel && SelectedTabFont != null ? SelectedTabFont : Font;
                TextRenderer.DrawText(e.Graphics, Tabs[i].DisplayText, font, bounds[i], ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            using (var g = CreateGraphics())
            {
                var bounds = TabBounds(g);
                for (int i = 0; i < bounds.Length; i++)
                    if (bounds[i].Contains(e.Location)) { SelectedTabIndex = i; return; }
            }
        }

        protected override void OnControlAdded(ControlEventArgs e) { base.OnControlAdded(e); ShowSelected(); }

        public void BeginInit() { }
        public void EndInit() { ShowSelected(); }
    }
}
