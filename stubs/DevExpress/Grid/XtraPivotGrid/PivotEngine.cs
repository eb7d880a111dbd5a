// Stands in for DevExpress (the pivot grid's data engine): groups the source rows by the row and column fields
// (with date intervals, filters, sort orders, sort by summary and top values), summarizes each data field per
// cell as its SummaryType says (count, sum, min, max, average, custom through the CustomSummary event, unbound
// expressions over the summaries or over each source row) and turns the summaries into the shown values (percentages, ranks).
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using DevExpress.Data;
using DevExpress.Data.PivotGrid;

namespace DevExpress.XtraPivotGrid
{
    internal class PivotEngine
    {
        /// <summary>A row or column header: the values of the first Level fields (a group), a total or the grand total.</summary>
        internal class Header
        {
            public object[] Values;
            public int Level;
            public PivotGridValueType ValueType;
            public Header Parent;
            public List<Header> Children = new List<Header>();
            public Dictionary<object, Header> ChildIndex = new Dictionary<object, Header>();
            public List<int> Rows = new List<int>();
            public List<PivotGridField> Fields;
            public int Id;
            public PivotGridField LastField { get { return Level > 0 && Fields.Count >= Level ? Fields[Level - 1] : null; } }
            public override string ToString() { return string.Join(" | ", Values.Take(Level)); }
        }

        /// <summary>A shown cell: its row, its column and its data field.</summary>
        internal class Cell
        {
            public Header Row, Column;
            public PivotGridField DataField;
            public int RowIndex, ColumnIndex;
        }

        readonly PivotGridControl grid;
        public DataTable Table;
        public List<DataRow> Source = new List<DataRow>();
        public List<PivotGridField> RowFields = new List<PivotGridField>(), ColumnFields = new List<PivotGridField>(), DataFields = new List<PivotGridField>();
        public Header RowRoot, ColumnRoot;
        public List<Header> RowHeaders = new List<Header>(), ColumnHeaders = new List<Header>();
        public bool DataInRows;
        readonly Dictionary<long, List<int>> cellRows = new Dictionary<long, List<int>>();
        readonly Dictionary<string, object> summaries = new Dictionary<string, object>();
        readonly HashSet<string> computing = new HashSet<string>();
        readonly HashSet<int> made = new HashSet<int>();
        int ids;

        public PivotEngine(PivotGridControl grid) { this.grid = grid; }

        public int RowCount { get { return DataInRows ? RowHeaders.Count * Math.Max(1, DataFields.Count) : RowHeaders.Count; } }
        public int ColumnCount { get { return DataInRows ? ColumnHeaders.Count : ColumnHeaders.Count * Math.Max(1, DataFields.Count); } }

        public void Build(DataTable table)
        {
            Table = table;
            summaries.Clear(); cellRows.Clear(); made.Clear(); ids = 0;
            var fields = grid.Fields.Where(f => f.Visible).ToList();
            RowFields = fields.Where(f => f.Area == PivotArea.RowArea && Has(f)).OrderBy(f => f.AreaIndex).ToList();
            ColumnFields = fields.Where(f => f.Area == PivotArea.ColumnArea && Has(f)).OrderBy(f => f.AreaIndex).ToList();
            DataFields = fields.Where(f => f.Area == PivotArea.DataArea && (Has(f) || !string.IsNullOrEmpty(f.UnboundExpression) || f.SummaryType == PivotSummaryType.Custom || f.UnboundType != UnboundColumnType.Bound)).OrderBy(f => f.AreaIndex).ToList();
            DataInRows = grid.OptionsDataField.Area == PivotDataArea.RowArea && DataFields.Count > 1;

            Source = new List<DataRow>();
            if (table != null)
            {
                var filters = grid.Fields.Where(f => Has(f) && f.FilterValues.HasFilter).ToList();
                foreach (DataRow r in table.Rows)
                {
                    if (r.RowState == DataRowState.Deleted) continue;
                    if (filters.All(f => f.FilterValues.Passes(GroupValue(f, r)))) Source.Add(r);
                }
            }

            RowRoot = BuildTree(RowFields);
            ColumnRoot = BuildTree(ColumnFields);
            // the rows of each (row group, column group) pair
            var rowOf = new Dictionary<int, List<Header>>();
            Index(RowRoot, rowOf);
            var colOf = new Dictionary<int, List<Header>>();
            Index(ColumnRoot, colOf);
            for (int i = 0; i < Source.Count; i++)
                foreach (var rh in rowOf[i])
                    foreach (var ch in colOf[i])
                    {
                        long key = Key(rh, ch);
                        if (!cellRows.TryGetValue(key, out var l)) cellRows[key] = l = new List<int>();
                        l.Add(i);
                    }

            SortTree(RowRoot, RowFields);
            SortTree(ColumnRoot, ColumnFields);
            // a pivot of no rows shows no cells
            RowHeaders = Source.Count == 0 ? new List<Header>() : Flatten(RowRoot, RowFields, true);
            ColumnHeaders = Source.Count == 0 ? new List<Header>() : Flatten(ColumnRoot, ColumnFields, false);
        }

