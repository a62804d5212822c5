// Stand-in for the Infragistics WinForms grid (UltraGrid): written from this program's calls only.
// The grid shows a bound DataTable through a DataGridView inside it; band 0 is the only band.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;

namespace Infragistics.Win.UltraWinGrid
{
    /// <summary>
    /// Shows a bound DataTable through an inner DataGridView, mapping band 0's columns, rows and
    /// cells onto the view's columns and rows. Setting DataSource rebuilds the rows and columns,
    /// and column moves, layout loads and syncs rebuild the view through ShowColumns, while the
    /// Quiet counter keeps the view's events from being passed on meanwhile. Changing any
    /// appearance marks the header styles dirty, and they are reapplied just before the view
    /// paints; cell colours and text are resolved for each cell while it is formatted. Cell edits
    /// are written back to the bound DataRow after conversion to the column's type.
    /// </summary>
    public enum AllowColMoving { Default, NotAllowed, WithinBand }
    public enum PerformAutoSizeType { VisibleRows }
    public enum PropertyCategories { }
    public enum UltraGridAction { EnterEditMode = 24 }
    public enum AutoFitStyle { None, ResizeAllColumns }
    public enum AllowAddNew { Default, No }
    public enum CellClickAction { Default, EditAndSelectText }
    public enum HeaderClickAction { Default, Select }
    public enum RowSelectorHeaderStyle { Default, None }
    public enum RowSizing { Default, Free }
    public enum SelectType { Default, SingleAutoDrag, Extended }
    public enum ScrollBounds { Default, ScrollToFill }
    public enum ScrollStyle { Default, Immediate }
    public enum ViewStyle { Default, SingleBand }

    /// <summary>
    /// These args carry no data here, while the Infragistics args also tell which headers moved and
    /// what kind of change it was.
    /// </summary>
    public class AfterColPosChangedEventArgs : EventArgs { }
    public class AfterSelectChangeEventArgs : EventArgs { }
    public class CellEventArgs : EventArgs
    {
        public CellEventArgs(UltraGridCell cell) { Cell = cell; }
        public UltraGridCell Cell { get; }
    }
    public class CancelableCellEventArgs : CancelEventArgs
    {
        public CancelableCellEventArgs(UltraGridCell cell) { Cell = cell; }
        public UltraGridCell Cell { get; }
    }
    public class DoubleClickHeaderEventArgs : EventArgs
    {
        public DoubleClickHeaderEventArgs(ColumnHeader header) { Header = header; }
        public ColumnHeader Header { get; }
    }

    public class UltraGrid : Control, ISupportInitialize
    {
        internal readonly GridView View = new GridView();
        readonly List<UltraGridRow> _rows = new List<UltraGridRow>();
        readonly HashSet<UltraGridRow> _selRows = new HashSet<UltraGridRow>();
        object _dataSource;
        internal int Quiet;
        bool _colMovePending, _stylesDirty = true, _formEdit;
        Point _lastMouse;
        UltraGridColumn _dragCol;

