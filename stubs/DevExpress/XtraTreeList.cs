// A stand-in for the DevExpress v6.2 WinForms suite (DevExpress.XtraTreeList, .Columns, .Nodes),
// written from the project's calls. The TreeList is a flat grid: a DataGridView in virtual mode
// over its nodes, one row a node. Nodes may be added and cleared from any thread; the grid follows
// on the form's thread. Printing draws the rows through a PrintDocument.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList.Nodes
{
    public class TreeListNode
    {
        internal readonly object[] Values;
        public object Tag { get; set; }

        internal TreeListNode(object[] values) { Values = values; }

        internal object GetValue(int column) { return column < Values.Length ? Values[column] : null; }
    }

    /// <summary>The nodes in the order they were added.</summary>
    public class TreeListNodes
    {
        readonly TreeList owner;
        internal readonly List<TreeListNode> List = new List<TreeListNode>();

        internal TreeListNodes(TreeList owner) { this.owner = owner; }

        public int Count { get { lock (List) return List.Count; } }
        public TreeListNode this[int index] { get { lock (List) return List[index]; } }
        public void Clear() { owner.ClearNodes(); }
    }
}

namespace DevExpress.XtraTreeList.Columns
{
    public class TreeListOptionsColumn
    {
        public bool AllowSort { get; set; } = true;
    }

    public class TreeListColumn : Component
    {
        internal readonly DataGridViewTextBoxColumn GridColumn = new DataGridViewTextBoxColumn { SortMode = DataGridViewColumnSortMode.Programmatic };

        public string Name { get; set; }
        public string FieldName { get; set; }
        public string Caption { get { return GridColumn.HeaderText; } set { GridColumn.HeaderText = value; } }
        public int Width { get { return GridColumn.Width; } set { GridColumn.Width = value; } }
        /// <summary>-1 hides the column.</summary>
        public int VisibleIndex { get { return GridColumn.Visible ? GridColumn.Index : -1; } set { GridColumn.Visible = value >= 0; } }
        public TreeListOptionsColumn OptionsColumn { get; } = new TreeListOptionsColumn();
    }

    public class TreeListColumnCollection
    {
        readonly DataGridView grid;
        internal readonly List<TreeListColumn> List = new List<TreeListColumn>();

        internal TreeListColumnCollection(DataGridView grid) { this.grid = grid; }

        public int Count { get { return List.Count; } }
        public TreeListColumn this[int index] { get { return List[index]; } }
        /// <summary>The column of this field name; Nothing when there is none.</summary>
        public TreeListColumn this[string name] { get { return List.FirstOrDefault(c => c.FieldName == name); } }

        public void AddRange(TreeListColumn[] columns)
        {
            foreach (var column in columns)
            {
                List.Add(column);
                grid.Columns.Add(column.GridColumn);
            }
        }
    }
}

namespace DevExpress.XtraTreeList
{
    public delegate void BeforeFocusNodeEventHandler(object sender, BeforeFocusNodeEventArgs e);

    /// <summary>
    /// These args hold only the node, so a handler cannot refuse the focus here, as the library's
    /// BeforeFocusNode handlers can through CanFocus.
    /// </summary>
    public class BeforeFocusNodeEventArgs : EventArgs
    {
        public TreeListNode Node { get; }
        public BeforeFocusNodeEventArgs(TreeListNode node) { Node = node; }
    }

    public delegate void CustomDrawNodeCellEventHandler(object sender, CustomDrawNodeCellEventArgs e);

    public class CustomDrawNodeCellEventArgs : EventArgs
    {
        public Graphics Graphics { get; }
        public Rectangle Bounds { get; }
        public TreeListNode Node { get; }
        public TreeListColumn Column { get; }
        public object CellValue { get; }
        public string CellText { get; }
        public AppearanceObject Appearance { get; }
        /// <summary>True when the handler has drawn the cell: the grid leaves it as it is.</summary>
        public bool Handled { get; set; }

        public CustomDrawNodeCellEventArgs(Graphics graphics, Rectangle bounds, TreeListNode node, TreeListColumn column,
            object cellValue, AppearanceObject appearance)
        {
            Graphics = graphics; Bounds = bounds; Node = node; Column = column;
            CellValue = cellValue; CellText = Convert.ToString(cellValue); Appearance = appearance;
        }
    }

