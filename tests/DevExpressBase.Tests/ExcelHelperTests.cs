/*
 * Writes a two-column DataTable into the first sheet of a DevExpress workbook through ExcelHelper,
 * saves it with grabarExcel and reads the file back with ClosedXML. The test checks where the
 * header and rows land, that the header is bold, that values keep their types and that the
 * workbook structure is locked.
 */
using System;
using System.Data;
using System.IO;
using ClosedXML.Excel;
using DevExpress.Spreadsheet;
using DevExpress_Base.Documentos;
using Xunit;

namespace DevExpressBase.Tests
{
    public class ExcelHelperTests
    {
        [Fact]
        public void DataTableWrittenToASheetIsSavedProtectedAndReadsBack()
        {
            var dt = new DataTable();
            dt.Columns.Add("Provincia", typeof(string));
            dt.Columns.Add("Matriculaciones", typeof(int));
            dt.Rows.Add("Madrid", 1200);
            dt.Rows.Add("Soria", 35);
            string fichero = Path.Combine(Path.GetTempPath(), "ExcelHelper-" + Guid.NewGuid().ToString("N") + ".xlsx");
            try
            {
                var libro = new Workbook();
                // Read back in ClosedXML's one-based numbering, the header sits at row 2, column
                // 3, so the two numbers act as a zero-based row 1 and column 2.
                ExcelHelper.dataTabletoExcel(libro.Worksheets[0], dt, 1, 2);
                ExcelHelper.grabarExcel(fichero, libro);

                using (var leido = new XLWorkbook(fichero))
                {
                    var hoja = leido.Worksheet(1);
                    Assert.Equal("Provincia", hoja.Cell(2, 3).GetString());
                    Assert.True(hoja.Cell(2, 3).Style.Font.Bold);
                    Assert.Equal("Matriculaciones", hoja.Cell(2, 4).GetString());
                    Assert.Equal("Madrid", hoja.Cell(3, 3).GetString());
                    Assert.Equal(1200, hoja.Cell(3, 4).GetValue<int>());
                    Assert.Equal("Soria", hoja.Cell(4, 3).GetString());
                    Assert.Equal(35, hoja.Cell(4, 4).GetValue<int>());
                    // Shows that grabarExcel saves the workbook with its structure protected.
                    Assert.True(leido.LockStructure);
                }
            }
            finally
            {
                // Deleted in finally so the temporary file goes even when an assertion fails.
                File.Delete(fichero);
            }
        }
    }
}