        bool Has(PivotGridField f) { return Table != null && Table.Columns.Contains(f.FieldName); }

        static long Key(Header r, Header c) { return ((long)r.Id << 32) | (uint)c.Id; }

        void Index(Header h, Dictionary<int, List<Header>> map)
        {
            foreach (var i in h.Rows)
            {
                if (!map.TryGetValue(i, out var l)) map[i] = l = new List<Header>();
                l.Add(h);
            }
            foreach (var c in h.Children) Index(c, map);
        }

        /// <summary>The value a row gives a field: the column's value, grouped by the field's date interval.</summary>
        public object GroupValue(PivotGridField f, DataRow r)
        {
            object v = r[f.FieldName];
            if (v is DBNull) return null;
            if (v is DateTime d)
            {
                // Intervals not listed in this switch leave the value as it is, ungrouped, in this
                // stub, while DevExpress groups them too. Numeric is one of them.
                switch (f.GroupInterval)
                {
                    case PivotGroupInterval.Date: return d.Date;
                    case PivotGroupInterval.DateDay: return d.Day;
                    case PivotGroupInterval.DateDayOfWeek: return d.DayOfWeek;
                    case PivotGroupInterval.DateDayOfYear: return d.DayOfYear;
                    case PivotGroupInterval.DateWeekOfYear: return CultureInfo.CurrentCulture.Calendar.GetWeekOfYear(d, CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek);
                    case PivotGroupInterval.DateMonth: return d.Month;
                    case PivotGroupInterval.DateQuarter: return (d.Month - 1) / 3 + 1;
                    case PivotGroupInterval.DateYear: return d.Year;
                }
            }
            if (f.GroupInterval == PivotGroupInterval.Alphabetical && v is string s && s.Length > 0) return s.Substring(0, 1);
            return v;
        }

        static readonly object NullKey = new object();

        Header BuildTree(List<PivotGridField> fields)
        {
            var root = new Header { Values = new object[fields.Count], Level = 0, ValueType = PivotGridValueType.GrandTotal, Fields = fields, Id = ids++ };
            for (int i = 0; i < Source.Count; i++)
            {
                var h = root;
                h.Rows.Add(i);
                for (int l = 0; l < fields.Count; l++)
                {
                    object v = GroupValue(fields[l], Source[i]);
                    if (!h.ChildIndex.TryGetValue(v ?? NullKey, out var child))
                    {
                        var vals = (object[])h.Values.Clone();
                        vals[l] = v;
                        child = new Header { Values = vals, Level = l + 1, ValueType = PivotGridValueType.Value, Parent = h, Fields = fields, Id = ids++ };
                        h.Children.Add(child);
                        h.ChildIndex[v ?? NullKey] = child;
                    }
                    child.Rows.Add(i);
                    h = child;
                }
            }
            return root;
        }