        public UltraGrid()
        {
            DisplayLayout = new UltraGridLayout(this);
            Rows = new RowsCollection(_rows);
            Selected = new SelectedItems(this);
            View.Dock = DockStyle.Fill;
            View.AllowUserToAddRows = View.AllowUserToDeleteRows = false;
            View.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect;
            View.EditMode = DataGridViewEditMode.EditProgrammatically;
            View.EnableHeadersVisualStyles = false;
            View.BackgroundColor = SystemColors.Window;
            View.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            View.BeforePaint = () => { if (_stylesDirty) ApplyHeaderStyles(); };
            View.CellFormatting += (s, e) =>
            {
                if (e.RowIndex < 0 || e.ColumnIndex < 0 || e.RowIndex >= _rows.Count) return;
                var cell = CellAt(e.RowIndex, e.ColumnIndex);
                var d = new AppearanceData();
                cell.ResolveAppearance(d, 0);
                e.CellStyle.ForeColor = d.ForeColor;
                e.CellStyle.BackColor = d.BackColor;
                e.CellStyle.Font = d.FontData.ToFont(Font);
                e.Value = cell.Text;
                e.FormattingApplied = true;
            };
            View.CellPainting += (s, e) =>
            {
                if (e.RowIndex != -1 || e.ColumnIndex < 0) return;   // headers: own colours, font and alignment
                var st = View.Columns[e.ColumnIndex].HeaderCell.Style;
                var flags = TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak | TextFormatFlags.EndEllipsis
                    | (st.Alignment.ToString().EndsWith("Center") ? TextFormatFlags.HorizontalCenter : 0);
                using (var b = new SolidBrush(st.BackColor)) e.Graphics.FillRectangle(b, e.CellBounds);
                e.Graphics.DrawRectangle(SystemPens.ControlDark, e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 1, e.CellBounds.Height - 1);
                TextRenderer.DrawText(e.Graphics, View.Columns[e.ColumnIndex].HeaderText, st.Font, e.CellBounds, st.ForeColor, flags);
                e.Handled = true;
            };
            View.CellValueChanged += (s, e) =>
            {
                if (Quiet > 0 || e.RowIndex < 0 || e.ColumnIndex < 0) return;
                var cell = CellAt(e.RowIndex, e.ColumnIndex);
                cell.Store(View[e.ColumnIndex, e.RowIndex].Value);
                AfterCellUpdate?.Invoke(this, new CellEventArgs(cell));
            };
            // Without AllowUpdate the user edits no cell by typing or clicking; only PerformAction opens an editor.
            View.CellBeginEdit += (s, e) => e.Cancel = !_formEdit && DisplayLayout.Override.AllowUpdate == DefaultableBoolean.False;
            View.CellEnter += (s, e) =>
            {
                if (Quiet > 0 || e.RowIndex < 0 || e.RowIndex >= _rows.Count) return;
                // The Cancel flag that handlers set is never read, so the cell becomes active
                // anyway; in Infragistics, cancelling BeforeCellActivate keeps the cell from being
                // activated.
                BeforeCellActivate?.Invoke(this, new CancelableCellEventArgs(CellAt(e.RowIndex, e.ColumnIndex)));
                AfterCellActivate?.Invoke(this, EventArgs.Empty);
            };
            View.SelectionChanged += (s, e) =>
            {
                if (Quiet > 0) return;
                _selRows.RemoveWhere(r => View.Rows[r.Index].Cells.Cast<DataGridViewCell>().Any(c => c.Visible && !c.Selected));
                AfterSelectChange?.Invoke(this, new AfterSelectChangeEventArgs());
            };
            View.RowHeaderMouseClick += (s, e) => SelectRow(e.RowIndex);
            View.ColumnDisplayIndexChanged += (s, e) =>
            {
                if (Quiet > 0 || _colMovePending || !IsHandleCreated) return;
                _colMovePending = true;   // one event after the whole move
                BeginInvoke((Action)(() => { _colMovePending = false; AfterColPosChanged?.Invoke(this, new AfterColPosChangedEventArgs()); }));
            };
            View.MouseMove += (s, e) => _lastMouse = e.Location;
            // Dragging a header onto another one moves the column to that place (Mono's view does not drag columns).
            View.MouseDown += (s, e) => _dragCol = HeaderAt(e.Location);
            View.MouseUp += (s, e) =>
            {
                var col = _dragCol; var target = HeaderAt(e.Location); _dragCol = null;
                if (col == null || target == null || target == col || !View.AllowUserToOrderColumns) return;
                col.Header.VisiblePosition = target.Header.VisiblePosition;
                AfterColPosChanged?.Invoke(this, new AfterColPosChangedEventArgs());
            };
            View.MouseClick += (s, e) => OnMouseClick(e);
            Controls.Add(View);
        }

        public UltraGridLayout DisplayLayout { get; }
        public RowsCollection Rows { get; }
        public SelectedItems Selected { get; }
        public DefaultableBoolean UseOsThemes { get; set; }

