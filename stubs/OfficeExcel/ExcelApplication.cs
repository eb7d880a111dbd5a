// Stand-in for the "Excel.Application" COM object (Microsoft Excel's automation model) as ZENVORIO
// frmInformesDev.ExportSinFormato4 reaches it through CreateObject and late binding: a workbook's
// worksheets keep the values written to their cells (ws.Cells(r, c).Resize(rows, cols) = array).
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace OfficeExcel
{
    [ProgId("Excel.Application")]
    public class Application
    {
        public Workbooks Workbooks { get; } = new Workbooks();
        public bool Visible { get; set; }
        public bool UserControl { get; set; }
    }

    public class Workbooks : List<Workbook>
    {
        public Workbook Add()
        {
            var wb = new Workbook();
            base.Add(wb);
            return wb;
        }
    }

    public class Workbook
    {
        readonly List<Worksheet> sheets = new List<Worksheet> { new Worksheet() };

        /// <summary>Worksheets(n): the n-th sheet, counted from 1.</summary>
        [IndexerName("Worksheets")]
        public Worksheet this[int index] => sheets[index - 1];
    }

    public class Worksheet
    {
        /// <summary>The values written, by (row, column), both counted from 1.</summary>
        internal Dictionary<(int Row, int Column), object> Values { get; } = new Dictionary<(int, int), object>();

        /// <summary>Cells(row, column): the one-cell range there.</summary>
        [IndexerName("Cells")]
        public Range this[int row, int column] => new Range(this, row, column, 1, 1);
    }

    public class Range
    {
        readonly Worksheet sheet;
        readonly int row, column, rows, columns;

        internal Range(Worksheet sheet, int row, int column, int rows, int columns)
        {
            this.sheet = sheet; this.row = row; this.column = column; this.rows = rows; this.columns = columns;
        }

        /// <summary>Resize(rows, columns): the range of that size from the same top-left cell.
        /// Assigning an array to it writes the array's elements into the cells, row by row, as
        /// far as both reach.</summary>
        [IndexerName("Resize")]
        public object this[int rowCount, int columnCount]
        {
            get => new Range(sheet, row, column, rowCount, columnCount);
            set => new Range(sheet, row, column, rowCount, columnCount).Value = value;
        }

        public object Value
        {
            get => rows == 1 && columns == 1 && sheet.Values.TryGetValue((row, column), out var v) ? v : null;
            set
            {
                if (value is Array a && a.Rank == 2)
                {
                    int r0 = a.GetLowerBound(0), c0 = a.GetLowerBound(1);
                    for (int r = 0; r < rows && r0 + r <= a.GetUpperBound(0); r++)
                        for (int c = 0; c < columns && c0 + c <= a.GetUpperBound(1); c++)
                            sheet.Values[(row + r, column + c)] = a.GetValue(r0 + r, c0 + c);
                }
                else
                {
                    for (int r = 0; r < rows; r++)
                        for (int c = 0; c < columns; c++)
                            sheet.Values[(row + r, column + c)] = value;
                }
            }
        }
    }
}