        void SortTree(Header h, List<PivotGridField> fields)
        {
            if (h.Children.Count == 0) return;
            var f = fields[h.Level];
            IEnumerable<Header> sorted;
            var by = f.SortBySummaryInfo.Field ?? (string.IsNullOrEmpty(f.SortBySummaryInfo.FieldName) ? null : grid.Fields[f.SortBySummaryInfo.FieldName]);
            bool desc = f.SortOrder == PivotSortOrder.Descending;
            if (by != null)
            {
                Func<Header, decimal> key = c => ToDecimal(fields == RowFields ? Summary(c, ColumnRoot, by) : Summary(RowRoot, c, by));
                sorted = desc ? h.Children.OrderByDescending(key) : h.Children.OrderBy(key);
            }
            else if (f.SortMode == PivotSortMode.None)
                sorted = h.Children;
            else
            {
                // Every sort mode but None sorts by the group value here. DevExpress sorts
                // DisplayText mode by the shown text and Custom mode through the CustomFieldSort
                // event.
                var cmp = Comparer<object>.Create(CompareValues);
                sorted = desc ? h.Children.OrderByDescending(c => c.Values[h.Level], cmp) : h.Children.OrderBy(c => c.Values[h.Level], cmp);
            }
            var list = sorted.ToList();
            // TopValueCount is always taken as a number of values in this stub, while DevExpress
            // also reads it as a percent or a sum when the field's TopValueType says so.
            if (f.TopValueCount > 0 && list.Count > f.TopValueCount)
            {
                var rest = list.Skip(f.TopValueCount).ToList();
                list = list.Take(f.TopValueCount).ToList();
                if (f.TopValueShowOthers)
                {
                    // the values past the top ones, as one "Others" value
                    var vals = (object[])h.Values.Clone();
                    vals[h.Level] = "Others";
                    var others = new Header { Values = vals, Level = h.Level + 1, ValueType = PivotGridValueType.Value, Parent = h, Fields = fields, Id = ids++ };
                    made.Add(others.Id);
                    others.Rows = rest.SelectMany(c => c.Rows).OrderBy(i => i).ToList();
                    list.Add(others);
                }
            }
            h.Children = list;
            foreach (var c in list) SortTree(c, fields);
        }