        public event EventHandler<AfterColPosChangedEventArgs> AfterColPosChanged;
        public event EventHandler<CancelableCellEventArgs> BeforeCellActivate;
        public event EventHandler AfterCellActivate;
        public event EventHandler<CellEventArgs> AfterCellUpdate;
        public event EventHandler<AfterSelectChangeEventArgs> AfterSelectChange;

        /// <summary>A DataTable (or DataView): band 0 gets one column per table column and one row per table row.</summary>
        public object DataSource
        {
            get => _dataSource;
            // Rows are built only here, so rows added to or removed from the table later don't
            // show until DataSource is set again, while Infragistics follows list changes of its
            // bound source. Sources other than a DataTable or DataView give an empty grid here,
            // while Infragistics also binds other lists such as a DataSet.
            set { _dataSource = value; Rebind(); }
        }

        /// <summary>Action 24 (EnterEditMode) opens the editor on the active cell.</summary>
        public bool PerformAction(UltraGridAction action)
        {
            if (action != UltraGridAction.EnterEditMode || View.CurrentCell == null) return false;
            if (IsHandleCreated) BeginInvoke((Action)EditCurrentCell);
            else EditCurrentCell();
            return true;
        }

        void EditCurrentCell()
        {
            _formEdit = true;
            try { View.BeginEdit(true); } finally { _formEdit = false; }
        }

        public void BeginInit() { }
        public void EndInit() => ApplySettings();

        UltraGridColumn HeaderAt(Point p)
        {
            var h = View.HitTest(p.X, p.Y);
            return h.Type == DataGridViewHitTestType.ColumnHeader && h.ColumnIndex >= 0 ? (UltraGridColumn)View.Columns[h.ColumnIndex].Tag : null;
        }

        internal UltraGridCell CellAt(int row, int col) => _rows[row].Cells.Get((UltraGridColumn)View.Columns[col].Tag);

        void Rebind()
        {
            Quiet++;
            try
            {
                View.Rows.Clear();
                _rows.Clear();
                _selRows.Clear();
                var table = _dataSource as DataTable ?? (_dataSource as DataView)?.Table;
                if (table == null) return;
                var cols = DisplayLayout.Bands[0].Columns;
                cols.SyncTo(table.Columns.Cast<DataColumn>().Select(c => c.ColumnName).ToList());
                ApplySettings();
                foreach (DataRow r in table.Rows)
                    if (r.RowState != DataRowState.Deleted) _rows.Add(new UltraGridRow(this, r, _rows.Count));
                if (cols.Count > 0 && _rows.Count > 0) View.Rows.Add(_rows.Count);
                View.ClearSelection();
                View.CurrentCell = null;
            }
            finally { Quiet--; }
        }

        /// <summary>Puts the columns on the view in this display order (the rows stay, the selection goes).</summary>
        internal void ShowColumns(IList<UltraGridColumn> order)
        {
            Quiet++;
            try
            {
                View.Rows.Clear();
                View.Columns.Clear();
                _selRows.Clear();
                for (int i = 0; i < order.Count; i++) order[i].View.DisplayIndex = i;   // detached columns are added at their DisplayIndex
                foreach (var c in order) View.Columns.Add(c.View);
                if (order.Count > 0 && _rows.Count > 0) View.Rows.Add(_rows.Count);
                View.ClearSelection();
            }
            finally { Quiet--; }
        }

        internal void ApplySettings()
        {
            var o = DisplayLayout.Override;
            var bandMoving = DisplayLayout.Bands[0].Override.AllowColMoving;
            View.AllowUserToOrderColumns = (bandMoving != AllowColMoving.Default ? bandMoving : o.AllowColMoving) == AllowColMoving.WithinBand;
            View.AutoSizeColumnsMode = DisplayLayout.AutoFitStyle == AutoFitStyle.ResizeAllColumns
                ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
            View.RowHeadersVisible = o.RowSelectors != DefaultableBoolean.False;
            View.AllowUserToResizeRows = o.RowSizing == RowSizing.Free;
            if (o.DefaultRowHeight > 0) View.RowTemplate.Height = o.DefaultRowHeight;
            View.ColumnHeadersDefaultCellStyle.Alignment = Align(o.HeaderAppearance);
            View.ColumnHeadersDefaultCellStyle.WrapMode = o.WrapHeaderText == DefaultableBoolean.True ? DataGridViewTriState.True : DataGridViewTriState.False;
            View.DefaultCellStyle.Alignment = Align(o.RowAppearance ?? o.CellAppearance);
            View.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            ApplyHeaderStyles();
        }

