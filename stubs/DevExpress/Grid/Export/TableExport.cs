// Stands in for DevExpress (the export engine behind ExportToXlsx/Xls/Csv/Text/Html/Pdf): writes the table a view
// shows to the file named; .xlsx (and .xls, with xlsx content) through ClosedXML, text formats as plain text.
using System;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using ClosedXML.Excel;

namespace DevExpress.Export
{
    internal static class TableExport
    {
        /// <summary>Marks a table whose rows already hold their captions (a document of several tables).</summary>
        public const string NoHeader = "NoHeader";
        static bool Headed(DataTable t) { return !t.ExtendedProperties.ContainsKey(NoHeader); }

        public static void Xlsx(DataTable table, string path, string title = null)
        {
            // ClosedXML saves under xlsx names only: an .xls file gets the same workbook through a stream.
            if (string.Equals(Path.GetExtension(path), ".xls", StringComparison.OrdinalIgnoreCase))
            {
                // The file therefore holds an xlsx package under the .xls name, not the binary
                // Excel 97-2003 format that DevExpress ExportToXls writes.
                using (var fs = File.Create(path)) Xlsx(table, fs, title);
                return;
            }
            using (var wb = new XLWorkbook())
            {
                Fill(wb.Worksheets.Add(SheetName(table.TableName)), table, title);
                wb.SaveAs(path);
            }
        }

        public static void Xlsx(DataTable table, Stream stream, string title = null)
        {
            using (var wb = new XLWorkbook())
            {
                Fill(wb.Worksheets.Add(SheetName(table.TableName)), table, title);
                string tmp = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".xlsx");
                try
                {
                    wb.SaveAs(tmp);
                    var bytes = File.ReadAllBytes(tmp);
                    stream.Write(bytes, 0, bytes.Length);
                }
                finally { if (File.Exists(tmp)) File.Delete(tmp); }
            }
        }

        /// <summary>Writes the captions in bold on the first row (after an optional title row) and the values below.</summary>
        public static void Fill(IXLWorksheet ws, DataTable table, string title = null)
        {
            // Only the captions and the raw values are written. The view's appearance, its
            // grouping and its summaries, which a DevExpress export can carry into the sheet, are
            // all left out.
            int r = 1;
            if (!string.IsNullOrEmpty(title)) { ws.Cell(r, 1).Value = title; ws.Cell(r, 1).Style.Font.Bold = true; r++; }
            if (Headed(table))
                for (int c = 0; c < table.Columns.Count; c++)
                {
                    ws.Cell(r, c + 1).Value = table.Columns[c].Caption;
                    ws.Cell(r, c + 1).Style.Font.Bold = true;
                }
            else r--;
            foreach (DataRow row in table.Rows)
            {
                r++;
                for (int c = 0; c < table.Columns.Count; c++) SetCell(ws.Cell(r, c + 1), row[c]);
            }
            if (table.Columns.Count > 0) ws.Columns(1, table.Columns.Count).AdjustToContents();
        }

        internal static void SetCell(IXLCell cell, object v)
        {
            if (v == null || v is DBNull) return;
            if (v is string s) { cell.SetValue(s); return; }
            if (v is DateTime d) { cell.SetValue(d); return; }
            if (v is bool b) { cell.SetValue(b); return; }
            if (v is IConvertible && IsNumber(v)) { cell.SetValue(Convert.ToDouble(v, CultureInfo.InvariantCulture)); return; }
            cell.SetValue(Convert.ToString(v, CultureInfo.CurrentCulture));
        }

        internal static bool IsNumber(object v)
        {
            return v is byte || v is sbyte || v is short || v is ushort || v is int || v is uint || v is long || v is ulong || v is float || v is double || v is decimal;
        }

        static string SheetName(string name)
        {
            if (string.IsNullOrWhiteSpace(name)) return "Sheet";
            var clean = new string(name.Where(ch => "[]*?/\\:".IndexOf(ch) < 0).ToArray());
            return clean.Length > 31 ? clean.Substring(0, 31) : clean.Length == 0 ? "Sheet" : clean;
        }

        public static void Text(DataTable table, string path, string separator)
        {
            var sb = new StringBuilder();
            if (Headed(table)) sb.AppendLine(string.Join(separator, table.Columns.Cast<DataColumn>().Select(c => Quote(c.Caption, separator))));
            foreach (DataRow row in table.Rows)
                sb.AppendLine(string.Join(separator, row.ItemArray.Select(v => Quote(Convert.ToString(v is DBNull ? null : v, CultureInfo.CurrentCulture), separator))));
            File.WriteAllText(path, sb.ToString(), Encoding.UTF8);
        }

