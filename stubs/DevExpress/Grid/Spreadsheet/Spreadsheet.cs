// Stands in for DevExpress (DevExpress.Spreadsheet, DevExpress.XtraSpreadsheet and the few DevExpress.Office /
// DevExpress.Utils types they use): a workbook model that hands on to ClosedXML, so what a job loads and saves is
// a real .xlsx with its sheets, values, formulas and formats (zero-based rows and columns as the callers use them).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using ClosedXML.Excel;

namespace DevExpress.Office
{
    public enum DocumentUnit { Document, Inch, Millimeter, Centimeter, Point }
}

namespace DevExpress.Utils
{
    public interface IBatchUpdateable
    {
        void BeginUpdate();
        void EndUpdate();
    }
}

namespace DevExpress.Spreadsheet
{
    public enum DocumentFormat { Undefined, Xlsx, Xls, Csv, Text, Xlsm, OpenXml = Xlsx }
    [Flags] public enum PasteSpecial { All = 0, Values = 1, Formulas = 2, NumberFormats = 4, Formats = 8 }
    public enum SpreadsheetHorizontalAlignment { General, Left, Center, Right, Fill, Justify, CenterContinuous, Distributed }
    public enum BorderLineStyle { None, Thin, Medium, Dashed, Dotted, Thick, Double, Hair }

    public interface ISpreadsheetComponent
    {
        void SaveDocument(string fileName);
        void SaveDocument(string fileName, DocumentFormat format);
        void SaveDocument(Stream stream, DocumentFormat format);
        bool LoadDocument(string fileName);
        bool LoadDocument(Stream stream, DocumentFormat format);
    }

    public interface IWorkbook : ISpreadsheetComponent, DevExpress.Utils.IBatchUpdateable, IDisposable
    {
        WorksheetCollection Worksheets { get; }
        SheetCollection Sheets { get; }
        StyleCollection Styles { get; }
        WorkbookOptions Options { get; }
        DevExpress.Office.DocumentUnit Unit { get; set; }
        void CalculateFull();
        bool Protect(string password, bool lockStructure, bool lockWindows);
        void AddService(Type serviceType, object serviceInstance);
        void ExportToPdf(string fileName);
    }

    public class CsvExportOptions
    {
        public char ValueSeparator { get; set; } = ',';
        public Encoding Encoding { get; set; } = Encoding.UTF8;
    }
    public class WorkbookExportOptions { public CsvExportOptions Csv { get; } = new CsvExportOptions(); }
    public class WorkbookOptions { public WorkbookExportOptions Export { get; } = new WorkbookExportOptions(); }

    /// <summary>A workbook: a ClosedXML workbook and the sheets wrapped over it.</summary>
    public class Workbook : IWorkbook
    {
        internal XLWorkbook Book;
        int updates;
        string savePath;

        public Workbook() { Book = new XLWorkbook(); Book.Worksheets.Add("Sheet1"); Worksheets = new WorksheetCollection(this); Sheets = new SheetCollection(this); Styles = new StyleCollection(this); }
        internal Workbook(XLWorkbook book) : this() { Attach(book); }

        public WorksheetCollection Worksheets { get; }
        public SheetCollection Sheets { get; }
        public StyleCollection Styles { get; }
        public WorkbookOptions Options { get; } = new WorkbookOptions();
        /// <summary>
        /// Unit is only stored here: no width, height or offset is converted by it. In DevExpress
        /// it sets the unit those sizes are measured in.
        /// </summary>
        public DevExpress.Office.DocumentUnit Unit { get; set; }
        internal event EventHandler Changed;
        internal void OnChanged() { if (updates == 0) Changed?.Invoke(this, EventArgs.Empty); }

        void Attach(XLWorkbook book)
        {
            savePath = null;
            Book?.Dispose();
            Book = book;
            Worksheets.Reset();
            OnChanged();
        }

        public void BeginUpdate() { updates++; }
        public void EndUpdate() { if (updates > 0) updates--; OnChanged(); }