        static DataGridViewContentAlignment Align(AppearanceBase a)
        {
            int h = a?.TextHAlignAsString == "Center" ? 1 : a?.TextHAlignAsString == "Right" ? 2 : 0;
            int v = a?.TextVAlignAsString == "Top" ? 0 : a?.TextVAlignAsString == "Bottom" ? 2 : 1;
            return (DataGridViewContentAlignment)(1 << (h + 4 * v));
        }

        internal void ApplyHeaderStyles()
        {
            _stylesDirty = false;
            foreach (var col in DisplayLayout.Bands[0].Columns)
            {
                var d = new AppearanceData();
                col.Header.ResolveAppearance(d, 0);
                var st = col.View.HeaderCell.Style;
                st.BackColor = d.BackColor;
                st.ForeColor = d.ForeColor;
                st.Font = d.FontData.ToFont(Font);
                st.Alignment = View.ColumnHeadersDefaultCellStyle.Alignment;
                st.WrapMode = View.ColumnHeadersDefaultCellStyle.WrapMode;
            }
        }

        internal AppearanceBase NewAppearance()
        {
            var a = new Appearance();
            a.Changed += () => { _stylesDirty = true; View.Invalidate(); };
            return a;
        }

        void SelectRow(int index)
        {
            if (index < 0) return;
            Quiet++;
            if ((ModifierKeys & Keys.Control) == 0) { View.ClearSelection(); _selRows.Clear(); }
            foreach (DataGridViewCell c in View.Rows[index].Cells) if (c.Visible) c.Selected = true;
            _selRows.Add(_rows[index]);
            Quiet--;
            AfterSelectChange?.Invoke(this, new AfterSelectChangeEventArgs());
        }

        internal List<UltraGridCell> SelectedCells() => View.SelectedCells.Cast<DataGridViewCell>()
            .Where(c => c.RowIndex >= 0 && c.RowIndex < _rows.Count && !c.OwningColumn.Selected && !_selRows.Contains(_rows[c.RowIndex]))
            .OrderBy(c => c.RowIndex).ThenBy(c => c.OwningColumn.DisplayIndex)
            .Select(c => CellAt(c.RowIndex, c.ColumnIndex)).ToList();
        internal List<UltraGridRow> SelectedRows() => _selRows.OrderBy(r => r.Index).ToList();
        internal List<UltraGridColumn> SelectedColumns() => View.SelectedColumns.Cast<DataGridViewColumn>()
            .OrderBy(c => c.DisplayIndex).Select(c => (UltraGridColumn)c.Tag).ToList();

        internal UIElement RootElement()
        {
            UIElement root = null;
            root = new UIElement(null, ClientRectangle, null, () => DisplayLayout.Bands[0].Columns
                .Where(c => c.View.Visible && c.View.DataGridView != null)
                .Select(c => new UIElement(root, View.GetCellDisplayRectangle(c.View.Index, -1, false), c.Header))
                .Where(e => !e.Rect.IsEmpty).ToList());
            root.LastMouse = () => _lastMouse;
            return root;
        }

        /// <summary>The DataGridView that draws the grid; it lets the grid restyle headers before painting.</summary>
        internal class GridView : DataGridView
        {
            internal Action BeforePaint;
            protected override void OnPaint(PaintEventArgs e) { BeforePaint?.Invoke(); base.OnPaint(e); }
        }
    }

    public class SelectedItems
    {
        readonly UltraGrid _grid;
        internal SelectedItems(UltraGrid grid) { _grid = grid; }
        /// <summary>Cells selected one by one (not through a selected row or column), in row then display order.</summary>
        public List<UltraGridCell> Cells => _grid.SelectedCells();
        public List<UltraGridRow> Rows => _grid.SelectedRows();
        /// <summary>Columns selected by a click on their header, in display order.</summary>
        public List<UltraGridColumn> Columns => _grid.SelectedColumns();
    }