        static string Quote(string s, string sep)
        {
            s = s ?? "";
            return s.Contains(sep) || s.Contains("\"") || s.Contains("\n") ? "\"" + s.Replace("\"", "\"\"") + "\"" : s;
        }

        public static void Html(DataTable table, string path, string title = null)
        {
            File.WriteAllText(path, HtmlText(table, title), Encoding.UTF8);
        }

        internal static string HtmlText(DataTable table, string title)
        {
            var sb = new StringBuilder();
            // A bare bordered table with no styles, whereas the DevExpress HTML export carries the
            // view's appearance.
            sb.Append("<html><head><meta charset=\"utf-8\"><title>").Append(WebUtility.HtmlEncode(title ?? table.TableName)).Append("</title></head><body>");
            if (!string.IsNullOrEmpty(title)) sb.Append("<h3>").Append(WebUtility.HtmlEncode(title)).Append("</h3>");
            sb.Append("<table border=\"1\" cellspacing=\"0\">");
            if (Headed(table))
            {
                sb.Append("<tr>");
                foreach (DataColumn c in table.Columns) sb.Append("<th>").Append(WebUtility.HtmlEncode(c.Caption)).Append("</th>");
                sb.Append("</tr>");
            }
            foreach (DataRow row in table.Rows)
            {
                sb.Append("<tr>");
                foreach (var v in row.ItemArray)
                    sb.Append(IsNumber(v) ? "<td align=\"right\">" : "<td>").Append(WebUtility.HtmlEncode(Convert.ToString(v is DBNull ? null : v, CultureInfo.CurrentCulture))).Append("</td>");
                sb.Append("</tr>");
            }
            sb.Append("</table></body></html>");
            return sb.ToString();
        }

        /// <summary>A plain RTF document: the captions and the rows as tab-separated lines.</summary>
        public static string Rtf(DataTable table)
        {
            Func<string, string> esc = t =>
            {
                var b = new StringBuilder();
                foreach (char ch in t ?? "")
                {
                    if (ch == '\\' || ch == '{' || ch == '}') b.Append('\\').Append(ch);
                    else if (ch > 127) b.Append("\\u").Append((int)ch).Append('?');
                    else b.Append(ch);
                }
                return b.ToString();
            };
            var sb = new StringBuilder("{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs18 ");
            if (Headed(table)) sb.Append("\\b ").Append(string.Join("\\tab ", table.Columns.Cast<DataColumn>().Select(c => esc(c.Caption)))).Append("\\b0\\par ");
            foreach (DataRow row in table.Rows)
                sb.Append(string.Join("\\tab ", row.ItemArray.Select(v => esc(Convert.ToString(v is DBNull ? null : v, CultureInfo.CurrentCulture))))).Append("\\par ");
            return sb.Append('}').ToString();
        }

        /// <summary>A plain PDF: the title and the rows as lines of fixed-width text (Courier, WinAnsi), one page per 60 lines.</summary>
        public static void Pdf(DataTable table, string path, string title = null)
        {
            // Each column is cut to at most 30 characters and drawn as fixed-width text, so longer
            // values lose their ends. DevExpress instead prints the view's styled cells.
            var widths = table.Columns.Cast<DataColumn>().Select(c => Math.Min(30, Math.Max(c.Caption.Length,
                table.Rows.Cast<DataRow>().Select(r => Convert.ToString(r[c] is DBNull ? null : r[c], CultureInfo.CurrentCulture).Length).DefaultIfEmpty(0).Max()))).ToArray();
            Func<object[], string> line = vals => string.Join(" ", vals.Select((v, i) =>
            {
                string s = Convert.ToString(v is DBNull ? null : v, CultureInfo.CurrentCulture) ?? "";
                if (s.Length > widths[i]) s = s.Substring(0, widths[i]);
                return IsNumber(v) ? s.PadLeft(widths[i]) : s.PadRight(widths[i]);
            }));
            var lines = new System.Collections.Generic.List<string>();
            if (!string.IsNullOrEmpty(title)) { lines.Add(title); lines.Add(""); }
            if (Headed(table)) lines.Add(line(table.Columns.Cast<DataColumn>().Select(c => (object)c.Caption).ToArray()));
            foreach (DataRow r in table.Rows) lines.Add(line(r.ItemArray));
            int maxChars = Math.Max(80, lines.Max(l => l.Length));
            double fontSize = Math.Max(4, Math.Min(10, 800.0 / (maxChars * 0.6)));
            PdfWriter.Write(path, lines, fontSize);
        }
    }
}
