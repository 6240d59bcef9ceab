// Stand-in for the DevComponents DotNetBar control library: AdvTree (on a WinForms TreeView) and
// SuperGrid (on a WinForms DataGridView).
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar;

namespace DevComponents.AdvTree
{
    public class NodeConnector : Component
    {
        public Color LineColor { get; set; }
    }

    public class Cell
    {
        private string text;
        internal Node Node;
        internal bool IsMain;
        public Cell() { }
        public Cell(string text) { this.text = text; }

        /// <summary>The first cell of a node is the node's own Text.</summary>
        public string Text
        {
            get => IsMain ? Node.Text : text;
            set { if (IsMain) Node.Text = value; else { text = value; Node?.UpdateDisplay(); } }
        }
    }

    public class CellCollection : Collection<Cell>
    {
        private readonly Node node;
        internal CellCollection(Node node) { this.node = node; Items.Add(new Cell { Node = node, IsMain = true }); }
        protected override void InsertItem(int index, Cell item) { item.Node = node; base.InsertItem(index, item); node.UpdateDisplay(); }
    }

    /// <summary>A tree node whose cells are shown one after another; Cells(0) is its Text.</summary>
    public class Node : TreeNode
    {
        private string text;
        private ElementStyle style;

        public Node() { Cells = new CellCollection(this); }
        public Node(string text) : this() { Text = text; }

        public CellCollection Cells { get; }
        /// <summary>
        /// Image is only stored and never read, so the node shows no picture. The real AdvTree
        /// draws a node's Image beside its text.
        /// </summary>
        public Image Image { get; set; }

        public new string Text
        {
            get => text;
            set { text = value; UpdateDisplay(); }
        }

        public bool Expanded
        {
            get => IsExpanded;
            set { if (value) Expand(); else Collapse(); }
        }

        /// <summary>The style's TextColor and Font are applied to the node.</summary>
        public ElementStyle Style
        {
            get => style;
            set
            {
                style = value;
                if (value == null) return;
                if (!value.TextColor.IsEmpty) ForeColor = value.TextColor;
                if (value.Font != null) NodeFont = value.Font;
            }
        }

        internal void UpdateDisplay()
        {
            // Every non-empty cell is joined into one label, with three spaces between cells. An
            // empty cell leaves no gap, so the cells after it shift left. The real AdvTree draws
            // each cell separately.
            base.Text = string.Join("   ", Cells.Select(c => c.Text).Where(t => !string.IsNullOrEmpty(t)));
        }
    }

    public class TreeNodeMouseEventArgs : EventArgs
    {
        public TreeNodeMouseEventArgs(Node node, MouseButtons button) { Node = node; Button = button; }
        public Node Node { get; }
        public MouseButtons Button { get; }
    }

    public class AdvTree : TreeView, ISupportInitialize
    {
        public AdvTree() { HideSelection = false; }

        /// <summary>
        /// BackgroundStyle, Styles, NodeStyle, NodesConnector and the flags below are only stored
        /// and never read. Line colour, cell editing, node dragging and multi-selection therefore
        /// stay as the plain TreeView has them, whereas the real AdvTree applies each of them.
        /// </summary>
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public ElementStyleCollection Styles { get; } = new ElementStyleCollection();
        public ElementStyle NodeStyle { get; set; }
        public NodeConnector NodesConnector { get; set; }
        public string LicenseKey { get; set; }
        public bool AllowUserToReorderColumns { get; set; }
        public bool CellEdit { get; set; }
        public bool ColumnsVisible { get; set; }
        public bool DragDropEnabled { get; set; }
        public bool GridColumnLines { get; set; }
        public bool MultiNodeDragDropAllowed { get; set; }
        public bool MultiSelect { get; set; }

        public event EventHandler<TreeNodeMouseEventArgs> NodeDoubleClick;

        protected override void OnNodeMouseDoubleClick(TreeNodeMouseClickEventArgs e)
        {
            base.OnNodeMouseDoubleClick(e);
            if (e.Node is Node n) NodeDoubleClick?.Invoke(this, new TreeNodeMouseEventArgs(n, e.Button));
        }