    public class UltraGridLayout
    {
        readonly UltraGrid _grid;
        AutoFitStyle _autoFit;
        internal UltraGridLayout(UltraGrid grid)
        {
            _grid = grid;
            Override = new UltraGridOverride(grid);
            Bands = new BandsCollection(new List<UltraGridBand> { new UltraGridBand(grid) });
        }

        public BandsCollection Bands { get; }
        public RowsCollection Rows => _grid.Rows;
        public UltraGridOverride Override { get; }
        public GroupByBox GroupByBox { get; } = new GroupByBox();
        public UIElement UIElement => _grid.RootElement();
        public AutoFitStyle AutoFitStyle { get => _autoFit; set { _autoFit = value; _grid.ApplySettings(); } }
        public AppearanceBase Appearance { get; set; }
        /// <summary>
        /// This setting and the ones after it up to ViewStyle are only stored and the grid never
        /// reads them, while Infragistics applies them to its display.
        /// </summary>
        public UIElementBorderStyle BorderStyle { get; set; }
        public UIElementBorderStyle BorderStyleCaption { get; set; }
        public DefaultableBoolean CaptionVisible { get; set; }
        public Color DefaultSelectedForeColor { get; set; }
        public int MaxColScrollRegions { get; set; }
        public int MaxRowScrollRegions { get; set; }
        public ScrollBounds ScrollBounds { get; set; }
        public ScrollStyle ScrollStyle { get; set; }
        public Color SelectionOverlayBorderColor { get; set; }
        public int SelectionOverlayBorderThickness { get; set; }
        public Color SelectionOverlayColor { get; set; }
        public ViewStyle ViewStyle { get; set; }

        /// <summary>Writes each column's key, visible position and width as UTF-8 XML; the stream is left at its end.</summary>
        public void SaveAsXml(Stream stream, PropertyCategories categories)
        {
            // The categories argument is ignored and only each column's key, position and width
            // are written, while Infragistics saves the layout properties of the chosen
            // categories.
            var root = new XElement("GridLayout", Bands[0].Columns.Select(c => new XElement("Column",
                new XAttribute("Key", c.Key), new XAttribute("VisiblePosition", c.Header.VisiblePosition), new XAttribute("Width", c.Width))));
            using (var w = new StreamWriter(stream, new UTF8Encoding(false), 1024, true)) root.Save(w);
        }

        /// <summary>Restores the column order and widths written by SaveAsXml; other XML throws.</summary>
        public void LoadFromXml(Stream stream)
        {
            var root = XElement.Load(stream);
            if (root.Name != "GridLayout") throw new FormatException("Not a saved grid layout.");
            var cols = Bands[0].Columns;
            var saved = root.Elements("Column").Where(e => cols.Exists((string)e.Attribute("Key")))
                .ToDictionary(e => (string)e.Attribute("Key"));
            // Columns without a saved place stay just after the column before them.
            var place = new Dictionary<UltraGridColumn, double>();
            double last = -1;
            foreach (var c in cols)
                place[c] = last = saved.TryGetValue(c.Key, out var e) ? (int)e.Attribute("VisiblePosition") : last + 0.001;
            _grid.ShowColumns(cols.OrderBy(c => place[c]).ThenBy(c => c.Index).ToList());
            foreach (var e in saved.Values) cols[(string)e.Attribute("Key")].Width = (int)e.Attribute("Width");
        }

        /// <summary>Sizes each visible column to its header and cell texts (not below MinWidth).</summary>
        public void PerformAutoResizeColumns(bool sizeHiddenColumns, PerformAutoSizeType type)
        {
            // Both arguments are ignored here: hidden columns are never sized and every row is
            // measured, while Infragistics can size hidden columns and, with VisibleRows, measures
            // only the rows in view.
            foreach (var c in Bands[0].Columns.Where(c => !c.Hidden))
            {
                var d = new AppearanceData();
                c.Header.ResolveAppearance(d, 0);
                int w = TextRenderer.MeasureText(c.Header.Caption ?? "", d.FontData.ToFont(_grid.Font)).Width;
                foreach (var r in _grid.Rows)
                {
                    var cell = r.Cells.Get(c);
                    cell.ResolveAppearance(d = new AppearanceData(), 0);
                    w = Math.Max(w, TextRenderer.MeasureText(cell.Text, d.FontData.ToFont(_grid.Font)).Width);
                }
                c.Width = Math.Max(c.MinWidth, w + 12);
            }
        }
    }