    public class TreeListOptionsBehavior
    {
        /// <summary>
        /// Nothing reads Editable and the grid is always read-only, whereas the library's TreeList
        /// lets its cells be edited in place when Editable is true, which is its default.
        /// </summary>
        public bool Editable { get; set; }
    }

    public class TreeList : UserControl, ISupportInitialize
    {
        readonly DataGridView grid = new DataGridView
        {
            Dock = DockStyle.Fill, VirtualMode = true, ReadOnly = true, RowHeadersVisible = false,
            AllowUserToAddRows = false, AllowUserToDeleteRows = false, AllowUserToResizeRows = false,
            SelectionMode = DataGridViewSelectionMode.FullRowSelect, MultiSelect = false,
            BackgroundColor = SystemColors.Window,
        };
        // Rows in the order shown (sorted by a column header click); Nodes keeps the order added.
        readonly List<TreeListNode> rows = new List<TreeListNode>();
        int updates;
        bool syncing;

        public TreeListColumnCollection Columns { get; }
        public TreeListNodes Nodes { get; }
        public TreeListOptionsBehavior OptionsBehavior { get; } = new TreeListOptionsBehavior();
        /// <summary>
        /// The setter is private here, so callers cannot move the focus by assigning a node, as
        /// they can with the library's TreeList.
        /// </summary>
        public TreeListNode FocusedNode { get; private set; }
        public TreeListColumn FocusedColumn { get; private set; }

        public event BeforeFocusNodeEventHandler BeforeFocusNode;
        public event CustomDrawNodeCellEventHandler CustomDrawNodeCell;

        public TreeList()
        {
            Columns = new TreeListColumnCollection(grid);
            Nodes = new TreeListNodes(this);
            grid.CellValueNeeded += (s, e) => e.Value = NodeAt(e.RowIndex)?.GetValue(e.ColumnIndex);
            grid.CellPainting += PaintCell;
            grid.CurrentCellChanged += FocusMoved;
            grid.ColumnHeaderMouseClick += SortByColumn;
            Controls.Add(grid);
        }

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>Adds a row of a copy of the values (one a column); the grid is flat, so the parent and images are not used.</summary>
        public TreeListNode AppendNode(object nodeData, int parentNodeId, int imageIndex, int selectImageIndex, int stateImageIndex)
        {
            TreeListNode node;
            lock (Nodes.List)
            {
                node = new TreeListNode((object[])(nodeData as object[] ?? new[] { nodeData }).Clone());
                Nodes.List.Add(node);
                rows.Add(node);
            }
            Changed();
            return node;
        }

        internal void ClearNodes()
        {
            lock (Nodes.List)
            {
                Nodes.List.Clear();
                rows.Clear();
                FocusedNode = null;
            }
            Changed();
        }

        public void BeginUpdate() { lock (Nodes.List) updates++; }

        public void EndUpdate()
        {
            lock (Nodes.List) if (updates > 0) updates--;
            Changed();
        }

        TreeListNode NodeAt(int row)
        {
            lock (Nodes.List) return row >= 0 && row < rows.Count ? rows[row] : null;
        }

        void Changed()
        {
            if (updates > 0) return;
            if (IsHandleCreated && InvokeRequired) BeginInvoke((Action)ShowRows);
            else ShowRows();
        }

        void ShowRows()
        {
            syncing = true;
            lock (Nodes.List) grid.RowCount = rows.Count;
            syncing = false;
            grid.Invalidate();
        }

        void FocusMoved(object sender, EventArgs e)
        {
            var cell = grid.CurrentCell;
            var node = cell == null ? null : NodeAt(cell.RowIndex);
            FocusedColumn = cell == null ? null : Columns[cell.ColumnIndex];
            if (node == FocusedNode) return;
            if (node != null && !syncing && BeforeFocusNode != null) BeforeFocusNode(this, new BeforeFocusNodeEventArgs(node));
            FocusedNode = node;
        }

        void PaintCell(object sender, DataGridViewCellPaintingEventArgs e)
        {
            var node = NodeAt(e.RowIndex);
            if (CustomDrawNodeCell == null || node == null || e.ColumnIndex < 0) return;
            var bounds = new Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 1, e.CellBounds.Height - 1);
            var args = new CustomDrawNodeCellEventArgs(e.Graphics, bounds, node, Columns[e.ColumnIndex],
                node.GetValue(e.ColumnIndex), new AppearanceObject(e.CellStyle.Font ?? Font));
            CustomDrawNodeCell(this, args);
            if (!args.Handled) return;
            e.Paint(e.CellBounds, DataGridViewPaintParts.Border);
            e.Handled = true;
        }

