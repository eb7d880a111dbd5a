// Stands in for DevExpress (DevExpress.XtraPivotGrid.PivotGridControl): a Windows Forms control that holds a data
// source, groups and summarizes it through PivotEngine, shows the result (row field values, one column per column
// group and data field, totals and grand totals) in a hosted DataGridView, returns its cells and writes it to files.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data.PivotGrid;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraPivotGrid
{
    public class PivotGridOptionsView
    {
        internal Action Changed;
        bool rowTotals = true, colTotals = true, rowGrand = true, colGrand = true, single, grandSingle;
        PivotRowTotalsLocation rowLoc = PivotRowTotalsLocation.Far;
        PivotTotalsLocation colLoc = PivotTotalsLocation.Far;
        public bool ShowRowTotals { get { return rowTotals; } set { rowTotals = value; Changed?.Invoke(); } }
        public bool ShowColumnTotals { get { return colTotals; } set { colTotals = value; Changed?.Invoke(); } }
        public bool ShowRowGrandTotals { get { return rowGrand; } set { rowGrand = value; Changed?.Invoke(); } }
        public bool ShowColumnGrandTotals { get { return colGrand; } set { colGrand = value; Changed?.Invoke(); } }
        public bool ShowTotalsForSingleValues { get { return single; } set { single = value; Changed?.Invoke(); } }
        public bool ShowGrandTotalsForSingleValues { get { return grandSingle; } set { grandSingle = value; Changed?.Invoke(); } }
        public bool ShowCustomTotalsForSingleValues { get; set; }
        public bool ShowRowGrandTotalHeader { get; set; } = true;
        public bool ShowColumnGrandTotalHeader { get; set; } = true;
        public PivotRowTotalsLocation RowTotalsLocation { get { return rowLoc; } set { rowLoc = value; Changed?.Invoke(); } }
        public PivotTotalsLocation ColumnTotalsLocation { get { return colLoc; } set { colLoc = value; Changed?.Invoke(); } }
        public bool ShowGroupPanel { get; set; }
        public bool ShowFilterHeaders { get; set; } = true;
        public void ShowAllTotals() { rowTotals = colTotals = rowGrand = colGrand = true; Changed?.Invoke(); }
        public void HideAllTotals() { rowTotals = colTotals = rowGrand = colGrand = false; Changed?.Invoke(); }
    }

    public class PivotGridOptionsDataField
    {
        internal Action Changed;
        PivotDataArea area;
        public PivotDataArea Area { get { return area; } set { area = value; Changed?.Invoke(); } }
    }

    public class PivotGridOptionsData
    {
        internal Action Changed;
        DataFieldUnboundExpressionMode mode;
        public DataFieldUnboundExpressionMode DataFieldUnboundExpressionMode { get { return mode; } set { mode = value; Changed?.Invoke(); } }
        public bool AllowCrossGroupVariation { get; set; } = true;
        public bool AutoExpandGroups { get; set; } = true;
        public bool FilterByVisibleFieldsOnly { get; set; }
    }

    public class PivotGridOptionsBehavior
    {
        public bool ApplyBestFitOnFieldDragging { get; set; }
        public PivotGridBestFitMode BestFitMode { get; set; }
        public bool Editable { get; set; }
        public PivotGridScrolling HorizontalScrolling { get; set; }
        public PivotSortBySummaryOrder SortBySummaryDefaultOrder { get; set; }
        public bool UseAsyncMode { get; set; }
    }

    [Flags] public enum PivotGridBestFitMode { None = 0, FieldValue = 1, FieldHeader = 2, Cell = 4, Default = FieldValue | FieldHeader | Cell }

    public class PivotGridOptionsCustomization
    {
        public bool AllowCustomizationForm { get; set; } = true;
        public bool AllowGroup { get; set; }
        public bool AllowPrefilter { get; set; } = true;
        public AllowHideFieldsType AllowHideFields { get; set; }
        public Customization.CustomizationFormStyle CustomizationFormStyle { get; set; }
    }

    public class PivotGridOptionsMenu
    {
        public bool EnableFieldValueMenu { get; set; } = true;
        public bool EnableFormatRulesMenu { get; set; }
        public bool EnableHeaderAreaMenu { get; set; } = true;
        public bool EnableHeaderMenu { get; set; } = true;
    }

    public class PivotGridOptionsPrint
    {
        public DefaultBoolean MergeColumnFieldValues { get; set; }
        public DefaultBoolean MergeRowFieldValues { get; set; }
        public DefaultBoolean PrintColumnHeaders { get; set; }
        public DefaultBoolean PrintDataHeaders { get; set; }
        public DefaultBoolean PrintFilterHeaders { get; set; }
        public DefaultBoolean PrintRowHeaders { get; set; }
        public bool PrintHeadersOnEveryPage { get; set; }
        public bool PrintUnusedFilterFields { get; set; }
        public VerticalContentSplittingMode VerticalContentSplitting { get; set; }
    }

    public enum VerticalContentSplittingMode { Exact, Smart }

    public class PivotGridOptionsChartDataSource
    {
        public PivotChartFieldValuesProvideMode FieldValuesProvideMode { get; set; }
        public int MaxAllowedPointCountInSeries { get; set; }
        public int MaxAllowedSeriesCount { get; set; }
        public bool ProvideColumnTotals { get; set; }
        public bool ProvideRowTotals { get; set; }
        public bool ProvideColumnGrandTotals { get; set; }
        public bool ProvideRowGrandTotals { get; set; }
        public bool ProvideDataByColumns { get; set; } = true;
        public bool SelectionOnly { get; set; } = true;
    }

    public class PivotGridOptionsFilterPopup
    {
        public bool ShowOnlyAvailableItems { get; set; }
    }

    public class PivotGridOptionsHint
    {
        public bool ShowHeaderHints { get; set; } = true;
    }

    public class PivotGridAppearances
    {
        public AppearanceObject Cell { get; } = new AppearanceObject();
    }

    /// <summary>The shown cells: counts and each cell's information.</summary>
    public class PivotGridCells
    {
        readonly PivotGridControl grid;
        internal PivotGridCells(PivotGridControl grid) { this.grid = grid; }
        public int RowCount { get { grid.EnsureBuilt(); return grid.Engine.RowCount; } }
        public int ColumnCount { get { grid.EnsureBuilt(); return grid.Engine.ColumnCount; } }
        public PivotCellEventArgs GetCellInfo(int columnIndex, int rowIndex)
        {
            grid.EnsureBuilt();
            return new PivotCellEventArgs(grid, grid.Engine.CellAt(columnIndex, rowIndex));
        }
        public Rectangle Selection
        {
            get
            {
                var cells = grid.Table.SelectedCells.Cast<DataGridViewCell>().Where(c => c.ColumnIndex >= grid.RowHeaderColumns).ToList();
                if (cells.Count == 0) return Rectangle.Empty;
                int x0 = cells.Min(c => c.ColumnIndex) - grid.RowHeaderColumns, x1 = cells.Max(c => c.ColumnIndex) - grid.RowHeaderColumns;
                int y0 = cells.Min(c => c.RowIndex), y1 = cells.Max(c => c.RowIndex);
                return new Rectangle(x0, y0, x1 - x0 + 1, y1 - y0 + 1);
            }
            // Assigning a selection does nothing in this stub, unlike DevExpress, which selects
            // that block of cells; only the getter works, and it reads the hosted table's
            // selection.
            set { }
        }
    }

    public class PivotGridControl : UserControl, ISupportInitialize, IListSource
    {
        internal readonly DataGridView Table;
        internal readonly PivotEngine Engine;
        object dataSource;
        string dataMember = "";
        int updating;
        bool dirty = true;
        internal int RowHeaderColumns;

        public PivotGridControl()
        {
            Engine = new PivotEngine(this);
            Fields = new PivotGridFieldCollection(this);
            Cells = new PivotGridCells(this);
            OptionsView.Changed = OptionsDataField.Changed = OptionsData.Changed = FieldsChanged;
            Table = new DataGridView
            {
                Dock = DockStyle.Fill,
                ReadOnly = true,
                AllowUserToAddRows = false,
                AllowUserToDeleteRows = false,
                AllowUserToOrderColumns = false,
                RowHeadersVisible = false,
                BackgroundColor = SystemColors.Window,
                SelectionMode = DataGridViewSelectionMode.CellSelect,
                AutoGenerateColumns = false,
            };
            Table.CellFormatting += OnCellFormatting;
            Table.CellDoubleClick += (s, e) => { var c = CellOf(e.ColumnIndex, e.RowIndex); if (c != null) CellDoubleClick?.Invoke(this, new PivotCellEventArgs(this, c)); };
            Table.MouseUp += (s, e) => OnMouseUp(e);
            Table.MouseDown += (s, e) => OnMouseDown(e);
            Table.DataError += (s, e) => { e.ThrowException = false; };
            Controls.Add(Table);
            Size = new Size(400, 300);
        }

        public PivotGridFieldCollection Fields { get; }
        public PivotGridCells Cells { get; }
        public PivotGridOptionsView OptionsView { get; } = new PivotGridOptionsView();
        public PivotGridOptionsDataField OptionsDataField { get; } = new PivotGridOptionsDataField();
        public PivotGridOptionsData OptionsData { get; } = new PivotGridOptionsData();
        public PivotGridOptionsBehavior OptionsBehavior { get; } = new PivotGridOptionsBehavior();
        public PivotGridOptionsCustomization OptionsCustomization { get; } = new PivotGridOptionsCustomization();
        public PivotGridOptionsMenu OptionsMenu { get; } = new PivotGridOptionsMenu();
        public PivotGridOptionsPrint OptionsPrint { get; } = new PivotGridOptionsPrint();
        public PivotGridOptionsChartDataSource OptionsChartDataSource { get; } = new PivotGridOptionsChartDataSource();
        public PivotGridOptionsFilterPopup OptionsFilterPopup { get; } = new PivotGridOptionsFilterPopup();
        public PivotGridOptionsHint OptionsHint { get; } = new PivotGridOptionsHint();
        public PivotGridAppearances Appearance { get; } = new PivotGridAppearances();
        public PivotGridFormatConditionCollection FormatConditions { get; } = new PivotGridFormatConditionCollection();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public object MenuManager { get; set; }
        public object HeaderImages { get; set; }

        public object DataSource
        {
            get { return dataSource; }
            set
            {
                if (value is PivotFileDataSource file) { file.ApplyTo(this); return; }
                dataSource = value;
                FieldsChanged();
            }
        }
        public string DataMember { get { return dataMember; } set { dataMember = value ?? ""; FieldsChanged(); } }

        public event PivotCellEventHandler CellDoubleClick;
        public event PivotCellDisplayTextEventHandler CustomCellDisplayText;
        public event PivotCellValueEventHandler CustomCellValue;
        public event PivotCustomDrawCellEventHandler CustomDrawCell;
        public event PivotGridCustomSummaryEventHandler CustomSummary;
        public event PivotFieldEventHandler FieldVisibleChanged;
        public event CustomEditValueEventHandler CustomEditValue;

        internal void RaiseCustomSummary(PivotGridCustomSummaryEventArgs e) { CustomSummary?.Invoke(this, e); }
        internal void RaiseFieldVisibleChanged(PivotGridField f) { FieldVisibleChanged?.Invoke(this, new PivotFieldEventArgs(f)); }

        public void BeginInit() { updating++; }
        public void EndInit() { if (updating > 0) updating--; FieldsChanged(); }
        public void BeginUpdate() { updating++; }
        public void EndUpdate() { if (updating > 0) updating--; FieldsChanged(); }

        bool posted, pending;

        /// <summary>A change is shown once, after the calls that make it (the data is rebuilt on its next use).</summary>
        internal void FieldsChanged()
        {
            dirty = true;
            if (updating > 0) return;
            if (!IsHandleCreated) { pending = true; return; }
            if (posted) return;
            posted = true;
            BeginInvoke((Action)(() => { posted = false; Reshow(); }));
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            if (pending || Table.Columns.Count == 0) { pending = false; Reshow(); }
        }

        DataTable SourceTable()
        {
            object src = dataSource;
            if (src is DataSet ds) src = !string.IsNullOrEmpty(dataMember) && ds.Tables.Contains(dataMember) ? ds.Tables[dataMember] : ds.Tables.Count > 0 ? ds.Tables[0] : null;
            if (src is DataView dv) return dv.ToTable();
            if (src is DataTable dt) return dt;
            return null;
        }

        internal void EnsureBuilt()
        {
            if (!dirty) return;
            dirty = false;
            Engine.Build(SourceTable());
        }

        public void RefreshData() { dirty = true; if (IsHandleCreated) Reshow(); else pending = true; }
        public override void Refresh() { RefreshData(); base.Refresh(); }
        public void BestFit() { if (IsHandleCreated) { Reshow(); Table.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells); } }
        /// <summary>
        /// The field argument is ignored and every column of the hosted table is fitted, unlike
        /// DevExpress, which fits only that field's columns.
        /// </summary>
        public void BestFit(PivotGridField field) { BestFit(); }
        /// <summary>
        /// Fits every column here, unlike DevExpress, which fits only the column area.
        /// </summary>
        public void BestFitColumnArea() { BestFit(); }
        /// <summary>
        /// Fits every column here, unlike DevExpress, which fits only the row area.
        /// </summary>
        public void BestFitRowArea() { BestFit(); }
        /// <summary>
        /// Does nothing in this stub, unlike DevExpress, which expands every field value;
        /// CollapseAll below is empty in the same way, where DevExpress collapses them.
        /// </summary>
        public void ExpandAll() { }
        public void CollapseAll() { }
        /// <summary>
        /// Empty here, whereas DevExpress closes the customization form.
        /// </summary>
        public void DestroyCustomization() { }

        public List<PivotGridField> GetFieldsByArea(PivotArea area)
        {
            return Fields.Where(f => f.Area == area && f.Visible).OrderBy(f => f.AreaIndex).ToList();
        }


        // ---- values ----
        /// <summary>The value shown in a cell (after CustomCellValue).</summary>
        public object GetCellValue(int columnIndex, int rowIndex)
        {
            EnsureBuilt();
            if (columnIndex < 0 || rowIndex < 0 || columnIndex >= Engine.ColumnCount || rowIndex >= Engine.RowCount) return null;
            return CellValueOf(Engine.CellAt(columnIndex, rowIndex));
        }

        /// <summary>The summary of a data field for the given column and row field values (Nothing values: totals).</summary>
        public object GetCellValue(object[] columnValues, object[] rowValues, PivotGridField dataField)
        {
            EnsureBuilt();
            var r = Engine.Find(Engine.RowRoot, Engine.RowFields, rowValues);
            var c = Engine.Find(Engine.ColumnRoot, Engine.ColumnFields, columnValues);
            return r == null || c == null ? null : Engine.Summary(r, c, dataField);
        }

        /// <summary>The value of a row or column field at a shown row or column.</summary>
        public object GetFieldValue(PivotGridField field, int lastLevelIndex)
        {
            EnsureBuilt();
            int i = Engine.RowFields.IndexOf(field);
            if (i >= 0)
            {
                int n = Engine.DataInRows ? Math.Max(1, Engine.DataFields.Count) : 1;
                var h = lastLevelIndex / n < Engine.RowHeaders.Count ? Engine.RowHeaders[lastLevelIndex / n] : null;
                return h != null && i < h.Level ? h.Values[i] : null;
            }
            i = Engine.ColumnFields.IndexOf(field);
            if (i >= 0)
            {
                int n = Engine.DataInRows ? 1 : Math.Max(1, Engine.DataFields.Count);
                var h = lastLevelIndex / n < Engine.ColumnHeaders.Count ? Engine.ColumnHeaders[lastLevelIndex / n] : null;
                return h != null && i < h.Level ? h.Values[i] : null;
            }
            return null;
        }

        public PivotGridValueType GetFieldValueType(bool isColumn, int lastLevelIndex)
        {
            EnsureBuilt();
            var list = isColumn ? Engine.ColumnHeaders : Engine.RowHeaders;
            return lastLevelIndex >= 0 && lastLevelIndex < list.Count ? list[lastLevelIndex].ValueType : PivotGridValueType.Value;
        }

        internal List<object> VisibleValuesOf(PivotGridField f) { EnsureBuilt(); return Engine.VisibleValues(f); }

        internal object CellValueOf(PivotEngine.Cell c)
        {
            object v = Engine.ShownValue(c);
            if (CustomCellValue != null)
            {
                var e = new PivotCellValueEventArgs(this, c, v);
                CustomCellValue(this, e);
                v = e.Value;
            }
            return v;
        }

        internal string CellText(PivotEngine.Cell c)
        {
            object v = CellValueOf(c);
            string text = Engine.DisplayText(c);
            if (CustomCellDisplayText != null)
            {
                var e = new PivotCellDisplayTextEventArgs(this, c, v, text);
                CustomCellDisplayText(this, e);
                text = e.DisplayText;
            }
            return text;
        }

        /// <summary>The value an in-place editor of a data field shows (after CustomEditValue).</summary>
        internal object EditValueOf(PivotEngine.Cell c)
        {
            object v = CellValueOf(c);
            if (CustomEditValue != null) { var e = new CustomEditValueEventArgs(this, c, v); CustomEditValue(this, e); v = e.Value; }
            return v;
        }

        PivotEngine.Cell CellOf(int gridColumn, int gridRow)
        {
            EnsureBuilt();
            int col = gridColumn - RowHeaderColumns;
            if (gridRow < 0 || col < 0 || gridRow >= Engine.RowCount || col >= Engine.ColumnCount) return null;
            return Engine.CellAt(col, gridRow);
        }

        // ---- showing ----
        void Reshow()
        {
            if (updating > 0) return;
            EnsureBuilt();
            var shown = ShownTable(false);
            Table.DataSource = null;
            Table.Columns.Clear();
            foreach (DataColumn dc in shown.Columns)
            {
                var col = new DataGridViewTextBoxColumn { Name = dc.ColumnName, HeaderText = dc.Caption, DataPropertyName = dc.ColumnName, SortMode = DataGridViewColumnSortMode.NotSortable };
                if (Table.Columns.Count < RowHeaderColumns) { col.DefaultCellStyle.BackColor = SystemColors.Control; col.Frozen = true; }
                else col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
                Table.Columns.Add(col);
            }
            Table.DataSource = shown;
        }

        void OnCellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            bool total = false;
            if (e.RowIndex < Engine.RowHeaders.Count * (Engine.DataInRows ? Math.Max(1, Engine.DataFields.Count) : 1))
            {
                int n = Engine.DataInRows ? Math.Max(1, Engine.DataFields.Count) : 1;
                total = Engine.RowHeaders[e.RowIndex / n].ValueType != PivotGridValueType.Value;
            }
            var c = CellOf(e.ColumnIndex, e.RowIndex);
            if (c != null && c.Column.ValueType != PivotGridValueType.Value) total = true;
            if (total) e.CellStyle.Font = new Font(Table.Font, FontStyle.Bold);
            if (c == null || c.DataField == null) return;
            var a = new AppearanceObject();
            var fa = c.Row.ValueType == PivotGridValueType.GrandTotal || c.Column.ValueType == PivotGridValueType.GrandTotal ? c.DataField.Appearance.CellGrandTotal
                : total ? c.DataField.Appearance.CellTotal : c.DataField.Appearance.Cell;
            Apply(fa, a);
            object v = CellValueOf(c);
            foreach (var fc in FormatConditions)
                if ((fc.Field == null || fc.Field == c.DataField) && fc.Matches(v) && (total ? fc.ApplyToTotalCell : fc.ApplyToCell)) Apply(fc.Appearance, a);
            if (CustomDrawCell != null)
            {
                var d = new PivotCustomDrawCellEventArgs(this, c, Convert.ToString(e.Value), a);
                // Handled is never read after the handler runs, and any exception it throws is
                // dropped, so a handler cannot take over painting as it can in DevExpress, where
                // setting Handled to true skips the default drawing; only its changes to the
                // shared appearance take effect.
                try { CustomDrawCell(this, d); } catch (Exception) { }
            }
            if (a.Options.UseForeColor) e.CellStyle.ForeColor = a.ForeColor;
            if (a.Options.UseBackColor) e.CellStyle.BackColor = a.BackColor;
            if (a.Options.UseFont) e.CellStyle.Font = a.Font;
            if (a.TextOptions.HAlignment == HorzAlignment.Center) e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
        }

        static void Apply(AppearanceObject from, AppearanceObject to)
        {
            if (from.Options.UseForeColor) to.ForeColor = from.ForeColor;
            if (from.Options.UseBackColor) to.BackColor = from.BackColor;
            if (from.Options.UseFont) to.Font = from.Font;
            if (from.TextOptions.HAlignment != HorzAlignment.Default) to.TextOptions.HAlignment = from.TextOptions.HAlignment;
        }

        /// <summary>The pivot as a table: a column per row field, then one per (column group, data field), with display texts.</summary>
        internal DataTable ShownTable() { EnsureBuilt(); return ShownTable(true); }

        DataTable ShownTable(bool values)
        {
            var dt = new DataTable(string.IsNullOrEmpty(Name) ? "Pivot" : Name);
            var e = Engine;
            int nData = Math.Max(1, e.DataFields.Count);
            var names = new HashSet<string>();
            Func<string, DataColumn> add = caption =>
            {
                string n = string.IsNullOrEmpty(caption) ? " " : caption, b = n; int k = 1;
                while (!names.Add(n)) n = b + " (" + (++k) + ")";
                var col = dt.Columns.Add(n, typeof(object));
                col.Caption = caption;
                return col;
            };
            foreach (var f in e.RowFields) add(f.ToString());
            if (e.DataInRows) add("Data");
            RowHeaderColumns = dt.Columns.Count;
            if (RowHeaderColumns == 0) { add(""); RowHeaderColumns = 1; }
            for (int ci = 0; ci < e.ColumnCount; ci++)
            {
                var h = e.DataInRows ? e.ColumnHeaders[ci] : e.ColumnHeaders[ci / nData];
                string head = HeaderText(h);
                if (!e.DataInRows && e.DataFields.Count > 0)
                {
                    string df = e.DataFields[ci % nData].ToString();
                    head = string.IsNullOrEmpty(head) || (e.DataFields.Count > 1 && h.ValueType == PivotGridValueType.GrandTotal && e.ColumnFields.Count == 0) ? df : e.DataFields.Count > 1 ? head + " - " + df : head;
                }
                add(head);
            }
            for (int ri = 0; ri < e.RowCount; ri++)
            {
                var row = dt.NewRow();
                var h = e.DataInRows ? e.RowHeaders[ri / nData] : e.RowHeaders[ri];
                if (h.ValueType == PivotGridValueType.GrandTotal) { if (e.RowFields.Count > 0) row[0] = "Grand Total"; }
                else
                    for (int l = 0; l < h.Level; l++)
                        row[l] = l == h.Level - 1 && h.ValueType == PivotGridValueType.Total ? ValueText(h.Fields[l], h.Values[l]) + " Total" : ValueText(h.Fields[l], h.Values[l]);
                if (e.DataInRows) row[RowHeaderColumns - 1] = e.DataFields[ri % nData].ToString();
                for (int ci = 0; ci < e.ColumnCount; ci++)
                {
                    var c = e.CellAt(ci, ri);
                    if (c.DataField == null) continue;
                    object v = CellValueOf(c);
                    string text = CellText(c);
                    bool plain = values && CustomCellDisplayText == null && v != null && Export.TableExport.IsNumber(v) && string.IsNullOrEmpty(c.DataField.CellFormat.FormatString)
                        && c.DataField.SummaryDisplayType == PivotSummaryDisplayType.Default;
                    row[RowHeaderColumns + ci] = plain ? v : (object)text;
                }
                dt.Rows.Add(row);
            }
            return dt;
        }

        static string HeaderText(PivotEngine.Header h)
        {
            if (h.ValueType == PivotGridValueType.GrandTotal) return h.Fields.Count == 0 ? "" : "Grand Total";
            var parts = new List<string>();
            for (int l = 0; l < h.Level; l++) parts.Add(ValueText(h.Fields[l], h.Values[l]));
            return string.Join(" / ", parts) + (h.ValueType == PivotGridValueType.Total ? " Total" : "");
        }

        static string ValueText(PivotGridField f, object v)
        {
            if (v == null) return "";
            return Convert.ToString(v, CultureInfo.CurrentCulture);
        }

        // ---- chart source: the shown table ----
        bool IListSource.ContainsListCollection { get { return false; } }
        IList IListSource.GetList() { return ShownTable().DefaultView; }

        // ---- files ----
        public void ExportToXlsx(string filePath) { Export.TableExport.Xlsx(ShownTable(), filePath); }
        /// <summary>
        /// Only SheetName is taken from the options in this stub; DevExpress also applies the other
        /// export options.
        /// </summary>
        public void ExportToXlsx(string filePath, DevExpress.XtraPrinting.XlsxExportOptions options) { var t = ShownTable(); if (!string.IsNullOrEmpty(options?.SheetName)) t.TableName = options.SheetName; Export.TableExport.Xlsx(t, filePath); }
        public void ExportToXlsx(Stream stream) { Export.TableExport.Xlsx(ShownTable(), stream); }
        /// <summary>
        /// Goes the same way as ExportToXlsx in this stub, whereas DevExpress writes the older XLS
        /// format; the overload with options below does the same and takes only SheetName from
        /// them.
        /// </summary>
        public void ExportToXls(string filePath) { ExportToXlsx(filePath); }
        public void ExportToXls(string filePath, DevExpress.XtraPrinting.XlsExportOptions options) { var t = ShownTable(); if (!string.IsNullOrEmpty(options?.SheetName)) t.TableName = options.SheetName; Export.TableExport.Xlsx(t, filePath); }
        public void ExportToCsv(string filePath) { Export.TableExport.Text(ShownTable(), filePath, CultureInfo.CurrentCulture.TextInfo.ListSeparator); }
        public void ExportToText(string filePath) { Export.TableExport.Text(ShownTable(), filePath, "\t"); }
        public void ExportToHtml(string filePath) { Export.TableExport.Html(ShownTable(), filePath); }
        /// <summary>
        /// Writes the same output as ExportToHtml here, whereas DevExpress writes a single-file MHT
        /// web archive.
        /// </summary>
        public void ExportToMht(string filePath) { Export.TableExport.Html(ShownTable(), filePath); }
        public void ExportToRtf(string filePath) { File.WriteAllText(filePath, Export.TableExport.Rtf(ShownTable())); }
        public void ExportToPdf(string filePath) { Export.TableExport.Pdf(ShownTable(), filePath); }

        public void ShowRibbonPrintPreview() { Preview().ShowRibbonPreview(); }
        DevExpress.XtraPrinting.PrintableComponentLink Preview()
        {
            return new DevExpress.XtraPrinting.PrintableComponentLink(new DevExpress.XtraPrinting.PrintingSystem()) { Component = this };
        }

        /// <summary>Saves the fields and the source rows, so that a PivotFileDataSource reopens the same pivot.</summary>
        public void SavePivotGridToFile(string path) { SavePivotGridToFile(path, true); }
        /// <summary>
        /// The compress argument is ignored in this stub, unlike DevExpress, which compresses the
        /// saved file when it is true.
        /// </summary>
        public void SavePivotGridToFile(string path, bool compress) { PivotFileDataSource.Save(this, SourceTable(), path); }

        /// <summary>
        /// Both collapsed-state methods are empty here, so nothing is written to or read from the
        /// stream, unlike DevExpress, which saves and restores which field values are collapsed.
        /// </summary>
        public void SaveCollapsedStateToStream(Stream stream) { }
        public void LoadCollapsedStateFromStream(Stream stream) { }
    }
}
