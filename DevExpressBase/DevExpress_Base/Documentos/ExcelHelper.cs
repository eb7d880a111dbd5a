/*
 * Moves tabular data between spreadsheet files, DevExpress workbooks and DataTables, with static
 * methods that keep no state of their own. Data comes in through descargarplantilla, which loads a
 * file by its extension, or straight into a DataTable through xlsToDatatable (the ACE OLE DB
 * provider) or csvToDatatable (a line splitter). Sheets are then filled by dataTabletoExcel,
 * listaOfmodelToExcel or rellenarPlantillaDTaStream, and can be flattened, pruned or edited in
 * place. Results leave through grabarExcel, grabarCsv or convertirXLSXaPDF, and the two save
 * methods delete a partly written target before rethrowing.
 */
using DevExpress.Spreadsheet;
using System;
using System.Drawing;
using System.IO;
using System.Collections.Generic;
using System.Reflection;
using System.ComponentModel.Design;
using DevExpress.XtraSpreadsheet.Services;
using DevExpress.XtraSpreadsheet.Services.Implementation;
using DevExpress.XtraPrinting;
using System.Data;
using System.Data.OleDb;
using System.Text;

namespace DevExpress_Base.Documentos
{
    public class ExcelHelper
    {
        /// <summary>
        /// Saves the workbook as an OpenXml file at archivoDestino, overwriting any existing file,
        /// and by default password-protects it first; the protection is applied to the caller's
        /// workbook object itself, so it stays protected after the call.
        /// </summary>
        public static void grabarExcel(string archivoDestino, IWorkbook myWorkbook, bool optionalProtect = true)
        {
            try
            {
                if (optionalProtect)
                {
                    // Protection is set before the stream is opened so that it is written into the
                    // saved file; the two true flags lock the workbook structure and windows.
                    myWorkbook.Protect("PLACEHOLDER_PASSWORD", true, true);
                }
                // FileMode.Create truncates an existing file, so a failed save leaves a damaged
                // target behind, which the catch block then removes.
                using (var stream = new FileStream(archivoDestino, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite))
                {
                    // Recalculating every formula first makes the values cached in the file match
                    // the current data, so readers that do not recalculate still see correct
                    // results.
                    myWorkbook.CalculateFull();
                    myWorkbook.SaveDocument(stream, DocumentFormat.OpenXml);
                }
            }
            catch(Exception eee)
            {
                // On any failure, whether it happens while protecting, calculating or saving, the
                // possibly partial output file is deleted and the exception is passed on to the
                // caller.
                if(File.Exists(archivoDestino))
                {
                    File.Delete(archivoDestino);
                }
                throw eee;
            }
        }

        /// <summary>
        /// Writes the active CSV export of the workbook with the given separator and encoding
        /// (UTF-8 when null), deleting the output file again if anything fails.
        /// </summary>
        public static void grabarCsv(string archivoDestino, IWorkbook myWorkbook, string separador = ";", Encoding codificacion = null)
        {
            try
            {
                using (var stream = new FileStream(archivoDestino, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite))
                {
                    // Only the first character of separador is used, so ";;" behaves like ";", and
                    // an empty string throws inside the try, after the target file has been
                    // created. These export options stay set on the workbook after the call.
                    myWorkbook.Options.Export.Csv.ValueSeparator = separador[0];
                    if (codificacion == null)
                    {
                        codificacion = Encoding.UTF8;
                    }
                    myWorkbook.Options.Export.Csv.Encoding = codificacion;
                    myWorkbook.SaveDocument(stream, DocumentFormat.Csv);
                }
            }
            catch (Exception eee)
            {
                if (File.Exists(archivoDestino))
                {
                    File.Delete(archivoDestino);
                }
                throw eee;
            }
        }