        public bool LoadDocument(string fileName)
        {
            var ext = Path.GetExtension(fileName ?? "").ToLowerInvariant();
            // Any extension other than .csv and .txt is read as an xlsx package. DevExpress reads
            // binary Excel 97-2003 .xls files, but here such a file goes to ClosedXML, which reads
            // only xlsx packages.
            using (var fs = new FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                return LoadDocument(fs, ext == ".csv" ? DocumentFormat.Csv : ext == ".txt" ? DocumentFormat.Text : DocumentFormat.Xlsx);
        }

        public bool LoadDocument(Stream stream, DocumentFormat format)
        {
            if (format == DocumentFormat.Csv || format == DocumentFormat.Text)
            {
                var book = new XLWorkbook();
                var ws = book.Worksheets.Add("Sheet1");
                // Loading takes its separator and encoding from Options.Export. DevExpress takes
                // them from its import options instead.
                char sep = format == DocumentFormat.Text ? '\t' : Options.Export.Csv.ValueSeparator;
                using (var r = new StreamReader(stream, Options.Export.Csv.Encoding ?? Encoding.UTF8, true, 4096, true))
                {
                    string line; int row = 1;
                    // Each physical line becomes one row, so a quoted value that spans several
                    // lines is split across rows. The DevExpress CSV import keeps such a value in
                    // a single cell.
                    while ((line = r.ReadLine()) != null)
                    {
                        int col = 1;
                        foreach (var v in SplitCsv(line, sep)) ws.Cell(row, col++).Value = Guess(v);
                        row++;
                    }
                }
                Attach(book);
                return true;
            }
            // .xls files written by this stand-in hold xlsx content
            var ms = new MemoryStream();
            stream.CopyTo(ms);
            ms.Position = 0;
            Attach(new XLWorkbook(ms));
            return true;
        }

        static object Guess(string v)
        {
            // Only numbers written in the invariant format become numbers. Dates, booleans and
            // numbers in the current culture's format stay text, where DevExpress CSV import
            // recognizes them.
            if (double.TryParse(v, NumberStyles.Float, CultureInfo.InvariantCulture, out var d)) return d;
            return v;
        }

        static IEnumerable<string> SplitCsv(string line, char sep)
        {
            var sb = new StringBuilder(); bool q = false;
            for (int i = 0; i < line.Length; i++)
            {
                char c = line[i];
                if (q) { if (c == '"') { if (i + 1 < line.Length && line[i + 1] == '"') { sb.Append('"'); i++; } else q = false; } else sb.Append(c); }
                else if (c == '"') q = true;
                else if (c == sep) { yield return sb.ToString(); sb.Clear(); }
                else sb.Append(c);
            }
            yield return sb.ToString();
        }

        public void SaveDocument(string fileName)
        {
            var ext = Path.GetExtension(fileName ?? "").ToLowerInvariant();
            SaveDocument(fileName, ext == ".csv" ? DocumentFormat.Csv : ext == ".txt" ? DocumentFormat.Text : DocumentFormat.Xlsx);
        }

        public void SaveDocument(string fileName, DocumentFormat format)
        {
            using (var fs = new FileStream(fileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)) SaveDocument(fs, format);
        }

        public void SaveDocument(Stream stream, DocumentFormat format)
        {
            if (format == DocumentFormat.Csv || format == DocumentFormat.Text)
            {
                char sep = format == DocumentFormat.Text ? '\t' : Options.Export.Csv.ValueSeparator;
                var ws = Sheets.ActiveSheet as Worksheet ?? Worksheets[0];
                var used = ws.Sheet.RangeUsed();
                var w = new StreamWriter(stream, Options.Export.Csv.Encoding ?? Encoding.UTF8, 4096, true);
                if (used != null)
                    for (int r = 1; r <= used.LastRow().RowNumber(); r++)
                    {
                        var cells = new List<string>();
                        for (int c = 1; c <= used.LastColumn().ColumnNumber(); c++)
                        {
                            string s = ws.Sheet.Cell(r, c).GetFormattedString();
                            cells.Add(s.IndexOf(sep) >= 0 || s.Contains("\"") ? "\"" + s.Replace("\"", "\"\"") + "\"" : s);
                        }
                        w.WriteLine(string.Join(sep.ToString(), cells));
                    }
                w.Flush();
                return;
            }
            // Under Mono the package writer closes the stream it is given: the workbook is saved to a
            // file of its own and copied to the caller's stream.
            // (ClosedXML then reads the workbook's parts back from that file, so it stays until the workbook is disposed.)
            if (savePath == null) savePath = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".xlsx");
            // Every format other than Csv and Text, Xls and Xlsm included, is saved as a plain
            // xlsx package. DevExpress instead writes the binary Excel 97-2003 format for Xls.
            Book.SaveAs(savePath);
            var bytes = File.ReadAllBytes(savePath);
            stream.Write(bytes, 0, bytes.Length);
            stream.Flush();
        }