    public class GroupByBox
    {
        public AppearanceBase Appearance { get; set; }
        public AppearanceBase BandLabelAppearance { get; set; }
        public AppearanceBase PromptAppearance { get; set; }
        public UIElementBorderStyle BorderStyle { get; set; }
        public bool Hidden { get; set; }
    }

    public class UltraGridOverride
    {
        readonly UltraGrid _grid;
        AllowColMoving _colMoving;
        internal UltraGridOverride(UltraGrid grid) { _grid = grid; }

        public AllowColMoving AllowColMoving { get => _colMoving; set { _colMoving = value; _grid.ApplySettings(); } }
        public AppearanceBase CellAppearance { get; set; }
        public AppearanceBase HeaderAppearance { get; set; }
        public AppearanceBase RowAppearance { get; set; }
        public AppearanceBase CardAreaAppearance { get; set; }
        public AppearanceBase GroupByRowAppearance { get; set; }
        public AppearanceBase TemplateAddRowAppearance { get; set; }
        public AllowAddNew AllowAddNew { get; set; }
        public DefaultableBoolean AllowDelete { get; set; }
        public DefaultableBoolean AllowRowFiltering { get; set; }
        public DefaultableBoolean AllowUpdate { get; set; }
        public UIElementBorderStyle BorderStyleCell { get; set; }
        public UIElementBorderStyle BorderStyleHeader { get; set; }
        public UIElementBorderStyle BorderStyleRow { get; set; }
        public UIElementBorderStyle BorderStyleRowSelector { get; set; }
        public CellClickAction CellClickAction { get; set; }
        public int CellPadding { get; set; }
        public int DefaultRowHeight { get; set; }
        public HeaderClickAction HeaderClickAction { get; set; }
        public HeaderStyle HeaderStyle { get; set; }
        public RowSelectorHeaderStyle RowSelectorHeaderStyle { get; set; }
        public DefaultableBoolean RowSelectors { get; set; }
        public HeaderStyle RowSelectorStyle { get; set; }
        public RowSizing RowSizing { get; set; }
        public SelectType SelectTypeCell { get; set; }
        public SelectType SelectTypeCol { get; set; }
        public SelectType SelectTypeRow { get; set; }
        public DefaultableBoolean WrapHeaderText { get; set; }
    }

    public class BandsCollection : ReadOnlyCollection<UltraGridBand>
    {
        internal BandsCollection(IList<UltraGridBand> bands) : base(bands) { }
    }

    public class UltraGridBand
    {
        internal UltraGridBand(UltraGrid grid)
        {
            Grid = grid;
            Override = new UltraGridOverride(grid);
            Columns = new ColumnsCollection(this);
        }
        internal UltraGrid Grid { get; }
        public ColumnsCollection Columns { get; }
        public UltraGridOverride Override { get; }
    }

    /// <summary>Band columns in collection order (Index); keyed by the DataTable column name.</summary>
    public class ColumnsCollection : ReadOnlyCollection<UltraGridColumn>
    {
        readonly UltraGridBand _band;
        internal ColumnsCollection(UltraGridBand band) : base(new List<UltraGridColumn>()) { _band = band; }

        public UltraGridColumn this[string key] =>
            this.FirstOrDefault(c => c.Key == key) ?? throw new ArgumentException("No column has the key '" + key + "'.", nameof(key));

        public bool Exists(string key) => this.Any(c => c.Key == key);

        public UltraGridColumn Add(string key)
        {
            var col = new UltraGridColumn(_band, key);
            Items.Add(col);
            _band.Grid.View.Columns.Add(col.View);
            return col;
        }