        /// <summary>
        /// Loads an existing spreadsheet file into a new Workbook, choosing the format from the
        /// path's last four characters; the file stream is closed before returning, so the workbook
        /// holds its content in memory.
        /// </summary>
        public static Workbook descargarplantilla(string plantilla, bool modoEscritura = false)
        {
            Workbook wb = new Workbook();
            try
            {
                //comprueba si existe la plantilla en la ruta indicada
                if (!System.IO.File.Exists(plantilla))
                {
                    // A missing template is reported on standard error as well as thrown, so the
                    // message is visible even if the caller swallows the exception.
                    Console.Error.WriteLine("La plantilla no existe en la ruta especificada: " + plantilla);
                    throw new System.Exception("La plantilla no existe en la ruta especificada: " + plantilla);
                }
                // The two branches differ only in the requested FileAccess; both allow other
                // processes to keep reading and writing the file, and neither writes back to it.
                if (modoEscritura)
                {
                    // The key is the last four characters, e.g. "datos.csv" gives ".csv"; any key
                    // not listed loads as OpenXml, and a path shorter than four characters makes
                    // Substring throw.
                    switch (plantilla.Substring(plantilla.Length - 4, 4))
                    {
                        case ".xls":
                            using (FileStream FSR = new FileStream(plantilla, System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite))
                            {
                                wb.LoadDocument(FSR, DocumentFormat.Xls);
                            }
                            break;
                        case ".xlsx":
                            using (FileStream FSR = new FileStream(plantilla, System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite))
                            {
                                wb.LoadDocument(FSR, DocumentFormat.Xlsx);
                            }
                            break;
                        case ".csv":
                            using (FileStream FSR = new FileStream(plantilla, System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite))
                            {
                                wb.LoadDocument(FSR, DocumentFormat.Csv);
                            }
                            break;
                        default:
                            using (FileStream FSR = new FileStream(plantilla, System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite))
                            {
                                wb.LoadDocument(FSR, DocumentFormat.OpenXml);
                            }
                            break;
                    }
                }
                else
                {
                    switch (plantilla.Substring(plantilla.Length - 4, 4))
                    {
                        case ".xls":
                            using (FileStream FSR = new FileStream(plantilla, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite))
                            {
                                wb.LoadDocument(FSR, DocumentFormat.Xls);
                            }
                            break;
                        case ".xlsx":
                            using (FileStream FSR = new FileStream(plantilla, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite))
                            {
                                wb.LoadDocument(FSR, DocumentFormat.Xlsx);
                            }
                            break;
                        case ".csv":
                            using (FileStream FSR = new FileStream(plantilla, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite))
                            {
                                wb.LoadDocument(FSR, DocumentFormat.Csv);
                            }
                            break;
                        default:
                            using (FileStream FSR = new FileStream(plantilla, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite))
                            {
                                wb.LoadDocument(FSR, DocumentFormat.OpenXml);
                            }
                            break;
                    }
                }



            }
            catch (Exception eee)
            {
                throw eee;
            }
            return wb;
        }

        /// <summary>
        /// Fills a copy of the template at rutaArchivo with the DataTable at the given zero-based
        /// row and column of sheet hoja, and returns it as an in-memory Xlsx stream; the template
        /// file itself is not changed, and the caller owns and must dispose the stream.
        /// </summary>
        public static Stream rellenarPlantillaDTaStream(String rutaArchivo, DataTable dt, int fila, int columna, String hoja, string rutaDestino = "")
        {
            try
            {
                Workbook myWorkSpace = new Workbook();
                myWorkSpace = descargarplantilla(rutaArchivo);
                Worksheet my_sheet = myWorkSpace.Worksheets[hoja];
                // Passing false leaves out the DataTable's column names, so only the data rows are
                // written, which lets the template keep its own header row.
                my_sheet.Import(dt, false, fila, columna);
                Stream stream = new MemoryStream();
                myWorkSpace.SaveDocument(stream, DocumentFormat.Xlsx);
                // Rewinding after the save lets the caller read or copy the stream from the start
                // without seeking.
                stream.Position = 0;
                return stream;
            }
            catch (Exception ee)
            {
                throw;
            }
            finally
            {
            }
        }

        /// <summary>
        /// Reads one worksheet into a DataTable through the ACE OLE DB provider, which must be
        /// installed on the machine; the first row supplies the column names.
        /// </summary>
        public static DataTable xlsToDatatable(string filename, string sheetName)
        {
            OleDbConnection myConnection;
            DataSet ds = new DataSet();
            DataTable dt = new DataTable();

            OleDbConnectionStringBuilder builder = new OleDbConnectionStringBuilder();
            builder.Provider = "Microsoft.Ace.OLEDB.12.0";
            builder.DataSource = filename;
            // IMEX=1 together with ImportMixedTypes=Text makes columns holding both numbers and
            // text come back as text instead of losing values, and HDR=YES turns the first row
            // into column names.
            builder["Extended Properties"] = "Excel 12.0;IMEX=1;HDR=YES;TypeGuessRows=0;ImportMixedTypes=Text;";
            myConnection = new OleDbConnection(builder.ConnectionString);
            if (myConnection.State == ConnectionState.Closed) myConnection.Open();

            // Removing "]" keeps the name from closing the bracketed identifier early; "$"
            // addresses the worksheet, e.g. "Ventas" becomes "SELECT * FROM [Ventas$]", and a null
            // name becomes "[$]".
            string hojaSegura = (sheetName ?? string.Empty).Replace("]", string.Empty);
            OleDbDataAdapter myCommand = new OleDbDataAdapter("SELECT * FROM [" + hojaSegura + "$]", myConnection);
            myCommand.Fill(ds);

            //devolvemos solamente los datos
            dt = ds.Tables[0];

            myConnection.Close();
            myCommand.Dispose();
            ds.Dispose();

            return dt;
        }


