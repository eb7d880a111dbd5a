' Exports a pivot grid to one Excel workbook: a first sheet, "General", holds the grid as
' currently filtered, and each further sheet holds the grid filtered to one value of its single
' filter-area field. ExportMultiplePestañas renders the grid through a printing link and reopens
' the written file as a workbook. For each value it re-filters the grid, exports to a temporary
' file and copies that sheet in, saving after every step. NombreHojaLibre keeps sheet names
' unique. The saved collapsed state and the original filter are reapplied, so the sheets share one
' layout and the grid ends as it began. GetColumnFieldValueText builds a text label for a cell's
' column.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting.Drawing
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraPivotGrid.ViewInfo
Imports DevExpress_Base.Documentos
Imports DevExpress.Spreadsheet
Imports DevExpress_Base
Imports DevExpress_Base.Familia_de_Objetos.FO_AUTOMOCION
Imports System.IO
Imports System.Text

Partial Public Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Exportamos a un sólo formato, a varias hojas repartidas las hojas varias por una de las dimensiones de filtro de la tabla
    ''' </summary>
    Public Sub ExportMultiplePestañas(ByVal grid As DevExpress.XtraPivotGrid.PivotGridControl, ByVal file As String, formato As String)
        Try

#Region "NEW"
            ' Exactly one visible filter-area field, other than one captioned "INFORMATION_CUBE",
            ' must exist; it supplies the values that become sheets, and zero or several such
            ' fields stop the export with a message.
            Dim cantidadCamposFiltro As Integer = 0
            Dim notRow As PivotGridField = Nothing

            For Each filtro As PivotGridField In grid.Fields
                If filtro.Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea And filtro.Caption <> "INFORMATION_CUBE" And filtro.Visible Then
                    cantidadCamposFiltro += 1
                    notRow = filtro
                End If
            Next

            If cantidadCamposFiltro = 0 Then
                MsgBox("Tiene que haber una dimensión en filtros.", MsgBoxStyle.Information, "Simmix")
                Exit Sub
            ElseIf cantidadCamposFiltro > 1 Then
                MsgBox("Tiene que haber una sóla dimensión en filtros.", MsgBoxStyle.Information, "Simmix")
                Exit Sub
            End If

            ' The values are copied up front so the list stays fixed while the loop rewrites this
            ' field's filter; with no visible values the array is empty and only the "General"
            ' sheet is written.
            Dim arrayPestañas(notRow.GetVisibleValues.Count - 1) As Object
            For i As Integer = 0 To notRow.GetVisibleValues.Count - 1
                arrayPestañas(i) = notRow.GetVisibleValues(i)
            Next
            ' Values, filter type and blanks setting are kept so SetValues can restore all three
            ' after the loop.
            Dim valoresFiltroOriginal As Object() = notRow.FilterValues.Values
            Dim tipoFiltroOriginal As PivotFilterType = notRow.FilterValues.FilterType
            Dim blancosFiltroOriginal As Boolean = notRow.FilterValues.ShowBlanks

            ' The maximum is the value count plus one; three values give 4.
            MostrarProgressBar("Simmix", "Exportando a multiples hojas...", UBound(arrayPestañas) + 2, Me, 0, False)
            PerformStep("Exportando en diferentes hojas")
            Dim xlsxOptions As New XlsxExportOptions()
            xlsxOptions.TextExportMode = TextExportMode.Value
            ' Filter and data headers are left out of the printout, and column headers follow
            ' chkNombreColumnas.
            grid.OptionsPrint.PrintFilterHeaders = DefaultBoolean.False
            grid.OptionsPrint.PrintDataHeaders = DefaultBoolean.False

            If chkNombreColumnas.Checked Then
                grid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.True
            Else
                grid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False
            End If

            Dim xlsOptions As New XlsExportOptions()
            xlsOptions.TextExportMode = TextExportMode.Value
            grid.OptionsPrint.PrintFilterHeaders = DefaultBoolean.False
            grid.OptionsPrint.PrintDataHeaders = DefaultBoolean.False

            If chkNombreColumnas.Checked Then
                grid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.True
            Else
                grid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False
            End If

            Dim stream As MemoryStream = New MemoryStream
            stream.Dispose()
            stream = New MemoryStream

            ' The collapsed state is taken before any filter change and reloaded for each sheet
            ' and at the end, so every sheet keeps this expand/collapse layout.
            grid.SaveCollapsedStateToStream(stream)

            Dim printSystem As PrintingSystem = New PrintingSystem()
            Dim _PrintableComponentLink As New PrintableComponentLink()
            printSystem.Links.AddRange({_PrintableComponentLink})
            _PrintableComponentLink.PrintingSystem = printSystem
            _PrintableComponentLink.PrintingSystemBase = printSystem
            _PrintableComponentLink.Component = grid

            ' Native mode exports raw data with grid lines; otherwise the footer handler is
            ' attached only when UserInfo.ExportInformacionCubo is set, and each per-value link
            ' below repeats this choice.
            If chkNativeMode.Checked Then
                xlsxOptions.RawDataMode = True
                xlsxOptions.ShowGridLines = True
                xlsxOptions.TextExportMode = TextExportMode.Value

                xlsOptions.RawDataMode = True
                xlsOptions.ShowGridLines = True
                xlsOptions.TextExportMode = TextExportMode.Value

                grid.OptionsPrint.PrintFilterHeaders = DefaultBoolean.False
                grid.OptionsPrint.PrintDataHeaders = DefaultBoolean.False

                If chkNombreColumnas.Checked Then
                    grid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.True
                Else
                    grid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False
                End If
            Else
                If UserInfo.ExportInformacionCubo = True Then
                    AddHandler _PrintableComponentLink.CreateReportFooterArea, AddressOf printaleComponentLink_CreateReportFooterArea
                End If
            End If

            ' Only the exact text "XLSX" selects the xlsx exporter; any other value of formato
            ' goes to xls and also serves as the temporary files' extension.
            If formato = "XLSX" Then
                ' The percent bar is toggled before and after the export, so it ends in the state
                ' it started in, also when the export fails.
                ExportarConPercentBarOculta(Sub()
                                                _PrintableComponentLink.CreateDocument()
                                                _PrintableComponentLink.ExportToXlsx(file, xlsxOptions)
                                            End Sub)
            Else
                ExportarConPercentBarOculta(Sub()
                                                _PrintableComponentLink.CreateDocument()
                                                _PrintableComponentLink.ExportToXls(file, xlsOptions)
                                            End Sub)
            End If
            ' The exported file is reopened so its first sheet can be renamed, and from here on it
            ' is the workbook that collects every sheet; it is saved after each one, so sheets
            ' already added stay on disk if a later step fails.
            Dim wb As IWorkbook = ExcelHelper.descargarplantilla(file, True)
            wb.Worksheets(0).Name = "General"
            CType(wb, ISpreadsheetComponent).SaveDocument(file)

            For i As Integer = 0 To UBound(arrayPestañas)
                PerformStep("Exportando en diferentes hojas")
                ' BeginUpdate and EndUpdate sit in Try/Finally so the grid is unlocked even when a
                ' filter change throws; DoEvents lets the window and progress bar repaint between
                ' steps.
                grid.BeginUpdate()
                Try
                    Application.DoEvents()
                    ' The filter is reduced to exactly this one value, included, so the export
                    ' shows only its rows.
                    notRow.FilterValues.Clear()
                    Application.DoEvents()
                    notRow.FilterValues.Add(arrayPestañas(i))
                    Application.DoEvents()
                    notRow.FilterValues.FilterType = PivotFilterType.Included
                    Application.DoEvents()
                    grid.Refresh()
                    Application.DoEvents()
                    grid.RefreshData()
                    Application.DoEvents()
                Finally
                    grid.EndUpdate()
                End Try

                ' The stream is rewound before every load because the save or the previous load
                ' leaves its position at the end.
                stream.Seek(0, SeekOrigin.Begin)
                grid.LoadCollapsedStateFromStream(stream)
                Application.DoEvents()

                Dim printingSystem2 As PrintingSystem = New PrintingSystem()
                Dim _PrintableComponentLink2 As New PrintableComponentLink()
                printingSystem2.Links.AddRange({_PrintableComponentLink2})
                _PrintableComponentLink2.PrintingSystem = printingSystem2
                _PrintableComponentLink2.PrintingSystemBase = printingSystem2
                _PrintableComponentLink2.Component = grid

                If Not chkNativeMode.Checked Then
                    If UserInfo.ExportInformacionCubo = True Then
                        AddHandler _PrintableComponentLink2.CreateReportFooterArea, AddressOf printaleComponentLink_CreateReportFooterArea
                    End If
                End If

                ' Str gives a leading space for non-negative numbers, so i = 0 yields PathTemp &
                ' "temp 0.XLSX"; PathTemp must end with a path separator, since nothing is
                ' inserted between it and "temp".
                Dim archivoTemp As String = String.Format("{0}temp{1}.{2}", PathTemp, Str(i), formato)
                If formato = "XLSX" Then
                    ExportarConPercentBarOculta(Sub()
                                                    _PrintableComponentLink2.CreateDocument()
                                                    _PrintableComponentLink2.ExportToXlsx(archivoTemp, xlsxOptions)
                                                End Sub)
                Else
                    ExportarConPercentBarOculta(Sub()
                                                    _PrintableComponentLink2.CreateDocument()
                                                    _PrintableComponentLink2.ExportToXls(archivoTemp, xlsOptions)
                                                End Sub)
                End If

                Dim wb2 As IWorkbook = ExcelHelper.descargarplantilla(archivoTemp, True)
                ' The new sheet is expected at index i + 1, right after "General", and receives a
                ' copy of the temporary workbook's first sheet.
                wb.Worksheets.Add()
                wb.Worksheets(i + 1).CopyFrom(wb2.Worksheets(0))
                ' Excel sheet names allow at most 31 characters and no "/". Names are cut to 30
                ' characters, and "/" becomes "-". A name already in use gets a numbered suffix.
                If arrayPestañas(i).ToString.Length > 30 Then
                    wb.Worksheets(i + 1).Name = NombreHojaLibre(wb, arrayPestañas(i).Substring(0, 30).ToString.Replace("/", "-"), i + 1)
                Else
                    wb.Worksheets(i + 1).Name = NombreHojaLibre(wb, arrayPestañas(i).ToString.Replace("/", "-"), i + 1)
                End If

                CType(wb, ISpreadsheetComponent).SaveDocument(file)

                ' The temporary file is deleted, and wb2, the link and its printing system are
                ' disposed each pass, once the sheet has been copied and the workbook saved.
                If System.IO.File.Exists(archivoTemp) Then
                    System.IO.File.Delete(archivoTemp)
                End If

                wb2.Dispose()
                _PrintableComponentLink2.Dispose()
                printingSystem2.Dispose()

            Next
            ' "General" is made the active sheet so the file opens on it.
            wb.Sheets.ActiveSheet = wb.Sheets(0)
            ExcelHelper.grabarExcel(file, wb, True)

            PerformStep("Terminando proceso de exportación")

            ' The original filter values are restored and the saved collapsed state is reloaded, so the grid
            ' no longer shows only the last value.
            grid.BeginUpdate()
            Try
                notRow.FilterValues.SetValues(valoresFiltroOriginal, tipoFiltroOriginal, blancosFiltroOriginal)
                stream.Seek(0, SeekOrigin.Begin)
                grid.LoadCollapsedStateFromStream(stream)
                If System.IO.File.Exists(file) Then
                    Process.Start(file)
                End If
            Finally
                grid.EndUpdate()
            End Try

            ' The progress dialog is closed on both the success path and the error path.
            CType(frmProgressDialog, System.Windows.Forms.Form).Close()
#End Region

        Catch ex As Exception
            CType(frmProgressDialog, System.Windows.Forms.Form).Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For a grand-total column, when the cell column count equals the data field count, only the
    ''' name of data field Y is returned; otherwise each column field value is followed by
    ''' separatorString. With values 2023 and Jan, a separator of "-" and one data field,
    ''' "2023-Jan-" is trimmed to "2023-Jan"; with several data fields the data field is appended
    ''' after the last separator instead.
    ''' </summary>
    Private Function GetColumnFieldValueText(ByVal pivotGrid As PivotGridControl, ByVal cellInfo As PivotCellEventArgs, Optional Y As Integer = 0) As String
        Dim sb As New StringBuilder()
        Dim lista As List(Of PivotGridField) = pivotGrid.GetFieldsByArea(PivotArea.DataArea)
        ' A grand-total cell whose column count differs from the data field count adds no field
        ' values and falls through to the data field step below.
        If cellInfo.ColumnValueType = PivotGridValueType.GrandTotal Then
            If pivotGrid.Cells.ColumnCount = lista.Count Then

                sb.Append(lista(Y).ToString)

                Return sb.ToString
            End If
        Else
            For Each field As PivotGridField In cellInfo.GetColumnFields()
                sb.Append(cellInfo.GetFieldValue(field))
                sb.Append(separatorString)
            Next
        End If
        If pivotGrid.GetFieldsByArea(PivotArea.DataArea).Count > 1 Then

            sb.Append(cellInfo.DataField)
        ElseIf sb.Length >= separatorString.Length Then
            ' The trailing separator is removed only when the builder holds one.
            sb.Remove(sb.Length - separatorString.Length, separatorString.Length)
        End If
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns nombre when no sheet other than the one at indice already has that name, compared
    ''' case-insensitively as Excel does. Otherwise it tries " (2)", " (3)" and so on, cutting the
    ''' base so the result fits 31 characters: a 30-character name becomes its first 27 characters
    ''' plus " (2)". The loop rechecks every sheet after each new suffix, so a clash with an earlier
    ''' suffixed name moves on to the next number.
    ''' </summary>
    Private Function NombreHojaLibre(ByVal wb As IWorkbook, ByVal nombre As String, ByVal indice As Integer) As String
        Dim candidato As String = nombre
        Dim n As Integer = 1
        Dim ocupado As Boolean = True
        While ocupado
            ocupado = False
            For j As Integer = 0 To wb.Worksheets.Count - 1
                If j <> indice AndAlso String.Equals(wb.Worksheets(j).Name, candidato, StringComparison.OrdinalIgnoreCase) Then
                    ocupado = True
                End If
            Next
            If ocupado Then
                n += 1
                Dim sufijo As String = " (" & n.ToString() & ")"
                candidato = nombre.Substring(0, Math.Min(nombre.Length, 31 - sufijo.Length)) & sufijo
            End If
        End While
        Return candidato
    End Function
End Class