        public void CalculateFull() { foreach (var ws in Book.Worksheets) { var u = ws.RangeUsed(); if (u != null) foreach (var c in u.CellsUsed(x => x.HasFormula)) { var _ = c.Value; } } }

        /// <summary>Protects the workbook's structure (and windows) with the password; the saved file is unchanged until it is saved again.</summary>
        public bool Protect(string password, bool lockStructure, bool lockWindows)
        {
            try { Book.Protect(lockStructure, lockWindows, password); return true; } catch (Exception) { return false; }
        }

        readonly Dictionary<Type, object> services = new Dictionary<Type, object>();
        /// <summary>
        /// Services are stored and never consulted, so a PDF export draws no charts. DevExpress
        /// uses these services to render charts.
        /// </summary>
        public void AddService(Type serviceType, object serviceInstance) { services[serviceType] = serviceInstance; }

        /// <summary>Writes the active sheet's used range as a plain PDF table.</summary>
        public void ExportToPdf(string fileName)
        {
            // Only the active sheet is written, and only as cell texts without formats. DevExpress
            // prints the workbook's sheets with their formatting.
            var ws = Sheets.ActiveSheet as Worksheet ?? Worksheets[0];
            Export.TableExport.Pdf(ws.ToTable(), fileName, ws.Name);
        }

        public void Dispose()
        {
            Book?.Dispose(); Book = null;
            if (savePath != null && File.Exists(savePath)) File.Delete(savePath);
        }
    }