        /// <summary>
        /// Parses a delimited text file into a DataTable whose columns are all strings; a missing
        /// file yields an empty table with no columns. Fields are split on the separator only, with
        /// no handling of quotes.
        /// </summary>
        public static DataTable csvToDatatable(string filename, char separator, bool firstLine, Encoding codificacion=null)
        {
            DataTable tbl = new DataTable();
            if (File.Exists(filename))
            {
                if(codificacion == null)
                {
                    codificacion = Encoding.UTF8;
                }
                using (StreamReader sr = new StreamReader(filename, codificacion))
                {
                    // The first line is always read here: it gives the column names when firstLine
                    // is true, and otherwise only the column count.
                    string[] headers = sr.ReadLine().Split(new char[] { separator });
                    if (firstLine)
                    {
                        foreach (string header in headers)
                        {
                            tbl.Columns.Add(new DataColumn(header, typeof(string)));
                        }
                    }
                    else
                    {
                        // Without a header line the columns are named by position, e.g. three
                        // fields give Columna0, Columna1 and Columna2.
                        for (int ii = 0; ii < headers.Length; ii++)
                        {
                            tbl.Columns.Add(new DataColumn("Columna" + ii.ToString(), typeof(string)));
                        }
                    }

                    string[] rows = null;
                    while (!sr.EndOfStream)
                    {
                        // When the first line was not a header, the loop's first pass reuses the
                        // already split first line as a data row and then sets firstLine to true,
                        // so every later pass reads a new line.
                        if (firstLine)
                        {
                            rows = sr.ReadLine().Split(new char[] { separator });
                        }
                        else
                        {
                            rows = headers;
                            firstLine = true;
                        }
                        // A line with more fields than there are columns makes Rows.Add throw an
                        // ArgumentException; a line with fewer fields leaves the remaining columns
                        // empty.
                        tbl.Rows.Add(rows);
                    }
                }
            }
            return tbl;
        }

        /// <summary>
        /// Writes the field names of T, public and non-public, across row 0 as headers, then
        /// imports the list items starting at row 1, column 0.
        /// </summary>
        public static void listaOfmodelToExcel<T>(Worksheet ws, IList<T> list)
        {
            try
            {
                FieldInfo[] fields = typeof(T).GetFields(BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance);
                int columna = 0;
                foreach (var field in fields)
                {
                    ws.Cells[0, columna].Value = field.Name;
                    columna = columna + 1;
                }
                ws.Import(list, 1, 0);
            }
            catch (Exception ee)
            {
                throw;
            }
        }

        /// <summary>
        /// Exports the workbook to a PDF named after filename, registering chart services on the
        /// workbook first so that charts can be drawn into the output.
        /// </summary>
        public static void convertirXLSXaPDF(string filename, IWorkbook workbook)
        {
            try
            {
                workbook.AddService(typeof(IChartControllerFactoryService), new ChartControllerFactoryService());
                workbook.AddService(typeof(IChartImageService), new ChartImageService());
                PdfExportOptions options = new PdfExportOptions
                {
                    ConvertImagesToJpeg = false,
                    Compressed = false
                };
                // The output path swaps ".xlsx" for ".pdf", e.g. "informe.xlsx" gives
                // "informe.pdf"; a name without ".xlsx" is used unchanged as the PDF path.
                workbook.ExportToPdf(filename.Replace(".xlsx", ".pdf"));
            }
            catch (Exception ee)
            {
                throw;
            }
        }

