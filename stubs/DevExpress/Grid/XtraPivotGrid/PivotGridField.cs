// Stands in for DevExpress (DevExpress.XtraPivotGrid fields, options, enumerations and event arguments): a pivot
// field names a data column, its area and order, how its values group and how its data values are summarized.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using DevExpress.Data;
using DevExpress.Data.PivotGrid;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraPivotGrid
{
    public enum PivotArea { RowArea, ColumnArea, FilterArea, DataArea }
    public enum PivotDataArea { None, ColumnArea, RowArea }
    [Flags] public enum PivotGridAllowedAreas { None = 0, RowArea = 1, ColumnArea = 2, FilterArea = 4, DataArea = 8, All = 15 }
    public enum PivotGroupInterval { Default, Date, DateDay, DateDayOfWeek, DateDayOfYear, DateWeekOfMonth, DateWeekOfYear, DateMonth, DateQuarter, DateYear, YearAge, MonthAge, WeekAge, DayAge, Alphabetical, Numeric, Hour, Custom }
    public enum PivotSortOrder { Ascending, Descending }
    public enum PivotSortMode { Default, Value, DisplayText, Custom, Key, ID, None }
    public enum PivotSortBySummaryOrder { Default, Ascending, Descending }
    public enum PivotTotalsVisibility { AutomaticTotals, CustomTotals, None }
    public enum PivotRowTotalsLocation { Near, Far, Tree }
    public enum PivotTotalsLocation { Near, Far }
    public enum PivotFilterType { Excluded, Included }
    public enum PivotGridValueType { Value, Total, GrandTotal, CustomTotal }
    public enum DataFieldUnboundExpressionMode { Default, UseSummaryValues }
    /// <summary>How one field's unbound expression is worked out: Default follows the grid's OptionsData setting,
    /// DataSource works it out on each source row and summarizes the results.</summary>
    public enum FieldUnboundExpressionMode { Default, DataSource }
    public enum AllowHideFieldsType { Never, Always, WhenCustomizationFormVisible }
    public enum PivotGridScrolling { Control, CellsArea }
    public enum ExcelFilterNumericValuesTabFilterType { Default, List, Range }
    public enum PivotChartFieldValuesProvideMode { Default, Value, DisplayText }
    public enum PivotGridStyleFormatConditionApplyTo { Cell }

    public class PivotGridFieldOptions
    {
        public bool ShowUnboundExpressionMenu { get; set; }
    }

    public class PivotGridFieldAppearances
    {
        public AppearanceObject Cell { get; } = new AppearanceObject();
        public AppearanceObject CellTotal { get; } = new AppearanceObject();
        public AppearanceObject CellGrandTotal { get; } = new AppearanceObject();
        public AppearanceObject Value { get; } = new AppearanceObject();
    }

    public class PivotGridFieldOptionsFilter
    {
        public ExcelFilterNumericValuesTabFilterType PopupExcelFilterNumericValuesTabFilterType { get; set; }
    }

    public class PivotGridFieldOptionsView
    {
        public void ShowAllTotals() { }
        public void HideAllTotals() { }
    }

    public class PivotGridFieldSortBySummaryInfo
    {
        public PivotGridField Field { get; set; }
        public string FieldName { get; set; }
        public PivotSummaryType SummaryType { get; set; }
    }

    /// <summary>The values a filter-area or other field keeps (Included) or drops (Excluded).</summary>
    public class PivotGridFieldFilterValues
    {
        readonly List<object> list = new List<object>();
        internal PivotGridField Field;
        public PivotFilterType FilterType { get; set; } = PivotFilterType.Excluded;
        public bool ShowBlanks { get; set; } = true;
        public object[] Values { get { return list.ToArray(); } }
        public void SetValues(object[] values, PivotFilterType filterType, bool showBlanks)
        {
            list.Clear(); list.AddRange(values ?? new object[0]); FilterType = filterType; ShowBlanks = showBlanks; Field?.Changed();
        }
        public void Add(object value) { list.Add(value); Field?.Changed(); }
        public void Clear() { list.Clear(); FilterType = PivotFilterType.Excluded; Field?.Changed(); }
        public void Remove(object value) { list.Remove(value); Field?.Changed(); }
        public bool Contains(object value) { return list.Any(v => Equals(v, value) || (v != null && value != null && v.ToString() == value.ToString())); }
        public int Count { get { return list.Count; } }
        internal bool HasFilter { get { return list.Count > 0 || FilterType == PivotFilterType.Included; } }
        internal bool Passes(object value)
        {
            if (!HasFilter) return true;
            bool inList = Contains(value);
            return FilterType == PivotFilterType.Included ? inList : !inList;
        }
    }

    public class PivotGridField : Component
    {
        PivotArea area;
        int areaIndex = -1;
        bool visible = true;
        string fieldName = "", caption;

        public PivotGridField() { FilterValues.Field = this; }
        public PivotGridField(string fieldName, PivotArea area) : this() { this.fieldName = fieldName ?? ""; this.area = area; }

        internal PivotGridControl Owner { get; set; }
        public string Name { get; set; }
        public string FieldName { get { return fieldName; } set { fieldName = value ?? ""; Changed(); } }
        public string Caption { get { return caption ?? ""; } set { caption = value; Changed(); } }
        /// <summary>Moving a field to another area puts it last there.</summary>
        public PivotArea Area
        {
            get { return area; }
            set
            {
                if (area == value) return;
                area = value;
                if (Owner != null) Owner.Fields.Place(this, int.MaxValue); else Changed();
            }
        }
        /// <summary>The field's position in its area; the other fields of the area move to make room.</summary>
        public int AreaIndex
        {
            get { return areaIndex; }
            set { if (Owner != null) Owner.Fields.Place(this, value); else areaIndex = value; }
        }
        internal void SetAreaIndex(int index) { areaIndex = index; }
        public bool Visible
        {
            get { return visible; }
            set
            {
                if (visible == value) return;
                visible = value;
                Changed();
                Owner?.RaiseFieldVisibleChanged(this);
            }
        }
        public PivotGridAllowedAreas AllowedAreas { get; set; } = PivotGridAllowedAreas.All;
        PivotSummaryType summaryType = PivotSummaryType.Sum;
        public PivotSummaryType SummaryType { get { return summaryType; } set { summaryType = value; Changed(); } }
        PivotSummaryDisplayType displayType;
        public PivotSummaryDisplayType SummaryDisplayType { get { return displayType; } set { displayType = value; Changed(); } }
        PivotGroupInterval groupInterval;
        public PivotGroupInterval GroupInterval { get { return groupInterval; } set { groupInterval = value; Changed(); } }
        PivotSortOrder sortOrder;
        public PivotSortOrder SortOrder { get { return sortOrder; } set { sortOrder = value; Changed(); } }
        public PivotGridFieldSortBySummaryInfo SortBySummaryInfo { get; } = new PivotGridFieldSortBySummaryInfo();
        int top;
        public int TopValueCount { get { return top; } set { top = value; Changed(); } }
        bool others, running;
        public bool TopValueShowOthers { get { return others; } set { others = value; Changed(); } }
        PivotTotalsVisibility totalsVisibility;
        public PivotTotalsVisibility TotalsVisibility { get { return totalsVisibility; } set { totalsVisibility = value; Changed(); } }
        /// <summary>A row or column field's cells add up the cells of the values before them (see AllowCrossGroupVariation).</summary>
        public bool RunningTotal { get { return running; } set { running = value; Changed(); } }
        UnboundColumnType unboundType;
        public UnboundColumnType UnboundType { get { return unboundType; } set { unboundType = value; Changed(); } }
        string expr;
        public string UnboundExpression { get { return expr; } set { expr = value; Changed(); } }
        FieldUnboundExpressionMode exprMode;
        public FieldUnboundExpressionMode UnboundExpressionMode { get { return exprMode; } set { exprMode = value; Changed(); } }
        public string UnboundFieldName { get; set; }
        /// <summary>The name an unbound expression uses for this field: [name].</summary>
        public string ExpressionFieldName { get { return !string.IsNullOrEmpty(Name) ? Name : FieldName; } }
        public FormatInfo CellFormat { get; } = new FormatInfo();
        public PivotGridFieldAppearances Appearance { get; } = new PivotGridFieldAppearances();
        public PivotGridFieldOptions Options { get; } = new PivotGridFieldOptions();
        public PivotGridFieldOptionsView OptionsView { get; } = new PivotGridFieldOptionsView();
        public PivotGridFieldOptionsFilter OptionsFilter { get; } = new PivotGridFieldOptionsFilter();
        public PivotGridFieldFilterValues FilterValues { get; } = new PivotGridFieldFilterValues();
        public RepositoryItem FieldEdit { get; set; }
        public int Width { get; set; } = 100;
        public int ImageIndex { get; set; } = -1;
        PivotSortMode sortMode;
        /// <summary>None keeps the values in the order the rows give them; the other modes sort them.</summary>
        public PivotSortMode SortMode { get { return sortMode; } set { sortMode = value; Changed(); } }
        public string HeaderDisplayText { get { return ToString(); } }
        public object Tag { get; set; }
        public int Index { get { return Owner == null ? -1 : Owner.Fields.IndexOf(this); } }

        /// <summary>The distinct values of this field in the rows shown, in the order they are shown.</summary>
        public List<object> GetVisibleValues() { return Owner == null ? new List<object>() : Owner.VisibleValuesOf(this); }
        /// <summary>
        /// These three do nothing in this stub, unlike DevExpress, where a field fits its width to
        /// its content and expands or collapses all of its values.
        /// </summary>
        public void BestFit() { }
        public void ExpandAll() { }
        public void CollapseAll() { }

        internal void Changed() { Owner?.FieldsChanged(); }

        public override string ToString() { return !string.IsNullOrEmpty(Caption) ? Caption : FieldName; }
    }

    public class PivotGridFieldCollection : Collection<PivotGridField>
    {
        readonly PivotGridControl owner;
        internal PivotGridFieldCollection(PivotGridControl owner) { this.owner = owner; }

        /// <summary>The field with this field name, else with this name.</summary>
        public PivotGridField this[string fieldName]
        {
            get
            {
                return this.FirstOrDefault(f => string.Equals(f.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
                    ?? this.FirstOrDefault(f => string.Equals(f.Name, fieldName, StringComparison.OrdinalIgnoreCase));
            }
        }
        public PivotGridField Add(string fieldName, PivotArea area) { var f = new PivotGridField(fieldName, area); Add(f); return f; }
        public void AddRange(PivotGridField[] fields) { foreach (var f in fields) Add(f); }

        protected override void InsertItem(int index, PivotGridField item)
        {
            base.InsertItem(index, item);
            item.Owner = owner;
            Place(item, item.AreaIndex < 0 ? int.MaxValue : item.AreaIndex);
        }

        /// <summary>Puts a field at a position among the fields of its area and renumbers them 0, 1, 2...</summary>
        internal void Place(PivotGridField field, int index)
        {
            var others = this.Where(f => f != field && f.Area == field.Area).OrderBy(f => f.AreaIndex < 0 ? int.MaxValue : f.AreaIndex).ToList();
            others.Insert(Math.Max(0, Math.Min(index, others.Count)), field);
            for (int i = 0; i < others.Count; i++) others[i].SetAreaIndex(i);
            owner.FieldsChanged();
        }
        protected override void RemoveItem(int index) { this[index].Owner = null; base.RemoveItem(index); owner.FieldsChanged(); }
        protected override void ClearItems() { foreach (var f in this) f.Owner = null; base.ClearItems(); owner.FieldsChanged(); }
    }

    /// <summary>A cell style rule of the pivot grid.</summary>
    public class PivotGridStyleFormatCondition
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public PivotGridField Field { get; set; }
        public DevExpress.XtraGrid.FormatConditionEnum Condition { get; set; }
        public object Value1 { get; set; }
        public object Value2 { get; set; }
        public bool ApplyToCell { get; set; } = true;
        public bool ApplyToTotalCell { get; set; } = true;
        public bool ApplyToGrandTotalCell { get; set; } = true;
        public bool ApplyToCustomTotalCell { get; set; } = true;
        public string Caption { get; set; }
        public string Name { get; set; }
        public object Tag { get; set; }

        internal bool Matches(object value)
        {
            var c = Compare(value, Value1);
            switch (Condition)
            {
                case DevExpress.XtraGrid.FormatConditionEnum.Equal: return c == 0;
                case DevExpress.XtraGrid.FormatConditionEnum.NotEqual: return c != 0;
                case DevExpress.XtraGrid.FormatConditionEnum.Greater: return c > 0;
                case DevExpress.XtraGrid.FormatConditionEnum.GreaterOrEqual: return c >= 0;
                case DevExpress.XtraGrid.FormatConditionEnum.Less: return c < 0 && c != int.MinValue;
                case DevExpress.XtraGrid.FormatConditionEnum.LessOrEqual: return c <= 0 && c != int.MinValue;
                case DevExpress.XtraGrid.FormatConditionEnum.Between: return c >= 0 && c != int.MinValue && Compare(value, Value2) <= 0;
                case DevExpress.XtraGrid.FormatConditionEnum.NotBetween: return c != int.MinValue && (c < 0 || Compare(value, Value2) > 0);
                default: return false;
            }
        }

        static int Compare(object a, object b)
        {
            if (a == null || a is DBNull || b == null) return int.MinValue;
            try
            {
                if (Export.TableExport.IsNumber(a) || Export.TableExport.IsNumber(b))
                    return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b));
            }
            catch (Exception) { }
            return string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture);
        }
    }

    public class PivotGridFormatConditionCollection : Collection<PivotGridStyleFormatCondition>
    {
        public void AddRange(PivotGridStyleFormatCondition[] items) { foreach (var i in items) Add(i); }
    }

    // ---- event arguments ----
    public delegate void PivotCellEventHandler(object sender, PivotCellEventArgs e);
    public delegate void PivotCellDisplayTextEventHandler(object sender, PivotCellDisplayTextEventArgs e);
    public delegate void PivotCellValueEventHandler(object sender, PivotCellValueEventArgs e);
    public delegate void PivotCustomDrawCellEventHandler(object sender, PivotCustomDrawCellEventArgs e);
    public delegate void PivotGridCustomSummaryEventHandler(object sender, PivotGridCustomSummaryEventArgs e);
    public delegate void PivotFieldEventHandler(object sender, PivotFieldEventArgs e);
    public delegate void CustomEditValueEventHandler(object sender, CustomEditValueEventArgs e);

    /// <summary>A cell of the pivot grid: its fields, values and totals.</summary>
    public class PivotCellEventArgsBase : EventArgs
    {
        internal readonly PivotGridControl Grid;
        internal readonly PivotEngine.Cell CellInfo;
        internal PivotCellEventArgsBase(PivotGridControl grid, PivotEngine.Cell cell) { Grid = grid; CellInfo = cell; }

        public PivotGridField DataField { get { return CellInfo.DataField; } }
        public PivotGridField RowField { get { return CellInfo.Row.LastField; } }
        public int ColumnIndex { get { return CellInfo.ColumnIndex; } }
        public int RowIndex { get { return CellInfo.RowIndex; } }
        public PivotGridValueType ColumnValueType { get { return CellInfo.Column.ValueType; } }
        public PivotGridValueType RowValueType { get { return CellInfo.Row.ValueType; } }
        public virtual object Value { get { return Grid.Engine.ShownValue(CellInfo); } }
        public PivotSummaryType SummaryType { get { return DataField?.SummaryType ?? PivotSummaryType.Sum; } }

        public PivotGridField[] GetColumnFields() { return Grid.Engine.ColumnFields.ToArray(); }
        public PivotGridField[] GetRowFields() { return Grid.Engine.RowFields.ToArray(); }
        /// <summary>The value of a row or column field at this cell (Nothing on a total of that field).</summary>
        public object GetFieldValue(PivotGridField field) { return Grid.Engine.FieldValueAt(CellInfo, field); }
        public object GetFieldValue(PivotGridField field, int cellIndex) { return GetFieldValue(field); }
        /// <summary>The summary of another data field at this cell.</summary>
        public object GetCellValue(PivotGridField dataField) { return Grid.Engine.Summary(CellInfo.Row, CellInfo.Column, dataField); }
        public object GetCellValue(object[] columnValues, object[] rowValues, PivotGridField dataField) { return Grid.GetCellValue(columnValues, rowValues, dataField); }
        /// <summary>The column grand total (the grand total column) of this cell's row.</summary>
        public object GetColumnGrandTotal(PivotGridField dataField) { return Grid.Engine.Summary(CellInfo.Row, Grid.Engine.ColumnRoot, dataField); }
        /// <summary>The row grand total (the grand total row) of this cell's column.</summary>
        public object GetRowGrandTotal(PivotGridField dataField) { return Grid.Engine.Summary(Grid.Engine.RowRoot, CellInfo.Column, dataField); }
        /// <summary>The source rows behind this cell.</summary>
        public PivotDrillDownDataSource CreateDrillDownDataSource() { return Grid.Engine.DrillDown(CellInfo.Row, CellInfo.Column); }
    }

    public class PivotCellEventArgs : PivotCellEventArgsBase
    {
        internal PivotCellEventArgs(PivotGridControl grid, PivotEngine.Cell cell) : base(grid, cell) { }
        public string DisplayText { get { return Grid.Engine.DisplayText(CellInfo); } }
        public System.Windows.Forms.MouseButtons Button { get; internal set; } = System.Windows.Forms.MouseButtons.Left;
    }

    public class PivotCellDisplayTextEventArgs : PivotCellEventArgsBase
    {
        internal PivotCellDisplayTextEventArgs(PivotGridControl grid, PivotEngine.Cell cell, object value, string text) : base(grid, cell) { this.value = value; DisplayText = text; }
        readonly object value;
        public override object Value { get { return value; } }
        public string DisplayText { get; set; }
    }

    public class PivotCellValueEventArgs : PivotCellEventArgsBase
    {
        object value;
        internal PivotCellValueEventArgs(PivotGridControl grid, PivotEngine.Cell cell, object value) : base(grid, cell) { this.value = value; }
        public new object Value { get { return value; } set { this.value = value; } }
    }

    public class PivotCustomDrawCellEventArgs : PivotCellEventArgsBase
    {
        internal PivotCustomDrawCellEventArgs(PivotGridControl grid, PivotEngine.Cell cell, string text, AppearanceObject appearance) : base(grid, cell) { DisplayText = text; Appearance = appearance; }
        public string DisplayText { get; }
        public AppearanceObject Appearance { get; }
        public bool Handled { get; set; }
    }

    public class CustomEditValueEventArgs : PivotCellEventArgsBase
    {
        object value;
        internal CustomEditValueEventArgs(PivotGridControl grid, PivotEngine.Cell cell, object value) : base(grid, cell) { this.value = value; }
        public new object Value { get { return value; } set { this.value = value; } }
    }

    public class PivotFieldEventArgs : EventArgs
    {
        public PivotFieldEventArgs(PivotGridField field) { Field = field; }
        public PivotGridField Field { get; }
    }


    public class PivotGridCustomSummaryEventArgs : EventArgs
    {
        readonly PivotEngine engine;
        readonly PivotEngine.Header row, column;
        internal PivotGridCustomSummaryEventArgs(PivotEngine engine, PivotEngine.Header row, PivotEngine.Header column, PivotGridField dataField)
        {
            this.engine = engine; this.row = row; this.column = column; DataField = dataField;
        }
        public PivotGridField DataField { get; }
        public PivotGridField RowField { get { return row.LastField; } }
        public string FieldName { get { return DataField?.FieldName; } }
        public object CustomValue { get; set; }
        public PivotDrillDownDataSource CreateDrillDownDataSource() { return engine.DrillDown(row, column); }
    }

    /// <summary>The source rows behind a cell, as a list a grid can show.</summary>
    public class PivotDrillDownDataSource : System.Collections.IList, ITypedList
    {
        readonly DataView view;
        readonly List<DataRow> rows;
        internal PivotDrillDownDataSource(DataTable table, List<DataRow> rows)
        {
            this.rows = rows;
            var copy = table.Clone();
            foreach (var r in rows) copy.ImportRow(r);
            view = copy.DefaultView;
        }
        public int RowCount { get { return rows.Count; } }
        public PivotDrillDownDataRow this[int index] { get { return new PivotDrillDownDataRow(this, rows[index], index); } }

        // List of the copied rows, for a grid's DataSource.
        public int Count { get { return view.Count; } }
        object System.Collections.IList.this[int index] { get { return view[index]; } set { throw new NotSupportedException(); } }
        public bool IsReadOnly { get { return true; } }
        public bool IsFixedSize { get { return true; } }
        public object SyncRoot { get { return this; } }
        public bool IsSynchronized { get { return false; } }
        public int Add(object value) { throw new NotSupportedException(); }
        public void Clear() { throw new NotSupportedException(); }
        public bool Contains(object value) { return ((System.Collections.IList)view).Contains(value); }
        public int IndexOf(object value) { return ((System.Collections.IList)view).IndexOf(value); }
        public void Insert(int index, object value) { throw new NotSupportedException(); }
        public void Remove(object value) { throw new NotSupportedException(); }
        public void RemoveAt(int index) { throw new NotSupportedException(); }
        public void CopyTo(Array array, int index) { ((System.Collections.ICollection)view).CopyTo(array, index); }
        public System.Collections.IEnumerator GetEnumerator() { return view.GetEnumerator(); }
        public PropertyDescriptorCollection GetItemProperties(PropertyDescriptor[] listAccessors) { return ((ITypedList)view).GetItemProperties(listAccessors); }
        public string GetListName(PropertyDescriptor[] listAccessors) { return ((ITypedList)view).GetListName(listAccessors); }
    }

    public class PivotDrillDownDataRow
    {
        readonly DataRow row;
        internal PivotDrillDownDataRow(PivotDrillDownDataSource source, DataRow row, int index) { DataSource = source; this.row = row; Index = index; }
        public PivotDrillDownDataSource DataSource { get; }
        public int Index { get; }
        public object this[string fieldName] { get { return row[fieldName]; } }
        public object this[int index] { get { return row[index]; } }
        public object this[PivotGridField field] { get { return row[field.FieldName]; } }
    }
}