        /// <summary>Enter on the selected node counts as a double click.</summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.KeyCode == Keys.Enter && SelectedNode is Node n)
            {
                e.Handled = true;
                NodeDoubleClick?.Invoke(this, new TreeNodeMouseEventArgs(n, MouseButtons.Left));
            }
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevComponents.DotNetBar.SuperGrid.Style
{
    public enum Alignment { NotSet, TopLeft, TopCenter, TopRight, MiddleLeft, MiddleCenter, MiddleRight, BottomLeft, BottomCenter, BottomRight }

    public class Background
    {
        public Background() { }
        public Color Color1 { get; set; }
        public Color Color2 { get; set; }
    }

    public class Padding
    {
        public int Left { get; set; }
        public int Right { get; set; }
        public int Top { get; set; }
        public int Bottom { get; set; }
    }

    /// <summary>Stored visual settings of a grid part.</summary>
    public class VisualStyle
    {
        public Background Background { get; set; }
        public Font Font { get; set; }
        public Color TextColor { get; set; }
        public Alignment Alignment { get; set; }
        public Padding Margin { get; set; }
        public Image Image { get; set; }
    }

    public class VisualStyles
    {
        public VisualStyle Default { get; } = new VisualStyle();
        public VisualStyle MouseOver { get; } = new VisualStyle();
    }

    public class DefaultVisualStyles
    {
        public VisualStyle GridPanelStyle { get; } = new VisualStyle();
        public VisualStyles GroupHeaderStyles { get; } = new VisualStyles();
        public VisualStyles CellStyles { get; } = new VisualStyles();
        public VisualStyles FooterStyles { get; } = new VisualStyles();
    }
}

namespace DevComponents.DotNetBar.SuperGrid
{
    using DevComponents.DotNetBar.SuperGrid.Style;

    public enum ColumnAutoSizeMode { NotSet, None, ColumnHeader, AllCells, Fill }
    public enum ColumnSortMode { None, Single, Multiple }
    public enum GridLines { None, Horizontal, Vertical, Both }
    public enum RelativeRow { None, FirstRow, LastRow }
    public enum RelativeSelection { None, Row, Cell }
    public enum RowHeaderVisibility { Always, PanelControlled, Never }
    [Flags] public enum SortLevel { None = 0, Root = 1, Expanded = 2, All = 3 }

    public class GridCheckBoxXEditControl : CheckBox { }

    public class GridColumn
    {
        public string Name { get; set; }
        public string HeaderText { get; set; }
        public bool Visible { get; set; } = true;
        public bool ReadOnly { get; set; }
        public int Width { get; set; } = 100;
        public int FillWeight { get; set; } = 100;
        public int DisplayIndex { get; set; } = -1;
        public Type EditorType { get; set; }
        public ColumnAutoSizeMode AutoSizeMode { get; set; }
        public ColumnSortMode ColumnSortMode { get; set; }
        public VisualStyles CellStyles { get; } = new VisualStyles();
        public int ColumnIndex { get; internal set; }
    }

    public class GridCell
    {
        private object value;
        internal GridRow Row;
        public int ColumnIndex { get; internal set; }
        /// <summary>
        /// These cell styles, like a column's CellStyles and the panel's DefaultVisualStyles, are
        /// never applied to the DataGridView cells, unlike the real SuperGrid, which draws with
        /// them.
        /// </summary>
        public VisualStyles CellStyles { get; } = new VisualStyles();

        public object Value
        {
            get => value;
            set { this.value = value; Row?.Panel?.Owner?.ShowCell(Row, ColumnIndex); }
        }
    }

    public class GridCellCollection
    {
        private readonly GridRow row;
        private readonly List<GridCell> cells = new List<GridCell>();
        internal GridCellCollection(GridRow row) { this.row = row; }

        public int Count => cells.Count;

        public GridCell this[int index]
        {
            get
            {
                while (cells.Count <= index) cells.Add(new GridCell { Row = row, ColumnIndex = cells.Count });
                return cells[index];
            }
        }

        /// <summary>The cell of the column with that Name.</summary>
        public GridCell this[string columnName]
        {
            get
            {
                var cols = row.Panel?.Columns;
                int i = cols == null ? -1 : cols.IndexOf(cols.FirstOrDefault(c => c.Name == columnName));
                if (i < 0) throw new ArgumentException("No column named " + columnName);
                return this[i];
            }
        }
    }

    public class GridRow
    {
        public GridRow() { Cells = new GridCellCollection(this); }
        public GridRow(params object[] values) : this()
        {
            if (values != null) for (int i = 0; i < values.Length; i++) Cells[i].Value = values[i];
        }

        public GridCellCollection Cells { get; }
        public object Tag { get; set; }
        public GridPanel Panel { get; internal set; }
        public int Index => Panel == null ? -1 : Panel.Rows.IndexOf(this);
    }