        /// <summary>
        /// Writes a DataTable to the sheet starting at a zero-based cell, optionally with a bold
        /// header row and column widths fitted to the content. For example, firstRow 2, firstColumn
        /// 1 and three columns put the headers in row 2, columns 1 to 3, and the data from row 3
        /// down.
        /// </summary>
        public static void dataTabletoExcel(Worksheet ws, DataTable dt, int firstRow=0, int firstColumn=0, bool writeColumsNames=true, bool autoFit=true)
        {
            try
            {
                if (writeColumsNames)
                {
                    for (int jj = 0; jj <= dt.Columns.Count - 1; jj++)
                    {
                        ws.Cells[firstRow, firstColumn + jj].Value = dt.Columns[jj].ColumnName;
                        ws.Cells[firstRow, firstColumn + jj].Font.Bold = true;
                    }
                }

                // The data starts one row lower when a header row was written, so the header is
                // not overwritten.
                if (writeColumsNames)
                {
                    ws.Import(dt, false, firstRow+1, firstColumn);
                }
                else
                {
                    ws.Import(dt, false, firstRow, firstColumn);
                }

                if(autoFit)
                {
                    // Only the columns that were written are fitted, so the widths of neighbouring
                    // columns are kept.
                    ws.Columns.AutoFit(firstColumn, firstColumn + dt.Columns.Count - 1);
                }
            }
            catch (Exception ee)
            {
                throw;
            }
        }

        /// <summary>
        /// Replaces every formula in all sheets with its current result, so later changes to the
        /// cells it depended on no longer affect the value.
        /// </summary>
        public static void quitarFormulas(IWorkbook myWorkbook)
        {
            try
            {
                myWorkbook.CalculateFull();
                CellRange rngToCopy;
                for (int cc = 0; cc <= myWorkbook.Worksheets.Count - 1; cc++)
                {
                    rngToCopy = myWorkbook.Worksheets[cc].GetDataRange();
                    // Pasting the range onto itself as values only keeps each cell's computed
                    // result and drops its formula; the full recalculation before it makes those
                    // results current.
                    rngToCopy.CopyFrom(rngToCopy, PasteSpecial.Values);
                }
            }
            catch (Exception eee)
            {
                throw;
            }
        }

        /// <summary>
        /// Does the same for the single sheet named hoja only; the whole workbook is still
        /// recalculated first, because formulas there can depend on other sheets.
        /// </summary>
        public static void quitarFormulas(IWorkbook myWorkbook, string hoja)
        {
            try
            {
                myWorkbook.CalculateFull();
                CellRange rngToCopy = myWorkbook.Worksheets[hoja].GetDataRange();
                rngToCopy.CopyFrom(rngToCopy, PasteSpecial.Values);
            }
            catch (Exception eee)
            {
                throw;
            }
        }

        /// <summary>
        /// Removes the given sheet from the workbook; it has to belong to that workbook.
        /// </summary>
        public static void borrarHoja(IWorkbook myWorkbook, Worksheet myWorkSheet)
        {
            try
            {
                myWorkbook.Worksheets.Remove(myWorkSheet);
            }
            catch (Exception eee)
            {
                throw;
            }
        }

        /// <summary>
        /// Replaces exact matches of valorInicio with valorFinal along one line of cells. For Row,
        /// numRowColumn is the row and the loop runs over columns rowColIni to rowColFin inclusive;
        /// for Column the roles swap. E.g. Row, 0, 1, 3 checks cells (0,1), (0,2) and (0,3).
        /// </summary>
        public static void SustituirValores(Worksheet myWorkSheet, tipoSustitucion rowOrColumn, int numRowColumn, int rowColIni, int rowColFin, string valorInicio, string valorFinal)
        {
            try
            {
                switch (rowOrColumn)
                {
                    case tipoSustitucion.Row:
                        for (int cc = rowColIni; cc <= rowColFin; cc++)
                        {
                            // Cells are compared by the text of their value, so the match is exact
                            // and case-sensitive, and a number only matches its own string form.
                            if (myWorkSheet.Cells[numRowColumn, cc].Value.ToString() == valorInicio)
                            {
                                myWorkSheet.Cells[numRowColumn, cc].Value = valorFinal;
                            }
                        }
                        break;
                    case tipoSustitucion.Column:
                        for (int cc = rowColIni; cc <= rowColFin; cc++)
                        {
                            if (myWorkSheet.Cells[cc, numRowColumn].Value.ToString() == valorInicio)
                            {
                                myWorkSheet.Cells[cc, numRowColumn].Value = valorFinal;
                            }
                        }
                        break;
                }
            }
            catch (Exception eee)
            {
                throw;
            }
        }

    }

    /// <summary>
    /// Selects whether SustituirValores walks along a row or down a column.
    /// </summary>
    public enum tipoSustitucion { Row, Column };
}