        /// <summary>Makes the columns those of the bound table, in its order, keeping the settings of columns that stay.</summary>
        internal void SyncTo(IList<string> keys)
        {
            var keep = keys.Select(k => this.FirstOrDefault(c => c.Key == k) ?? new UltraGridColumn(_band, k)).ToList();
            Items.Clear();
            foreach (var c in keep) Items.Add(c);
            _band.Grid.ShowColumns(keep);
        }
    }

    public class UltraGridColumn
    {
        readonly UltraGridBand _band;
        string _format;
        int _width;
        internal readonly DataGridViewTextBoxColumn View;

        internal UltraGridColumn(UltraGridBand band, string key)
        {
            _band = band;
            Key = key;
            View = new DataGridViewTextBoxColumn { Name = key, HeaderText = key, SortMode = DataGridViewColumnSortMode.NotSortable, Tag = this };
            Header = new ColumnHeader(this);
            CellAppearance = band.Grid.NewAppearance();
        }

        internal UltraGrid Grid => _band.Grid;
        internal UltraGridBand Band => _band;
        public string Key { get; }
        /// <summary>Position in the band's Columns collection (not the display position).</summary>
        public int Index => _band.Columns.IndexOf(this);
        public ColumnHeader Header { get; }
        /// <summary>The header caption (the element type of Selected.Columns exposes it directly).</summary>
        public string Caption => Header.Caption;
        public AppearanceBase CellAppearance { get; }
        /// <summary>.NET format string applied to formattable cell values.</summary>
        public string Format { get => _format; set { _format = value; View.DataGridView?.InvalidateColumn(View.Index); } }
        public bool Hidden { get => !View.Visible; set => View.Visible = !value; }
        public int MinWidth { get => View.MinimumWidth; set => View.MinimumWidth = Math.Max(2, value); }
        /// <summary>Width in pixels; when the layout fits all columns to the grid, widths are kept as proportions.</summary>
        public int Width
        {
            get => View.DataGridView == null ? (_width > 0 ? _width : View.Width) : View.Width;
            set
            {
                _width = value;
                if (View.DataGridView?.AutoSizeColumnsMode == DataGridViewAutoSizeColumnsMode.Fill) View.FillWeight = Math.Max(1, value);
                else View.Width = Math.Max(View.MinimumWidth, value);
            }
        }
    }

    public class HeaderBase
    {
        internal HeaderBase(AppearanceBase appearance) { Appearance = appearance; }
        public virtual string Caption { get; set; }
        public AppearanceBase Appearance { get; }
    }

    public class ColumnHeader : HeaderBase
    {
        internal ColumnHeader(UltraGridColumn column) : base(column.Grid.NewAppearance()) { Column = column; }
        public UltraGridColumn Column { get; }
        public override string Caption { get => Column.View.HeaderText; set => Column.View.HeaderText = value; }
        /// <summary>Display position among the band's columns (hidden columns included).</summary>
        public int VisiblePosition
        {
            get => Column.View.DisplayIndex;
            set
            {
                var order = Column.Band.Columns.OrderBy(c => c.Header.VisiblePosition).Where(c => c != Column).ToList();
                order.Insert(Math.Max(0, Math.Min(value, order.Count)), Column);
                Column.Grid.ShowColumns(order);
            }
        }

        /// <summary>Fills <paramref name="data"/> with the header's own settings, then the band's and the layout's header appearance.</summary>
        public void ResolveAppearance(AppearanceData data, AppearancePropFlags flags)
        {
            // The flags argument is ignored here and in UltraGridCell.ResolveAppearance, so every
            // property is resolved, while Infragistics resolves only the properties the flags
            // name.
            var g = Column.Grid;
            AppearanceBase.Resolve(data, g.Font, SystemColors.ControlText, SystemColors.Control,
                Appearance, Column.Band.Override.HeaderAppearance, g.DisplayLayout.Override.HeaderAppearance);
        }
    }

    public class RowsCollection : ReadOnlyCollection<UltraGridRow>
    {
        internal RowsCollection(IList<UltraGridRow> rows) : base(rows) { }
    }