    public class GridRowCollection : Collection<GridRow>
    {
        private readonly GridPanel panel;
        internal GridRowCollection(GridPanel panel) { this.panel = panel; }
        protected override void InsertItem(int index, GridRow item)
        {
            item.Panel = panel;
            base.InsertItem(index, item);
            if (index == Count - 1) panel.Owner?.ShowRowAdded(item); else panel.Owner?.ShowRows();
        }
        protected override void RemoveItem(int index) { this[index].Panel = null; base.RemoveItem(index); panel.Owner?.ShowRows(); }
        protected override void ClearItems() { foreach (var r in this) r.Panel = null; base.ClearItems(); panel.Owner?.ShowRows(); }
    }

    public class GridColumnCollection : Collection<GridColumn>
    {
        private readonly GridPanel panel;
        internal GridColumnCollection(GridPanel panel) { this.panel = panel; }
        /// <summary>
        /// Only an insert refreshes the display and renumbers ColumnIndex. Removing, replacing or
        /// clearing columns leaves the DataGridView showing them and the other columns' ColumnIndex
        /// unchanged, whereas the real SuperGrid takes such a column out of view.
        /// </summary>
        protected override void InsertItem(int index, GridColumn item) { base.InsertItem(index, item); for (int i = 0; i < Count; i++) this[i].ColumnIndex = i; panel.Owner?.ShowColumns(); }
        public GridColumn this[string name] => this.FirstOrDefault(c => c.Name == name);
    }

    public class GridColumnHeader { public Alignment SortImageAlignment { get; set; } }
    public class GridTitle { public RowHeaderVisibility RowHeaderVisibility { get; set; } }

    public class GridPanel
    {
        internal SuperGridControl Owner;
        public GridPanel() { Rows = new GridRowCollection(this); Columns = new GridColumnCollection(this); }

        public GridRowCollection Rows { get; }
        public GridColumnCollection Columns { get; }
        public GridColumnHeader ColumnHeader { get; } = new GridColumnHeader();
        public GridTitle Title { get; } = new GridTitle();
        public DefaultVisualStyles DefaultVisualStyles { get; } = new DefaultVisualStyles();
        /// <summary>
        /// GridLines, MultiSelect, ShowRowHeaders and the other settings from here on are only
        /// stored. The DataGridView keeps row headers hidden and allows one selected row whatever
        /// they say, whereas the real SuperGrid applies them.
        /// </summary>
        public GridLines GridLines { get; set; }
        public bool ImmediateResize { get; set; }
        public RelativeRow InitialActiveRow { get; set; }
        public RelativeSelection InitialSelection { get; set; }
        public bool MultiSelect { get; set; }
        public int PrimaryColumnIndex { get; set; }
        public bool ShowGroupExpand { get; set; }
        public bool ShowRowHeaders { get; set; }
        public SortLevel SortLevel { get; set; }
        public bool UseAlternateColumnStyle { get; set; }
        public bool UseAlternateRowStyle { get; set; }

        /// <summary>The row holding the grid's current cell, or Nothing.</summary>
        public GridRow ActiveRow
        {
            get
            {
                var cur = Owner?.Grid.CurrentRow;
                return cur == null || cur.Index < 0 || cur.Index >= Rows.Count ? null : Rows[cur.Index];
            }
        }

        /// <summary>
        /// This is always the panel's last row, even when that row is scrolled out of view, whereas
        /// the real SuperGrid gives the last row visible on screen.
        /// </summary>
        public GridRow LastOnScreenRow => Rows.Count == 0 ? null : Rows[Rows.Count - 1];
    }

    public class GridCellDoubleClickEventArgs : EventArgs
    {
        public GridCellDoubleClickEventArgs(GridCell cell, MouseEventArgs e) { GridCell = cell; MouseEventArgs = e; }
        public GridCell GridCell { get; }
        public MouseEventArgs MouseEventArgs { get; }
    }

    public class GridEditEventArgs : EventArgs
    {
        public GridEditEventArgs(GridCell cell) { GridCell = cell; }
        public GridCell GridCell { get; }
    }

    public class FilterColorTable { public Color SysFunction { get; set; } }

    /// <summary>A grid (a DataGridView inside) showing PrimaryGrid's columns and rows; its cells are
    /// edited in place (EndEdit after an edit), double clicks raise CellDoubleClick.</summary>
    public class SuperGridControl : Control
    {
        internal readonly DataGridView Grid;
        private bool filling;

