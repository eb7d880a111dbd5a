// Stands in for DevExpress (DevExpress.XtraPivotGrid.PivotFileDataSource and the pivot's saved files): a saved
// pivot is an XML data set holding the fields (area, order, summary, format...) and the source rows; opening it
// as a pivot's DataSource gives back the same fields and rows.
using System;
using System.Data;
using System.IO;
using System.Linq;
using DevExpress.Data;
using DevExpress.Data.PivotGrid;
using DevExpress.Utils;

namespace DevExpress.XtraPivotGrid
{
    public class PivotFileDataSource : IDisposable
    {
        DataSet set;

        public PivotFileDataSource() { }
        public PivotFileDataSource(string fileName)
        {
            set = new DataSet();
            set.ReadXml(fileName, XmlReadMode.ReadSchema);
        }
        public PivotFileDataSource(Stream stream)
        {
            set = new DataSet();
            set.ReadXml(stream, XmlReadMode.ReadSchema);
        }

        public void Dispose() { set?.Dispose(); }

        internal static void Save(PivotGridControl grid, DataTable data, string path)
        {
            using (var fs = new FileStream(path, FileMode.Create, FileAccess.Write)) Save(grid, data, fs);
        }

        internal static void Save(PivotGridControl grid, DataTable data, Stream stream)
        {
            var ds = new DataSet("PivotGrid");
            var f = ds.Tables.Add("PivotFields");
            foreach (var c in new[] { "FieldName", "Name", "Caption", "Area", "AreaIndex", "Visible", "SummaryType", "SummaryDisplayType", "GroupInterval", "SortOrder", "UnboundType", "UnboundExpression", "FormatType", "FormatString", "TopValueCount", "Tag" })
                f.Columns.Add(c, typeof(string));
            foreach (var x in grid.Fields)
                f.Rows.Add(x.FieldName, x.Name, x.Caption, x.Area.ToString(), x.AreaIndex.ToString(), x.Visible.ToString(), x.SummaryType.ToString(), x.SummaryDisplayType.ToString(),
                    x.GroupInterval.ToString(), x.SortOrder.ToString(), x.UnboundType.ToString(), x.UnboundExpression, x.CellFormat.FormatType.ToString(), x.CellFormat.FormatString, x.TopValueCount.ToString(), x.Tag?.ToString());
            var o = ds.Tables.Add("PivotOptions");
            o.Columns.Add("DataFieldArea"); o.Columns.Add("UnboundMode");
            o.Rows.Add(grid.OptionsDataField.Area.ToString(), grid.OptionsData.DataFieldUnboundExpressionMode.ToString());
            if (data != null) { var d = data.Copy(); d.TableName = "PivotData"; ds.Tables.Add(d); }
            ds.WriteXml(stream, XmlWriteMode.WriteSchema);
        }

        static T Parse<T>(object v) where T : struct { return Enum.TryParse(Convert.ToString(v), out T r) ? r : default(T); }

        internal void ApplyFields(PivotGridControl grid)
        {
            if (set == null || !set.Tables.Contains("PivotFields")) return;
            grid.BeginUpdate();
            try
            {
                grid.Fields.Clear();
                foreach (DataRow r in set.Tables["PivotFields"].Rows)
                {
                    var x = new PivotGridField { FieldName = Convert.ToString(r["FieldName"]), Name = r["Name"] as string, Caption = r["Caption"] as string };
                    x.Area = Parse<PivotArea>(r["Area"]);
                    x.AreaIndex = int.TryParse(Convert.ToString(r["AreaIndex"]), out var ai) ? ai : -1;
                    x.Visible = Convert.ToString(r["Visible"]) != "False";
                    x.SummaryType = Parse<PivotSummaryType>(r["SummaryType"]);
                    x.SummaryDisplayType = Parse<PivotSummaryDisplayType>(r["SummaryDisplayType"]);
                    x.GroupInterval = Parse<PivotGroupInterval>(r["GroupInterval"]);
                    x.SortOrder = Parse<PivotSortOrder>(r["SortOrder"]);
                    x.UnboundType = Parse<UnboundColumnType>(r["UnboundType"]);
                    x.UnboundExpression = r["UnboundExpression"] as string;
                    x.CellFormat.FormatType = Parse<FormatType>(r["FormatType"]);
                    x.CellFormat.FormatString = r["FormatString"] as string ?? "";
                    x.TopValueCount = int.TryParse(Convert.ToString(r["TopValueCount"]), out var tv) ? tv : 0;
                    if (r.Table.Columns.Contains("Tag")) x.Tag = r["Tag"] as string;
                    grid.Fields.Add(x);
                }
                if (set.Tables.Contains("PivotOptions") && set.Tables["PivotOptions"].Rows.Count > 0)
                {
                    var o = set.Tables["PivotOptions"].Rows[0];
                    grid.OptionsDataField.Area = Parse<PivotDataArea>(o["DataFieldArea"]);
                    grid.OptionsData.DataFieldUnboundExpressionMode = Parse<DataFieldUnboundExpressionMode>(o["UnboundMode"]);
                }
            }
            finally { grid.EndUpdate(); }
        }

        internal void ApplyTo(PivotGridControl grid)
        {
            ApplyFields(grid);
            grid.DataSource = set != null && set.Tables.Contains("PivotData") ? set.Tables["PivotData"] : null;
        }
    }
}

namespace DevExpress.XtraPivotGrid.Customization
{
    public enum CustomizationFormStyle { Simple, Excel2007 }
}