        void SortByColumn(object sender, DataGridViewCellMouseEventArgs e)
        {
            var column = Columns[e.ColumnIndex];
            if (!column.OptionsColumn.AllowSort) return;
            var up = column.GridColumn.HeaderCell.SortGlyphDirection != SortOrder.Ascending;
            lock (Nodes.List)
            {
                // Both directions compare the cells' text in the current culture, ignoring case,
                // so a column of numbers puts 10 before 9; the library's TreeList compares the
                // cell values themselves.
                var sorted = (up ? rows.OrderBy(n => Convert.ToString(n.GetValue(e.ColumnIndex)), StringComparer.CurrentCultureIgnoreCase)
                    : rows.OrderByDescending(n => Convert.ToString(n.GetValue(e.ColumnIndex)), StringComparer.CurrentCultureIgnoreCase)).ToList();
                rows.Clear();
                rows.AddRange(sorted);
            }
            foreach (var c in Columns.List) c.GridColumn.HeaderCell.SortGlyphDirection = SortOrder.None;
            column.GridColumn.HeaderCell.SortGlyphDirection = up ? SortOrder.Ascending : SortOrder.Descending;
            var focused = rows.IndexOf(FocusedNode);
            if (focused >= 0) grid.CurrentCell = grid[e.ColumnIndex, focused];
            grid.Invalidate();
        }

        /// <summary>True when a printer is installed.</summary>
        public bool IsPrintingAvailable { get { return PrinterSettings.InstalledPrinters.Count > 0; } }

        public void Print()
        {
            using (var document = PrintRows()) document.Print();
        }

        public void ShowPrintPreview()
        {
            using (var document = PrintRows())
            using (var preview = new PrintPreviewDialog { Document = document })
                preview.ShowDialog();
        }

        /// <summary>A document of the column captions and the rows as shown, as many pages as they need.</summary>
        PrintDocument PrintRows()
        {
            var document = new PrintDocument { DocumentName = Name };
            TreeListNode[] printing = null;
            int next = 0;
            document.BeginPrint += (s, e) => { lock (Nodes.List) printing = rows.ToArray(); next = 0; };
            document.PrintPage += (s, e) =>
            {
                var columns = Columns.List.Where(c => c.GridColumn.Visible).ToList();
                // On the printer in points (Mono's printer graphics draw text in points whatever the
                // page unit), in the preview in hundredths of an inch as the margins are.
                float unit = 1f;
                if (!document.PrintController.IsPreview)
                {
                    e.Graphics.PageUnit = GraphicsUnit.Point;
                    unit = 0.72f;
                }
                var m = e.MarginBounds;
                var page = new RectangleF(m.X * unit, m.Y * unit, m.Width * unit, m.Height * unit);
                // Column widths are screen pixels (1/96 inch), narrowed to fit the page.
                float scale = Math.Min(unit * 100 / 96, page.Width / Math.Max(1, columns.Sum(c => c.Width)));
                float line = Font.GetHeight(e.Graphics) + 2, y = page.Top;
                using (var bold = new Font(Font, FontStyle.Bold))
                using (var format = new StringFormat(StringFormatFlags.NoWrap) { Trimming = StringTrimming.EllipsisCharacter })
                {
                    Action<Font, Func<TreeListColumn, string>> printLine = (font, text) =>
                    {
                        float x = page.Left;
                        foreach (var c in columns)
                        {
                            e.Graphics.DrawString(text(c), font, Brushes.Black, new RectangleF(x, y, c.Width * scale, line), format);
                            x += c.Width * scale;
                        }
                        y += line;
                    };
                    printLine(bold, c => c.Caption);
                    while (next < printing.Length && y + line <= page.Bottom)
                    {
                        var node = printing[next++];
                        printLine(Font, c => Convert.ToString(node.GetValue(Columns.List.IndexOf(c))));
                    }
                }
                e.HasMorePages = next < printing.Length;
            };
            return document;
        }
    }
}