        public SuperGridControl()
        {
            Grid = new DataGridView
            {
                Dock = DockStyle.Fill, AllowUserToAddRows = false, AllowUserToDeleteRows = false, RowHeadersVisible = false,
                SelectionMode = DataGridViewSelectionMode.FullRowSelect, MultiSelect = false, BackgroundColor = SystemColors.Window,
                AutoGenerateColumns = false, EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2,
            };
            Controls.Add(Grid);
            PrimaryGrid = new GridPanel { Owner = this };
            Grid.KeyDown += (s, e) => OnKeyDown(e);
            Grid.KeyPress += (s, e) => OnKeyPress(e);
            Grid.KeyUp += (s, e) => OnKeyUp(e);
            Grid.CellDoubleClick += (s, e) =>
            {
                if (e.RowIndex < 0 || e.ColumnIndex < 0 || e.RowIndex >= PrimaryGrid.Rows.Count) return;
                var cell = PrimaryGrid.Rows[e.RowIndex].Cells[e.ColumnIndex];
                CellDoubleClick?.Invoke(this, new GridCellDoubleClickEventArgs(cell, new MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)));
            };
            Grid.CellEndEdit += (s, e) =>
            {
                if (filling || e.RowIndex < 0 || e.RowIndex >= PrimaryGrid.Rows.Count) return;
                var cell = PrimaryGrid.Rows[e.RowIndex].Cells[e.ColumnIndex];
                filling = true;
                try { cell.Value = Grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value; } finally { filling = false; }
                // Raised after the grid has left edit mode, so handlers may reload the rows. Enter has
                // moved the current cell on by then; it goes back to the edited cell, so the active
                // row during EndEdit is the edited row, as in the real grid.
                int row = e.RowIndex, col = e.ColumnIndex;
                BeginInvoke((Action)(() =>
                {
                    if (row < Grid.Rows.Count && Grid.Columns[col].Visible) Grid.CurrentCell = Grid.Rows[row].Cells[col];
                    EndEdit?.Invoke(this, new GridEditEventArgs(cell));
                }));
            };
        }

        public GridPanel PrimaryGrid { get; }
        public DefaultVisualStyles DefaultVisualStyles { get; } = new DefaultVisualStyles();
        public FilterColorTable FilterExprColors { get; } = new FilterColorTable();
        public string LicenseKey { get; set; }

        public event EventHandler<GridCellDoubleClickEventArgs> CellDoubleClick;
        public event EventHandler<GridEditEventArgs> EndEdit;

        internal void ShowColumns()
        {
            filling = true;
            try
            {
                Grid.Columns.Clear();
                foreach (var c in PrimaryGrid.Columns)
                {
                    DataGridViewColumn col = c.EditorType == typeof(GridCheckBoxXEditControl) ? (DataGridViewColumn)new DataGridViewCheckBoxColumn() : new DataGridViewTextBoxColumn();
                    col.Name = string.IsNullOrEmpty(c.Name) ? "Column" + c.ColumnIndex : c.Name;
                    col.HeaderText = c.HeaderText ?? c.Name;
                    col.Visible = c.Visible;
                    col.ReadOnly = c.ReadOnly;
                    col.Width = Math.Max(c.Width, 20);
                    // Every column is made unsortable, whatever its ColumnSortMode says, and
                    // AutoSizeMode, FillWeight and DisplayIndex are not read. The real SuperGrid
                    // sorts on header clicks and sizes and orders columns by those settings.
                    col.SortMode = DataGridViewColumnSortMode.NotSortable;
                    Grid.Columns.Add(col);
                }
            }
            finally { filling = false; }
            ShowRows();
        }

        internal void ShowRows()
        {
            filling = true;
            try
            {
                Grid.Rows.Clear();
                int n = Grid.Columns.Count;
                if (n == 0) return;
                foreach (var r in PrimaryGrid.Rows)
                {
                    var values = new object[n];
                    for (int i = 0; i < n; i++) values[i] = i < r.Cells.Count ? r.Cells[i].Value : null;
                    Grid.Rows.Add(values);
                }
            }
            finally { filling = false; }
        }

        internal void ShowRowAdded(GridRow r)
        {
            int n = Grid.Columns.Count;
            if (n == 0) return;
            filling = true;
            try
            {
                var values = new object[n];
                for (int i = 0; i < n; i++) values[i] = i < r.Cells.Count ? r.Cells[i].Value : null;
                Grid.Rows.Add(values);
            }
            finally { filling = false; }
        }

        internal void ShowCell(GridRow row, int column)
        {
            if (filling) return;
            int i = row.Index;
            if (i < 0 || i >= Grid.Rows.Count || column >= Grid.Columns.Count) return;
            Grid.Rows[i].Cells[column].Value = row.Cells[column].Value;
        }
    }
}