    public class WorksheetCollection : IEnumerable<Worksheet>
    {
        readonly Workbook book;
        readonly Dictionary<IXLWorksheet, Worksheet> wrappers = new Dictionary<IXLWorksheet, Worksheet>();
        internal WorksheetCollection(Workbook book) { this.book = book; }
        internal void Reset() { wrappers.Clear(); }
        Worksheet Wrap(IXLWorksheet s)
        {
            if (!wrappers.TryGetValue(s, out var w)) wrappers[s] = w = new Worksheet(book, s);
            return w;
        }
        public int Count { get { return book.Book.Worksheets.Count; } }
        public Worksheet this[int index] { get { return Wrap(book.Book.Worksheet(index + 1)); } }
        public Worksheet this[string name] { get { return book.Book.Worksheets.TryGetWorksheet(name, out var s) ? Wrap(s) : null; } }
        public Worksheet ActiveWorksheet { get { return book.Sheets.ActiveSheet as Worksheet; } set { book.Sheets.ActiveSheet = value; } }
        public Worksheet Add() { return Add(NewName()); }
        public Worksheet Add(string name) { var w = Wrap(book.Book.Worksheets.Add(name)); book.OnChanged(); return w; }
        public void Remove(Worksheet sheet) { wrappers.Remove(sheet.Sheet); sheet.Sheet.Delete(); book.OnChanged(); }
        public bool Contains(string name) { return book.Book.Worksheets.Contains(name); }
        string NewName()
        {
            int i = Count + 1;
            while (book.Book.Worksheets.Contains("Sheet" + i)) i++;
            return "Sheet" + i;
        }
        public IEnumerator<Worksheet> GetEnumerator() { return book.Book.Worksheets.Select(Wrap).ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class SheetCollection : IEnumerable<Worksheet>
    {
        readonly Workbook book;
        internal SheetCollection(Workbook book) { this.book = book; }
        public Worksheet this[int index] { get { return book.Worksheets[index]; } }
        public int Count { get { return book.Worksheets.Count; } }
        public object ActiveSheet
        {
            get
            {
                var s = book.Book.Worksheets.FirstOrDefault(x => x.TabActive) ?? book.Book.Worksheets.FirstOrDefault();
                return s == null ? null : book.Worksheets[s.Position - 1];
            }
            set
            {
                var w = value as Worksheet;
                if (w == null) return;
                foreach (var s in book.Book.Worksheets) { s.TabActive = false; s.TabSelected = false; }
                w.Sheet.SetTabActive(true);
                w.Sheet.TabSelected = true;
            }
        }
        public IEnumerator<Worksheet> GetEnumerator() { return book.Worksheets.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class WorksheetView { readonly Worksheet ws; internal WorksheetView(Worksheet ws) { this.ws = ws; } public bool ShowGridlines { get { return ws.Sheet.ShowGridLines; } set { ws.Sheet.ShowGridLines = value; } } }

    public class Worksheet
    {
        internal readonly IXLWorksheet Sheet;
        internal Worksheet(Workbook book, IXLWorksheet sheet)
        {
            Workbook = book; Sheet = sheet;
            Cells = new CellCollection(this);
            Range = new RangeProvider(this);
            Rows = new RowCollection(this);
            Columns = new ColumnCollection(this);
            ActiveView = new WorksheetView(this);
        }
        public IWorkbook Workbook { get; }
        internal Workbook Book { get { return (Workbook)Workbook; } }
        public string Name { get { return Sheet.Name; } set { Sheet.Name = value; } }
        public int Index { get { return Sheet.Position - 1; } }
        public CellCollection Cells { get; }
        public RangeProvider Range { get; }
        public RowCollection Rows { get; }
        public ColumnCollection Columns { get; }
        public WorksheetView ActiveView { get; }
        public CellRange this[string reference] { get { return Range[reference]; } }

        /// <summary>The range from A1 to the last used cell.</summary>
        public CellRange GetDataRange()
        {
            var u = Sheet.RangeUsed();
            return u == null ? new CellRange(this, 0, 0, 0, 0) : new CellRange(this, 0, 0, u.LastRow().RowNumber() - 1, u.LastColumn().ColumnNumber() - 1);
        }
        public CellRange GetUsedRange()
        {
            var u = Sheet.RangeUsed();
            return u == null ? new CellRange(this, 0, 0, 0, 0) : new CellRange(this, u.FirstRow().RowNumber() - 1, u.FirstColumn().ColumnNumber() - 1, u.LastRow().RowNumber() - 1, u.LastColumn().ColumnNumber() - 1);
        }

        /// <summary>Writes a table's rows (and, if asked, its column names first) from the given zero-based cell.</summary>
        public void Import(DataTable table, bool addHeader, int firstRowIndex, int firstColumnIndex)
        {
            int r = firstRowIndex + 1;
            if (addHeader)
            {
                for (int c = 0; c < table.Columns.Count; c++) Sheet.Cell(r, firstColumnIndex + c + 1).Value = table.Columns[c].ColumnName;
                r++;
            }
            foreach (DataRow row in table.Rows)
            {
                for (int c = 0; c < table.Columns.Count; c++) Export.TableExport.SetCell(Sheet.Cell(r, firstColumnIndex + c + 1), row[c]);
                r++;
            }
            Book.OnChanged();
        }

        /// <summary>Writes a list from the given cell: one row per item, its public fields (or properties), or the item itself.</summary>
        public void Import(IEnumerable list, int firstRowIndex, int firstColumnIndex)
        {
            int r = firstRowIndex + 1;
            foreach (var item in list)
            {
                if (item == null || item is string || item.GetType().IsPrimitive || item is decimal || item is DateTime)
                    Export.TableExport.SetCell(Sheet.Cell(r, firstColumnIndex + 1), item);
                else
                {
                    var t = item.GetType();
                    var fields = t.GetFields(System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance);
                    int c = 0;
                    if (fields.Length > 0) foreach (var f in fields) Export.TableExport.SetCell(Sheet.Cell(r, firstColumnIndex + 1 + c++), f.GetValue(item));
                    else foreach (var p in t.GetProperties()) if (p.GetIndexParameters().Length == 0) Export.TableExport.SetCell(Sheet.Cell(r, firstColumnIndex + 1 + c++), p.GetValue(item));
                }
                r++;
            }
            Book.OnChanged();
        }

        /// <summary>Copies another sheet's cells, formats and column widths onto this sheet.</summary>
        public void CopyFrom(Worksheet source)
        {
            var used = source.Sheet.RangeUsed();
            Sheet.Clear();
            if (used == null) return;
            used.CopyTo(Sheet.Cell(used.FirstRow().RowNumber(), used.FirstColumn().ColumnNumber()));
            foreach (var col in source.Sheet.ColumnsUsed()) Sheet.Column(col.ColumnNumber()).Width = col.Width;
            Book.OnChanged();
        }

        internal DataTable ToTable()
        {
            var dt = new DataTable(Name);
            var u = Sheet.RangeUsed();
            if (u == null) return dt;
            int cols = u.LastColumn().ColumnNumber();
            for (int c = 1; c <= cols; c++) dt.Columns.Add(XLHelper.GetColumnLetterFromNumber(c), typeof(object));
            for (int r = 1; r <= u.LastRow().RowNumber(); r++)
            {
                var row = dt.NewRow();
                for (int c = 1; c <= cols; c++) { var cell = Sheet.Cell(r, c); row[c - 1] = cell.IsEmpty() ? null : (object)cell.GetFormattedString(); }
                dt.Rows.Add(row);
            }
            return dt;
        }
    }

    public class CellCollection : IEnumerable<CellRange>
    {
        readonly Worksheet ws;
        internal CellCollection(Worksheet ws) { this.ws = ws; }
        public CellRange this[int rowIndex, int columnIndex] { get { return new CellRange(ws, rowIndex, columnIndex, rowIndex, columnIndex); } }
        public CellRange this[string reference] { get { return ws.Range[reference]; } }
        /// <summary>Formats set on the whole collection go to the sheet's default style.</summary>
        public SpreadsheetFont Font { get { return new SpreadsheetFont(() => ws.Sheet.Style, ws.Book); } }
        public IEnumerator<CellRange> GetEnumerator()
        {
            var u = ws.Sheet.RangeUsed();
            if (u == null) yield break;
            foreach (var c in u.Cells()) yield return new CellRange(ws, c.Address.RowNumber - 1, c.Address.ColumnNumber - 1, c.Address.RowNumber - 1, c.Address.ColumnNumber - 1);
        }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class RangeProvider
    {
        readonly Worksheet ws;
        internal RangeProvider(Worksheet ws) { this.ws = ws; }
        public CellRange this[string reference]
        {
            get
            {
                var r = ws.Sheet.Range(reference);
                return new CellRange(ws, r.FirstRow().RowNumber() - 1, r.FirstColumn().ColumnNumber() - 1, r.LastRow().RowNumber() - 1, r.LastColumn().ColumnNumber() - 1);
            }
        }
        public CellRange FromLTRB(int leftColumnIndex, int topRowIndex, int rightColumnIndex, int bottomRowIndex)
        {
            return new CellRange(ws, topRowIndex, leftColumnIndex, bottomRowIndex, rightColumnIndex);
        }
    }

    public class RowCollection
    {
        readonly Worksheet ws;
        internal RowCollection(Worksheet ws) { this.ws = ws; }
        public void Remove(int index) { ws.Sheet.Row(index + 1).Delete(); ws.Book.OnChanged(); }
        public void Remove(int index, int count) { ws.Sheet.Rows(index + 1, index + count).Delete(); ws.Book.OnChanged(); }
    }

    public class ColumnCollection
    {
        readonly Worksheet ws;
        internal ColumnCollection(Worksheet ws) { this.ws = ws; }
        public void AutoFit(int first, int last) { ws.Sheet.Columns(first + 1, last + 1).AdjustToContents(); ws.Book.OnChanged(); }
        public void Remove(int index) { ws.Sheet.Column(index + 1).Delete(); ws.Book.OnChanged(); }
    }

    /// <summary>A cell value: converts from the values callers assign and prints as the cell's text.</summary>
    public class CellValue
    {
        internal readonly object Value;
        internal CellValue(object value) { Value = value; }
        public static implicit operator CellValue(string v) { return new CellValue(v); }
        public static implicit operator CellValue(double v) { return new CellValue(v); }
        public static implicit operator CellValue(int v) { return new CellValue(v); }
        public static implicit operator CellValue(long v) { return new CellValue(v); }
        public static implicit operator CellValue(decimal v) { return new CellValue(v); }
        public static implicit operator CellValue(float v) { return new CellValue((double)v); }
        public static implicit operator CellValue(DateTime v) { return new CellValue(v); }
        public static implicit operator CellValue(bool v) { return new CellValue(v); }
        public bool IsEmpty { get { return Value == null || (Value is string s && s.Length == 0); } }
        public bool IsNumeric { get { return Export.TableExport.IsNumber(Value); } }
        public override string ToString() { return Convert.ToString(Value, CultureInfo.CurrentCulture) ?? ""; }
    }

    public class SpreadsheetFont
    {
        readonly Func<IXLStyle> style; readonly Workbook book;
        internal SpreadsheetFont(Func<IXLStyle> style, Workbook book) { this.style = style; this.book = book; }
        public bool Bold { get { return style().Font.Bold; } set { style().Font.Bold = value; book?.OnChanged(); } }
        public double Size { get { return style().Font.FontSize; } set { style().Font.FontSize = value; book?.OnChanged(); } }
        public string Name { get { return style().Font.FontName; } set { style().Font.FontName = value; book?.OnChanged(); } }
        public Color Color { get { return style().Font.FontColor.Color; } set { style().Font.FontColor = XLColor.FromColor(value); book?.OnChanged(); } }
    }

    public class SpreadsheetAlignment
    {
        readonly Func<IXLStyle> style;
        internal SpreadsheetAlignment(Func<IXLStyle> style) { this.style = style; }
        public SpreadsheetHorizontalAlignment Horizontal
        {
            get { return (SpreadsheetHorizontalAlignment)(int)style().Alignment.Horizontal; }
            set
            {
                XLAlignmentHorizontalValues h;
                switch (value)
                {
                    case SpreadsheetHorizontalAlignment.Left: h = XLAlignmentHorizontalValues.Left; break;
                    case SpreadsheetHorizontalAlignment.Center: h = XLAlignmentHorizontalValues.Center; break;
                    case SpreadsheetHorizontalAlignment.Right: h = XLAlignmentHorizontalValues.Right; break;
                    case SpreadsheetHorizontalAlignment.Justify: h = XLAlignmentHorizontalValues.Justify; break;
                    // Fill, CenterContinuous and Distributed all fall back to General here,
                    // although DevExpress applies each of them.
                    default: h = XLAlignmentHorizontalValues.General; break;
                }
                style().Alignment.Horizontal = h;
            }
        }
    }

    public class SpreadsheetFill
    {
        readonly Func<IXLStyle> style;
        internal SpreadsheetFill(Func<IXLStyle> style) { this.style = style; }
        public Color BackgroundColor
        {
            get { return style().Fill.BackgroundColor.Color; }
            set { style().Fill.BackgroundColor = value.A == 0 ? XLColor.NoColor : XLColor.FromColor(value); }
        }
    }

    /// <summary>A named cell style: its settings are kept and applied to the ranges given it.</summary>
    public class Style
    {
        internal readonly IXLStyle Settings;
        internal Style(string name) { Name = name; Settings = new XLWorkbook().Worksheets.Add("s").Style; Font = new SpreadsheetFont(() => Settings, null); Alignment = new SpreadsheetAlignment(() => Settings); Fill = new SpreadsheetFill(() => Settings); }
        public string Name { get; }
        public SpreadsheetFont Font { get; }
        public SpreadsheetAlignment Alignment { get; }
        public SpreadsheetFill Fill { get; }
        public string NumberFormat { get { return Settings.NumberFormat.Format; } set { Settings.NumberFormat.Format = value; } }
        /// <summary>
        /// These are empty here. A style's settings reach a range only at the moment it is
        /// assigned, so later changes to the style leave already-styled ranges as they were. In
        /// DevExpress, cells stay linked to their named style and follow its changes.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() { }
    }

    public class StyleCollection : IEnumerable<Style>
    {
        readonly Workbook book;
        readonly List<Style> styles = new List<Style>();
        internal StyleCollection(Workbook book) { this.book = book; }
        public Style this[string name] { get { return styles.FirstOrDefault(s => s.Name == name); } }
        public Style Add(string name) { var s = new Style(name); styles.Add(s); return s; }
        public bool Contains(string name) { return styles.Any(s => s.Name == name); }
        public int Count { get { return styles.Count; } }
        public IEnumerator<Style> GetEnumerator() { return styles.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    /// <summary>A rectangle of cells (zero-based, inclusive); a single cell when its corners meet.</summary>
    public class CellRange : IEnumerable<CellRange>
    {
        readonly Worksheet ws;
        internal CellRange(Worksheet ws, int top, int left, int bottom, int right)
        {
            this.ws = ws; TopRowIndex = top; LeftColumnIndex = left; BottomRowIndex = bottom; RightColumnIndex = right;
        }
        public Worksheet Worksheet { get { return ws; } }
        public int TopRowIndex { get; }
        public int LeftColumnIndex { get; }
        public int BottomRowIndex { get; }
        public int RightColumnIndex { get; }
        public int RowIndex { get { return TopRowIndex; } }
        public int ColumnIndex { get { return LeftColumnIndex; } }
        public int RowCount { get { return BottomRowIndex - TopRowIndex + 1; } }
        public int ColumnCount { get { return RightColumnIndex - LeftColumnIndex + 1; } }
        internal IXLRange X { get { return ws.Sheet.Range(TopRowIndex + 1, LeftColumnIndex + 1, BottomRowIndex + 1, RightColumnIndex + 1); } }
        IXLCell First { get { return ws.Sheet.Cell(TopRowIndex + 1, LeftColumnIndex + 1); } }

        /// <summary>The index-th cell of the range, row by row.</summary>
        public CellRange this[int index]
        {
            get
            {
                int r = TopRowIndex + index / ColumnCount, c = LeftColumnIndex + index % ColumnCount;
                return new CellRange(ws, r, c, r, c);
            }
        }
        public CellRange this[int rowOffset, int columnOffset] { get { int r = TopRowIndex + rowOffset, c = LeftColumnIndex + columnOffset; return new CellRange(ws, r, c, r, c); } }

        public CellValue Value
        {
            get { var cell = First; return new CellValue(cell.IsEmpty() ? null : cell.Value is string s && s.Length == 0 ? null : cell.Value); }
            set { foreach (var cell in X.Cells()) Export.TableExport.SetCell(cell, value?.Value); ws.Book.OnChanged(); }
        }
        public string Formula
        {
            get { return First.HasFormula ? "=" + First.FormulaA1 : null; }
            set { foreach (var cell in X.Cells()) cell.FormulaA1 = value != null && value.StartsWith("=") ? value.Substring(1) : value; ws.Book.OnChanged(); }
        }
        public string DisplayText { get { return First.GetFormattedString(); } }
        public SpreadsheetFont Font { get { return new SpreadsheetFont(() => X.Style, ws.Book); } }
        public SpreadsheetAlignment Alignment { get { return new SpreadsheetAlignment(() => X.Style); } }
        public SpreadsheetFill Fill { get { return new SpreadsheetFill(() => X.Style); } }
        public string NumberFormat { get { return First.Style.NumberFormat.Format; } set { X.Style.NumberFormat.Format = value; ws.Book.OnChanged(); } }
        /// <summary>The width of the range's columns, in characters.</summary>
        public double ColumnWidth
        {
            get { return ws.Sheet.Column(LeftColumnIndex + 1).Width; }
            // The value set is halved and stored as a width in characters, while the getter
            // returns the stored width. DevExpress measures ColumnWidth in the workbook's Unit,
            // which is Document units (1/300 inch) by default.
            set { for (int c = LeftColumnIndex; c <= RightColumnIndex; c++) ws.Sheet.Column(c + 1).Width = value / 2.0; ws.Book.OnChanged(); }
        }
        Style style;
        public Style Style
        {
            get { return style; }
            set
            {
                style = value;
                if (value == null) return;
                // Only bold, font size, font color, horizontal alignment and background fill are
                // copied. The style's number format and font name are not applied, although
                // DevExpress applies the whole style.
                var s = X.Style;
                s.Font.Bold = value.Settings.Font.Bold;
                s.Font.FontSize = value.Settings.Font.FontSize;
                s.Font.FontColor = value.Settings.Font.FontColor;
                s.Alignment.Horizontal = value.Settings.Alignment.Horizontal;
                s.Fill.BackgroundColor = value.Settings.Fill.BackgroundColor;
                ws.Book.OnChanged();
            }
        }

        public void SetInsideBorders(Color color, BorderLineStyle style)
        {
            var b = X.Style.Border;
            b.InsideBorder = Line(style);
            b.InsideBorderColor = XLColor.FromColor(color);
            ws.Book.OnChanged();
        }

        static XLBorderStyleValues Line(BorderLineStyle s)
        {
            switch (s)
            {
                case BorderLineStyle.Thin: return XLBorderStyleValues.Thin;
                case BorderLineStyle.Medium: return XLBorderStyleValues.Medium;
                case BorderLineStyle.Dashed: return XLBorderStyleValues.Dashed;
                case BorderLineStyle.Dotted: return XLBorderStyleValues.Dotted;
                case BorderLineStyle.Thick: return XLBorderStyleValues.Thick;
                case BorderLineStyle.Double: return XLBorderStyleValues.Double;
                case BorderLineStyle.Hair: return XLBorderStyleValues.Hair;
                default: return XLBorderStyleValues.None;
            }
        }

        /// <summary>Copies a range here: with Values, each cell's current value replaces what is there (formulas become values).</summary>
        public void CopyFrom(CellRange source, PasteSpecial pasteType)
        {
            for (int r = 0; r < source.RowCount; r++)
                for (int c = 0; c < source.ColumnCount; c++)
                {
                    var from = source.ws.Sheet.Cell(source.TopRowIndex + r + 1, source.LeftColumnIndex + c + 1);
                    var to = ws.Sheet.Cell(TopRowIndex + r + 1, LeftColumnIndex + c + 1);
                    // Only a Values paste without Formulas is handled separately. Any other
                    // choice, including Formats or NumberFormats alone, copies the whole cell with
                    // its value and formula, where DevExpress would paste only the parts named.
                    if (pasteType == PasteSpecial.Values || (pasteType & PasteSpecial.Values) != 0 && (pasteType & PasteSpecial.Formulas) == 0)
                    {
                        object v = from.IsEmpty() ? null : from.Value;
                        if (to.HasFormula) to.FormulaA1 = null;
                        if (v == null) to.Clear(XLClearOptions.Contents); else Export.TableExport.SetCell(to, v);
                    }
                    else to.CopyFrom(from);
                }
            ws.Book.OnChanged();
        }
        public void CopyFrom(CellRange source) { CopyFrom(source, PasteSpecial.All); }
        public void Clear() { X.Clear(); ws.Book.OnChanged(); }

        public IEnumerator<CellRange> GetEnumerator()
        {
            for (int r = TopRowIndex; r <= BottomRowIndex; r++)
                for (int c = LeftColumnIndex; c <= RightColumnIndex; c++) yield return new CellRange(ws, r, c, r, c);
        }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
        public override string ToString() { return Value.ToString(); }
    }
}

namespace DevExpress.XtraSpreadsheet
{
    using DevExpress.Spreadsheet;

    public enum SpreadsheetElementVisibility { Default, Visible, Hidden }

    public class SpreadsheetTabSelectorOptions { public SpreadsheetElementVisibility Visibility { get; set; } }
    public class SpreadsheetViewOptions
    {
        public bool ShowPrintArea { get; set; } = true;
        public bool ShowRowHeaders { get; set; } = true;
        public bool ShowColumnHeaders { get; set; } = true;
    }
    public class SpreadsheetControlOptions
    {
        /// <summary>
        /// Tab selector visibility and ShowPrintArea are kept but never read. No tab selector is
        /// drawn, whereas the DevExpress control shows or hides one accordingly.
        /// </summary>
        public SpreadsheetTabSelectorOptions TabSelector { get; } = new SpreadsheetTabSelectorOptions();
        public SpreadsheetViewOptions View { get; } = new SpreadsheetViewOptions();
    }

    /// <summary>Shows the active sheet of its workbook in a DataGridView (column letters over the cells' texts).</summary>
    public class SpreadsheetControl : UserControl, ISpreadsheetComponent
    {
        readonly DataGridView table;
        public SpreadsheetControl()
        {
            table = new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, RowHeadersWidth = 40, BackgroundColor = SystemColors.Window };
            Controls.Add(table);
            Document = new Workbook();
            ((Workbook)Document).Changed += (s, e) => Reshow();
        }
        public IWorkbook Document { get; }
        public Worksheet ActiveWorksheet { get { return Document.Sheets.ActiveSheet as Worksheet; } }
        public SpreadsheetControlOptions Options { get; } = new SpreadsheetControlOptions();
        /// <summary>
        /// ReadOnly is only stored: the grid is always read-only. The DevExpress control lets cells
        /// be edited unless ReadOnly is set.
        /// </summary>
        public bool ReadOnly { get; set; }
        public void BeginUpdate() { Document.BeginUpdate(); }
        public void EndUpdate() { Document.EndUpdate(); }

        void Reshow()
        {
            var ws = ActiveWorksheet;
            if (ws == null) return;
            table.RowHeadersVisible = Options.View.ShowRowHeaders;
            table.ColumnHeadersVisible = Options.View.ShowColumnHeaders;
            table.DataSource = ws.ToTable();
        }

        public void SaveDocument(string fileName) { Document.SaveDocument(fileName); }
        public void SaveDocument(string fileName, DocumentFormat format) { Document.SaveDocument(fileName, format); }
        public void SaveDocument(Stream stream, DocumentFormat format) { Document.SaveDocument(stream, format); }
        public bool LoadDocument(string fileName) { bool ok = Document.LoadDocument(fileName); Reshow(); return ok; }
        public bool LoadDocument(Stream stream, DocumentFormat format) { bool ok = Document.LoadDocument(stream, format); Reshow(); return ok; }
    }
}

namespace DevExpress.XtraSpreadsheet.Services
{
    /// <summary>Chart drawing services a workbook may be given before a PDF export: kept, not used.</summary>
    public interface IChartControllerFactoryService { }
    public interface IChartImageService { }
}

namespace DevExpress.XtraSpreadsheet.Services.Implementation
{
    public class ChartControllerFactoryService : DevExpress.XtraSpreadsheet.Services.IChartControllerFactoryService { }
    public class ChartImageService : DevExpress.XtraSpreadsheet.Services.IChartImageService { }
}
