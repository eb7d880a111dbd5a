// Stands in for DevExpress (DevExpress.XtraGrid.Views.*): the views of a GridControl. A view holds the rows of the
// grid's data source (row handle = position in the list), returns and sets their values, and shows them in the
// grid's DataGridView with its visible columns, formats, footer summaries and events.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid.Views.Base
{
    /// <summary>
    /// ColumnView keeps the bound IList, a focus index, an explicit selection set and a per-row
    /// dictionary for fields the rows lack. Every change to columns, sorting, filter or data ends
    /// in Reshow, which rebuilds the table's columns from OrderedColumns and rebinds the list.
    /// Reshow does nothing while an update is open or when the view is not the grid's MainView.
    /// Hook turns the table's events back into view events and into the virtual hooks that GridView
    /// overrides, and the building flag keeps events that Reshow itself triggers from being
    /// reported.
    /// </summary>
    public enum ShowButtonModeEnum { Default, ShowAlways, ShowForFocusedRow, ShowForFocusedCell, ShowOnlyInEditor }
    public enum ScrollVisibility { Auto, Always, Never }
    public enum ShowFilterPanelMode { Default, ShowAlways, Never }
    public enum GridAnimationType { Default, AnimateAllContent, AnimateFocusedItem, NeverAnimate }

    public delegate void CustomColumnDisplayTextEventHandler(object sender, CustomColumnDisplayTextEventArgs e);
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);
    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);
    public delegate void RowObjectEventHandler(object sender, RowObjectEventArgs e);
    public delegate void RowCellCustomDrawEventHandler(object sender, RowCellCustomDrawEventArgs e);

    public class CustomColumnDisplayTextEventArgs : EventArgs
    {
        public CustomColumnDisplayTextEventArgs(GridColumn column, object value, string displayText, int listSourceRowIndex)
        {
            Column = column; Value = value; DisplayText = displayText; ListSourceRowIndex = listSourceRowIndex;
        }
        public GridColumn Column { get; }
        public object Value { get; }
        public string DisplayText { get; set; }
        public int ListSourceRowIndex { get; }
    }

    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value) { RowHandle = rowHandle; Column = column; Value = value; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object Value { get; }
    }

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }

    public class RowObjectEventArgs : EventArgs
    {
        public RowObjectEventArgs(int rowHandle, object row) { RowHandle = rowHandle; Row = row; }
        public int RowHandle { get; }
        public object Row { get; }
    }

    public class RowCellCustomDrawEventArgs : EventArgs
    {
        public RowCellCustomDrawEventArgs(int rowHandle, GridColumn column, object cellValue, string displayText, AppearanceObject appearance, Rectangle bounds, Graphics graphics)
        {
            RowHandle = rowHandle; Column = column; CellValue = cellValue; DisplayText = displayText; Appearance = appearance; Bounds = bounds; Graphics = graphics;
        }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object CellValue { get; }
        public string DisplayText { get; set; }
        public AppearanceObject Appearance { get; }
        public Rectangle Bounds { get; }
        public Graphics Graphics { get; }
        public bool Handled { get; set; }
    }

    public class ViewFilter
    {
        readonly ColumnView view;
        internal ViewFilter(ColumnView view) { this.view = view; }
        public void Clear() { view.ActiveFilterString = ""; }
    }

    public class ColumnViewOptionsBehavior
    {
        public bool Editable { get; set; } = true;
        public bool ReadOnly { get; set; }
        public DefaultBoolean AllowAddRows { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowDeleteRows { get; set; } = DefaultBoolean.Default;
        public EditorShowMode EditorShowMode { get; set; }
        public DevExpress.XtraGrid.Views.Grid.GridEditingMode EditingMode { get; set; }
    }

    public class ColumnViewOptionsView
    {
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowFooter { get; set; }
        public bool ShowColumnHeaders { get; set; } = true;
        public bool ShowIndicator { get; set; } = true;
        public bool ColumnAutoWidth { get; set; } = true;
        public bool EnableAppearanceEvenRow { get; set; }
        public bool EnableAppearanceOddRow { get; set; }
        public bool ShowViewCaption { get; set; }
        public DefaultBoolean ShowHorizontalLines { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean ShowVerticalLines { get; set; } = DefaultBoolean.Default;
        public bool AllowCellMerge { get; set; }
        public bool RowAutoHeight { get; set; }
        public bool ShowPreview { get; set; }
        public bool ShowPreviewRowLines { get; set; }
        public ShowButtonModeEnum ShowButtonMode { get; set; }
        public ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode GroupFooterShowMode { get; set; }
        public GridAnimationType AnimationType { get; set; }
    }

    public class ColumnViewOptionsSelection
    {
        public bool MultiSelect { get; set; }
        public DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode MultiSelectMode { get; set; }
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool EnableAppearanceFocusedRow { get; set; } = true;
        public bool EnableAppearanceHideSelection { get; set; } = true;
        public bool UseIndicatorForSelection { get; set; } = true;
        public DefaultBoolean ShowCheckBoxSelectorInColumnHeader { get; set; }
        public DefaultBoolean ShowCheckBoxSelectorInGroupRow { get; set; }
        public DefaultBoolean ShowCheckBoxSelectorInPrintExport { get; set; }
    }

    public class ColumnViewOptionsCustomization
    {
        public bool AllowFilter { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool AllowRowSizing { get; set; }
    }

    public class ColumnViewOptionsFilter
    {
        public bool AllowColumnMRUFilterList { get; set; } = true;
        public bool AllowFilterEditor { get; set; } = true;
        public bool AllowFilterIncrementalSearch { get; set; } = true;
        public bool AllowMRUFilterList { get; set; } = true;
        public bool AllowMultiSelectInCheckedFilterPopup { get; set; } = true;
        public DevExpress.XtraEditors.FilterEditorViewMode DefaultFilterEditorView { get; set; }
        public bool ShowAllTableValuesInCheckedFilterPopup { get; set; } = true;
    }

    /// <summary>Any view of a grid.</summary>
    public abstract class BaseView : Component, ISupportInitialize
    {
        GridControl grid;
        public string Name { get; set; }
        public object Tag { get; set; }
        public virtual GridControl GridControl
        {
            get { return grid; }
            set { grid = value; OnGridChanged(); }
        }
        internal virtual void OnGridChanged() { }
        public void BeginInit() { BeginUpdate(); }
        public void EndInit() { EndUpdate(); }
        public virtual void BeginUpdate() { }
        public virtual void EndUpdate() { }
        public void Invalidate() { GridControl?.Invalidate(); }

        public event EventHandler Click;
        public event EventHandler DoubleClick;
        public event MouseEventHandler MouseDown;
        public event MouseEventHandler MouseUp;
        public event MouseEventHandler MouseMove;

        internal void RaiseClick(EventArgs e) { Click?.Invoke(this, e); }
        internal void RaiseDoubleClick(EventArgs e) { DoubleClick?.Invoke(this, e); }
        internal void RaiseMouseDown(MouseEventArgs e) { MouseDown?.Invoke(this, e); }
        internal void RaiseMouseUp(MouseEventArgs e) { MouseUp?.Invoke(this, e); }
        internal void RaiseMouseMove(MouseEventArgs e) { MouseMove?.Invoke(this, e); }

        public void ExportToXlsx(string filePath) { GridControl?.ExportToXlsx(filePath); }
        /// <summary>
        /// The export options are ignored in this stub and the plain export runs, unlike
        /// DevExpress, which applies them; the Xls overload below does the same.
        /// </summary>
        public void ExportToXlsx(string filePath, DevExpress.XtraPrinting.XlsxExportOptions options) { GridControl?.ExportToXlsx(filePath); }
        public void ExportToXls(string filePath) { GridControl?.ExportToXls(filePath); }
        public void ExportToXls(string filePath, DevExpress.XtraPrinting.XlsExportOptions options) { GridControl?.ExportToXls(filePath); }
    }

    /// <summary>A view with columns bound to the grid's data source.</summary>
    public class ColumnView : BaseView
    {
        public const int InvalidRowHandle = -2147483648;
        IList list;
        int focused = InvalidRowHandle;
        int updates;
        bool building;
        readonly Dictionary<object, Dictionary<string, object>> unbound = new Dictionary<object, Dictionary<string, object>>();
        readonly HashSet<int> selected = new HashSet<int>();
        string filter = "";

        public ColumnView()
        {
            Columns = new GridColumnCollection(this);
            ActiveFilter = new ViewFilter(this);
        }

        public GridColumnCollection Columns { get; }
        public ColumnViewOptionsBehavior OptionsBehavior { get; } = new ColumnViewOptionsBehavior();
        public ColumnViewOptionsSelection OptionsSelection { get; } = new ColumnViewOptionsSelection();
        public ColumnViewOptionsCustomization OptionsCustomization { get; } = new ColumnViewOptionsCustomization();
        public ColumnViewOptionsFilter OptionsFilter { get; } = new ColumnViewOptionsFilter();
        public ViewFilter ActiveFilter { get; }
        public bool ActiveFilterEnabled { get; set; } = true;
        string viewCaption;
        public string ViewCaption { get { return viewCaption; } set { viewCaption = value; Reshow(); } }
        internal virtual string ShownCaption { get { return viewCaption; } }
        public string ActiveFilterString
        {
            get { return filter; }
            // The string is applied only as a DataView.RowFilter, whose syntax is not DevExpress
            // criteria syntax. A filter that DataView rejects is dropped silently, lists that are
            // not DataViews are not filtered at all, and ActiveFilterEnabled is never consulted,
            // unlike DevExpress, which filters any bound source.
            set { filter = value ?? ""; if (list is DataView dv) { try { dv.RowFilter = filter; } catch (Exception) { } } Reshow(); }
        }

        public event CustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public event CellValueChangedEventHandler CellValueChanged;
        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event RowObjectEventHandler RowUpdated;

        internal override void OnGridChanged() { if (GridControl != null) Hook(GridControl.Table); }

        // ---- data ----
        internal IList List { get { return list; } }

        internal void Bind(IList source)
        {
            list = source;
            unbound.Clear();
            selected.Clear();
            if (Columns.Count == 0 && source != null) PopulateFrom(source, false);
            focused = RowCount > 0 ? 0 : InvalidRowHandle;
            Reshow();
        }

        public int RowCount { get { return list == null ? 0 : list.Count; } }
        public int SelectedRowsCount { get { return GetSelectedRows().Length; } }

        public bool IsValidRowHandle(int rowHandle) { return rowHandle >= 0 && rowHandle < RowCount; }

        public object GetRow(int rowHandle) { return IsValidRowHandle(rowHandle) ? list[rowHandle] : null; }
        public DataRow GetDataRow(int rowHandle) { return (GetRow(rowHandle) as DataRowView)?.Row; }

        public object GetRowCellValue(int rowHandle, string fieldName) { return ValueOf(GetRow(rowHandle), fieldName); }
        public object GetRowCellValue(int rowHandle, GridColumn column) { return column == null ? null : GetRowCellValue(rowHandle, column.FieldName); }

        public void SetRowCellValue(int rowHandle, string fieldName, object value)
        {
            var row = GetRow(rowHandle);
            if (row == null) return;
            SetValueOf(row, fieldName, value);
            if (GridControl != null && rowHandle < GridControl.Table.Rows.Count) GridControl.Table.InvalidateRow(rowHandle);
            if (GridControl != null && GridControl.MainView == this) ShowFooter(GridControl);
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(rowHandle, Columns.ColumnByFieldName(fieldName), value));
        }
        public void SetRowCellValue(int rowHandle, GridColumn column, object value) { if (column != null) SetRowCellValue(rowHandle, column.FieldName, value); }
        public void SetFocusedRowCellValue(string fieldName, object value) { SetRowCellValue(FocusedRowHandle, fieldName, value); }
        public void SetFocusedRowCellValue(GridColumn column, object value) { SetRowCellValue(FocusedRowHandle, column, value); }

        public string GetRowCellDisplayText(int rowHandle, string fieldName)
        {
            var col = Columns.ColumnByFieldName(fieldName);
            return col != null ? GetRowCellDisplayText(rowHandle, col) : Convert.ToString(GetRowCellValue(rowHandle, fieldName));
        }
        public string GetRowCellDisplayText(int rowHandle, GridColumn column)
        {
            if (column == null) return "";
            return DisplayText(rowHandle, column, GetRowCellValue(rowHandle, column));
        }

        internal string DisplayText(int rowHandle, GridColumn column, object value)
        {
            string text = column.DisplayFormat.FormatType != FormatType.None || !string.IsNullOrEmpty(column.DisplayFormat.FormatString)
                ? FormatValue(column.DisplayFormat.FormatString, value)
                : column.ColumnEdit != null ? column.ColumnEdit.GetDisplayText(value) : Convert.ToString(value is DBNull ? null : value, CultureInfo.CurrentCulture);
            if (CustomColumnDisplayText != null)
            {
                var e = new CustomColumnDisplayTextEventArgs(column, value, text, rowHandle);
                CustomColumnDisplayText(this, e);
                text = e.DisplayText;
            }
            return text ?? "";
        }

        internal static string FormatValue(string format, object value)
        {
            if (value == null || value is DBNull) return "";
            if (string.IsNullOrEmpty(format)) return Convert.ToString(value, CultureInfo.CurrentCulture);
            try
            {
                if (format.Contains("{")) return string.Format(CultureInfo.CurrentCulture, format, value);
                return value is IFormattable f ? f.ToString(format, CultureInfo.CurrentCulture) : value.ToString();
            }
            catch (FormatException) { return Convert.ToString(value, CultureInfo.CurrentCulture); }
        }

        internal object ValueOf(object row, string fieldName)
        {
            if (row == null || string.IsNullOrEmpty(fieldName)) return null;
            if (row is DataRowView drv)
            {
                if (drv.Row.Table.Columns.Contains(fieldName)) return drv.Row.RowState == DataRowState.Detached ? drv[fieldName] : drv.Row[fieldName];
            }
            else
            {
                var p = TypeDescriptor.GetProperties(row).Find(fieldName, true);
                if (p != null) return p.GetValue(row);
            }
            // A field the row lacks is read from the view's own dictionary, which only
            // SetRowCellValue fills and Bind clears. DevExpress instead computes unbound columns
            // from their expression or from the CustomUnboundColumnData event.
            return unbound.TryGetValue(row, out var d) && d.TryGetValue(fieldName, out var v) ? v : null;
        }

        void SetValueOf(object row, string fieldName, object value)
        {
            if (row is DataRowView drv && drv.Row.Table.Columns.Contains(fieldName))
            {
                drv.Row[fieldName] = value ?? DBNull.Value;
                return;
            }
            var p = row is DataRowView ? null : TypeDescriptor.GetProperties(row).Find(fieldName, true);
            if (p != null && !p.IsReadOnly) { p.SetValue(row, value); return; }
            if (!unbound.TryGetValue(row, out var d)) unbound[row] = d = new Dictionary<string, object>();
            d[fieldName] = value;
        }

        // ---- columns ----
        public void PopulateColumns() { if (list != null) PopulateFrom(list, true); }
        /// <summary>Columns for the records of a data source (DataTable, IListSource, IList); an object that is none of these
        /// (the parts pass their GridControl after populating from a table) makes no columns and leaves the columns as they are.</summary>
        public void PopulateColumns(object dataSource)
        {
            IList l = dataSource is DataTable dt ? dt.DefaultView
                : dataSource is DataSet ds && ds.Tables.Count > 0 ? ds.Tables[0].DefaultView
                : dataSource is IListSource ls ? ls.GetList()
                : dataSource as IList;
            if (l != null) PopulateFrom(l, true);
        }

        void PopulateFrom(IList source, bool clear)
        {
            building = true;
            try
            {
                if (clear) Columns.Clear();
                int i = 0;
                foreach (PropertyDescriptor p in ListBindingHelper.GetListItemProperties(source))
                {
                    if (Columns.ColumnByFieldName(p.Name) != null) continue;
                    var c = new GridColumn { FieldName = p.Name, Name = "col" + p.Name };
                    Columns.Add(c);
                    c.VisibleIndex = i++;
                }
            }
            finally { building = false; }
            Reshow();
        }

        internal void ColumnsChanged() { if (!building) Reshow(); }

        public GridColumn FocusedColumn
        {
            get
            {
                var t = GridControl?.Table;
                if (t?.CurrentCell != null) return t.Columns[t.CurrentCell.ColumnIndex].Tag as GridColumn;
                return VisibleColumns.FirstOrDefault();
            }
            // Setting FocusedColumn does nothing in this stub, unlike DevExpress, where it moves
            // focus to that column.
            set { }
        }

        internal IEnumerable<GridColumn> VisibleColumns { get { return OrderedColumns(); } }
        internal virtual IEnumerable<GridColumn> OrderedColumns() { return Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex); }
        internal virtual string HeaderOf(GridColumn c) { return c.OptionsColumn.ShowCaption ? c.Caption : ""; }

        public void BestFitColumns() { GridControl?.Table.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells); }
        /// <summary>
        /// The fast flag and BestFitMaxRowCount are ignored and every cell is measured, whereas
        /// DevExpress limits best fit to BestFitMaxRowCount rows when that is set.
        /// </summary>
        public void BestFitColumns(bool fast) { BestFitColumns(); }
        public int BestFitMaxRowCount { get; set; } = -1;
        internal void BestFitColumn(GridColumn c)
        {
            var t = GridControl?.Table;
            if (t == null) return;
            foreach (DataGridViewColumn dc in t.Columns) if (dc.Tag == c) t.AutoResizeColumn(dc.Index, DataGridViewAutoSizeColumnMode.AllCells);
        }

        // ---- focus and selection ----
        public int FocusedRowHandle
        {
            get
            {
                var t = GridControl?.Table;
                if (t != null && t.CurrentCell != null && t.CurrentCell.RowIndex < RowCount) focused = t.CurrentCell.RowIndex;
                return IsValidRowHandle(focused) ? focused : InvalidRowHandle;
            }
            set
            {
                int prev = focused;
                focused = value;
                var t = GridControl?.Table;
                if (t != null && value >= 0 && value < t.Rows.Count && t.Columns.Count > 0)
                {
                    try { t.CurrentCell = t.Rows[value].Cells[t.CurrentCell?.ColumnIndex ?? FirstShownColumn(t)]; } catch (InvalidOperationException) { }
                }
                if (prev != value) FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, value));
            }
        }

        static int FirstShownColumn(DataGridView t)
        {
            foreach (DataGridViewColumn c in t.Columns) if (c.Visible) return c.Index;
            return 0;
        }

        public int[] GetSelectedRows()
        {
            var t = GridControl?.Table;
            var rows = new SortedSet<int>(selected);
            if (t != null)
            {
                foreach (DataGridViewRow r in t.SelectedRows) if (r.Index < RowCount) rows.Add(r.Index);
                foreach (DataGridViewCell c in t.SelectedCells) if (c.RowIndex < RowCount) rows.Add(c.RowIndex);
            }
            if (rows.Count == 0 && IsValidRowHandle(FocusedRowHandle)) rows.Add(FocusedRowHandle);
            return rows.ToArray();
        }

        public void SelectRow(int rowHandle)
        {
            if (!IsValidRowHandle(rowHandle)) return;
            selected.Add(rowHandle);
            var t = GridControl?.Table;
            if (t != null && rowHandle < t.Rows.Count) t.Rows[rowHandle].Selected = true;
        }
        public void SelectRows(int startRowHandle, int endRowHandle)
        {
            for (int i = Math.Min(startRowHandle, endRowHandle); i <= Math.Max(startRowHandle, endRowHandle); i++) SelectRow(i);
        }
        public void UnselectRow(int rowHandle)
        {
            selected.Remove(rowHandle);
            var t = GridControl?.Table;
            if (t != null && rowHandle >= 0 && rowHandle < t.Rows.Count) t.Rows[rowHandle].Selected = false;
        }
        public void ClearSelection() { selected.Clear(); GridControl?.Table.ClearSelection(); }

        // ---- editing and refresh ----
        public bool PostEditor() { GridControl?.Table.EndEdit(); return true; }
        public void CancelUpdateCurrentRow() { GridControl?.Table.CancelEdit(); }
        public void DeleteRow(int rowHandle)
        {
            if (GetRow(rowHandle) is DataRowView drv) drv.Row.Delete();
            else if (IsValidRowHandle(rowHandle) && !list.IsFixedSize) list.RemoveAt(rowHandle);
            Reshow();
        }
        public void RefreshData() { GridControl?.RefreshDataSource(); }
        public override void BeginUpdate() { updates++; }
        public override void EndUpdate() { if (updates > 0) updates--; Reshow(); }
        public void BeginSort() { BeginUpdate(); }
        public void EndSort() { EndUpdate(); }
        public void ClearSorting()
        {
            building = true;
            try { foreach (var c in Columns) c.SortOrder = ColumnSortOrder.None; }
            finally { building = false; }
            if (list is DataView dv) dv.Sort = "";
            Reshow();
        }

        // ---- showing ----
        internal void Reshow()
        {
            var g = GridControl;
            if (g == null || updates > 0 || g.MainView != this) return;
            var t = g.Table;
            building = true;
            try
            {
                ApplySort();
                t.DataSource = null;
                t.Columns.Clear();
                var shownColumns = OrderedColumns().ToList();
                foreach (var c in shownColumns)
                {
                    bool isBool = FieldType(c.FieldName) == typeof(bool);
                    DataGridViewColumn dc = isBool ? (DataGridViewColumn)new DataGridViewCheckBoxColumn() : new DataGridViewTextBoxColumn();
                    dc.Name = c.Name ?? c.FieldName;
                    dc.HeaderText = HeaderOf(c);
                    dc.Width = Math.Max(c.Width, 20);
                    // widths share the table when columns fit it (the table allows a fill weight total of 65535)
                    dc.FillWeight = Math.Max(1f, Math.Min(c.Width, 60000f / Math.Max(1, shownColumns.Count)));
                    dc.Tag = c;
                    dc.ToolTipText = c.ToolTip;
                    dc.DataPropertyName = HasField(c.FieldName) ? c.FieldName : "";
                    dc.ReadOnly = !OptionsBehavior.Editable || OptionsBehavior.ReadOnly || !c.OptionsColumn.AllowEdit || c.OptionsColumn.ReadOnly;
                    dc.Frozen = c.Fixed == FixedStyle.Left;
                    // a fixed column keeps its width (Mono's table refuses Fill while a frozen column fills)
                    if (dc.Frozen) dc.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
                    dc.SortMode = HeaderSorts ? DataGridViewColumnSortMode.Automatic : DataGridViewColumnSortMode.Programmatic;
                    var a = c.AppearanceCell.TextOptions.HAlignment;
                    if (a == HorzAlignment.Center) dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
                    else if (a == HorzAlignment.Far) dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
                    if (c.AppearanceHeader.Options.UseBackColor) dc.HeaderCell.Style.BackColor = c.AppearanceHeader.BackColor;
                    t.Columns.Add(dc);
                }
                t.ColumnHeadersVisible = ShowHeaders;
                t.MultiSelect = OptionsSelection.MultiSelect;
                t.AutoSizeColumnsMode = AutoWidth ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
                t.ReadOnly = !OptionsBehavior.Editable || OptionsBehavior.ReadOnly;
                if (list != null) t.DataSource = list;
                g.Caption.Text = ShownCaption ?? "";
                g.Caption.Visible = ShowCaption && !string.IsNullOrEmpty(ShownCaption);
                ShowFooter(g);
            }
            finally { building = false; }
        }

        internal virtual bool ShowHeaders { get { return true; } }
        /// <summary>A click on a column header sorts by it (a banded view's header is its band's: the code sorts).</summary>
        internal virtual bool HeaderSorts { get { return true; } }
        internal virtual bool AutoWidth { get { return false; } }
        internal virtual bool ShowCaption { get { return false; } }
        internal virtual bool FooterShown { get { return false; } }

        void ApplySort()
        {
            var sorted = Columns.Where(c => c.SortOrder != ColumnSortOrder.None && HasField(c.FieldName)).OrderBy(c => c.SortIndex).ToList();
            if (list is DataView dv && sorted.Count > 0)
                dv.Sort = string.Join(",", sorted.Select(c => "[" + c.FieldName + "]" + (c.SortOrder == ColumnSortOrder.Descending ? " DESC" : "")));
        }

        bool HasField(string fieldName)
        {
            if (list is DataView dv) return dv.Table.Columns.Contains(fieldName);
            return list != null && ListBindingHelper.GetListItemProperties(list).Find(fieldName, true) != null;
        }

        Type FieldType(string fieldName)
        {
            if (list is DataView dv) return dv.Table.Columns.Contains(fieldName) ? dv.Table.Columns[fieldName].DataType : null;
            return list == null ? null : ListBindingHelper.GetListItemProperties(list).Find(fieldName, true)?.PropertyType;
        }

        /// <summary>The footer line: each column summary over all rows.</summary>
        internal void ShowFooter(GridControl g)
        {
            var parts = new List<string>();
            foreach (var c in Columns)
                foreach (var s in c.Summary)
                {
                    if (s.SummaryType == SummaryItemType.None) continue;
                    if (string.IsNullOrEmpty(s.FieldName)) s.FieldName = c.FieldName;
                    if (s.SummaryType == SummaryItemType.Custom) s.SummaryValue = null;
                    else s.SummaryValue = Summarize(s.SummaryType, s.FieldName);
                    if (s.SummaryType == SummaryItemType.Custom && this is GridView gv) gv.RaiseCustomSummary(s);
                    string text;
                    try { text = string.Format(CultureInfo.CurrentCulture, string.IsNullOrEmpty(s.DisplayFormat) ? "{0}" : s.DisplayFormat, s.SummaryValue); }
                    catch (FormatException) { text = Convert.ToString(s.SummaryValue, CultureInfo.CurrentCulture); }
                    parts.Add(c.Caption + ": " + text);
                }
            // The footer is one text line of caption and value pairs, for example "Amount: 1500
            // Qty: 12", rather than a summary cell under each column as DevExpress draws it.
            g.Footer.Text = string.Join("    ", parts);
            g.Footer.Visible = FooterShown && parts.Count > 0;
        }

        internal object Summarize(SummaryItemType type, string fieldName)
        {
            var values = new List<object>();
            for (int i = 0; i < RowCount; i++) values.Add(GetRowCellValue(i, fieldName));
            var nums = values.Where(v => v != null && !(v is DBNull)).ToList();
            switch (type)
            {
                case SummaryItemType.Count: return nums.Count;
                case SummaryItemType.Sum: return nums.Sum(v => ToDecimal(v));
                case SummaryItemType.Average: return nums.Count == 0 ? (object)null : nums.Average(v => ToDecimal(v));
                case SummaryItemType.Min: return nums.Count == 0 ? null : nums.Min();
                case SummaryItemType.Max: return nums.Count == 0 ? null : nums.Max();
                default: return null;
            }
        }

        static decimal ToDecimal(object v)
        {
            try { return Convert.ToDecimal(v, CultureInfo.CurrentCulture); } catch (Exception) { return 0m; }
        }

        /// <summary>The rows as shown: visible column captions and display texts.</summary>
        internal DataTable ShownTable()
        {
            var dt = new DataTable("Grid");
            var cols = OrderedColumns().ToList();
            var names = new HashSet<string>();
            foreach (var c in cols)
            {
                string h = HeaderOf(c);
                if (string.IsNullOrEmpty(h)) h = c.FieldName;
                string n = h; int k = 1;
                while (!names.Add(n)) n = h + " (" + (++k) + ")";
                dt.Columns.Add(n, ExportType(c));
            }
            for (int r = 0; r < RowCount; r++)
            {
                var row = dt.NewRow();
                for (int i = 0; i < cols.Count; i++)
                {
                    var c = cols[i];
                    object v = GetRowCellValue(r, c);
                    bool plain = CustomColumnDisplayText == null && c.DisplayFormat.FormatType != FormatType.Custom && v != null && !(v is DBNull) && dt.Columns[i].DataType != typeof(string);
                    row[i] = plain ? v : (object)DisplayText(r, c, v);
                }
                dt.Rows.Add(row);
            }
            return dt;
        }

        Type ExportType(GridColumn c)
        {
            var t = FieldType(c.FieldName);
            if (t == null || CustomColumnDisplayText != null || c.DisplayFormat.FormatType == FormatType.Custom) return typeof(string);
            return t;
        }

        // ---- events from the hosted table ----
        DataGridView hooked;
        void Hook(DataGridView t)
        {
            if (hooked == t) return;
            hooked = t;
            t.CellFormatting += (s, e) =>
            {
                if (GridControl?.MainView != this || e.RowIndex < 0 || e.ColumnIndex < 0) return;
                var c = t.Columns[e.ColumnIndex].Tag as GridColumn;
                if (c == null) return;
                object v = GetRowCellValue(e.RowIndex, c);
                if (!(t.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn))
                {
                    e.Value = DisplayText(e.RowIndex, c, v);
                    e.FormattingApplied = true;
                }
                OnCellStyle(e.RowIndex, c, e.CellStyle);
            };
            t.CellClick += (s, e) => { if (GridControl?.MainView == this && e.RowIndex >= 0) OnCellClick(e.RowIndex, t.Columns[e.ColumnIndex >= 0 ? e.ColumnIndex : 0].Tag as GridColumn, 1); };
            t.CellDoubleClick += (s, e) => { if (GridControl?.MainView == this && e.RowIndex >= 0) OnCellClick(e.RowIndex, e.ColumnIndex >= 0 ? t.Columns[e.ColumnIndex].Tag as GridColumn : null, 2); };
            t.CurrentCellChanged += (s, e) =>
            {
                if (GridControl?.MainView != this || building || t.CurrentCell == null) return;
                int prev = focused, now = t.CurrentCell.RowIndex;
                if (prev != now) { focused = now; FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, now)); }
            };
            t.CellValueChanged += (s, e) =>
            {
                if (GridControl?.MainView != this || building || e.RowIndex < 0 || e.ColumnIndex < 0) return;
                var c = t.Columns[e.ColumnIndex].Tag as GridColumn;
                ShowFooter(GridControl);
                CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(e.RowIndex, c, GetRowCellValue(e.RowIndex, c)));
            };
            t.CurrentCellDirtyStateChanged += (s, e) => { if (t.CurrentCell is DataGridViewCheckBoxCell) t.CommitEdit(DataGridViewDataErrorContexts.Commit); };
            // RowUpdated fires whenever the table validates a row, which happens on leaving any
            // row, even an unchanged one. DevExpress raises it only after a modified row has been
            // posted.
            t.RowValidated += (s, e) => { if (GridControl?.MainView == this && !building && e.RowIndex >= 0 && e.RowIndex < RowCount) RowUpdated?.Invoke(this, new RowObjectEventArgs(e.RowIndex, GetRow(e.RowIndex))); };
            t.DataError += (s, e) => { e.ThrowException = false; };
            // a check-box selection starts empty (the table would select its first row)
            t.DataBindingComplete += (s, e) => { if (GridControl?.MainView == this && OptionsSelection.MultiSelect && OptionsSelection.MultiSelectMode == GridMultiSelectMode.CheckBoxRowSelect) t.ClearSelection(); };
            t.Click += (s, e) => { if (GridControl?.MainView == this) RaiseClick(GridControl.ToGrid(e as MouseEventArgs ?? new MouseEventArgs(Control.MouseButtons, 1, t.PointToClient(Control.MousePosition).X, t.PointToClient(Control.MousePosition).Y, 0))); };
            t.DoubleClick += (s, e) => { if (GridControl?.MainView == this) RaiseDoubleClick(e); };
            t.MouseDown += (s, e) => { if (GridControl?.MainView == this) RaiseMouseDown(GridControl.ToGrid(e)); };
            t.MouseUp += (s, e) => { if (GridControl?.MainView == this) RaiseMouseUp(GridControl.ToGrid(e)); };
            t.MouseMove += (s, e) => { if (GridControl?.MainView == this) RaiseMouseMove(GridControl.ToGrid(e)); };
        }

        internal virtual void OnCellClick(int rowHandle, GridColumn column, int clicks) { }
        internal virtual void OnCellStyle(int rowHandle, GridColumn column, DataGridViewCellStyle style) { }
    }
}