    public class UltraGridRow
    {
        internal UltraGridRow(UltraGrid grid, DataRow row, int index)
        {
            Grid = grid;
            DataRow = row;
            Index = index;
            Cells = new CellsCollection(this);
            CellAppearance = grid.NewAppearance();
        }
        internal UltraGrid Grid { get; }
        internal DataRow DataRow { get; }
        public int Index { get; }
        public CellsCollection Cells { get; }
        public AppearanceBase CellAppearance { get; }
    }

    /// <summary>One cell per band column, in column order.</summary>
    public class CellsCollection : IEnumerable<UltraGridCell>
    {
        readonly UltraGridRow _row;
        readonly Dictionary<UltraGridColumn, UltraGridCell> _cells = new Dictionary<UltraGridColumn, UltraGridCell>();
        internal CellsCollection(UltraGridRow row) { _row = row; }
        ColumnsCollection Columns => _row.Grid.DisplayLayout.Bands[0].Columns;

        internal UltraGridCell Get(UltraGridColumn col)
        {
            if (!_cells.TryGetValue(col, out var cell)) _cells[col] = cell = new UltraGridCell(_row, col);
            return cell;
        }
        public UltraGridCell this[int index] => Get(Columns[index]);
        public UltraGridCell this[string key] => Get(Columns[key]);
        public int Count => Columns.Count;
        public IEnumerator<UltraGridCell> GetEnumerator() => Columns.Select(Get).ToList().GetEnumerator();
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class UltraGridCell
    {
        internal UltraGridCell(UltraGridRow row, UltraGridColumn column)
        {
            Row = row;
            Column = column;
            Appearance = row.Grid.NewAppearance();
        }
        public UltraGridRow Row { get; }
        public UltraGridColumn Column { get; }
        public AppearanceBase Appearance { get; }
        public bool IgnoreRowColActivation { get; set; }
        public bool CanEnterEditMode => !Column.Hidden && Row.Grid.Enabled;

        /// <summary>The bound DataRow field (DBNull when empty).</summary>
        public object Value
        {
            get { var t = Row.DataRow.Table; return t.Columns.Contains(Column.Key) ? Row.DataRow[Column.Key] : DBNull.Value; }
            set { Store(value); Row.Grid.View.Invalidate(); }
        }

        /// <summary>The value as shown: formatted with the column's Format when it is formattable.</summary>
        public string Text
        {
            get
            {
                var v = Value;
                if (v == null || v is DBNull) return "";
                if (v is IFormattable f && !string.IsNullOrEmpty(Column.Format)) return f.ToString(Column.Format, CultureInfo.CurrentCulture);
                return Convert.ToString(v, CultureInfo.CurrentCulture);
            }
        }

        internal void Store(object v)
        {
            var t = Row.DataRow.Table;
            if (!t.Columns.Contains(Column.Key)) return;
            var dc = t.Columns[Column.Key];
            // A value that fails to convert with a FormatException is dropped without notice and
            // the old value stays, while Infragistics reports it as a data error.
            if (v == null || (v is string s && s.Length == 0 && dc.DataType != typeof(string))) v = DBNull.Value;
            else if (!(v is DBNull) && !dc.DataType.IsInstanceOfType(v))
                try { v = Convert.ChangeType(v, dc.DataType, CultureInfo.CurrentCulture); } catch (FormatException) { return; }
            Row.DataRow[dc] = v;
        }

        /// <summary>Fills <paramref name="data"/> from the cell's, row's, column's and layout's appearances, in that order.</summary>
        public void ResolveAppearance(AppearanceData data, AppearancePropFlags flags)
        {
            var g = Row.Grid; var o = g.DisplayLayout.Override;
            AppearanceBase.Resolve(data, g.Font, SystemColors.WindowText, SystemColors.Window,
                Appearance, Row.CellAppearance, Column.CellAppearance, Column.Band.Override.CellAppearance,
                o.CellAppearance, o.RowAppearance, g.DisplayLayout.Appearance);
        }
    }
}