        internal static int CompareValues(object a, object b)
        {
            if (a == null) return b == null ? 0 : -1;
            if (b == null) return 1;
            if (a is IComparable ca && a.GetType() == b.GetType()) return ca.CompareTo(b);
            if (Export.TableExport.IsNumber(a) && Export.TableExport.IsNumber(b)) return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b));
            return string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture);
        }

        /// <summary>Headers in shown order: groups, a total after a group of several (when totals are shown), the grand total last.</summary>
        List<Header> Flatten(Header root, List<PivotGridField> fields, bool rows)
        {
            var o = grid.OptionsView;
            bool totals = rows ? o.ShowRowTotals : o.ShowColumnTotals;
            bool grand = rows ? o.ShowRowGrandTotals : o.ShowColumnGrandTotals;
            bool near = rows ? o.RowTotalsLocation == PivotRowTotalsLocation.Near || o.RowTotalsLocation == PivotRowTotalsLocation.Tree : o.ColumnTotalsLocation == PivotTotalsLocation.Near;
            var list = new List<Header>();
            Action<Header> walk = null;
            walk = h =>
            {
                foreach (var c in h.Children)
                {
                    if (c.Level == fields.Count || c.Children.Count == 0) { list.Add(c); continue; }
                    var f = fields[c.Level - 1];
                    bool show = totals && f.TotalsVisibility != PivotTotalsVisibility.None && (c.Children.Count > 1 || o.ShowTotalsForSingleValues);
                    var total = new Header { Values = c.Values, Level = c.Level, ValueType = PivotGridValueType.Total, Parent = c.Parent, Fields = fields, Id = c.Id, Rows = c.Rows, Children = c.Children };
                    if (show && near) list.Add(total);
                    walk(c);
                    if (show && !near) list.Add(total);
                }
            };
            walk(root);
            if (fields.Count == 0 || (grand && (root.Children.Count > 1 || o.ShowGrandTotalsForSingleValues || fields.Count > 1 || root.Children.Count == 0))) list.Add(root);
            return list;
        }

        // ---- cells ----
        public Cell CellAt(int columnIndex, int rowIndex)
        {
            int n = Math.Max(1, DataFields.Count);
            var c = new Cell { RowIndex = rowIndex, ColumnIndex = columnIndex };
            if (DataInRows)
            {
                c.Row = RowHeaders[rowIndex / n]; c.Column = ColumnHeaders[columnIndex];
                c.DataField = DataFields.Count > 0 ? DataFields[rowIndex % n] : null;
            }
            else
            {
                c.Row = RowHeaders[rowIndex]; c.Column = ColumnHeaders[columnIndex / n];
                c.DataField = DataFields.Count > 0 ? DataFields[columnIndex % n] : null;
            }
            return c;
        }

        /// <summary>The source rows of a (row, column) pair; a pair of a group made after grouping ("Others") is worked out from the two.</summary>
        public List<int> RowsOf(Header row, Header column)
        {
            long key = Key(row, column);
            if (cellRows.TryGetValue(key, out var l)) return l;
            if (!made.Contains(row.Id) && !made.Contains(column.Id)) return new List<int>();
            var cols = new HashSet<int>(column.Rows);
            l = row.Rows.Where(cols.Contains).ToList();
            cellRows[key] = l;
            return l;
        }

        public PivotDrillDownDataSource DrillDown(Header row, Header column)
        {
            return new PivotDrillDownDataSource(Table ?? new DataTable(), RowsOf(row, column).Select(i => Source[i]).ToList());
        }

        /// <summary>The summary of a data field over the rows of a (row, column) pair.</summary>
        public object Summary(Header row, Header column, PivotGridField f)
        {
            if (f == null || row == null || column == null) return null;
            string key = row.Id + "/" + column.Id + "/" + f.GetHashCode();
            if (summaries.TryGetValue(key, out var v)) return v;
            if (!computing.Add(key)) return null;
            try
            {
                v = Compute(row, column, f);
            }
            finally { computing.Remove(key); }
            summaries[key] = v;
            return v;
        }

        object Compute(Header row, Header column, PivotGridField f)
        {
            var rows = RowsOf(row, column);
            bool bound = Has(f);
            bool expression = !string.IsNullOrEmpty(f.UnboundExpression);
            // an expression works on the cell's summaries (grid mode UseSummaryValues, field mode Default),
            // else an unbound field's expression works on each source row and its results are summarized
            bool useSummaries = expression && f.UnboundExpressionMode == FieldUnboundExpressionMode.Default && grid.OptionsData.DataFieldUnboundExpressionMode == DataFieldUnboundExpressionMode.UseSummaryValues;
            bool perRow = expression && !useSummaries && !bound;
            object result = null;
            int count = 0; decimal sum = 0; object min = null, max = null;
            // An unbound field with no expression gets no values here, so its cells stay null
            // unless its summary type is Custom. DevExpress asks for such values through the
            // CustomUnboundFieldData event.
            if (bound || perRow)
            {
                foreach (var i in rows)
                {
                    object x = perRow ? RowValue(f, Source[i]) : Source[i][f.FieldName];
                    if (x is DBNull || x == null) continue;
                    count++;
                    if (Export.TableExport.IsNumber(x) || x is string) sum += ToDecimal(x);
                    if (min == null || CompareValues(x, min) < 0) min = x;
                    if (max == null || CompareValues(x, max) > 0) max = x;
                }
            }
            if (useSummaries)
                result = new ExpressionEvaluator(name => Summary(row, column, FieldByExpressionName(name))).Evaluate(f.UnboundExpression);
            else if (bound || perRow)
            {
                // Only Count, Sum, Average, Min and Max are worked out here, so any other summary
                // type, such as StdDev or Var, leaves the cell null in this stub, while DevExpress
                // computes those summaries too.
                switch (f.SummaryType)
                {
                    case PivotSummaryType.Count: result = count; break;
                    case PivotSummaryType.Sum: result = count == 0 ? (object)null : sum; break;
                    case PivotSummaryType.Average: result = count == 0 ? (object)null : sum / count; break;
                    case PivotSummaryType.Min: result = min; break;
                    case PivotSummaryType.Max: result = max; break;
                }
            }
            if (f.SummaryType == PivotSummaryType.Custom)
            {
                var e = new PivotGridCustomSummaryEventArgs(this, row, column, f) { CustomValue = useSummaries ? result : null };
                grid.RaiseCustomSummary(e);
                result = e.CustomValue;
            }
            return result;
        }

        readonly HashSet<PivotGridField> rowComputing = new HashSet<PivotGridField>();

        /// <summary>An unbound field's expression on one source row: a field it names gives its column's value on that row,
        /// or its own expression's value there.</summary>
        object RowValue(PivotGridField f, DataRow r)
        {
            if (!rowComputing.Add(f)) return null;
            try
            {
                return new ExpressionEvaluator(name =>
                {
                    var g = FieldByExpressionName(name);
                    if (g == null) return null;
                    if (Has(g)) return r[g.FieldName] is DBNull ? null : r[g.FieldName];
                    return string.IsNullOrEmpty(g.UnboundExpression) ? null : RowValue(g, r);
                }).Evaluate(f.UnboundExpression);
            }
            finally { rowComputing.Remove(f); }
        }

        PivotGridField FieldByExpressionName(string name)
        {
            return grid.Fields.FirstOrDefault(x => x.ExpressionFieldName == name) ?? grid.Fields[name];
        }

        /// <summary>The value a cell shows: the summary, as the field's SummaryDisplayType says.</summary>
        public object ShownValue(Cell c)
        {
            var f = c.DataField;
            object v = Summary(c.Row, c.Column, f);
            var rows = Running(c.Row, RowRoot);
            var cols = Running(c.Column, ColumnRoot);
            if (v != null && (rows.Count > 1 || cols.Count > 1))
                v = rows.SelectMany(r => cols.Select(k => Summary(r, k, f))).Where(x => x != null).Aggregate(0m, (a, x) => a + ToDecimal(x));
            if (f == null || f.SummaryDisplayType == PivotSummaryDisplayType.Default || v == null) return v;
            switch (f.SummaryDisplayType)
            {
                case PivotSummaryDisplayType.PercentOfColumn: return Ratio(v, Summary(c.Row.Parent ?? c.Row, c.Column, f));
                case PivotSummaryDisplayType.PercentOfRow: return Ratio(v, Summary(c.Row, c.Column.Parent ?? c.Column, f));
                case PivotSummaryDisplayType.PercentOfColumnGrandTotal: return Ratio(v, Summary(RowRoot, c.Column, f));
                case PivotSummaryDisplayType.PercentOfRowGrandTotal: return Ratio(v, Summary(c.Row, ColumnRoot, f));
                case PivotSummaryDisplayType.PercentOfGrandTotal: return Ratio(v, Summary(RowRoot, ColumnRoot, f));
                case PivotSummaryDisplayType.RankInColumnLargestToSmallest: return Rank(c, f, true, true);
                case PivotSummaryDisplayType.RankInColumnSmallestToLargest: return Rank(c, f, true, false);
                case PivotSummaryDisplayType.RankInRowLargestToSmallest: return Rank(c, f, false, true);
                case PivotSummaryDisplayType.RankInRowSmallestToLargest: return Rank(c, f, false, false);
                case PivotSummaryDisplayType.Index:
                    {
                        decimal cell = ToDecimal(v), gt = ToDecimal(Summary(RowRoot, ColumnRoot, f));
                        decimal rt = ToDecimal(Summary(c.Row, ColumnRoot, f)), ct = ToDecimal(Summary(RowRoot, c.Column, f));
                        return rt * ct == 0 ? (object)null : cell * gt / (rt * ct);
                    }
            }
            return v;
        }

        /// <summary>The headers a running total of this header adds up: itself and the values of its field shown before it,
        /// within its group, or throughout the grid when OptionsData.AllowCrossGroupVariation is on.</summary>
        List<Header> Running(Header h, Header root)
        {
            var f = h.LastField;
            if (f == null || !f.RunningTotal || h.Parent == null) return new List<Header> { h };
            var level = new List<Header>();
            Action<Header> walk = null;
            walk = x => { foreach (var k in x.Children) { if (k.Level == h.Level) level.Add(k); else walk(k); } };
            walk(grid.OptionsData.AllowCrossGroupVariation ? root : h.Parent);
            int i = level.FindIndex(x => x.Id == h.Id);
            return i < 0 ? new List<Header> { h } : level.Take(i + 1).ToList();
        }

        static object Ratio(object v, object total)
        {
            decimal t = ToDecimal(total);
            return t == 0 ? (object)null : ToDecimal(v) / t;
        }

        object Rank(Cell c, PivotGridField f, bool inColumn, bool largestFirst)
        {
            var self = inColumn ? c.Row : c.Column;
            if (self.Parent == null) return null;
            decimal mine = ToDecimal(Summary(c.Row, c.Column, f));
            int rank = 1;
            foreach (var sib in self.Parent.Children)
            {
                if (sib.Id == self.Id) continue;
                object o = inColumn ? Summary(sib, c.Column, f) : Summary(c.Row, sib, f);
                if (o == null) continue;
                decimal d = ToDecimal(o);
                if (largestFirst ? d > mine : d < mine) rank++;
            }
            return rank;
        }

        public string DisplayText(Cell c)
        {
            object v = grid.CellValueOf(c);
            var f = c.DataField;
            if (v == null || v is DBNull) return "";
            var fmt = f?.CellFormat;
            if (fmt != null && !string.IsNullOrEmpty(fmt.FormatString)) return DevExpress.XtraGrid.Views.Base.ColumnView.FormatValue(fmt.FormatString, v);
            if (f != null && f.SummaryDisplayType >= PivotSummaryDisplayType.PercentOfColumn && f.SummaryDisplayType <= PivotSummaryDisplayType.PercentOfGrandTotal && v is IFormattable p)
                return p.ToString("P2", CultureInfo.CurrentCulture);
            if (v is decimal || v is double || v is float) return ((IFormattable)v).ToString("#,0.##", CultureInfo.CurrentCulture);
            return Convert.ToString(v, CultureInfo.CurrentCulture);
        }

        /// <summary>A row/column field's value at a cell; Nothing where the cell is a total of that field.</summary>
        public object FieldValueAt(Cell c, PivotGridField field)
        {
            int i = RowFields.IndexOf(field);
            if (i >= 0) return i < c.Row.Level ? c.Row.Values[i] : null;
            i = ColumnFields.IndexOf(field);
            if (i >= 0) return i < c.Column.Level ? c.Column.Values[i] : null;
            if (field == c.DataField) return field.Caption;
            return null;
        }

        public Header Find(Header root, List<PivotGridField> fields, object[] values)
        {
            var h = root;
            if (values == null) return root;
            for (int l = 0; l < values.Length && l < fields.Count; l++)
            {
                object v = values[l];
                h = h.Children.FirstOrDefault(c => Equals(c.Values[l], v) || (c.Values[l] != null && v != null && c.Values[l].ToString() == v.ToString()));
                if (h == null) return null;
            }
            return h;
        }

        public List<object> VisibleValues(PivotGridField f)
        {
            int i = RowFields.IndexOf(f);
            var headers = i >= 0 ? RowHeaders : ColumnHeaders;
            if (i < 0) i = ColumnFields.IndexOf(f);
            if (i < 0)
                return Source.Select(r => Has(f) ? GroupValue(f, r) : null).Distinct().OrderBy(x => x, Comparer<object>.Create(CompareValues)).ToList();
            var list = new List<object>();
            foreach (var h in headers)
                if (h.ValueType == PivotGridValueType.Value && !list.Contains(h.Values[i])) list.Add(h.Values[i]);
            return list;
        }

        internal static decimal ToDecimal(object v)
        {
            if (v == null || v is DBNull) return 0m;
            try { return Convert.ToDecimal(v, CultureInfo.CurrentCulture); }
            catch (Exception) { return 0m; }
        }
    }

    /// <summary>Evaluates an unbound expression: [name] references, numbers, + - * /, comparisons (== = != &lt;&gt; &lt; &gt; &lt;= &gt;=), And/Or/Not and Iif(c, a, b).</summary>
    internal class ExpressionEvaluator
    {
        readonly Func<string, object> lookup;
        string s; int p;
        public ExpressionEvaluator(Func<string, object> lookup) { this.lookup = lookup; }

        public object Evaluate(string expression)
        {
            s = expression ?? ""; p = 0;
            try
            {
                return Or();
            }
            catch (DivideByZeroException) { return null; }
            catch (Exception) { return null; }
        }

        void Ws() { while (p < s.Length && char.IsWhiteSpace(s[p])) p++; }
        bool Eat(string t)
        {
            Ws();
            if (string.Compare(s, p, t, 0, t.Length, StringComparison.OrdinalIgnoreCase) != 0) return false;
            if (char.IsLetter(t[0]) && p + t.Length < s.Length && char.IsLetterOrDigit(s[p + t.Length])) return false;
            p += t.Length; return true;
        }

        object Or() { var a = And(); while (Eat("Or") || Eat("||")) { var b = And(); a = Truth(a) || Truth(b); } return a; }
        object And() { var a = Not(); while (Eat("And") || Eat("&&")) { var b = Not(); a = Truth(a) && Truth(b); } return a; }
        object Not() { if (Eat("Not") || Eat("!")) return !Truth(Not()); return Cmp(); }
        object Cmp()
        {
            var a = Add();
            while (true)
            {
                if (Eat("==") || Eat("=")) a = Compare(a, Add()) == 0;
                else if (Eat("!=") || Eat("<>")) a = Compare(a, Add()) != 0;
                else if (Eat("<=")) a = Compare(a, Add()) <= 0;
                else if (Eat(">=")) a = Compare(a, Add()) >= 0;
                else if (Eat("<")) a = Compare(a, Add()) < 0;
                else if (Eat(">")) a = Compare(a, Add()) > 0;
                else return a;
            }
        }
        object Add()
        {
            var a = Mul();
            while (true)
            {
                if (Eat("+")) { var b = Mul(); a = a is string || b is string ? (object)(Convert.ToString(a) + Convert.ToString(b)) : Num(a) + Num(b); }
                else if (Eat("-")) a = Num(a) - Num(Mul());
                else return a;
            }
        }
        object Mul()
        {
            var a = Unary();
            while (true)
            {
                if (Eat("*")) a = Num(a) * Num(Unary());
                else if (Eat("/")) { var b = Num(Unary()); if (b == 0) throw new DivideByZeroException(); a = Num(a) / b; }
                else if (Eat("%")) { var b = Num(Unary()); if (b == 0) throw new DivideByZeroException(); a = Num(a) % b; }
                else return a;
            }
        }
        object Unary() { if (Eat("-")) return -Num(Unary()); if (Eat("+")) return Num(Unary()); return Primary(); }
        object Primary()
        {
            Ws();
            if (Eat("("))
            {
                var v = Or(); Eat(")"); return v;
            }
            if (Eat("Iif"))
            {
                Eat("(");
                var cond = Or(); Eat(",");
                var a = SafeBranch(); Eat(",");
                var b = SafeBranch(); Eat(")");
                return Truth(cond) ? a.Item1 : b.Item1;
            }
            if (Eat("True")) return true;
            if (Eat("False")) return false;
            if (Eat("?") || Eat("Null")) return null;
            if (p < s.Length && s[p] == '[')
            {
                int e = s.IndexOf(']', p);
                string name = s.Substring(p + 1, e - p - 1);
                p = e + 1;
                return lookup(name);
            }
            if (p < s.Length && s[p] == '\'')
            {
                int e = s.IndexOf('\'', p + 1);
                string t = s.Substring(p + 1, e - p - 1); p = e + 1; return t;
            }
            int st = p;
            while (p < s.Length && (char.IsDigit(s[p]) || s[p] == '.')) p++;
            if (p > st) return decimal.Parse(s.Substring(st, p - st), CultureInfo.InvariantCulture);
            // Any other name ends here, including every function of the DevExpress criteria
            // language but Iif, such as Abs or Round. Evaluate then gives null for the whole
            // expression, while DevExpress evaluates those functions.
            throw new FormatException("expression");
        }

        /// <summary>A branch of Iif: evaluated, with a division by zero giving Nothing instead of failing the whole Iif.</summary>
        Tuple<object> SafeBranch()
        {
            int depth = 0, start = p;
            try { return Tuple.Create(Or()); }
            catch (DivideByZeroException)
            {
                // skip the rest of this branch
                p = start;
                while (p < s.Length)
                {
                    char ch = s[p];
                    if (ch == '(') depth++;
                    else if (ch == ')') { if (depth == 0) break; depth--; }
                    else if (ch == ',' && depth == 0) break;
                    else if (ch == '[') { p = s.IndexOf(']', p); }
                    p++;
                }
                return Tuple.Create<object>(null);
            }
        }

        static bool Truth(object v) { return v is bool b ? b : v != null && PivotEngine.ToDecimal(v) != 0; }
        static decimal Num(object v) { return PivotEngine.ToDecimal(v); }
        static int Compare(object a, object b)
        {
            if ((a == null || Export.TableExport.IsNumber(a)) && (b == null || Export.TableExport.IsNumber(b))) return Num(a).CompareTo(Num(b));
            return PivotEngine.CompareValues(a, b);
        }
    }
}
