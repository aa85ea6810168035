// Stand-in for DevExpress WinForms (DevExpress.XtraGrid): GridControl and GridView show the data
// source's rows in a Windows Forms DataGridView, with the columns, focused row, selection, sorting,
// display-text and custom-draw events that the code uses. Row handles are the grid's row indexes.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid
{
    public enum ColumnSortMode { Default, Value, DisplayText, Custom }

    /// <summary>Holds a DataGridView; its MainView binds the DataSource to it.</summary>
    public class GridControl : Control, ISupportInitialize
    {
        public const int InvalidRowHandle = int.MinValue;

        private object dataSource;
        private BaseView mainView;

        public GridControl()
        {
            Grid = new DataGridView
            {
                Dock = DockStyle.Fill,
                AutoGenerateColumns = false,
                AllowUserToAddRows = false,
                AllowUserToDeleteRows = false,
                SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                MultiSelect = false,
                AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill,
                BackgroundColor = SystemColors.Window,
            };
            Controls.Add(Grid);
            Size = new Size(400, 200);
        }

        internal DataGridView Grid { get; }

        public object DataSource
        {
            get => dataSource;
            set
            {
                dataSource = value;
                mainView?.Bind(false);
            }
        }

        public BaseView MainView
        {
            get => mainView;
            set
            {
                mainView = value;
                if (value != null && value.GridControl != this)
                    value.GridControl = this;
            }
        }

        /// <summary>
        /// ViewCollection and ShowOnlyPredefinedDetails are only kept here, and no master-detail
        /// rows are ever shown; DevExpress can show detail views under master rows.
        /// </summary>
        public ViewRepositoryCollection ViewCollection { get; } = new ViewRepositoryCollection();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public bool ShowOnlyPredefinedDetails { get; set; }

        /// <summary>Shows the data source again (rows added or removed), keeping the focused row.</summary>
        public void RefreshDataSource() => mainView?.Bind(true);

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            Grid.Focus();
        }

        public void BeginInit() { }
        public void EndInit() => mainView?.Bind(true);
    }

    public class ViewRepositoryCollection : Collection<BaseView>
    {
        public void AddRange(BaseView[] views)
        {
            foreach (var view in views)
                Add(view);
        }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public abstract class BaseView : Component, ISupportInitialize
    {
        private GridControl gridControl;

        public string Name { get; set; } = "";

        public GridControl GridControl
        {
            get => gridControl;
            set
            {
                if (gridControl == value)
                    return;
                gridControl = value;
                if (value != null)
                {
                    Attach(value.Grid);
                    if (value.MainView == null)
                        value.MainView = this;
                }
            }
        }

        internal abstract void Attach(DataGridView grid);
        internal abstract void Bind(bool keepFocus);

        public void BeginInit() { }
        public void EndInit() => Bind(true);
    }

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int focusedRowHandle)
        {
            FocusedRowHandle = focusedRowHandle;
        }

        public int FocusedRowHandle { get; }
    }

    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

    public class FocusedRowObjectChangedEventArgs : EventArgs
    {
        public FocusedRowObjectChangedEventArgs(int focusedRowHandle, object row)
        {
            FocusedRowHandle = focusedRowHandle;
            Row = row;
        }

        public int FocusedRowHandle { get; }
        public object Row { get; }
    }

    public delegate void FocusedRowObjectChangedEventHandler(object sender, FocusedRowObjectChangedEventArgs e);

    public class CustomColumnDisplayTextEventArgs : EventArgs
    {
        internal CustomColumnDisplayTextEventArgs(GridColumn column, object value, string displayText)
        {
            Column = column;
            Value = value;
            DisplayText = displayText;
        }

        public GridColumn Column { get; }
        public object Value { get; }
        public string DisplayText { get; set; }
    }

    public delegate void CustomColumnDisplayTextEventHandler(object sender, CustomColumnDisplayTextEventArgs e);

    public class RowCellCustomDrawEventArgs : EventArgs
    {
        internal RowCellCustomDrawEventArgs(GraphicsCache cache, Rectangle bounds, int rowHandle, GridColumn column, string displayText)
        {
            Cache = cache;
            Bounds = bounds;
            RowHandle = rowHandle;
            Column = column;
            DisplayText = displayText;
        }

        public GraphicsCache Cache { get; }
        public Rectangle Bounds { get; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public string DisplayText { get; set; }
        public bool Handled { get; set; }
    }

    public delegate void RowCellCustomDrawEventHandler(object sender, RowCellCustomDrawEventArgs e);
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum DrawFocusRectStyle { None, CellFocus, RowFocus, RowFullFocus }

    public class GridOptionsBehavior
    {
        public bool Editable { get; set; } = true;
        public bool ReadOnly { get; set; }
        public DefaultBoolean AllowAddRows { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowDeleteRows { get; set; } = DefaultBoolean.Default;
    }

    public class GridOptionsCustomization
    {
        /// <summary>
        /// AllowFilter and AllowGroup are only kept, because this grid has no filtering or
        /// grouping; in DevExpress the user can filter and group rows by column.
        /// </summary>
        public bool AllowFilter { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool AllowColumnMoving { get; set; } = true;
        public bool AllowColumnResizing { get; set; } = true;
    }

    public class GridOptionsDetail
    {
        public bool AllowZoomDetail { get; set; } = true;
        public bool EnableMasterViewMode { get; set; } = true;
        public bool ShowDetailTabs { get; set; } = true;
        public bool SmartDetailExpand { get; set; } = true;
    }

    public class GridOptionsFilter
    {
        public bool AllowColumnMRUFilterList { get; set; } = true;
        public bool AllowFilterEditor { get; set; } = true;
    }

    public class ColumnViewOptionsFind
    {
        public bool AllowFindPanel { get; set; } = true;
        public bool AlwaysVisible { get; set; }
    }

    public class GridOptionsMenu
    {
        public bool EnableColumnMenu { get; set; } = true;
        public bool EnableFooterMenu { get; set; } = true;
        public bool EnableGroupPanelMenu { get; set; } = true;
    }

    public class GridOptionsPrint
    {
        public bool PrintFooter { get; set; } = true;
        public bool PrintGroupFooter { get; set; } = true;
    }

    public class GridOptionsSelection
    {
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool MultiSelect { get; set; }
    }

    public class GridOptionsView
    {
        /// <summary>
        /// ShowGroupPanel is only kept and no group panel is shown, whereas DevExpress shows one
        /// above the column headers when it is true.
        /// </summary>
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowIndicator { get; set; } = true;
        public bool ColumnAutoWidth { get; set; } = true;
    }

    public class GridViewPrintAppearances
    {
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
    }

    /// <summary>Binds its GridControl's DataSource to the DataGridView and reports rows by handle (row index).</summary>
    public class GridView : BaseView
    {
        private DataGridView grid;
        private int suspended;
        private int lastHandle = GridControl.InvalidRowHandle;
        private object lastRow;
        private Type boundItemType;

        public GridView()
        {
            Columns = new GridColumnCollection();
        }

        public GridColumnCollection Columns { get; }
        /// <summary>
        /// SortInfo takes effect only when the view binds again (DataSource set, RefreshDataSource,
        /// EndInit); DevExpress re-sorts the view as soon as SortInfo changes.
        /// </summary>
        public GridColumnSortInfoCollection SortInfo { get; } = new GridColumnSortInfoCollection();
        /// <summary>
        /// FocusRectStyle and OptionsSelection.EnableAppearanceFocusedCell are only kept here; in
        /// DevExpress they change how the focused row and cell are drawn.
        /// </summary>
        public DrawFocusRectStyle FocusRectStyle { get; set; }
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridOptionsDetail OptionsDetail { get; } = new GridOptionsDetail();
        public GridOptionsFilter OptionsFilter { get; } = new GridOptionsFilter();
        public ColumnViewOptionsFind OptionsFind { get; } = new ColumnViewOptionsFind();
        public GridOptionsMenu OptionsMenu { get; } = new GridOptionsMenu();
        public GridOptionsPrint OptionsPrint { get; } = new GridOptionsPrint();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridViewPrintAppearances AppearancePrint { get; } = new GridViewPrintAppearances();

        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event FocusedRowObjectChangedEventHandler FocusedRowObjectChanged;
        public event CustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public event RowCellCustomDrawEventHandler CustomDrawCell;
        public event SelectionChangedEventHandler SelectionChanged;
        /// <summary>
        /// ColumnFilterChanged is never raised here, since there are no column filters; DevExpress
        /// raises it whenever a column's filter changes.
        /// </summary>
        public event EventHandler ColumnFilterChanged;
        public event EventHandler Layout;

        public int RowCount => grid == null ? 0 : grid.NewRowIndex >= 0 ? grid.Rows.Count - 1 : grid.Rows.Count;

        public int FocusedRowHandle
        {
            get => grid != null && IsDataRow(grid.CurrentCellAddress.Y) ? grid.CurrentCellAddress.Y : GridControl.InvalidRowHandle;
            set
            {
                if (!IsDataRow(value))
                    return;
                var column = grid.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).FirstOrDefault();
                if (column != null)
                    grid.CurrentCell = grid.Rows[value].Cells[column.Index];
                grid.Rows[value].Selected = true;
                RaiseFocusChanged();
            }
        }

        public int SelectedRowsCount => GetSelectedRows().Length;

        public bool IsDataRow(int rowHandle) => rowHandle >= 0 && rowHandle < RowCount;

        public object GetRow(int rowHandle) => IsDataRow(rowHandle) ? grid.Rows[rowHandle].DataBoundItem : null;

        public int[] GetSelectedRows()
        {
            if (grid == null)
                return new int[0];
            var rows = grid.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index).Where(IsDataRow).OrderBy(i => i).ToArray();
            if (rows.Length == 0 && IsDataRow(FocusedRowHandle))
                rows = new[] { FocusedRowHandle };
            return rows;
        }

        public void SelectRow(int rowHandle)
        {
            if (IsDataRow(rowHandle))
                grid.Rows[rowHandle].Selected = true;
        }

        /// <summary>Handle of the row that shows the given object (or DataRow).</summary>
        public int FindRow(object row)
        {
            for (var i = 0; i < RowCount; i++)
            {
                var item = grid.Rows[i].DataBoundItem;
                if (Equals(item, row) || (item is DataRowView view && Equals(view.Row, row)))
                    return i;
            }
            return GridControl.InvalidRowHandle;
        }

        /// <summary>Handle of the row that shows the data source's item at this index.</summary>
        public int GetRowHandle(int dataSourceIndex)
        {
            // The index is mapped by looking up the item with Equals. If a list holds the same or
            // an equal item twice, every index of that item gives the first row showing it.
            // DevExpress maps each data source index to its own row.
            var list = ListBindingHelper.GetList(GridControl?.DataSource) as IList;
            return list != null && dataSourceIndex >= 0 && dataSourceIndex < list.Count ? FindRow(list[dataSourceIndex]) : GridControl.InvalidRowHandle;
        }

        public void RefreshRow(int rowHandle)
        {
            if (IsDataRow(rowHandle))
                grid.InvalidateRow(rowHandle);
        }

        /// <summary>
        /// SuspendLayout defers only layout, not painting, so the grid can still repaint between
        /// BeginUpdate and EndUpdate; DevExpress stops redrawing the view until EndUpdate.
        /// </summary>
        public void BeginUpdate() => grid?.SuspendLayout();

        public void EndUpdate()
        {
            grid?.ResumeLayout();
            grid?.Invalidate();
        }

        public void BestFitColumns()
        {
            if (grid == null)
                return;
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None;
            grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells);
        }

        /// <summary>
        /// Only each column's name, width, display order and visibility are written, in this stub's
        /// own XML shape, while a DevExpress layout also holds sorting, grouping, filters and view
        /// options. A layout file written by DevExpress has no direct Column elements, so restoring
        /// one here changes nothing.
        /// </summary>
        public void SaveLayoutToXml(string xmlFile) => SaveLayout().Save(xmlFile);
        public void SaveLayoutToStream(Stream stream) => SaveLayout().Save(stream);
        public void RestoreLayoutFromXml(string xmlFile) => RestoreLayout(XElement.Load(xmlFile));
        public void RestoreLayoutFromStream(Stream stream) => RestoreLayout(XElement.Load(stream));

        /// <summary>Column widths, order and visibility.</summary>
        private XElement SaveLayout() => new XElement("GridLayout", Columns.Select(c => new XElement("Column",
            new XAttribute("Name", c.Name), new XAttribute("Width", c.Width), new XAttribute("VisibleIndex", c.VisibleIndex), new XAttribute("Visible", c.Visible))));

        private void RestoreLayout(XElement layout)
        {
            foreach (var element in layout.Elements("Column"))
            {
                var column = Columns.FirstOrDefault(c => c.Name == (string)element.Attribute("Name"));
                if (column == null)
                    continue;
                column.Visible = (bool)element.Attribute("Visible");
                column.VisibleIndex = (int)element.Attribute("VisibleIndex");
                column.Width = (int)element.Attribute("Width");
            }
            ApplyOptions();
        }

        internal override void Attach(DataGridView dataGrid)
        {
            grid = dataGrid;
            grid.CurrentCellChanged += (s, e) => RaiseFocusChanged();
            grid.SelectionChanged += (s, e) => SelectionChanged?.Invoke(this, new SelectionChangedEventArgs());
            grid.CellFormatting += Grid_CellFormatting;
            grid.CellPainting += Grid_CellPainting;
            grid.ColumnWidthChanged += (s, e) => Layout?.Invoke(this, EventArgs.Empty);
            grid.ColumnDisplayIndexChanged += (s, e) => Layout?.Invoke(this, EventArgs.Empty);
            grid.HandleCreated += (s, e) => ApplyOptions();
        }

        /// <summary>Builds the grid columns and binds the data source (sorted by SortInfo).</summary>
        internal override void Bind(bool keepFocus)
        {
            if (grid == null || GridControl.MainView != this)
                return;
            var source = ShownSource(GridControl.DataSource);
            var focused = keepFocus ? FocusedRowHandle : 0;
            suspended++;
            try
            {
                var properties = source == null ? null : ListBindingHelper.GetListItemProperties(source);
                // Like the real grid, a view without columns shows every field of the data source.
                if (Columns.Count == 0 && properties != null)
                    foreach (PropertyDescriptor property in properties)
                        Columns.Add(new GridColumn { FieldName = property.Name, Caption = property.DisplayName, Name = "col" + property.Name });
                var itemType = source == null ? null : ListBindingHelper.GetListItemType(source);
                if (grid.Columns.Count != Columns.Count || Columns.Any(c => c.GridColumnOf == null) || (itemType != null && itemType != boundItemType))
                {
                    boundItemType = itemType;
                    grid.DataSource = null;
                    grid.Columns.Clear();
                    foreach (var column in Columns)
                    {
                        var type = properties?.Find(column.FieldName ?? "", true)?.PropertyType;
                        // Only bool fields and CheckEdit columns get a check box, and Image fields
                        // a picture cell. Any other ColumnEdit (combo box, spin, date, button) is
                        // ignored here and its cells edit as plain text, whereas DevExpress edits
                        // each cell with its column's ColumnEdit.
                        column.GridColumnOf = type == typeof(bool) || type == typeof(bool?) || column.ColumnEdit is RepositoryItemCheckEdit
                            ? new DataGridViewCheckBoxColumn() : typeof(Image).IsAssignableFrom(type ?? typeof(object)) ? new DataGridViewImageColumn() : (DataGridViewColumn)new DataGridViewTextBoxColumn();
                        column.GridColumnOf.Tag = column;
                        // The DataGridView resolves no nested field ("SymbolDefinition.DisplayName"): such a column's cells are formatted from the row.
                        column.GridColumnOf.DataPropertyName = column.IsNested ? "" : column.FieldName ?? "";
                        grid.Columns.Add(column.GridColumnOf);
                    }
                }
                // The same list set again shows no rows added to it or removed from it: it is bound anew.
                if (ReferenceEquals(grid.DataSource, source))
                    grid.DataSource = null;
                grid.DataSource = source;
                ApplyOptions();
                // A self-sorting list is sorted by the first sorting entry alone, so further sort
                // columns are ignored for it; DevExpress sorts by every SortInfo entry in turn.
                var sort = SortInfo.FirstOrDefault(s => s.SortOrder != ColumnSortOrder.None);
                if (sort != null && grid.DataSource is IBindingList bindingList && bindingList.SupportsSorting && sort.Column.GridColumnOf != null)
                    grid.Sort(sort.Column.GridColumnOf, sort.SortOrder == ColumnSortOrder.Ascending ? ListSortDirection.Ascending : ListSortDirection.Descending);
                grid.ClearSelection();
                FocusedRowHandle = Math.Max(0, Math.Min(focused, RowCount - 1));
            }
            finally
            {
                suspended--;
            }
            RaiseFocusChanged();
        }

        /// <summary>
        /// What the DataGridView binds: a list that sorts itself (or needs no sorting) as it is; a plain list
        /// or a query is copied into a typed list in SortInfo order.
        /// </summary>
        private object ShownSource(object source)
        {
            var items = ListBindingHelper.GetList(source) as IEnumerable;
            var sorts = SortInfo.Where(s => s.SortOrder != ColumnSortOrder.None).ToList();
            if (items == null || items is IBindingList || (items is IList && sorts.Count == 0))
                return source;
            var properties = ListBindingHelper.GetListItemProperties(items);
            var ordered = items.Cast<object>();
            foreach (var sort in Enumerable.Reverse(sorts))
            {
                var property = properties.Find(sort.Column.FieldName ?? "", true);
                if (property != null)
                    ordered = sort.SortOrder == ColumnSortOrder.Descending
                        ? ordered.OrderByDescending(property.GetValue, Comparer<object>.Default)
                        : ordered.OrderBy(property.GetValue, Comparer<object>.Default);
            }
            var itemType = items.GetType().GetInterfaces().FirstOrDefault(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IEnumerable<>))?.GetGenericArguments()[0]
                ?? ListBindingHelper.GetListItemType(items);
            var shown = (IList)Activator.CreateInstance(typeof(List<>).MakeGenericType(itemType));
            foreach (var item in ordered)
                shown.Add(item);
            return shown;
        }

        internal void ApplyOptions()
        {
            if (grid == null)
                return;
            grid.ReadOnly = !OptionsBehavior.Editable || OptionsBehavior.ReadOnly;
            grid.AllowUserToAddRows = OptionsBehavior.AllowAddRows == DefaultBoolean.True && !grid.ReadOnly;
            grid.AllowUserToDeleteRows = OptionsBehavior.AllowDeleteRows == DefaultBoolean.True && !grid.ReadOnly;
            grid.MultiSelect = OptionsSelection.MultiSelect;
            grid.RowHeadersVisible = OptionsView.ShowIndicator;
            grid.AllowUserToResizeColumns = OptionsCustomization.AllowColumnResizing;
            grid.AllowUserToOrderColumns = OptionsCustomization.AllowColumnMoving;
            grid.AutoSizeColumnsMode = OptionsView.ColumnAutoWidth ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
            foreach (var column in Columns.Where(c => c.GridColumnOf != null))
                column.Apply(OptionsCustomization.AllowSort);
        }

        private void RaiseFocusChanged()
        {
            var handle = FocusedRowHandle;
            // The DataGridView drops its current cell for a moment while it (re)binds; the focus stays.
            if (suspended > 0 || (handle == GridControl.InvalidRowHandle && RowCount > 0))
                return;
            var row = GetRow(handle);
            if (handle != lastHandle)
            {
                lastHandle = handle;
                FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(handle));
            }
            if (!ReferenceEquals(row, lastRow))
            {
                lastRow = row;
                FocusedRowObjectChanged?.Invoke(this, new FocusedRowObjectChangedEventArgs(handle, row));
            }
        }

        private void Grid_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0 || !(grid.Columns[e.ColumnIndex].Tag is GridColumn column) || column.GridColumnOf is DataGridViewCheckBoxColumn || column.GridColumnOf is DataGridViewImageColumn)
                return;
            if (column.IsNested && IsDataRow(e.RowIndex))
                e.Value = column.FieldName.Split('.').Aggregate(grid.Rows[e.RowIndex].DataBoundItem,
                    (item, name) => item == null ? null : TypeDescriptor.GetProperties(item).Find(name, true)?.GetValue(item));
            var text = column.DisplayFormat.Format(e.Value);
            if (CustomColumnDisplayText != null && IsDataRow(e.RowIndex))
            {
                var args = new CustomColumnDisplayTextEventArgs(column, e.Value, text);
                CustomColumnDisplayText(this, args);
                text = args.DisplayText;
            }
            e.Value = text;
            e.FormattingApplied = true;
        }

        private void Grid_CellPainting(object sender, DataGridViewCellPaintingEventArgs e)
        {
            if (CustomDrawCell == null || !IsDataRow(e.RowIndex) || e.ColumnIndex < 0 || !(grid.Columns[e.ColumnIndex].Tag is GridColumn column))
                return;
            var text = Convert.ToString(e.FormattedValue);
            var args = new RowCellCustomDrawEventArgs(new GraphicsCache(e.Graphics), e.CellBounds, e.RowIndex, column, text);
            CustomDrawCell(this, args);
            if (args.Handled)
            {
                e.Handled = true;
            }
            else if (args.DisplayText != text)
            {
                // The changed text is drawn left-aligned and vertically centred in the cell
                // style's font and colours, whatever alignment the column has; DevExpress draws it
                // with the cell's appearance, alignment included.
                e.Paint(e.ClipBounds, DataGridViewPaintParts.All & ~DataGridViewPaintParts.ContentForeground);
                var selected = (e.State & DataGridViewElementStates.Selected) != 0;
                TextRenderer.DrawText(e.Graphics, args.DisplayText, e.CellStyle.Font, e.CellBounds,
                    selected ? e.CellStyle.SelectionForeColor : e.CellStyle.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
                e.Handled = true;
            }
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    /// <summary>Where a point of a grid view lies.</summary>
    public class GridHitInfo
    {
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        /// <summary>
        /// AllowFocus is not applied to the DataGridView column, so its cells can still take the
        /// focus; DevExpress skips a column whose AllowFocus is false when the focused cell moves.
        /// </summary>
        public bool AllowFocus { get; set; } = true;
        public bool ReadOnly { get; set; }
    }

    public class OptionsColumnFilter
    {
        public bool AllowAutoFilter { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
    }

    /// <summary>One column of a GridView; it sets up the DataGridView column that shows it.</summary>
    public class GridColumn : Component
    {
        private string caption = "";
        private bool visible = true;
        private int visibleIndex = -1;
        private int width = 75;

        internal DataGridViewColumn GridColumnOf;

        public string Name { get; set; } = "";
        public string FieldName { get; set; } = "";
        internal bool IsNested => FieldName?.Contains('.') == true;
        public RepositoryItem ColumnEdit { get; set; }
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public OptionsColumnFilter OptionsFilter { get; } = new OptionsColumnFilter();
        /// <summary>
        /// SortMode and UnboundType are only kept here. In DevExpress, SortMode picks value,
        /// display-text or custom sorting, and UnboundType makes a column whose values come from an
        /// event.
        /// </summary>
        public ColumnSortMode SortMode { get; set; }
        public UnboundColumnType UnboundType { get; set; }
        public int MinWidth { get; set; } = 20;
        public int MaxWidth { get; set; }

        public string Caption
        {
            get => caption;
            set { caption = value; Apply(null); }
        }

        public bool Visible
        {
            get => visible;
            set { visible = value; Apply(null); }
        }

        /// <summary>
        /// VisibleIndex and Width are internal here but public on DevExpress columns. A hidden
        /// column reports its stored index rather than -1, and setting -1 does not hide it. In
        /// DevExpress, VisibleIndex -1 means hidden, and setting it hides the column.
        /// </summary>
        internal int VisibleIndex
        {
            get => GridColumnOf != null && visible ? GridColumnOf.DisplayIndex : visibleIndex;
            set { visibleIndex = value; Apply(null); }
        }

        internal int Width
        {
            get => GridColumnOf?.Width ?? width;
            set { width = value; Apply(null); }
        }

        /// <summary>Hands the settings on to the DataGridView column (allowSort: the view's setting, or null to keep it).</summary>
        internal void Apply(bool? allowSort)
        {
            var column = GridColumnOf;
            if (column == null)
                return;
            column.Name = Name;
            column.HeaderText = string.IsNullOrEmpty(caption) ? FieldName : caption;
            column.Visible = visible;
            if (visibleIndex >= 0 && column.DataGridView != null)
                column.DisplayIndex = Math.Min(visibleIndex, column.DataGridView.Columns.Count - 1);
            column.MinimumWidth = Math.Max(2, MinWidth);
            column.Width = Math.Max(column.MinimumWidth, MaxWidth > 0 ? Math.Min(width, MaxWidth) : width);
            if (MaxWidth > 0 && MaxWidth == MinWidth)
                column.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
            column.ReadOnly = OptionsColumn.ReadOnly || !OptionsColumn.AllowEdit || column.DataGridView?.ReadOnly == true;
            if (allowSort.HasValue)
                column.SortMode = allowSort.Value ? DataGridViewColumnSortMode.Automatic : DataGridViewColumnSortMode.NotSortable;
        }
    }

    public class GridColumnCollection : Collection<GridColumn>
    {
        public void AddRange(GridColumn[] columns)
        {
            foreach (var column in columns)
                Add(column);
        }
    }

    public class GridColumnSortInfo
    {
        public GridColumnSortInfo(GridColumn column, ColumnSortOrder sortOrder)
        {
            Column = column;
            SortOrder = sortOrder;
        }

        public GridColumn Column { get; }
        public ColumnSortOrder SortOrder { get; }
    }

    public class GridColumnSortInfoCollection : Collection<GridColumnSortInfo>
    {
        public void AddRange(GridColumnSortInfo[] sortInfos)
        {
            foreach (var info in sortInfos)
                Add(info);
        }
    }
}
